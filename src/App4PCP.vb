' Runs the program's SQL Server traffic through one shared connection that is built from settings
' in an ini file and opened only for the length of each call. GetConnection must run first. It
' reads the ini file through fsuGetConnString, checks that the server can be reached, and leaves
' the connection object closed for later reuse. The query helpers (GetDataSet, the RunSQL family,
' FillData) all follow the same steps: bind the command to the shared connection, open it, often
' start a transaction, fill a DataSet, then close the connection in Finally. The stored-procedure
' variants read status columns named SP_RETURN, SP_ERROR, SP_SUB1 and SP_SUB2 to choose between
' commit and rollback and to raise a message box. Errors are shown through
' ErrorHandler.ShowErrorBox rather than passed on to the caller.
Option Strict Off
Option Explicit On

'----------------------------------------------------------------------------------
' Module: App4PCP
' Purpose: Common declarations
'----------------------------------------------------------------------------------
Imports System.Data.SqlClient

Namespace Library
    Public Module App4PCP
        ''' <summary>
        ''' Built by GetConnection and reused by fsuOpenConnection and OpenConnection whenever
        ''' mSQLCnn has to be created again. It holds nothing until GetConnection has run.
        ''' </summary>
        Private msConnString As String
        ''' <summary>
        ''' The single connection shared by every data method. Most of them close it in their
        ''' Finally block, so it is normally open only while one of those calls is running.
        ''' </summary>
        Private mSQLCnn As SqlConnection
        ''' <summary>
        ''' Only stored and handed back by the MainReference property; nothing else in this module
        ''' reads it.
        ''' </summary>
        Private mMainReference As Object
        ''' <summary>
        ''' This field and msInstanceName are filled as a side effect of fsuGetConnString, so
        ''' DatabaseName and InstanceName stay empty until GetConnection has been called.
        ''' </summary>
        Private msDatabaseName As String
        Private msInstanceName As String
        ''' <summary>
        ''' Set by Initialize so the UnhandledException subscription is made on the current
        ''' application domain.
        ''' </summary>
        Public currentdomain As AppDomain
        Public RuntimeFlag As Boolean = False


        '### Description=SQL Server Database Name , ExportToApp=True, ExportToSecurity=True, SecurityModule=Custom, SecurityItemType=Property, SecurityName=ConnString
        Public Property MainReference() As Object
            Get
                Return mMainReference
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

        '### Description=SQL Server Instance Name , ExportToApp=True, ExportToSecurity=True, SecurityModule=Custom, SecurityItemType=Property, SecurityName=InstanceName
        Public ReadOnly Property InstanceName() As String
            Get
                Return msInstanceName
            End Get
        End Property
        ''' <summary>
        ''' Routes both AppDomain-level and Windows Forms thread exceptions to
        ''' ErrorHandler.ShowErrorBox. Call it once: each extra call attaches the handlers again,
        ''' and every exception would then be shown once per attachment.
        ''' </summary>
        Public Sub Initialize()
            currentdomain = AppDomain.CurrentDomain
            AddHandler currentdomain.UnhandledException, AddressOf MyExceptionHandler
            ' Application.ThreadException receives exceptions raised on the Windows Forms message
            ' loop, while the AppDomain event covers exceptions that end a thread.
            AddHandler Application.ThreadException, AddressOf MyThreadHandler
        End Sub
        ''' <summary>
        ''' Returns True only if a connection could be opened with the ini settings. The connection
        ''' is then closed again in Finally, so success means the server was reachable, and mSQLCnn
        ''' stays as a closed object ready for later calls.
        ''' </summary>
        Public Function GetConnection() As Boolean

            ' Construct connection string
            Try
                ' The ini file is expected next to the executable. Its values also set
                ' DatabaseName and InstanceName.
                msConnString = fsuGetConnString(Application.StartupPath & "\ERPSP.ini")

                mSQLCnn = New SqlConnection(msConnString)
                ' This Open only proves the settings work; the Finally below closes the connection
                ' straight away.
                mSQLCnn.Open()
                Return True
            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                Return False
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                Return False

            Finally
                fsuCloseConnection()
            End Try
        End Function

        ''' <summary>
        ''' Handler for AppDomain.UnhandledException. It only shows the error, because the
        ''' domain-level event cannot keep the process alive.
        ''' </summary>
        Public Sub MyExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            ' ExceptionObject is typed as Object. The assignment to Exception compiles only
            ' because Option Strict is Off, and it is converted at run time.
            Dim eEx As Exception = e.ExceptionObject
            ErrorHandler.ShowErrorBox(eEx, False)
        End Sub


        Public Sub MyThreadHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            ErrorHandler.ShowErrorBox(e.Exception, False)
        End Sub

        ''' <summary>
        ''' Reads the Database section keys PCPServer, PCPDBName, PCPUID and PCPPWD. Any key that is
        ''' missing becomes an empty string. It also records the server and database names for the
        ''' public properties.
        ''' </summary>
        Private Function fsuGetConnString(ByVal asfileName As String) As String
            Dim loIni As IniFile = New IniFile(asfileName)
            Dim lsInstanceName, lsDatabaseName As String
            Dim lsConnString, lsUser, lsPassword As String

            'Set database related parameters by assigning value from ini file
            lsInstanceName = loIni.GetString("Database", "PCPServer", String.Empty)
            lsDatabaseName = loIni.GetString("Database", "PCPDBName", String.Empty)
            msDatabaseName = lsDatabaseName
            msInstanceName = lsInstanceName
            lsUser = loIni.GetString("Database", "PCPUID", String.Empty)
            lsPassword = loIni.GetString("Database", "PCPPWD", String.Empty)

            ' Construct connection string
            lsConnString = "Data Source=" & lsInstanceName & "; " & _
                           "Initial Catalog=" & lsDatabaseName & "; " & _
                           "User ID=" & lsUser & "; " & _
                           "Password=" & lsPassword

            ' For PCPServer=SRV1 and PCPDBName=SALES the result begins "Data Source=SRV1; Initial
            ' Catalog=SALES; User ID=". If keys are empty the string still builds, and the failure
            ' only appears when GetConnection opens it.
            Return lsConnString
        End Function

        ''' <summary>
        ''' Runs a command without a transaction and returns its results in a CustDataSet that also
        ''' carries the command. On any error it shows the error and returns Nothing, so callers
        ''' must check for Nothing.
        ''' </summary>
        Public Function GetDataSet(ByVal aSqlCmd As SqlCommand) As CustDataSet
            Dim loDataAdapter As SqlDataAdapter
            Dim loDS As CustDataSet

            Try
                Cursor.Current = Cursors.WaitCursor
                'control use of sql command default or extended timeout
                aSqlCmd.CommandTimeout = ffnSQLCommandTimeout()
                ' The command is bound to mSQLCnn before fsuOpenConnection runs, so GetConnection
                ' must already have created the connection object.
                aSqlCmd.Connection = mSQLCnn

                ' Open connection
                fsuOpenConnection()
                ' Create a DataAdapter object passing it the SqlCommand.
                loDataAdapter = New SqlDataAdapter(aSqlCmd)
                ' Create a DataSet object to hold the output.
                loDS = New CustDataSet
                ' Keeps the command that produced the data together with the CustDataSet that
                ' holds it.
                loDS.SqlCommand = aSqlCmd
                ' Get DataSet
                loDataAdapter.Fill(loDS)
                ' Finally still runs after this Return, closing the connection and restoring the
                ' cursor. The DataSet stays usable because a filled DataSet holds no link to the
                ' connection.
                Return loDS

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                Return Nothing
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                Return Nothing
            Finally
                fsuCloseConnection()
                Cursor.Current = Cursors.Default
            End Try
        End Function

        ''' <summary>
        ''' Runs the command inside a transaction and returns the DataSet. asResult reports whether
        ''' the first table was an SP_ERROR status row. With False the transaction is rolled back
        ''' and the message is shown here, but the DataSet is still returned. On an exception it
        ''' returns Nothing.
        ''' </summary>
        Public Function GetDataSetWithReturnError(ByVal aSqlCmd As SqlCommand, ByRef asResult As Boolean) As CustDataSet
            Dim loDataAdapter As SqlDataAdapter
            Dim loDS As CustDataSet
            Dim lsMsgTypeCode, lsSubst1, lsSubst2 As String
            'handle Transaction
            Dim loTrans As SqlTransaction
            Try
                Cursor.Current = Cursors.WaitCursor
                aSqlCmd.CommandTimeout = ffnSQLCommandTimeout()
                aSqlCmd.Connection = mSQLCnn

                ' Open connection
                fsuOpenConnection()

                'Start Transaction
                loTrans = mSQLCnn.BeginTransaction()
                ' SqlClient requires a command on a connection with a pending local transaction to
                ' be enlisted in it, so this assignment must come before Fill.
                aSqlCmd.Transaction = loTrans

                ' Create a DataAdapter object passing it the SqlCommand.
                loDataAdapter = New SqlDataAdapter(aSqlCmd)
                ' Create a DataSet object to hold the output.
                loDS = New CustDataSet
                loDS.SqlCommand = aSqlCmd

                ' Get DataSet
                loDataAdapter.Fill(loDS)
                '*** Note: fillng stored proc return DataSet = 1 table
                '          one table will return all message need to show on screen

                'Begin to process DS received behind the scene or keep on screen activated
                If Not loDS Is Nothing AndAlso loDS.Tables.Count > 0 Then
                    'Handle return error code from Stored Procedure if data set contains fields:SP_ERROR,SP_SUB1,SP_SUB2
                    Select Case loDS.Tables(0).Columns.Count
                        ' The first table's column captions decide the outcome. A single column
                        ' named SP_ERROR is an error status. Any other single column, for example
                        ' an ordinary one-column result, counts as success.
                        Case 1
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" Then
                                ' Only the first row is read. An error table with no rows throws
                                ' here and ends in the general Catch, which rolls back and returns
                                ' Nothing.
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                asResult = False
                            Else
                                asResult = True
                            End If

                        ' Two columns count as an error only in the exact order SP_ERROR, SP_SUB1.
                        ' Other two-column results are treated as data and committed.
                        Case 2
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                              loDS.Tables(0).Columns(1).Caption = "SP_SUB1" Then
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                asResult = False
                            Else
                                asResult = True
                            End If

                        ' Three columns need the exact order SP_ERROR, SP_SUB1, SP_SUB2. For
                        ' example, a row (MSG01, A, B) rolls back and calls ShowMsgBox("MSG01",
                        ' "A", "B").
                        Case 3
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                               loDS.Tables(0).Columns(1).Caption = "SP_SUB1" And _
                               loDS.Tables(0).Columns(2).Caption = "SP_SUB2" Then
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = loDS.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                asResult = False
                            Else
                                asResult = True
                            End If

                        ' Four or more columns can never be an error status here, so wide result
                        ' sets are always committed.
                        Case Else
                            asResult = True
                    End Select

                    ' The substitution strings are not initialised in this method, so a one-column
                    ' error passes Nothing for both substitutions to ShowMsgBox.
                    If asResult Then
                        loTrans.Commit()
                    Else
                        'Roll Back SQL Transaction when error occured
                        loTrans.Rollback()

                        'Display error message instead of upper layer application
                        App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                    End If
                Else
                    'return data found: set asReturnError = false
                    loTrans.Commit()
                    ' If the command returned no result sets at all, its work is committed and
                    ' reported as success.
                    asResult = True
                End If

                Return loDS

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                ' loTrans is Nothing when the failure happened before BeginTransaction (for
                ' example while opening), so there is nothing to roll back.
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                Return Nothing
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                Return Nothing
            Finally
                fsuCloseConnection()
                Cursor.Current = Cursors.Default
            End Try
        End Function

        ''' <summary>
        ''' Runs a stored-procedure style command in a transaction and accepts only a status table.
        ''' One SP_RETURN column commits and returns its first-row value as a string in asResult.
        ''' SP_ERROR shapes roll back and show the message. Any other table shape, including
        ''' ordinary data, rolls back and shows the CONTADMIN text. No result set commits. The
        ''' return value is True on commit.
        ''' </summary>
        Public Function RunSQL(ByVal aSqlCmd As SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
            Dim loDataAdapter As SqlDataAdapter
            Dim loDS As DataSet
            Dim lsMsgTypeCode, lsSubst1, lsSubst2 As String
            'handle Transaction
            Dim loTrans As SqlTransaction
            ' Starting the substitutions as empty strings means that error rows with fewer columns
            ' still pass defined values to ShowMsgBox.
            lsSubst1 = ""
            lsSubst2 = ""

            Try
                Cursor.Current = Cursors.WaitCursor
                ' Passing False selects the extended timeout company parameter instead of the
                ' default one (see ffnSQLCommandTimeout).
                aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                aSqlCmd.Connection = mSQLCnn

                ' Open connection
                fsuOpenConnection()

                'Start Transaction
                loTrans = mSQLCnn.BeginTransaction()
                aSqlCmd.Transaction = loTrans

                ' Create a DataAdapter object passing it the SqlCommand.
                loDataAdapter = New SqlDataAdapter(aSqlCmd)
                ' Create a DataSet object to hold the output.
                loDS = New DataSet
                ' Get DataSet
                loDataAdapter.Fill(loDS)
                '*** Note: fillng stored proc return DataSet = 1 table
                '          one table will return all message need to show on screen

                'Begin to process DS received behind the scene or keep on screen activated
                If Not loDS Is Nothing AndAlso loDS.Tables.Count > 0 Then
                    'Handle return error code from Stored Procedure if data set contains fields:SP_ERROR,SP_SUB1,SP_SUB2
                    Select Case loDS.Tables(0).Columns.Count
                        ' Commit happens before the value is read. A one-column SP_RETURN table
                        ' with no rows has already committed when Rows(0) throws, and the Rollback
                        ' in the Catch then fails on a finished transaction.
                        Case 1
                            If loDS.Tables(0).Columns(0).Caption = "SP_RETURN" Then
                                'Commit the SQL Transaction when no error occured
                                loTrans.Commit()
                                asResult = loDS.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                'return data found: set asReturnError = false
                                Return True
                            ElseIf loDS.Tables(0).Columns(0).Caption = "SP_ERROR" Then
                                'Roll Back SQL Transaction when error occured
                                loTrans.Rollback()
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                ' Any other single column is treated as an unexpected shape:
                                ' everything the command did is rolled back, and the CONTADMIN
                                ' text is shown.
                                loTrans.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        ' A two-column result must be exactly SP_ERROR followed by SP_SUB1. Any
                        ' other pair of columns, in either order, takes the unexpected-shape
                        ' branch.
                        Case 2
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                              loDS.Tables(0).Columns(1).Caption = "SP_SUB1" Then
                                'Roll Back SQL Transaction when error occured
                                loTrans.Rollback()
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                loTrans.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        ' A three-column result must be exactly SP_ERROR, SP_SUB1, SP_SUB2. For
                        ' example, a row (MSG02, 10, 20) rolls back and shows MSG02 with the
                        ' substitutions "10" and "20".
                        Case 3
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                               loDS.Tables(0).Columns(1).Caption = "SP_SUB1" And _
                               loDS.Tables(0).Columns(2).Caption = "SP_SUB2" Then
                                'Roll Back SQL Transaction when error occured
                                loTrans.Rollback()
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = loDS.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                loTrans.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        ' Four or more columns are always rejected, so this method suits only
                        ' procedures that end with a status row or with no result set.
                        Case Else
                            loTrans.Rollback()
                            App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                            Return False
                    End Select
                Else
                    'Commit the SQL Transaction when data showing on screen
                    loTrans.Commit()
                    'return data found: set asReturnError = false
                    Return True
                End If

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                ' When the failure happens before BeginTransaction, loTrans is still Nothing and
                ' only the error box is shown.
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                Return False
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                Return False
            Finally
                fsuCloseConnection()
                Cursor.Current = Cursors.Default
            End Try

            loDataAdapter = Nothing
            loDS = Nothing
        End Function

        ''' <summary>
        ''' Same column rules as RunSQL but without a transaction. Whatever the command changed
        ''' stays applied even when an SP_ERROR row or an unexpected shape makes it return False,
        ''' because there is nothing to roll back.
        ''' </summary>
        Public Function RunSQL_no_trans(ByVal aSqlCmd As SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
            Dim loDataAdapter As SqlDataAdapter
            Dim loDS As DataSet
            Dim lsMsgTypeCode, lsSubst1, lsSubst2 As String
            lsSubst1 = ""
            lsSubst2 = ""

            Try
                Cursor.Current = Cursors.WaitCursor
                aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                aSqlCmd.Connection = mSQLCnn

                ' Open connection
                fsuOpenConnection()

                ' Create a DataAdapter object passing it the SqlCommand.
                loDataAdapter = New SqlDataAdapter(aSqlCmd)
                ' Create a DataSet object to hold the output.
                loDS = New DataSet
                ' Get DataSet
                loDataAdapter.Fill(loDS)
                '*** Note: fillng stored proc return DataSet = 1 table
                '          one table will return all message need to show on screen

                'Begin to process DS received behind the scene or keep on screen activated
                If Not loDS Is Nothing AndAlso loDS.Tables.Count > 0 Then
                    'Handle return error code from Stored Procedure if data set contains fields:SP_ERROR,SP_SUB1,SP_SUB2
                    Select Case loDS.Tables(0).Columns.Count
                        Case 1
                            If loDS.Tables(0).Columns(0).Caption = "SP_RETURN" Then
                                ' The first row's SP_RETURN value is passed back as a string. No
                                ' commit is needed because each statement already committed on its
                                ' own.
                                asResult = loDS.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                'return data found: set asReturnError = false
                                Return True
                            ElseIf loDS.Tables(0).Columns(0).Caption = "SP_ERROR" Then
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                ' An unexpected single column only shows the CONTADMIN text. The
                                ' database changes made by the command are kept.
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        Case 2
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                              loDS.Tables(0).Columns(1).Caption = "SP_SUB1" Then
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        Case 3
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                               loDS.Tables(0).Columns(1).Caption = "SP_SUB1" And _
                               loDS.Tables(0).Columns(2).Caption = "SP_SUB2" Then
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = loDS.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        Case Else
                            App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                            Return False
                    End Select
                Else
                    'return data found: set asReturnError = false
                    Return True
                End If

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                Return False
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                Return False
            Finally
                fsuCloseConnection()
                Cursor.Current = Cursors.Default
            End Try
            loDataAdapter = Nothing
            loDS = Nothing
        End Function


        ''' <summary>
        ''' Runs several commands in one transaction, then applies RunSQL's column rules to the last
        ''' command's result only. Element 0 of the array is never run, so callers fill it from
        ''' index 1.
        ''' </summary>
        Public Function RunSQLBatch(ByVal aSqlCmd() As SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
            Dim loDataAdapter As SqlDataAdapter = Nothing
            Dim loDS As DataSet = Nothing
            Dim lii As Integer
            Dim lsMsgTypeCode, lsSubst1, lsSubst2 As String
            Dim loTrans As SqlTransaction = Nothing
            lsSubst1 = ""
            lsSubst2 = ""

            Try
                Cursor.Current = Cursors.WaitCursor

                ' Open connection
                fsuOpenConnection()

                ' One transaction spans the whole batch, so an exception from any command rolls
                ' back the ones already run.
                loTrans = mSQLCnn.BeginTransaction()

                ' The loop starts at 1. For an array declared with upper bound 2, commands 1 and 2
                ' run and command 0 is ignored. With upper bound 0 nothing runs, loDS stays
                ' Nothing, and the empty transaction is committed with True.
                For lii = 1 To aSqlCmd.GetUpperBound(0)
                    aSqlCmd(lii).CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                    aSqlCmd(lii).Connection = mSQLCnn
                    aSqlCmd(lii).Transaction = loTrans
                    loDataAdapter = New SqlDataAdapter(aSqlCmd(lii))
                    ' Each command gets a fresh DataSet, so earlier results are discarded. A
                    ' status row from command 1 has no effect if command 2 also runs.
                    loDS = New DataSet
                    loDataAdapter.Fill(loDS)
                Next


                ' Only the final command's first table decides commit or rollback, using the same
                ' shapes as RunSQL.
                If Not loDS Is Nothing AndAlso loDS.Tables.Count > 0 Then
                    'Handle return error code from Stored Procedure if data set contains fields:SP_ERROR,SP_SUB1,SP_SUB2
                    Select Case loDS.Tables(0).Columns.Count
                        Case 1
                            If loDS.Tables(0).Columns(0).Caption = "SP_RETURN" Then
                                'Commit the SQL Transaction when no error occured
                                loTrans.Commit()
                                ' The returned value comes from the last command's SP_RETURN
                                ' column, read after commit.
                                asResult = loDS.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                'return data found: set asReturnError = false
                                Return True
                            ElseIf loDS.Tables(0).Columns(0).Caption = "SP_ERROR" Then
                                'Roll Back SQL Transaction when error occured
                                loTrans.Rollback()
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                loTrans.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        Case 2
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                              loDS.Tables(0).Columns(1).Caption = "SP_SUB1" Then
                                'Roll Back SQL Transaction when error occured
                                loTrans.Rollback()
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                loTrans.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        Case 3
                            If loDS.Tables(0).Columns(0).Caption = "SP_ERROR" And _
                               loDS.Tables(0).Columns(1).Caption = "SP_SUB1" And _
                               loDS.Tables(0).Columns(2).Caption = "SP_SUB2" Then
                                'Roll Back SQL Transaction when error occured
                                loTrans.Rollback()
                                lsMsgTypeCode = loDS.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = loDS.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = loDS.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                'Display error message instead of upper layer application
                                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                Return False
                            Else
                                loTrans.Rollback()
                                App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                                Return False
                            End If

                        Case Else
                            loTrans.Rollback()
                            App.ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""), "", "")
                            Return False
                    End Select
                Else
                    'Commit the SQL Transaction when data showing on screen
                    loTrans.Commit()
                    'return data found: set asReturnError = false
                    Return True
                End If

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                ' loTrans is Nothing only if the failure happened before BeginTransaction.
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                Return False
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                Return False
            Finally
                fsuCloseConnection()
                Cursor.Current = Cursors.Default
            End Try

            loDataAdapter = Nothing
            loDS = Nothing
        End Function

        ''' <summary>
        ''' Overload for a single command. It passes straight to the shared implementation, which
        ''' also accepts more than one table and any order of status columns.
        ''' </summary>
        Public Function RunSQL4HandlingMultipleTableReturn(ByVal aSqlCmd As SqlCommand, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
            Return RunSQL4HandlingMultipleTableReturnCoding(aSqlCmd, asResultReturnString, asResultReturnObject, abUseDefaultSQLCommandTimeout)
        End Function

        ''' <summary>
        ''' Overload for a batch of commands. As in RunSQLBatch, element 0 of the array is skipped
        ''' by the shared implementation.
        ''' </summary>
        Public Function RunSQL4HandlingMultipleTableReturn(ByVal aSqlCmd4Batch() As SqlCommand, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean
            Return RunSQL4HandlingMultipleTableReturnCoding(aSqlCmd4Batch, asResultReturnString, asResultReturnObject, abUseDefaultSQLCommandTimeout)
        End Function


        ''' <summary>
        ''' Takes the command as Object so that one body serves both overloads. Option Strict Off
        ''' lets members such as CommandTimeout and GetUpperBound be late-bound on it. Errors found
        ''' by ffnIsDSErrorFound cause a rollback, and the message is shown after the connection is
        ''' closed. The result is True only when the transaction was committed.
        ''' </summary>
        Private Function RunSQL4HandlingMultipleTableReturnCoding(ByVal aSqlCmd As Object, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

            Dim loDataAdapter As SqlDataAdapter
            Dim loDS As DataSet
            Dim lbError As Boolean = False
            Dim lbResult As Boolean = False
            Dim liIdx As Integer
            Dim lsMsgTypeCode, lsSubst1, lsSubst2 As String
            Dim loTrans As SqlTransaction

            lsSubst1 = ""
            lsSubst2 = ""

            Try
                Cursor.Current = Cursors.WaitCursor

                ' Open connection
                fsuOpenConnection()

                'Start Transaction
                loTrans = mSQLCnn.BeginTransaction()

                ' The command kind is chosen by comparing the runtime type's full name as a
                ' string. Types derived from SqlCommand, or other array types, fall through to the
                ' unsupported branch.
                If aSqlCmd.GetType().ToString = "System.Data.SqlClient.SqlCommand" Then
                    aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                    aSqlCmd.Connection = mSQLCnn
                    aSqlCmd.Transaction = loTrans

                    ' Create a DataAdapter object passing it the SqlCommand.
                    loDataAdapter = New SqlDataAdapter(aSqlCmd)
                    ' Create a DataSet object to hold the output.
                    loDS = New DataSet
                    ' Get DataSet
                    loDataAdapter.Fill(loDS)

                    'begin to process DS received behind the scene or keep on screen activated
                    lbError = ffnIsDSErrorFound(loDS, lsMsgTypeCode, lsSubst1, lsSubst2, asResultReturnString, asResultReturnObject)
                ElseIf aSqlCmd.GetType().ToString = "System.Data.SqlClient.SqlCommand[]" Then
                    ' Starts at 1 like RunSQLBatch, so the array's element 0 is never run.
                    For liIdx = 1 To aSqlCmd.GetUpperBound(0)
                        aSqlCmd(liIdx).CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                        aSqlCmd(liIdx).Connection = mSQLCnn
                        aSqlCmd(liIdx).Transaction = loTrans
                        ' Create a DataAdapter object passing it the SqlCommand.
                        loDataAdapter = New SqlDataAdapter(aSqlCmd(liIdx))
                        ' Create a DataSet object to hold the output.
                        loDS = New DataSet
                        ' Get DataSet
                        loDataAdapter.Fill(loDS)

                        'begin to process DS received behind the scene or keep on screen activated
                        lbError = ffnIsDSErrorFound(loDS, lsMsgTypeCode, lsSubst1, lsSubst2, asResultReturnString, asResultReturnObject)
                        ' The first command whose result holds an error stops the batch. Later
                        ' commands are not run, and the whole transaction is then rolled back
                        ' below.
                        If lbError Then
                            Exit For
                        End If
                    Next
                Else
                    ' Unsupported argument types leave through the shared message path with the
                    ' CONTADMIN text as the message.
                    lsMsgTypeCode = MsgText.GetText("CONTADMIN", "", "")
                    lbError = True
                    lbResult = False
                    ' GoTo out of a Try block still runs Finally, so the connection is closed
                    ' before the message is shown. This path ends with neither Commit nor
                    ' Rollback.
                    GoTo ErrorHandle
                End If

                ' With a batch, lbError reflects only the last command inspected. That is the
                ' failing one if the loop exited early, otherwise the final one.
                If lbError = True Then
                    'Roll Back SQL Transaction when error occured
                    loTrans.Rollback()
                    lbResult = False
                Else
                    'Commit the SQL Transaction when data showing on screen
                    loTrans.Commit()
                    lbResult = True
                End If

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                lbResult = False
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
                lbResult = False
            Finally
                fsuCloseConnection()
                Cursor.Current = Cursors.Default
            End Try

' Reached both by normal flow and from the unsupported-type branch. The message box is raised only
' after Finally has closed the connection and reset the cursor, so the database work is finished
' while the user reads it.
ErrorHandle:
            If lbError = True Then
                App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
            End If

            loDataAdapter = Nothing
            loDS = Nothing
            ' The exception paths set lbResult to False, so the caller receives False for
            ' exceptions, error rows and unsupported input alike.
            Return lbResult

        End Function

        ''' <summary>
        ''' Scans a DataSet for status columns and returns True when an error was found. SP_RETURN
        ''' fills both output values. SP_ERROR, SP_SUB1 and SP_SUB2 fill the message parts. Any
        ''' other column name counts as an error carrying the CONTADMIN text. Every value is taken
        ''' from row 0 of its table.
        ''' </summary>
        Private Function ffnIsDSErrorFound(ByVal ads As DataSet, ByRef asMsgTypeCode As String, ByRef asSubst1 As String, ByRef asSubst2 As String, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing) As Boolean
            Dim lbError As Boolean = False
            Dim lbResultReturn As Boolean = True
            Dim lsColName As String
            Dim lii, liJ As Integer

            ' A Nothing DataSet or one with no tables counts as no error, so a command with no
            ' result set is committed by the caller.
            If Not ads Is Nothing AndAlso ads.Tables.Count > 0 Then
                For lii = 0 To ads.Tables.Count - 1
                    For liJ = 0 To ads.Tables(lii).Columns.Count - 1
                        lsColName = ads.Tables(lii).Columns(liJ).Caption
                        ' Every column of the current table is visited even after an error is
                        ' seen. For columns (SP_ERROR, SP_SUB1, SP_SUB2) all three parts are
                        ' captured before the loop stops.
                        Select Case lsColName
                            Case "SP_RETURN"
                                ' The same value is given back twice: as a string, and unconverted
                                ' in asResultReturnObject for callers that need the original type.
                                ' A later table with SP_RETURN overwrites both.
                                asResultReturnString = ads.Tables(lii).Rows(0).Item(liJ).ToString
                                asResultReturnObject = ads.Tables(lii).Rows(0).Item(liJ)
                            Case "SP_ERROR"
                                asMsgTypeCode = ads.Tables(lii).Rows(0).Item(liJ).ToString
                                lbError = True
                            Case "SP_SUB1"
                                asSubst1 = ads.Tables(lii).Rows(0).Item(liJ).ToString
                                ' A substitution column on its own also marks an error, even
                                ' without SP_ERROR in the same table.
                                lbError = True
                            Case "SP_SUB2"
                                asSubst2 = ads.Tables(lii).Rows(0).Item(liJ).ToString
                                lbError = True
                            ' An unknown column also replaces any SP_ERROR code read earlier in
                            ' the same table. For columns (SP_ERROR, Extra) the message becomes
                            ' the CONTADMIN text.
                            Case Else
                                asMsgTypeCode = MsgText.GetText("CONTADMIN", "", "")
                                lbError = True
                        End Select
                    Next
                    ' Tables are checked in order, and the scan stops after the first table that
                    ' contained an error, so later tables are not read.
                    If lbError Then
                        Exit For
                    End If
                Next

                ' lbResultReturn ends True when an error was found. The name suggests the
                ' opposite, but the caller treats True as the signal to roll back.
                If lbError Then
                    lbResultReturn = True
                Else
                    lbResultReturn = False
                End If

            Else
                lbResultReturn = False
            End If

            Return lbResultReturn

        End Function

        ''' <summary>
        ''' Removes an entry from the form's system menu by position and redraws the menu bar. The
        ''' entry chosen is whatever sits last in that menu.
        ''' </summary>
        Public Sub DisableWinFormClose(ByVal aoForm As Form)
            Dim hWndMenu As Integer
            Dim difference As Integer
            hWndMenu = App.GetSystemMenu(aoForm.Handle.ToInt32(), 0) 'This code get the system menu for the form you want to remove the close button on
            ' The variable holds the item count. Positions start at 0, so with 7 items the entry
            ' at position 6 is removed.
            difference = App.GetMenuItemCount(hWndMenu)
            App.RemoveMenu(hWndMenu, difference - 1, App.MF_BYPOSITION Or App.MF_DISABLED) 'this code remove the close button from the system menu
            App.DrawMenuBar(aoForm.Handle.ToInt32())   'this code have been writen for re painting the form to hide the menu item
        End Sub 'DisableWinFormClose


        ''' <summary>
        ''' Builds a readable text form of a command: its CommandText followed by each parameter as
        ''' "name = value". The first parameter is separated by a space, the rest by CRLF, or by ",
        ''' " when abFeedCR is False.
        ''' </summary>
        Public Function GetSQLCommand(ByVal asqlCmd As SqlCommand, Optional ByVal abFeedCR As Boolean = True) As String
            Dim liIdx As Integer = 0
            Dim loSqlParam As SqlParameter
            Dim lsSqlCmd, lsFeedCRCode As String
            If abFeedCR Then
                lsFeedCRCode = vbCrLf
            Else
                lsFeedCRCode = ", "
            End If

            lsSqlCmd = asqlCmd.CommandText
            ' Example with abFeedCR False and parameters @a=1 and @b=DBNull: the result is
            ' CommandText, then " @a = " with App.Quote of "1", then ", @b = NULL".
            For Each loSqlParam In asqlCmd.Parameters
                liIdx = liIdx + 1
                With loSqlParam
                    Try
                        If liIdx = 1 Then
                            ' CStr throws on values it cannot convert, notably DBNull. The Catch
                            ' below then rebuilds the same fragment.
                            lsSqlCmd = lsSqlCmd & " " & .ParameterName & " = " & App.Quote(CStr(.Value), False)
                        Else
                            lsSqlCmd = lsSqlCmd & lsFeedCRCode & .ParameterName & " = " & App.Quote(CStr(.Value), False)
                        End If
                    Catch
                        ' Fallback path: DBNull becomes the bare word NULL, and any other value
                        ' goes through Convert.ToString before quoting. The separator choice is
                        ' repeated here with IIf because the Try part did not append anything.
                        lsSqlCmd = lsSqlCmd & IIf(liIdx = 1, " ", lsFeedCRCode) & .ParameterName & " = " & IIf(IsDBNull(.Value), "NULL", App.Quote(Convert.ToString(.Value), False))
                    End Try

                End With
            Next
            Return lsSqlCmd
        End Function

        ''' <summary>
        ''' Creates the shared connection again from msConnString when needed and opens it. Failures
        ''' are shown and swallowed, so the caller carries on and usually fails at its next step
        ''' (BeginTransaction or Fill), where its own Catch handles the error.
        ''' </summary>
        Private Sub fsuOpenConnection()

            Try
                If mSQLCnn Is Nothing Then
                    mSQLCnn = New SqlConnection(msConnString)
                End If
                ' Open is called without checking the state. This relies on every caller closing
                ' the connection in Finally. If it is already open, the exception is only shown in
                ' the error box.
                mSQLCnn.Open()


            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
            End Try
        End Sub

        ''' <summary>
        ''' Closes the shared connection unless it is missing or already closed, so it is harmless
        ''' after a failed open. Errors while closing are shown and not passed on.
        ''' </summary>
        Private Sub fsuCloseConnection()
            Try
                'Close connection
                If Not mSQLCnn Is Nothing AndAlso mSQLCnn.State <> ConnectionState.Closed Then
                    mSQLCnn.Close()
                End If

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
            End Try
        End Sub

        ''' <summary>
        ''' Fills a DataSet the caller supplies, giving each returned result set the table name
        ''' supplied in the same position. The fill runs in a transaction that is committed
        ''' afterwards. There is no return value: failures are only shown, and the DataSet may be
        ''' partly filled or unchanged.
        ''' </summary>
        Public Sub FillData(ByVal aCmd As SqlCommand, ByVal aDS As DataSet, ByVal ParamArray aDTName() As String)
            'handle Transaction
            Dim loDataAdapter As SqlDataAdapter
            Dim liIdx As Integer
            Dim loTrans As SqlTransaction
            Try
                Cursor.Current = Cursors.WaitCursor
                aCmd.CommandTimeout = ffnSQLCommandTimeout()
                aCmd.Connection = mSQLCnn

                ' Open connection
                fsuOpenConnection()
                ' The command must be enlisted in the transaction, as SqlClient requires for a
                ' connection with a pending local transaction.
                loTrans = mSQLCnn.BeginTransaction()
                aCmd.Transaction = loTrans

                loDataAdapter = New SqlDataAdapter(aCmd)
                For liIdx = 0 To aDTName.GetUpperBound(0)
                    ' The adapter names result sets "Table", "Table1", "Table2" and so on. Calling
                    ' FillData(cmd, ds, "Orders", "Lines") maps "Table" to Orders and "Table1" to
                    ' Lines. Result sets without a supplied name keep the default names.
                    loDataAdapter.TableMappings.Add("Table" & IIf(liIdx = 0, "", liIdx), aDTName(liIdx))
                Next
                ' Get DataSet
                loDataAdapter.Fill(aDS)
                ' Committing after a read-only fill only ends the transaction. Any changes made by
                ' the command are kept.
                loTrans.Commit()

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                If Not loTrans Is Nothing Then
                    loTrans.Rollback()
                End If
            Finally
                fsuCloseConnection()
                loDataAdapter = Nothing
                Cursor.Current = Cursors.Default
            End Try

        End Sub

        ''' <summary>
        ''' Runs the command with a data reader on whatever connection the caller attached. No
        ''' connection is assigned or opened here, so the command must already hold an open
        ''' connection, for example from OpenConnection. Only the first row is read. It returns
        ''' False and shows the message if an SP_ERROR column was present.
        ''' </summary>
        Public Function ExecuteSQL(ByVal aSqlCmd As SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

            Dim loDataReader As SqlDataReader
            Dim liIdx As Integer
            Dim lsMsgTypeCode, lsSubst1, lsSubst2 As String

            Try
                Cursor.Current = Cursors.WaitCursor
                aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)

                ' No transaction is started here, and the connection is left open afterwards,
                ' unlike the adapter-based methods.
                loDataReader = aSqlCmd.ExecuteReader
                ' Columns are matched by name in any order. For example, a first row with
                ' SP_RETURN=5 and no SP_ERROR sets asResult to "5" and returns True.
                If loDataReader.Read() Then
                    For liIdx = 0 To loDataReader.FieldCount - 1
                        If loDataReader.GetName(liIdx) = "SP_ERROR" Then
                            ' GetString requires the column to be a string type. A numeric
                            ' SP_ERROR or SP_SUB column throws and is reported through the Catch
                            ' as False.
                            lsMsgTypeCode = loDataReader.GetString(liIdx)

                        ElseIf loDataReader.GetName(liIdx) = "SP_SUB1" Then
                            lsSubst1 = loDataReader.GetString(liIdx)

                        ElseIf loDataReader.GetName(liIdx) = "SP_SUB2" Then
                            lsSubst2 = loDataReader.GetString(liIdx)

                        ElseIf loDataReader.GetName(liIdx) = "SP_RETURN" Then
                            asResult = Convert.ToString(loDataReader.GetValue(liIdx))
                        End If
                    Next liIdx
                End If
                ' Success depends only on whether SP_ERROR was seen. No rows, or a row without
                ' that column, counts as success.
                If IsNothing(lsMsgTypeCode) Then
                    Return True
                Else
                    App.ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                    Return False
                End If
            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                Return False
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                Return False
            Finally
                ' Only the reader is closed here. The connection stays in whatever state the
                ' caller left it.
                If Not loDataReader Is Nothing Then
                    loDataReader.Close()
                End If
                Cursor.Current = Cursors.Default
            End Try

        End Function


        ''' <summary>
        ''' Hands out the shared connection, opened if necessary, or Nothing after showing an error.
        ''' Because it is the same object the other methods close in their Finally blocks, the next
        ''' GetDataSet, RunSQL or FillData call will close it under the caller.
        ''' </summary>
        Public Function OpenConnection() As SqlConnection

            Try
                If mSQLCnn Is Nothing Then
                    mSQLCnn = New SqlConnection(msConnString)
                End If

                ' Unlike fsuOpenConnection this checks the state first, so calling it on an
                ' already open connection is allowed.
                If mSQLCnn.State <> ConnectionState.Open Then
                    mSQLCnn.Open()
                End If

                Return mSQLCnn

            Catch SQLError As SqlException
                ErrorHandler.ShowErrorBox(SQLError, False)
                Return Nothing
            Catch Err As Exception       'Catch any error 
                ErrorHandler.ShowErrorBox(Err, False)     'Igonre all exception
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Picks a command timeout from the company parameters: DSQLTIMEOUT by default, ESQLTIMEOUT
        ''' when False is passed. An empty parameter gives 1800. The result is declared as a String
        ''' and converted when it is assigned to CommandTimeout, which counts seconds.
        ''' </summary>
        Public Function ffnSQLCommandTimeout(Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As String
            Dim lsDefault As String

            If abUseDefaultSQLCommandTimeout Then
                lsDefault = CompanyPar.GetValue("DSQLTIMEOUT")
            Else
                lsDefault = CompanyPar.GetValue("ESQLTIMEOUT")
            End If

            ' With an empty parameter the result is 1800, which is 30 minutes once used as
            ' CommandTimeout. A non-numeric parameter only fails at the caller's CommandTimeout
            ' assignment, where the caller's Catch reports it.
            Return IIf(lsDefault = "", 1800, lsDefault)
        End Function
    End Module
End Namespace
