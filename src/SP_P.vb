' Builds SqlCommand objects for stored procedures named after several code tables: packing units,
' pallet locations, pallet types and their Neg variant, the paper groups (back, form, brand,
' source, type) and PP laminates. Most tables get four factories of one pattern: a List command, a
' Del command keyed by code, a Save command filled from a DataRowView plus a save mode, and a
' GetOne command keyed by code. No command is given a connection or transaction here, and none is
' executed, so the caller must attach a SqlConnection, run the command and dispose of it. Del and
' Save send the current UserID as @ActionBy, and the PaperBrand and PaperType lists also send
' LangSeqNum; both values are copied into the parameters when the factory is called, not when the
' command later runs.
Namespace Library
Partial Public Module SP

#Region " PackingUnit "
    ''' <summary>
    ''' Sends no parameters, so the rows returned depend only on the procedure and not on the
    ''' caller's user or language setting.
    ''' </summary>
    Public Function PackingUnitList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            ' With StoredProcedure, CommandText is taken as a procedure name and parameters are
            ' matched to the procedure by their @ names, not by the order in which they are added.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingUnitList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delete command for one packing unit; asCode is not checked here, so an empty
    ''' string or Nothing is passed straight to the procedure.
    ''' </summary>
    Public Function PackingUnitDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingUnitDel"

            ' The inner With refers to loCmd.Parameters; each Add returns the new SqlParameter,
            ' which is why its Value can be set on the same line.
            With .Parameters
                ' Size 10 limits what SqlClient sends for an input parameter: a 12-character code
                ' such as ABCDEFGHIJKL reaches the server as ABCDEFGHIJ, so a longer code is cut
                ' rather than rejected.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                ' UserID is read at build time; if it changes between building and executing the
                ' command, the older value is still the one sent.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Having no As clause, this function is typed Object, so the caller gets the SqlCommand back
    ''' as Object and must cast it, or use late binding, before setting its connection.
    ''' </summary>
    Public Function PackingUnitSave(ByVal aoDRV As DataRowView, _
                             ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingUnitSave"

            With .Parameters
                ' Each DataRowView lookup throws if the column name is absent, so the row must
                ' expose Code, Desc_1, Desc_2, Desc_3, IsSuspend and RowVersion; a DBNull in any
                ' of them reaches the procedure as SQL NULL.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                ' The three descriptions are NVarChar 50, so Unicode text survives, but anything
                ' past 50 characters is cut off before sending.
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                ' Bit maps a Boolean True to 1 and False to 0.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' RowVersion goes back exactly as it was read into the row, as the 8-byte
                ' timestamp value; the procedure gets the version the caller loaded, not a fresh
                ' one.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' asSaveMode is forwarded unchanged; which mode strings are accepted is decided by
                ' the procedure, and a value longer than 10 characters is truncated to 10.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    Public Function PackingUnitGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackingUnitGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PalletLocation "
    ''' <summary>
    ''' Same shape as PackingUnitList with only the procedure name changed; no helper is shared
    ''' between regions, so a change to one factory has to be repeated in each copy where it
    ''' applies.
    ''' </summary>
    Public Function PalletLocationList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletLocationList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Parameter names, types and sizes match PackingUnitDel, so a code valid for one Del factory
    ''' passes the same limits for every other.
    ''' </summary>
    Public Function PalletLocationDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletLocationDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Also typed Object for want of an As clause; it reads the same column names as
    ''' PackingUnitSave, so a row laid out for one of these Save factories fits the other.
    ''' </summary>
    Public Function PalletLocationSave(ByVal aoDRV As DataRowView, _
                             ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletLocationSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' The timestamp parameter is fixed-length binary, so no Size is given; a
                ' RowVersion holding DBNull, as a new unsaved row may, is sent as NULL.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Returns a command whose only parameter is the code; its result shape is set entirely by
    ''' PalletLocationGetOne on the server.
    ''' </summary>
    Public Function PalletLocationGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletLocationGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PalletType "
    ''' <summary>
    ''' Lists pallet types with no arguments, in contrast with the paper-brand and paper-type lists
    ''' that pass a language number.
    ''' </summary>
    Public Function PalletTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Deletion sends the code and the acting user; whether a missing code raises an error or
    ''' affects no rows depends on PalletTypeDel, since no check happens here.
    ''' </summary>
    Public Function PalletTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Typed Object like the other Save factories; the same DataRowView columns are required, and a
    ''' missing one stops the build with an exception before any command is returned.
    ''' </summary>
    Public Function PalletTypeSave(ByVal aoDRV As DataRowView, _
                             ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Single-record lookup for pallet types; the caller chooses ExecuteReader or a DataAdapter,
    ''' since this factory only configures the command.
    ''' </summary>
    Public Function PalletTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function

#End Region

#Region " PalletTypeNeg "
    ''' <summary>
    ''' Parameterless list for the PalletTypeNeg table group, built the same way as PalletTypeList
    ''' but calling a separate procedure.
    ''' </summary>
    Public Function PalletTypeNegList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeNegList"
        End With
        Return loCmd
    End Function

    Public Function PalletTypeNegDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeNegDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads the plain Code and Desc_ column names; a row taken from a PAPT_-prefixed source would
    ''' throw on the first lookup.
    ''' </summary>
    Public Function PalletTypeNegSave(ByVal aoDRV As DataRowView, _
                             ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeNegSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Looks up one PalletTypeNeg record by code and sends nothing else.
    ''' </summary>
    Public Function PalletTypeNegGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PalletTypeNegGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " Paper "
#Region " PaperBack "
    ''' <summary>
    ''' Opens the paper group; PaperBackList sends no language number, unlike the brand and type
    ''' lists further down.
    ''' </summary>
    Public Function PaperBackList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBackList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the paper-back delete with the same code truncation and build-time UserID rules as
    ''' every other Del factory.
    ''' </summary>
    Public Function PaperBackDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBackDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Maps the generic Code, Desc_1 to Desc_3, IsSuspend and RowVersion columns onto
    ''' PaperBackSave; the return is Object, not SqlCommand.
    ''' </summary>
    Public Function PaperBackSave(ByVal aoDRV As DataRowView, _
                     ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBackSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-back lookup by code, with the code cut to 10 characters if longer.
    ''' </summary>
    Public Function PaperBackGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBackGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PaperForm "
    ''' <summary>
    ''' Lists paper forms without parameters.
    ''' </summary>
    Public Function PaperFormList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperFormList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Delete command for a paper form keyed by asCode and stamped with UserID.
    ''' </summary>
    Public Function PaperFormDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperFormDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Same column set and parameter list as PaperBackSave, sent to PaperFormSave; the save mode is
    ''' passed through as given.
    ''' </summary>
    Public Function PaperFormSave(ByVal aoDRV As DataRowView, _
                     ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperFormSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-form lookup by code.
    ''' </summary>
    Public Function PaperFormGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperFormGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PaperBrand "
    Public Function PaperBrandList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBrandList"

            With .Parameters
                ' TinyInt holds 0 to 255; a LangSeqNum outside that range is not caught here and
                ' fails only when the command is executed.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    Public Function PaperBrandDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBrandDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Although the matching List is language-aware, this save sends no LangSeqNum and writes all
    ''' three descriptions at once.
    ''' </summary>
    Public Function PaperBrandSave(ByVal aoDRV As DataRowView, _
                     ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBrandSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-brand lookup by code; it sends no language number, even though PaperBrandList does.
    ''' </summary>
    Public Function PaperBrandGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperBrandGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PaperSource "
    ''' <summary>
    ''' Paper-source list with no parameters.
    ''' </summary>
    Public Function PaperSourceList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSourceList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-source delete by code with the acting user.
    ''' </summary>
    Public Function PaperSourceDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSourceDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-source save using the generic column names and an Object return type.
    ''' </summary>
    Public Function PaperSourceSave(ByVal aoDRV As DataRowView, _
                        ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSourceSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-source lookup by code.
    ''' </summary>
    Public Function PaperSourceGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperSourceGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region

#Region " PaperType "
    ''' <summary>
    ''' Like PaperBrandList, sends LangSeqNum as TinyInt, so the same 0 to 255 range applies when
    ''' the command runs.
    ''' </summary>
    Public Function PaperTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperTypeList"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-type delete built like the others, with code and acting user.
    ''' </summary>
    Public Function PaperTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperTypeDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Reads PAPT_-prefixed columns rather than the plain names used by the other Save factories,
    ''' so the DataRowView must come from a source with those names; a row shaped for PaperBrandSave
    ''' would throw on the PAPT_Code lookup.
    ''' </summary>
    Public Function PaperTypeSave(ByVal aoDRV As DataRowView, _
                     ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperTypeSave"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("PAPT_Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("PAPT_Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("PAPT_Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("PAPT_Desc_3")
                ' @CustomName is the one field only this Save sends; like the descriptions it is
                ' NVarChar 50, so longer text is cut to 50 characters.
                .Add("@CustomName", SqlDbType.NVarChar, 50).Value = aoDRV("PAPT_CustomName")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("PAPT_IsSuspend")
                ' PAPT_RowVersion plays the same role as RowVersion elsewhere, taken from the
                ' prefixed column.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PAPT_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Paper-type lookup by code; it sends no language number, even though PaperTypeList does.
    ''' </summary>
    Public Function PaperTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PaperTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With
        Return loCmd
    End Function
#End Region
    
#End Region

#Region " PPLaminate "
    ''' <summary>
    ''' Only a List and a Del factory are built for PPLaminate here; this List sends no parameters.
    ''' </summary>
    Public Function PPLaminateList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPLaminateList"
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' PPLaminate delete with code and acting user, following the same parameter sizes as every
    ''' other Del factory in the module.
    ''' </summary>
    Public Function PPLaminateDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PPLaminateDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function

#End Region

End Module
End Namespace
