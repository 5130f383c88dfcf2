' Shared application services for a Windows Forms client: one SQL Server connection configured
' from ERPSP.ini, data-access helpers, status-bar and message-box feedback, binding converters,
' mail sending, PDF stamping and small utilities. GetConnection must run first, because it builds
' the connection string and the shared connection that most data methods reuse. Each of those
' methods opens that connection, runs its command through a SqlDataAdapter or reader, and closes
' it again in Finally. Stored procedures report outcomes through result columns named SP_RETURN,
' SP_ERROR, SP_SUB1 and SP_SUB2, which the RunSQL family reads to decide between commit and
' rollback and to pick the message code that ShowMsgBox displays. In the data methods, failures
' are reported through ErrorHandler.ShowErrorBox and turned into a Nothing or False result, so
' callers test the return value.
Option Explicit On 

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Web.Mail
Imports System.IO
Imports System.Text
Imports iTextSharp.text 
Imports iTextSharp.text.pdf 
Imports SqlLog
Imports Library
Imports Janus.Windows.GridEX

Namespace Library
''' <summary>
''' Module members are shared across the whole process, so the connection, panels and identifiers
''' below exist once and are seen by every caller.
''' </summary>
Public Module App
    ''' <summary>
    ''' Win32 window-menu functions, used here by DisableWinFormClose; window handles are passed as
    ''' 32-bit Integers through Handle.ToInt32.
    ''' </summary>
    Public Declare Function GetSystemMenu Lib "user32" _
      (ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer

    Public Declare Function GetMenuItemCount Lib "user32" _
      (ByVal hMenu As Integer) As Integer

    Public Declare Function RemoveMenu Lib "user32" _
       (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer

    Public Declare Function DrawMenuBar Lib "user32" _
       (ByVal hwnd As Integer) As Integer

    ''' <summary>
    ''' MF_BYPOSITION makes RemoveMenu read its second argument as a zero-based position instead of
    ''' a command id; DisableWinFormClose combines it with MF_DISABLED.
    ''' </summary>
    Public Const MF_BYPOSITION As Long = &H400
    Public Const MF_DISABLED As Long = &H2

    Public RuntimeFlag As Boolean = False
    ''' <summary>
    ''' Built once by fsuGetConnString inside GetConnection; fsuOpenConnection and OpenConnection
    ''' use it to recreate mSQLCnn if that is Nothing.
    ''' </summary>
    Private msConnString As String
    ''' <summary>
    ''' The one connection shared by the data methods. Each method opens it at the start of a call
    ''' and closes it in Finally, so it is normally Closed between calls, and a command's Connection
    ''' can be assigned before the open.
    ''' </summary>
    Private mSQLCnn As SqlConnection
    ''' <summary>
    ''' Refilled from Environment.OSVersion on each call to GetPlatformName or GetPlatformID.
    ''' </summary>
    Private osInfo As OperatingSystem
    Private mImageList As System.Windows.Forms.ImageList
    Private mErrorMsgPanel As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Icon built lazily from image 12 of ImageList by SetErrorMsgPanel and cleared whenever
    ''' ImageList is replaced.
    ''' </summary>
    Private mErrorIcon As System.Drawing.Icon
    Private mToolTipPanel As System.Windows.Forms.StatusBarPanel
    Private mStatusPanel As System.Windows.Forms.StatusBarPanel
    Private mMainReference As Object

    Public currentdomain As AppDomain
    Public DebugMode As Boolean
    Public WorkCentreName As String
    Public WorkCentreCode As String = ""
    Public MachineCode As String
    Public MachineModel As String
    Public ShiftCode As String
    Public ShiftDesc As String
    Public TimeShiftCode As String
    Public TimeShiftDesc As String
    Public SupplierTypeCode As String
    ''' <summary>
    ''' Both are set as side effects of fsuGetConnString, so DatabaseName and InstanceName stay
    ''' Nothing until GetConnection has run.
    ''' </summary>
    Private msDatabaseName As String
    Private msInstanceName As String

    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return mImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            ' Dropping the cached icon forces SetErrorMsgPanel to rebuild it from the new list on
            ' its next non-empty message.
            mImageList = Value
            mErrorIcon = Nothing
        End Set
    End Property


    Public Property ErrorMsgPanel() As System.Windows.Forms.StatusBarPanel
        Get
            Return mErrorMsgPanel
        End Get
        Set(ByVal Value As System.Windows.Forms.StatusBarPanel)
            mErrorMsgPanel = Value
        End Set
    End Property


    Public Property ToolTipPanel() As System.Windows.Forms.StatusBarPanel
        Get
            Return mToolTipPanel
        End Get
        Set(ByVal Value As System.Windows.Forms.StatusBarPanel)
            mToolTipPanel = Value
        End Set
    End Property

    Public Property StatusPanel() As System.Windows.Forms.StatusBarPanel
        Get
            Return mStatusPanel
        End Get
        Set(ByVal Value As System.Windows.Forms.StatusBarPanel)
            mStatusPanel = Value
        End Set
    End Property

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

    Public ReadOnly Property InstanceName() As String
        Get
            Return msInstanceName
        End Get
    End Property


    ''' <summary>
    ''' Registers the process-wide error handlers. Application.ThreadException only replaces the
    ''' default Windows Forms error dialog when it is attached before the message loop starts, so
    ''' this belongs early in startup.
    ''' </summary>
    Sub Initialize()
        currentdomain = AppDomain.CurrentDomain

        'Catch all unhandled exceptions in the UI thread by creating a Handler
        AddHandler currentdomain.UnhandledException, AddressOf Library.App.MyExceptionHandler
        ' The AppDomain handler receives exceptions no code caught on any thread, and the
        ' ThreadException handler receives exceptions raised in UI event handlers; both send them
        ' to ShowErrorBox without rethrowing.
        AddHandler Application.ThreadException, AddressOf Library.App.MyThreadHandler

    End Sub

    ''' <summary>
    ''' Reads ERPSP.ini from the executable's folder, builds the shared connection and opens it once
    ''' to prove the settings work. Finally closes it again, so True means the server was reachable,
    ''' not that the connection is left open. False follows an error box, for example when the
    ''' server, catalog or credentials in the ini are wrong.
    ''' </summary>
    Public Function GetConnection() As Boolean

        Try
            ' Other data calls depend on this line having run: fsuOpenConnection rebuilds the
            ' connection from msConnString, which stays Nothing until here.
            msConnString = fsuGetConnString(Application.StartupPath & "\ERPSP.ini")
            mSQLCnn = New SqlConnection(msConnString)
            mSQLCnn.Open()
            Return True
        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            Return False
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return False
        Finally
            fsuCloseConnection()
        End Try

    End Function

    ''' <summary>
    ''' Fires for exceptions that no handler caught; the runtime may still end the process
    ''' afterwards, so this handler only reports the error.
    ''' </summary>
    Public Sub MyExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim ex As Exception
        ex = CType(e.ExceptionObject, Exception)
        ErrorHandler.ShowErrorBox(ex, False)
    End Sub

    ''' <summary>
    ''' Receives exceptions from UI-thread event handlers; once ShowErrorBox returns, Windows Forms
    ''' carries on with the message loop.
    ''' </summary>
    Public Sub MyThreadHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        ErrorHandler.ShowErrorBox(e.Exception, False)
    End Sub

    ' The first two procedures manage String/DateTime bindings.
    Public Sub ConvertDateToStringHandler(ByVal sender As Object, _
                      ByVal e As ConvertEventArgs)
        ' Format handler for a Binding: turns the bound DateTime into the current culture's short
        ' date text. A DBNull value fails the cast and is only reported, leaving e.Value
        ' unchanged.
        Try
            'Don't need to check for data type because it is binded as a DateTime
            e.Value = CType(e.Value, Date).ToShortDateString
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Parse counterpart: text that IsDate accepts becomes a Date, and any other text, including an
    ''' empty box, is passed on unchanged as a string.
    ''' </summary>
    Public Sub ConvertStringToDateHandler(ByVal sender As Object, _
                    ByVal e As ConvertEventArgs)
        Try
            If IsDate(e.Value) Then
                e.Value = CType(e.Value, Date)
            End If
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Formats an Integer field as text; a DBNull or non-numeric value raises in the cast and only
    ''' shows an error box, leaving e.Value as it was.
    ''' </summary>
    Public Sub ConvertIntToStringHandler(ByVal sender As Object, _
                 ByVal e As ConvertEventArgs)
        Try
            e.Value = CType(e.Value, Integer).ToString()
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Parse side: CType accepts numeric text and rounds fractions to even, following VB rules, so
    ''' "2.5" becomes 2 and "3.5" becomes 4; empty or alphabetic text raises and is reported.
    ''' </summary>
    Public Sub ConvertStringToIntHandler(ByVal sender As Object, _
                  ByVal e As ConvertEventArgs)
        Try
            e.Value = CType(e.Value, Integer)
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a nullable bit column to a check box value: DBNull becomes False, so a row with no
    ''' value shows unchecked.
    ''' </summary>
    Public Sub ConvertBitToBooleanHandler(ByVal sender As Object, _
                 ByVal e As ConvertEventArgs)
        Try
            If e.Value Is DBNull.Value Then
                e.Value = False
            Else
                e.Value = CType(e.Value, Boolean)
            End If
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes 1 or 0 back instead of a Boolean, so the source column receives an integer.
    ''' </summary>
    Public Sub ConvertBooleanToBitHandler(ByVal sender As Object, _
                  ByVal e As ConvertEventArgs)
        Try
            If CType(e.Value, Boolean) Then
                e.Value = 1
            Else
                e.Value = 0
            End If
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Inverted pair with ConvertBooleanToBitHandler2, for a control that shows the opposite of the
    ''' stored bit. DBNull or a False value, which compares equal to 0, gives True; a True value
    ''' gives Not True, that is False.
    ''' </summary>
    Public Sub ConvertBitToBooleanHandler2(ByVal sender As Object, _
                ByVal e As ConvertEventArgs)
        Try
            If e.Value Is DBNull.Value OrElse e.Value = 0 Then
                e.Value = True
            Else
                e.Value = CType(Not e.Value, Boolean)
            End If

        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses the inversion on the way back: a checked control stores 0 and an unchecked one
    ''' stores 1, so the two handlers return a stored value to the source unchanged.
    ''' </summary>
    Public Sub ConvertBooleanToBitHandler2(ByVal sender As Object, _
                 ByVal e As ConvertEventArgs)
        Try
            If CType(e.Value, Boolean) Then
                e.Value = 0
            Else
                e.Value = 1
            End If
        Catch ex As Exception
            ErrorHandler.ShowErrorBox(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SQL Server connection string from four keys of the [Database] section. Missing keys
    ''' default to empty text, which leaves those parts blank instead of failing here, so a wrong
    ''' setting only shows up when the connection is opened.
    ''' </summary>
    Private Function fsuGetConnString(ByVal asfileName As String) As String

        Dim mIniFile As New IniFile(asfileName)

        Dim lsLocalServer As String
        Dim lsDBName As String
        Dim lsUserID As String
        Dim lsPassword As String
        Dim lsConnString As String

        ' Read the ini file for connection info
        lsLocalServer = mIniFile.GetString("Database", "LocalServer", String.Empty)
        lsDBName = mIniFile.GetString("Database", "DBName", String.Empty)
        ' Captured here so the two read-only properties can expose the database and server without
        ' parsing the connection string.
        msDatabaseName = lsDBName
        msInstanceName = lsLocalServer
        lsUserID = mIniFile.GetString("Database", "UID", String.Empty)
        lsPassword = mIniFile.GetString("Database", "PWD", String.Empty)

        ' Example: LocalServer SRV1\INST and DBName ERP give "Data Source=SRV1\INST; Initial
        ' Catalog=ERP; User ID=..; Password=..", which uses SQL Server authentication.
        lsConnString = "Data Source=" & lsLocalServer & _
                        "; Initial Catalog=" & lsDBName & _
                        "; User ID=" & lsUserID & _
                        "; Password=" & lsPassword

        Return lsConnString

    End Function

    ''' <summary>
    ''' Runs a query without a transaction and returns all of its result sets in a CustDataSet that
    ''' also records the command. On any failure it shows the error box and returns Nothing, so
    ''' callers test for Nothing before reading Tables(0).
    ''' </summary>
    Public Function GetDataSet(ByVal aSqlCmd As SqlClient.SqlCommand) As CustDataSet

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As CustDataSet

        Try

            ' The command goes to SqlLog.MDBLog.ParserSqlCommand first, so it is handed over even
            ' if the database call later fails.
            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            ' ffnSQLCommandTimeout returns text; VB's implicit conversion turns it into the
            ' Integer number of seconds that CommandTimeout needs.
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout()
            ' Assigning a closed connection is allowed, because a SqlCommand only needs it open
            ' when it executes.
            aSqlCmd.Connection = mSQLCnn

            fsuOpenConnection()

            oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
            oDataSet = New CustDataSet()
            oDataSet.SqlCommand = aSqlCmd

            ' Fill names the result sets Table, Table1, Table2 and so on, and the columns take the
            ' names the query returns.
            oSqlDAdapter.Fill(oDataSet)
            Return oDataSet

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            Return Nothing
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return Nothing
        Finally
            ' Runs on success and failure alike, so the shared connection is closed before the
            ' next data call opens it again.
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Function
    ''' <summary>
    ''' Same steps as GetDataSet; neither method begins a transaction, so both return the same
    ''' result for the same command.
    ''' </summary>
    Public Function GetDataSet_No_Tran(ByVal aSqlCmd As SqlClient.SqlCommand) As CustDataSet

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As CustDataSet

        Try

            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout()
            aSqlCmd.Connection = mSQLCnn

            fsuOpenConnection()
            oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
            oDataSet = New CustDataSet()

            oDataSet.SqlCommand = aSqlCmd

            oSqlDAdapter.Fill(oDataSet)

            Return oDataSet

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            Return Nothing
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return Nothing
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Like GetDataSet, but inside a transaction, and it reads the first result set for the
    ''' SP_ERROR protocol. When the first one to three columns are SP_ERROR, SP_SUB1 and SP_SUB2 in
    ''' that order, the transaction is rolled back, the message is shown and asResult is False; any
    ''' other shape commits and sets asResult True. The dataset is returned either way, so callers
    ''' must test asResult, not Nothing, to detect a stored-procedure error.
    ''' </summary>
    Public Function GetDataSetWithReturnError(ByVal aSqlCmd As SqlClient.SqlCommand, ByRef asResult As Boolean) As CustDataSet

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As CustDataSet
        Dim s_sp_error, s_sp_sub1, s_sp_sub2 As String
        Dim oSqlTrans As SqlClient.SqlTransaction = Nothing

        Try
            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout()
            aSqlCmd.Connection = mSQLCnn

            fsuOpenConnection()

            oSqlTrans = mSQLCnn.BeginTransaction
            aSqlCmd.Transaction = oSqlTrans

            oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
            oDataSet = New CustDataSet()

            oDataSet.SqlCommand = aSqlCmd

            oSqlDAdapter.Fill(oDataSet)
            If Not oDataSet Is Nothing Then
                If oDataSet.Tables.Count > 0 Then
                    ' The column count selects the expected shape. Only captions are checked and
                    ' values come from the first row, so an error result set with no rows raises
                    ' and ends in the Catch.
                    Select Case oDataSet.Tables(0).Columns.Count
                        Case 1
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" Then
                                s_sp_error = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                asResult = False
                            Else
                                asResult = True
                            End If
                        Case 2
                            ' Example: columns SP_ERROR and SP_SUB1 holding E100 and 42 roll back
                            ' and show message E100, with the backtick placeholder replaced by 42.
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" Then
                                s_sp_error = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                s_sp_sub1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                asResult = False
                            Else
                                asResult = True
                            End If
                        Case 3
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" And oDataSet.Tables(0).Columns.Item(2).Caption = "SP_SUB2" Then
                                s_sp_error = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                s_sp_sub1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                s_sp_sub2 = oDataSet.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                asResult = False
                            Else
                                asResult = True
                            End If
                        Case Else
                            asResult = True
                    End Select
                    ' Commit or rollback happens only after the result set has been read, so
                    ' anything the procedure wrote before selecting SP_ERROR is undone.
                    If asResult Then
                        oSqlTrans.Commit()
                    Else
                        oSqlTrans.Rollback()
                        ' Unset substitutions are still Nothing, which VB compares equal to an
                        ' empty string, so ShowMsgBox leaves their placeholders untouched.
                        ShowMsgBox(s_sp_error, s_sp_sub1, s_sp_sub2)
                    End If
                Else
                    ' A command that returns no result set at all counts as success and is
                    ' committed.
                    oSqlTrans.Commit()
                    asResult = True
                End If
            Else
                asResult = True
            End If
            Return oDataSet

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            ' oSqlTrans is still Nothing when the failure comes before the transaction exists, for
            ' example when BeginTransaction raises because the connection did not open.
            If Not oSqlTrans Is Nothing Then
                oSqlTrans.Rollback()
            End If
            Return Nothing
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            If Not oSqlTrans Is Nothing Then
                oSqlTrans.Rollback()
            End If
            Return Nothing
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Runs a command in its own transaction. It commits only when the first result set is a single
    ''' SP_RETURN column or when there is no result set; every other shape rolls back and shows a
    ''' message. A procedure that ends with an ordinary SELECT is therefore treated as a failure
    ''' here. asResult receives SP_RETURN from the first row as text, and True is returned only on
    ''' commit.
    ''' </summary>
    Public Function RunSQL(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim oSqlTrans As SqlClient.SqlTransaction
        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As DataSet
        Dim llSuccess As Boolean = False
        Dim lsMsgTypeCode As String
        Dim lsSubst1 As String
        Dim lsSubst2 As String

        lsSubst1 = ""
        lsSubst2 = ""

        Try

            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            ' abUseDefaultSQLCommandTimeout False switches from the DSQLTIMEOUT company parameter
            ' to ESQLTIMEOUT.
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
            aSqlCmd.Connection = mSQLCnn

            fsuOpenConnection()

            ' Everything the command writes stays uncommitted until the checks below choose Commit
            ' or Rollback.
            oSqlTrans = mSQLCnn.BeginTransaction()
            aSqlCmd.Transaction = oSqlTrans


            oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
            oDataSet = New DataSet()

            oSqlDAdapter.Fill(oDataSet)

            If Not oDataSet Is Nothing Then
                If oDataSet.Tables.Count > 0 Then
                    Select Case oDataSet.Tables(0).Columns.Count
                        Case 1
                            ' Only a lone SP_RETURN column commits; its first-row value is copied
                            ' to asResult as text after the commit.
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_RETURN" Then
                                oSqlTrans.Commit()
                                asResult = oDataSet.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                llSuccess = True
                            ElseIf oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" Then
                                ' A lone SP_ERROR column carries just a message code, which is
                                ' shown with no substitutions.
                                oSqlTrans.Rollback()
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ' Any unrecognised single column ends here. For example, a query
                                ' returning one column named Qty is rolled back and the CONTADMIN
                                ' text is shown.
                                oSqlTrans.Rollback()
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 2
                            ' Captions must match by position as well as by name: SP_SUB1 placed
                            ' before SP_ERROR fails this test and falls to the rollback in the
                            ' Else.
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" Then
                                oSqlTrans.Rollback()
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                oSqlTrans.Rollback()
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 3
                            ' Example: E200, A1 and 5 in SP_ERROR, SP_SUB1 and SP_SUB2 show
                            ' message E200 with the backtick replaced by A1 and the tilde by 5.
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" And oDataSet.Tables(0).Columns.Item(2).Caption = "SP_SUB2" Then
                                oSqlTrans.Rollback()
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = oDataSet.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                oSqlTrans.Rollback()
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        ' Four or more columns never match the protocol, so they always roll back.
                        Case Else
                            oSqlTrans.Rollback()
                            ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                            llSuccess = False
                    End Select
                Else
                    ' No result set means the command only changed data; that work is committed
                    ' and counts as success.
                    oSqlTrans.Commit()
                    llSuccess = True
                End If
            Else
                oSqlTrans.Commit()
                llSuccess = True
            End If

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            If Not oSqlTrans Is Nothing Then
                oSqlTrans.Rollback()
            End If
            ' Returning from a Catch still runs Finally, so the connection is closed on this path
            ' too.
            Return False
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            If Not oSqlTrans Is Nothing Then
                oSqlTrans.Rollback()
            End If
            Return False
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

        ' Reached only when no exception was raised; llSuccess carries the commit or rollback
        ' decision made above.
        oSqlDAdapter = Nothing
        oDataSet = Nothing
        Return llSuccess

    End Function

    ''' <summary>
    ''' Reads the same result protocol as RunSQL but without a transaction. An SP_ERROR result is
    ''' only reported, and nothing the command already wrote is undone here.
    ''' </summary>
    Public Function RunSQL_no_trans_new(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As DataSet
        Dim llSuccess As Boolean = False
        Dim lsMsgTypeCode As String
        Dim lsSubst1 As String
        Dim lsSubst2 As String

        lsSubst1 = ""
        lsSubst2 = ""

        Try

            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
            aSqlCmd.Connection = mSQLCnn

            fsuOpenConnection()

            oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
            oDataSet = New DataSet()

            oSqlDAdapter.Fill(oDataSet)

            If Not oDataSet Is Nothing Then
                If oDataSet.Tables.Count > 0 Then
                    Select Case oDataSet.Tables(0).Columns.Count
                        Case 1
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_RETURN" Then
                                ' asResult gets the first row's SP_RETURN as text; a result set
                                ' with zero rows raises here and is reported by the Catch.
                                asResult = oDataSet.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                llSuccess = True
                            ElseIf oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 2
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 3
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" And oDataSet.Tables(0).Columns.Item(2).Caption = "SP_SUB2" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = oDataSet.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case Else
                            ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                            llSuccess = False
                    End Select
                Else
                    llSuccess = True
                End If
            Else
                llSuccess = True
            End If

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            Return False
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return False
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

        oSqlDAdapter = Nothing
        oDataSet = Nothing
        Return llSuccess

    End Function

    ''' <summary>
    ''' Runs several commands in one transaction and judges the outcome from the last command's
    ''' result set alone. Earlier result sets are discarded, so an SP_ERROR returned by a middle
    ''' command neither stops the loop nor causes a rollback unless it raises a SQL error. Commands
    ''' run from index 1 to the upper bound, so element 0 is not executed.
    ''' </summary>
    Public Function RunSQLBatch(ByVal aSqlCmd() As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim oSqlTrans As SqlClient.SqlTransaction
        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As DataSet
        Dim li As Integer
        Dim llSuccess As Boolean = False
        Dim lsMsgTypeCode As String
        Dim lsSubst1 As String = ""
        Dim lsSubst2 As String = ""

        Try

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            fsuOpenConnection()

            ' BeginTransaction needs an open connection, so fsuOpenConnection must come first; if
            ' the open failed, this line raises and the Catch reports it.
            oSqlTrans = mSQLCnn.BeginTransaction()

            ' Example: an array declared with upper bound 3 runs elements 1, 2 and 3. An array
            ' with upper bound 0 runs nothing, leaves oDataSet Nothing, and commits an empty
            ' transaction that returns True.
            For li = 1 To aSqlCmd.GetUpperBound(0)

                aSqlCmd(li).CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                aSqlCmd(li).Connection = mSQLCnn
                ' Each command is enlisted in the shared transaction; SqlClient refuses to run a
                ' command on a connection with a pending local transaction unless the command's
                ' Transaction is set.
                aSqlCmd(li).Transaction = oSqlTrans

                oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd(li))
                oDataSet = New DataSet()

                oSqlDAdapter.Fill(oDataSet)

            Next

            ' From here the logic matches RunSQL, applied to the last command's results only.
            If Not oDataSet Is Nothing Then
                If oDataSet.Tables.Count > 0 Then
                    Select Case oDataSet.Tables(0).Columns.Count
                        Case 1
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_RETURN" Then
                                oSqlTrans.Commit()
                                asResult = oDataSet.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                llSuccess = True
                            ElseIf oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" Then
                                oSqlTrans.Rollback()
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                oSqlTrans.Rollback()
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 2
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" Then
                                oSqlTrans.Rollback()
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                oSqlTrans.Rollback()
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 3
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" And oDataSet.Tables(0).Columns.Item(2).Caption = "SP_SUB2" Then
                                oSqlTrans.Rollback()
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = oDataSet.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                oSqlTrans.Rollback()
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case Else
                            oSqlTrans.Rollback()
                            ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                            llSuccess = False
                    End Select
                Else
                    oSqlTrans.Commit()
                    llSuccess = True
                End If
            Else
                oSqlTrans.Commit()
                llSuccess = True
            End If

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            If Not oSqlTrans Is Nothing Then
                oSqlTrans.Rollback()
            End If
            Return False
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            If Not oSqlTrans Is Nothing Then
                oSqlTrans.Rollback()
            End If
            Return False
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

        oSqlDAdapter = Nothing
        oDataSet = Nothing
        Return llSuccess

    End Function

    ''' <summary>
    ''' Batch form without a transaction: commands 1 to the upper bound run in order, each keeping
    ''' what it wrote, and only the last command's result set is read for SP_RETURN or SP_ERROR. A
    ''' message shown for that result undoes none of the earlier commands.
    ''' </summary>
    Public Function RunSQLBatch_NoTrans(ByVal aSqlCmd() As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As DataSet
        Dim li As Integer
        Dim llSuccess As Boolean = False
        Dim lsMsgTypeCode As String
        Dim lsSubst1 As String = ""
        Dim lsSubst2 As String = ""

        Try

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            fsuOpenConnection()

            For li = 1 To aSqlCmd.GetUpperBound(0)

                aSqlCmd(li).CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                aSqlCmd(li).Connection = mSQLCnn

                oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd(li))
                oDataSet = New DataSet()

                oSqlDAdapter.Fill(oDataSet)

            Next

            ' oDataSet is Nothing only when the loop ran no command, and that counts as success.
            If Not oDataSet Is Nothing Then
                If oDataSet.Tables.Count > 0 Then
                    Select Case oDataSet.Tables(0).Columns.Count
                        Case 1
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_RETURN" Then
                                asResult = oDataSet.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                llSuccess = True
                            ElseIf oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 2
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 3
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" And oDataSet.Tables(0).Columns.Item(2).Caption = "SP_SUB2" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = oDataSet.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case Else
                            ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                            llSuccess = False
                    End Select
                Else
                    llSuccess = True
                End If
            Else
                llSuccess = True
            End If

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            Return False
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return False
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

        oSqlDAdapter = Nothing
        oDataSet = Nothing
        Return llSuccess

    End Function

    ''' <summary>
    ''' Entry point for one command. The work is shared with the array overload through
    ''' RunSQL4HandlingMultipleTableReturnCoding, which, unlike RunSQL, reads every column of every
    ''' result set.
    ''' </summary>
    Public Function RunSQL4HandlingMultipleTableReturn(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim llSuccess As Boolean = False

        llSuccess = RunSQL4HandlingMultipleTableReturnCoding(aSqlCmd, asResultReturnString, asResultReturnObject, abUseDefaultSQLCommandTimeout)

        Return llSuccess

    End Function

    ''' <summary>
    ''' Array overload: commands run from index 1 and stop at the first one whose results contain
    ''' SP_ERROR, SP_SUB1, SP_SUB2 or any column other than SP_RETURN. Earlier commands are not
    ''' undone, because no transaction is used.
    ''' </summary>
    Public Function RunSQL4HandlingMultipleTableReturn(ByVal aSqlCmd4Batch() As SqlClient.SqlCommand, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim llSuccess As Boolean = False

        llSuccess = RunSQL4HandlingMultipleTableReturnCoding(aSqlCmd4Batch, asResultReturnString, asResultReturnObject, abUseDefaultSQLCommandTimeout)

        Return llSuccess

    End Function

    ''' <summary>
    ''' Takes the command as Object so one body serves both overloads; CommandTimeout, Connection
    ''' and GetUpperBound are resolved by late binding at run time, which relies on Option Strict
    ''' Off. It neither logs to SqlLog nor uses a transaction, and a flagged result's message is
    ''' shown only after Finally has closed the connection.
    ''' </summary>
    Private Function RunSQL4HandlingMultipleTableReturnCoding(ByVal aSqlCmd As Object, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As DataSet
        Dim llSuccess As Boolean = False
        Dim llIsDSErrorFound As Boolean = False
        Dim lsMsgTypeCode As String
        Dim lsSubst1 As String = ""
        Dim lsSubst2 As String = ""
        Dim li As Integer

        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            fsuOpenConnection()

            ' The full type name chooses the path: a single SqlCommand or an array of them. A
            ' value of any other type takes the Else branch, and Nothing raises on GetType and is
            ' reported by the Catch.
            If aSqlCmd.GetType.ToString = "System.Data.SqlClient.SqlCommand" Then

                aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                aSqlCmd.Connection = mSQLCnn

                oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
                oDataSet = New DataSet()

                oSqlDAdapter.Fill(oDataSet)

                ' ffnIsDSErrorFound returns True when it found an error column, whatever its
                ' internal variable is called, and it fills the message code and substitutions
                ' through its ByRef arguments.
                llIsDSErrorFound = ffnIsDSErrorFound(oDataSet, lsMsgTypeCode, lsSubst1, lsSubst2, asResultReturnString, asResultReturnObject)

            ElseIf aSqlCmd.GetType.ToString = "System.Data.SqlClient.SqlCommand[]" Then

                ' As in RunSQLBatch, element 0 of the array is skipped.
                For li = 1 To aSqlCmd.GetUpperBound(0)

                    aSqlCmd(li).CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
                    aSqlCmd(li).Connection = mSQLCnn

                    oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd(li))
                    oDataSet = New DataSet()

                    oSqlDAdapter.Fill(oDataSet)

                    llIsDSErrorFound = ffnIsDSErrorFound(oDataSet, lsMsgTypeCode, lsSubst1, lsSubst2, asResultReturnString, asResultReturnObject)

                    ' Stopping at the first flagged command keeps its message code and
                    ' substitutions from being overwritten by later commands.
                    If llIsDSErrorFound Then
                        Exit For
                    End If

                Next

            Else
                ' An unsupported argument type uses the CONTADMIN text as the message code. GoTo
                ' leaves the Try, Finally still closes the connection, and the message is shown at
                ' goto_line.
                lsMsgTypeCode = MsgText.GetText("CONTADMIN", "", "")
                llIsDSErrorFound = True
                llSuccess = False
                GoTo goto_line
            End If

            If llIsDSErrorFound Then
                llSuccess = False
           
            Else
                llSuccess = True
            End If

        Catch oSqlException As SqlClient.SqlException
            ' The exception goes to ShowErrorBox; llIsDSErrorFound is normally still False at this
            ' point, so goto_line adds no second message.
            ErrorHandler.ShowErrorBox(oSqlException, False)
            llSuccess = False
            GoTo goto_line
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            llSuccess = False
            GoTo goto_line
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try
' Shared exit: any message box appears only after Finally has closed the connection, so the modal
' dialog does not keep the connection open.
goto_line:
        If llIsDSErrorFound Then
            ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
        End If
       
        oSqlDAdapter = Nothing
        oDataSet = Nothing
        Return llSuccess

    End Function

    ''' <summary>
    ''' Scans every column of each result set in order and returns True when it meets an error
    ''' column. SP_ERROR supplies the message code, SP_SUB1 and SP_SUB2 supply the substitutions,
    ''' and any caption other than SP_RETURN replaces the code with the CONTADMIN text. SP_RETURN
    ''' fills both return arguments from the first row, as text and as the raw value. The scan stops
    ''' after the first table that sets the flag but finishes that table's columns. Nothing, or a
    ''' dataset without tables, returns False.
    ''' </summary>
    Private Function ffnIsDSErrorFound(ByVal ads As DataSet, ByRef asMsgTypeCode As String, ByRef asSubst1 As String, ByRef asSubst2 As String, Optional ByRef asResultReturnString As Object = Nothing, Optional ByRef asResultReturnObject As Object = Nothing) As Boolean

        Dim llIsDSErrorFound As Boolean = False
        Dim llIsDSValid As Boolean = True
        Dim ls_Column_Headertext As String
        Dim li_Table_Counter As Integer
        Dim li_startTable_Counter As Integer
        Dim li_endTable_Counter As Integer
        Dim li_startColumn_Counter As Integer
        Dim li_endColumn_Counter As Integer
        Dim li_Column_Counter As Integer

        If Not ads Is Nothing Then

            If ads.Tables.Count > 0 Then

                li_startTable_Counter = 0
                li_endTable_Counter = ads.Tables.Count - 1

                ' Example: a table with columns SP_ERROR and SP_SUB1 holding E300 and B7 sets the
                ' code to E300 and asSubst1 to B7, then returns True. A table whose only column is
                ' SP_RETURN holding 15 sets the return string to "15" and returns False.
                For li_Table_Counter = li_startTable_Counter To li_endTable_Counter
                    li_startColumn_Counter = 0
                    li_endColumn_Counter = ads.Tables(li_Table_Counter).Columns.Count - 1
                    For li_Column_Counter = li_startColumn_Counter To li_endColumn_Counter

                        ls_Column_Headertext = ads.Tables(li_Table_Counter).Columns.Item(li_Column_Counter).Caption

                        If ls_Column_Headertext = "SP_RETURN" Then

                            asResultReturnString = ads.Tables(li_Table_Counter).Rows(0).Item(li_Column_Counter).ToString
                            asResultReturnObject = ads.Tables(li_Table_Counter).Rows(0).Item(li_Column_Counter)

                        ElseIf ls_Column_Headertext = "SP_ERROR" Then

                            asMsgTypeCode = ads.Tables(li_Table_Counter).Rows(0).Item(li_Column_Counter).ToString
                            llIsDSErrorFound = True

                        ElseIf ls_Column_Headertext = "SP_SUB1" Then

                            asSubst1 = ads.Tables(li_Table_Counter).Rows(0).Item(li_Column_Counter).ToString
                            llIsDSErrorFound = True


                        ElseIf ls_Column_Headertext = "SP_SUB2" Then

                            asSubst2 = ads.Tables(li_Table_Counter).Rows(0).Item(li_Column_Counter).ToString
                            llIsDSErrorFound = True


                        Else
                            ' Any other column, such as an ordinary data column, counts as an
                            ' error; if it follows SP_ERROR in the same table, it overwrites the
                            ' code read there.
                            asMsgTypeCode = MsgText.GetText("CONTADMIN", "", "")
                            llIsDSErrorFound = True
                        End If

                    Next
                    If llIsDSErrorFound Then
                        Exit For
                    End If
                Next

                ' The value returned is the error flag itself: True means an error was found and
                ' leads the caller to fail.
                If llIsDSErrorFound Then
                    llIsDSValid = True  'in fact is the data valqid check need new variable, but this is to minimize the rename effect
                Else
                    llIsDSValid = False
                End If

            Else
                llIsDSValid = False
            End If

        Else
            llIsDSValid = False
        End If

        Return llIsDSValid

    End Function

    ''' <summary>
    ''' Removes the last item of the form's window menu by position; in the standard window menu
    ''' that item is Close, and Windows then also disables the title-bar close button. Example: a
    ''' menu of seven items loses position 6.
    ''' </summary>
    Public Sub DisableWinFormClose(ByVal aoForm As System.Windows.Forms.Form)

        Dim lhMenu As Integer
        Dim liMenuItemCount As Integer

        ' bRevert 0 returns the window's current menu for editing instead of restoring the default
        ' copy.
        lhMenu = GetSystemMenu(aoForm.Handle.ToInt32, 0)
        liMenuItemCount = GetMenuItemCount(lhMenu)

        RemoveMenu(lhMenu, liMenuItemCount - 1, _
          MF_BYPOSITION Or MF_DISABLED)

        ' Force a redraw.
        DrawMenuBar(aoForm.Handle.ToInt32)
    End Sub

    Public Function GetSQLCommand(ByVal asqlCmd As SqlClient.SqlCommand, Optional ByVal abFeedCR As Boolean = True) As String

        Dim lisqlParam As SqlClient.SqlParameter
        Dim leParamEnumerator As IEnumerator
        Dim liParamCounter As Integer = 0
        Dim lsSQLCommand As String
        Dim lsConsol As String

        ' The command is also passed to SqlLog before rendering, as in the data methods.
        SqlLog.MDBLog.ParserSqlCommand(asqlCmd)

        If abFeedCR Then
            lsConsol = vbCrLf
        Else
            lsConsol = ", "
        End If

        lsSQLCommand = asqlCmd.CommandText

        Try

            leParamEnumerator = asqlCmd.Parameters.GetEnumerator

            While leParamEnumerator.MoveNext

                lisqlParam = leParamEnumerator.Current
                liParamCounter = liParamCounter + 1

                With lisqlParam

                    ' A parameter whose value cannot become a string directly, such as DBNull, is
                    ' written in the Catch, DBNull as NULL, instead of stopping the rendering.
                    Try

                        ' The first parameter follows the command text after a single space, and
                        ' later ones use the separator chosen above.
                        If liParamCounter = 1 Then
                            lsSQLCommand = lsSQLCommand & " " & .ParameterName & " = " & Quote(.Value)
                        Else
                            lsSQLCommand = lsSQLCommand & lsConsol & .ParameterName & " = " & Quote(.Value)
                        End If

                    Catch ex As System.Exception
                        'Passing through "Collections.Generic.KeyValuePair`2"
                        lsSQLCommand = lsSQLCommand & IIf(liParamCounter = 1, " ", lsConsol) & .ParameterName & " = " & IIf(IsDBNull(.Value), "NULL", Quote(Convert.ToString(.Value)))
                    End Try

                End With

            End While

        Finally

            ' A collection enumerator may or may not implement IDisposable, so Dispose is called
            ' only when the interface is present.
            If TypeOf leParamEnumerator Is IDisposable Then

                CType(leParamEnumerator, IDisposable).Dispose()

            End If

        End Try

        Return (lsSQLCommand)

    End Function

    Public Function ShowMsgBox(ByVal asMsgTextCode As String, Optional ByVal asSubst1 As String = "", Optional ByVal asSubst2 As String = "") As MsgBoxResult

        Dim lsMsgText As String

        Dim loRow As DataRowView = MsgText.GetRow(asMsgTextCode)
        lsMsgText = MsgText.GetText(asMsgTextCode, "", "")

        ' Placeholders are single characters: every backtick takes asSubst1 and every tilde takes
        ' asSubst2. Example: "Item ` has only ~ left" with A1 and 3 becomes "Item A1 has only 3
        ' left". An empty substitution leaves its placeholder in the text.
        If asSubst1 <> "" Then
            lsMsgText = Replace(lsMsgText, "`", asSubst1)
        End If

        If asSubst2 <> "" Then
            lsMsgText = Replace(lsMsgText, "~", asSubst2)
        End If

        If loRow Is Nothing Then
            Dim lsCaption As String = MsgText.GetText("ATTENTION", "", "")
            Return MsgBox(lsMsgText, MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, lsCaption)
        End If

        ' The category is compared as text, and the matching Case returns the button the user
        ' pressed: OK for E and I, Yes or No for Q.
        Select Case loRow.Item("MSGT_CategoryCode")
            Case "E"
                Dim lsCaption As String = MsgText.GetText("ERROR", "", "")
                Return MsgBox(lsMsgText, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, lsCaption)
            Case "I"
                Dim lsCaption As String = MsgText.GetText("INFORM", "", "")
                Return MsgBox(lsMsgText, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly + MsgBoxStyle.Information, lsCaption)
            Case "Q"
                Dim lsCaption As String = MsgText.GetText("QUESTION", "", "")
                Return MsgBox(lsMsgText, MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo, lsCaption)
        End Select

    End Function

    ''' <summary>
    ''' Logs an exception through SP.ErrorLogAdd and RunSQL, except when it was raised by a method
    ''' named Rollback. Any failure while logging is swallowed, so reporting an error does not raise
    ''' a new one. No Return statement is reached, so the result is always the Boolean default
    ''' False.
    ''' </summary>
    Public Function WriteError(ByVal aException As System.Exception) As Boolean

        Dim loSqlCmd As SqlClient.SqlCommand

        Try
            ' TargetSite is Nothing for an exception that was never thrown; the
            ' NullReferenceException that follows is absorbed by the empty Catch.
            If (aException.TargetSite.Name <> "Rollback") Then
                loSqlCmd = SP.ErrorLogAdd(aException.Source, _
                aException.TargetSite.Name, _
                aException.Message, _
                aException.StackTrace)
                Dim myvar As Object = Nothing
                RunSQL(loSqlCmd, myvar)
            End If
        Catch oException As System.Exception
        End Try
    End Function
    ''' <summary>
    ''' SQL variant: it forces the shared connection closed, reopens it with OpenConnection and runs
    ''' the log command directly with ExecuteNonQuery. It does not go through RunSQL, so no
    ''' transaction, timeout setting or result protocol applies. The SqlException's Procedure is
    ''' logged where the other overload logs TargetSite.Name. Errors are swallowed, and the function
    ''' returns the Boolean default False.
    ''' </summary>
    Public Function WriteError(ByVal aSqlException As SqlClient.SqlException) As Boolean

        Dim loSqlCmd As SqlClient.SqlCommand

        Try

            ' Repeats the close until the state reads Closed, for example when a failed command
            ' left the connection Open or Broken.
            While (Not mSQLCnn Is Nothing AndAlso mSQLCnn.State <> ConnectionState.Closed)
                fsuCloseConnection()
            End While

            loSqlCmd = SP.ErrorLogAdd(aSqlException.Source, _
            aSqlException.Procedure, _
            aSqlException.Message, _
            aSqlException.StackTrace)

            loSqlCmd.Connection = OpenConnection()

            loSqlCmd.ExecuteNonQuery()

            Library.App.fsuCloseConnection()

        Catch oException As System.Exception
        Finally
            loSqlCmd = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Parses a page list such as "1, 3-5, 8" into a sorted DataView of positive page numbers.
    ''' Comma-separated entries are either a positive number or a range a-b with 0 &lt; a &lt; b;
    ''' anything else makes the whole input invalid, returns False and sets aoDV to Nothing.
    ''' Example: "8, 3-5,1" gives 1, 3, 4, 5, 8, while "5-3", "4-4", "0", "2,,3" and an empty string
    ''' are all rejected.
    ''' </summary>
    Public Function ValidateSigText(ByVal asSigText As String, Optional ByRef aoDV As DataView = Nothing) As Boolean

        Dim lsSplitters() As String
        Dim li_Counter As Integer
        Dim lis_Counter As Integer
        Dim ls_Entry As String
        Dim lsSubEntry() As String
        Dim lsFstSubEntry As String
        Dim lsSndSubEntry As String

        Dim lsSigtxtSpliter As String
        Dim lsSubSigtxtSpliter As String

        lsSigtxtSpliter = ","
        lsSubSigtxtSpliter = "-"

        Dim dt As New DataTable()  'Hold the temporary page numbers
        dt.Columns.Add("Page", Type.GetType("System.Int32"))
        Dim updtDV As DataView
        Dim llResult As Boolean

        ' Splite the input
        llResult = True
        lsSplitters = Split(asSigText, lsSigtxtSpliter)
        For li_Counter = 0 To lsSplitters.GetUpperBound(0)
            ls_Entry = Trim(lsSplitters(li_Counter))

            If IsNumeric(ls_Entry) Then
                ' Decimal text passes IsNumeric and CInt rounds it, so "2.5" adds page 2, and
                ' "0.4" rounds to 0 and is rejected.
                If CInt(ls_Entry) > 0 Then
                    dt.Rows.Add(CInt(ls_Entry))
                Else
                    llResult = False 'Entry is wrong, error occurs
                    Exit For
                End If
            Else
                ' The untrimmed entry is split on the hyphen, and each half is trimmed, so "3 - 5"
                ' works. A negative entry like "-2" is numeric, so it is rejected by the check
                ' above and never parsed as a range.
                lsSubEntry = Split(lsSplitters(li_Counter), lsSubSigtxtSpliter)
                If lsSubEntry.GetUpperBound(0) = 1 Then
                    lsFstSubEntry = Trim(lsSubEntry(0))
                    lsSndSubEntry = Trim(lsSubEntry(1))
                    If IsNumeric(lsFstSubEntry) And IsNumeric(lsSndSubEntry) Then
                        If CInt(lsFstSubEntry) > 0 And CInt(lsSndSubEntry) > 0 And CInt(lsSndSubEntry) > CInt(lsFstSubEntry) Then
                            ' Range ends are inclusive, and duplicates are kept, so "2, 1-3"
                            ' yields 1, 2, 2, 3.
                            For lis_Counter = CInt(lsFstSubEntry) To CInt(lsSndSubEntry)
                                dt.Rows.Add(lis_Counter)
                            Next
                        Else
                            llResult = False 'Entry is wrong, error occurs
                            Exit For
                        End If
                    Else
                        llResult = False 'Entry is wrong, error occurs
                        Exit For
                    End If
                Else
                    llResult = False 'Entry is wrong, error occurs
                    Exit For
                End If
            End If
        Next

        'Prepare the return results
        If llResult Then
            ' The sort applies to the view only; dt itself keeps the pages in entry order.
            updtDV = dt.DefaultView  'the temporary table is used here
            updtDV.Sort = "Page ASC"
            updtDV.RowFilter = "Page > 0"
            aoDV = updtDV
        Else 'Or do something to signal the error
            aoDV = Nothing
        End If

        Return llResult

    End Function

    ''' <summary>
    ''' Maps Environment.OSVersion to a display name. The 9x line is chosen by minor version 0, 10
    ''' or 90, and the NT line by major version 3, 4 or 5, with 5 split by minor 0, 1 or 2. Any
    ''' other NT major version returns "Platform not support."; other combinations, such as NT 5.3
    ''' or a non-Windows platform, reach no Return and give Nothing.
    ''' </summary>
    Public Function GetPlatformName() As String

        osInfo = Environment.OSVersion
        Dim strName As String
        Dim sPack As Integer

        Select Case osInfo.Platform
            Case Is = PlatformID.Win32Windows
                ' You got Windows 95/98. But which one?
                Select Case osInfo.Version.Minor
                    Case Is = 0
                        Return ("Windows 95")
                    Case Is = 10
                        sPack = osInfo.Version.Revision
                        If sPack.ToString = "2222A" Then
                            Return ("Windows 98 Second Edition")
                        Else
                            Return ("Windows 98")
                        End If
                    Case Is = 90
                        Return ("Windows Me")
                End Select

            Case Is = System.PlatformID.Win32NT
                Select Case osInfo.Version.Major
                    Case Is = 3
                        Return ("Windows NT 3.51")
                    Case Is = 4
                        Return ("Windows NT 4.0")
                    Case Is = 5
                        Select Case osInfo.Version.Minor
                            Case Is = 0
                                Return ("Windows 2000")
                            Case Is = 1
                                Return ("Windows XP")
                            Case Is = 2
                                Return ("Windows Server 2003")
                        End Select
                    Case Else
                        Return ("Platform not support.")
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Also refreshes the shared osInfo field before returning its platform.
    ''' </summary>
    Public Function GetPlatformID() As PlatformID

        osInfo = Environment.OSVersion
        Return osInfo.Platform

    End Function

    ''' <summary>
    ''' Reads one system parameter through RunSQL, so the lookup runs in a transaction and must
    ''' return a single SP_RETURN column. The value comes back as text, or Nothing when the call
    ''' fails or returns no result set.
    ''' </summary>
    Public Function GetSystemPar(ByVal asCode As String) As Object

        Dim laValue As Object

        RunSQL(SP.SystemParGetOne(asCode), laValue)
        Return laValue

    End Function

    Public Function GetApplicationVersion() As String

        Dim loDataSet As DataSet
        Dim loDataView As DataView

        loDataSet = GetDataSet(SP.GetApplicationVersion())

        If loDataSet Is Nothing Then
            Return Nothing
        Else
            loDataView = loDataSet.Tables(0).DefaultView
        End If

        Return loDataView(0).Item("VER_Major") & "." & _
               loDataView(0).Item("VER_Minor") & "." & _
               loDataView(0).Item("VER_Build") & "." & _
               loDataView(0).Item("VER_Revision")
    End Function

    ''' <summary>
    ''' Returns the SP_RETURN value of the first row, converted to String on the way out, or the
    ''' text "0" when the query fails.
    ''' </summary>
    Public Function GetAlertMsg(ByVal asEmployeeCode As String) As String
        Dim loDataSet As DataSet
        Dim loDataView As DataView

        loDataSet = GetDataSet(SP.GetAlertMsg(asEmployeeCode))

        If loDataSet Is Nothing Then
            Return "0"
        Else
            loDataView = loDataSet.Tables(0).DefaultView
        End If
        Return loDataView(0).Item("SP_RETURN")
    End Function

    ''' <summary>
    ''' Wraps text as a Unicode SQL literal by doubling each single quote and adding the N prefix,
    ''' so O'Neil becomes N'O''Neil'. Blank or whitespace-only input becomes NULL when abIsAllowNull
    ''' is True and N'' otherwise, so "   " loses its spaces. Arguments that are not strings are
    ''' converted to String at the call, which is how GetSQLCommand passes parameter values.
    ''' </summary>
    Public Function Quote(ByVal asInput As String, Optional ByVal abIsAllowNull As Boolean = False) As String

        If abIsAllowNull Then
            If Trim(asInput) = "" Then
                Return ("NULL")
            Else
                Return ("N'" & Replace(asInput, "'", "''") & "'")
            End If
        Else
            If Trim(asInput) = "" Then
                Return ("N''")
            Else
                Return ("N'" & Replace(asInput, "'", "''") & "'")
            End If
        End If

    End Function

    ''' <summary>
    ''' Opens the shared connection, creating it from msConnString if it was never built. Open
    ''' expects a closed connection; the data methods keep that true by closing in Finally. Errors
    ''' are shown but not rethrown, so the caller carries on to its own command.
    ''' </summary>
    Private Sub fsuOpenConnection()

        Try
            If mSQLCnn Is Nothing Then
                mSQLCnn = New SqlConnection(msConnString)
            End If
            mSQLCnn.Open()
        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
        End Try

    End Sub

    ''' <summary>
    ''' Closes only a connection that exists and is not already closed, so any Finally can call it
    ''' without tracking whether the open succeeded; errors are shown, not raised.
    ''' </summary>
    Private Sub fsuCloseConnection()

        Try
            If Not mSQLCnn Is Nothing Then
                If mSQLCnn.State <> ConnectionState.Closed Then
                    mSQLCnn.Close()
                End If
            End If
        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
        End Try

    End Sub


    ''' <summary>
    ''' Fills caller-named tables of an existing DataSet from one command, inside a transaction
    ''' committed after the fill. aDTName maps result sets in order: FillData(cmd, ds, "Orders",
    ''' "Lines") sends the first result set to Orders and the second to Lines. Result sets beyond
    ''' the names keep default names such as Table2. Errors are shown and rolled back rather than
    ''' rethrown, so the call alone does not tell the caller whether data arrived.
    ''' </summary>
    Public Sub FillData(ByVal aCmd As SqlClient.SqlCommand, ByVal aDS As DataSet, ByVal ParamArray aDTName() As String)
        Dim i As Integer
        Dim oTrans As SqlClient.SqlTransaction
        Dim oDataAdapter As SqlClient.SqlDataAdapter
        Try
            SqlLog.MDBLog.ParserSqlCommand(aCmd)
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            aCmd.CommandTimeout = ffnSQLCommandTimeout()
            aCmd.Connection = mSQLCnn

            App.fsuOpenConnection()

            ' Commit follows the fill directly; a failure during the fill rolls back whatever the
            ' command changed.
            oTrans = mSQLCnn.BeginTransaction()
            aCmd.Transaction = oTrans

            oDataAdapter = New SqlClient.SqlDataAdapter(aCmd)
            For i = 0 To aDTName.GetUpperBound(0)
                ' IIf yields "" for the first index and the number otherwise, giving the source
                ' names Table, Table1, Table2 that SqlDataAdapter produces.
                oDataAdapter.TableMappings.Add("Table" & IIf(i = 0, "", i), aDTName(i))
            Next
            oDataAdapter.Fill(aDS)

            oTrans.Commit()
        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            If Not oTrans Is Nothing Then oTrans.Rollback()
        Catch oException As System.Exception
            ErrorHandler.ShowErrorBox(oException, False)
            If Not oTrans Is Nothing Then oTrans.Rollback()
        Finally
            fsuCloseConnection()
            oDataAdapter = Nothing
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows aText with the error icon on the error panel, or clears both for Nothing or empty
    ''' text; while no panel is assigned, every call does nothing. The icon is taken once from image
    ''' 12 of ImageList and cached, so ImageList must hold at least 13 images before the first
    ''' non-empty message.
    ''' </summary>
    Public Sub SetErrorMsgPanel(ByVal aText As String)
        If Not mErrorMsgPanel Is Nothing Then
            If aText Is Nothing OrElse aText = "" Then
                mErrorMsgPanel.Icon = Nothing
                mErrorMsgPanel.Text = ""
            Else
                If mErrorIcon Is Nothing Then
                    mErrorIcon = System.Drawing.Icon.FromHandle(CType(mImageList.Images(12), Bitmap).GetHicon)
                End If
                mErrorMsgPanel.Icon = mErrorIcon
                mErrorMsgPanel.Text = aText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing and empty text both clear the tooltip panel, and a panel that was never assigned is
    ''' ignored.
    ''' </summary>
    Public Sub SetToolTipPanel(ByVal aText As String)
        If Not mToolTipPanel Is Nothing Then
            If aText Is Nothing OrElse aText = "" Then
                mToolTipPanel.Text = ""
            Else
                mToolTipPanel.Text = aText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the status panel: text is copied as given, Nothing leaves the panel empty, and
    ''' no panel means no action.
    ''' </summary>
    Public Sub SetStatusPanel(ByVal aText As String)
        If Not mStatusPanel Is Nothing Then
            If aText Is Nothing OrElse aText = "" Then
                mStatusPanel.Text = ""
            Else
                mStatusPanel.Text = aText
            End If
        End If
    End Sub

    ''' <summary>
    ''' GridEX RowLoad handler that colours inventory records by type. Records whose
    ''' IVLM_InventTypeCode equals the FAILIQC system parameter get the fail colours; otherwise,
    ''' those equal to RTNSTOCK get the return-stock colours, both from GobalConst. In a grid with
    ''' one table every record is checked, and with three tables only records of Tables(1) are.
    ''' Other table counts, and all non-record rows, stay unstyled.
    ''' </summary>
    Public Sub FormattingRow4InventoryType(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

        Dim row As Janus.Windows.GridEX.GridEXRow
        Dim formatStyle4FailIQC As Janus.Windows.GridEX.GridEXFormatStyle
        Dim formatStyle4Collation As Janus.Windows.GridEX.GridEXFormatStyle
        Dim formatStyle4Inspection As Janus.Windows.GridEX.GridEXFormatStyle
        Dim formatStyle4ReturnStock As Janus.Windows.GridEX.GridEXFormatStyle

        row = e.Row

        ' Only data records carry the IVLM_InventTypeCode cell that is compared below.
        If row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Select Case e.Row.GridEX.Tables.Count
                Case 1
                    If row.Cells("IVLM_InventTypeCode").Value = SystemPar.GetValue("FAILIQC") Then
                        formatStyle4FailIQC = New Janus.Windows.GridEX.GridEXFormatStyle
                        formatStyle4FailIQC.BackColor = GobalConst.kgoFailIQCBackColor
                        formatStyle4FailIQC.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseBackColor
                        formatStyle4FailIQC.BackColorGradient = GobalConst.kgoFailIQCBackColorGradient
                        formatStyle4FailIQC.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
                        e.Row.RowStyle = formatStyle4FailIQC
                    ElseIf row.Cells("IVLM_InventTypeCode").Value = SystemPar.GetValue("RTNSTOCK") Then
                        formatStyle4ReturnStock = New Janus.Windows.GridEX.GridEXFormatStyle
                        formatStyle4ReturnStock.BackColor = GobalConst.kgoReturnStockBackColor
                        formatStyle4ReturnStock.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseBackColor
                        formatStyle4ReturnStock.BackColorGradient = GobalConst.kgoReturnStockBackColorGradient
                        formatStyle4ReturnStock.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
                        e.Row.RowStyle = formatStyle4ReturnStock
                    End If
                Case 3
                    ' Is compares references, so only rows that belong to the second of the three
                    ' tables get colours.
                    If e.Row.Table Is e.Row.GridEX.Tables(1) Then

                        If row.Cells("IVLM_InventTypeCode").Value = SystemPar.GetValue("FAILIQC") Then
                            formatStyle4FailIQC = New Janus.Windows.GridEX.GridEXFormatStyle
                            formatStyle4FailIQC.BackColor = GobalConst.kgoFailIQCBackColor
                            formatStyle4FailIQC.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseBackColor
                            formatStyle4FailIQC.BackColorGradient = GobalConst.kgoFailIQCBackColorGradient
                            formatStyle4FailIQC.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
                            e.Row.RowStyle = formatStyle4FailIQC
                        ElseIf row.Cells("IVLM_InventTypeCode").Value = SystemPar.GetValue("RTNSTOCK") Then
                            formatStyle4ReturnStock = New Janus.Windows.GridEX.GridEXFormatStyle
                            formatStyle4ReturnStock.BackColor = GobalConst.kgoReturnStockBackColor
                            formatStyle4ReturnStock.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseBackColor
                            formatStyle4ReturnStock.BackColorGradient = GobalConst.kgoReturnStockBackColorGradient
                            formatStyle4ReturnStock.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
                            e.Row.RowStyle = formatStyle4ReturnStock
                        End If

                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Runs a command through a data reader and reads only the first row, picking SP_ERROR,
    ''' SP_SUB1, SP_SUB2 and SP_RETURN by column name in any order. Unlike the adapter methods, it
    ''' neither sets nor opens the connection, so the caller supplies a command whose connection is
    ''' already open and closes it afterwards. No transaction is used. True means the first row had
    ''' no SP_ERROR column, or that there was no row.
    ''' </summary>
    Public Function ExecuteSQL(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim lsError As String
        Dim liIndex As Integer
        Dim loSqlReader As SqlClient.SqlDataReader
        Dim lsSubstitute1, lsSubstitute2 As String

        Try

            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)

            ' ExecuteReader raises InvalidOperationException when the command has no connection or
            ' a closed one; the Catch shows it and returns False.
            loSqlReader = aSqlCmd.ExecuteReader()

            If loSqlReader.Read() Then
                For liIndex = 0 To loSqlReader.FieldCount - 1
                    ' GetString requires a string column, so a numeric SP_ERROR raises and is
                    ' reported by the Catch; SP_RETURN of any type is converted with
                    ' Convert.ToString.
                    If loSqlReader.GetName(liIndex) = "SP_ERROR" Then
                        lsError = loSqlReader.GetString(liIndex)
                    ElseIf loSqlReader.GetName(liIndex) = "SP_SUB1" Then
                        lsSubstitute1 = loSqlReader.GetString(liIndex)
                    ElseIf loSqlReader.GetName(liIndex) = "SP_SUB2" Then
                        lsSubstitute2 = loSqlReader.GetString(liIndex)
                    ElseIf loSqlReader.GetName(liIndex) = "SP_RETURN" Then
                        asResult = Convert.ToString(loSqlReader.GetValue(liIndex))
                    End If
                Next
            End If

            ' Example: a first row with SP_ERROR E10 and SP_SUB1 X shows message E10 with X in
            ' place of the backtick and returns False. A row with only SP_RETURN 7 sets asResult
            ' to "7" and returns True.
            If IsNothing(lsError) Then
                Return True
            Else
                ShowMsgBox(lsError, lsSubstitute1, lsSubstitute2)
                Return False
            End If

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            Return False
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return False
        Finally
            ' Closing the reader frees the connection for its next command; the connection itself
            ' stays as the caller left it.
            If Not loSqlReader Is Nothing Then
                loSqlReader.Close()
            End If
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Returns the shared connection in the Open state, creating it from msConnString if needed.
    ''' Unlike fsuOpenConnection, it checks the state first, so a call on an open connection does
    ''' not raise. The caller receives the module's own connection and must close it afterwards;
    ''' after an error box the result is Nothing.
    ''' </summary>
    Public Function OpenConnection() As SqlClient.SqlConnection

        Try
            If mSQLCnn Is Nothing Then
                mSQLCnn = New SqlConnection(msConnString)
            End If

            If mSQLCnn.State <> ConnectionState.Open Then
                mSQLCnn.Open()
            End If

            Return mSQLCnn

        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)
            Return Nothing
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rounds half away from zero to aRoundTo decimals: it scales, adds or subtracts 0.5 by sign,
    ''' and truncates with Fix. Example: 1.25 with 1 decimal gives Fix(12.5 + 0.5) / 10 = 1.3, and
    ''' -1.25 gives Fix(-12.5 - 0.5) / 10 = -1.3. A negative aRoundTo rounds to tens or hundreds:
    ''' 1234 with -2 gives Fix(12.34 + 0.5) / 0.01 = 1200.
    ''' </summary>
    Public Function RoundTo(ByVal aValue As Double, Optional ByVal aRoundTo As Integer = 1) As Double

        Return (Fix(aValue * (10 ^ aRoundTo) + 0.5 * Math.Sign(aValue)) / (10 ^ aRoundTo))

    End Function

    ''' <summary>
    ''' Reads an 8-byte big-endian rowversion as a number by weighting byte i with 256^(7 - i);
    ''' bytes 00 00 00 00 00 00 01 02 give 258. Arrays shorter than 8 bytes return 0, and bytes
    ''' after the eighth are ignored. The powers are Doubles, so the sum is a Double converted to
    ''' Int64 on assignment, and a first byte of 128 or more exceeds Int64 and raises
    ''' OverflowException.
    ''' </summary>
    Public Function ConvertRowVersionToInt64(ByVal asRowversion() As Byte) As Int64

        Dim liIndex As Integer = 0
        Dim llResult As Int64 = 0

        If asRowversion.GetUpperBound(0) < 7 Then
            Return 0
        End If

        For liIndex = 0 To 7
            llResult = llResult + asRowversion(liIndex) * (256 ^ (7 - liIndex))
        Next

        Return llResult

    End Function

    ''' <summary>
    ''' Returns a command timeout in seconds, as text, from the DSQLTIMEOUT company parameter, or
    ''' from ESQLTIMEOUT when the default is declined; an empty parameter gives 1800, that is 30
    ''' minutes. Callers assign the result to CommandTimeout, so non-numeric text raises there, and
    ''' 0 means no time limit.
    ''' </summary>
    Public Function ffnSQLCommandTimeout(Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As String
        Dim lsTimeOut As String

        If abUseDefaultSQLCommandTimeout Then
            lsTimeOut = CompanyPar.GetValue("DSQLTIMEOUT")
        Else
            lsTimeOut = CompanyPar.GetValue("ESQLTIMEOUT")
        End If
        Return CType(IIf(lsTimeOut = "", 1800, lsTimeOut), String)
    End Function

    ''' <summary>
    ''' Converts text typed into a GridEX column to the column's type, returning Nothing when the
    ''' text does not fit. Decimal, Int16, Int32 and Double need numeric text, Boolean needs true or
    ''' false in any letter case, DateTime needs IsDate text, and other types get the text
    ''' unchanged. Example: "12.5" in a Decimal column gives 12.5, "TRUE" in a Boolean column gives
    ''' True, and "yes" gives Nothing. Numeric text outside the target range, such as 40000 for
    ''' Int16, raises instead.
    ''' </summary>
    Public Function ParseText(ByVal text As String, ByVal column As Janus.Windows.GridEX.GridEXColumn) As Object

        If column.Type.Equals(Type.GetType("System.Decimal")) Then
            If IsNumeric(text) Then
                Return CDec(text)
            Else
                Return Nothing
            End If
        ElseIf column.Type.Equals(Type.GetType("System.Boolean")) Then
            If UCase(text) = UCase(Boolean.TrueString) Or UCase(text) = UCase(Boolean.FalseString) Then
                Return CBool(text)
            Else
                Return Nothing
            End If
        ElseIf column.Type.Equals(Type.GetType("System.DateTime")) Then
            If IsDate(text) Then
                Return CDate(text)
            Else
                Return Nothing
            End If
        ElseIf column.Type.Equals(Type.GetType("System.Int16")) Then
            If IsNumeric(text) Then
                Return CShort(text)
            Else
                Return Nothing
            End If
        ElseIf column.Type.Equals(Type.GetType("System.Integer")) Then
            If IsNumeric(text) Then
                Return CInt(text)
            Else
                Return Nothing
            End If
        ElseIf column.Type.Equals(Type.GetType("System.Int32")) Then
            If IsNumeric(text) Then
                Return CInt(text)
            Else
                Return Nothing
            End If
        ElseIf column.Type.Equals(Type.GetType("System.Double")) Then
            If IsNumeric(text) Then
                Return CDbl(text)
            Else
                Return Nothing
            End If
        Else
            Return text
        End If

    End Function

    ''' <summary>
    ''' Runs a command without a transaction and ignores any result sets: True means only that no
    ''' exception was raised, so an SP_ERROR returned by the procedure still counts as success.
    ''' asResult is never assigned. The mail methods here use it to write their error log.
    ''' </summary>
    Public Function RunSQL_no_trans(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As DataSet
        Dim llSuccess As Boolean = False
        Dim lsSubst1 As String
        Dim lsSubst2 As String

        lsSubst1 = ""
        lsSubst2 = ""

        Try

            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
            aSqlCmd.Connection = mSQLCnn

            fsuOpenConnection()

            oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
            oDataSet = New DataSet()

            oSqlDAdapter.Fill(oDataSet)
            llSuccess = True


        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return False
        Finally
            fsuCloseConnection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

        oSqlDAdapter = Nothing
        oDataSet = Nothing
        Return llSuccess

    End Function


    ''' <summary>
    ''' Collects the first column of every returned row into one string, each value followed by a
    ''' semicolon, so rows A and B give "A;B;". No rows or a failed query give an empty string.
    ''' </summary>
    Public Function ffnGetAlertEmail(ByVal EAFormName As String) As String
        Dim ds As New DataSet
        Dim i As Integer
        ds = GetDataSet(SP_Nel.GetAlertEmail(EAFormName))
        Dim sbEmail As New System.Text.StringBuilder
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For i = 0 To ds.Tables(0).Rows.Count - 1
                sbEmail.Append(Convert.ToString(ds.Tables(0).Rows(i)(0)))
                sbEmail.Append(";")
            Next
        End If
        Return sbEmail.ToString
    End Function

    ''' <summary>
    ''' Sends an HTML message encoded as UTF-8 to one or more semicolon-separated recipients through
    ''' the server GetMailIP returns, authenticating with the account set in the CDO fields. True is
    ''' returned only after SmtpMail.Send completes. If no recipient remains once semicolons are
    ''' removed and the rest is trimmed, nothing is sent and the default False is returned, as it is
    ''' for any failure.
    ''' </summary>
    Public Function sendMail(ByVal emailTo As String, ByVal emailSubject As String, ByVal emailBody As String) As Boolean
        Try
            If emailTo.Replace(";", "").Trim <> "" Then
                Dim mail As New System.Web.Mail.MailMessage
                mail.From = "ERPSupport2@mail.example"
                ' These CDO configuration fields switch SMTP authentication on (1 selects basic
                ' authentication) and set the account used for it.
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "1")
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", "corp\ERPSupport")
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", "<SMTP_PASSWORD>")
                mail.To = emailTo
                mail.BodyEncoding = System.Text.Encoding.UTF8
                mail.BodyFormat = System.Web.Mail.MailFormat.Html
                mail.Body = emailBody
                mail.Subject = emailSubject
                ' SmtpMail.SmtpServer is process-wide static state, so it is set again before each
                ' Send.
                System.Web.Mail.SmtpMail.SmtpServer = GetMailIP()
                System.Web.Mail.SmtpMail.Send(mail)
                Return True
            End If
        Catch ex As Exception
            ' The outer message is only shown. Each inner exception is shown and also written to
            ' the database through SP_Nel.EmailErrorLog with the mail's subject, body and
            ' recipients, so an exception with two nested causes gives three message boxes and two
            ' log rows. RunSQL_no_trans is used, so a failing log write only shows an error box.
            MsgBox(ex.Message)
            Dim InnerException As System.Exception = ex
            While (Not InnerException.InnerException Is Nothing)

                Dim msg As String = InnerException.InnerException.ToString

                MsgBox("The following InnerException reported: " + msg)
                Dim mySqlCmd As System.Data.SqlClient.SqlCommand = SP_Nel.EmailErrorLog(msg, emailSubject, emailBody, emailTo)
                Dim oMyResult As Object = Nothing
                RunSQL_no_trans(mySqlCmd, oMyResult)

                InnerException = InnerException.InnerException
            End While
        End Try
    End Function


    ''' <summary>
    ''' Sends from the given mailFrom address with SMTP authentication off (value 0), so the server
    ''' must accept the sender without credentials; otherwise it behaves like the three-argument
    ''' sendMail, including the False result when nothing is sent.
    ''' </summary>
    Public Function sendMail4MailFrom(ByVal emailTo As String, ByVal mailFrom As String, ByVal emailSubject As String, ByVal emailBody As String) As Boolean
        Try
            If emailTo.Replace(";", "").Trim <> "" Then
                Dim mail As New System.Web.Mail.MailMessage
                mail.From = mailFrom

                ' Sends with the sender address instead of a user name and password.
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "0")

                mail.To = emailTo
                mail.BodyEncoding = System.Text.Encoding.UTF8
                mail.BodyFormat = System.Web.Mail.MailFormat.Html
                mail.Body = emailBody
                mail.Subject = emailSubject
                System.Web.Mail.SmtpMail.SmtpServer = GetMailIP()
                System.Web.Mail.SmtpMail.Send(mail)
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Dim InnerException As System.Exception = ex
            While (Not InnerException.InnerException Is Nothing)

                Dim msg As String = InnerException.InnerException.ToString

                MsgBox("The following InnerException reported: " + msg)
                Dim mySqlCmd As System.Data.SqlClient.SqlCommand = SP_Nel.EmailErrorLog(msg, emailSubject, emailBody, emailTo)
                Dim oMyResult As Object = Nothing
                RunSQL_no_trans(mySqlCmd, oMyResult)

                InnerException = InnerException.InnerException
            End While
        End Try
    End Function


    ''' <summary>
    ''' Adds one file, given by path, to the authenticated send; a missing or unreadable file makes
    ''' MailAttachment raise, which is handled like a send failure.
    ''' </summary>
    Public Function sendMail(ByVal emailTo As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal Attachment As String) As Boolean
        Try
            If emailTo.Replace(";", "").Trim <> "" Then
                Dim mail As New System.Web.Mail.MailMessage
                mail.From = "ERPSupport2@mail.example"
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "1")
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", "corp\ERPSupport")
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", "<SMTP_PASSWORD>")
                mail.To = emailTo

                mail.BodyEncoding = System.Text.Encoding.UTF8
                mail.BodyFormat = System.Web.Mail.MailFormat.Html
                mail.Body = emailBody
                mail.Attachments.Add(New System.Web.Mail.MailAttachment(Attachment))
                mail.Subject = emailSubject
                System.Web.Mail.SmtpMail.SmtpServer = GetMailIP()
                System.Web.Mail.SmtpMail.Send(mail)
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Dim InnerException As System.Exception = ex
            While (Not InnerException.InnerException Is Nothing)

                Dim msg As String = InnerException.InnerException.ToString

                MsgBox("The following InnerException reported: " + msg)
                Dim mySqlCmd As System.Data.SqlClient.SqlCommand = SP_Nel.EmailErrorLog(msg, emailSubject, emailBody, emailTo)
                Dim oMyResult As Object = Nothing
                RunSQL_no_trans(mySqlCmd, oMyResult)

                InnerException = InnerException.InnerException
            End While
        End Try

    End Function

    'Each email address is separated by ; example: first@mail.example; next@mail.example
    Public Function sendMail(ByVal emailFrom As String, ByVal emailTo As String, ByVal emailCC As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal Attachment As String) As Boolean
        ' Full form without authentication: an empty emailFrom falls back to the fixed support
        ' sender, CC may be empty, and the attachment is added only when a path is given.
        Try
            If emailTo.Replace(";", "").Trim <> "" Then
                Dim mail As New System.Web.Mail.MailMessage
                ' Length is read directly, so a Nothing sender raises here and is handled by the
                ' Catch like a send failure.
                If emailFrom.Length > 0 Then
                    mail.From = emailFrom
                Else
                    mail.From = "SoftWare.Support@mail.example"
                End If
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "0")
                mail.To = emailTo
                mail.Cc = emailCC
                mail.BodyEncoding = System.Text.Encoding.UTF8
                mail.BodyFormat = System.Web.Mail.MailFormat.Html
                mail.Body = emailBody
                If Attachment <> "" Then
                    mail.Attachments.Add(New System.Web.Mail.MailAttachment(Attachment))
                End If
                mail.Subject = emailSubject
                System.Web.Mail.SmtpMail.SmtpServer = GetMailIP()
                System.Web.Mail.SmtpMail.Send(mail)
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Dim InnerException As System.Exception = ex
            While (Not InnerException.InnerException Is Nothing)

                Dim msg As String = InnerException.InnerException.ToString

                MsgBox("The following InnerException reported: " + msg)
                Dim mySqlCmd As System.Data.SqlClient.SqlCommand = SP_Nel.EmailErrorLog(msg, emailSubject, emailBody, emailTo)
                Dim oMyResult As Object = Nothing
                RunSQL_no_trans(mySqlCmd, oMyResult)

                InnerException = InnerException.InnerException
            End While
        End Try
    End Function
    ''' <summary>
    ''' Unauthenticated send with CC and no attachment, from the fixed support sender; the
    ''' empty-recipient and failure rules of the other overloads apply.
    ''' </summary>
    Public Function sendMailNoAttachment(ByVal emailTo As String, ByVal emailCC As String, ByVal emailSubject As String, ByVal emailBody As String) As Boolean
        Try
            If emailTo.Replace(";", "").Trim <> "" Then
                Dim mail As New System.Web.Mail.MailMessage
                mail.From = "ERPSupport@mail.example"
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "0")
                mail.To = emailTo
                mail.Cc = emailCC
                mail.BodyEncoding = System.Text.Encoding.UTF8
                mail.BodyFormat = System.Web.Mail.MailFormat.Html
                mail.Body = emailBody
                mail.Subject = emailSubject
                System.Web.Mail.SmtpMail.SmtpServer = GetMailIP()
                System.Web.Mail.SmtpMail.Send(mail)
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Dim InnerException As System.Exception = ex
            While (Not InnerException.InnerException Is Nothing)

                Dim msg As String = InnerException.InnerException.ToString

                MsgBox("The following InnerException reported: " + msg)
                Dim mySqlCmd As System.Data.SqlClient.SqlCommand = SP_Nel.EmailErrorLog(msg, emailSubject, emailBody, emailTo)
                Dim oMyResult As Object = Nothing
                RunSQL_no_trans(mySqlCmd, oMyResult)

                InnerException = InnerException.InnerException
            End While
        End Try
    End Function

    ''' <summary>
    ''' Unauthenticated send with CC where the attachment is always added, so a file path has to be
    ''' supplied.
    ''' </summary>
    Public Function sendMail(ByVal emailTo As String, ByVal emailCC As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal Attachment As String) As Boolean
        Try
            If emailTo.Replace(";", "").Trim <> "" Then
                Dim mail As New System.Web.Mail.MailMessage
                mail.From = "ERPSupport@mail.example"
                mail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "0")
                mail.To = emailTo
                mail.Cc = emailCC
                mail.BodyEncoding = System.Text.Encoding.UTF8
                mail.BodyFormat = System.Web.Mail.MailFormat.Html
                mail.Body = emailBody
                mail.Attachments.Add(New System.Web.Mail.MailAttachment(Attachment))
                mail.Subject = emailSubject
                System.Web.Mail.SmtpMail.SmtpServer = GetMailIP()
                System.Web.Mail.SmtpMail.Send(mail)
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Dim InnerException As System.Exception = ex
            While (Not InnerException.InnerException Is Nothing)

                Dim msg As String = InnerException.InnerException.ToString

                MsgBox("The following InnerException reported: " + msg)
                Dim mySqlCmd As System.Data.SqlClient.SqlCommand = SP_Nel.EmailErrorLog(msg, emailSubject, emailBody, emailTo)
                Dim oMyResult As Object = Nothing
                RunSQL_no_trans(mySqlCmd, oMyResult)

                InnerException = InnerException.InnerException
            End While
        End Try
    End Function

    ''' <summary>
    ''' With IsGroupSend False, emailTo is split into single addresses by SP05.SplitString and each
    ''' gets its own message, so every CC recipient receives one copy per To address; with True, one
    ''' message goes to everyone. The function returns the Boolean default False either way. ds is
    ''' used without a Nothing check, so a failed split query raises NullReferenceException to the
    ''' caller.
    ''' </summary>
    Public Function sendMail(ByVal emailTo As String, ByVal emailCC As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal Attachment As String, ByVal IsGroupSend As Boolean) As Boolean
        If IsGroupSend = False Then
            Dim ds As DataSet = GetDataSet(SP05.SplitString(emailTo, ";"))
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                sendMail(ds.Tables(0).Rows(i).Item(0), emailCC, emailSubject, emailBody, Attachment)
            Next
        Else
            sendMail(emailTo, emailCC, emailSubject, emailBody, Attachment)
        End If
    End Function

    ''' <summary>
    ''' Same splitting rule with an explicit sender, passed on to the six-argument overload for each
    ''' address.
    ''' </summary>
    Public Function sendMail(ByVal emailFrom As String, ByVal emailTo As String, ByVal emailCC As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal Attachment As String, ByVal IsGroupSend As Boolean) As Boolean
        If IsGroupSend = False Then
            Dim ds As DataSet = GetDataSet(SP05.SplitString(emailTo, ";"))
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                sendMail(emailFrom, ds.Tables(0).Rows(i).Item(0), emailCC, emailSubject, emailBody, Attachment)
            Next
        Else
            sendMail(emailFrom, emailTo, emailCC, emailSubject, emailBody, Attachment)
        End If
    End Function

    ''' <summary>
    ''' Chooses the SMTP server name or address used by every sendMail variant.
    ''' </summary>
    Private Function GetMailIP() As String
        ' The [Mail] Server key of ERPSP.ini, when set, names the mail server.
        Dim lsServer As String = New IniFile(Application.StartupPath & "\ERPSP.ini").GetString("Mail", "Server", "")
        ' A non-empty ini value is returned at once, so the lookup below runs only when the key is
        ' missing or blank.
        If lsServer <> "" Then Return lsServer
        Dim strMailIP As String = ""
        Dim strCName As String
        Dim objIP As System.Net.IPAddress
        Dim strCurrIP As String

        strCName = System.Net.Dns.GetHostName
        objIP = System.Net.Dns.GetHostByName(strCName).AddressList.GetValue(0)
        strCurrIP = objIP.ToString.Substring(0, 5)
        If String.Equals(strCurrIP, "10.20") Then
            strMailIP = "10.20.0.4"
        ElseIf String.Equals(strCurrIP, "10.1.") Then
            strMailIP = "10.1.0.5"
        End If
        If strMailIP = "" Then
            strMailIP = "mailhost.example"
        End If
        ' Whenever the ini key is blank, the method's result is this fixed literal.
        Return "10.10.1.22"
    End Function

    ''' <summary>
    ''' First cell of the customer-code query, or an empty string when the query fails or returns no
    ''' rows.
    ''' </summary>
    Public Function ffnGetCustCode(ByVal PrintNum As String) As String
        Dim ds As New DataSet
        ds = GetDataSet(SP_Nel.GetCustCode(PrintNum))
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            Return Convert.ToString(ds.Tables(0).Rows(0)(0))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Joins the three addresses with semicolons and sends one authenticated mail. Empty parts
    ''' leave doubled separators; when all three are empty the string is just ";;", which sendMail
    ''' treats as having no recipient.
    ''' </summary>
    Public Sub fsuSendMailToCSSales(ByVal emailCS As String, ByVal emailSales As String, ByVal emailCreator As String, ByVal MailSubject As String, ByVal emailBody As String)
        Dim sbEmail As New System.Text.StringBuilder
        sbEmail.Append(emailCS)
        sbEmail.Append(";")
        sbEmail.Append(emailSales)
        sbEmail.Append(";")
        sbEmail.Append(emailCreator)
        sendMail(sbEmail.ToString, MailSubject, emailBody)

    End Sub

    ''' <summary>
    ''' Attachment variant of the same join.
    ''' </summary>
    Public Sub fsuSendMailToCSSales(ByVal emailCS As String, ByVal emailSales As String, ByVal emailCreator As String, ByVal MailSubject As String, ByVal emailBody As String, ByVal Attachment As String)
        Dim sbEmail As New System.Text.StringBuilder
        sbEmail.Append(emailCS)
        sbEmail.Append(";")
        sbEmail.Append(emailSales)
        sbEmail.Append(";")
        sbEmail.Append(emailCreator)
        sendMail(sbEmail.ToString, MailSubject, emailBody, Attachment)
    End Sub


    ''' <summary>
    ''' No As clause, so the function returns Object, holding either the first cell as text or an
    ''' empty string.
    ''' </summary>
    Public Function ffnGetEmployEmail(ByVal EMPL_Code As String)
        Dim ds As New DataSet
        ds = GetDataSet(SP_Nel.GetEmployEmail(EMPL_Code))
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            Return Convert.ToString(ds.Tables(0).Rows(0)(0))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Starts the PDF reader executable with the file path wrapped in double quotes, so a path
    ''' containing spaces stays one argument; the working directory is a fixed folder. A failed
    ''' start, for example when the executable cannot be found, only shows its message.
    ''' </summary>
    Public Sub OpenPFDFile(ByVal openFileName As String)
        Dim myInfo As New ProcessStartInfo

        myInfo.FileName = "AcroRd32.exe"
        myInfo.Arguments = """" & openFileName & """"
        myInfo.WorkingDirectory = "C:\Program Files\Adobe\Acrobat 7.0\Reader"
        Try
            Dim myProcess As Process = Process.Start(myInfo)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Copies a file into savePath and returns the new full path. When savePath does not exist and
    ''' the server temp path from ffnServerTempPath is not empty, that temp path is used instead.
    ''' The file name is appended directly, so savePath must end with a backslash: D:\docs\a.pdf
    ''' with C:\Temp\ gives C:\Temp\a.pdf. A failed copy shows the reason and returns an empty
    ''' string; an empty source shows "File Not Found" and returns Nothing.
    ''' </summary>
    Public Function DownLoadSIFileToDefaultFilePath(ByVal sourcefilePath As String, ByVal savePath As String) As String
        Dim olderSavePath As String = savePath
        Dim strSourcesavePath As String
        Dim returnPath As String
        Dim sourcesavePath As String
        Dim CopyFileFailMsg As String
        Dim lsDirErrMsg As String = ""
        ' When the directory is missing, the database temp path replaces it; if that path is empty
        ' too, the original savePath is kept.
        If Not FileOperation.IsDirectoryExist(olderSavePath, lsDirErrMsg) Then
            Dim lsTempPath As String = ffnServerTempPath()
            If lsTempPath <> "" Then
                savePath = lsTempPath
            End If
        End If
        strSourcesavePath = Convert.ToString(sourcefilePath)
        If strSourcesavePath <> "" Then
            sourcesavePath = savePath & getfilename(strSourcesavePath)
            If sourcesavePath <> "" Then
                If (FileOperation.CopyFile(strSourcesavePath, sourcesavePath, CopyFileFailMsg, True) = False) Then
                    MsgBox(CopyFileFailMsg)
                    Return ""
                Else
                    Return sourcesavePath
                End If
            End If
        Else
            MsgBox("File Not Found")
        End If
        Return returnPath
    End Function

    ''' <summary>
    ''' Returns the part after the last backslash, so C:\a\b.pdf gives b.pdf; text without a
    ''' backslash comes back whole, and forward slashes are not treated as separators.
    ''' </summary>
    Public Function getfilename(ByVal filepath As String) As String
        Dim filepaths() As String = Split(filepath, "\")
        If filepaths.Length > 0 Then
            Return filepaths(filepaths.Length - 1)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Replaces the last four characters, such as .pdf, with a timestamp and .pdf: C:\x\rep.pdf
    ''' becomes C:\x\rep, then the current time in yyyy-MM-dd HH mm ss form, then .pdf. Spaces
    ''' instead of colons keep the result a valid file name. Paths of four characters or fewer
    ''' return Nothing.
    ''' </summary>
    Public Function getSourceFilePath(ByVal filepath As String) As String
        Dim filepathLen As Integer = filepath.Length
        If filepathLen > 4 Then
            Return filepath.Substring(0, filepathLen - 4) & Now.ToString("yyyy-MM-dd HH mm ss") & ".pdf"
        End If

    End Function

    ''' <summary>
    ''' Stamps watermarkText on every page of sourceFile into outputFile, using iTextSharp's
    ''' over-content layer so the text sits above the existing page content. Positions are given on
    ''' a 210 by 297 grid, the A4 size in millimetres, and scaled to the first page: on a 595 by 842
    ''' point page, horiPos 105 and vertPos 292 centre the text at about x 297.5, y 827.8, near the
    ''' top centre. Every page uses the first page's scale. On failure the reader and output stream
    ''' are closed and the exception is rethrown.
    ''' </summary>
    Public Sub AddText(ByVal sourceFile As String, ByVal outputFile As String, _
      ByVal watermarkText As String, ByVal horiPos As Integer, ByVal vertPos As Integer, _
      Optional ByVal watermarkFontSize As Single = 12, _
      Optional ByVal watermarkFontColor As iTextSharp.text.BaseColor = Nothing, _
      Optional ByVal watermarkFontOpacity As Single = 1.0F, _
      Optional ByVal watermarkRotation As Single = 0.0F, _
      Optional ByVal watermarkFont As BaseFont = Nothing)
        '  if font and color are not specified, use defaults
        Dim reader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim stamper As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim graphicState As PdfGState = Nothing
        Dim waterMark As PdfContentByte = Nothing
        Dim rect As iTextSharp.text.Rectangle = Nothing
        Dim pageCount As Integer = 0
        Dim outStream As FileStream = Nothing
    
        Try
            reader = New PdfReader(sourceFile)
            ' Page 1 sets the scale for every page, and GetPageSizeWithRotation swaps width and
            ' height for a rotated page.
            rect = reader.GetPageSizeWithRotation(1)
            outStream = New FileStream(outputFile, FileMode.Create)
            stamper = New PdfStamper(reader, outStream)
            If watermarkFont Is Nothing Then
                watermarkFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            End If
            If watermarkFontColor Is Nothing Then
                watermarkFontColor = iTextSharp.text.BaseColor.BLACK
            End If
            graphicState = New PdfGState
            ' One graphic state carries the opacity for both fill and stroke; 1 is fully opaque
            ' and 0 invisible.
            graphicState.FillOpacity = watermarkFontOpacity
            graphicState.StrokeOpacity = watermarkFontOpacity
            pageCount = reader.NumberOfPages
            For i As Integer = 1 To pageCount
                waterMark = stamper.GetOverContent(i)
                With waterMark
                    ' SaveState and RestoreState fence the opacity and colour changes, so later
                    ' drawing on the page is not affected.
                    .SaveState()
                    .SetGState(graphicState)
                    .SetColorFill(watermarkFontColor)
                    .BeginText()
                    .SetFontAndSize(watermarkFont, watermarkFontSize)
                    .SetTextMatrix(30, 30)
                    ' ALIGN_CENTER makes the computed point the horizontal centre of the text.
                    .ShowTextAligned(iTextSharp.text.pdf.PdfContentByte.ALIGN_CENTER, watermarkText, horiPos * rect.Width / 210, vertPos * rect.Height / 297, 0)
                    .EndText()
                    .RestoreState()
                End With
            Next
            ' Closing the stamper writes the new PDF to outStream; the reader is closed after it.
            stamper.Close()
            reader.Close()

        Catch ex As Exception
            If Not reader Is Nothing Then reader.Close()
            If Not outStream Is Nothing Then outStream.Close()
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Stamps addMessage in red, size 10, near the top centre (105, 292 on the 210 by 297 grid) and
    ''' returns True only when targetFile exists afterwards. A missing source returns False without
    ''' stamping, and errors from AddText propagate to the caller.
    ''' </summary>
    Public Function ffnAddMessageToPDF(ByVal sourceFile As String, ByRef targetFile As String, ByVal addMessage As String) As Boolean
        If (FileOperation.IsFileExit(sourceFile)) Then
            AddText(sourceFile, targetFile, addMessage, 105, 292, 10, iTextSharp.text.BaseColor.RED, 1)
            If FileOperation.IsFileExit(targetFile) Then
                Return True
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Same as the overload above, but with size 16 and a caller-chosen vertical position on the 0
    ''' to 297 scale, where 148 is about mid-page.
    ''' </summary>
    Public Function ffnAddMessageToPDF(ByVal sourceFile As String, ByRef targetFile As String, ByVal addMessage As String, ByVal vertPos As Integer) As Boolean
        If (FileOperation.IsFileExit(sourceFile)) Then
            AddText(sourceFile, targetFile, addMessage, 105, vertPos, 16, iTextSharp.text.BaseColor.RED, 1)
            If FileOperation.IsFileExit(targetFile) Then
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Reads the FileTempPath entry of the SI server paths and returns its first cell as text.
    ''' </summary>
    Public Function ffnServerTempPath() As String
        Dim ds As DataSet
        ds = GetDataSet(SP_Nel.GetSIServerPath("FileTempPath"))
        ' Returns Nothing when the query fails or no path row exists.
        If (Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0) Then
            Return Convert.ToString(ds.Tables(0).Rows(0)(0))
        End If
        ds = Nothing
    End Function

    ''' <summary>
    ''' Builds an HTML fragment with one line per job row: each line starts with &lt;br&gt; and
    ''' lists columns 0, 1 and 2 as job number, name and English name, separated by runs of
    ''' &amp;nbsp. A failed query leaves ds Nothing and raises on Tables, and no rows give an empty
    ''' string.
    ''' </summary>
    Public Function ffnGetJobInforByPakingList4PoatAndUpLoad(ByVal PackingListNum As String) As String
        Dim ds As DataSet = GetDataSet(SP_Nel.GetJobInforByPakingList(PackingListNum))
        Dim i, ds_Num As Integer
        ds_Num = ds.Tables(0).Rows.Count
        Dim sbSpaceStr As String = "&nbsp &nbsp &nbsp &nbsp &nbsp "
        Dim sbJobInfor As New System.Text.StringBuilder
        For i = 0 To ds_Num - 1
            sbJobInfor.Append("<br>")
            sbJobInfor.Append("Job Num:")
            sbJobInfor.Append(Convert.ToString(ds.Tables(0).Rows(i)(0)))
            sbJobInfor.Append(sbSpaceStr)
            sbJobInfor.Append("Job Name:")
            sbJobInfor.Append(Convert.ToString(ds.Tables(0).Rows(i)(1)))
            sbJobInfor.Append(sbSpaceStr)
            sbJobInfor.Append("Job English Name:")
            sbJobInfor.Append(Convert.ToString(ds.Tables(0).Rows(i)(2)))
        Next
        Return sbJobInfor.ToString
    End Function

    ''' <summary>
    ''' First cell of the creator query, or empty text when the query fails or returns no rows.
    ''' </summary>
    Public Function ffnGetCreatorEmail4PoatAndUpLoad(ByVal PackingListNum As String) As String
        Dim ds As DataSet = GetDataSet(SP_Nel.GetCreatorEmail(PackingListNum))
        If (Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0) Then
            Return Convert.ToString(ds.Tables(0).Rows(0)(0))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Sends one mail per row of the CS and sales query, addressed to that row's three addresses
    ''' through fsuSendMailToCSSales. The dataset is used without a Nothing check, so a failed query
    ''' raises to the caller.
    ''' </summary>
    Public Sub ffuSendEmailToSalesAndCs4PoatAndUpLoad(ByVal PackingListNum As String, ByVal emailSubject As String, ByVal emailBody As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.GetSalesAndCSEmailByPakingList(PackingListNum))
        Dim ds_Num As Integer = ds.Tables(0).Rows.Count
        Dim i As Integer
        For i = 0 To ds_Num - 1
            fsuSendMailToCSSales(Convert.ToString(ds.Tables(0).Rows(i)(0)), Convert.ToString(ds.Tables(0).Rows(i)(1)), Convert.ToString(ds.Tables(0).Rows(i)(2)), emailSubject, emailBody)
        Next
        
    End Sub

    ''' <summary>
    ''' Attachment variant: the same file goes out with every row's mail.
    ''' </summary>
    Public Sub ffuSendEmailToSalesAndCs4PoatAndUpLoad(ByVal PackingListNum As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal Attachment As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.GetSalesAndCSEmailByPakingList(PackingListNum))
        Dim ds_Num As Integer = ds.Tables(0).Rows.Count
        Dim i As Integer
        For i = 0 To ds_Num - 1
            fsuSendMailToCSSales(Convert.ToString(ds.Tables(0).Rows(i)(0)), Convert.ToString(ds.Tables(0).Rows(i)(1)), Convert.ToString(ds.Tables(0).Rows(i)(2)), emailSubject, emailBody, Attachment)
        Next

    End Sub

    ''' <summary>
    ''' One authenticated mail per overseas-office row, addressed to column 0.
    ''' </summary>
    Public Sub ffuSendEmailToOverseaOfficeEmail4PoatAndUpLoad(ByVal PackingListNum As String, ByVal emailSubject As String, ByVal emailBody As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.GetOverseaOfficeEmailByPakingList(PackingListNum))
        Dim ds_Num As Integer = ds.Tables(0).Rows.Count
        Dim i As Integer
        For i = 0 To ds_Num - 1
            sendMail(Convert.ToString(ds.Tables(0).Rows(i)(0)), emailSubject, emailBody)
        Next
    End Sub

    Public Sub ffuSendEmailToOverseaOfficeEmail4PoatAndUpLoad(ByVal PackingListNum As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal Attachment As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.GetOverseaOfficeEmailByPakingList(PackingListNum))
        Dim ds_Num As Integer = ds.Tables(0).Rows.Count
        Dim i As Integer
        For i = 0 To ds_Num - 1
            sendMail(Convert.ToString(ds.Tables(0).Rows(i)(0)), emailSubject, emailBody, Attachment)
        Next
    End Sub

    ''' <summary>
    ''' Sends one mail to the settlement creators, every finance address and the first operator
    ''' address, joined with " ; ": creators A and B, finance F and operator O give "A ; B ; F ; O".
    ''' The queries and the first two row counts run outside the Try, so a failed query raises to
    ''' the caller. Failures after that, including an empty operator table, are dropped silently.
    ''' </summary>
    Public Sub ffuSendEmailToCreatedByAndFinancing(ByVal OrderNum As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal attachment As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.FindCreatedByOfSettlement4MainLand(OrderNum))
        Dim ds2 As DataSet = GetDataSet(SP_Nel.FindFinancingEmailAddress)
        Dim ds3 As DataSet = GetDataSet(SP_Tmp02.FindOperationerEmail(""))
        Dim i, j, ds_Num, ds2_Num As Integer
        Dim emailTo As String
        ds_Num = ds.Tables(0).Rows.Count
        ds2_Num = ds2.Tables(0).Rows.Count
        Try
            For i = 0 To ds_Num - 1
                emailTo = emailTo & Convert.ToString(ds.Tables(0).Rows(i)(0)) & " ; "
            Next
            For j = 0 To ds2_Num - 1
                emailTo = emailTo & Convert.ToString(ds2.Tables(0).Rows(j)(0)) & " ; "
            Next
            emailTo = emailTo & Convert.ToString(ds3.Tables(0).Rows(0)(0))
            sendMail(emailTo, emailSubject, emailBody, attachment)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends to the first creator and the first operator address. The address string is built
    ''' before the Try, so a missing row in either query raises to the caller instead of showing a
    ''' box.
    ''' </summary>
    Public Sub ffuSendEmailToCreatedBy(ByVal OrderNum As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal attachment As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.FindCreatedByOfSettlement4MainLand(OrderNum))
        Dim ds3 As DataSet = GetDataSet(SP_Tmp02.FindOperationerEmail(""))
        Dim emailTo As String
        emailTo = Convert.ToString(ds.Tables(0).Rows(0)(0)) & " ;" & Convert.ToString(ds3.Tables(0).Rows(0)(0))
        Try
            sendMail(emailTo, emailSubject, emailBody, attachment)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts every sales-group manager ahead of the creator and the operator: managers M1 and M2
    ''' with creator C and operator O give "M1 ; M2 ; C ;O". Errors inside the Try show their
    ''' message.
    ''' </summary>
    Public Sub ffuSendEmailToCreatedByAndManager(ByVal OrderNum As String, ByVal emailSubject As String, ByVal emailBody As String, ByVal attachment As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.FindCreatedByOfSettlement4MainLand(OrderNum))
        Dim ds2 As DataSet
        Dim i, ds2_Num As Integer
        Dim emailTo As String
        ds2 = GetDataSet(SP_Nel.CustSalesGroupManagerGetAll(OrderNum))
        Dim ds3 As DataSet = GetDataSet(SP_Tmp02.FindOperationerEmail(""))
        ds2_Num = ds2.Tables(0).Rows.Count
        Try
            For i = 0 To ds2_Num - 1
                emailTo = emailTo & Convert.ToString(ds2.Tables(0).Rows(i)(0)) & " ; "
            Next
            emailTo = emailTo & Convert.ToString(ds.Tables(0).Rows(0)(0)) & " ;"
            emailTo = emailTo & Convert.ToString(ds3.Tables(0).Rows(0)(0))
            sendMail(emailTo, emailSubject, emailBody, attachment)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Mail without attachment to the first creator and the first operator; errors raised while
    ''' sending are ignored.
    ''' </summary>
    Public Sub ffuSendEmailToCreatedByForPost(ByVal OrderNum As String, ByVal emailSubject As String, ByVal emailBody As String)
        Dim ds As DataSet = GetDataSet(SP_Nel.FindCreatedByOfSettlement4MainLand(OrderNum))
        Dim ds3 As DataSet = GetDataSet(SP_Tmp02.FindOperationerEmail(""))
        Dim emailTo As String
        emailTo = Convert.ToString(ds.Tables(0).Rows(0)(0)) & " ;" & Convert.ToString(ds3.Tables(0).Rows(0)(0))
        Try
            sendMail(emailTo, emailSubject, emailBody)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends to every finance address plus the first operator address; errors inside the Try are
    ''' ignored.
    ''' </summary>
    Public Sub ffuSendEmailToFinancing(ByVal emailSubject As String, ByVal emailBody As String)
        Dim ds2 As DataSet = GetDataSet(SP_Nel.FindFinancingEmailAddress)
        Dim ds3 As DataSet = GetDataSet(SP_Tmp02.FindOperationerEmail(""))
        Dim j, ds2_Num As Integer
        Dim emailTo As String
        ds2_Num = ds2.Tables(0).Rows.Count
        Try
            For j = 0 To ds2_Num - 1
                emailTo = emailTo & Convert.ToString(ds2.Tables(0).Rows(j)(0)) & " ; "
            Next
            emailTo = emailTo & Convert.ToString(ds3.Tables(0).Rows(0)(0))
            sendMail(emailTo, emailSubject, emailBody)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds "DeleteMe", then today's date as yyyyMMdd, then two random numbers from 50 to 900049,
    ''' with every "00" in the second number replaced by "tn". Example: draws 123456 and 700189 give
    ''' DeleteMe, the date, 123456 and 7tn189. Randomize reseeds from the system timer on each call,
    ''' and the name has no folder or extension.
    ''' </summary>
    Public Function _TempFile() As String

        Dim sDate, sNo, sNo1, Temp_File As String
        Randomize()
        sNo = CStr(Int(900000 * Rnd() + 50))
        sNo1 = Replace(CStr(Int(900000 * Rnd() + 50)), "00", "tn")
        sDate = Year(Now) & Right("0" & CStr(Month(Now)), 2) & Right("0" & CStr(Now.Day), 2)
        Temp_File = "DeleteMe" & sDate & sNo & sNo1
        Return Temp_File
    End Function

    ''' <summary>
    ''' Returns a fresh _TempFile name on each call.
    ''' </summary>
    Public Function ZFileName() As String

        Return _TempFile()

    End Function

    '***********************************************************************************
    '*
    '*  Function:  GenerateCrossTable
    '*
    '* Purpose:  Generate a cross tab ( also known as  'pivot table') from the  
    '*   supplied source table
    '* 
    '* Inputs:  Source DataTable,
    '*                       1st column to be used as column headers
    '*                       2nd column to be used as row headers
    '*                       3rd column to rbe used as Grid content
    '*  Return a DataTable 
    '*
    '************************************************************************************

    Public Function GenerateCrossTable(ByVal dtSource As DataTable, Optional ByVal int1stCol As Integer = 0, Optional ByVal int2ndCol As Integer = 1, Optional ByVal intResultCol As Integer = 2, Optional ByVal strOperation As String = "SUM") As DataTable

        ' Pivots in two passes. The first adds one result column per distinct second-column value,
        ' named with a leading underscore, and one result row per distinct first-column value; the
        ' second fills the cells, adding for SUM and overwriting for VALUE. Example with SUM: (A,
        ' Jan, 5), (A, Feb, 3), (B, Jan, 2), (A, Jan, 1) give columns _Jan and _Feb, row A with 6
        ' and 3, and row B with 2 and 0. Other operations create the columns but leave them at
        ' their defaults.
        Dim row As DataRow
        Dim exRow As DataRow
        Dim newCol As DataColumn
        Dim keyCol As DataColumn
        Dim dtResult As New DataTable("dtResult")
        Dim val As Decimal
        Dim s1, s2, s3, s4, exStr, strType, strType1, strType2 As String

        ' An empty source returns Nothing, not an empty table, so callers test for Nothing.
        If dtSource.Rows.Count = 0 Then
            Return Nothing
        End If

        ' sample first source row
        row = dtSource.Rows(0)

        ' extract some info from sample row
        s1 = dtSource.Columns(int1stCol).ColumnName
        s2 = dtSource.Columns(int2ndCol).ColumnName
        s3 = dtSource.Columns(intResultCol).ColumnName

        ' Column types are taken from the first row's values, not from the source column
        ' definitions.
        strType = row(int1stCol).GetType.ToString
        strType1 = row(int2ndCol).GetType.ToString
        strType2 = row(intResultCol).GetType.ToString

        ' Create primary key column in result table
        keyCol = New DataColumn
        With keyCol
            .DataType = System.Type.GetType(strType)
            .ColumnName = s1
            .AllowDBNull = False
        End With    '  remember to close the block
        ' add that column in result DataTable
        dtResult.Columns.Add(keyCol)

        ' 'create a primary key column
        Dim columns(1) As DataColumn
        columns(0) = keyCol
        dtResult.PrimaryKey = columns

        'Now add one new column for each row in the 2nd column of the source table
        Dim exCols As String = "|"
        Dim tempStr As String

        For Each row In dtSource.Rows

            'append an underscore to the column name, in case it is a number
            tempStr = "_" & Trim(row(dtSource.Columns(int2ndCol)).ToString)

            s4 = Trim(row(dtSource.Columns(int1stCol)).ToString) 'data used as row heading

            ' exCols holds the names already added between pipes, such as "|_Jan|_Feb|", so the
            ' search matches whole names only and "_Ja" is not taken for "_Jan".
            If InStr(exCols, "|" & tempStr & "|") = 0 Then
                newCol = New DataColumn

                ' SUM columns are Decimal and COUNT columns Int32; other operations reuse the
                ' value column's type from the first row.
                If UCase(strOperation) = "SUM" Then
                    exStr = "System.Decimal"
                ElseIf UCase(strOperation) = "COUNT" Then
                    exStr = "System.Int32"
                Else
                    exStr = strType2
                End If

                With newCol
                    .DataType = System.Type.GetType(exStr)
                    .ColumnName = tempStr
                End With

                'Initialize numeric columns to zero
                If newCol.DataType Is GetType(Decimal) Or newCol.DataType Is GetType(Integer) Then
                    newCol.DefaultValue = 0
                End If

                'Add the column to the datatable
                dtResult.Columns.Add(newCol)
                'remember col name to avoid duplicate
                exCols = exCols & tempStr & "|"
            End If
            'Now add new row
            Try
                ' A second row with an existing key breaks the primary key and raises; the empty
                ' Catch turns that into one row per key.
                exRow = dtResult.NewRow
                exRow(s1) = s4
                dtResult.Rows.Add(exRow)
            Catch
            End Try
        Next

        For Each row In dtSource.Rows
            tempStr = "_" & Trim(row(dtSource.Columns(int2ndCol)).ToString)
            s4 = Trim(row(dtSource.Columns(int1stCol)).ToString)
            Select Case UCase(strOperation)
                ' for SUM operation
                Case "SUM"
                    ' The value is read as Decimal, so a DBNull or non-numeric value cell raises
                    ' out of the function.
                    val = row(dtSource.Columns(intResultCol))
                    ' locate row in result table
                    For Each exRow In dtResult.Rows
                        ' Every source row scans all result rows for its key, so the work grows
                        ' with the number of source rows times the number of distinct keys.
                        If exRow(s1) = s4 Then
                            exRow.BeginEdit()
                            ' Adds onto the column default of 0, so a key with no source value for
                            ' a column keeps 0 there.
                            exRow(tempStr) += val
                            exRow.EndEdit()
                        End If
                    Next
                    '*** for Value
                Case "VALUE"
                    For Each exRow In dtResult.Rows
                        If exRow(s1) = s4 Then
                            exRow.BeginEdit()
                            ' VALUE overwrites, so when several source rows share a key and a
                            ' column, the last one in source order remains.
                            exRow(tempStr) = row(dtSource.Columns(intResultCol))
                            exRow.EndEdit()
                        End If
                    Next
            End Select
        Next

        Return dtResult

    End Function
    ''' <summary>
    ''' Same behaviour as RunSQL_no_trans_new: the SP_RETURN and SP_ERROR protocol is read and
    ''' messages are shown, but no transaction is used, so nothing already written is undone when an
    ''' error result comes back.
    ''' </summary>
    Public Function RunSQL_no_trans1(ByVal aSqlCmd As SqlClient.SqlCommand, Optional ByRef asResult As Object = Nothing, Optional ByVal abUseDefaultSQLCommandTimeout As Boolean = True) As Boolean

        Dim oSqlDAdapter As SqlClient.SqlDataAdapter
        Dim oDataSet As DataSet
        Dim llSuccess As Boolean = False
        Dim lsMsgTypeCode As String
        Dim lsSubst1 As String = ""
        Dim lsSubst2 As String = ""

        Try
            SqlLog.MDBLog.ParserSqlCommand(aSqlCmd)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            aSqlCmd.CommandTimeout = ffnSQLCommandTimeout(abUseDefaultSQLCommandTimeout)
            aSqlCmd.Connection = mSQLCnn

            fsuOpenConnection()

            oSqlDAdapter = New SqlClient.SqlDataAdapter(aSqlCmd)
            oDataSet = New DataSet()
            oSqlDAdapter.Fill(oDataSet)
            If Not oDataSet Is Nothing Then
                If oDataSet.Tables.Count > 0 Then
                    Select Case oDataSet.Tables(0).Columns.Count
                        Case 1
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_RETURN" Then
                                asResult = oDataSet.Tables(0).Rows(0).Item("SP_RETURN").ToString
                                llSuccess = True
                            ElseIf oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 2
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case 3
                            If oDataSet.Tables(0).Columns.Item(0).Caption = "SP_ERROR" And oDataSet.Tables(0).Columns.Item(1).Caption = "SP_SUB1" And oDataSet.Tables(0).Columns.Item(2).Caption = "SP_SUB2" Then
                                lsMsgTypeCode = oDataSet.Tables(0).Rows(0).Item("SP_ERROR").ToString
                                lsSubst1 = oDataSet.Tables(0).Rows(0).Item("SP_SUB1").ToString
                                lsSubst2 = oDataSet.Tables(0).Rows(0).Item("SP_SUB2").ToString
                                ShowMsgBox(lsMsgTypeCode, lsSubst1, lsSubst2)
                                llSuccess = False
                            Else
                                ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                                llSuccess = False
                            End If
                        Case Else
                            ShowMsgBox(MsgText.GetText("CONTADMIN", "", ""))
                            llSuccess = False
                    End Select
                Else
                    llSuccess = True
                End If
            Else
                llSuccess = True
            End If


        Catch oSqlException As SqlClient.SqlException
            ErrorHandler.ShowErrorBox(oSqlException, False)

            Return False
        Catch oException As Exception
            ErrorHandler.ShowErrorBox(oException, False)
            Return False
        Finally
            fsuCloseConnection()

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

        oSqlDAdapter = Nothing
        oDataSet = Nothing
        Return llSuccess

    End Function

End Module
End Namespace
