' Builds stored-procedure commands for ports, large-vehicle freight rates, freight uploads,
' delivery detail saves, packing approval, several code tables, and people and email lookups, but
' never executes any of them. Every function creates a new SqlCommand, sets CommandType to
' StoredProcedure, sets CommandText to the function's own name, fills the parameters from its
' arguments, a DataRowView or the shared Login values, and returns it with no connection. The
' caller must attach a connection, and any transaction, before executing. Login.LangSeqNum,
' Login.UserID and Login.EmplCode are read when the command is built, so a command built earlier
' keeps the values of that moment. Save commands mark their key parameters InputOutput so the
' caller can read them back after execution.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Tmp02

    '4HK评审：
    Public Function Deliver4HKDetDeliSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String, ByVal OldLineNum As Integer) As SqlCommand
        ' Builds the command that saves one delivery detail line. DHDD_FDNum and DHDD_JODLineNum
        ' are sent as InputOutput, so after execution the caller reads the values the procedure
        ' leaves in them from loCmd.Parameters. OldLineNum travels separately in @LineNum, so the
        ' procedure receives both the line number from before the edit and the row's current one.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "Deliver4HKDetDeliSave"

        With loCmd.Parameters
            ' For VarChar and NVarChar parameters, Size caps what is sent; with Size 30, a
            ' 35-character value is cut to its first 30 characters.
            .Add("@DHDD_FDNum", SqlDbType.VarChar, 30).Value = aoDRV("DHDD_FDNum")
            .Add("@DHDD_JODLineNum", SqlDbType.Int).Value = aoDRV("DHDD_JODLineNum")
            ' Direction is set after Add by looking each parameter up by its exact name, so
            ' renaming an @ name in Add but not here makes the Item lookup throw.
            .Item("@DHDD_FDNum").Direction = ParameterDirection.InputOutput
            .Item("@DHDD_JODLineNum").Direction = ParameterDirection.InputOutput
            .Add("@LineNum", SqlDbType.Int).Value = OldLineNum
            .Add("@DHDD_Printnum", SqlDbType.NVarChar, 50).Value = aoDRV("DHDD_Printnum")
            ' ActionBy here is Login.EmplCode, while the port, freight and code-table commands
            ' below send Login.UserID; keep whichever identifier this procedure expects.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.EmplCode
            ' The save mode goes into @LC_StatusCode rather than a @SaveMode parameter; the
            ' existing comment names save and publish as its values.
            .Add("@LC_StatusCode", SqlDbType.VarChar, 10).Value = asSaveMode '保存，发布
            .Add("@DHDD_DeliQty", SqlDbType.Int).Value = aoDRV("DHDD_DeliQty")
        End With

        Return loCmd
    End Function

    '按照key 获取一行数据，用于修改
    Function Freight4UploadGetOne(ByVal CustCode As String, ByVal LineNum As Int32) As SqlCommand
        ' Builds the lookup of one upload row by customer code and line number, used to load the
        ' row for editing.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "Freight4UploadGetOne"

        With loCmd.Parameters
            ' IIf turns an empty CustCode into DBNull.Value, so the procedure gets SQL NULL
            ' instead of "". Because VB treats Nothing as equal to "", a Nothing argument also
            ' becomes NULL. Both IIf branches are evaluated, which has no effect here.
            .Add("@FU_Code", SqlDbType.VarChar, 30).Value = IIf(CustCode = "", DBNull.Value, CustCode)
            .Add("@FU_LineNum", SqlDbType.Int).Value = LineNum
        End With

        Return loCmd
    End Function

    Public Function Freight4UploadGetAll(ByVal CustCode As String) As SqlCommand
        ' Uses the same empty-to-NULL rule as Freight4UploadGetOne, but sends no line number, so
        ' only the code filters.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "Freight4UploadGetAll"

        With loCmd.Parameters
            .Add("@FU_Code", SqlDbType.VarChar, 30).Value = IIf(CustCode = "", DBNull.Value, CustCode)
        End With

        Return loCmd
    End Function

    '3000  港口设置

    Function PortList() As SqlCommand
        ' Sends only the language number, read from Login at build time.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PortList"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Function LargeVahicleFreightList() As SqlCommand
        ' Takes the same single language parameter as PortList.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "LargeVahicleFreightList"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Function PortSearch(ByVal asCountry As String) As SqlCommand
        ' Builds the port search by country code plus the session language.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PortSearch"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum

            ' asCountry goes into a fixed-length Char(10) unchanged; unlike the freight upload
            ' lookups, an empty string stays "" rather than becoming NULL.
            .Add("@PORT_CTRY_Code", SqlDbType.Char, 10).Value = asCountry
        End With

        Return loCmd
    End Function
    '大型车运费标准 Search
    Function LargeVahicleFreightSearch(ByVal asTranCompany As String, ByVal asTranType As String, ByVal asContainerType As String) As SqlCommand
        ' Builds the freight rate search filtered by transport company, transport type and
        ' container type, plus the session language.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "LargeVahicleFreightSearch"

        With loCmd.Parameters
            ' All three filters are passed as given, so an empty filter reaches the procedure as
            ' "" rather than NULL.
            .Add("@LVF_TranCompany", SqlDbType.NVarChar, 20).Value = asTranCompany
            .Add("@LVF_TranType", SqlDbType.NVarChar, 10).Value = asTranType
            .Add("@LVF_ContainerType", SqlDbType.VarChar, 10).Value = asContainerType

            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Function PortDelete(ByVal asID As String) As SqlCommand
        ' Builds the port delete by ID, without an @ActionBy, unlike the code-table deletes
        ' further down.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PortDelete"

        With loCmd.Parameters
            ' PORT_ID is Char(5) here, in PortGetOne and in PortSave, so one ID value fits all
            ' three commands.
            .Add("@PORT_ID", SqlDbType.Char, 5).Value = asID
        End With

        Return loCmd
    End Function

    Function LargeVahicleFreightDelete(ByVal asCode As String) As SqlCommand
        ' Builds the freight rate delete; LVF_Code is VarChar(30), the same as in the get-one and
        ' save commands.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "LargeVahicleFreightDelete"

        With loCmd.Parameters
            .Add("@LVF_Code", SqlDbType.VarChar, 30).Value = asCode
        End With

        Return loCmd
    End Function

    '装船类型 Combo
    Function PortTypeListCombo() As SqlCommand
        ' Builds the list of shipping types for a combo box.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PortTypeListCombo"

        ' This command has no parameters, not even the language number, so it can run as soon as a
        ' connection is attached.
        Return loCmd
    End Function
    Function PortGetOne(ByVal asID As String) As SqlCommand
        ' Builds the fetch of one port by its Char(5) ID.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PortGetOne"

        With loCmd.Parameters
            .Add("@PORT_ID", SqlDbType.Char, 5).Value = asID
        End With

        Return loCmd
    End Function
    Function LargeVahicleFreightGetOne(ByVal asCode As String) As SqlCommand
        ' Builds the fetch of one freight rate by code.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "LargeVahicleFreightGetOne"

        With loCmd.Parameters
            .Add("@LVF_Code", SqlDbType.VarChar, 30).Value = asCode
        End With

        Return loCmd
    End Function

    Function PortSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' The function has no As clause, so it returns Object. Option Strict Off lets callers use
        ' the result late-bound; strictly typed callers must cast it to SqlCommand.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PortSave"

        With loCmd.Parameters
            .Add("@PORT_ID", SqlDbType.Char, 5).Value = aoDRV("PORT_ID")
            ' Because @PORT_ID is InputOutput, after execution the caller reads
            ' loCmd.Parameters("@PORT_ID").Value to get the ID the procedure left there.
            .Item("@PORT_ID").Direction = ParameterDirection.InputOutput
            ' Convert.ToString turns DBNull into "" before Trim, so a null name is sent as an
            ' empty string, not NULL, and outer spaces are removed; " Port A " is sent as "Port
            ' A".
            .Add("@PORT_Name_1", SqlDbType.NVarChar, 100).Value = Convert.ToString(aoDRV("PORT_Name_1")).Trim
            .Add("@PORT_Name_2", SqlDbType.NVarChar, 100).Value = Convert.ToString(aoDRV("PORT_Name_2")).Trim
            .Add("@PORT_Name_3", SqlDbType.NVarChar, 100).Value = Convert.ToString(aoDRV("PORT_Name_3")).Trim
            ' From here on, column values go through unconverted, so a DBNull in the row reaches
            ' the procedure as NULL.
            .Add("@PORT_CTRY_Code", SqlDbType.Char, 10).Value = aoDRV("PORT_CTRY_Code")
            .Add("@PORT_IsSuspend", SqlDbType.Bit).Value = aoDRV("PORT_IsSuspend")
            .Add("@PORT_Type", SqlDbType.Int).Value = aoDRV("PORT_Type")

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The caller's save mode travels as @SaveMode, NVarChar(10).
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function
    Function LargeVahicleFreightSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' It returns Object for the same reason as PortSave, because no return type is declared.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "LargeVahicleFreightSave"

        With loCmd.Parameters
            .Add("@LVF_Code", SqlDbType.VarChar, 30).Value = aoDRV("LVF_Code")
            ' LVF_Code is InputOutput, so the procedure's value can be read back after execution,
            ' the same way as PORT_ID.
            .Item("@LVF_Code").Direction = ParameterDirection.InputOutput

            .Add("@LVF_TranCompany", SqlDbType.NVarChar, 20).Value = aoDRV("LVF_TranCompany")
            .Add("@LVF_TranCompanyName", SqlDbType.NVarChar, 200).Value = aoDRV("LVF_TranCompanyName")

            .Add("@LVF_TranType", SqlDbType.VarChar, 10).Value = aoDRV("LVF_TranType")
            .Add("@LVF_ContainerType", SqlDbType.VarChar, 10).Value = aoDRV("LVF_ContainerType")
            ' The price, date and currency are passed raw from the row; nulls become NULL and
            ' nothing is converted here.
            .Add("@LVF_Price", SqlDbType.Decimal).Value = aoDRV("LVF_Price")
            .Add("@LVF_Remark", SqlDbType.NVarChar, 200).Value = aoDRV("LVF_Remark")
            .Add("@LVF_Date", SqlDbType.DateTime).Value = aoDRV("LVF_Date")
            .Add("@LVF_CurrCode", SqlDbType.VarChar, 10).Value = aoDRV("LVF_CurrCode")

            ' The acting user is Login.UserID, read when the command is built.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

