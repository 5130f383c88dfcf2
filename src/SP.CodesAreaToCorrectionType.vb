' Builds stored-procedure commands for a family of code tables that share one row shape: a code,
' three descriptions, a suspend flag and a row version. Each table region follows the same set of
' builders: a parameterless List, a GetOne keyed by code, a Del keyed by code plus acting user,
' and a Save filled from a bound DataRowView plus a save mode; the Area region has only Save and
' GetOne. No builder opens a connection or executes anything. Each returns a new, unattached
' SqlCommand, so the caller must set its Connection and any Transaction, run it, and dispose of
' it. The acting user is read from Login.UserID when the command is built, not when it runs.
Namespace Library
Partial Public Module SP

#Region "Maintenance"

#Region "Area"
    ''' <summary>
    ''' Copies the bound row's current values into the parameters through the DataRowView indexer. A
    ''' view missing any of the six named columns throws before a command is returned. A DBNull
    ''' column value goes through unchanged and reaches the procedure as SQL NULL.
    ''' </summary>
    Public Function AreaSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' A fresh command is made on every call and its Connection is left unset, so two saves
        ' never share parameter state; ownership passes entirely to the caller.
        Dim loCmd As New SqlClient.SqlCommand()
        ' With StoredProcedure, CommandText is sent as the procedure name and not parsed as SQL.
        ' The string must match the database object name exactly.
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "AreaSave"

        With loCmd.Parameters
            ' The size of 10 caps how much of the code is sent. It should stay equal to the @Code
            ' size used by the matching GetOne and Del builders, so one code addresses the same
            ' row in all three.
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            ' Column names carry an underscore (Desc_1) while parameter names do not (@Desc1).
            ' Renaming either side silently breaks this mapping: a wrong column name throws, and a
            ' wrong parameter name is rejected by the procedure.
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            ' The Boolean in the row maps to the Bit parameter. For example, an IsSuspend of True
            ' is sent as 1 and False as 0.
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            ' The row version is taken from the row exactly as it was loaded, never regenerated
            ' here. A view refreshed after another save therefore carries the newer value. The
            ' Timestamp parameter expects the eight-byte array SQL Server returned for that
            ' column.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            ' Login.UserID is captured at build time. A command built under one login and executed
            ' after a change of login still records the first user.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The save mode is passed through unchecked; which strings are accepted is decided by
            ' the stored procedure. A Nothing value is treated by SqlClient as not supplied, so
            ' the call fails unless the procedure gives the parameter a default; DBNull.Value is
            ' what sends an actual NULL.
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Builds a single-row lookup by Area code. Whether the caller reads it with a reader or fills
    ''' a table through an adapter is left to the caller.
    ''' </summary>
    Public Function AreaGetOne(ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "AreaGetOne"

        With loCmd.Parameters
            ' The same Nothing-versus-DBNull rule applies to asCode. An empty string is sent as an
            ' empty VarChar, which the database treats as a value distinct from NULL.
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd

    End Function
#End Region

#Region "Back"
    ''' <summary>
    ''' Carries no parameters, so any filtering or ordering of the returned list belongs to the
    ''' procedure; nothing here narrows it.
    ''' </summary>
    Public Function BackList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BackList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Sends only the code and the acting user; unlike the Save builders, it carries no row
    ''' version.
    ''' </summary>
    Public Function BackDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BackDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            ' @ActionBy has the same width of 10 as @Code throughout this module, so user ids have
            ' to fit within ten characters to be recorded whole.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Same parameter list as AreaSave with only the procedure name changed. Any DataRowView
    ''' exposing Code, Desc_1 to Desc_3, IsSuspend and RowVersion can be handed to the Save builder
    ''' of its table.
    ''' </summary>
    Public Function BackSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BackSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The mode is the only Save input that comes from neither the row nor the login. The
            ' same row sent with two different modes produces two commands that differ only in
            ' this parameter.
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Keyed only by code; the 10-character size means codes are expected to fit that width,
    ''' matching the Save and Del builders of this region.
    ''' </summary>
    Public Function BackGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BackGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#Region "BindType"
    ''' <summary>
    ''' Like every List builder here, it needs no input and can be built and executed repeatedly;
    ''' each call returns an independent command.
    ''' </summary>
    Public Function BindTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BindTypeList"
        Return loCmd
    End Function
    ''' <summary>
    ''' For stored procedures, SqlClient binds parameters by name, so the order of the Add calls
    ''' does not matter, but each name must match the procedure's declaration.
    ''' </summary>
    Public Function BindTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BindTypeDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' The Save builders are declared without an explicit return type, yet each still returns the
    ''' SqlCommand it built.
    ''' </summary>
    Public Function BindTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BindTypeSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The mode is NVarChar 10, so only the first ten characters of a longer string are
            ' transmitted.
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Returns a command even for a code that does not exist. An empty result, not an exception
    ''' here, is how a missing code shows up.
    ''' </summary>
    Public Function BindTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BindTypeGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#Region "BoxType"
    ''' <summary>
    ''' The procedure name is the only thing that distinguishes this builder from the other List
    ''' builders.
    ''' </summary>
    Public Function BoxTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BoxTypeList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Code and acting user are bound as VarChar, not NVarChar, unlike the descriptions in Save.
    ''' </summary>
    Public Function BoxTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BoxTypeDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' The three descriptions are NVarChar 50 each, so text in any script survives, up to fifty
    ''' characters per field.
    ''' </summary>
    Public Function BoxTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BoxTypeSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            ' The incoming row version must be the one read with this row. Passing a value from
            ' another row sends that other value unchanged.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Takes a plain string code rather than a row, so it can be called before any row is bound.
    ''' </summary>
    Public Function BoxTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BoxTypeGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#Region "BookType"
    ''' <summary>
    ''' CommandText doubles as the procedure name, so renaming the procedure in the database
    ''' requires changing this string.
    ''' </summary>
    Public Function BookTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BookTypeList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Login.UserID is read at the moment this command is built, as in every Del builder.
    ''' </summary>
    Public Function BookTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BookTypeDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Each column read returns Object, and the typed parameter converts it when the command
    ''' executes. A column holding an incompatible type fails at execution, not here.
    ''' </summary>
    Public Function BookTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BookTypeSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Single-code lookup sharing the 10-character key width with the Save and Del builders of this
    ''' region.
    ''' </summary>
    Public Function BookTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "BookTypeGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#Region "CaseBound"
    ''' <summary>
    ''' A parameterless list. Callers that need a connection timeout or CommandTimeout must set it
    ''' on the returned command themselves.
    ''' </summary>
    Public Function CaseBoundList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CaseBoundList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Nothing is checked before the command is returned. An unknown code reaches the procedure as
    ''' is, and the procedure decides the outcome.
    ''' </summary>
    Public Function CaseBoundDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CaseBoundDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' IsSuspend is sent as a flag with the rest of the row, so suspending a row goes through a
    ''' Save with the flag set rather than through Del.
    ''' </summary>
    Public Function CaseBoundSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CaseBoundSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Lookup by code with the same Nothing-versus-DBNull behaviour described for AreaGetOne.
    ''' </summary>
    Public Function CaseBoundGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CaseBoundGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#Region "Colour Separation Maint"

