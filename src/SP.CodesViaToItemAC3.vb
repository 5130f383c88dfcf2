' Builds ready-to-run SqlCommand objects for stored procedures that list, fetch, save and delete
' rows of several code tables. Each function creates a new command, sets the procedure name and
' fills named parameters from its arguments, a DataRowView, or the shared Login values.
' Login.UserID and Login.LangSeqNum are read when the command is built, not when it runs. No
' command gets a connection or transaction, so the caller must assign one, execute the command and
' dispose of it.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP

    ''' <summary>
    ''' Takes no parameters and returns a new command on every call. Two callers never share one
    ''' command object, so each caller owns and disposes of its own.
    ''' </summary>
    Public Function ViaList() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            ' With StoredProcedure, CommandText is only the procedure name. SqlClient passes
            ' parameters by name, so every name added below must match a parameter declared by the
            ' procedure, whatever order they are added in.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ViaList"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The delete command sends the key together with the current user, so the procedure receives
    ''' who performed the delete.
    ''' </summary>
    Public Function ViaDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ViaDel"

            With .Parameters
                ' A string parameter with Size 10 is cut to its first 10 characters when sent. For
                ' example, a 12-character code "ABCDEFGHIJ12" arrives as "ABCDEFGHIJ", which can
                ' match a different row than intended.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                ' Login.UserID is copied into the parameter now. If the logged-in user changes
                ' between building and executing the command, the earlier user is still sent.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Copies one edited row from a DataRowView into the save procedure's parameters. The view must
    ''' contain the columns Code, Desc_1, Desc_2, Desc_3, IsSuspend and RowVersion.
    ''' </summary>
    Public Function ViaSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ViaSave"

            With .Parameters
                ' The DataRowView indexer looks the column up by name and throws if the view has
                ' no such column. A DBNull value in the column is sent as SQL NULL.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                ' Descriptions use NVarChar, so non-ASCII text survives. Text is still cut to 50
                ' characters.
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                ' The value is sent as a SQL bit, so the column value must convert to Boolean when
                ' the command runs.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' RowVersion is sent as input only, so the procedure receives the version the edit
                ' was based on. Any new version it produces is not read back through this
                ' parameter.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' asSaveMode is passed through unchanged apart from the 10-character limit. Its
                ' accepted values are whatever the procedure checks for.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches a single row by key and sends nothing else, neither the user nor the language.
    ''' </summary>
    Public Function ViaGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ViaGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Same shape as ViaList. It only names a different procedure, which takes no parameters.
    ''' </summary>
    Public Function WarehousemanList() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WarehousemanList"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the key and the acting user, exactly like ViaDel, but to the Warehouseman procedure.
    ''' </summary>
    Public Function WarehousemanDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WarehousemanDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fills the same eight parameters as ViaSave from the same row columns. A view built for any
    ''' of these tables with those column names works here.
    ''' </summary>
    Public Function WarehousemanSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WarehousemanSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                ' The user is taken from Login, not from the row, so an ActionBy column in the row
                ' is ignored.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one row by a key of up to 10 characters.
    ''' </summary>
    Public Function WarehousemanGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WarehousemanGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists all rows through the WiroBound procedure without any filter argument.
    ''' </summary>
    Public Function WiroBoundList() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroBoundList"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The key comes straight from the caller, so a key over 10 characters is truncated before it
    ''' is matched.
    ''' </summary>
    Public Function WiroBoundDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroBoundDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same parameter set as the other simple code tables. Only the procedure name differs.
    ''' </summary>
    Public Function WiroBoundSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroBoundSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' The version bytes are copied from the row as they were last read. If the row has
                ' never been loaded from the database, the value is whatever the column holds,
                ' often DBNull.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' One key parameter. The procedure decides what comes back when no row matches.
    ''' </summary>
    Public Function WiroBoundGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroBoundGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Lists the WiroHole table. Like the lists above, it sends no language number.
    ''' </summary>
    Public Function WiroHoleList() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroHoleList"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the delete for WiroHole, with the current user captured when the command is built.
    ''' </summary>
    Public Function WiroHoleDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroHoleDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Same eight parameters as ViaSave, sent to the WiroHole save procedure.
    ''' </summary>
    Public Function WiroHoleSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroHoleSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Returns a command for a single-row lookup by code.
    ''' </summary>
    Public Function WiroHoleGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WiroHoleGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Lists all work centres. No parameters are sent.
    ''' </summary>
    Public Function WorkCentreList() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WorkCentreList"
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the key and the current user to the WorkCentre delete procedure.
    ''' </summary>
    Public Function WorkCentreDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WorkCentreDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    Public Function WorkCentreSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WorkCentreSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                ' The type code is read from the WorkCentreTypeCode column, which the view must
                ' therefore contain. Like Code, it is cut to 10 characters.
                .Add("@WorkCentreTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("WorkCentreTypeCode")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                ' Must come after the Add above, because Item looks the parameter up by name and
                ' throws if it is not there yet. After execution, the parameter's Value holds
                ' whatever the procedure wrote back, so the caller can read the new version from
                ' the command.
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one work centre by a code of up to 10 characters.
    ''' </summary>
    Public Function WorkCentreGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WorkCentreGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Unlike the lists above, the Item* lists also send the session's language number.
    ''' </summary>
    Public Function ItemTypeCodeList() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemTypeCodeList"

            With .Parameters
                ' TinyInt holds 0 to 255. If Login.LangSeqNum does not fit, for example 256, the
                ' conversion fails when the command executes, not here.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The delete sends no language number, only the key and the acting user.
    ''' </summary>
    Public Function ItemTypeCodeDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemTypeCodeDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Takes the same column set and save mode as the other simple save builders.
    ''' </summary>
    Public Function ItemTypeCodeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemTypeCodeSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The lookup sends only the code. Unlike the list, it passes no language number.
    ''' </summary>
    Public Function ItemTypeCodeGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemTypeCodeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends LangSeqNum with the list request, like ItemTypeCodeList.
    ''' </summary>
    Public Function ItemBrandList() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemBrandList"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Builds the brand delete with the key and Login.UserID.
    ''' </summary>
    Public Function ItemBrandDel(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemBrandDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' RowVersion goes in as input only here, unlike WorkCentreSave.
    ''' </summary>
    Public Function ItemBrandSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemBrandSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Single-row brand lookup by code.
    ''' </summary>
    Public Function ItemBrandGetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemBrandGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' The list sends the language number read from Login at build time. A command built before a
    ''' language change keeps the old number.
    ''' </summary>
    Public Function ItemAC1List() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC1List"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Both parameters are VarChar(10): the key from the caller and the user from Login.
    ''' </summary>
    Public Function ItemAC1Del(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC1Del"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    Public Function ItemAC1Save(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC1Save"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' One code parameter and no language number.
    ''' </summary>
    Public Function ItemAC1GetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC1GetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Like ItemAC1List, it sends only the language number.
    ''' </summary>
    Public Function ItemAC2List() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC2List"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the key and the acting user to the ItemAC2 delete procedure.
    ''' </summary>
    Public Function ItemAC2Del(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC2Del"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Fills the same eight parameters from the row as ItemAC1Save.
    ''' </summary>
    Public Function ItemAC2Save(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC2Save"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' Looks up one ItemAC2 row by code.
    ''' </summary>
    Public Function ItemAC2GetOne(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC2GetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the current language number as a TinyInt.
    ''' </summary>
    Public Function ItemAC3List() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC3List"

            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Sends the key, truncated to 10 characters, and the current user to the ItemAC3 delete
    ''' procedure.
    ''' </summary>
    Public Function ItemAC3Del(ByVal asCode As String) As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ItemAC3Del"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function

End Module
End Namespace