#Region ":: PackingOSOApprove(包装验收）"
    '--pes #4 execute  审核

    Public Function PackingOSOApprove(ByVal POSOMNum As String) As SqlCommand
        ' Builds the packing approval for one order number and records Login.UserID as the user
        ' who acted.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure
        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PackingOSOApprove"

        With loCmd.Parameters
            .Add("@POSOMNum", SqlDbType.VarChar, 30).Value = POSOMNum
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
#End Region

    Public Function FNGDel(ByVal asCode As String) As SqlCommand
        ' Builds the delete by code and records the acting user.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "FNGDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function
    Public Function PackOtherDelete(ByVal asPknum As String, ByVal asCode As String()) As SqlCommand
        ' asCode must hold at least three elements: index 0 is the print number, and indexes 1 and
        ' 2 are line numbers. A shorter array throws IndexOutOfRangeException here, while the
        ' command is being built.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PackOtherDelete"

        With loCmd.Parameters
            .Add("@PKNum", SqlDbType.VarChar, 10).Value = asPknum
            .Add("@PrintNum", SqlDbType.VarChar, 10).Value = asCode(0)
            ' Elements 1 and 2 are strings placed in Int parameters and are only converted when
            ' the command runs. For { "P1", "3", "1" }, the values 3 and 1 are sent; a non-numeric
            ' element fails at execution, not here.
            .Add("@LineNum", SqlDbType.Int).Value = asCode(1)
            .Add("@lineno", SqlDbType.Int).Value = asCode(2)
        End With

        Return loCmd
    End Function

    '--PES 2.1
    '要求改时，带出主题，2010-03-04
    Public Function GetSubject4Potential(ByVal asPCUSTCode As String) As SqlCommand
        ' Builds the subject lookup for a potential customer in the session language.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "GetSubject4Potential"

        With loCmd.Parameters
            ' The argument named asPCUSTCode is sent as @OrderNum, NVarChar(50).
            .Add("@OrderNum", SqlDbType.NVarChar, 50).Value = asPCUSTCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ' --PES2.1  添加迎新邮件的代码
    Public Function SendEmailMessageList(ByVal asCode As String) As SqlCommand
        ' Builds the message list for one code in the session language, for the welcome email.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "SendEmailMessageList"

        With loCmd.Parameters
            .Add("@SEM_Code", SqlDbType.NVarChar, 20).Value = asCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Function FNGSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' Returns Object, as the other save builders do. The layout is the same as
        ' ProductCategorySave and PlanningMsgTypeSave, with row columns Desc_1 to Desc_3 mapped to
        ' @Desc1 to @Desc3.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "FNGSave"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = aoDRV("Code")
            .Add("@Desc1", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_1")
            .Add("@Desc2", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_2")
            .Add("@Desc3", SqlDbType.NVarChar, 50).Value = aoDRV("Desc_3")
            .Add("@IsSuspend", SqlDbType.Bit).Value = aoDRV("IsSuspend")
            ' Timestamp is the SQL Server rowversion type. This passes the version loaded with the
            ' row, so the procedure can compare it with the stored one.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("RowVersion")
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            .Add("@SaveMode", SqlDbType.NVarChar, 10).Value = asSaveMode
        End With

        Return loCmd
    End Function

    '--PES 2.2 发邮迎新件到操作员
    Public Function FindOperationerEmail(ByVal flag As String) As SqlCommand
        ' Builds the operator email lookup for the logged-in employee.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "FindOperationerEmail"

        With loCmd.Parameters
            .Add("@EmplCode", SqlDbType.NVarChar, 20).Value = Login.EmplCode
            ' The flag is NVarChar(5); longer values are cut to 5 characters.
            .Add("@Flag", SqlDbType.NVarChar, 5).Value = flag
        End With

        Return loCmd
    End Function

    Public Function FindPeopleEmail() As SqlCommand
        ' Builds the email lookup that is keyed only on Login.EmplCode.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "FindPeopleEmail"

        With loCmd.Parameters
            .Add("@EmplCode", SqlDbType.NVarChar, 20).Value = Login.EmplCode
        End With

        Return loCmd
    End Function

    Public Function FindPeople() As SqlCommand
        ' Builds the people lookup for the current employee, with the session language added.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "FindPeople"

        With loCmd.Parameters
            .Add("@EmplCode", SqlDbType.NVarChar, 20).Value = Login.EmplCode
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    '--pes2.2 
    Public Function SettlementMasterListFindPostedBy(ByVal asOrderNum As String) As SqlCommand
        ' Builds the lookup of who posted the settlement for an order number.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "SettlementMasterListFindPostedBy"

        With loCmd.Parameters
            .Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
        End With

        Return loCmd
    End Function

    '--pes2.2
    Public Function SettlementMasterListFindSales(ByVal asOrderNum As String) As SqlCommand
        ' Builds the sales lookup for a settlement order, with the same single parameter as the
        ' posted-by lookup.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "SettlementMasterListFindSales"

        With loCmd.Parameters
            .Add("@STM_OrderNum", SqlDbType.VarChar, 30).Value = asOrderNum
        End With

        Return loCmd
    End Function

    Public Function PotentialCustProfilePostJudge(ByVal PCUST_Code As String) As SqlCommand
        ' Builds the post check for a potential customer, whose code is VarChar(10).
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PotentialCustProfilePostJudge"

        With loCmd.Parameters
            .Add("@PCUST_Code", SqlDbType.VarChar, 10).Value = PCUST_Code
        End With

        Return loCmd
    End Function

    '--pes 2.2 发迎新件到邮箱
    Public Function FindEmailAddressByPrintNum(ByVal asPrintNum As String) As SqlCommand
        ' Builds the email address lookup by print number, which is NVarChar(15).
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "FindEmailAddressByPrintNum"

        With loCmd.Parameters
            .Add("@JOM_PrintNum", SqlDbType.NVarChar, 15).Value = asPrintNum
        End With

        Return loCmd
    End Function

    Function FNGGetOne(ByVal asCode As String) As SqlCommand
        ' Builds the fetch of one row by its VarChar(10) code.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "FNGGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function

    Function ProductCategoryList() As SqlCommand
        ' Builds the product category list in the session language.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "ProductCategoryList"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function ProductCategoryDel(ByVal asCode As String) As SqlCommand
        ' Builds the product category delete by code, with the acting user.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "ProductCategoryDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Function ProductCategorySave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' Returns Object, like FNGSave, and carries the same RowVersion and SaveMode parameters.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "ProductCategorySave"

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

    Function ProductCategoryGetOne(ByVal asCode As String) As SqlCommand
        ' Builds the fetch of one product category by code.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "ProductCategoryGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function

    Function PlanningMsgTypeList() As SqlCommand
        ' Builds the planning message type list in the session language.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PlanningMsgTypeList"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function PlanningMsgTypeDel(ByVal asCode As String) As SqlCommand
        ' Builds the planning message type delete by code, with the acting user.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PlanningMsgTypeDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

    Function PlanningMsgTypeSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String)
        ' Returns Object and uses the same parameter layout as FNGSave.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PlanningMsgTypeSave"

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

    Function PlanningMsgTypeGetOne(ByVal asCode As String) As SqlCommand
        ' Builds the fetch of one planning message type by code.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "PlanningMsgTypeGetOne"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode
        End With

        Return loCmd
    End Function

    Function ShiftList() As SqlCommand
        ' Builds the shift list in the session language.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "ShiftList"

        With loCmd.Parameters
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function ShiftDel(ByVal asCode As String) As SqlCommand
        ' Builds the shift delete by code, sending Login.UserID as ActionBy, the same as the other
        ' code-table deletes.
        Dim loCmd As New SqlCommand

        loCmd.CommandType = CommandType.StoredProcedure

        '*** Instantiate a new command with a stored procedure and parameter
        loCmd.CommandText = "ShiftDel"

        With loCmd.Parameters
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
        End With

        Return loCmd
    End Function

End Module
End Namespace
