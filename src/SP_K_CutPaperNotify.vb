' Builds, without running them, SQL Server stored-procedure commands for cut-paper notices and
' their detail lines, cut settings of customer items, lot-split updates and delivery print lists.
' Each function returns a new SqlCommand whose type is StoredProcedure and whose parameters are
' filled from its arguments, from a DataRowView, or from the shared Login state. No connection or
' transaction is set here, so the caller must attach one and execute the command. Values that come
' back through output parameters can be read only after that execution. Login values are read when
' the command is built, not when it runs.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP
#Region "K_CPUTNotify.vb"
    ''' <summary>
    ''' Assigning to the function name sets the return value, so each property and parameter below
    ''' goes onto the command the caller receives. Row columns are read by name, so a DataRowView
    ''' without OutItemCode, InItemCode, OutQty, InQty or CPNICode throws before any SQL is sent.
    ''' </summary>
    Public Function CutPaperNotifySave(ByVal asDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        CutPaperNotifySave = New SqlCommand
        CutPaperNotifySave.CommandType = CommandType.StoredProcedure
        CutPaperNotifySave.CommandText = "CutPaperNotifySave"
        With CutPaperNotifySave.Parameters
            .Add("@CPNI_Code", SqlDbType.NVarChar, 20).Value = asDRV("CPNICode")
            ' Company and creator come from the current Login session rather than from the row, so
            ' a header is always saved for the signed-in user and company.
            .Add("@CPNI_CompanyCode", SqlDbType.NVarChar, 5).Value = Login.CompanyCode
            .Add("@CPNI_ItemNum", SqlDbType.NVarChar, 20).Value = asDRV("OutItemCode")
            .Add("@CPNI_NewItemNum", SqlDbType.NVarChar, 20).Value = asDRV("InItemCode")
            .Add("@CPNI_OutQty", SqlDbType.Decimal).Value = asDRV("OutQty")
            .Add("@CPNI_InQty", SqlDbType.Decimal).Value = asDRV("InQty")
            ' The status is fixed here, so every save through this command sends DRAFT whatever
            ' the row holds.
            .Add("@CPNI_Status", SqlDbType.NVarChar, 10).Value = "DRAFT"
            .Add("@CPNI_CreateBy", SqlDbType.NVarChar, 20).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            ' The size of 20 lets the provider return a string of up to 20 characters. Read the
            ' code from loParam or Parameters("@OutCPNICode") after execution.
            Dim loParam As New SqlParameter("@OutCPNICode", SqlDbType.NVarChar, 20)
            loParam.Direction = ParameterDirection.Output
            .Add(loParam)
        End With
    End Function
    ''' <summary>
    ''' Reads one detail line by its code. The language number from Login lets the procedure pick
    ''' text for the current user's language.
    ''' </summary>
    Public Function CutPaperNotifyDetGetOne(ByVal asCPNIDNum As String) As SqlCommand
        CutPaperNotifyDetGetOne = New SqlCommand
        CutPaperNotifyDetGetOne.CommandType = CommandType.StoredProcedure
        CutPaperNotifyDetGetOne.CommandText = "CutPaperNotifyDetGetOne"
        With CutPaperNotifyDetGetOne.Parameters
            .Add("@CPNIDCode", SqlDbType.NVarChar, 20).Value = asCPNIDNum
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
    End Function
    ''' <summary>
    ''' Saves a detail line that points to its header through CPNICode, so the header's code, which
    ''' can come from CutPaperNotifySave's output, should be in the row first.
    ''' </summary>
    Public Function CutPaperNotifyDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        CutPaperNotifyDetSave = New SqlCommand
        CutPaperNotifyDetSave.CommandType = CommandType.StoredProcedure
        CutPaperNotifyDetSave.CommandText = "CutPaperNotifyDetSave"
        With CutPaperNotifyDetSave.Parameters
            .Add("@CPNID_Code", SqlDbType.NVarChar, 20).Value = aoDRV("CPNIDCode")
            .Add("@CPNID_CPNICode", SqlDbType.NVarChar, 20).Value = aoDRV("CPNICode")
            .Add("@CPNID_LotNum", SqlDbType.NVarChar, 20).Value = aoDRV("OutLotNum")
            .Add("@CPNID_OutQty", SqlDbType.Decimal).Value = aoDRV("OutQty")
            ' As with the header, the status is always sent as DRAFT.
            .Add("@CPNID_Status", SqlDbType.NVarChar, 10).Value = "DRAFT"
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            ' This command returns two output strings, each up to 20 characters. Both are only
            ' filled after the command is executed.
            Dim loParam As New SqlParameter("@OutPutCPNIDCode", SqlDbType.NVarChar, 20)
            loParam.Direction = ParameterDirection.Output
            .Add(loParam)
            Dim loParam1 As New SqlParameter("@OutPutOldCode", SqlDbType.NVarChar, 20)
            loParam1.Direction = ParameterDirection.Output
            .Add(loParam1)
        End With
    End Function

    ''' <summary>
    ''' Lists the detail lines of one notice by header code, in the current Login language.
    ''' </summary>
    Public Function CutPaperNotifyDetails(ByVal asCPNINum As String) As SqlCommand
        CutPaperNotifyDetails = New SqlCommand
        CutPaperNotifyDetails.CommandType = CommandType.StoredProcedure
        CutPaperNotifyDetails.CommandText = "CutPaperNotifyDetails"
        With CutPaperNotifyDetails.Parameters
            .Add("@CPNICode", SqlDbType.NVarChar, 20).Value = asCPNINum
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
    End Function

    Public Function PrintCutPaperNotify(ByVal asCPNINum As String) As SqlCommand
        PrintCutPaperNotify = New SqlCommand
        PrintCutPaperNotify.CommandType = CommandType.StoredProcedure
        PrintCutPaperNotify.CommandText = "PrintCutPaperNotify"
        With PrintCutPaperNotify.Parameters
            .Add("@CPNI_Code", SqlDbType.NVarChar, 20).Value = asCPNINum
            .Add("@LangSeqNum", SqlDbType.Int).Value = Login.LangSeqNum
        End With
    End Function

    ''' <summary>
    ''' Voids a notice and records the signed-in user as the one who did it.
    ''' </summary>
    Public Function CutPaperNotifyVoid(ByVal asCPNINum As String) As SqlCommand
        CutPaperNotifyVoid = New SqlCommand
        CutPaperNotifyVoid.CommandType = CommandType.StoredProcedure
        CutPaperNotifyVoid.CommandText = "CutPaperNotifyVoid"
        With CutPaperNotifyVoid.Parameters
            .Add("@CPNICode", SqlDbType.NVarChar, 20).Value = asCPNINum
            .Add("@UserBy", SqlDbType.NVarChar, 20).Value = Login.UserID
        End With
    End Function
    ''' <summary>
    ''' The item number is the only input, and nothing from Login is sent.
    ''' </summary>
    Public Function CutPaperOtherInfo(ByVal asItemNum As String) As SqlCommand
        CutPaperOtherInfo = New SqlCommand
        CutPaperOtherInfo.CommandType = CommandType.StoredProcedure
        CutPaperOtherInfo.CommandText = "CutPaperOtherInfo"
        With CutPaperOtherInfo.Parameters
            .Add("@ItemNum", SqlDbType.NVarChar, 20).Value = asItemNum
        End With
    End Function

    ''' <summary>
    ''' Start and end times go through as strings of up to 20 characters, so the caller must format
    ''' them in a way the procedure accepts. Unlike most commands here, the company code is an
    ''' argument and does not come from Login.
    ''' </summary>
    Public Function PrintLatentSOTotal(ByVal asStartTime As String, ByVal asEndTime As String, ByVal asCompanyCode As String) As SqlCommand
        PrintLatentSOTotal = New SqlCommand
        PrintLatentSOTotal.CommandType = CommandType.StoredProcedure
        PrintLatentSOTotal.CommandText = "PrintLatentSOTotal"
        With PrintLatentSOTotal.Parameters
            .Add("@StartTime", SqlDbType.NVarChar, 20).Value = asStartTime
            .Add("@EndTime", SqlDbType.NVarChar, 20).Value = asEndTime
            .Add("@CompanyCode", SqlDbType.NVarChar, 20).Value = asCompanyCode
        End With
    End Function

    '更新ItemLotSplitDet信息
    Public Function ItemLotSplitDetUpdateCutNotify(ByVal aoDRV As DataRowView, ByVal asLotNew As String) As SqlCommand
        ' The new lot number is a separate argument, while the split number, old lot, PM line and
        ' quantity come from the ILSD_ columns of the row.
        ItemLotSplitDetUpdateCutNotify = New SqlCommand
        ItemLotSplitDetUpdateCutNotify.CommandType = CommandType.StoredProcedure
        ItemLotSplitDetUpdateCutNotify.CommandText = "ItemLotSplitDetUpdateCutNotify"
        With ItemLotSplitDetUpdateCutNotify.Parameters
            .Add("@ILSNum", SqlDbType.NVarChar, 20).Value = aoDRV("ILSD_ILSNum")
            .Add("@LotNumOld", SqlDbType.NVarChar, 20).Value = aoDRV("ILSD_LotNumOld")
            .Add("@LotNumNew", SqlDbType.NVarChar, 20).Value = asLotNew
            .Add("@PMNum", SqlDbType.NVarChar, 20).Value = aoDRV("ILSD_PMNum")
            ' The line number is sent as Int, so the ILSD_PMLineNum column must hold a value that
            ' converts to an integer.
            .Add("@PMLineNum", SqlDbType.Int).Value = aoDRV("ILSD_PMLineNum")
            .Add("@Qty", SqlDbType.Decimal).Value = aoDRV("ILSD_Qty")
        End With
    End Function

    ''' <summary>
    ''' Builds the list query for one PM number. Nothing from Login is added.
    ''' </summary>
    Public Function LoadCKPrintCombo(ByVal asPMNum As String) As SqlCommand
        LoadCKPrintCombo = New SqlCommand
        LoadCKPrintCombo.CommandType = CommandType.StoredProcedure
        LoadCKPrintCombo.CommandText = "LoadCKPrintCombo"
        With LoadCKPrintCombo.Parameters
            .Add("@PMNum", SqlDbType.NVarChar, 20).Value = asPMNum
        End With
    End Function

    ''' <summary>
    ''' Looks up the cut settings of one customer item by its number.
    ''' </summary>
    Public Function CustItemGetOneCutInfo(ByVal asCustItemNum As String) As SqlCommand
        CustItemGetOneCutInfo = New SqlCommand
        CustItemGetOneCutInfo.CommandType = CommandType.StoredProcedure
        CustItemGetOneCutInfo.CommandText = "CustItemGetOneCutInfo"
        With CustItemGetOneCutInfo.Parameters
            .Add("@CustItemNum", SqlDbType.NVarChar, 20).Value = asCustItemNum
        End With
    End Function
    '保存起底通知相关信息
    Public Function CustItemCutNotifySave(ByVal aoDRV As DataRowView) As SqlCommand
        ' Reads PMD_ and CITR_ columns from one row, so the view must join the PM line with its
        ' cut data.
        CustItemCutNotifySave = New SqlCommand
        CustItemCutNotifySave.CommandType = CommandType.StoredProcedure
        CustItemCutNotifySave.CommandText = "CustItemCutNotifySave"
        With CustItemCutNotifySave.Parameters
            .Add("@PMNum", SqlDbType.NVarChar, 20).Value = aoDRV("PMD_PMNum")
            .Add("@PMLineNum", SqlDbType.Int).Value = aoDRV("PMD_LineNum")
            .Add("@OutItemNum", SqlDbType.NVarChar, 20).Value = aoDRV("PMD_ItemNum")
            ' Decimal parameters are given no precision or scale here, so the values go as they
            ' are in the row.
            .Add("@CutHeight", SqlDbType.Decimal).Value = aoDRV("CITR_CutHeight")
            .Add("@CutWidth", SqlDbType.Decimal).Value = aoDRV("CITR_CutWidth")
            .Add("@OutQty", SqlDbType.Decimal).Value = aoDRV("CITR_OutQty")
            .Add("@InQty", SqlDbType.Decimal).Value = aoDRV("CITR_InQty")
            ' The acting user and company are taken from Login at build time.
            .Add("@ActionPerson", SqlDbType.NVarChar, 20).Value = Login.UserID
            .Add("@Company", SqlDbType.NVarChar, 20).Value = Login.CompanyCode
            ' The procedure returns a code of up to 20 characters here, readable after execution.
            Dim loParam As New SqlParameter("@OutCode", SqlDbType.NVarChar, 20)
            loParam.Direction = ParameterDirection.Output
            .Add(loParam)
        End With
    End Function
    ''' <summary>
    ''' Takes only the notice code. The signed-in user is not sent, unlike CutPaperNotifyVoid.
    ''' </summary>
    Public Function RollBackCutNotify(ByVal asCPNICode As String) As SqlCommand
        RollBackCutNotify = New SqlCommand
        RollBackCutNotify.CommandType = CommandType.StoredProcedure
        RollBackCutNotify.CommandText = "RollBackCutNotify"
        With RollBackCutNotify.Parameters
            .Add("@CPNICode", SqlDbType.NVarChar, 20).Value = asCPNICode
        End With
    End Function

    '3.57 打印最终交财务的发货单：获取所有发货单编号
    Public Function GetDMNum4FinancialControlDelivery(ByVal PrintNum As String) As SqlCommand
        ' This group of three commands uses VarChar of 50 for the print number, not the NVarChar
        ' of 20 used above, so longer codes fit.
        GetDMNum4FinancialControlDelivery = New SqlCommand
        GetDMNum4FinancialControlDelivery.CommandType = CommandType.StoredProcedure
        GetDMNum4FinancialControlDelivery.CommandText = "GetDMNum4FinancialControlDelivery"
        With GetDMNum4FinancialControlDelivery.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 50).Value = PrintNum
        End With
    End Function

    '发货单编号下拉列表
    Public Function FinancialControlDeliveryDMNumListCombo(ByVal PrintNum As String) As SqlCommand
        ' Takes the same single print-number input as GetDMNum4FinancialControlDelivery, with the
        ' result shaped for a drop-down list.
        FinancialControlDeliveryDMNumListCombo = New SqlCommand
        FinancialControlDeliveryDMNumListCombo.CommandType = CommandType.StoredProcedure
        FinancialControlDeliveryDMNumListCombo.CommandText = "FinancialControlDeliveryDMNumListCombo"
        With FinancialControlDeliveryDMNumListCombo.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 50).Value = PrintNum
        End With
    End Function

    ''' <summary>
    ''' Uses the same print-number input as the two commands above.
    ''' </summary>
    Public Function FinancialControlDeliveryRelationList(ByVal PrintNum As String) As SqlCommand
        FinancialControlDeliveryRelationList = New SqlCommand
        FinancialControlDeliveryRelationList.CommandType = CommandType.StoredProcedure
        FinancialControlDeliveryRelationList.CommandText = "FinancialControlDeliveryRelationList"
        With FinancialControlDeliveryRelationList.Parameters
            .Add("@PrintNum", SqlDbType.VarChar, 50).Value = PrintNum
        End With
    End Function

#End Region

End Module
End Namespace
