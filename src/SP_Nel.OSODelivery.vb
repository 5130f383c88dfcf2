' Builds SqlCommand objects for stored procedures that list, fetch, save, post, reopen and delete
' delivery headers and lines tied to an order number, plus a few lookup and print queries. Every
' function works the same way: it creates a fresh command, sets CommandType.StoredProcedure with
' CommandText equal to the function's own name, adds typed parameters, and returns the command
' without a connection or executing it. Most functions come in pairs: one keyed by ODELNum and
' reading ODEM_/ODED_ columns, and an "MA" twin keyed by DeliNum and reading OMAEM_ columns.
' Besides their arguments, the functions read the module-level CompanyCode, UserID and LangSeqNum,
' so those must be set before any command is built. After execution, callers read InputOutput
' parameters back from the same command object.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Nel

    ''' <summary>
    ''' Deletes one line of an order. The line number arrives as a string but goes into a SmallInt
    ''' parameter, and SqlClient converts it only when the command runs. A non-numeric string such
    ''' as "A1", or a value above 32767, therefore throws at execution rather than when the command
    ''' is built.
    ''' </summary>
    Function OSODetDel(ByVal asOSONum As String, ByVal asLineNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODetDel"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@LineNum", SqlDbType.SmallInt).Value = asLineNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                ' Output
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
                ' Marked InputOutput so the value the procedure writes back can be read from this
                ' parameter after execution. Without this, the caller would only see the version
                ' it sent in. The comment above says Output, but an input value is still supplied.
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Takes no parameters, so the procedure alone decides which rows fill the combo.
    ''' </summary>
    Function PrePressFormeIssueTypeListCombo() As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrePressFormeIssueTypeListCombo"
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Also parameterless; used the same way as the combo query above.
    ''' </summary>
    Function OSOReasonListCombo() As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOReasonListCombo"
        End With

        Return oSqlCommand
    End Function
    Function JORoutingList4OSO(ByVal asOSONum As String, ByVal asPrintNum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JORoutingList4OSO"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
                ' Passing size 0 for a fixed-length TinyInt has no effect, since size only matters
                ' for variable-length types. LangSeqNum comes from module scope, so results follow
                ' the current language setting rather than an argument.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' This function and the three after it share the same shape: one order number plus the module
    ''' language number. They differ only in the procedure they call, so each one feeds a separate
    ''' summary view of the same order.
    ''' </summary>
    Function OSODeliveryMasterList4Summ(ByVal asOSONum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryMasterList4Summ"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function

    Function OSOGRNMasterList4Summ(ByVal asOSONum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOGRNMasterList4Summ"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function

    Function OSOIssueMasterList4Summ(ByVal asOSONum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOIssueMasterList4Summ"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    Function OSORoutingMasterList4Summ(ByVal asOSONum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSORoutingMasterList4Summ"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Builds the print query for one order. It has the same parameters as the summary queries, but
    ''' the TinyInt is added without a size argument, which behaves the same.
    ''' </summary>
    Function Prn_OSO(ByVal asOSONum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_OSO"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Filter list for delivery headers. With CommandType.StoredProcedure, SqlClient matches
    ''' parameters by name, so it does not matter that their order here differs from the argument
    ''' order. The date bounds are non-nullable Date values, so callers must always supply a
    ''' concrete range and cannot send NULL.
    ''' </summary>
    Function OSODeliveryMasterList(ByVal asStatusCode As String, ByVal asOSONum As String, ByVal asPrintNum As String, ByVal asSuppName As String, ByVal asODELNum As String, ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryMasterList"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                ' The company filter comes from the module-level CompanyCode, not from the caller,
                ' so a list only ever carries the current company's code.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function

    Function OSOMADeliveryMasterList(ByVal asStatusCode As String, ByVal asOSONum As String, ByVal asPrintNum As String, ByVal asSuppName As String, ByVal asDeliNum As String, ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryMasterList"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Uses exactly the same parameters as OSOMADeliveryMasterList and differs only in procedure
    ''' name. Any change to the filters should be made in both so the export keeps matching the
    ''' on-screen list.
    ''' </summary>
    Function OSOMADeliveryList4Excel(ByVal asStatusCode As String, ByVal asOSONum As String, ByVal asPrintNum As String, ByVal asSuppName As String, ByVal asDeliNum As String, ByVal adOrderDateFrom As Date, ByVal adOrderDateTo As Date) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryList4Excel"

            With .Parameters
                ' Input
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = asOSONum
                .Add("@PrintNum", SqlDbType.VarChar, 22).Value = asPrintNum
                .Add("@SuppName", SqlDbType.NVarChar, 60).Value = asSuppName
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OrderDateFrom", SqlDbType.DateTime).Value = adOrderDateFrom
                .Add("@OrderDateTo", SqlDbType.DateTime).Value = adOrderDateTo
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    Function OSOMADeliveryMasterPost(ByVal asDeliNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryMasterPost"

            With .Parameters
                ' Input
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return oSqlCommand
    End Function

    ''' <summary>
    ''' The ODELNum counterpart of the post command above, with identical parameters apart from the
    ''' key name.
    ''' </summary>
    Function OSODeliveryMasterPost(ByVal asODELNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryMasterPost"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return oSqlCommand
    End Function

    ''' <summary>
    ''' Reopen sends no status code, only the key, the user and the row version the caller holds.
    ''' The procedure therefore decides which status the record goes back to.
    ''' </summary>
    Function OSODeliveryMasterReopen(ByVal asODELNum As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryMasterReopen"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' MA twin of OSODeliveryMasterReopen, keyed by DeliNum.
    ''' </summary>
    Function OSOMADeliveryMasterReopen(ByVal asDeliNum As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryMasterReopen"

            With .Parameters
                ' Input
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Delete carries the status code and the row version, along with the acting user.
    ''' </summary>
    Function OSODeliveryMasterDel(ByVal asODELNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryMasterDel"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return oSqlCommand
    End Function

    ''' <summary>
    ''' MA twin of OSODeliveryMasterDel, with the same four parameters.
    ''' </summary>
    Function OSOMADeliveryMasterDel(ByVal asDeliNum As String, ByVal asStatusCode As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryMasterDel"

            With .Parameters
                ' Input
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoRowVersion
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Fetches one delivery header. The row version is optional here: a caller without one passes
    ''' Nothing.
    ''' </summary>
    Function OSODeliveryMasterGetOne(ByVal asODELNum As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryMasterGetOne"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                ' If a parameter's Value is Nothing, SqlClient does not send it at all. Mapping
                ' Nothing to DBNull.Value makes the procedure receive an explicit SQL NULL
                ' instead. IIf evaluates both branches, which is harmless here because both are
                ' plain values.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' MA twin of the single-header fetch, with the same mapping of Nothing to SQL NULL for the row
    ''' version.
    ''' </summary>
    Function OSOMADeliveryMasterGetOne(ByVal asDeliNum As String, ByVal aoRowVersion As Object) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryMasterGetOne"

            With .Parameters
                ' Input
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                ' Same Nothing-to-DBNull mapping as OSODeliveryMasterGetOne, so a caller without a
                ' version still gets a valid call.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = IIf(aoRowVersion Is Nothing, DBNull.Value, aoRowVersion)
            End With
        End With

        Return oSqlCommand
    End Function

    ''' <summary>
    ''' Saves a delivery header from a bound row view. The view must expose every ODEM_ column read
    ''' below, or the indexer throws before the command is returned. Values are copied at build
    ''' time, so later edits to the row are not sent. asSaveMode is passed through unchanged for the
    ''' procedure to interpret.
    ''' </summary>
    Function OSODeliveryMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand
        With oSqlCommand

            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryMasterSave"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = aoDRV("ODEM_ODELNum")
                ' InputOutput so that, after execution, the caller can read back whatever key the
                ' procedure leaves in @ODELNum. This lets a new header pick up a number assigned
                ' during the save.
                .Item("@ODELNum").Direction = ParameterDirection.InputOutput
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("ODEM_OSONum")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("ODEM_OrderDate")
                .Add("@SuppDeliAddress", SqlDbType.NVarChar, 200).Value = aoDRV("ODEM_SuppDeliAddress")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("ODEM_Remark")
                ' No precision or scale is set for the Decimal parameters, so SqlClient infers
                ' them from each value. For example, a weight of 12.50 is sent with scale 2. A
                ' DBNull in the row goes through as SQL NULL.
                .Add("@Weight", SqlDbType.Decimal).Value = aoDRV("ODEM_Weight")
                .Add("@Amount", SqlDbType.Decimal).Value = aoDRV("ODEM_Amount")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ODEM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' Output
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ODEM_RowVersion")
                ' The returned row version should be written back into the row before the next
                ' post, reopen, delete or save, because those commands send whatever version the
                ' caller holds.
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput

                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With

        End With
        Return oSqlCommand
    End Function
    Function OSOMADeliveryMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand
        With oSqlCommand

            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryMasterSave"

            With .Parameters
                ' Input
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = aoDRV("OMAEM_Num")
                ' As with @ODELNum in the other save, the key is InputOutput so its value after
                ' execution can be read back into the row.
                .Item("@DeliNum").Direction = ParameterDirection.InputOutput
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@OSONum", SqlDbType.VarChar, 30).Value = aoDRV("OMAEM_OSONum")
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("OMAEM_OrderDate")
                .Add("@SuppDeliAddress", SqlDbType.NVarChar, 200).Value = aoDRV("OMAEM_SuppDeliAddress")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("OMAEM_Remark")
                .Add("@Weight", SqlDbType.Decimal).Value = aoDRV("OMAEM_Weight")
                .Add("@Amount", SqlDbType.Decimal).Value = aoDRV("OMAEM_Amount")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("OMAEM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' Output
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("OMAEM_RowVersion")
                ' Returns the row version after execution, as in OSODeliveryMasterSave.
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput

                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With

        End With
        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Returns all lines of one delivery, with descriptive columns following the module language
    ''' number.
    ''' </summary>
    Function OSODeliveryDetGetAll(ByVal asODELNum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryDetGetAll"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' MA twin of the all-lines fetch, keyed by DeliNum.
    ''' </summary>
    Function OSOMADeliveryDetGetAll(ByVal asDeliNum As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryDetGetAll"

            With .Parameters
                ' Input
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' The Integer line number goes into a SmallInt parameter. Values from 1 to 32767 pass, while a
    ''' larger one such as 40000 overflows when the command runs.
    ''' </summary>
    Function OSODeliveryDetGetOne(ByVal asODELNum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryDetGetOne"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = asODELNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function

    ''' <summary>
    ''' MA twin of the single-line fetch, with the same SmallInt limit on the line number.
    ''' </summary>
    Function OSOMADeliveryDetGetOne(ByVal asDeliNum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim oSqlCommand As New SqlCommand

        With oSqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSOMADeliveryDetGetOne"

            With .Parameters
                ' Input
                .Add("@DeliNum", SqlDbType.VarChar, 30).Value = asDeliNum
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
            End With
        End With

        Return oSqlCommand
    End Function
    ''' <summary>
    ''' Saves one delivery line. Besides its ODED_ columns, the row view must also carry
    ''' ODEM_StatusCode and ODEM_RowVersion, so it has to include header fields alongside the line
    ''' fields.
    ''' </summary>
    Function OSODeliveryDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        Dim oSqlCommand As New SqlCommand
        With oSqlCommand

            .CommandType = CommandType.StoredProcedure
            .CommandText = "OSODeliveryDetSave"

            With .Parameters
                ' Input
                .Add("@ODELNum", SqlDbType.VarChar, 30).Value = aoDRV("ODED_ODELNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("ODED_LineNum")
                ' Declared as Int here, while the fetch and delete commands use SmallInt. The
                ' InputOutput direction lets the caller read back the line number the procedure
                ' settles on, for example for a newly added line.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@Material", SqlDbType.NVarChar, 50).Value = aoDRV("ODED_Material")
                .Add("@ItemName", SqlDbType.NVarChar, 50).Value = aoDRV("ODED_ItemName")
                .Add("@PackingQty", SqlDbType.Decimal, 9).Value = aoDRV("ODED_PackingQty")
                .Add("@PackingDetail", SqlDbType.NVarChar, 200).Value = aoDRV("ODED_PackingDetail")
                .Add("@TotalQty", SqlDbType.Decimal, 9).Value = aoDRV("ODED_TotalQty")
                .Add("@UOMCode", SqlDbType.VarChar, 10).Value = aoDRV("ODED_UOMCode")
                .Add("@SigText", SqlDbType.NVarChar, 100).Value = aoDRV("ODED_SigText")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("ODED_Remark")
                ' The status code is taken from the header column, not a line column, so every
                ' line is saved under its header's current status.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("ODEM_StatusCode")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

                ' Output
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("ODEM_RowVersion")
                ' The version sent and returned here belongs to the header column, so after a line
                ' save the caller should store the returned value in ODEM_RowVersion before saving
                ' another line or the header.
                .Item("@RowVersion").Direction = ParameterDirection.InputOutput

                .Add("@SaveMode", SqlDbType.VarChar, 10).Value = asSaveMode
            End With

        End With
        Return oSqlCommand
    End Function

End Module
End Namespace