#Region "Colour Separation Instructions"
    ''' <summary>
    ''' The colour separation regions that follow keep the same four-builder pattern, differing only
    ''' in procedure names.
    ''' </summary>
    Public Function ColourSepInstList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepInstList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Deletes by code with the acting user attached, in the same two-parameter form as every Del
    ''' here.
    ''' </summary>
    Public Function ColourSepInstDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepInstDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Builds the save from the current row values of the view. Edits still pending in a bound
    ''' control are not included until they reach the row.
    ''' </summary>
    Public Function ColourSepInstSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepInstSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Returns an unexecuted command keyed by code; executing and disposing of it is the caller's
    ''' job.
    ''' </summary>
    Public Function ColourSepInstGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepInstGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#Region "Colour Separation Request"
    ''' <summary>
    ''' A list of request codes fetched by a parameterless procedure.
    ''' </summary>
    Public Function ColourSepReqList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepReqList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Only the code identifies the row to delete, so it must be the exact stored value within the
    ''' 10-character width.
    ''' </summary>
    Public Function ColourSepReqDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepReqDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Identical in shape to the other Save builders. A column rename in one table's view affects
    ''' only that table's Save, since each builder reads the columns by its own string names.
    ''' </summary>
    Public Function ColourSepReqSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepReqSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Single-row lookup by code for this region.
    ''' </summary>
    Public Function ColourSepReqGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepReqGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#Region "Colour Separation Type"
    ''' <summary>
    ''' Parameterless list of separation type codes.
    ''' </summary>
    Public Function ColourSepTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepTypeList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Sends code and acting user, leaving any handling of a row that is still referenced to the
    ''' procedure.
    ''' </summary>
    Public Function ColourSepTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepTypeDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' The row version sent here is whatever the view holds, including DBNull for a row that never
    ''' came from the database.
    ''' </summary>
    Public Function ColourSepTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepTypeSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Lookup by code; an empty result means no match.
    ''' </summary>
    Public Function ColourSepTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "ColourSepTypeGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#End Region

#Region "Correction Maint."

#Region "Correction Type"
    ''' <summary>
    ''' List builder for correction types, the last region in the module.
    ''' </summary>
    Public Function CorrectionTypeList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CorrectionTypeList"
        Return loCmd
    End Function
    ''' <summary>
    ''' Same two-parameter delete shape as every other Del builder here.
    ''' </summary>
    Public Function CorrectionTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CorrectionTypeDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Save for correction types. Adding a column to this table means adding both the column read
    ''' and the matching parameter here, with the same width as the procedure declares.
    ''' </summary>
    Public Function CorrectionTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CorrectionTypeSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    ''' <summary>
    ''' Returns the single-code lookup for correction types; like every builder in the module, it
    ''' leaves the connection unset for the caller to provide.
    ''' </summary>
    Public Function CorrectionTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand()
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CorrectionTypeGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function
#End Region

#End Region

#End Region

End Module
End Namespace
