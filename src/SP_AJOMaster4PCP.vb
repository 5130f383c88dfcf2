' Builds two stored-procedure commands for JO master records. One adds a master row whose values
' come from a DataRowView. The other asks the server to clone an existing master under a customer
' code. As elsewhere in the module, the returned SqlCommand has no connection, and the caller
' attaches one and executes it. The clone call hands back the new print number through an
' InputOutput parameter, so its result must be read from that parameter after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
    '## 03 Jan 2012
    Function JOMasterAdd4PCP(ByVal aoDRV As DataRowView) As SqlCommand
        ' Every value except @RelatedPrintNum is taken straight from the row, so a DBNull column
        ' goes to the server as NULL. A misspelt or absent column name makes the DataRowView
        ' indexer throw before any command is returned.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterAdd4PCP"

            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_PrintNum")
                ' CompanyCode here, and EmplCode further down, come from module-level values
                ' rather than from the row.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@IssueNum", SqlDbType.Int).Value = aoDRV("JOM_IssueNum")
                .Add("@LatestVersionNum", SqlDbType.SmallInt).Value = aoDRV("JOM_LatestVersionNum")
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_BookPartCode")
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
                .Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CustCode")
                .Add("@CreditLineCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CreditLineCode")
                .Add("@IsOutsourcing", SqlDbType.Bit).Value = aoDRV("JOM_IsOutsourcing")
                .Add("@HasRelatedJO", SqlDbType.Bit).Value = aoDRV("JOM_HasRelatedJO")
                ' An empty related print number is sent as NULL. DBNull.ToString returns "", so a
                ' DBNull column also maps to NULL. Example: "" or DBNull sends NULL, while "P001"
                ' is sent unchanged. IIf evaluates both branches, which costs only a second column
                ' read.
                .Add("@RelatedPrintNum", SqlDbType.VarChar, 15).Value = IIf(aoDRV("JOM_RelatedPrintNum").ToString = "", DBNull.Value, aoDRV("JOM_RelatedPrintNum"))
                .Add("@SuppCodeOutFin", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SuppCodeOutFin")
                .Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_DimUOMCode")
                .Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimHeight")
                .Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimWidth")
                .Add("@TotalQty", SqlDbType.Decimal, 9).Value = aoDRV("JOM_TotalQty")
                .Add("@OzalidQty", SqlDbType.SmallInt).Value = aoDRV("JOM_OzalidQty")
                .Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PriceTermCode")
                .Add("@ProofInInfoCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_ProofInInfoCode")
                .Add("@SONum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_SONum")
                .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SalesmanCode")
                .Add("@CSCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CSCode")
                .Add("@DeliDate", SqlDbType.DateTime).Value = aoDRV("JOM_DeliDate")
                .Add("@ExpectedOzalidDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedOzalidDate")
                .Add("@ExpectedPapReceiveDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPapReceiveDate")
                .Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_Remark")
                .Add("@GetPrintOrderDate", SqlDbType.DateTime).Value = aoDRV("JOM_GetPrintOrderDate")
                .Add("@OzalidReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_OzalidReadyDate")
                .Add("@PaperReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_PaperReadyDate")
                .Add("@StartPrintDate", SqlDbType.DateTime).Value = aoDRV("JOM_StartPrintDate")
                .Add("@ExpectedPrintFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPrintFinDate")
                .Add("@PrintingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_PrintingFinDate")
                .Add("@FoldingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_FoldingFinDate")
                .Add("@SewingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_SewingFinDate")
                .Add("@BindingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_BindingFinDate")
                .Add("@OrderFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_OrderFinDate")
                .Add("@ColorInspectDate", SqlDbType.DateTime).Value = aoDRV("JOM_ColorInspectDate")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_StatusCode")
                ' @ActionBy uses EmplCode here, whereas the clone command and the other builders
                ' in the module pass UserID.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = EmplCode
                ' Sends the RowVersion bytes the row was loaded with back to the procedure as a
                ' Timestamp parameter.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOM_RowVersion")
            End With
        End With
        Return loCmd
    End Function

    '## 03 Jan 2012 - To clone a JO Master based on Customer Code.
    Function JOMasterClone4CustCode(ByVal asPrintNum_Ori As String, ByVal asPrintNum_New As String, ByVal asWHOwnerCode As String, _
            ByVal asCustCode As String, ByVal abIsOthers As Boolean) As SqlCommand
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterClone4CustCode"

            With .Parameters
                .Add("@PrintNum_Ori", SqlDbType.VarChar, 15).Value = asPrintNum_Ori
                ' @PrintNum_New is both sent and returned. After execution, read
                ' loCmd.Parameters("@PrintNum_New").Value for the number the procedure settled on;
                ' the 15-character size also caps that returned value.
                .Add("@PrintNum_New", SqlDbType.VarChar, 15).Value = asPrintNum_New : .Item("@PrintNum_New").Direction = ParameterDirection.InputOutput
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = asWHOwnerCode
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
                ' The Boolean goes into a Bit parameter, so True is sent as 1 and False as 0.
                .Add("@IsOthers", SqlDbType.Bit).Value = abIsOthers
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            End With
        End With
        Return loCmd
    End Function
End Module
End Namespace
