' Builds SqlCommand objects for stored procedures that serve sales orders: invoice cost printing,
' customer follow-up and settlement lookups, copying of order masters, lines and book lines, book
' part templates, machine forecasts and order exports. Each function only creates a command, sets
' its procedure name and fills parameters; none attaches a connection or executes it, so the
' caller must supply the connection (and any transaction) and run it. Many commands read
' Login.UserID, Login.CompanyCode, Login.EmplCode or Login.LangSeqNum while they are being built,
' so those values must be set before calling. Order rows are addressed by a growing key: order
' number, then detail line number, then book line number. Output values such as @SOM_OrderNum and
' @CustEmployeeList are read from the command's Parameters after execution.
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP


    ''' <summary>
    ''' Sends the order number as VarChar(30) together with the language sequence. In ADO.NET, a
    ''' string longer than a parameter's declared size is cut to that size before it is sent, and
    ''' the same applies to every sized string parameter in this module.
    ''' </summary>
    Public Function PRN_Invoice_XCost(ByVal asOrderNum As String) As SqlCommand
        ''' <summary>
        ''' 打印发票时， 获取费用科目的小计。
        '''  @OrderNum nvarchar(30),      --Order Num
        ''' @LangSeqNum
        ''' </summary>
        ''' <remarks></remarks>
        Dim loResult As New SqlCommand

        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Prn_Invoice_XCost"

            With .Parameters
                .Add("@OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
                ' Login.LangSeqNum is copied when the command is built, so a later language change
                ' does not reach a command that has already been built.
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With

        End With

        Return loResult

    End Function

    ''' <summary>
    ''' The command carries no parameters, so the caller cannot narrow the follow-up list through
    ''' it.
    ''' </summary>
    Public Function WHFollowPersonListCombo() As SqlCommand
        ''' <summary>
        ''' 获取所有需要跟进的客户列表信息
        '''   这些客户：已经超过设定的跟进天数
        ''' </summary>
        ''' <remarks>2010-06-21</remarks>
        Dim loResult As New SqlCommand

        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WHFollowPersonListCombo"
        End With
        Return loResult
    End Function

    Public Function SettlementMasterGetOne4Cust(ByVal asCustCode As String) As SqlCommand
        ''' <summary>
        ''' 客户结算规则，设定结算规则.
        ''' </summary>
        ''' <param name="asCustCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementMasterGetOne4Cust"

            With .Parameters
                ' The customer code is the only input, so the command returns the settlement rule
                ' for that single customer.
                .Add("@CustCode", SqlDbType.VarChar, 30).Value = asCustCode
            End With
        End With

        Return loResult
    End Function

    Public Function CheckDateFromString(ByVal Date1 As String, ByVal Date2 As String, ByVal Date3 As String, ByVal Date4 As String, ByVal Date5 As String, ByVal Date6 As String, ByVal Date7 As String, ByVal Date8 As String, ByVal Date9 As String, ByVal Date10 As String, ByVal Date11 As String, ByVal Date12 As String, ByVal Date13 As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CheckDateFromStringByMark"

            With .Parameters
                .Add("@date1", SqlDbType.VarChar, 20).Value = Date1
                .Add("@date2", SqlDbType.VarChar, 20).Value = Date2
                .Add("@date3", SqlDbType.VarChar, 20).Value = Date3
                .Add("@date4", SqlDbType.VarChar, 20).Value = Date4
                .Add("@date5", SqlDbType.VarChar, 20).Value = Date5
                .Add("@date6", SqlDbType.VarChar, 20).Value = Date6
                .Add("@date7", SqlDbType.VarChar, 20).Value = Date7
                .Add("@date8", SqlDbType.VarChar, 20).Value = Date8
                .Add("@date9", SqlDbType.VarChar, 20).Value = Date9
                .Add("@date10", SqlDbType.VarChar, 20).Value = Date10
                .Add("@date11", SqlDbType.VarChar, 20).Value = Date11
                .Add("@date12", SqlDbType.VarChar, 20).Value = Date12
                .Add("@date13", SqlDbType.VarChar, 20).Value = Date13

            End With
        End With

        Return loResult


    End Function

    Public Function GetCustEmployeeDesc(ByVal sCustCode As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetCustEmployeeDesc"

            With .Parameters
                .Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
                ' The parameter starts as an empty string and is sized at 1000 NVarChar
                ' characters, which caps the length of the text the procedure can hand back.
                .Add("@CustEmployeeList", SqlDbType.NVarChar, 1000).Value = ""
                .Item("@CustEmployeeList").Direction = ParameterDirection.InputOutput
                ' The size 0 has no effect because TinyInt is a fixed-length type.
                .Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
            End With
        End With
        Return loResult
    End Function

    ''' <summary>
    ''' First step of the copy chain. SODetCopy and SODetBookCopy take the order number plus line
    ''' numbers, so the order number reported by this command is the key the later steps use.
    ''' </summary>
    Public Function SOMasterCopy(ByVal sSOMOrderNum) As SqlCommand
        Dim loResult As New SqlCommand

        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SOMasterCopy"

            With .Parameters
                .Add("@SOM_OrderNum", SqlDbType.VarChar, 22).Value = sSOMOrderNum
                ' Because this parameter is InputOutput, it sends the source order number and,
                ' after execution, holds whatever value the procedure writes back. Callers must
                ' read it from the command rather than reuse their own variable.
                .Item("@SOM_OrderNum").Direction = ParameterDirection.InputOutput

                ' The user is sent as @LoginEmpl_Code and the company as @CompanyCode, both
                ' VarChar(22). SODetCopy and SODetBookCopy send the same pair.
                .Add("@LoginEmpl_Code", SqlDbType.VarChar, 22).Value = Login.UserID
                .Add("@CompanyCode", SqlDbType.VarChar, 22).Value = Login.CompanyCode
            End With
        End With
        Return loResult
    End Function

    Public Function SODetCopy(ByVal sSOMOrderNum As String, ByVal iSODLineNum As Integer) As SqlCommand
        Dim loResult As New SqlCommand

        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetCopy"

            With .Parameters
                .Add("@SOD_SOOrderNum", SqlDbType.VarChar, 22).Value = sSOMOrderNum
                .Add("@SOD_LineNum", SqlDbType.Int).Value = iSODLineNum
                .Add("@LoginEmpl_Code", SqlDbType.VarChar, 22).Value = Login.UserID
                .Add("@CompanyCode", SqlDbType.VarChar, 22).Value = Login.CompanyCode
            End With
        End With
        Return loResult
    End Function


    ''' <summary>
    ''' Goes one level below SODetCopy: the book line iSODBLineNum within detail line
    ''' iSODBSODLineNum of the order.
    ''' </summary>
    Public Function SODetBookCopy(ByVal sSOMOrderNum As String, ByVal iSODBSODLineNum As Integer, ByVal iSODBLineNum As Integer) As SqlCommand
        Dim loResult As New SqlCommand

        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookCopy"

            With .Parameters
                .Add("@SODB_SOOrderNum", SqlDbType.VarChar, 22).Value = sSOMOrderNum
                .Add("@SODB_SODLineNum", SqlDbType.Int).Value = iSODBSODLineNum

                .Add("@SODB_LineNum", SqlDbType.Int).Value = iSODBLineNum
                .Add("@LoginEmpl_Code", SqlDbType.VarChar, 22).Value = Login.UserID
                .Add("@CompanyCode", SqlDbType.VarChar, 22).Value = Login.CompanyCode
            End With
        End With
        Return loResult
    End Function


    ''' <summary>
    ''' Sends the logged-in employee code together with the salesman code being checked, so the
    ''' check involves both the current employee and the chosen salesman for the customer and
    ''' company.
    ''' </summary>
    Public Function CheckSOSalesmanCode(ByVal sCustCode As String, ByVal sSalesmanCode As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CheckSOSalesmanCode"

            With .Parameters
                .Add("@CustCode", SqlDbType.VarChar, 22).Value = sCustCode
                .Add("@EmplCode", SqlDbType.VarChar, 22).Value = Login.EmplCode
                .Add("@SalesmanCode", SqlDbType.VarChar, 22).Value = sSalesmanCode
                .Add("@CompanyCode", SqlDbType.VarChar, 22).Value = Login.CompanyCode
            End With
        End With
        Return loResult
    End Function
    ''' <summary>
    ''' Has no filter parameters, so the command covers every template master the procedure returns.
    ''' </summary>
    Public Function BookPartTemplateMasterList() As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateMasterList"
        End With
        Return loResult
    End Function
    Public Function BookPartTemplateMasterDel(ByVal asCode As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateMasterDel"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loResult
    End Function


    ''' <summary>
    ''' Fetches one template master by the same 10-character code that the delete and save commands
    ''' use.
    ''' </summary>
    Public Function BookPartTemplateMasterGetOne(ByVal asCode As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateMasterGetOne"
            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            End With
        End With

        Return loResult
    End Function

    ''' <summary>
    ''' Loads every detail line of one template and returns the descriptions for the current
    ''' language.
    ''' </summary>
    Public Function BookPartTemplateDetGetAll(ByVal asCode As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateDetGetAll"
            With .Parameters
                ' The template code is sent under the parameter name @SONum, the name this
                ' procedure expects. Its size, 10, matches the master @Code.
                .Add("@SONum", SqlDbType.VarChar, 10).Value = asCode
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With

        Return loResult
    End Function


    ''' <summary>
    ''' aoDRV is typed Object, so each aoDRV("...") lookup is late-bound by column name at run time.
    ''' Any row object that exposes the BPTM_ columns by name works, and a missing column fails only
    ''' when the command is built.
    ''' </summary>
    Public Function BookPartTemplateMasterSave(ByVal aoDRV As Object, ByVal asSaveMode As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateMasterSave"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("BPTM_Code")
                .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("BPTM_Desc_1")
                .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("BPTM_Desc_2")
                .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("BPTM_Desc_3")
                .Add("@Remark", SqlDbType.NVarChar, 100).Value = aoDRV("BPTM_Remark")
                .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("BPTM_IsSuspend")
                ' The row's BPTM_RowVersion is sent back as a Timestamp together with the save
                ' mode. The caller's row must therefore keep the value it was loaded with.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("BPTM_RowVersion")
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The save mode string is passed through unchanged. The procedure, not this code,
                ' decides what each mode means.
                .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
            End With
        End With
        Return loResult
    End Function

    Public Function BookPartTemplateDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand

        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateDetSave"
            With .Parameters
                ' @MasterNum is declared VarChar(30), while the master's own @Code is VarChar(10).
                .Add("@MasterNum", SqlDbType.VarChar, 30).Value = aoDRV("BPTD_MasterNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("BPTD_LineNum")
                .Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("BPTD_BookPartCode")
                .Add("@BookPartNum", SqlDbType.VarChar, 10).Value = aoDRV("BPTD_BookPartNum")
                .Add("@ColorPosQty", SqlDbType.Int).Value = aoDRV("BPTD_ColorPosQty")
                .Add("@ColorNegQty", SqlDbType.Int).Value = aoDRV("BPTD_ColorNegQty")
                .Add("@ColorPosSQty", SqlDbType.Int).Value = aoDRV("BPTD_ColorPosSQty")
                .Add("@ColorNegSQty", SqlDbType.Int).Value = aoDRV("BPTD_ColorNegSQty")
                .Add("@ColorPosVQty", SqlDbType.Int).Value = aoDRV("BPTD_ColorPosVQty")
                .Add("@ColorNegVQty", SqlDbType.Int).Value = aoDRV("BPTD_ColorNegVQty")
                .Add("@PPQty", SqlDbType.Int).Value = aoDRV("BPTD_PPQty")
                .Add("@FOLDQTY", SqlDbType.Int).Value = aoDRV("BPTD_FoldQty")
                .Add("@FORMEQTY", SqlDbType.Int).Value = aoDRV("BPTD_FormeQty")
                .Add("@SIGQTY", SqlDbType.Int).Value = aoDRV("BPTD_SigQty")

                ' The decimal values are passed with size 9 and no Precision or Scale set on the
                ' parameter.
                .Add("@MACHINEHEAD", SqlDbType.Decimal, 9).Value = aoDRV("BPTD_MachineHead")
                .Add("@COLORBOOK", SqlDbType.Decimal, 9).Value = aoDRV("BPTD_colorbook")
                .Add("@BPTD_BookPartPrintSeq", SqlDbType.Int).Value = aoDRV("BPTD_BookPartPrintSeq")

                .Add("@BPTD_BookPrint", SqlDbType.Bit).Value = aoDRV("BPTD_BookPrint")
                .Add("@BPTD_RoutingPrint", SqlDbType.Bit).Value = aoDRV("BPTD_RoutingPrint")


                .Add("@PapPrice", SqlDbType.Decimal, 9).Value = aoDRV("BPTD_PapPrice")
                .Add("@PapWgt", SqlDbType.Decimal, 9).Value = aoDRV("BPTD_PapWgt")
                .Add("@PapType", SqlDbType.NVarChar, 100).Value = aoDRV("BPTD_PapType")
                .Add("@PapOrigin", SqlDbType.NVarChar, 100).Value = aoDRV("BPTD_PapOrigin")
                .Add("@PapBrand", SqlDbType.NVarChar, 100).Value = aoDRV("BPTD_PapBrand")
                .Add("@MachineTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("BPTD_MachineTypeCode")
                .Add("@PostRoutingCode", SqlDbType.VarChar, 10).Value = aoDRV("BPTD_PostRoutingCode")

                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
                ' The detail row's version travels back the same way as in
                ' BookPartTemplateMasterSave.
                .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("BPTD_RowVersion")
                ' Here the save mode is Char(10), not NVarChar as in the master save, so it
                ' reaches the server as a fixed-length value padded to ten characters.
                .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            End With

        End With
        Return loResult
    End Function

    ''' <summary>
    ''' The line number is an Int16 sent as SmallInt, while the other detail commands use Int. Line
    ''' numbers above 32767 cannot be passed here.
    ''' </summary>
    Public Function BookPartTemplateDetDel(ByVal asCode As String, ByVal aiLineNum As Int16) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateDetDel"

            With .Parameters
                .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
                .Add("@LineNum", SqlDbType.SmallInt).Value = aiLineNum
                ' Unlike the master delete, this delete records the acting user.
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With

        End With
        Return loResult
    End Function

    ''' <summary>
    ''' Fetches one template line by master number and line number, plus the language sequence,
    ''' which makes it the single-row counterpart of BookPartTemplateDetGetAll.
    ''' </summary>
    Public Function BookPartTemplateDetGetOne(ByVal asNum As String, ByVal aiLineNum As Integer) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "BookPartTemplateDetGetOne"
            With .Parameters
                .Add("@MasterNum", SqlDbType.VarChar, 30).Value = asNum
                .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            End With
        End With
        Return loResult
    End Function


    ''' <summary>
    ''' Links a template to one book line of an order. The three order keys come from the SOBP_
    ''' columns of the row, and the template code is passed separately.
    ''' </summary>
    Public Function SODetBookPartInsert(ByVal aoDRV As DataRowView, ByVal BPTM_Code As String) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookPartInsert"
            With .Parameters
                .Add("@SONum", SqlDbType.VarChar, 30).Value = aoDRV("SOBP_SOOrderNum")
                .Add("@LineNum", SqlDbType.Int).Value = aoDRV("SOBP_SODLineNum")
                .Add("@BookLineNum", SqlDbType.Int).Value = aoDRV("SOBP_SODBLineNum")
                ' No size is given, so ADO.NET infers the NVarChar length from the value at
                ' execution time.
                .Add("@Code", SqlDbType.NVarChar).Value = BPTM_Code
                .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            End With
        End With
        Return loResult

    End Function

    ''' <summary>
    ''' The procedure name comes from the caller, so one builder serves any export procedure that
    ''' accepts these three parameters. The language sequence is an argument here rather than read
    ''' from Login.
    ''' </summary>
    Public Function ExportSODet(ByVal asSP As String, ByVal asStartDate As DateTime, ByVal asEndDate As DateTime, ByVal asLangSeqNum As Integer) As SqlCommand
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = asSP
            With .Parameters
                .Add("@LangSeqNum", SqlDbType.TinyInt).Value = asLangSeqNum
                ' Despite the "as" prefix, the start and end values are DateTime and are sent as
                ' DateTime. The date range is passed through without any checking in this code.
                .Add("@SOM_OrderDateFrom", SqlDbType.DateTime).Value = asStartDate
                .Add("@SOM_OrderDateTo", SqlDbType.DateTime).Value = asEndDate
            End With
        End With
        Return loResult

    End Function


    ''' <summary>
    ''' Takes only the order number, so the result covers the whole order rather than one line.
    ''' </summary>
    Public Function GetForecastMachineCount(ByVal asSONum As String) As SqlCommand
        ''' <summary>
        ''' 取“预计印刷机台及时间设置”属性页的“机台数量”部分
        ''' </summary>
        ''' <remarks></remarks>
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SP_GetForecastMachineCount"

            With .Parameters
                .Add("@SODB_SOOrderNum", SqlDbType.VarChar, 30).Value = asSONum
            End With

        End With
        Return loResult
    End Function

    ''' <summary>
    ''' Same input as GetForecastMachineCount but a different procedure, for the color part of the
    ''' same page.
    ''' </summary>
    Public Function GetForecastMachineColor(ByVal asSONum As String) As SqlCommand
        ''' <summary>
        ''' 取“预计印刷机台及时间设置”属性页的“机台颜色”部分
        ''' </summary>
        ''' <remarks></remarks>
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SP_GetForecastMachineColor"

            With .Parameters
                .Add("@SODB_SOOrderNum", SqlDbType.VarChar, 30).Value = asSONum
            End With

        End With
        Return loResult
    End Function

    ''' <summary>
    ''' Uses the same three-part key as SODetBookCopy: order number, detail line and book line. This
    ''' lets a caller recompute the forecast for exactly one book line.
    ''' </summary>
    Public Function computeForecast(ByVal asSONum As String, ByVal aiLineNum As Integer, ByVal aiBookLineNum As Integer) As SqlCommand
        ' ''' <summary>
        ' ''' 更新“预计印刷机台及时间计算”字段。
        ' ''' </summary>
        ' ''' <remarks>28-Feb-2011, created.</remarks>
        Dim loResult As New SqlCommand
        With loResult
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SP_ComputeForecast"

            With .Parameters
                .Add("@SODB_SOOrderNum", SqlDbType.VarChar, 30).Value = asSONum
                .Add("@SODB_SODLineNum", SqlDbType.Int).Value = aiLineNum
                .Add("@SODB_LineNum", SqlDbType.Int).Value = aiBookLineNum
            End With

        End With
        Return loResult
    End Function

    ''' <summary>
    ''' Wraps the caller's text as a plain Text command with no parameters. Unlike every other
    ''' builder here, it names no procedure, and the text runs exactly as passed.
    ''' </summary>
    Public Function GetSql(ByVal sql As String) As SqlCommand
        Dim loresult As New SqlCommand
        With loresult
            .CommandType = CommandType.Text
            .CommandText = sql
        End With
        Return loresult
    End Function

End Module
End Namespace
