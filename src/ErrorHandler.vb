' Routes unhandled exceptions to a modal ErrorBox. InitErrorHandler hooks two sources of unhandled
' exceptions, and both handlers funnel into ShowErrorBox. ShowErrorBox passes the exception to
' App.WriteError when the WRITEERRORLOG company parameter is 1. An overload for SqlException can
' show a message keyed by the SQL error number instead of the box.
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Imports System.Windows.Forms
Imports System.Threading

Namespace Library '元件的命名空間
Public Module ErrorHandler
    Public currentdomain As System.AppDomain

    ''' <summary>
    ''' Each call adds another pair of subscriptions, so calling it again opens one box per call for
    ''' the same exception.
    ''' </summary>
    Public Sub InitErrorHandler()
        currentdomain = AppDomain.CurrentDomain
        ' UnhandledException covers uncaught exceptions on any thread, while ThreadException
        ' covers those raised on the Windows Forms message loop.
        AddHandler currentdomain.UnhandledException, AddressOf MyExceptionHandler
        AddHandler Application.ThreadException, AddressOf MyThreadHandler
    End Sub

    Public Sub MyExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim aException As Exception = CType(e.ExceptionObject, Exception)
        ShowErrorBox(aException, e.IsTerminating)
    End Sub

    Public Sub MyThreadHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        ' This passes False because the message loop keeps running after a handled
        ' ThreadException.
        ShowErrorBox(e.Exception, False)
    End Sub

    ''' <summary>
    ''' Both handlers pass a value typed Exception, so they always bind to this overload, even when
    ''' the object is a SqlException.
    ''' </summary>
    Public Sub ShowErrorBox(ByVal aException As Exception, Optional ByVal abIsTerminating As Boolean = False)
        If CompanyPar.GetValue("WRITEERRORLOG") = 1 Then
            App.WriteError(aException)
        End If

        Dim loErrorBox As New ErrorBox
        loErrorBox.SetException = aException
        loErrorBox.IsTerminating = abIsTerminating
        ' A form shown with ShowDialog is not disposed on close, so it needs the explicit Dispose.
        loErrorBox.ShowDialog()
        loErrorBox.Dispose()
        loErrorBox = Nothing

    End Sub
    Public Sub ShowErrorBox(ByVal aSqlException As SqlException, Optional ByVal abIsTerminating As Boolean = False)
        If CompanyPar.GetValue("WRITEERRORLOG") = 1 Then
            App.WriteError(aSqlException)
        End If
        ' The error number as text is the key, so Number 547 looks up "547". With no row the full
        ' box is shown; with a row the box appears only in debug mode.
        If MsgText.GetRow(aSqlException.Number.ToString()) Is Nothing Then
            Dim loErrorBox As New ErrorBox
            loErrorBox.SetSqlException = aSqlException
            loErrorBox.IsTerminating = abIsTerminating
            loErrorBox.ShowDialog()
            loErrorBox.Dispose()
            loErrorBox = Nothing
        Else
            If App.DebugMode = True Then
                Dim loErrorBox As New ErrorBox
                loErrorBox.SetSqlException = aSqlException
                loErrorBox.IsTerminating = abIsTerminating
                loErrorBox.ShowDialog()
                loErrorBox.Dispose()
                loErrorBox = Nothing
            Else
                App.ShowMsgBox(aSqlException.Number.ToString(), "", "")
            End If
        End If


    End Sub
End Module

End Namespace
