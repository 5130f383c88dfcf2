' Builds unexecuted SqlCommand objects that call SQL Server stored procedures for several code
' tables, each keyed by a short Code. Every table has the same four-call set (List, Del, Save,
' GetOne), except DueCalMethod, which has only Save and GetOne. Save reads its values from a bound
' DataRowView, while Del and GetOne take the code as a string. Del and Save also stamp the shared
' Login.UserID into @ActionBy when the command is built. No command is given a connection, so the
' caller must attach one, run the command and dispose of it.
Namespace Library
Partial Public Module SP

    '================================================================
    Public Function DueCalMethodSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' The row must expose columns named Code, Desc_1, Desc_2, Desc_3, IsSuspend and
        ' RowVersion. A missing column makes the DataRowView indexer throw here, before any
        ' database work starts.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            ' With StoredProcedure, CommandText holds only a procedure name, not SQL text.
            ' SqlClient matches the parameters to the procedure by name, so the order of the Add
            ' calls does not matter.
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DueCalMethodSave"

            With .Parameters
                ' Size 10 limits what is sent for this VarChar parameter. A longer code such as
                ' "ABCDEFGHIJK" (11 characters) goes to the server as "ABCDEFGHIJ". Codes should
                ' therefore be checked for length before they reach this point.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                ' The three descriptions are Unicode NVarChar values of up to 50 characters each.
                ' A DBNull cell in the row is sent as SQL NULL.
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                ' A Boolean cell maps to the SQL bit, so True is sent as 1 and False as 0. A
                ' DBNull cell is sent as NULL.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' The row's timestamp bytes are passed through unchanged. The row should therefore
                ' still hold the RowVersion it was loaded with, because any comparison the
                ' procedure makes uses this value and not a fresh read.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")

                ' Login.UserID is read now, when the command is built, not when it runs. A command
                ' built before a user change still carries the earlier ID.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The mode string goes through without any check here, so which values are valid
                ' is decided by the procedure. Anything beyond 10 characters is cut off.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        ' The command has no Connection or Transaction. The caller must set them before executing
        ' and then dispose of the command.
        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function DueCalMethodGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds a lookup command for a single record, selected by its code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DueCalMethodGetOne"

            With .Parameters
                ' If asCode is Nothing, the parameter value stays null, and SqlClient then treats
                ' @Code as not supplied. To send SQL NULL instead, the value must be DBNull.Value.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        ' No connection is attached here, so the caller runs this command and reads its result
        ' set.
        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function EmployeeTypeList() As SqlClient.SqlCommand
        ' This list command takes no parameters, so the procedure name is the whole call. Any
        ' filtering, such as on IsSuspend, is not applied on this side.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' The procedure name must match the server's procedure exactly, because the name is
            ' the only link to it.
            .CommandText = "EmployeeTypeList"
        End With

        ' The caller attaches a connection and reads all the rows this command returns.
        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function EmployeeTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' The delete sends only the code and the acting user. No RowVersion is sent, so the delete
        ' is not tied to the version of the row the user last saw.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmployeeTypeDel"

            With .Parameters
                ' The same 10-character limit as in Save applies, so a longer code is cut off
                ' before it reaches the server.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                ' The acting user is captured at build time, as it is in the save commands.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        ' The caller runs this command, usually with ExecuteNonQuery, on a connection it supplies.
        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function EmployeeTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' EmployeeTypeSave has the same shape as DueCalMethodSave, and only the procedure name
        ' differs. The bound row needs the same six columns.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmployeeTypeSave"

            With .Parameters
                ' The code is read from the row and not from a separate argument. For an insert,
                ' the row must therefore already hold the new code.
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' For a row that was never loaded from the server, this cell may be DBNull, which
                ' is sent as NULL.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The same mode value is forwarded whether it means insert or update. The
                ' procedure decides what to do with it.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function EmployeeTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' The employee-type lookup takes a code string, unlike Save, which reads from a row.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EmployeeTypeGetOne"

            With .Parameters
                ' Only the key is sent, so the lookup returns whatever rows the procedure selects
                ' for that code.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function EndsTypeList() As SqlClient.SqlCommand
        ' The ends-type list follows the same pattern as the other list commands: a bare procedure
        ' call with nothing bound.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EndsTypeList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function EndsTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' The ends-type delete is built the same way as the other deletes: a code and the user,
        ' with no row version.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EndsTypeDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                ' ActionBy is VarChar 10, so a user ID longer than 10 characters is cut off before
                ' it is sent.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function EndsTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' The ends-type save binds the same six row columns plus the user and the mode.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EndsTypeSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                ' IsSuspend is taken straight from the row. Suspension is a stored flag on the
                ' record, not a delete.
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        ' The returned command is new on every call, so commands are not shared between callers.
        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function EndsTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the single-record lookup for ends types.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "EndsTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function FilmTypeList() As SqlClient.SqlCommand
        ' This builds the film-type list with no parameters.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FilmTypeList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FilmTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the film-type delete by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FilmTypeDel"

            With .Parameters
                ' The parameter type is VarChar, not NVarChar, so the code is sent as non-Unicode
                ' text.
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FilmTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' This builds the film-type save from a bound row.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FilmTypeSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' A Timestamp parameter carries 8 bytes, which is the raw rowversion value from
                ' the row.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FilmTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the film-type lookup by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FilmTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function FinishingList() As SqlClient.SqlCommand
        ' This builds the finishing list with no parameters.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishingList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FinishingDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the finishing delete. Its parameters are the same as in every other delete
        ' here.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishingDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FinishingSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' This builds the finishing save. It reads the row at build time, so edits made to the row
        ' after this call are not reflected in the command.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishingSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The mode is NVarChar, while the code and the user are VarChar. This difference
                ' is kept the same across every save.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FinishingGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the finishing lookup by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishingGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function FreightForwarderList() As SqlClient.SqlCommand
        ' This builds the freight-forwarder list, which is a bare procedure call.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightForwarderList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FreightForwarderDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the freight-forwarder delete by code, with the acting user.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightForwarderDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function FreightForwarderSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' This builds the freight-forwarder save. Its column names must match the bound view's
        ' columns exactly: Desc_1, not Desc1.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightForwarderSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                ' The row column Desc_1 feeds the parameter @Desc1, so the column names and
                ' parameter names differ by the underscore.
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
    '----------------------------------------------------------------
    Public Function FreightForwarderGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the freight-forwarder lookup by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FreightForwarderGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function GlueTypeList() As SqlClient.SqlCommand
        ' This builds the glue-type list with no parameters.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GlueTypeList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function GlueTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the glue-type delete by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GlueTypeDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function GlueTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' This builds the glue-type save from a bound row, capturing the user and the mode at
        ' build time.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GlueTypeSave"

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
    '----------------------------------------------------------------
    Public Function GlueTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the glue-type lookup by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GlueTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function LangTypeList() As SqlClient.SqlCommand
        ' This builds the language-type list with no parameters.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LangTypeList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function LangTypeDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the language-type delete by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LangTypeDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function LangTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' This builds the language-type save. Like the other saves, it sends all three
        ' descriptions even when only one was edited.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LangTypeSave"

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
    '----------------------------------------------------------------
    Public Function LangTypeGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LangTypeGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function LoadingPortList() As SqlClient.SqlCommand
        ' This builds the loading-port list with no parameters.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LoadingPortList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function LoadingPortDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the loading-port delete by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LoadingPortDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function LoadingPortSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' This builds the loading-port save from a bound row.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LoadingPortSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
                ' As in the other saves, the RowVersion sent here must be the value read with the
                ' row, not a value the client changed.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode

            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function LoadingPortGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the loading-port lookup by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "LoadingPortGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loCmd
    End Function
    '================================================================

    '================================================================
    Public Function NotchBoundList() As SqlClient.SqlCommand
        ' This builds the notch-bound list with no parameters.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "NotchBoundList"
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function NotchBoundDel(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the notch-bound delete by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "NotchBoundDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With

        Return loCmd
    End Function
    '----------------------------------------------------------------
    Public Function NotchBoundSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' This builds the notch-bound save. It binds the same columns as every other save in this
        ' module.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "NotchBoundSave"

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
    '----------------------------------------------------------------
    Public Function NotchBoundGetOne(ByVal asCode As String) As SqlClient.SqlCommand
        ' This builds the notch-bound lookup by code.
        Dim loCmd As New SqlClient.SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "NotchBoundGetOne"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        ' As with every builder here, the caller attaches a connection, runs the command and
        ' disposes of it.
        Return loCmd
    End Function
    '================================================================

End Module
End Namespace
