' Builds ready-to-run but unexecuted SqlCommand objects for named stored procedures, one function
' per procedure. Each function creates a new command, marks it as a stored procedure call, adds
' typed parameters and returns it without setting a connection, transaction or timeout, so the
' caller must attach a connection and execute it. Session values such as Login.CompanyCode,
' Login.LangSeqNum and Login.UserID are read when the command is built, so they must already be
' set. A few commands carry InputOutput parameters that the caller reads back from the command
' after execution. Several builders turn an empty line-number string into DBNull.
Namespace Library
Partial Public Module SP

#Region " Login Function "

    Function TreeMenuList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "TreeMenuList"

        With loCmd.Parameters
            ' The language comes only from the session, so Login.LangSeqNum must be set and must
            ' fit a TinyInt (0 to 255) before this is called; this procedure names it @LangID
            ' while most others use @LangSeqNum.
            .Add("@LangID", SqlDbType.TinyInt, 0).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Every filter argument is passed to the procedure exactly as given, with no trimming or
    ''' empty-to-null mapping, so any blank-means-all logic lives in the procedure.
    ''' </summary>
    Function JOMasterList(ByVal asStatusCode As String, _
                          ByVal asPrintNum As String, _
                          ByVal asPrintName As String, _
                          ByVal asSalesman As String, _
                          ByVal asCS As String, _
                          ByVal asNotCreateRount As Boolean, _
                          ByVal asBindTypeText As String, _
                          ByVal asPriceTermText As String, _
                          ByVal asSONum As String, _
                          ByVal asCustCode As String, _
                          ByVal FSCType As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOMasterList"

        With loCmd.Parameters
            ' The company is taken from the session rather than from an argument, so the list can
            ' only be built for the logged-in company.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            .Add("@Salesman", SqlDbType.NVarChar, 50).Value = asSalesman
            .Add("@CS", SqlDbType.NVarChar, 50).Value = asCS
            ' The Boolean argument maps directly onto the Bit parameter: True sends 1 and False
            ' sends 0.
            .Add("@NotCreateRount", SqlDbType.Bit).Value = asNotCreateRount
            .Add("@BindTypeText", SqlDbType.NVarChar, 50).Value = asBindTypeText
            .Add("@PriceTermText", SqlDbType.NVarChar, 50).Value = asPriceTermText
            .Add("@SONum", SqlDbType.VarChar, 30).Value = asSONum
            ' Parameter names must match the procedure's signature exactly, because SqlClient
            ' sends stored-procedure parameters by name rather than by position.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@CustCode", SqlDbType.VarChar, 10).Value = asCustCode
            ' FSCType is sent as a plain Int with no range check.
            .Add("@FSCType", SqlDbType.Int).Value = FSCType  '30/12/2011
        End With

        Return loCmd
    End Function


    ''' <summary>
    ''' For variable-length types SqlClient sends at most Size characters, so an OSD_Num longer than
    ''' 100 characters would be cut before reaching the procedure.
    ''' </summary>
    Function OverSeaDeliveryGetOne(ByVal OSD_Num As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryGetOne"

        With loCmd.Parameters
            .Add("@OSD_Num", SqlDbType.NVarChar, 100).Value = OSD_Num
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Function OverSeaDeliveryDetGetOne(ByVal OSD_Num As String, _
                                      ByVal LineNo As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryDetGetOne"

        With loCmd.Parameters
            .Add("@OSD_Num", SqlDbType.NVarChar, 100).Value = OSD_Num
            ' This procedure expects @Line_No with an underscore, while
            ' OverSeaDeliveryInVoiceGetOne uses @LineNo, so the two spellings are not
            ' interchangeable.
            .Add("@Line_No", SqlDbType.Int).Value = LineNo
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Function OverSeaDeliveryInVoiceGetOne(ByVal OSD_Num As String, _
                                    ByVal LineNo As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OverSeaDeliveryInVoiceGetOne"

        With loCmd.Parameters
            ' Here the language parameter is added first. Because binding is by name, this order
            ' does not affect the call.
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            .Add("@OSD_Num", SqlDbType.NVarChar, 100).Value = OSD_Num
            .Add("@LineNo", SqlDbType.Int).Value = LineNo
        End With

        Return loCmd
    End Function


    Function UserProfileLogin(ByVal asUserName As String, ByVal asCompanyCode As String, ByVal asPassword As String) As SqlClient.SqlCommand
        'prepare data of Application Version
        Dim lsVersion As String = Application.ProductVersion
        Dim lsaAppVersion() As String = lsVersion.Split(".")

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "UserProfileLogin"

        With loCmd.Parameters
            ' User name, company and password are each limited to 10 characters by the declared
            ' VarChar sizes.
            .Add("@UserName", SqlDbType.VarChar, 10).Value = asUserName
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            .Add("@Password", SqlDbType.VarChar, 10).Value = asPassword

            ' The version parts are still strings here and are converted to TinyInt only when the
            ' command runs. A part above 255 therefore fails at execution, and a version with
            ' fewer than three parts fails below with an index error while the command is still
            ' being built.
            .Add("@VersionMajor", SqlDbType.TinyInt).Value = lsaAppVersion(0)
            .Add("@VersionMinor", SqlDbType.TinyInt).Value = lsaAppVersion(1)
            .Add("@VersionRevision", SqlDbType.TinyInt).Value = lsaAppVersion(2)
        End With

        Return loCmd
    End Function

#End Region

    ''' <summary>
    ''' Takes no parameters and reads no session state, so the command is identical on every call.
    ''' </summary>
    Function CtrlLblList() As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "CtrlLblList"

        Return loCmd
    End Function

    Public Function JOMasterGetOne(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOMasterGetOne"

        With loCmd.Parameters
            ' Print numbers are bound as fixed-length Char(10) here, unlike the VarChar(15) used
            ' by JOMasterList and the PMMaster builders.
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function JODetGetOne(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JODetGetOne"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum

            ' An empty line number is sent as DBNull. Any other string is converted to Int only at
            ' execution, so "3" sends 3, while a non-numeric string such as "x" fails when the
            ' command runs. Both branches of IIf are evaluated, which is harmless here.
            .Add("@LineNum", SqlDbType.Int).Value = IIf(asLineNum = "", DBNull.Value, asLineNum)
        End With

        Return loCmd
    End Function

    Public Function JODetGetOneBind(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JODetGetOneBind"

        With loCmd.Parameters
            ' Only the print number is sent; no language is passed to this procedure.
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum
        End With

        Return loCmd
    End Function

    ''' <summary>
    ''' Collects the routing, paper and quantity inputs the procedure needs and passes them in one
    ''' call; no calculation is done on the client side.
    ''' </summary>
    Public Function PMDetFormula(ByVal asRoutingTypeCode As String, ByVal asPaperFormCode As String, _
                                 ByVal asUpQty As String, ByVal asOriQty As Integer, ByVal asSpareQtyPrint As Integer, ByVal asSpareQtyBind As Integer, _
                                 ByVal asFormeSetQty As Integer, _
                                 ByVal asWeight As Decimal, ByVal asHeight As Decimal, ByVal asWidth As Decimal, _
                                 ByVal asJOWidth As Decimal, ByVal asJOHeight As Decimal, _
                                 ByVal asBindUpQty As Integer, ByVal asBookThk As Integer, _
                                 ByVal asCode As String) As SqlClient.SqlCommand

        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMDetFormula"

        With loCmd.Parameters
            .Add("@RoutingTypeCode", SqlDbType.VarChar, 10).Value = asRoutingTypeCode
            .Add("@PaperFormCode", SqlDbType.VarChar, 10).Value = asPaperFormCode
            ' The up quantity travels as a VarChar string, while the other quantities are numeric.
            .Add("@UpQty", SqlDbType.VarChar, 10).Value = asUpQty
            .Add("@OriQty", SqlDbType.Int).Value = asOriQty
            .Add("@SpareQtyPrint", SqlDbType.Int).Value = asSpareQtyPrint
            .Add("@SpareQtyBind", SqlDbType.Int).Value = asSpareQtyBind
            ' FormeSetQty arrives as an Integer but is bound as TinyInt, so values outside 0 to
            ' 255 fail when the command executes.
            .Add("@FormeSetQty", SqlDbType.TinyInt).Value = asFormeSetQty
            ' The four dimensions and the weight are bound as Decimal parameters with a size
            ' argument of 9 and no explicit precision or scale.
            .Add("@Weight", SqlDbType.Decimal, 9).Value = asWeight
            .Add("@Height", SqlDbType.Decimal, 9).Value = asHeight
            .Add("@Width", SqlDbType.Decimal, 9).Value = asWidth
            .Add("@JOWidth", SqlDbType.Decimal, 9).Value = asJOWidth
            .Add("@JOHeight", SqlDbType.Decimal, 9).Value = asJOHeight
            .Add("@BindUpQty", SqlDbType.Int).Value = asBindUpQty
            .Add("@BookThk", SqlDbType.Int).Value = asBookThk
            .Add("@Code", SqlDbType.VarChar, 10).Value = asCode

        End With

        Return loCmd
    End Function

    Public Function JODetGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JODetGetAll"

        With loCmd.Parameters
            ' All detail lines of one job order are requested by print number, together with the
            ' session language.
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function JOISGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOISGetAll"

        With loCmd.Parameters
            ' Same shape as JODetGetAll: print number plus session language.
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function JORoutingGetAll(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORoutingGetAll"

        With loCmd.Parameters
            ' Same shape as JODetGetAll, pointed at the routing procedure.
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function JOISGetOne(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOISGetOne"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum
            ' Empty line number maps to DBNull as in JODetGetOne; this variant sends no language
            ' parameter.
            .Add("@LineNum", SqlDbType.Int).Value = IIf(asLineNum = "", DBNull.Value, asLineNum)
        End With

        Return loCmd
    End Function


    Public Function JORoutingGetOne(ByVal asPrintNum As String, ByVal asLineNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JORoutingGetOne"

        With loCmd.Parameters
            .Add("@PrintNum", SqlDbType.Char, 10).Value = asPrintNum
            ' Empty line number maps to DBNull, and unlike JOISGetOne the session language is sent
            ' as well.
            .Add("@LineNum", SqlDbType.Int).Value = IIf(asLineNum = "", DBNull.Value, asLineNum)
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function Rpt_OSONumOfRoutPrint(ByVal sFromDate As String, ByVal sToDate As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_OSONumOfRoutPrint"

        With loCmd.Parameters
            ' The dates arrive as strings and are converted to DateTime only at execution. An
            ' empty or unparseable string makes the command fail when it runs, not when it is
            ' built.
            .Add("@FromDate", SqlDbType.DateTime).Value = sFromDate
            .Add("@ToDate", SqlDbType.DateTime).Value = sToDate
        End With

        Return loCmd
    End Function

    Public Function Rpt_OSONumOfRoutBind(ByVal sFromDate As String, ByVal sToDate As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_OSONumOfRoutBind"

        With loCmd.Parameters
            ' Same date range handling as Rpt_OSONumOfRoutPrint; only the procedure name differs.
            .Add("@FromDate", SqlDbType.DateTime).Value = sFromDate
            .Add("@ToDate", SqlDbType.DateTime).Value = sToDate
        End With

        Return loCmd
    End Function

    Public Function Rpt_OSONumOfRoutSurface(ByVal sFromDate As String, ByVal sToDate As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_OSONumOfRoutSurface"

        With loCmd.Parameters
            ' Same date range handling as Rpt_OSONumOfRoutPrint; only the procedure name differs.
            .Add("@FromDate", SqlDbType.DateTime).Value = sFromDate
            .Add("@ToDate", SqlDbType.DateTime).Value = sToDate
        End With

        Return loCmd
    End Function

    Public Function Rpt_OSONumOfRoutHandiWork(ByVal sFromDate As String, ByVal sToDate As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "Rpt_OSONumOfRoutHandiWork"

        With loCmd.Parameters
            ' Same date range handling as Rpt_OSONumOfRoutPrint; only the procedure name differs.
            .Add("@FromDate", SqlDbType.DateTime).Value = sFromDate
            .Add("@ToDate", SqlDbType.DateTime).Value = sToDate
        End With

        Return loCmd
    End Function

    Public Function OSONumOfRoutingGetOne(ByVal asOSONum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "OSONumOfRoutingGetOne"

        With loCmd.Parameters
            ' @RecordExist is seeded with 0 and made InputOutput, so after execution the caller
            ' reads Parameters("@RecordExist").Value for the procedure's answer. It stays 0 if the
            ' procedure does not set it.
            .Add("@RecordExist", SqlDbType.Bit).Value = 0
            .Item("@RecordExist").Direction = ParameterDirection.InputOutput
            ' An empty OSO number is sent as DBNull rather than as an empty string.
            .Add("@OSONum", SqlDbType.VarChar, 30).Value = IIf(asOSONum = "", DBNull.Value, asOSONum)
        End With

        Return loCmd
    End Function

#Region "PMMaster - Production Assignment"

    Public Function PMMasterList(ByVal asStatusCode As String, ByVal asPMNum As String, ByVal asPrintNum As String, _
                                 ByVal asOrderDateFrom As String, ByVal asOrderDateTo As String, ByVal asEmplName As String, ByVal asRemark As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMMasterList"

        With loCmd.Parameters
            ' The list is always restricted to the session's company, as in JOMasterList.
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = asStatusCode
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
            ' The order date range is passed as strings into DateTime parameters, so both ends
            ' must parse as dates when the command executes.
            .Add("@OrderDateFrom", SqlDbType.DateTime).Value = asOrderDateFrom
            .Add("@OrderDateTo", SqlDbType.DateTime).Value = asOrderDateTo
            .Add("@EmplName", SqlDbType.NVarChar, 50).Value = asEmplName
            ' Remark filter text is limited to 500 characters here, while PMMasterSave accepts up
            ' to 1000.
            .Add("@Remark", SqlDbType.NVarChar, 500).Value = asRemark
        End With

        Return loCmd
    End Function

    Public Function PMMasterExists(ByVal asPrintNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMMasterExists"

        With loCmd.Parameters
            ' Only the print number is sent. How existence is reported, whether as a result set or
            ' a return value, is up to the procedure.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
        End With

        Return loCmd
    End Function

    Public Function PMMasterGetOne(ByVal asPMNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMMasterGetOne"

        With loCmd.Parameters
            ' Looks up a single production assignment by its number, with no language parameter.
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
        End With

        Return loCmd
    End Function

    Public Function PMMasterSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMMasterSave"

        With loCmd.Parameters
            ' Values come from named columns of the bound row. Every PMM_ and JOM_ column read
            ' below must exist in the row's view, or the indexer throws before the command is
            ' returned.
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = aoDRV("PMM_PMNum")
            ' @PMNum is InputOutput, so the procedure can write a number back. The caller reads it
            ' from the command after execution, for example to learn the number assigned on an
            ' insert.
            .Item("@PMNum").Direction = ParameterDirection.InputOutput
            .Add("@CompanyCode", SqlDbType.VarChar, 10).Value = Login.CompanyCode
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = aoDRV("PMM_PrintNum")
            .Add("@OrderDate", SqlDbType.DateTime).Value = aoDRV("PMM_OrderDate")
            .Add("@Source", SqlDbType.TinyInt).Value = aoDRV("PMM_Source")
            .Add("@Remark", SqlDbType.NVarChar, 1000).Value = aoDRV("PMM_Remark")
            .Add("@StatusCode", SqlDbType.VarChar, 10).Value = aoDRV("PMM_StatusCode")
            ' The acting user is always the session user, never a value from the row.
            .Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The row version loaded with the row is passed back unchanged as a Timestamp for the
            ' procedure to use.
            .Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("PMM_RowVersion")
            ' The save mode is padded to a fixed 10 characters by the Char type, so the procedure
            ' sees trailing spaces on shorter values.
            .Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode

            'New
            .Add("@CustCode", SqlDbType.NVarChar, 10).Value = aoDRV("JOM_CustCode")
            ' These job order columns are saved alongside the assignment, so the row's view must
            ' join or include them.
            .Add("@PrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_PrintName")
            .Add("@AltPrintName", SqlDbType.NVarChar, 100).Value = aoDRV("JOM_AltPrintName")


        End With

        Return loCmd
    End Function

    Public Function PMDetGetAll(ByVal asPMNum As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMDetGetAll"

        With loCmd.Parameters
            ' Fetches all detail lines of one assignment in the session language.
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function PMDetGetOne(ByVal asPMNum As String, ByVal aiLineNum As Integer) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "PMDetGetOne"

        With loCmd.Parameters
            .Add("@PMNum", SqlDbType.VarChar, 15).Value = asPMNum
            ' The line number is already an Integer here, so unlike the JO builders there is no
            ' empty-to-DBNull mapping and 0 is sent as 0.
            .Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            .Add("@LangSeqNum", SqlDbType.TinyInt).Value = Login.LangSeqNum
        End With

        Return loCmd
    End Function

    Public Function JOISGetOneForFormula(ByVal asPMNum As String, ByVal aiBookPartCode As String) As SqlClient.SqlCommand
        Dim loCmd As New SqlClient.SqlCommand
        loCmd.CommandType = CommandType.StoredProcedure
        loCmd.CommandText = "JOISGetOneForFormula"

        With loCmd.Parameters
            ' The first argument is bound to @PrintNum, so callers must pass the value the
            ' procedure expects for a print number, up to 15 characters.
            .Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPMNum
            ' The book part code is bound as fixed-length NChar(10), so shorter codes arrive
            ' padded with spaces.
            .Add("@BookPartCode", SqlDbType.NChar, 10).Value = aiBookPartCode
        End With

        Return loCmd
    End Function

#End Region

End Module
End Namespace
