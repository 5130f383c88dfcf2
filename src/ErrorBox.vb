' Shows an exception in a dialog. A caller assigns either a general or a SQL exception, plus the
' terminating flag, before the form loads, and the Load handler copies the message, stack trace,
' type and source into text boxes. The dialog opens compact with the trace hidden, and the show
' and hide buttons resize it and choose which text the copy button puts on the clipboard.
Namespace Library
Public Class ErrorBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Enum ClipType
        Message
        Trace
    End Enum

    ''' <summary>
    ''' Both sizes are 464 wide, and showing the trace adds 160 pixels of height (432 − 272) for the
    ''' trace label and box.
    ''' </summary>
    Private mSizeHideTrace = New Size(464, 272)
    Private mSizeShowTrace = New Size(464, 432)
    Private mException As Exception
    Private mSqlException As SqlClient.SqlException
    Private mbIsTerminating As Boolean = False
    Private mbIsSqlException As Boolean = False
    ''' <summary>
    ''' Follows whether the trace is visible: Trace while shown, Message otherwise, which starts out
    ''' Message.
    ''' </summary>
    Private msClipType As ClipType = ClipType.Message

    Public Property SetException() As Exception
        Set(ByVal Value As Exception)
            Me.mException = Value
            Me.mbIsSqlException = False
        End Set
        Get
        End Get
    End Property

    Public Property SetSqlException() As SqlClient.SqlException
        Set(ByVal Value As SqlClient.SqlException)
            mSqlException = Value
            ' Each setter sets this flag its own way, so whichever setter ran last decides which
            ' exception Load displays.
            mbIsSqlException = True
        End Set
        Get
        End Get
    End Property

    Public Property IsTerminating() As Boolean
        Set(ByVal Value As Boolean)
            Me.mbIsTerminating = Value
        End Set
        Get
        End Get
    End Property

    Private Sub cmdShowTrace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowTrace.Click
        Me.Size = mSizeShowTrace
        Me.lblTrace.Show()
        Me.txtTrace.Show()
        Me.cmdShowTrace.Hide()
        Me.cmdHideTrace.Show()
        Me.msClipType = ClipType.Trace
    End Sub

    Private Sub cmdHideTrace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHideTrace.Click
        Me.Size = mSizeHideTrace
        Me.lblTrace.Hide()
        Me.txtTrace.Hide()
        Me.cmdHideTrace.Hide()
        Me.cmdShowTrace.Show()
        Me.msClipType = ClipType.Message
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form always starts compact, whatever layout it had before, and the compact size is also
    ''' its minimum so the user cannot shrink it further.
    ''' </summary>
    Private Sub ErrorBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = mSizeHideTrace
        Me.MinimumSize = mSizeHideTrace
        Me.lblTrace.Hide()
        Me.txtTrace.Hide()
        Me.cmdHideTrace.Hide()
        Me.cmdShowTrace.Show()

        If mbIsSqlException Then
            txtMessage.Text = mSqlException.Message
            txtTrace.Text = mSqlException.StackTrace
            txtExType.Text = mSqlException.GetType.ToString
            txtExSource.Text = mSqlException.Source.ToString
        Else
            txtMessage.Text = mException.Message
            txtTrace.Text = mException.StackTrace
            txtExType.Text = mException.GetType.ToString
            txtExSource.Text = mException.Source.ToString
        End If

        ' Only the button's label and tooltip change here, and the click handler closes the form
        ' in both cases.
        If mbIsTerminating Then
            Me.cmdClose.Text = "Close"
            Me.ToolTip1.SetToolTip(Me.cmdClose, _
            "Common Language Runtime (CLR) is terminating.")
        Else
            Me.cmdClose.Text = "Continue"
            Me.ToolTip1.SetToolTip(Me.cmdClose, "")
        End If
    End Sub

    Private Sub fsuCopyToClipboard()
        If msClipType = ClipType.Trace Then
            ' Passing True keeps the copied text on the clipboard after the application exits.
            Clipboard.SetDataObject(txtTrace.Text, True)
        Else
            Clipboard.SetDataObject(txtMessage.Text, True)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fsuCopyToClipboard()
    End Sub
End Class
End Namespace
