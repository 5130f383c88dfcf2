' Builds, without running them, SqlCommand objects for the sales order master and detail stored
' procedures. Each function makes a new command, sets it to call a stored procedure by name, and
' adds parameters taken from its arguments, from a DataRowView, or from the Login values for user,
' company and language. No connection, transaction or timeout is set here, so the caller must
' attach a connection and execute the command. The two save functions mark their key parameter
' InputOutput, so the caller can read back the value the procedure leaves in it after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
#Region " Sales Order Master "
    ''' <summary>
    ''' Copies the SOM_ columns of one master row into the procedure's parameters and passes
    ''' asSaveMode through unchanged. The DataRowView indexer throws if any named column is missing,
    ''' so the row must carry every column read here. The row may also be changed, because a blank
    ''' alternate print name is filled in before the command is returned.
    ''' </summary>
    Function SOMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) _
     As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterSave"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV("SOM_OrderNum")
                ' After execution the caller reads the order number back through
                ' loCmd.Parameters("@SONum").Value, and the declared size of 30 also limits that
                ' returned value.
                .Item("@SONum").Direction = ParameterDirection.InputOutput
                .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("SOM_OrderDate")
                ' The company comes from Login, not from the row, so every saved order is tagged
                ' with the signed-in company whatever the row holds.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
                ' A null flag is sent as 0. For example, DBNull becomes 0 and True stays True.
                ' Other bit columns such as SOM_IsSendEmail get no such handling, so a null there
                ' reaches the procedure as DBNull.
                .Add("@IsPotentialOrder", SqlDbType.Bit).Value = IIf(aoDRV("SOM_IsPotentialOrder") Is DBNull.Value, 0, aoDRV("SOM_IsPotentialOrder"))
                .Add("@PrintName", SqlDbType.NVarChar, 200).Value = aoDRV("SOM_PrintName")

                ' An alternate print name left empty takes the print name, in the caller's row too.
                If Convert.ToString(aoDRV("SOM_AltPrintName")) = "" Then aoDRV("SOM_AltPrintName") = aoDRV("SOM_PrintName")
                ' This must come after the default is written above, because it reads the updated
                ' row value. Convert.ToString turns DBNull into "", so both null and empty
                ' alternate names take the print name.
                .Add("@AltPrintName", SqlDbType.NVarChar, 200).Value = aoDRV("SOM_AltPrintName")
                .Add("@BookTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_BookTypeCode")
                .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_SalesmanCode")
                .Add("@CSCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_CSCode")
                ' Office and group codes are sent as "" instead of DBNull when the row holds null.
                ' This handling covers only these two codes.
                .Add("@SalesOfficeCode", SqlDbType.VarChar, 10).Value = IIf(aoDRV("SOM_SalesOfficeCode") Is DBNull.Value, "", aoDRV("SOM_SalesOfficeCode"))
                .Add("@SalesGroupCode", SqlDbType.VarChar, 10).Value = IIf(aoDRV("SOM_SalesGroupCode") Is DBNull.Value, "", aoDRV("SOM_SalesGroupCode"))
                .Add("@ProductCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_ProductCode")
                .Add("@QTNum", SqlDbType.NVarChar, 50).Value = aoDRV("SOM_QTNum")
                .Add("@CustPONum", SqlDbType.NVarChar, 50).Value = aoDRV("SOM_CustPONum")
                .Add("@ContractNum", SqlDbType.NVarChar, 50).Value = aoDRV("SOM_ContractNum")
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_CustCode")
                .Add("@CustContactPerson", SqlDbType.NVarChar, 50).Value = aoDRV("SOM_CustContactPerson")
                .Add("@CustContactEmail", SqlDbType.NVarChar, 50).Value = aoDRV("SOM_CustContactEmail")
                .Add("@IsSendEmail", SqlDbType.Bit).Value = aoDRV("SOM_IsSendEmail")
                .Add("@QTCoef", SqlDbType.Decimal, 9).Value = aoDRV("SOM_QTCoef")

                .Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_PriceTermCode")
                .Add("@PaymentTermCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_PaymentTermCode")
                .Add("@PaymentTermDetail", SqlDbType.NVarChar, 100).Value = aoDRV("SOM_PaymentTermDetail")
                .Add("@SettlementCurrency", SqlDbType.VarChar, 10).Value = aoDRV("SOM_SettlementCurrency")

                .Add("@IsTaxIncluded", SqlDbType.Bit).Value = aoDRV("SOM_IsTaxIncluded")
                .Add("@TaxRate", SqlDbType.Decimal, 9).Value = aoDRV("SOM_TaxRate")

                .Add("@PaperCostPercent", SqlDbType.Decimal, 9).Value = aoDRV("SOM_PaperCostPercent")
                .Add("@TransportCostPercent", SqlDbType.Decimal, 9).Value = aoDRV("SOM_TransportCostPercent")
                .Add("@SOM_WorkerPricePercent", SqlDbType.Decimal, 9).Value = aoDRV("SOM_WorkerPricePercent")
                .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("SOM_Remark")

                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("SOM_StatusCode")
                ' The acting user always comes from Login.UserID, never from the row.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@CustType", SqlDbType.NVarChar, 20).Value = aoDRV("SOM_CustType")
                .Add("@PapSource", SqlDbType.NVarChar, 20).Value = aoDRV("SOM_PapSource")
                .Add("@SOM_QuotExchRate", SqlDbType.Decimal, 9).Value = aoDRV("SOM_QuotExchRate")

                ' The row's timestamp bytes are passed exactly as read from SOM_RowVersion.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("SOM_RowVersion")
                ' Char is fixed length, so a shorter mode string reaches the procedure padded with
                ' spaces to ten characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Fetches one stored version of a master row. The Short version number is widened into an Int
    ''' parameter, and the language sequence comes from Login.
    ''' </summary>
    Function SOMaster4AmendGetOne(ByVal asSONum As String, ByVal aiVersionNum As Short) _
     As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMaster4AmendGetOne"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Takes no parameters and sets only the command type and procedure name.
    ''' </summary>
    Function InvoiceTypeListCombo() As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "InvoiceTypeListCombo"

        End With
        Return loCmd
    End Function

#End Region

#Region " Sales Order Detail "

    ''' <summary>
    ''' Fetches a single detail line, keyed by order number and line number, in the signed-in user's
    ''' language.
    ''' </summary>
    Function SODetGetOne(ByVal asSONum As String, ByVal aiLineNum As Integer) _
     As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetGetOne"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function

    ''' <summary>
    ''' Maps one detail row to SODetSave. Unlike the master save, it passes every value as it
    ''' stands, DBNull included, and does not default the alternate print name.
    ''' </summary>
    Function SODetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) _
     As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetSave"

            With .Parameters
                ' The order number is read from the SOD_SOOrderNum column, so the detail row must
                ' carry it under that exact name.
                .Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV("SOD_SOOrderNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("SOD_LineNum")
                ' InputOutput lets the caller read back the line number the procedure leaves here
                ' after execution, through the command's @LineNum parameter.
                .Item("@LineNum").Direction = ParameterDirection.InputOutput
                .Add("@PrintNum", SqlDbType.VarChar, 30).Value = aoDRV("SOD_PrintNum")
                .Add("@PrintName", SqlDbType.NVarChar, 200).Value = aoDRV("SOD_PrintName")
                .Add("@AltPrintName", SqlDbType.NVarChar, 200).Value = aoDRV("SOD_AltPrintName")
                .Add("@BindTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("SOD_BindTypeCode")
                .Add("@IsOthers", SqlDbType.Bit).Value = aoDRV("SOD_IsOthers")
                .Add("@NotPingHu", SqlDbType.Bit).Value = aoDRV("SOD_NotPingHu")
                .Add("@PrintMachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("SOD_PrintMachineTypeCode")

                .Add("@ProofInInfoCode", SqlDbType.VarChar, 10).Value = aoDRV("SOD_ProofInInfoCode")
                .Add("@InvoiceTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("SOD_InvoiceTypeCode")
                .Add("@MarkupPercent", SqlDbType.Decimal, 9).Value = aoDRV("SOD_MarkupPercent")
                .Add("@Desc", SqlDbType.NVarChar, 2000).Value = aoDRV("SOD_Desc")
                .Add("@Remark", SqlDbType.NVarChar, 2000).Value = aoDRV("SOD_Remark")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("SOD_RowVersion")
                .Add("@IsReprint", SqlDbType.Bit).Value = aoDRV("SOD_IsReprint")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Lists every book entry under one detail line of an order.
    ''' </summary>
    Function SODetBookGetAll(ByVal asSONum As String, ByVal aiLineNum As Integer) _
     As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookGetAll"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Lists the book entries of one detail line as they stood in a given version. Unlike the
    ''' master amendment fetch, it takes the version as an Integer.
    ''' </summary>
    Function SODetBook4AmendGetAll(ByVal asSONum As String, ByVal aiLineNum As Integer, ByVal aiVersionNum As Integer) _
       As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBook4AmendGetAll"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum

                .Add("@VersionNum", SqlDbType.Int).Value = aiVersionNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function


    ''' <summary>
    ''' Deletes one detail line using only its keys and the acting user. No row version is sent,
    ''' unlike the save.
    ''' </summary>
    Function SODetDel(ByVal asSONum As String, ByVal aiLineNum As Integer) _
        As SqlCommand
        Dim loCmd As New SqlCommand


        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetDel"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loCmd
    End Function
    ''' <summary>
    ''' Fetches one book entry, identified by order number, detail line and book line.
    ''' </summary>
    Function SODetBookGetOne(ByVal asSONum As String, ByVal aiLineNum As Integer, ByVal aiBookLineNum As Integer) _
        As SqlCommand
        Dim loCmd As New SqlCommand

        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookGetOne"

            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@BookLineNum", SqlDbType.Int).Value = aiBookLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loCmd
    End Function
#End Region
End Module
End Namespace
