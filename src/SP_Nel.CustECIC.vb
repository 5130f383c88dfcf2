' Builds unexecuted SqlCommand objects for stored procedures that read and save customer
' credit-release, D&B file and ECIC records, produce overdue, premium and aging reports, and fill
' lookup lists, plus one free-text command. No builder sets a connection or transaction, so the
' caller must attach one and run the command. Save builders copy columns from a DataRowView into
' typed parameters, stamp the current Login.UserID as the acting user, and send the row's
' rowversion and a save mode. Their line number is InputOutput, so the caller reads back what the
' procedure wrote after running it.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Namespace Library
Partial Public Module SP_Nel

    Function CustCreditReleaseSavve(ByVal aoDRV As System.Data.DataRowView, _
                        ByVal asSaveMode As String, ByVal Ikey As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustCreditReleaseSavve"
            oParam = .Parameters
            oParam.Add("@CCR_CUST_Code", SqlDbType.VarChar, 30).Value = aoDRV("CCR_CUST_Code")
            oParam.Add("@LineNum", SqlDbType.Int).Value = aoDRV("CCR_LineNo")
            ' InputOutput makes the procedure's final @LineNum visible in
            ' oCmd.Parameters("@LineNum").Value after execution; the caller must read it there,
            ' because the DataRowView is not updated.
            oParam("@LineNum").Direction = ParameterDirection.InputOutput
            oParam.Add("@CCR_Expiry", SqlDbType.DateTime).Value = aoDRV("CCR_Expiry")
            oParam.Add("@CCR_Account", SqlDbType.Money).Value = aoDRV("CCR_Account")
            oParam.Add("@ExpirySaleManager", SqlDbType.DateTime).Value = aoDRV("CCR_ExpirySaleManager")
            oParam.Add("@AccountSaleManager", SqlDbType.Money).Value = aoDRV("CCR_AccountSaleManager")
            oParam.Add("@ExpiryFinancialManager", SqlDbType.DateTime).Value = aoDRV("CCR_ExpiryFinancialManager")
            oParam.Add("@AccountFinancialManager", SqlDbType.Money).Value = aoDRV("CCR_AccountFinancialManager")
            ' Login.UserID is read when the command is built, not when it runs, so the user
            ' recorded is whoever is logged in at build time.
            oParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            ' The rowversion read with the row is passed through unchanged; SqlDbType.Timestamp
            ' carries it as the 8-byte binary SQL Server uses for that type.
            oParam.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CCR_RowVersion")

            ' SaveMode is Char(10), so shorter values such as a four-letter mode reach the
            ' procedure right-padded with spaces.
            oParam.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            oParam.Add("@Key", SqlDbType.Char, 10).Value = Ikey
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' The customer code is sent exactly as given, so an empty string arrives as an empty string,
    ''' not as NULL as in the GetOne builders.
    ''' </summary>
    Function CustDAndBFileGetAll(ByVal sCustCode As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustDAndBFileGetAll"
            oParam = .Parameters
            oParam.Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
        End With
        Return oCmd
    End Function

    Function CustDAndBFileGetOne(ByVal CustNum As String, _
                          ByVal LineNum As Integer) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustDAndBFileGetOne"
            oParam = .Parameters
            ' IIf returns Object, which lets one expression yield either DBNull or the string. In
            ' VB, Nothing = "" is True, so both an empty and an unset code become NULL, while
            ' "C001" is sent as "C001".
            oParam.Add("@CUST_Code", SqlDbType.VarChar, 30).Value = IIf(CustNum = "", System.DBNull.Value, CustNum)
            oParam.Add("@LineNum", SqlDbType.Int).Value = LineNum
        End With
        Return oCmd
    End Function

    Function CustDAndBFileSave(ByVal aoDRV As System.Data.DataRowView, _
                        ByVal asSaveMode As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustDAndBFileSave"
            oParam = .Parameters
            oParam.Add("@CUSTCode", SqlDbType.VarChar, 15).Value = aoDRV("CDB_CUST_Code")
            oParam.Add("@LineNum", SqlDbType.Int).Value = aoDRV("CDB_LineNo")
            oParam("@LineNum").Direction = ParameterDirection.InputOutput
            oParam.Add("@Remark", SqlDbType.NVarChar, 200).Value = aoDRV("CDB_Remark")
            oParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            oParam.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            oParam.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CDB_RowVersion")
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' LineNum arrives as a String but goes into an Int parameter; the conversion happens when the
    ''' command executes, so text such as "abc" fails then, not while building.
    ''' </summary>
    Function CustDAndBFilePathUpdate(ByVal CUSTCode As String, _
                        ByVal LineNum As String, _
                        ByVal JOFilePath As String, _
                        ByVal JOFileURL As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustDAndBFilePathUpdate"
            oParam = .Parameters
            ' An empty or unset customer code becomes NULL through the same IIf rule as in the
            ' GetOne builders.
            oParam.Add("@CUST_Code", SqlDbType.VarChar, 10).Value = IIf(CUSTCode = "", System.DBNull.Value, CUSTCode)
            oParam.Add("@LineNum", SqlDbType.Int).Value = LineNum
            oParam.Add("@FilePath", SqlDbType.NVarChar, 150).Value = JOFilePath
            oParam.Add("@FileURL", SqlDbType.NVarChar, 150).Value = JOFileURL
        End With
        Return oCmd
    End Function

    Function CustECICGetAll(ByVal sCustCode As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustECICGetAll"
            oParam = .Parameters
            oParam.Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' No parameters are added, so the result set depends only on what the procedure reads on the
    ''' server.
    ''' </summary>
    Function ComboTransactionType() As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ComboTransactionType"
        End With
        Return oCmd
    End Function

    Function CustECICGetOne(ByVal CustNum As String, _
                            ByVal LineNum As Integer) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustECICGetOne"
            oParam = .Parameters
            oParam.Add("@CUST_Code", SqlDbType.VarChar, 30).Value = IIf(CustNum = "", System.DBNull.Value, CustNum)
            oParam.Add("@LineNo", SqlDbType.Int).Value = LineNum
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' Copies the CCE_ columns of the row into typed parameters; the rowversion is read from a
    ''' column named CCERowVersion, so the row must expose that exact name.
    ''' </summary>
    Function CustECICSave(ByVal aoDRV As System.Data.DataRowView, _
                        ByVal asSaveMode As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustECICSave"
            oParam = .Parameters
            oParam.Add("@CUSTCode", SqlDbType.VarChar, 15).Value = aoDRV("CCE_CUST_Code")
            ' The line number is InputOutput, like in the other save builders, so the caller reads
            ' the procedure's value from the parameter after execution.
            oParam.Add("@LineNum", SqlDbType.Int).Value = aoDRV("CCE_LineNo")
            oParam("@LineNum").Direction = ParameterDirection.InputOutput
            oParam.Add("@CCE_ECICRef", SqlDbType.NVarChar, 10).Value = aoDRV("CCE_ECICRef")
            oParam.Add("@CCE_SalesUnit", SqlDbType.NVarChar, 20).Value = aoDRV("CCE_SalesUnit")
            oParam.Add("@CCE_TransactionDate", SqlDbType.DateTime).Value = aoDRV("CCE_TransactionDate")
            oParam.Add("@CCE_TransactionType", SqlDbType.NVarChar, 20).Value = aoDRV("CCE_TransactionType")
            oParam.Add("@CCE_PayTermCode", SqlDbType.NVarChar, 10).Value = aoDRV("CCE_PayTermCode")
            oParam.Add("@CCE_CredLimECICBal", SqlDbType.Decimal, 18).Value = aoDRV("CCE_CredLimECICBal")
            oParam.Add("@CCE_Remarks", SqlDbType.NVarChar, 200).Value = aoDRV("CCE_Remarks")
            oParam.Add("@ActionBy", SqlDbType.VarChar, 10).Value = Login.UserID
            oParam.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            oParam.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("CCERowVersion")
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' Runs the text exactly as given, with CommandType.Text and no parameters, so any values the
    ''' statement needs must already be part of the string.
    ''' </summary>
    Function RunSQL(ByVal SQL As String) As SqlCommand
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.Text
            .CommandText = SQL
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' Sends the given login id, not Login.UserID, so a caller can ask for another user's list; the
    ''' id is limited to 15 characters here, against 10 for ActionBy.
    ''' </summary>
    Function OP1OverdueAnalysisByZUserList(ByVal LoginId As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OP1OverdueAnalysisByZUserList"
            oParam = .Parameters
            oParam.Add("@UserID", SqlDbType.VarChar, 15).Value = LoginId
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' Built the same way as the previous report command; only the procedure name differs.
    ''' </summary>
    Function OP1OverdueCust(ByVal LoginId As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OP1OverdueCust"
            oParam = .Parameters
            oParam.Add("@UserID", SqlDbType.VarChar, 15).Value = LoginId
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' The fiscal month is sent as text of up to 7 characters, and its format is left entirely to
    ''' the procedure.
    ''' </summary>
    Function MontlyECICPremium(ByVal FiscalMonth As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MontlyECICPremium"
            oParam = .Parameters
            oParam.Add("@FiscalMonth", SqlDbType.NVarChar, 7).Value = FiscalMonth
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' The overdue-day threshold is passed as a plain integer; the builder applies no range check,
    ''' so zero or negative values go through as they are.
    ''' </summary>
    Function MontlyECICAging(ByVal OverdueDay As Integer) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MontlyECICAging"
            oParam = .Parameters
            oParam.Add("@OverdueDay", SqlDbType.Int).Value = OverdueDay
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' A lookup command with no parameters, like ComboTransactionType.
    ''' </summary>
    Function ComboCustReportType() As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ComboCustReportType"
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' Takes no parameters; the procedure alone decides which aging rows come back.
    ''' </summary>
    Function AgingTable() As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AgingTable"
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' Mirrors CustDAndBFilePathUpdate with a different procedure: an empty or unset code becomes
    ''' NULL, and the String line number is converted to Int only when the command executes.
    ''' </summary>
    Function CustECICFilePathUpdate(ByVal CUSTCode As String, _
                        ByVal LineNum As String, _
                        ByVal JOFilePath As String, _
                        ByVal JOFileURL As String) As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustECICFilePathUpdate"
            oParam = .Parameters
            oParam.Add("@CUST_Code", SqlDbType.VarChar, 10).Value = IIf(CUSTCode = "", System.DBNull.Value, CUSTCode)
            oParam.Add("@LineNum", SqlDbType.Int).Value = LineNum
            oParam.Add("@FilePath", SqlDbType.NVarChar, 150).Value = JOFilePath
            oParam.Add("@FileURL", SqlDbType.NVarChar, 150).Value = JOFileURL
        End With
        Return oCmd
    End Function

    ''' <summary>
    ''' The code is sent as given, with no empty-to-NULL conversion, into a VarChar(10) parameter.
    ''' </summary>
    Function PotentialCustProfileAmend(ByVal PCUST_Code As String) As SqlCommand
        Dim oParam As SqlParameterCollection

        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PotentialCustProfileAmend"
            oParam = .Parameters

            oParam.Add("@PCUST_Code", SqlDbType.VarChar, 10).Value = PCUST_Code
        End With
        Return oCmd

    End Function

    ''' <summary>
    ''' A parameterless command, so callers only need to attach a connection and execute it.
    ''' </summary>
    Function ShortFallTypeBind() As SqlCommand
        Dim oParam As SqlParameterCollection
        Dim oCmd As New SqlCommand
        With oCmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ShortFallTypeBind"
        End With
        Return oCmd

    End Function

End Module
End Namespace
