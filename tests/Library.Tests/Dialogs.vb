Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test helper: closes every modal dialog the library opens (MsgBox, ErrorBox) and records what
''' the user would read, so a test never hangs on a dialog and can assert its text and caption.
''' </summary>
Public Class Dialogs

    Public Class Seen
        Public Caption As String
        Public Text As String
        Public Icon As Drawing.Icon
        Public Fields As New Dictionary(Of String, String)
    End Class

    Private Shared ReadOnly mSeen As New List(Of Seen)
    Private Shared ReadOnly mClosed As New HashSet(Of Form)
    Private Shared mWatcher As Thread

    ''' <summary>Starts watching (once) and forgets the dialogs seen so far.</summary>
    Public Shared Sub Reset()
        SyncLock mSeen
            mSeen.Clear()
        End SyncLock
        If mWatcher Is Nothing Then
            mWatcher = New Thread(AddressOf Watch) With {.IsBackground = True}
            mWatcher.Start()
        End If
    End Sub

    Public Shared Function All() As List(Of Seen)
        SyncLock mSeen
            Return mSeen.ToList()
        End SyncLock
    End Function

    Private Shared Sub Watch()
        Do
            Thread.Sleep(50)
            Dim laForms As Form()
            Try
                laForms = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.IsHandleCreated).ToArray()
            Catch ex As InvalidOperationException
                Continue Do
            End Try
            For Each loForm In laForms
                Try
                    loForm.Invoke(Sub() Record(loForm))
                Catch ex As Exception
                End Try
            Next
        Loop
    End Sub

    Private Shared Sub Record(ByVal aoForm As Form)
        ' Read only once the form is shown, so its Load has filled it.
        Dim llShown = CBool(GetType(Form).GetField("shown_raised", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(aoForm))
        If Not llShown OrElse Not aoForm.Visible OrElse Not mClosed.Add(aoForm) Then Return
        Dim loSeen As New Seen With {.Caption = aoForm.Text}
        Dim loText = aoForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If loText IsNot Nothing Then
            loSeen.Text = CStr(loText.GetValue(aoForm))
            loSeen.Icon = CType(aoForm.GetType().GetField("icon_image", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(aoForm), Drawing.Icon)
        End If
        For Each loControl In AllControls(aoForm)
            loSeen.Fields(loControl.Name) = loControl.Text
        Next
        SyncLock mSeen
            mSeen.Add(loSeen)
        End SyncLock
        aoForm.Close()
    End Sub

    Private Shared Iterator Function AllControls(ByVal aoParent As Control) As IEnumerable(Of Control)
        For Each loControl As Control In aoParent.Controls
            Yield loControl
            For Each loChild In AllControls(loControl)
                Yield loChild
            Next
        Next
    End Function

End Class
