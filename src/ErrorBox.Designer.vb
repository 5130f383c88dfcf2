Namespace Library
Partial Class ErrorBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents cmdShowTrace As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdHideTrace As System.Windows.Forms.Button
    Friend WithEvents txtTrace As System.Windows.Forms.TextBox
    Friend WithEvents lblTrace As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtExType As System.Windows.Forms.TextBox
    Friend WithEvents lblExType As System.Windows.Forms.Label
    Friend WithEvents lblExSource As System.Windows.Forms.Label
    Friend WithEvents txtExSource As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.cmdShowTrace = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdHideTrace = New System.Windows.Forms.Button()
        Me.txtTrace = New System.Windows.Forms.TextBox()
        Me.lblTrace = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtExType = New System.Windows.Forms.TextBox()
        Me.lblExType = New System.Windows.Forms.Label()
        Me.txtExSource = New System.Windows.Forms.TextBox()
        Me.lblExSource = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Error Information"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Error Message:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(0, 136)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMessage.Size = New System.Drawing.Size(456, 72)
        Me.txtMessage.TabIndex = 6
        Me.txtMessage.Text = ""
        '
        'cmdShowTrace
        '
        Me.cmdShowTrace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdShowTrace.Location = New System.Drawing.Point(248, 376)
        Me.cmdShowTrace.Name = "cmdShowTrace"
        Me.cmdShowTrace.Size = New System.Drawing.Size(128, 23)
        Me.cmdShowTrace.TabIndex = 10
        Me.cmdShowTrace.Text = "&Show Trace"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(376, 376)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 12
        Me.cmdClose.Text = "&Close"
        '
        'cmdHideTrace
        '
        Me.cmdHideTrace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHideTrace.Location = New System.Drawing.Point(248, 376)
        Me.cmdHideTrace.Name = "cmdHideTrace"
        Me.cmdHideTrace.Size = New System.Drawing.Size(128, 23)
        Me.cmdHideTrace.TabIndex = 11
        Me.cmdHideTrace.Text = "&Hide Trace"
        '
        'txtTrace
        '
        Me.txtTrace.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTrace.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrace.Location = New System.Drawing.Point(0, 232)
        Me.txtTrace.Multiline = True
        Me.txtTrace.Name = "txtTrace"
        Me.txtTrace.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtTrace.Size = New System.Drawing.Size(456, 136)
        Me.txtTrace.TabIndex = 8
        Me.txtTrace.Text = ""
        Me.txtTrace.WordWrap = False
        '
        'lblTrace
        '
        Me.lblTrace.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrace.Location = New System.Drawing.Point(0, 216)
        Me.lblTrace.Name = "lblTrace"
        Me.lblTrace.Size = New System.Drawing.Size(100, 16)
        Me.lblTrace.TabIndex = 7
        Me.lblTrace.Text = "Stack Trace:"
        Me.lblTrace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtExType
        '
        Me.txtExType.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExType.Location = New System.Drawing.Point(0, 40)
        Me.txtExType.Name = "txtExType"
        Me.txtExType.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtExType.Size = New System.Drawing.Size(456, 22)
        Me.txtExType.TabIndex = 2
        Me.txtExType.Text = ""
        '
        'lblExType
        '
        Me.lblExType.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExType.Location = New System.Drawing.Point(0, 24)
        Me.lblExType.Name = "lblExType"
        Me.lblExType.Size = New System.Drawing.Size(120, 16)
        Me.lblExType.TabIndex = 1
        Me.lblExType.Text = "Exception Type:"
        Me.lblExType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtExSource
        '
        Me.txtExSource.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExSource.Location = New System.Drawing.Point(0, 88)
        Me.txtExSource.Name = "txtExSource"
        Me.txtExSource.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtExSource.Size = New System.Drawing.Size(456, 22)
        Me.txtExSource.TabIndex = 4
        Me.txtExSource.Text = ""
        '
        'lblExSource
        '
        Me.lblExSource.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExSource.Location = New System.Drawing.Point(0, 72)
        Me.lblExSource.Name = "lblExSource"
        Me.lblExSource.Size = New System.Drawing.Size(176, 16)
        Me.lblExSource.TabIndex = 3
        Me.lblExSource.Text = "Exception Source:"
        Me.lblExSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(120, 376)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "&Copy to Clipboard"
        '
        'ErrorBox
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(456, 405)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtExSource)
        Me.Controls.Add(Me.lblExSource)
        Me.Controls.Add(Me.txtExType)
        Me.Controls.Add(Me.lblExType)
        Me.Controls.Add(Me.lblTrace)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdShowTrace)
        Me.Controls.Add(Me.cmdHideTrace)
        Me.Controls.Add(Me.txtTrace)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ErrorBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ErrorBox"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
