' Wraps one shared SQL Server connection for a Windows Forms app. It reads the connection settings
' from an ini file and hooks global error handlers. It also runs commands, each inside its own
' local transaction, on that connection. GetConnection must run first, because it creates the
' connection that every runner attaches to its command before opening it. Each runner opens the
' connection, fills a DataSet, and reads the first row for SP_RETURN, SP_ERROR, SP_SUB1 and
' SP_SUB2 columns to decide whether to commit or roll back, then closes the connection in Finally.
' Errors are shown to the user through ErrorHandler.ShowErrorBox or App.ShowMsgBox, not rethrown,
' so callers learn of failure only through a False or Nothing return.
Option Strict Off
Option Explicit On 

Imports System.data
Imports System.data.OleDb
Imports System.data.Sql
Imports System.data.SqlClient
Imports System.Runtime.InteropServices

Namespace Library
Public Module App4States
    ''' <summary>
    ''' Every runner shares this one connection: it opens it on entry and closes it in Finally, so
    ''' between calls it is normally closed.
    ''' </summary>
    Private msConnString As String
    Private mSQLCnn As SqlConnection
    Private mMainReference As Object
    Public currentdomain As AppDomain
    ''' <summary>
    ''' Set only inside fsuGetConnString, so both stay Nothing until GetConnection has run.
    ''' </summary>
    Private msDatabaseName As String
    Private msInstanceName As String

    Public Property MainReference() As Object
        Get
            MainReference = mMainReference
        End Get
        Set(ByVal Value As Object)
            mMainReference = Value
        End Set
    End Property

    Public ReadOnly Property DatabaseName() As String
        Get
            Return msDatabaseName
        End Get
    End Property
    Public ReadOnly Property InstanceName() As String
        Get
            Return msInstanceName
        End Get
    End Property

    ''' <summary>
    ''' Call this once at startup. Each call adds another pair of handlers, so repeated calls would
    ''' show each error more than once.
    ''' </summary>
    Public Sub Initialize()
        currentdomain = Appdomain.CurrentDomain()
        AddHandler currentdomain.UnhandledException, AddressOf MyExceptionHandler
        ' ThreadException covers exceptions raised on the Windows Forms UI thread.
        ' UnhandledException covers the rest, and both go to the same error box.
        AddHandler Application.ThreadException, AddressOf MyThreadHandler
    End Sub
    Public RuntimeFlag As Boolean = False

    ''' <summary>
    ''' Opens the connection only to prove the settings work. Finally closes it again whether or not
    ''' Open succeeded. The result is True only when Open returned normally. mSQLCnn stays created
    ''' but closed, ready for fsuOpenConnection to reopen.
    ''' </summary>
    Public Function GetConnection() As Boolean
        Try
            ' The ini file is looked up in the application's startup folder.
            msConnString = fsuGetConnString(Application.StartupPath + "\ERPSP.ini")

            mSQLCnn = New SqlClient.SqlConnection(msConnString)
            mSQLCnn.Open()
            Return True
        Catch ex As SqlException
            ErrorHandler.ShowErrorBox(ex, False)
            Return False
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            Return False
        Finally
            fsuCloseConnection()
        End Try
    End Function

    Public Sub MyExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim ex As Exception
        ' CType assumes the thrown object is an Exception; for other objects this conversion
        ' itself fails.
        ex = CType(e.ExceptionObject, Exception)
        ErrorHandler.ShowErrorBox(ex, False)
    End Sub

    Public Sub MyThreadHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        ErrorHandler.ShowErrorBox(e.Exception, False)
    End Sub

    ''' <summary>
    ''' Reads four keys from the [Database] section, passing String.Empty as the fallback for each.
    ''' It builds a SQL-authentication connection string from them. As a side effect it sets the
    ''' values exposed by DatabaseName and InstanceName.
    ''' </summary>
    Private Function fsuGetConnString(ByVal asfileName As String) As String
        Dim lpIniFile As New IniFile(asfileName)
        Dim lsConnString, lsDBNameFromIni, lsServerFromIni As String
        Dim strUserID, strPassword As String

        lsServerFromIni = lpIniFile.GetString("Database", "StatesServer", String.Empty)

        lsDBNameFromIni = lpIniFile.GetString("Database", "StatesDBName", String.Empty)
        msDatabaseName = lsDBNameFromIni
        msInstanceName = lsServerFromIni
        strUserID = lpIniFile.GetString("Database", "StatesUID", String.Empty)
        strPassword = lpIniFile.GetString("Database", "StatesPWD", String.Empty)

        ' For server S, database D, user U and password P, the result is "Data Source=S; Initial
        ' Catalog=D; User ID=U; Password=P". A missing key leaves its part empty.
        lsConnString = "Data Source=" & lsServerFromIni & "; Initial Catalog=" & lsDBNameFromIni
        lsConnString = lsConnString & "; User ID=" & strUserID
        lsConnString = lsConnString & "; Password=" & strPassword

        Return lsConnString

    End Function


    ''' <summary>
    ''' Fills a CustDataSet from the command inside a transaction that is committed even for a pure
    ''' read. It returns Nothing after any exception, so callers must test for Nothing. It does not
    ''' inspect SP_ERROR columns.
    ''' </summary>
    Public Function GetDataSet(ByVal aSqlCmd As SqlClient.SqlCommand) As CustDataSet
        Dim lSqlDataAdp As SqlClient.SqlDataAdapter

        Dim lSqlTran As SqlTransaction

        Dim lDS As CustDataSet
        Try
            Cursor.Current = Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout()
            ' The connection is assigned before fsuOpenConnection runs, so mSQLCnn must already
            ' exist, which GetConnection ensures.
            aSqlCmd.Connection = mSQLCnn
            fsuOpenConnection()
            lSqlTran = mSQLCnn.BeginTransaction
            ' A command run on a connection with a pending local transaction must carry that
            ' transaction, or ADO.NET refuses to execute it.
            aSqlCmd.Transaction = lSqlTran

            lSqlDataAdp = New SqlClient.SqlDataAdapter(aSqlCmd)
            lDS = New CustDataset
            lDS.SqlCommand = aSqlCmd
            lSqlDataAdp.Fill(lDS)
            lSqlTran.Commit()

        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            ' lSqlTran is still Nothing when the failure came before BeginTransaction, such as a
            ' bad timeout value or a failed open.
            If Not lSqlTran Is Nothing Then
                lSqlTran.Rollback()
            End If
            lDS = Nothing
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            If Not lSqlTran Is Nothing Then
                lSqlTran.Rollback()
            End If
            lDS = Nothing
        Finally
            fsuCloseConnection()
            Cursor.Current = Cursors.Default
        End Try
        Return lDS

    End Function

    ' private role for run sql
    Public Function GetDataSetWithReturnError(ByVal aSqlCmd As SqlClient.SqlCommand, ByRef asResult As Boolean) As CustDataSet
        ' Like GetDataSet, but it checks the first table for the error protocol and reports it
        ' through asResult. asResult is False when an error row was found, and the transaction is
        ' then rolled back. The filled DataSet is still returned in that case, so the caller can
        ' read the error row. The return is Nothing only after an exception, and asResult is then
        ' left as the caller passed it.
        Dim lSqlDataAdp As SqlClient.SqlDataAdapter
        Dim lDS As CustDataSet
        Dim lsErrNum, lsSub1, lsSub2 As String
        Dim lSqlTran As SqlTransaction
        Try
            Cursor.Current = Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout()
            aSqlCmd.Connection = mSQLCnn
            fsuOpenConnection()
            lSqlTran = mSQLCnn.BeginTransaction
            aSqlCmd.Transaction = lSqlTran
            lSqlDataAdp = New SqlClient.SqlDataAdapter(aSqlCmd)
            lDS = New CustDataset
            lDS.SqlCommand = aSqlCmd
            lSqlDataAdp.Fill(lDS)
            If Not lDS Is Nothing Then
                If lDS.Tables.Count > 0 Then
                    ' The column count picks the expected shape. For example, two columns named
                    ' SP_ERROR and SP_SUB1 mean failure with one substitution. Any shape that does
                    ' not match counts as success here, unlike in RunSQL.
                    Select Case lDS.Tables(0).Columns.Count()
                        Case 1
                            ' A DataColumn's Caption defaults to its ColumnName, so this compares
                            ' against the column alias returned by the query.
                            If lDS.Tables(0).Columns(0).Caption = "SP_ERROR" Then
                                ' Rows(0) assumes the error table has at least one row; an empty
                                ' table throws and ends in the Catch.
                                lsErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                asResult = False
                            Else
                                asResult = True
                            End If
                        Case 2
                            If lDS.Tables(0).Columns(0).Caption = "SP_ERROR" And lDS.Tables(0).Columns(1).Caption = "SP_SUB1" Then
                                lsErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                lsSub1 = lDS.Tables(0).Rows(0).Item("SP_SUB1").ToString()

                                asResult = False
                            Else
                                asResult = True
                            End If
                        Case 3
                            If lDS.Tables(0).Columns(0).Caption = "SP_ERROR" And lDS.Tables(0).Columns(1).Caption = "SP_SUB1" And lDS.Tables(0).Columns(2).Caption = "SP_SUB2" Then
                                lsErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                lsSub1 = lDS.Tables(0).Rows(0).Item("SP_SUB1").ToString()
                                lsSub2 = lDS.Tables(0).Rows(0).Item("SP_SUB2").ToString()
                                asResult = False
                            Else
                                asResult = True
                            End If
                        ' Four or more columns are treated as ordinary data and committed,
                        ' whatever their names.
                        Case Else
                            asResult = True
                    End Select
                    If asResult Then
                        lSqlTran.Commit()
                    Else
                        lSqlTran.Rollback()
                        ' Substitutions that the result did not supply are still unassigned String
                        ' variables when passed here.
                        App.ShowMsgBox(lsErrNum, lsSub1, lsSub2)
                    End If
                Else
                    lSqlTran.Commit()
                    asResult = True
                End If
            Else
                asResult = True
            End If

        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            lDS = Nothing
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            lDS = Nothing
        Finally
            fsuCloseConnection()
            Cursor.Current = Cursors.Default
        End Try
        Return lDS

    End Function

    ''' <summary>
    ''' Runs a command and maps the first table strictly. A lone SP_RETURN column commits and
    ''' returns True, with its value in asResult as a string. An SP_ERROR shape rolls back, shows
    ''' that message and returns False. Any other shape rolls back and shows the CONTADMIN text. No
    ''' result set at all commits and returns True.
    ''' </summary>
    Public Function RunSQL(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
        Dim lSqlDataAdp As SqlClient.SqlDataAdapter
        Dim lDS As DataSet
        Dim bResult As Boolean = False
        Dim sErrNum As String
        Dim sSub1 As String = ""
        Dim sSub2 As String = ""
        ' Local SQL Transaction
        Dim lSqlTran As SqlTransaction

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Passing False for the last parameter selects the ESQLTIMEOUT company value instead
            ' of DSQLTIMEOUT (see ffnSQLCommandTimeout).
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)

            aSqlCmd.Connection = mSQLCnn
            fsuOpenConnection()

            lSqlTran = mSQLCnn.BeginTransaction
            aSqlCmd.Transaction = lSqlTran

            lSqlDataAdp = New SqlClient.SqlDataAdapter(aSqlCmd)

            lDS = New DataSet

            lSqlDataAdp.Fill(lDS)

            If Not lDS Is Nothing Then

                If lDS.Tables.Count > 0 Then

                    Select Case lDS.Tables(0).Columns.Count()
                        'Returns one param. either SP_RETURN or SP_ERROR
                        'if no RETURN and 1 param, this result is error
                        Case 1

                            If lDS.Tables(0).Columns(0).Caption = "SP_RETURN" Then

                                ' The commit happens before the value is read, so asResult is
                                ' filled only after the work is already committed.
                                lSqlTran.Commit()
                                asResult = lDS.Tables(0).Rows(0).Item("SP_RETURN").ToString()
                                bResult = True

                            ElseIf lDS.Tables(0).Columns(0).Caption = "SP_ERROR" Then

                                lSqlTran.Rollback()
                                sErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                App.ShowMsgBox(sErrNum, sSub1, sSub2)
                                bResult = False

                            Else
                                lSqlTran.Rollback()
                                ' A single column with any other name is treated as failure, not
                                ' as data.
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                bResult = False
                            End If
                            ' For Error and SP_SUB1
                        Case 2
                            If lDS.Tables(0).Columns(0).Caption = "SP_ERROR" And lDS.Tables(0).Columns(1).Caption = "SP_SUB1" Then

                                lSqlTran.Rollback()
                                sErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                sSub1 = lDS.Tables(0).Rows(0).Item("SP_SUB1").ToString()
                                App.ShowMsgBox(sErrNum, sSub1, sSub2)
                                bResult = False
                            Else
                                lSqlTran.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                bResult = False
                            End If
                            ' For Error and SP_SUB1 and SP_SUB2
                        Case 3
                            If lDS.Tables(0).Columns(0).Caption = "SP_ERROR" And lDS.Tables(0).Columns(1).Caption = "SP_SUB1" And lDS.Tables(0).Columns(2).Caption = "SP_SUB2" Then

                                lSqlTran.Rollback()
                                sErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                sSub1 = lDS.Tables(0).Rows(0).Item("SP_SUB1").ToString()
                                sSub2 = lDS.Tables(0).Rows(0).Item("SP_SUB2").ToString()
                                App.ShowMsgBox(sErrNum, sSub1, sSub2)
                                bResult = False
                            Else
                                lSqlTran.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                bResult = False
                            End If
                        ' Four or more columns in the first table always roll back.
                        Case Else
                            lSqlTran.Rollback()
                            App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                            bResult = False
                    End Select

                Else

                    ' A command that returns no result set, such as a procedure that only updates,
                    ' counts as success.
                    lSqlTran.Commit()
                    bResult = True
                End If

            Else

                lSqlTran.Commit()
                bResult = True
            End If
        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            bResult = False
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            bResult = False
        Finally

            fsuCloseConnection()
            Cursor.Current = Cursors.Default
        End Try
        lSqlDataAdp = Nothing
        lDS = Nothing
        Return bResult
    End Function

    ''' <summary>
    ''' Runs several commands inside one transaction, so they commit or roll back together. Only the
    ''' DataSet of the last command executed is checked against the same rules as RunSQL.
    ''' </summary>
    Public Function RunSQLBatch(ByVal aSqlCmd() As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
        Dim lSqlDataAdp As SqlClient.SqlDataAdapter, liIdx As Integer
        Dim lDS As DataSet
        Dim bResult As Boolean = False
        Dim sErrNum As String
        Dim sSub1 As String = ""
        Dim sSub2 As String = ""
        ' Local SQL Transaction
        Dim lSqlTran As SqlTransaction
        Try
            Cursor.Current = Cursors.WaitCursor
            fsuOpenConnection()
            lSqlTran = mSQLCnn.BeginTransaction

            ' begin transaction
            For liIdx = 1 To aSqlCmd.GetUpperBound(0)
                ' Commands run from index 1 to the upper bound, so element 0 is never executed.
                ' Each iteration replaces lDS, so error rows from earlier commands are not
                ' examined.
                aSqlCmd(liIdx).CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                aSqlCmd(liIdx).Connection = mSQLCnn
                aSqlCmd(liIdx).Transaction = lSqlTran

                lSqlDataAdp = New SqlClient.SqlDataAdapter(aSqlCmd(liIdx))
                lDS = New DataSet

                lSqlDataAdp.Fill(lDS)


            Next
            ' With an array whose upper bound is 0, the loop is skipped and lDS stays Nothing. The
            ' empty transaction then commits and the result is True.
            If Not lDS Is Nothing Then

                If lDS.Tables.Count > 0 Then

                    Select Case lDS.Tables(0).Columns.Count()

                        Case 1

                            If lDS.Tables(0).Columns(0).Caption = "SP_RETURN" Then

                                lSqlTran.Commit()
                                asResult = lDS.Tables(0).Rows(0).Item("SP_RETURN").ToString()
                                bResult = True

                            ElseIf lDS.Tables(0).Columns(0).Caption = "SP_ERROR" Then

                                lSqlTran.Rollback()
                                sErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                App.ShowMsgBox(sErrNum, sSub1, sSub2)
                                bResult = False

                            Else
                                lSqlTran.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                bResult = False
                            End If
                            ' For Error and SP_SUB1
                        Case 2
                            If lDS.Tables(0).Columns(0).Caption = "SP_ERROR" And lDS.Tables(0).Columns(1).Caption = "SP_SUB1" Then

                                lSqlTran.Rollback()
                                sErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                sSub1 = lDS.Tables(0).Rows(0).Item("SP_SUB1").ToString()
                                App.ShowMsgBox(sErrNum, sSub1, sSub2)
                                bResult = False
                            Else
                                lSqlTran.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                bResult = False
                            End If
                            ' For Error and SP_SUB1 and SP_SUB2
                        Case 3
                            If lDS.Tables(0).Columns(0).Caption = "SP_ERROR" And lDS.Tables(0).Columns(1).Caption = "SP_SUB1" And lDS.Tables(0).Columns(2).Caption = "SP_SUB2" Then

                                lSqlTran.Rollback()
                                sErrNum = lDS.Tables(0).Rows(0).Item("SP_ERROR").ToString()
                                sSub1 = lDS.Tables(0).Rows(0).Item("SP_SUB1").ToString()
                                sSub2 = lDS.Tables(0).Rows(0).Item("SP_SUB2").ToString()
                                App.ShowMsgBox(sErrNum, sSub1, sSub2)
                                bResult = False
                            Else
                                lSqlTran.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                bResult = False
                            End If
                        Case Else
                            lSqlTran.Rollback()
                            App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                            bResult = False
                    End Select

                Else

                    lSqlTran.Commit()
                    bResult = True
                End If

            Else

                lSqlTran.Commit()
                bResult = True
            End If


        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            bResult = False

        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            bResult = False
        Finally

            fsuCloseConnection()

            Cursor.Current = Cursors.Default
        End Try
        lSqlDataAdp = Nothing
        lDS = Nothing
        Return bResult
    End Function


    'Handling the sp having more than 1 table returned.
    Public Function RunSQL4HandlingMultipleTableReturn(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
        ' Both overloads pass their argument as Object to the shared routine, which tells a single
        ' command from an array at run time.
        Return RunSQL4HandlingMultipleTableReturnCoding(aSqlCmd, asResultReturnString, asResultReturnObject, abUseDefaultSQLCommandTimeout)
    End Function

    Public Function RunSQL4HandlingMultipleTableReturn(ByVal aSqlCmd4Batch() As SqlClient.SqlCommand, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
        Return RunSQL4HandlingMultipleTableReturnCoding(aSqlCmd4Batch, asResultReturnString, asResultReturnObject, abUseDefaultSQLCommandTimeout)
    End Function
    ''' <summary>
    ''' Late binding, allowed by Option Strict Off, lets one body treat aSqlCmd as either a command
    ''' or an array of commands. Every result set goes through ffnIsDSErrorFound, which can read
    ''' failures from any table, not only the first. The message box is shown only after the
    ''' connection is closed and the cursor reset.
    ''' </summary>
    Private Function RunSQL4HandlingMultipleTableReturnCoding(ByVal aSqlCmd As Object, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
        Dim lSqlDataAdp As SqlClient.SqlDataAdapter
        Dim lDS As DataSet
        Dim bValidationFailed As Boolean = False
        Dim bResult As Boolean = False
        Dim sMsgTypeCode As String
        Dim sSubst1 As String = ""
        Dim sSubst2 As String = ""
        Dim i As Integer
        ' Local SQL Transaction
        Dim lSqlTran As SqlTransaction
        Try
            Cursor.Current = Cursors.WaitCursor
            fsuOpenConnection()
            lSqlTran = mSQLCnn.BeginTransaction


            ' The type is matched by its full name. Anything other than a command or a command
            ' array reaches the last Else without running anything.
            If aSqlCmd.GetType.ToString = "System.Data.SqlClient.SqlCommand" Then
                aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                aSqlCmd.Connection = mSQLCnn
                aSqlCmd.Transaction = lSqlTran

                lSqlDataAdp = New SqlClient.SqlDataAdapter(aSqlCmd)
                lDS = New DataSet
                lSqlDataAdp.Fill(lDS)

                ' True here means a failure column or an unexpected column was found, and it leads
                ' to the rollback below.
                bValidationFailed = ffnIsDSErrorFound(lDS, sMsgTypeCode, sSubst1, sSubst2, asResultReturnString, asResultReturnObject)
            Else
                If aSqlCmd.GetType.ToString = "System.Data.SqlClient.SqlCommand[]" Then
                    ' Array elements run from index 1, and the loop stops at the first command
                    ' whose result fails. Commands after it are not executed, and the shared
                    ' transaction rolls them all back.
                    For i = 1 To aSqlCmd.GetUpperBound(0)
                        aSqlCmd(i).CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                        aSqlCmd(i).Connection = mSQLCnn
                        aSqlCmd(i).Transaction = lSqlTran

                        lSqlDataAdp = New SqlClient.SqlDataAdapter(aSqlCmd(i))
                        lDS = New DataSet
                        lSqlDataAdp.Fill(lDS)

                        bValidationFailed = ffnIsDSErrorFound(lDS, sMsgTypeCode, sSubst1, sSubst2, asResultReturnString, asResultReturnObject)

                        If bValidationFailed Then Exit For
                    Next
                Else
                    ' The CONTADMIN text becomes the message code, which is shown after Finally.
                    ' The jump skips both commit and rollback, leaving the open transaction to end
                    ' when Finally closes the connection.
                    sMsgTypeCode = MsgText.GetText("CONTADMIN", "", "")
                    bValidationFailed = True
                    bResult = False
                    GoTo Cleanup
                End If
            End If

            ' A rollback on validation failure returns False without an error box; the message
            ' appears after the Try block.
            If bValidationFailed Then
                lSqlTran.Rollback()
                bResult = False
            Else
                lSqlTran.Commit()
                bResult = True
            End If

' The label sits at the end of the Try body, so the jump from the Else branch still passes through
' Finally.
Cleanup:
        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            bResult = False
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
            bResult = False

        Finally
            fsuCloseConnection()
            Cursor.Current = Cursors.Default
        End Try

        ' bValidationFailed stays False after exceptions that happen before any check, so those
        ' show only the error box.
        If bValidationFailed Then
            ' add 3 paras for err
            App.ShowMsgBox(sMsgTypeCode, sSubst1, sSubst2)
        End If

        lSqlDataAdp = Nothing
        lDS = Nothing

        Return bResult

    End Function

    'Check whether there are some errors in Dataset returned by SP
    Private Function ffnIsDSErrorFound(ByVal ads As DataSet, ByRef asMsgTypeCode As String, ByRef asSubst1 As String, ByRef asSubst2 As String, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing) As Boolean

        ' Scans the tables in order and fills the ByRef outputs from row 0. It returns True when
        ' any column other than SP_RETURN appears. For example, columns SP_RETURN alone give False
        ' with both return outputs set. Columns SP_ERROR and SP_SUB1 give True with the code and
        ' first substitution set. Columns SP_RETURN and ID give True with the CONTADMIN text as
        ' the code. The function returns False for Nothing or an empty DataSet.
        Dim bResult As Boolean = False
        Dim bDSIsNotEmpty As Boolean = True
        Dim liIdxTable As Integer
        Dim liIdxColumn As Integer
        Dim lsColumnName As String

        If Not ads Is Nothing Then
            If ads.Tables.Count > 0 Then
                ' Every table is scanned until one sets bResult. Tables holding only SP_RETURN let
                ' the scan go on, so a later SP_RETURN overwrites an earlier one.
                For liIdxTable = 0 To ads.Tables.Count - 1
                    For liIdxColumn = 0 To ads.Tables(liIdxTable).Columns.Count - 1
                        lsColumnName = ads.Tables(liIdxTable).Columns(liIdxColumn).Caption
                        If lsColumnName = "SP_RETURN" Then
                            ' Row 0 must exist; an SP_RETURN column in an empty table throws, and
                            ' the caller's Catch rolls back.
                            asResultReturnString = ads.Tables(liIdxTable).Rows(0).Item(liIdxColumn).ToString
                            asResultReturnObject = ads.Tables(liIdxTable).Rows(0).Item(liIdxColumn)
                        ElseIf lsColumnName = "SP_ERROR" Then
                            asMsgTypeCode = ads.Tables(liIdxTable).Rows(0).Item(liIdxColumn).ToString
                            bResult = True
                        ElseIf lsColumnName = "SP_SUB1" Then
                            asSubst1 = ads.Tables(liIdxTable).Rows(0).Item(liIdxColumn).ToString
                            bResult = True
                        ElseIf lsColumnName = "SP_SUB2" Then
                            asSubst2 = ads.Tables(liIdxTable).Rows(0).Item(liIdxColumn).ToString
                            bResult = True
                        Else
                            ' An unrecognised column overwrites any SP_ERROR code read earlier in
                            ' the same table with the CONTADMIN text.
                            asMsgTypeCode = MsgText.GetText("CONTADMIN", "", "")
                            bResult = True
                        End If
                    Next liIdxColumn
                    If bResult Then Exit For
                Next liIdxTable
                If bResult Then
                    bDSIsNotEmpty = True
                Else
                    bDSIsNotEmpty = False
                End If
            Else
                bDSIsNotEmpty = False
            End If
        Else
            bDSIsNotEmpty = False
        End If
        ' The value returned mirrors bResult: True means validation failed, despite the variable's
        ' name.
        Return bDSIsNotEmpty
    End Function

    ''' <summary>
    ''' Uses App's system-menu calls to remove the item at the last position of the form's system
    ''' menu, found as item count minus one. It then redraws the form's menu bar so the change shows
    ''' at once.
    ''' </summary>
    Public Sub DisableWinFormClose(ByVal aoForm As Form)
        Dim lnSysMenu As Integer = App.GetSystemMenu(aoForm.Handle.ToInt32, 0)
        Dim liItemCount As Integer = App.GetMenuItemCount(lnSysMenu)
        App.RemoveMenu(lnSysMenu, liItemCount - 1, App.MF_BYPOSITION Or App.MF_DISABLED)
        App.DrawMenuBar(aoForm.Handle.ToInt32)
    End Sub

    Public Function GetSQLCommand(ByVal asqlCmd As SqlClient.SqlCommand, Optional ByVal abFeedCR As Boolean = True) As String
        Dim SqlPara As SqlClient.SqlParameter
        Dim liCountPara As Integer = 0
        Dim lsStringSplit As String

        If abFeedCR Then
            lsStringSplit = vbCrLf
        Else
            lsStringSplit = ", "
        End If

        ' The function name serves as the accumulator, and its final value is the result.
        GetSQLCommand = asqlCmd.CommandText

        For Each SqlPara In asqlCmd.Parameters
            ' The count rises before the Try. A parameter that fails to format, such as DBNull, is
            ' written in the Catch, DBNull as NULL.
            liCountPara += 1
            With SqlPara
                Try
                    If liCountPara = 1 Then
                        GetSQLCommand += " " & .ParameterName & " = " & App.Quote(.Value, False)
                    Else
                        GetSQLCommand += lsStringSplit & .ParameterName & " = " & App.Quote(.Value, False)
                    End If
                Catch ex As Exception
                    GetSQLCommand += IIf(liCountPara = 1, " ", lsStringSplit) & .ParameterName & " = " & IIf(IsDBNull(.Value), "NULL", App.Quote(Convert.ToString(.Value), False))
                End Try
            End With
        Next
    End Function

    ''' <summary>
    ''' Creates the connection from msConnString if none exists, then calls Open without checking
    ''' State, so the connection must be closed on entry. Failures are shown but swallowed. The
    ''' caller's next call, BeginTransaction, then throws on the closed connection and the caller's
    ''' own Catch handles it.
    ''' </summary>
    Private Sub fsuOpenConnection()
        Try
            If mSQLCnn Is Nothing Then mSQLCnn = New SqlClient.SqlConnection(msConnString)

            mSQLCnn.Open()

        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when mSQLCnn is Nothing or already closed, so each runner can call it
    ''' unconditionally in Finally.
    ''' </summary>
    Private Sub fsuCloseConnection()
        Try

            If Not mSQLCnn Is Nothing Then
                If mSQLCnn.State <> ConnectionState.Closed Then mSQLCnn.Close()
            End If

        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet the caller supplies and renames its result tables to the names given, in
    ''' order. It returns nothing; a failure is reported only by the error box and by the tables not
    ''' being filled.
    ''' </summary>
    Public Sub FillData(ByVal aCmd As SqlClient.SqlCommand, ByVal aDS As DataSet, ByVal ParamArray aDTName() As String)
        Dim lSqlDataAdp As SqlClient.SqlDataAdapter
        Dim liIdx As Integer
        ' Local SQL Transaction
        Dim lSqlTran As SqlTransaction
        Try
            Cursor.Current = Cursors.WaitCursor
            aCmd.CommandTimeout = ffnSQLCommandTimeout()
            aCmd.Connection = mSQLCnn
            fsuOpenConnection()
            ' begin transaction
            lSqlTran = mSQLCnn.BeginTransaction
            aCmd.Transaction = lSqlTran
            lSqlDataAdp = New SqlClient.SqlDataAdapter(aCmd)
            ' The adapter names result sets Table, Table1, Table2 and so on. For example, the
            ' names Orders and Lines map Table to Orders and Table1 to Lines. With no names
            ' passed, the upper bound is -1, the loop is skipped, and the default names stay.
            For liIdx = 0 To (aDTName.GetUpperBound(0))
                ' Add "Table" into table mapping name 
                lSqlDataAdp.TableMappings.Add("Table" & IIf(liIdx = 0, "", liIdx), aDTName(liIdx))
            Next
            lSqlDataAdp.Fill(aDS)
            lSqlTran.Commit()
        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            If Not lSqlTran Is Nothing Then lSqlTran.Rollback()
        Finally
            fsuCloseConnection()
            lSqlDataAdp = Nothing
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other runners, it neither assigns mSQLCnn nor starts a transaction, so the
    ''' command must already carry an open connection, for example from OpenConnection. It returns
    ''' True unless the first row has an SP_ERROR column or an exception occurs. In the SP_ERROR
    ''' case the message is shown with its substitutions.
    ''' </summary>
    Public Function ExecuteSQL(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim lsRtnMsg As String
        Dim lSqlDataRdr As SqlClient.SqlDataReader
        Dim i As Integer
        Dim lsSub1 As String
        Dim lsSub2 As String

        Try
            Cursor.Current = Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
            ' ExecuteReader requires the command's connection to be open already; nothing here
            ' opens it.
            lSqlDataRdr = aSqlCmd.ExecuteReader

            ' Only the first row is read. GetString needs string values, so a NULL or non-string
            ' value in the error columns raises an exception and the function returns False.
            If lSqlDataRdr.Read Then
                For i = 0 To lSqlDataRdr.FieldCount - 1

                    If lSqlDataRdr.GetName(i) = "SP_ERROR" Then
                        lsRtnMsg = lSqlDataRdr.GetString(i)

                    ElseIf lSqlDataRdr.GetName(i) = "SP_SUB1" Then
                        lsSub1 = lSqlDataRdr.GetString(i)

                    ElseIf lSqlDataRdr.GetName(i) = "SP_SUB2" Then
                        lsSub2 = lSqlDataRdr.GetString(i)

                    ElseIf lSqlDataRdr.GetName(i) = "SP_RETURN" Then
                        asResult = Convert.ToString(lSqlDataRdr.GetValue(i))
                    End If

                Next
            End If

            ' lsRtnMsg stays Nothing when the first row has no SP_ERROR column or there is no row
            ' at all, and both cases count as success.
            If IsNothing(lsRtnMsg) Then
                Return True
            Else
                ' Only the function name is set here. Execution falls through Finally to End
                ' Function, which returns False.
                ExecuteSQL = False
                App.ShowMsgBox(lsRtnMsg, lsSub1, lsSub2)
            End If


        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            Return False
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            Return False
        Finally
            ' Only the reader is closed; the connection it used is left as it was.
            If Not lSqlDataRdr Is Nothing Then lSqlDataRdr.Close()
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Returns the shared connection, opening it only if it is not already Open, or returns Nothing
    ''' after showing the error. The connection stays open until something closes it. The runners
    ''' expect it closed on entry, because fsuOpenConnection opens it unconditionally.
    ''' </summary>
    Public Function OpenConnection() As SqlClient.SqlConnection
        Try
            If mSQLCnn Is Nothing Then mSQLCnn = New SqlClient.SqlConnection(msConnString)

            If mSQLCnn.State <> ConnectionState.Open Then mSQLCnn.Open()

            Return (mSQLCnn)

        Catch excs As SqlException
            ErrorHandler.ShowErrorBox(excs, False)
            Return Nothing
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the command timeout in seconds as a string, read from CompanyPar under DSQLTIMEOUT
    ''' by default or under ESQLTIMEOUT when False is passed. Callers assign the result to the
    ''' Integer CommandTimeout, a conversion allowed by Option Strict Off. A non-numeric value makes
    ''' that assignment throw inside the caller's Try.
    ''' </summary>
    Public Function ffnSQLCommandTimeout(Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As String
        Dim lsTimeout As String
        If abUseDefaultSQLCommandTimeout Then
            lsTimeout = CompanyPar.GetValue("DSQLTIMEOUT")
        Else
            lsTimeout = CompanyPar.GetValue("ESQLTIMEOUT")
        End If

        ' An empty parameter gives 1800, returned as "1800", which is 30 minutes; any other text
        ' is returned unchanged.
        Return IIf(lsTimeout = "", 1800, lsTimeout)

    End Function
End Module

End Namespace
