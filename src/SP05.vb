' Builds ready-to-run SqlCommand objects for stored procedures covering job orders, sales orders,
' debit and credit notes, customer profiles and their e-mail lists, handwork estimates and
' feedback, finished-product records, sales summaries and targets, machines, and white sample
' records. Every function creates a new command, sets CommandType to StoredProcedure with the
' procedure name as CommandText, and binds its arguments, DataRowView columns, or the non-argument
' values LangSeqNum, UserID, EmplCode and CompanyCode. No function sets a connection or executes
' anything, so the caller attaches a connection, runs the command, and for save calls reads
' InputOutput parameters back afterwards. Non-argument values are read when the builder runs, not
' when the command executes, so they must already hold the right user and language.
Imports System.Data.SqlClient

Namespace Library
''' <summary>
''' The functions keep no state of their own; each call returns a fresh command, so two commands
''' built from the same function never share parameters.
''' </summary>
Public Module SP05

    ''' <summary>
    ''' One print number plus the language value selects the job order detail rows; the result is
    ''' read from the executed command, as no output parameter is declared.
    ''' </summary>
    Public Function JODetListCombo4PKDet(ByVal asPrintNum As String) As SqlCommand
        Dim loPram As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JODetListCombo4PKDet"
            loPram = .Parameters           'loPrams is used to declare Parameter
            ' The size of 15 bounds what is sent: SqlClient cuts a longer input string to 15
            ' characters instead of rejecting it.
            loPram.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            ' LangSeqNum is bound as TinyInt, so it must lie between 0 and 255; a value such as
            ' 300 makes execution fail with an overflow rather than being clipped.
            loPram.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loSQLComm
    End Function


    Public Function CheckIsExistsPOSTInJoMaster4SOMaster(ByVal SOOrderNum As String) As SqlCommand
        Dim loPram As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CheckIsExistsPOSTInJoMaster4SOMaster"
            loPram = .Parameters           'loPrams is used to declare Parameter

            'Type in condition 
            loPram.Add("@SOOrderNum", SqlDbType.NVarChar, 100).Value = SOOrderNum
        End With
        Return loSQLComm
    End Function

     
    '按私人销售中心预测来同步色度表
    Public Function SynchronizePrduceForeCast(ByVal asSONum As String) As SqlCommand
        ' Sends only the sales order number; the parameter name, type and size match
        ' SynchronizeSalesForeCast, so both commands can be built from the same order number.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SynchronizePrduceForeCast"
            loPrams = .Parameters           'loPrams is used to declare Parameter
            ' VarChar 30 is narrower than the NVarChar 100 used for order numbers elsewhere here,
            ' so an order number longer than 30 characters is cut before it reaches the server.
            loPrams.Add("@SOM_OrderNum", SqlDbType.VarChar, 30).Value = asSONum
        End With
        Return loSQLComm
    End Function

    '按私人销售中心预测来同步现金预测表
    Public Function SynchronizeSalesForeCast(ByVal asSONum As String) As SqlCommand
        ' Same single VarChar 30 @SOM_OrderNum as SynchronizePrduceForeCast; only the procedure
        ' name differs.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SynchronizeSalesForeCast"
            loPrams = .Parameters           'loPrams is used to declare Parameter
            loPrams.Add("@SOM_OrderNum", SqlDbType.VarChar, 30).Value = asSONum
        End With
        Return loSQLComm
    End Function

    'DebitCreaditNoteFileGetAll
    Public Function DebitCreaditNoteFileGetAll(ByVal RefNo As String) As SqlCommand
        ' Lists every file row for one reference number; DebitCreaditNoteFileGetOne adds @LineNo
        ' to narrow this to a single row.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreaditNoteFileGetAll"
            loPrams = .Parameters
            loPrams.Add("@RefNo", SqlDbType.NVarChar, 100).Value = RefNo
        End With
        Return loSQLComm
    End Function

    'DebitCreaditNoteFileGetOne
    Public Function DebitCreaditNoteFileGetOne(ByVal RefNo As String, ByVal LineNo As Integer) As SqlCommand
        ' The reference number and line number together pick one file row; LineNo is bound as Int,
        ' so any Integer the caller passes fits.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreaditNoteFileGetOne"
            loPrams = .Parameters
            loPrams.Add("@RefNo", SqlDbType.NVarChar, 100).Value = RefNo
            loPrams.Add("@LineNo", SqlDbType.Int).Value = LineNo
        End With
        Return loSQLComm
    End Function

    'DebitCreaditNoteFileSave
    Public Function DebitCreaditNoteFileSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As SqlCommand
        ' Turns one edited row with DNF_ columns into the save call; asSaveMode is bound as Char
        ' 10, so a shorter mode string is padded with trailing spaces on the server side.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreaditNoteFileSave"
            loPrams = .Parameters  'loParams is used to declare Parameter
            ' Column values are passed as objects, so a DBNull in the row reaches the procedure as
            ' SQL NULL, and a column name missing from the view throws here, before any command is
            ' returned.
            loPrams.Add("@RefNo", SqlDbType.NVarChar, 100).Value = aoDRV("DNF_RefNo")
            loPrams.Add("@LineNo", SqlDbType.Int).Value = aoDRV("DNF_LineNo")
            ' InputOutput makes the line number travel both ways: after execution,
            ' Parameters("@LineNo").Value holds whatever the procedure left in it, which the
            ' caller can copy back into the row.
            loPrams("@LineNo").Direction = ParameterDirection.InputOutput
            loPrams.Add("@Desc", SqlDbType.NVarChar, 250).Value = aoDRV("DNF_Desc")
            ' UserID is read at build time, so a command built and run later still carries the
            ' user who was current when it was built.
            loPrams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            loPrams.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' Timestamp maps to an 8-byte binary value, so DNF_RowVersion must hold a byte array
            ' or DBNull; any other type fails when the command runs.
            loPrams.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("DNF_RowVersion")
        End With
        Return loSQLComm
    End Function

    'DebitCreaditNoteFilePathUpdate
    Public Function DebitCreaditNoteFilePathUpdate(ByVal RefNo As String, ByVal LineNo As Integer, ByVal FilePath As String, ByVal FileURL As String) As SqlCommand
        ' Stores the saved file location for one note line; unlike the other file commands, an
        ' empty reference number is turned into NULL here.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreaditNoteFilePathUpdate"
            loPrams = .Parameters
            ' IIf evaluates both branches and returns Object; an empty RefNo, and also Nothing
            ' because VB treats Nothing as equal to "", is sent as DBNull instead of an empty
            ' string.
            loPrams.Add("@RefNo", SqlDbType.NVarChar, 100).Value = IIf(RefNo = "", DBNull.Value, RefNo)
            loPrams.Add("@LineNo", SqlDbType.Int).Value = LineNo
            ' Both paths allow 150 characters and are sent as given, so an empty path or URL
            ' arrives as an empty string, not NULL, unlike @RefNo above.
            loPrams.Add("@FilePath", SqlDbType.NVarChar, 150).Value = FilePath
            loPrams.Add("@FileURL", SqlDbType.NVarChar, 150).Value = FileURL

        End With
        Return loSQLComm
    End Function

    'DebitCreditNoteHDGet4Report
    Public Function DebitCreditNoteHDGet4Report(ByVal DCH_RefNo As String, ByVal LangSeqNum As Integer) As SqlCommand
        ' The LangSeqNum argument shadows the shared LangSeqNum inside this function, so the
        ' report uses the caller's number; passing 2 sends 2 whatever the shared value is.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDGet4Report"
            loPRM = .Parameters
            ' The Integer argument is narrowed to TinyInt when the command runs, so a value below
            ' 0 or above 255 makes execution fail.
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
        End With
        Return loCMD
    End Function

    'DebitCreditNoteSendMailTo
    Public Function DebitCreditNoteSendMailTo(ByVal DCH_RefNo As String) As SqlCommand
        ' Takes only the note reference; no user or language value is attached, unlike the approve
        ' and post commands for the same note header.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteSendMailTo"
            loPRM = .Parameters
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
        End With
        Return loCMD
    End Function

    'DebitCreditNoteHDSMApprove
    Public Function DebitCreditNoteHDSMApprove(ByVal DCH_RefNo As String) As SqlCommand
        ' Pairs the note reference with the acting user; the same two parameters are built by
        ' DebitCreditNoteHDACCPOST.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDSMApprove"
            loPRM = .Parameters
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
            ' @ActionBy is VarChar 10, so a UserID longer than 10 characters is cut to its first
            ' 10.
            loPRM.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCMD
    End Function

    'DebitCreditNoteHDReOpen
    Public Function DebitCreditNoteHDReOpen(ByVal DCH_RefNo As String) As SqlCommand
        ' ReOpen sends only the reference number, with no @ActionBy, so the acting user is not
        ' passed to this procedure.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDReOpen"
            loPRM = .Parameters
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
        End With
        Return loCMD
    End Function

    'DebitCreditNoteHDAmend
    Public Function DebitCreditNoteHDAmend(ByVal DCH_RefNo As String) As SqlCommand
        ' Same single NVarChar 100 parameter as DebitCreditNoteHDReOpen; only the procedure name
        ' differs.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDAmend"
            loPRM = .Parameters
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
        End With
        Return loCMD
    End Function

    'DebitCreditNoteBodyDelete
    Public Function DebitCreditNoteBodyDelete(ByVal RefNo As String, ByVal Line As Integer) As SqlCommand
        ' The body, journal, file and sales-journal deletes all share this shape: reference number
        ' plus the Line argument bound under the name @LineNo.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteBodyDelete"
            loPRM = .Parameters
            loPRM.Add("@RefNo", SqlDbType.NVarChar, 100).Value = RefNo
            ' The Visual Basic argument is called Line but the procedure parameter is @LineNo; the
            ' binding is by parameter name, so only the string in Add matters.
            loPRM.Add("@LineNo", SqlDbType.Int).Value = Line
        End With
        Return loCMD
    End Function

    'DebitCreditNoteJournalDelete
    Public Function DebitCreditNoteJournalDelete(ByVal RefNo As String, ByVal Line As Integer) As SqlCommand
        ' Same reference-and-line pair as DebitCreditNoteBodyDelete, aimed at the journal
        ' procedure.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteJournalDelete"
            loPRM = .Parameters
            loPRM.Add("@RefNo", SqlDbType.NVarChar, 100).Value = RefNo
            loPRM.Add("@LineNo", SqlDbType.Int).Value = Line
        End With
        Return loCMD
    End Function

    'DebitCreaditNoteFileDelete
    Public Function DebitCreaditNoteFileDelete(ByVal RefNo As String, ByVal Line As Integer) As SqlCommand
        ' Removes one file row by the same key that DebitCreaditNoteFileGetOne reads with.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreaditNoteFileDelete"
            loPRM = .Parameters
            loPRM.Add("@RefNo", SqlDbType.NVarChar, 100).Value = RefNo
            loPRM.Add("@LineNo", SqlDbType.Int).Value = Line
        End With
        Return loCMD
    End Function

    'DebitCreditNoteSalesJournalDelete
    Public Function DebitCreditNoteSalesJournalDelete(ByVal RefNo As String, ByVal Line As Integer) As SqlCommand
        ' Same reference-and-line pair as the other delete builders, aimed at the sales journal
        ' procedure.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteSalesJournalDelete"
            loPRM = .Parameters
            loPRM.Add("@RefNo", SqlDbType.NVarChar, 100).Value = RefNo
            loPRM.Add("@LineNo", SqlDbType.Int).Value = Line
        End With
        Return loCMD
    End Function

    'Question 191.3 Mortrage
    'CustProfileEmailSave
    Public Function CustProfileEmailSave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As SqlCommand
        ' Builds the save call from a row with CUSE_ columns; unlike DebitCreaditNoteFileSave it
        ' sends no @ActionBy and no row version.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailSave"
            loPrams = .Parameters  'loParams is used to declare Parameter
            ' @CustCode is NVarChar 10 for the save, get-one, get-all and delete commands, while
            ' other customer commands here allow 100, so a longer code is cut only in these.
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 10).Value = aoDRV("CUSE_CustCode")
            loPrams.Add("@LineNo", SqlDbType.Int).Value = aoDRV("CUSE_LineNo")
            ' After execution, Parameters("@LineNo").Value holds the line number the procedure
            ' leaves, which the caller can write back into CUSE_LineNo.
            loPrams("@LineNo").Direction = ParameterDirection.InputOutput
            loPrams.Add("@ConPersonName", SqlDbType.NVarChar, 100).Value = aoDRV("CUSE_ConPersonName")
            loPrams.Add("@ConPersonEmail", SqlDbType.NVarChar, 100).Value = aoDRV("CUSE_ConPersonEmail")
            loPrams.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' CUSE_EMailType is converted to Int when the command runs, so a non-numeric value
            ' fails at execution, not while building.
            loPrams.Add("@EMailType", SqlDbType.Int).Value = aoDRV("CUSE_EMailType")
        End With

        Return loSQLComm
    End Function

    'Question 191.3 Modify
    'CustProfileEmailGetOne
    Public Function CustProfileEmailGetOne(ByVal CustCode As String, ByVal Line As Integer) As SqlCommand
        ' Customer code and line number select one e-mail row, the same key used by
        ' CustProfileEmailDelete.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailGetOne"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 10).Value = CustCode
            loPrams.Add("@LineNo", SqlDbType.Int).Value = Line
        End With

        Return loSQLComm
    End Function

    'CustProfileEmailGetAll
    Public Function CustProfileEmailGetAll(ByVal CustCode As String) As SqlCommand
        ' Returns all e-mail rows of one customer; language is sent so the procedure can return
        ' text in the current language.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailGetAll"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 10).Value = CustCode
            ' Here LangSeqNum is bound as Int, not TinyInt as in most other builders, so values
            ' above 255 are not rejected on the client side.
            loPrams.Add("@LangSeqNum", SqlDbType.Int).Value = LangSeqNum
        End With

        Return loSQLComm
    End Function

    'CustProfileEmailDelete
    Public Function CustProfileEmailDelete(ByVal CustCode As String, ByVal Line As Integer) As SqlCommand
        ' Deletes by the same customer code and line number pair that CustProfileEmailGetOne reads
        ' with.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailDelete"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 10).Value = CustCode
            loPrams.Add("@LineNo", SqlDbType.Int).Value = Line
        End With
        Return loSQLComm
    End Function

    ''' <summary>
    ''' Header command for a customer's receivables; CustProfileARDT takes the identical single
    ''' parameter, so both can be built from one customer code.
    ''' </summary>
    Public Function CustProfileARHD(ByVal CustCode As String) As SqlCommand
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileARHD"
            loPRM = .Parameters
            loPRM.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
        End With
        Return loCMD
    End Function

    ''' <summary>
    ''' Detail counterpart of CustProfileARHD, with the same NVarChar 100 customer code.
    ''' </summary>
    Public Function CustProfileARDT(ByVal CustCode As String) As SqlCommand
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileARDT"
            loPRM = .Parameters
            loPRM.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
        End With
        Return loCMD
    End Function

    'CustProfileEmailGetAll4NotChoose
    Public Function CustProfileEmailGetAll4NotChoose(ByVal CustCode As String) As SqlCommand
        ' The Choose and NotChoose lists both take the customer code as NVarChar 500, wider than
        ' the 10 or 100 used for customer codes elsewhere here.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailGetAll4NotChoose"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 500).Value = CustCode
        End With

        Return loSQLComm
    End Function

    'CustProfileEmailGetAll4Choose
    Public Function CustProfileEmailGetAll4Choose(ByVal CustCode As String) As SqlCommand
        ' Same single NVarChar 500 parameter as CustProfileEmailGetAll4NotChoose; only the
        ' procedure name differs.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailGetAll4Choose"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 500).Value = CustCode
        End With

        Return loSQLComm
    End Function

    'CustProfileEmailUpdateChoose
    Public Function CustProfileEmailUpdateChoose(ByVal CustCode As String, ByVal LineNo As Integer, ByVal ChooseValue As Integer) As SqlCommand
        ' Marks one e-mail line of a customer; the line is picked by customer code and line
        ' number.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailUpdateChoose"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPrams.Add("@LineNo", SqlDbType.Int).Value = LineNo
            ' ChooseValue is an Integer bound as Bit: 0 sends false and any other value sends
            ' true, so both 1 and -1 send 1.
            loPrams.Add("@ChooseValue", SqlDbType.Bit).Value = ChooseValue
        End With

        Return loSQLComm
    End Function

    'CustProfileEmailUpdateChooseAll
    Public Function CustProfileEmailUpdateChooseAll(ByVal CustCode As String, ByVal ChooseValue As Integer) As SqlCommand
        ' Same flag conversion as CustProfileEmailUpdateChoose but without @LineNo, so no single
        ' line is named.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailUpdateChooseAll"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPrams.Add("@ChooseValue", SqlDbType.Bit).Value = ChooseValue
        End With

        Return loSQLComm
    End Function

    'CustProfileEmailGet4Send
    Public Function CustProfileEmailGet4Send(ByVal CustCode As String) As SqlCommand
        ' Asks the procedure for one text value for a customer, returned through an InputOutput
        ' parameter rather than a result set.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileEmailGet4Send"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            ' @Email starts as an empty string; after execution its Value holds what the procedure
            ' set, and the declared size of 300 bounds how much text comes back.
            loPrams.Add("@Email", SqlDbType.VarChar, 300).Value = ""
            loPrams("@Email").Direction = ParameterDirection.InputOutput
        End With

        Return loSQLComm
    End Function

    'CustAREmailHDSave
    Public Function CustAREmailHDSave(ByVal CustCode As String, ByVal LineNo As Integer, ByVal FilePath As String, ByVal FileURL As String, ByVal Body As String, ByVal SaveMode As String) As SqlCommand
        ' Saves one e-mail header row; @LineNo is InputOutput so the line number the procedure
        ' ends with can be read after execution.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustAREmailHDSave"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPrams.Add("@LineNo", SqlDbType.Int).Value = LineNo
            loPrams("@LineNo").Direction = ParameterDirection.InputOutput
            loPrams.Add("@FilePath", SqlDbType.NVarChar, 100).Value = FilePath
            loPrams.Add("@FileURL", SqlDbType.NVarChar, 100).Value = FileURL
            ' @Body is NVarChar 100, so a message body longer than 100 characters is cut before it
            ' reaches the server.
            loPrams.Add("@Body", SqlDbType.NVarChar, 100).Value = Body
            ' @CreatedBy takes UserID as it is when the builder runs.
            loPrams.Add("@CreatedBy", SqlDbType.VarChar, 100).Value = UserID
            ' SaveMode is bound as VarChar 100, not Char 10 as in the row-based save builders, so
            ' no trailing padding is added.
            loPrams.Add("@SaveMode", SqlDbType.VarChar, 100).Value = SaveMode
        End With

        Return loSQLComm
    End Function

    ''' <summary>
    ''' Binds a text and a delimiter for a server-side split; the result comes back as a result set
    ''' read by the caller.
    ''' </summary>
    Public Function SplitString(ByVal exp As String, ByVal delimiter As String) As SqlCommand
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SplitString"
            loPrams = .Parameters
            ' 8000 is the largest fixed varchar length, and a longer input is cut to 8000
            ' characters rather than rejected.
            loPrams.Add("@exp", SqlDbType.VarChar, 8000).Value = exp
            loPrams.Add("@delimiter", SqlDbType.VarChar, 10).Value = delimiter
        End With

        Return loSQLComm
    End Function

    Public Function CustAREmailDTSave(ByVal CustCode As String, ByVal ConPersonEmail As String) As SqlCommand
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustAREmailDTSave"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPrams.Add("@ConPersonEmail", SqlDbType.NVarChar, 50).Value = ConPersonEmail
        End With

        Return loSQLComm
    End Function

    '设置系统ID 1202
    Public Function SODetBookListByJOMaster(ByVal PrintNum As String) As SqlCommand
        ' Print number plus language value; @PrintNum is NVarChar 100 here, while
        ' JODetListCombo4PKDet binds it as VarChar 15.
        Dim loPram As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SODetBookListByJOMaster"
            loPram = .Parameters
            loPram.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            loPram.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loSQLComm
    End Function

    Public Function CheckEditPrduceForecartPopedom(ByVal PrintNum As String) As SqlCommand
        Dim loPram As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CheckEditPrduceForecartPopedom"
            loPram = .Parameters
            loPram.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            loPram.Add("@ActionBy", SqlDbType.NVarChar, 100).Value = EmplCode
        End With
        Return loSQLComm
    End Function

    ''' <summary>
    ''' Single NVarChar 100 sales order number; the status comes back through the executed command,
    ''' as no output parameter is declared.
    ''' </summary>
    Public Function GetSOMasterStatus(ByVal SOOrderNum As String) As SqlCommand
        Dim loPram As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetSOMasterStatus"
            loPram = .Parameters
            loPram.Add("@SOOrderNum", SqlDbType.NVarChar, 100).Value = SOOrderNum
        End With
        Return loSQLComm
    End Function

    Public Function CustProfileImportfromPotential(ByVal PotentialCustCode As String, ByVal CustCode As String) As SqlCommand
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileImportfromPotential"
            loPRM = .Parameters
            loPRM.Add("@PotentialCustCode", SqlDbType.NVarChar, 100).Value = PotentialCustCode
            loPRM.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPRM.Add("@ActionBy", SqlDbType.NVarChar, 100).Value = UserID
        End With

        Return loCMD
    End Function

    'Question 203.1
    Public Function MonthlySalesExtimates(ByVal Paper As Decimal, ByVal PrintingServices As Decimal, ByVal dt As Date) As SqlCommand
        ' Two amounts and one date; the Decimal parameters have no precision or scale set, so
        ' SqlClient infers both from each value when the command runs.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MonthlySalesExtimates"
            loPrams = .Parameters
            loPrams.Add("@Paper", SqlDbType.Decimal).Value = Paper
            loPrams.Add("@PrintingServices", SqlDbType.Decimal).Value = PrintingServices
            ' SqlDbType.DateTime only holds dates from 1753 onward, so an unset Date (year 1)
            ' makes execution fail.
            loPrams.Add("@dt", SqlDbType.DateTime).Value = dt
        End With

        Return loSQLComm
    End Function

    '5130
    'PackMasterGetByPrintNum
    Public Function PackMasterGetByPrintNum(ByVal PrintNum As String) As SqlCommand
        ' Looks up packing data by one print number; SIGetByPrintNum binds the same parameter the
        ' same way.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PackMasterGetByPrintNum"
            loPRM = .Parameters
            loPRM.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
        End With
        Return loCMD
    End Function

    'SIGetByPrintNum
    Public Function SIGetByPrintNum(ByVal PrintNum As String) As SqlCommand
        ' Same NVarChar 100 @PrintNum binding as PackMasterGetByPrintNum.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SIGetByPrintNum"
            loPRM = .Parameters
            loPRM.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
        End With
        Return loCMD
    End Function

    '装柜 
    'OverSeaDeliveryDetEditSerial
    Public Function OverSeaDeliveryDetEditSerial(ByVal PackingLListNum As String, ByVal LineNo As Integer, ByVal ContaierNo As String, ByVal SealNumber As String) As SqlCommand
        ' Writes the container number and seal number for one packing list line, with UserID as
        ' @ActionBy.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OverSeaDeliveryDetEditSerial"
            loPrams = .Parameters                                              'loParams is used to declare Parameter
            loPrams.Add("@OSDD_PackingListNo", SqlDbType.NVarChar, 100).Value = PackingLListNum
            ' LineNo is an Integer bound to NVarChar, so it travels as text; 3 is sent as "3".
            loPrams.Add("@OSDD_LineNo", SqlDbType.NVarChar, 100).Value = LineNo
            loPrams.Add("@OSDD_ContaierNo", SqlDbType.NVarChar, 100).Value = ContaierNo
            loPrams.Add("@OSDD_SealNumber", SqlDbType.NVarChar, 100).Value = SealNumber
            ' VarChar 10 cuts a UserID longer than 10 characters.
            loPrams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID

        End With

        Return loSQLComm
    End Function



    'Question 191.5
    'CustProfileACLAdd
    Public Function CustProfileACLAdd(ByVal EmployeeCode As String, ByVal CustCode As String) As SqlCommand
        ' Takes an employee code and a customer code; CustProfileACLDelete takes the same two
        ' parameters with the same types.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileACLAdd"
            loPrams = .Parameters
            loPrams.Add("@EmployeeCode", SqlDbType.NVarChar, 100).Value = EmployeeCode
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
        End With
        Return loSQLComm
    End Function

    'CustProfileACLGetAll
    Public Function CustProfileACLGetAll(ByVal CustCode As String) As SqlCommand
        ' Lists access entries for one customer, with the language value bound as TinyInt.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileACLGetAll"
            loPrams = .Parameters
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loSQLComm
    End Function

    'CustProfileACLDelete
    Public Function CustProfileACLDelete(ByVal EmployeeCode As String, ByVal CustCode As String) As SqlCommand
        ' Same two NVarChar 100 codes as CustProfileACLAdd; only the procedure name differs.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfileACLDelete"
            loPrams = .Parameters
            loPrams.Add("@EmployeeCode", SqlDbType.NVarChar, 100).Value = EmployeeCode
            loPrams.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
        End With
        Return loSQLComm
    End Function

    'No question
    'GetCustACLDesc
    Public Function GetCustACLDesc(ByVal sCustCode As String) As SqlCommand
        ' Returns text for one customer through an InputOutput parameter rather than a result set.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetCustACLDesc"
            loPrams = .Parameters
            ' @Cust_Code is VarChar 30, unlike the NVarChar used for customer codes elsewhere
            ' here, so it allows up to 30 non-Unicode characters.
            loPrams.Add("@Cust_Code", SqlDbType.VarChar, 30).Value = sCustCode
            loPrams.Add("@CustACLList", SqlDbType.NVarChar, 1000).Value = ""
            ' Starts empty; after execution Parameters("@CustACLList").Value holds the procedure's
            ' text, bounded by the declared size of 1000.
            loPrams("@CustACLList").Direction = ParameterDirection.InputOutput
            ' The size of 0 has no effect, as a fixed-length type such as TinyInt ignores Size.
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
        End With
        Return loSQLComm
    End Function

    'PrintNumAndPrintNameGetBySONUM
    Public Function PrintNumAndPrintNameGetBySONUM(ByVal SONum As String, ByVal LineNo As Integer) As SqlCommand
        ' Identifies one sales order line by order number and line number; the line goes out as
        ' @SOD_LineNo.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrintNumAndPrintNameGetBySONUM"
            loPRM = .Parameters
            loPRM.Add("@SONum", SqlDbType.NVarChar, 100).Value = SONum
            loPRM.Add("@SOD_LineNo", SqlDbType.Int).Value = LineNo
        End With
        Return loCMD
    End Function

    'SendEmailforForecartGetAll
    Public Function SendEmailforForecartGetAll() As SqlCommand
        ' Takes no parameters, so every command built here is identical and needs only a
        ' connection before it runs.
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SendEmailforForecartGetAll"
        End With
        Return loCMD
    End Function

    '邮件模板中获取需要发送的邮件
    'SendEmailMessageGetOne
    Public Function SendEmailMessageGetOne(ByVal SendEmailMessageCode As String) As SqlCommand
        ' The message code is limited to 20 characters; language is sent alongside it.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SendEmailMessageGetOne"
            loPrams = .Parameters
            loPrams.Add("@SendEmailMessageCode", SqlDbType.NVarChar, 20).Value = SendEmailMessageCode
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt, 0).Value = LangSeqNum
        End With

        Return loSQLComm
    End Function

    '发送客户月评估表 channel Mail 
    'No question
    'CustProfile4SendEmailList
    Public Function CustProfile4SendEmailList(ByVal asCode As String, ByVal asCompanyCode As String, ByVal asName As String, ByVal IsStatemente As Boolean) As SqlCommand
        ' Builds the customer list filter from code, company and name, adds language and EmplCode,
        ' and passes IsStatemente as the bit @IsMonthyStatement.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CustProfile4SendEmailList"
            loPrams = .Parameters
            ' @Code and @CompanyCode are VarChar 10, so longer filter text is cut to 10
            ' characters.
            loPrams.Add("@Code", SqlDbType.VarChar, 10).Value = asCode
            loPrams.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = asCompanyCode
            loPrams.Add("@Name", SqlDbType.NVarChar, 60).Value = asName
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPrams.Add("@ActionBy", SqlDbType.NVarChar, 100).Value = EmplCode
            loPrams.Add("@IsMonthyStatement", SqlDbType.Bit).Value = IsStatemente
        End With

        Return loSQLComm
    End Function

    'DebitCreditNoteHDACCPOST
    Public Function DebitCreditNoteHDACCPOST(ByVal DCH_RefNo As String) As SqlCommand
        ' Same two values as DebitCreditNoteHDSMApprove: the note reference and UserID as
        ' @ActionBy.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteHDACCPOST"
            loPRM = .Parameters
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
            loPRM.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCMD
    End Function

    'Question 290.1
    'JOMasterSearchByCust
    Public Function JOMasterSearchByCust(ByVal abIsDraft As Boolean, ByVal abIsPost As Boolean, ByVal abIsClose As Boolean, ByVal abIsAmend As Boolean, ByVal abIsDelete As Boolean, ByVal abIsVoid As Boolean, ByVal asPrintNum As String, ByVal asPrintName As String, ByVal asCustCode As String) As SqlCommand
        ' Six Boolean status flags each become a bit parameter, followed by company, language and
        ' three text filters.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterSearchByCust"
            loPRM = .Parameters
            loPRM.Add("@IsDraft", SqlDbType.Bit).Value = abIsDraft
            loPRM.Add("@IsPost", SqlDbType.Bit).Value = abIsPost
            loPRM.Add("@IsClose", SqlDbType.Bit).Value = abIsClose
            loPRM.Add("@IsAmend", SqlDbType.Bit).Value = abIsAmend
            loPRM.Add("@IsDelete", SqlDbType.Bit).Value = abIsDelete
            loPRM.Add("@IsVoid", SqlDbType.Bit).Value = abIsVoid
            ' CompanyCode is not an argument; it is read from the shared value when the builder
            ' runs, so the search uses whatever company is set at that time.
            loPRM.Add("@CompanyCode", SqlDbType.VarChar, 10).Value = CompanyCode
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPRM.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = asPrintNum
            loPRM.Add("@PrintName", SqlDbType.NVarChar, 100).Value = asPrintName
            loPRM.Add("@CustCode", SqlDbType.NVarChar, 100).Value = asCustCode
        End With
        Return loCMD
    End Function

    'FSCTypeListCombo
    Public Function FSCTypeListCombo() As SqlCommand
        ' No parameters; every call returns an identical command.
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FSCTypeListCombo"
        End With

        Return loSQLComm
    End Function

    'FinishedProductStandBySave
    Public Function FinishedProductStandBySave(ByVal aoDRV As System.Data.DataRowView, ByVal asSaveMode As String) As SqlCommand
        ' Maps one row with FPSB_ columns to the save call, with UserID, the save mode and the row
        ' version appended.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandBySave"
            loPrams = .Parameters  'loParams is used to declare Parameter
            loPrams.Add("@FPSB_Num", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_Num")
            ' @FPSB_Num is InputOutput, so a number the procedure assigns or keeps can be read
            ' from Parameters("@FPSB_Num").Value after execution.
            loPrams("@FPSB_Num").Direction = ParameterDirection.InputOutput
            loPrams.Add("@FPSB_PrintNum", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_PrintNum")
            loPrams.Add("@FPSB_PrintNameOfChina", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_PrintNameOfChina")
            loPrams.Add("@FPSB_PrintNameOfEnglish", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_PrintNameOfEnglish")
            ' Count and sum are bound as NVarChar, so numeric column values are sent as their text
            ' form.
            loPrams.Add("@FPSB_ExportCount", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_ExportCount")
            loPrams.Add("@FPSB_Sum", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_Sum")
            loPrams.Add("@FPSB_ConsumeCountry", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_ConsumeCountry")
            ' DBNull in either date column passes as NULL, but a date before 1753 makes execution
            ' fail.
            loPrams.Add("@FPSB_ConsignmentTime", SqlDbType.DateTime).Value = aoDRV("FPSB_ConsignmentTime")
            loPrams.Add("@FPSB_ToUsTime", SqlDbType.DateTime).Value = aoDRV("FPSB_ToUsTime")
            loPrams.Add("@FPSB_Remark", SqlDbType.NVarChar, 100).Value = aoDRV("FPSB_Remark")


            loPrams.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            loPrams.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
            ' FPSB_RowVersion must be a byte array or DBNull, as Timestamp is a binary type.
            loPrams.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("FPSB_RowVersion")
        End With

        Return loSQLComm
    End Function

    'FinishedProductStandByGetOne
    Public Function FinishedProductStandByGetOne(ByVal FPSB_Num As String) As SqlCommand
        ' Single NVarChar 100 key, the same value that FinishedProductStandBySave returns through
        ' @FPSB_Num.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByGetOne"
            loPrams = .Parameters
            loPrams.Add("@FPSB_Num", SqlDbType.NVarChar, 100).Value = FPSB_Num
        End With

        Return loSQLComm
    End Function

    'FinishedProductStandByList
    Public Function FinishedProductStandByList(ByVal FPSB_Num As String, ByVal StatusCode As String) As SqlCommand
        ' Filters by number and status code, both sent as text.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByList"
            loPrams = .Parameters
            loPrams.Add("@FPSB_Num", SqlDbType.NVarChar, 100).Value = FPSB_Num
            loPrams.Add("@StatusCode", SqlDbType.NVarChar, 100).Value = StatusCode
        End With

        Return loSQLComm
    End Function

    'FinishedProductStandByDetGetAll
    Public Function FinishedProductStandByDetGetAll(ByVal FPSBD_Num As String) As SqlCommand
        ' Detail rows for one standby number; detail lines are saved one at a time by
        ' FinishedProductStandByDetSave.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByDetGetAll"
            loPrams = .Parameters
            loPrams.Add("@FPSBD_Num", SqlDbType.NVarChar, 100).Value = FPSBD_Num
        End With
        Return loSQLComm
    End Function

    'FinishedProductStandByDetCreateTemp
    Public Function FinishedProductStandByDetCreateTemp() As SqlCommand
        ' No parameters; every call returns an identical command.
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByDetCreateTemp"
        End With
        Return loSQLComm
    End Function

    'FinishedProductStandByDetSave
    Public Function FinishedProductStandByDetSave(ByVal FPSBD_Num As String, ByVal FPSBD_LineNum As Integer, ByVal FPSBD_Name As String, ByVal FPSBD_UnitPrice As String, ByVal FPSBD_Unit As String, ByVal FPSBD_ProducingArea As String, ByVal FPSBD_IsChangeArea As Integer, ByVal FPSBD_ConnectWith As String) As SqlCommand
        ' Saves one detail line from separate arguments rather than a row; there is no save mode,
        ' user or row version.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "FinishedProductStandByDetSave"
            loPrams = .Parameters
            loPrams.Add("@FPSBD_Num", SqlDbType.NVarChar, 100).Value = FPSBD_Num
            loPrams.Add("@FPSBD_LineNum", SqlDbType.Int).Value = FPSBD_LineNum
            loPrams.Add("@FPSBD_Name", SqlDbType.NVarChar, 100).Value = FPSBD_Name
            ' The unit price is text, so any number formatting is decided by the caller before it
            ' gets here.
            loPrams.Add("@FPSBD_UnitPrice", SqlDbType.NVarChar, 100).Value = FPSBD_UnitPrice
            loPrams.Add("@FPSBD_Unit", SqlDbType.NVarChar, 100).Value = FPSBD_Unit
            loPrams.Add("@FPSBD_ProducingArea", SqlDbType.NVarChar, 100).Value = FPSBD_ProducingArea
            ' FPSBD_IsChangeArea is an Integer bound as Bit: 0 sends false, any other value true.
            loPrams.Add("@FPSBD_IsChangeArea", SqlDbType.Bit).Value = FPSBD_IsChangeArea
            loPrams.Add("@FPSBD_ConnectWith", SqlDbType.NVarChar, 100).Value = FPSBD_ConnectWith
        End With

        Return loSQLComm
    End Function

    'Question 306.1
    'pre_HandworkFeedBackGetOne
    Public Function pre_HandworkFeedBackGetOne(ByVal printno As String, ByVal SubPrintNum As String) As SqlCommand
        ' Looks up feedback by print number and sub print number; the print number goes out under
        ' the name @printno.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkFeedBackGetOne"
            loPrams = .Parameters
            loPrams.Add("@printno", SqlDbType.NVarChar, 100).Value = printno
            loPrams.Add("@SubPrintNum", SqlDbType.NVarChar, 100).Value = SubPrintNum
        End With
        Return loSQLComm
    End Function

    'pre_HandworkFeedBackSave
    Public Function pre_HandworkFeedBackSave(ByVal Printno As String, ByVal SubPrintNum As String, ByVal actCutTime As Decimal, _
                                             ByVal actSemifinishTime As Decimal, ByVal actFinishTime As Decimal, ByVal ProduceDate As DateTime) As SqlCommand
        ' Saves three actual time figures and a production date for one print and sub print pair;
        ' @ModifyBy takes UserID, while pre_HandworkSave uses EmplCode.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkFeedBackSave"
            loPrams = .Parameters
            loPrams.Add("@printno", SqlDbType.NVarChar, 100).Value = Printno
            loPrams.Add("@SubPrintNum", SqlDbType.NVarChar, 100).Value = SubPrintNum
            ' The time figures are Decimal with no precision or scale set, so SqlClient infers
            ' them from each value.
            loPrams.Add("@actCutTime", SqlDbType.Decimal).Value = actCutTime
            loPrams.Add("@actSemifinishTime", SqlDbType.Decimal).Value = actSemifinishTime
            loPrams.Add("@actFinishTime", SqlDbType.Decimal).Value = actFinishTime
            ' An unset DateTime (year 1) is below the 1753 minimum of SqlDbType.DateTime and makes
            ' execution fail.
            loPrams.Add("@ProduceDate", SqlDbType.DateTime).Value = ProduceDate


            loPrams.Add("@ModifyBy", SqlDbType.NVarChar, 100).Value = UserID

        End With
        Return loSQLComm
    End Function

    'Question 306.1.1
    'pre_HandworkGetOne
    Public Function pre_HandworkGetOne(ByVal PrintNum As String, ByVal SubPrintNum As String) As SqlCommand
        ' Print number and sub print number select one handwork estimate.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkGetOne"
            loPrams = .Parameters
            loPrams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            ' @SubPrintNum is NVarChar 10 here but 100 in the feedback commands, so a sub print
            ' number longer than 10 characters is cut only in this lookup.
            loPrams.Add("@SubPrintNum", SqlDbType.NVarChar, 10).Value = SubPrintNum
        End With
        Return loSQLComm
    End Function

    'Question 306.1.1
    'pre_HandworkSave
    Public Function pre_HandworkSave(ByVal aoDRV As System.Data.DataRowView) As SqlCommand
        ' Maps one handwork row to the save call; there is no save mode, row version or output
        ' parameter, so nothing needs reading back.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkSave"
            loPrams = .Parameters
            loPrams.Add("@printno", SqlDbType.NVarChar, 100).Value = aoDRV("printno")
            loPrams.Add("@printprim", SqlDbType.NVarChar, 100).Value = aoDRV("printprim")
            loPrams.Add("@SubPrintNum", SqlDbType.NVarChar, 100).Value = aoDRV("SubPrintNum")
            loPrams.Add("@UnitPrice", SqlDbType.Decimal).Value = aoDRV("UnitPrice")
            loPrams.Add("@UnitPriceRemark", SqlDbType.NVarChar, 100).Value = aoDRV("UnitPriceRemark")
            loPrams.Add("@WhiteSampleNo", SqlDbType.NVarChar, 100).Value = aoDRV("WhiteSampleNo")
            loPrams.Add("@HandBindtype", SqlDbType.NVarChar, 100).Value = aoDRV("HandBindtype")
            ' UseWhitePfc goes out as Bit, so the column value is converted when the command runs;
            ' a Boolean, a number or DBNull all convert.
            loPrams.Add("@UseWhitePfc", SqlDbType.Bit).Value = aoDRV("UseWhitePfc")
            loPrams.Add("@estCutTime", SqlDbType.Decimal).Value = aoDRV("estCutTime")
            loPrams.Add("@estSemifinishTime", SqlDbType.Decimal).Value = aoDRV("estSemifinishTime")
            loPrams.Add("@estFinishTime", SqlDbType.Decimal).Value = aoDRV("estFinishTime")
            ' The four estimate times are Decimal without precision or scale, which SqlClient
            ' infers per value.
            loPrams.Add("@estOtherTime", SqlDbType.Decimal).Value = aoDRV("estOtherTime")

            loPrams.Add("@manQty", SqlDbType.Int).Value = aoDRV("manQty")
            ' @ModifyBy takes EmplCode, not UserID as the feedback save does.
            loPrams.Add("@ModifyBy", SqlDbType.NVarChar, 100).Value = EmplCode

            loPrams.Add("@Remark", SqlDbType.NVarChar, 100).Value = aoDRV("Remark")

        End With
        Return loSQLComm
    End Function

    'Question 306.1.1
    'JOSubPrintNumGetAll4Handwork
    Public Function JOSubPrintNumGetAll4Handwork(ByVal asPrintNum As String, ByVal asSONum As String) As SqlCommand
        ' Lists sub print numbers for a print number and a sales order number; @PrintNum here is
        ' VarChar 15.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumGetAll4Handwork"
            loPRM = .Parameters
            loPRM.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPRM.Add("@SONum", SqlDbType.NVarChar, 100).Value = asSONum
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With

        Return loCMD
    End Function

    'Question 306.1.2
    'HandworkBindDetListCombo
    Public Function HandworkBindDetListCombo() As SqlCommand
        ' No parameters; every call returns an identical command.
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkBindDetListCombo"
        End With
        Return loCMD
    End Function

    'Question 306.1.4
    'WhiteSampleRecordGetOne4Handwork
    Public Function WhiteSampleRecordGetOne4Handwork(ByVal WSNum As String) As SqlCommand
        ' The language value is added before @WSNum; for stored procedures SqlClient passes
        ' parameters by name, so the order of Add calls does not matter.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordGetOne4Handwork"
            loPRM = .Parameters
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPRM.Add("@WSNum", SqlDbType.VarChar, 30).Value = WSNum
        End With
        Return loCMD
    End Function

    'Question 313.1
    'DebitCreditNoteBodyUnitListCombo
    Public Function DebitCreditNoteBodyUnitListCombo() As SqlCommand
        ' No parameters; every call returns an identical command.
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitCreditNoteBodyUnitListCombo"
        End With
        Return loCMD
    End Function

    'Question 313.2
    'CreditNoteList
    Public Function CreditNoteList(ByVal DCH_RefNo As String, ByVal DCH_Type As String, ByVal CreatedDataFrom As Date, ByVal CreatedDataTo As Date, ByVal StatusCode As String, ByVal CustCode As String, ByVal PrintNum As String, ByVal CreatedBy As String) As SqlCommand
        ' Eight arguments plus LangSeqNum and EmplCode; both creation dates are Date values, so
        ' each must be 1753 or later for execution to succeed.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CreditNoteList"
            loPRM = .Parameters
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
            loPRM.Add("@DCH_Type", SqlDbType.NVarChar, 100).Value = DCH_Type
            loPRM.Add("@CreatedDateFrom", SqlDbType.DateTime).Value = CreatedDataFrom
            loPRM.Add("@CreatedDataTo ", SqlDbType.DateTime).Value = CreatedDataTo
            loPRM.Add("@StatusCode", SqlDbType.NVarChar, 100).Value = StatusCode
            ' @LoginEmpl_Code is the shared EmplCode as it is when the builder runs, not an
            ' argument.
            loPRM.Add("@LoginEmpl_Code", SqlDbType.NVarChar, 100).Value = EmplCode
            loPRM.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPRM.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            loPRM.Add("@CreatedBy", SqlDbType.NVarChar, 100).Value = CreatedBy
        End With
        Return loCMD
    End Function

    'Question 313.2
    'DebitNoteList
    Public Function DebitNoteList(ByVal DCH_RefNo As String, ByVal DCH_Type As String, ByVal CreatedDataFrom As Date, ByVal CreatedDataTo As Date, ByVal StatusCode As String, ByVal CustCode As String, ByVal PrintNum As String, ByVal CreatedBy As String) As SqlCommand
        ' Same arguments and parameters as CreditNoteList; only the procedure name differs.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DebitNoteList"
            loPRM = .Parameters
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPRM.Add("@DCH_RefNo", SqlDbType.NVarChar, 100).Value = DCH_RefNo
            loPRM.Add("@DCH_Type", SqlDbType.NVarChar, 100).Value = DCH_Type
            loPRM.Add("@CreatedDateFrom", SqlDbType.DateTime).Value = CreatedDataFrom
            loPRM.Add("@CreatedDataTo ", SqlDbType.DateTime).Value = CreatedDataTo
            loPRM.Add("@StatusCode", SqlDbType.NVarChar, 100).Value = StatusCode
            loPRM.Add("@LoginEmpl_Code", SqlDbType.NVarChar, 100).Value = EmplCode
            loPRM.Add("@CustCode", SqlDbType.NVarChar, 100).Value = CustCode
            loPRM.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            loPRM.Add("@CreatedBy", SqlDbType.NVarChar, 100).Value = CreatedBy
        End With

        Return loCMD
    End Function

    'Question 350.1
    'pre_SetHandworkPreDayCount
    Public Function pre_SetHandworkPreDayCount(ByVal aoDRV As System.Data.DataRowView, ByVal StartDate As Date, ByVal EndDate As Date, ByVal PID As Integer) As SqlCommand
        ' Reads four estimate columns from a handwork row and sends them under shorter names,
        ' together with a date range and PID.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_SetHandworkPreDayCount"
            loPrams = .Parameters
            loPrams.Add("@printno", SqlDbType.NVarChar, 100).Value = aoDRV("printno")
            loPrams.Add("@printprim", SqlDbType.NVarChar, 100).Value = aoDRV("printprim")
            ' DataRowView column lookup falls back to a case-insensitive match, so "estCuttime"
            ' finds a column named estCutTime unless two columns differ only by case.
            loPrams.Add("@Cuttime", SqlDbType.Decimal).Value = aoDRV("estCuttime")
            loPrams.Add("@SemifinishTime", SqlDbType.Decimal).Value = aoDRV("estSemifinishTime")
            loPrams.Add("@FinishTime", SqlDbType.Decimal).Value = aoDRV("estFinishTime")
            loPrams.Add("@OtherTime", SqlDbType.Decimal).Value = aoDRV("estOtherTime")
            ' Both range dates must be 1753 or later, the minimum of SqlDbType.DateTime.
            loPrams.Add("@StartDate", SqlDbType.DateTime).Value = StartDate
            loPrams.Add("@EndDate", SqlDbType.DateTime).Value = EndDate
            loPrams.Add("@PID", SqlDbType.Int).Value = PID
        End With
        Return loSQLComm
    End Function

    'Question 350.2
    'pre_HandworkList
    Public Function pre_HandworkList(ByVal StartTime As String, ByVal EndTime As String, ByVal StatusCode As String, ByVal PrintNum As String, ByVal SalesmanCode As String) As SqlCommand
        ' Filters handwork by a date range, status, print number and salesman, with the language
        ' value added.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkList"
            loPrams = .Parameters
            ' StartTime and EndTime are strings bound to DateTime parameters; SqlClient converts
            ' them when the command runs, so text that does not parse as a date, an empty string
            ' included, fails then.
            loPrams.Add("@StartTime", SqlDbType.DateTime).Value = StartTime
            loPrams.Add("@EndTime", SqlDbType.DateTime).Value = EndTime
            loPrams.Add("@StatusCode", SqlDbType.NVarChar, 100).Value = StatusCode
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPrams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            loPrams.Add("@SalesmanCode", SqlDbType.NVarChar, 100).Value = SalesmanCode
        End With
        Return loSQLComm
    End Function

    'Question 350.3
    'JOSubPrintNumList4NoInputHandwork
    Public Function JOSubPrintNumList4NoInputHandwork(ByVal StartTime As String, ByVal EndTime As String, ByVal PrintNum As String, ByVal SalesmanCode As String) As SqlCommand
        ' Same string-to-DateTime conversion at execution as pre_HandworkList, with the status
        ' filter left out.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumList4NoInputHandwork"
            loPrams = .Parameters
            loPrams.Add("@StartTime", SqlDbType.DateTime).Value = StartTime
            loPrams.Add("@EndTime", SqlDbType.DateTime).Value = EndTime
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPrams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            loPrams.Add("@SalesmanCode", SqlDbType.NVarChar, 100).Value = SalesmanCode
        End With
        Return loSQLComm
    End Function

    'Question 350.3
    'pre_HandworkAndFeedBackList 
    Public Function pre_HandworkAndFeedBackList(ByVal StartTime As String, ByVal EndTime As String, ByVal PrintNum As String, ByVal ProduceDate As String, ByVal SalesmanCode As String) As SqlCommand
        ' Combines handwork and feedback; the range goes out as delivery dates and ProduceDate is
        ' a separate date filter.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkAndFeedBackList"
            loPrams = .Parameters
            loPrams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            ' StartTime and EndTime become @StartDeliDate and @EndDeliDate, and like ProduceDate
            ' below they are strings converted to dates only when the command runs.
            loPrams.Add("@StartDeliDate", SqlDbType.DateTime).Value = StartTime
            loPrams.Add("@EndDeliDate", SqlDbType.DateTime).Value = EndTime
            loPrams.Add("@ProduceDate", SqlDbType.DateTime).Value = ProduceDate
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPrams.Add("@SalesmanCode", SqlDbType.NVarChar, 100).Value = SalesmanCode
        End With
        Return loSQLComm
    End Function
    '生产现金预测 
    'pre_HandworkDetList
    Public Function pre_HandworkDetList(ByVal StartTime As Date, ByVal EndTime As Date) As SqlCommand
        ' Unlike the list builders above, the range arrives as Date values, so no string parsing
        ' happens at execution; only the 1753 lower limit applies.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkDetList"
            loPrams = .Parameters
            loPrams.Add("@StartTime", SqlDbType.DateTime).Value = StartTime
            loPrams.Add("@EndTime", SqlDbType.DateTime).Value = EndTime
        End With
        Return loSQLComm
    End Function

    'PrintNumGetBySODet
    Public Function PrintNumGetBySODet(ByVal SONum As String, ByVal SODetLineNum As Integer) As SqlCommand
        ' Sales order number plus detail line number pick the print number to return.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "PrintNumGetBySODet"
            loPRM = .Parameters
            loPRM.Add("@SONum", SqlDbType.NVarChar, 100).Value = SONum
            loPRM.Add("@SODetLineNum", SqlDbType.Int).Value = SODetLineNum
        End With
        Return loCMD
    End Function

    '即时发送InnerMessage
    'SendMessageToGetAll
    Public Function SendMessageToGetAll(ByVal Code As String) As SqlCommand
        ' Single NVarChar 100 code; the recipients come back through the executed command, as no
        ' output parameter is declared.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SendMessageToGetAll"
            loPRM = .Parameters
            loPRM.Add("@Code", SqlDbType.NVarChar, 100).Value = Code
        End With
        Return loCMD
    End Function

    'JOMasterAmendReasonGetOne
    Public Function JOMasterAmendReasonGetOne(ByVal PrintNum As String) As SqlCommand
        ' Print number plus language value; same binding as SODetBookListByJOMaster.
        Dim loPram As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOMasterAmendReasonGetOne"
            loPram = .Parameters
            loPram.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
            loPram.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loSQLComm
    End Function

    'Question 359.1
    'pre_Handwork4SOSave
    Public Function pre_Handwork4SOSave(ByVal aoDRV As System.Data.DataRowView) As SqlCommand
        ' Carries the same handwork fields as pre_HandworkSave, but keyed by sales order number,
        ' detail line and book line instead of print number and sub print number.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_Handwork4SOSave"
            loPrams = .Parameters
            loPrams.Add("@SONum", SqlDbType.NVarChar, 100).Value = aoDRV("SONum")
            ' The two line numbers are Int here, while pre_Handwork4SOGetOne and
            ' HandworkPOrderGetPrintNum bind the same keys as NVarChar.
            loPrams.Add("@SODetLine", SqlDbType.Int).Value = aoDRV("SODetLine")
            loPrams.Add("@SODetBookLine", SqlDbType.Int).Value = aoDRV("SODetBookLine")
            loPrams.Add("@UnitPrice", SqlDbType.Decimal).Value = aoDRV("UnitPrice")
            loPrams.Add("@UnitPriceRemark", SqlDbType.NVarChar, 100).Value = aoDRV("UnitPriceRemark")
            loPrams.Add("@WhiteSampleNo", SqlDbType.NVarChar, 100).Value = aoDRV("WhiteSampleNo")
            loPrams.Add("@HandBindtype", SqlDbType.NVarChar, 100).Value = aoDRV("HandBindtype")
            loPrams.Add("@UseWhitePfc", SqlDbType.Bit).Value = aoDRV("UseWhitePfc")
            loPrams.Add("@estCutTime", SqlDbType.Decimal).Value = aoDRV("estCutTime")
            loPrams.Add("@estSemifinishTime", SqlDbType.Decimal).Value = aoDRV("estSemifinishTime")
            loPrams.Add("@estFinishTime", SqlDbType.Decimal).Value = aoDRV("estFinishTime")
            loPrams.Add("@estOtherTime", SqlDbType.Decimal).Value = aoDRV("estOtherTime")
            loPrams.Add("@manQty", SqlDbType.Int).Value = aoDRV("manQty")
            loPrams.Add("@ModifyBy", SqlDbType.NVarChar, 100).Value = EmplCode
            loPrams.Add("@Remark", SqlDbType.NVarChar, 100).Value = aoDRV("Remark")
        End With

        Return loSQLComm
    End Function

    'Question 359.1.1
    'pre_Handwork4SOGetOne
    Public Function pre_Handwork4SOGetOne(ByVal SONum As String, ByVal SODetLine As Integer, ByVal SODetBookLine As Integer) As SqlCommand
        ' Reads back one row saved by pre_Handwork4SOSave using the same three keys.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_Handwork4SOGetOne"
            loPrams = .Parameters
            loPrams.Add("@SONum", SqlDbType.NVarChar, 100).Value = SONum
            ' The Integer line numbers are bound as NVarChar, so they travel as text; 12 is sent
            ' as "12".
            loPrams.Add("@SODetLine", SqlDbType.NVarChar, 100).Value = SODetLine
            loPrams.Add("@SODetBookLine", SqlDbType.NVarChar, 100).Value = SODetBookLine
        End With
        Return loSQLComm
    End Function

    'Question 359.1.5
    'GetYearList
    Public Function GetYearList() As SqlCommand
        ' No parameters; every call returns an identical command.
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetYearList"
        End With
        Return loSQLComm
    End Function

    'GetMonthList
    Public Function GetMonthList() As SqlCommand
        ' No parameters; every call returns an identical command.
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GetMonthList"
        End With
        Return loSQLComm
    End Function

    'GDSalesSummaryList
    Public Function GDSalesSummaryList(ByVal Year As Integer, ByVal Month As Integer) As SqlCommand
        ' Year and month are sent as Int, so 2 picks the second month with no text formatting
        ' involved.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GDSalesSummaryList"
            loPrams = .Parameters
            loPrams.Add("@Year", SqlDbType.Int).Value = Year
            loPrams.Add("@Month", SqlDbType.Int).Value = Month
        End With
        Return loSQLComm
    End Function

    'GDSalesSummarySave
    Public Function GDSalesSummarySave(ByVal GDS_Year As Integer, ByVal GDS_Month As Integer, ByVal GDS_Office As String, ByVal GDS_MonTg As Decimal, ByVal GDS_MonCompleted As Decimal, ByVal GDS_MonPriceLevel As Decimal, ByVal GDS_YrTg As Decimal, ByVal GDS_AccYrCompleted As Decimal, ByVal GDS_YrPriceLevel As Decimal, ByVal GDS_NextMonTg As Decimal, ByVal GDS_MonCompleted_PY As Decimal, ByVal GDS_AccYrCompleted_PY As Decimal) As SqlCommand
        ' Besides year, month and office, nine Decimal figures are passed as separate arguments
        ' rather than from a row.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "GDSalesSummarySave"
            loPrams = .Parameters
            loPrams.Add("@GDS_Year", SqlDbType.Int).Value = GDS_Year
            loPrams.Add("@GDS_Month", SqlDbType.Int).Value = GDS_Month
            loPrams.Add("@GDS_Office", SqlDbType.NVarChar, 50).Value = GDS_Office
            ' None of the Decimal parameters set precision or scale, so each is inferred from its
            ' value when the command runs.
            loPrams.Add("@GDS_MonTg", SqlDbType.Decimal).Value = GDS_MonTg
            loPrams.Add("@GDS_MonCompleted", SqlDbType.Decimal).Value = GDS_MonCompleted
            loPrams.Add("@GDS_MonPriceLevel", SqlDbType.Decimal).Value = GDS_MonPriceLevel
            loPrams.Add("@GDS_YrTg", SqlDbType.Decimal).Value = GDS_YrTg
            loPrams.Add("@GDS_AccYrCompleted", SqlDbType.Decimal).Value = GDS_AccYrCompleted
            loPrams.Add("@GDS_YrPriceLevel", SqlDbType.Decimal).Value = GDS_YrPriceLevel
            loPrams.Add("@GDS_NextMonTg", SqlDbType.Decimal).Value = GDS_NextMonTg
            loPrams.Add("@GDS_MonCompleted_PY", SqlDbType.Decimal).Value = GDS_MonCompleted_PY
            loPrams.Add("@GDS_AccYrCompleted_PY", SqlDbType.Decimal).Value = GDS_AccYrCompleted_PY

        End With
        Return loSQLComm
    End Function

    'Question 425.4
    'SalesTargetDeptMonGetOne
    Public Function SalesTargetDeptMonGetOne(ByVal TDM_Dept As String, ByVal TDM_Year As Integer, ByVal TDM_Month As Integer) As SqlCommand
        ' Department, year and month select one target row, the same three keys that
        ' SalesTargetDeptMonSave sends.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesTargetDeptMonGetOne"
            loPrams = .Parameters
            loPrams.Add("@TDM_Dept", SqlDbType.NVarChar, 100).Value = TDM_Dept
            loPrams.Add("@TDM_Year", SqlDbType.Int).Value = TDM_Year
            loPrams.Add("@TDM_Month", SqlDbType.Int).Value = TDM_Month
        End With
        Return loSQLComm
    End Function

    'SalesTargetDeptMonList
    Public Function SalesTargetDeptMonList() As SqlCommand
        ' No parameters; every call returns an identical command.
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesTargetDeptMonList"
        End With
        Return loSQLComm
    End Function

    'SalesTargetDeptMonSave
    Public Function SalesTargetDeptMonSave(ByVal aoDRV As System.Data.DataRowView, ByVal SaveMode As String) As SqlCommand
        ' Maps one target row to the save call with UserID and the save mode; there is no row
        ' version.
        Dim loSQLComm As New SqlCommand
        Dim loPrams As SqlParameterCollection

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SalesTargetDeptMonSave"
            loPrams = .Parameters
            loPrams.Add("@TDM_Dept", SqlDbType.NVarChar, 100).Value = aoDRV("TDM_Dept")
            ' Department, year and month are all InputOutput, so the key values the procedure ends
            ' with can be read back after execution.
            loPrams("@TDM_Dept").Direction = ParameterDirection.InputOutput
            loPrams.Add("@TDM_Year", SqlDbType.Int).Value = aoDRV("TDM_Year")
            loPrams("@TDM_Year").Direction = ParameterDirection.InputOutput
            loPrams.Add("@TDM_Month", SqlDbType.Int).Value = aoDRV("TDM_Month")
            loPrams("@TDM_Month").Direction = ParameterDirection.InputOutput
            ' TDM_Amount goes out as Float, a double-precision value, unlike the Decimal amounts
            ' used elsewhere here.
            loPrams.Add("@TDM_Amount", SqlDbType.Float).Value = aoDRV("TDM_Amount")
            loPrams.Add("@ActionBy", SqlDbType.Int).Value = UserID
            loPrams.Add("@SaveMode", SqlDbType.NVarChar, 100).Value = SaveMode
        End With
        Return loSQLComm
    End Function

    'Question 523
    'SettlementToTXT4flexAccount
    Public Function SettlementToTXT4flexAccount(ByVal STMOrderNum As String) As SqlCommand
        ' Single NVarChar 100 settlement order number; the output comes back through the executed
        ' command.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "SettlementToTXT4flexAccount"
            loPrams = .Parameters
            loPrams.Add("@STMOrderNum", SqlDbType.NVarChar, 100).Value = STMOrderNum
        End With
        Return loSQLComm
    End Function

    'HandworkPOrderGetPrintNum
    Public Function HandworkPOrderGetPrintNum(ByVal SONum As String, ByVal SODetLine As String, ByVal SODetBookLine As String) As SqlCommand
        ' Takes the sales order line keys as strings that match the NVarChar parameters, so no
        ' conversion happens when binding.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand

        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HandworkPOrderGetPrintNum"
            loPrams = .Parameters
            loPrams.Add("@SONum", SqlDbType.NVarChar, 100).Value = SONum
            loPrams.Add("@SODetLine", SqlDbType.NVarChar, 100).Value = SODetLine
            loPrams.Add("@SODetBookLine", SqlDbType.NVarChar, 100).Value = SODetBookLine
        End With

        Return loSQLComm
    End Function

    'Question 527
    'JOSubPrintNumList
    Public Function JOSubPrintNumList(ByVal PrintNum As String) As SqlCommand
        ' Lists sub print numbers for one print number; JOSubPrintNumGetAll4Handwork also filters
        ' by sales order.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "JOSubPrintNumList"
            loPrams = .Parameters
            loPrams.Add("@PrintNum", SqlDbType.NVarChar, 100).Value = PrintNum
        End With
        Return loSQLComm
    End Function

    'pre_HandworkCopy
    Public Function pre_HandworkCopy(ByVal PrintNumFrom As String, ByVal PrintNumTo As String, ByVal SubPrintNumFrom As String, ByVal SubPrintNumTo As String) As SqlCommand
        ' Takes a source and a target pair of print and sub print numbers, plus EmplCode as
        ' @ActionBy.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkCopy"
            loPrams = .Parameters
            loPrams.Add("@PrintNumFrom", SqlDbType.NVarChar, 100).Value = PrintNumFrom
            loPrams.Add("@PrintNumTo", SqlDbType.NVarChar, 100).Value = PrintNumTo
            ' Sub print numbers are limited to 20 characters here, and so is EmplCode on @ActionBy
            ' below.
            loPrams.Add("@SubPrintNumFrom", SqlDbType.NVarChar, 20).Value = SubPrintNumFrom
            loPrams.Add("@SubPrintNumTo", SqlDbType.NVarChar, 20).Value = SubPrintNumTo
            loPrams.Add("@ActionBy", SqlDbType.NVarChar, 20).Value = EmplCode
        End With
        Return loSQLComm
    End Function

    '机台设置 5176
    'MachineList
    Public Function MachineList(ByVal MachineCode As String, ByVal MachineType As String, ByVal WorkcentreCode As String) As SqlCommand
        ' Three filters plus the language value; @MachineCode allows 100 characters while type and
        ' work centre allow 20.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineList"
            loPrams = .Parameters
            loPrams.Add("@MachineCode", SqlDbType.NVarChar, 100).Value = MachineCode
            loPrams.Add("@MachineType", SqlDbType.NVarChar, 20).Value = MachineType
            loPrams.Add("@WorkcentreCode", SqlDbType.NVarChar, 20).Value = WorkcentreCode
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loSQLComm
    End Function

    '3014生产分组档案-新增/编辑按钮
    'MachineRepartitionRateGetOne
    Public Function MachineRepartitionRateGetOne(ByVal MachineID As String) As SqlCommand
        ' Language value plus machine ID; the rates read here are the ones
        ' MachineRepartitionRateSave writes.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineRepartitionRateGetOne"
            loPrams = .Parameters
            loPrams.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPrams.Add("@MachineID", SqlDbType.NVarChar, 100).Value = MachineID
        End With
        Return loSQLComm
    End Function

    'Machine设置费用制时，Wages(职工薪酬,管理人员薪酬)分配
    'MachineRepartitionRateSave
    Public Function MachineRepartitionRateSave(ByVal aoDRV As DataRowView) As SqlCommand
        ' Sends five rate figures from MACH_ columns with UserID and the row version; there is no
        ' save mode or output parameter.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "MachineRepartitionRateSave"
            loPrams = .Parameters
            loPrams.Add("@MachineID", SqlDbType.NVarChar, 100).Value = aoDRV("MACH_MachineID")
            loPrams.Add("@WagesRate", SqlDbType.Decimal).Value = aoDRV("MACH_WagesRate")
            loPrams.Add("@OverheadRate", SqlDbType.Decimal).Value = aoDRV("MACH_OverheadRate")
            loPrams.Add("@InkRate", SqlDbType.Decimal).Value = aoDRV("MACH_InkRate")
            loPrams.Add("@Depreciation", SqlDbType.Decimal).Value = aoDRV("MACH_Depreciation")
            loPrams.Add("@IndirectMaterialRate", SqlDbType.Decimal).Value = aoDRV("MACH_IndirectMaterialRate")
            loPrams.Add("@ActionBy", SqlDbType.NVarChar, 100).Value = UserID
            ' MACH_RowVersion must be a byte array or DBNull, as Timestamp is a binary type.
            loPrams.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("MACH_RowVersion")
        End With
        Return loSQLComm
    End Function
    'pre_HandworkGet4Report1
    Public Function pre_HandworkGet4Report1(ByVal sYear As String, ByVal sMonth As String) As SqlCommand

        ' Year and month are strings sent as NVarChar 10, unlike GDSalesSummaryList, which sends
        ' them as Int.
        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkGet4Report1"
            loPrams = .Parameters
            loPrams.Add("@Year", SqlDbType.NVarChar, 10).Value = sYear
            loPrams.Add("@Month", SqlDbType.NVarChar, 10).Value = sMonth
        End With

        Return loSQLComm
    End Function

    ''' <summary>
    ''' Same year and month strings as pre_HandworkGet4Report1; only the procedure name differs.
    ''' </summary>
    Public Function pre_HandworkGet4Report2(ByVal sYear As String, ByVal sMonth As String) As SqlCommand

        Dim loPrams As SqlParameterCollection
        Dim loSQLComm As New SqlCommand
        With loSQLComm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "pre_HandworkGet4Report2"
            loPrams = .Parameters
            loPrams.Add("@Year", SqlDbType.NVarChar, 10).Value = sYear
            loPrams.Add("@Month", SqlDbType.NVarChar, 10).Value = sMonth
        End With

        Return loSQLComm
    End Function

    'WhiteSampleRecordDetGetAll
    Public Function WhiteSampleRecordDetGetAll(ByVal asNum As String) As SqlCommand
        ' All detail lines of one white sample record, with the language value added.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordDetGetAll"
            loPRM = .Parameters
            loPRM.Add("@Num", SqlDbType.NVarChar, 100).Value = asNum
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordDetGetOne
    Public Function WhiteSampleRecordDetGetOne(ByVal asNum As String, ByVal aiLineNum As Integer) As SqlCommand
        ' Record number plus line number pick one detail line, the same key used by
        ' WhiteSampleRecordDetDel.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordDetGetOne"
            loPRM = .Parameters
            loPRM.Add("@Num", SqlDbType.NVarChar, 100).Value = asNum
            loPRM.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordDetGetAll4Report
    Public Function WhiteSampleRecordDetGetAll4Report(ByVal asNum As String) As SqlCommand
        ' Same parameters as WhiteSampleRecordDetGetAll; only the procedure name differs.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordDetGetAll4Report"
            loPRM = .Parameters
            loPRM.Add("@Num", SqlDbType.NVarChar, 100).Value = asNum
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordGetOne4Report
    Public Function WhiteSampleRecordGetOne4Report(ByVal asWSNum As String) As SqlCommand
        ' @WSNum is VarChar 30 here, while the detail commands bind the record number as NVarChar
        ' 100.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordGetOne4Report"
            loPRM = .Parameters
            loPRM.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordDetDel
    Public Function WhiteSampleRecordDetDel(ByVal asNum As String, ByVal aiLineNum As Integer) As SqlCommand
        ' Deletes one detail line by record number and line number; no user is sent.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordDetDel"
            loPRM = .Parameters
            loPRM.Add("@Num", SqlDbType.NVarChar, 100).Value = asNum
            loPRM.Add("@LineNum", SqlDbType.Int).Value = aiLineNum
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordDetSave  
    Public Function WhiteSampleRecordDetSave(ByVal aoDRV As DataRowView, ByVal asSaveMode As String) As SqlCommand
        ' Maps one row with WSRD_ columns to the save call, with the row version, UserID and save
        ' mode appended.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordDetSave"
            loPRM = .Parameters
            loPRM.Add("@Num", SqlDbType.NVarChar, 100).Value = aoDRV("WSRD_Num")
            loPRM.Add("@LineNum", SqlDbType.Int).Value = aoDRV("WSRD_LineNum")
            ' After execution, Parameters("@LineNum").Value holds the line number the procedure
            ' leaves, for writing back into WSRD_LineNum.
            loPRM("@LineNum").Direction = ParameterDirection.InputOutput
            loPRM.Add("@MatTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_MatTypeCode")
            loPRM.Add("@BookPartCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_BookPartCode")
            loPRM.Add("@IsFixItem", SqlDbType.Bit).Value = aoDRV("WSRD_IsFixItem")
            loPRM.Add("@ItemNum", SqlDbType.VarChar, 20).Value = aoDRV("WSRD_ItemNum")
            ' The size of 9 on Decimal parameters is not a precision or scale; SqlClient still
            ' infers those from each value.
            loPRM.Add("@ItemQty", SqlDbType.Decimal, 9).Value = aoDRV("WSRD_ItemQty")
            loPRM.Add("@ItemUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_ItemUOMCode")
            loPRM.Add("@PapTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_PapTypeCode")
            loPRM.Add("@DimHeight", SqlDbType.Decimal, 9).Value = aoDRV("WSRD_DimHeight")
            loPRM.Add("@DimWidth", SqlDbType.Decimal, 9).Value = aoDRV("WSRD_DimWidth")
            loPRM.Add("@DimUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_DimUOMCode")
            loPRM.Add("@Weight", SqlDbType.Decimal, 9).Value = aoDRV("WSRD_Weight")
            loPRM.Add("@WeightUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_WeightUOMCode")
            loPRM.Add("@Thickness", SqlDbType.Decimal, 9).Value = aoDRV("WSRD_Thickness")
            loPRM.Add("@ThicknessUOMCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_ThicknessUOMCode")
            loPRM.Add("@PapBrand", SqlDbType.NVarChar, 50).Value = aoDRV("WSRD_PapBrand")
            loPRM.Add("@PapOriginCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_PapOriginCode")
            loPRM.Add("@PapGrainCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_PapGrainCode")
            loPRM.Add("@ItemTypeCode", SqlDbType.VarChar, 10).Value = aoDRV("WSRD_ItemTypeCode")
            loPRM.Add("@ItemName", SqlDbType.NVarChar, 50).Value = aoDRV("WSRD_ItemName")
            loPRM.Add("@ModelNum", SqlDbType.NVarChar, 50).Value = aoDRV("WSRD_ModelNum")
            loPRM.Add("@ItemBrand", SqlDbType.NVarChar, 50).Value = aoDRV("WSRD_ItemBrand")
            ' The reference unit price is text, so a numeric column value is sent in its string
            ' form.
            loPRM.Add("@RefUnitPrice", SqlDbType.NVarChar, 50).Value = aoDRV("WSRD_RefUnitPrice")
            loPRM.Add("@Remark", SqlDbType.NVarChar, 500).Value = aoDRV("WSRD_Remark")
            loPRM.Add("@PartText", SqlDbType.NVarChar, 50).Value = aoDRV("WSRD_PartText")
            loPRM.Add("@BookPartSeqNum", SqlDbType.Int).Value = aoDRV("WSRD_BookPartSeqNum")
            ' WSRD_RowVersion must be a byte array or DBNull, as Timestamp is a binary type.
            loPRM.Add("@RowVersion", SqlDbType.Timestamp).Value = aoDRV("WSRD_RowVersion")
            loPRM.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
            loPRM.Add("@SaveMode", SqlDbType.Char, 10).Value = asSaveMode
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordSearch
    Public Function WhiteSampleRecordSearch(ByVal asWSNum As String, ByVal asPrintNum As String, ByVal asCustName As String) As SqlCommand
        ' Searches by record number, print number and customer name; the Add order differs from
        ' the argument order, which is harmless because parameters are matched by name.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordSearch"
            loPRM = .Parameters
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            loPRM.Add("@PrintNum", SqlDbType.VarChar, 15).Value = asPrintNum
            loPRM.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPRM.Add("@CustName", SqlDbType.NVarChar, 50).Value = asCustName
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordSearchOne
    Public Function WhiteSampleRecordSearchOne() As SqlCommand
        ' Takes no argument; only the language value is bound before the command is returned.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand
        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordSearchOne"
            loPRM = .Parameters
            loPRM.Add("@LangSeqNum", SqlDbType.TinyInt).Value = LangSeqNum
            ' @WSNum is added without a Value; SqlClient does not send a parameter whose Value is
            ' Nothing, so the procedure's default applies unless Parameters("@WSNum").Value is set
            ' before execution.
            loPRM.Add("@WSNum", SqlDbType.VarChar, 30)
        End With
        Return loCMD
    End Function

    'WhiteSampleRecordApprove
    Public Function WhiteSampleRecordApprove(ByVal asWSNum As String) As SqlCommand
        ' Record number plus UserID as @ActionBy, both VarChar, so a user ID longer than 10
        ' characters is cut.
        Dim loPRM As SqlParameterCollection
        Dim loCMD As New SqlCommand

        With loCMD
            .CommandType = CommandType.StoredProcedure
            .CommandText = "WhiteSampleRecordApprove"
            loPRM = .Parameters
            loPRM.Add("@WSNum", SqlDbType.VarChar, 30).Value = asWSNum
            loPRM.Add("@ActionBy", SqlDbType.VarChar, 10).Value = UserID
        End With
        Return loCMD
    End Function

End Module
End Namespace
