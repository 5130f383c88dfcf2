' Builds, without running it, a SqlCommand that saves one job order master row through the
' JOMasterSave stored procedure. Both JOMasterSave overloads read the same JOM_ columns from a
' DataRowView into typed parameters, add the company code and the acting user, and return the
' command with no connection set. The caller must attach a connection (and any transaction),
' execute the command and dispose of it. The overloads differ only in where @ActionBy comes from:
' the first uses UserID, the second takes a CreateBy argument. No state is kept between calls,
' since each call creates a new command.
#Region " Imports "

Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Web.Mail
Imports System.Security.Cryptography
Imports Library

#End Region

Namespace Library
Partial Public Module SP

#Region " JO - Job Order "

#Region " JO - Job Order Master "

#Region " JO_Master_GET "
    Public Function JOMasterSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As SqlCommand
        ' A new command for each call, with no Connection; it holds only parameter values, so it
        ' can be built before any connection is opened.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            ' Because CommandType is StoredProcedure, CommandText holds just the procedure name,
            ' and SqlClient calls it with the parameters added below.
            .CommandText = "JOMasterSave"

            ' With CommandType.StoredProcedure, SqlClient matches parameters by name, so their
            ' order need not follow the procedure. A parameter change has to be made in both
            ' overloads.
            With .Parameters
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_PrintNum")
                ' @CompanyCode is not read from the row; it comes from CompanyCode at the moment
                ' the command is built, so the row is saved under whatever value CompanyCode holds
                ' then.
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@IssueNum", SqlDbType.Int).Value = aoDRV("JOM_IssueNum")
                .Add("@LatestVersionNum", SqlDbType.SmallInt).Value = aoDRV("JOM_LatestVersionNum")
                .Add("@LegacyID", SqlDbType.VarChar, 20).Value = aoDRV("JOM_LegacyID")
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_WHOwnerCode")
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_BookPartCode")
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
                .Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CustCode")
                ' Bit parameters take the row's Boolean: True is sent as 1, False as 0 and DBNull
                ' as NULL.
                .Add("@IsOthers", SqlDbType.Bit).Value = aoDRV("JOM_IsOthers")
                .Add("@CreditLineCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CreditLineCode")
                .Add("@IsOutsourcing", SqlDbType.Bit).Value = aoDRV("JOM_IsOutsourcing")    '-- IS
                ' For @RelatedPrintNum just below, ToString turns DBNull into "", so a DBNull or
                ' empty column is sent as DBNull.Value and any other value is sent as it is. IIf
                ' evaluates both branches before choosing, so the column is read twice either way.
                .Add("@HasRelatedJO", SqlDbType.Bit).Value = aoDRV("JOM_HasRelatedJO")
                'Change to all spaces to insert "NULL"
                .Add("@RelatedPrintNum", SqlDbType.VarChar, 15).Value = IIf(aoDRV("JOM_RelatedPrintNum").ToString = "", DBNull.Value, aoDRV("JOM_RelatedPrintNum"))

                .Add("@SuppCodeOutFin", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SuppCodeOutFin")  '-- IS
                .Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_DimUOMCode")
                ' The 9 here is the parameter Size, not a precision; Precision and Scale stay
                ' unset, so SqlClient takes them from the decimal value itself, e.g. 12.50 goes as
                ' precision 4, scale 2.
                .Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimHeight")
                .Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimWidth")
                .Add("@TotalQty", SqlDbType.Decimal, 9).Value = aoDRV("JOM_TotalQty")
                .Add("@OzalidQty", SqlDbType.SmallInt).Value = aoDRV("JOM_OzalidQty")        'CF11
                .Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PriceTermCode")                 'CF11
                .Add("@ProofInInfoCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_ProofInInfoCode")
                .Add("@SONum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_SONum")
                ' DateTime parameters go to SQL Server datetime, which holds dates from 1753
                ' onward; an earlier .NET date such as DateTime.MinValue fails when the command is
                ' executed, not here.
                .Add("@SOOrderDate", SqlDbType.DateTime).Value = aoDRV("JOM_SOOrderDate")
                .Add("@CustPONum", SqlDbType.NVarChar, 20).Value = aoDRV("JOM_CustPONum")
                .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SalesmanCode")
                .Add("@CSCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CSCode")
                .Add("@PlannerCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PlannerCode")
                .Add("@DeliDate", SqlDbType.DateTime).Value = aoDRV("JOM_DeliDate")
                .Add("@ExpectedOzalidDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedOzalidDate")
                .Add("@ExpectedPapReceiveDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPapReceiveDate")
                .Add("@PRDCCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PRDCCode")
                .Add("@OverseasOfficeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_OverseasOfficeCode")
                ' String values longer than the parameter Size are cut to that length when sent.
                ' Here @Remark allows 4000 characters, as in the other overload.
                .Add("@Remark", SqlDbType.NVarChar, 4000).Value = aoDRV("JOM_Remark")
                ' For example, a 350-character finish remark reaches the procedure as its first
                ' 300 characters.
                .Add("@FinishRemark", SqlDbType.NVarChar, 300).Value = aoDRV("JOM_FinishRemark")
                .Add("@PackingRemark", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_PackingRemark")
                .Add("@DeliveryRemark", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_DeliveryRemark")
                .Add("@AmendReasonTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_AmendReasonTypeCode")
                .Add("@AmendReason", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_AmendReason")
                .Add("@GetPrintOrderDate", SqlDbType.DateTime).Value = aoDRV("JOM_GetPrintOrderDate")         'CF11
                .Add("@OzalidReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_OzalidReadyDate")              'CF11
                .Add("@PaperReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_PaperReadyDate")                'CF11
                .Add("@StartPrintDate", SqlDbType.DateTime).Value = aoDRV("JOM_StartPrintDate")                'CF11
                .Add("@ExpectedPrintFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPrintFinDate")
                .Add("@PrintingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_PrintingFinDate")
                .Add("@FoldingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_FoldingFinDate")
                .Add("@SewingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_SewingFinDate")
                .Add("@BindingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_BindingFinDate")
                .Add("@OrderFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_OrderFinDate")
                .Add("@ColorInspectDate", SqlDbType.DateTime).Value = aoDRV("JOM_ColorInspectDate")
                .Add("@SalesRemark", SqlDbType.NVarChar, 2000).Value = aoDRV("JOM_SalesRemark")
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_StatusCode")
                .Add("@FSCType", SqlDbType.Int).Value = aoDRV("JOM_FSCType")
                ' @ActionBy is taken from UserID rather than the row, and VarChar 10 keeps only
                ' its first 10 characters.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
                ' Timestamp is SQL Server rowversion, an 8-byte binary value; the row's bytes are
                ' passed exactly as read.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOM_RowVersion")
                ' Char(10) is fixed length: SQL Server pads a shorter mode with spaces, so a
                ' 4-character mode arrives as those 4 characters plus 6 spaces, and a mode longer
                ' than 10 characters is cut to 10.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                .Add("@PapSource", SqlDbType.NVarChar, 20).Value = aoDRV("JOM_PapSource")
            End With
        End With
        ' The caller owns the returned command: it must set Connection before calling
        ' ExecuteNonQuery or a similar method, and dispose of the command afterwards.
        Return loCmd
    End Function

#End Region

#Region " JO_Master_GET "
    'this is a overloading function for saving the order becasue the username is hard coded for the cronjob to generate the print num by system
    Public Function JOMasterSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String, ByVal CreateBy As String) As SqlCommand
        ' Same command as the first overload, except that @ActionBy comes from CreateBy instead of
        ' UserID.
        Dim loCmd As New SqlCommand
        With loCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSave"

            With .Parameters
                ' @PrintNum is read from the row like the other columns; VarChar 15 keeps at most
                ' 15 characters of it.
                .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_PrintNum")
                .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
                .Add("@IssueNum", SqlDbType.Int).Value = aoDRV("JOM_IssueNum")
                .Add("@LatestVersionNum", SqlDbType.SmallInt).Value = aoDRV("JOM_LatestVersionNum")
                .Add("@LegacyID", SqlDbType.VarChar, 20).Value = aoDRV("JOM_LegacyID")
                .Add("@WHOwnerCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_WHOwnerCode")
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_BookPartCode")
                .Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
                .Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")
                .Add("@CustCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CustCode")
                .Add("@IsOthers", SqlDbType.Bit).Value = aoDRV("JOM_IsOthers")
                .Add("@CreditLineCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CreditLineCode")
                .Add("@IsOutsourcing", SqlDbType.Bit).Value = aoDRV("JOM_IsOutsourcing")    '-- IS
                .Add("@HasRelatedJO", SqlDbType.Bit).Value = aoDRV("JOM_HasRelatedJO")
                'Change to all spaces to insert "NULL"
                .Add("@RelatedPrintNum", SqlDbType.VarChar, 15).Value = IIf(aoDRV("JOM_RelatedPrintNum").ToString = "", DBNull.Value, aoDRV("JOM_RelatedPrintNum"))

                .Add("@SuppCodeOutFin", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SuppCodeOutFin")  '-- IS
                .Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_DimUOMCode")
                ' As in the first overload, Size 9 on these Decimal parameters does not limit
                ' digits; precision and scale come from each value.
                .Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimHeight")
                .Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("JOM_DimWidth")
                .Add("@TotalQty", SqlDbType.Decimal, 9).Value = aoDRV("JOM_TotalQty")
                .Add("@OzalidQty", SqlDbType.SmallInt).Value = aoDRV("JOM_OzalidQty")        'CF11
                .Add("@PriceTermCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PriceTermCode")                 'CF11
                .Add("@ProofInInfoCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_ProofInInfoCode")
                .Add("@SONum", SqlDbType.VarChar, 15).Value = aoDRV("JOM_SONum")
                .Add("@SOOrderDate", SqlDbType.DateTime).Value = aoDRV("JOM_SOOrderDate")
                .Add("@CustPONum", SqlDbType.NVarChar, 20).Value = aoDRV("JOM_CustPONum")
                .Add("@SalesmanCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_SalesmanCode")
                .Add("@CSCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_CSCode")
                .Add("@PlannerCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PlannerCode")
                .Add("@DeliDate", SqlDbType.DateTime).Value = aoDRV("JOM_DeliDate")
                ' @FinishRemark sits after @DeliDate here but after @Remark in the first overload;
                ' both lists hold the same names, so a change to one has to be matched by name in
                ' the other.
                .Add("@FinishRemark", SqlDbType.NVarChar, 300).Value = aoDRV("JOM_FinishRemark")
                .Add("@ExpectedOzalidDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedOzalidDate")
                .Add("@ExpectedPapReceiveDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPapReceiveDate")
                .Add("@PRDCCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_PRDCCode")
                .Add("@OverseasOfficeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_OverseasOfficeCode")
                ' 4000 characters here, as in the other overload.
                .Add("@Remark", SqlDbType.NVarChar, 4000).Value = aoDRV("JOM_Remark")
                .Add("@PackingRemark", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_PackingRemark")
                .Add("@DeliveryRemark", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_DeliveryRemark")
                .Add("@AmendReasonTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_AmendReasonTypeCode")
                .Add("@AmendReason", SqlDbType.NVarChar, 500).Value = aoDRV("JOM_AmendReason")
                .Add("@GetPrintOrderDate", SqlDbType.DateTime).Value = aoDRV("JOM_GetPrintOrderDate")         'CF11
                .Add("@OzalidReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_OzalidReadyDate")              'CF11
                .Add("@PaperReadyDate", SqlDbType.DateTime).Value = aoDRV("JOM_PaperReadyDate")                'CF11
                .Add("@StartPrintDate", SqlDbType.DateTime).Value = aoDRV("JOM_StartPrintDate")                'CF11
                .Add("@ExpectedPrintFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_ExpectedPrintFinDate")
                .Add("@PrintingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_PrintingFinDate")
                .Add("@FoldingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_FoldingFinDate")
                .Add("@SewingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_SewingFinDate")
                .Add("@BindingFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_BindingFinDate")
                .Add("@OrderFinDate", SqlDbType.DateTime).Value = aoDRV("JOM_OrderFinDate")
                .Add("@ColorInspectDate", SqlDbType.DateTime).Value = aoDRV("JOM_ColorInspectDate")
                .Add("@SalesRemark", SqlDbType.NVarChar, 2000).Value = aoDRV("JOM_SalesRemark")
                ' @FSCType and @PapSource are passed from JOM_FSCType and JOM_PapSource in the
                ' row, as in the first overload.
                .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("JOM_StatusCode")
                .Add("@FSCType", SqlDbType.Int).Value = aoDRV("JOM_FSCType")

                ' CreateBy replaces UserID as @ActionBy. It is sent as given, so Nothing leaves
                ' the parameter without a value, which is not the same as DBNull.Value, and a
                ' value over 10 characters is cut to 10.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = CreateBy
                ' The row version is passed unchanged in this overload too, so a row saved by this
                ' path must carry the same JOM_RowVersion column as in the first overload.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("JOM_RowVersion")
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
                .Add("@PapSource", SqlDbType.NVarChar, 20).Value = aoDRV("JOM_PapSource")
            End With
        End With
        ' Returned unexecuted and without a connection, exactly as the first overload returns its
        ' command.
        Return loCmd
    End Function

#End Region


#End Region

#End Region

End Module
End Namespace
