<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.chkOnTop = New System.Windows.Forms.CheckBox()
        Me.lstFriends = New System.Windows.Forms.ListBox()
        Me.lstChats = New System.Windows.Forms.ListBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 12)
        Me.chkOnTop.AutoSize = True
        Me.chkOnTop.Location = New System.Drawing.Point(340, 10)
        Me.chkOnTop.Text = "Always on top"
        Me.lstFriends.Location = New System.Drawing.Point(12, 40)
        Me.lstFriends.Size = New System.Drawing.Size(140, 140)
        Me.lstChats.Location = New System.Drawing.Point(12, 190)
        Me.lstChats.Size = New System.Drawing.Size(140, 100)
        Me.txtLog.Location = New System.Drawing.Point(160, 40)
        Me.txtLog.Multiline = True
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(290, 218)
        Me.txtMessage.Location = New System.Drawing.Point(160, 268)
        Me.txtMessage.Size = New System.Drawing.Size(210, 20)
        Me.btnSend.Location = New System.Drawing.Point(378, 266)
        Me.btnSend.Size = New System.Drawing.Size(72, 23)
        Me.btnSend.Text = "Send"
        Me.ClientSize = New System.Drawing.Size(462, 300)
        Me.Controls.AddRange({Me.lblStatus, Me.chkOnTop, Me.lstFriends, Me.lstChats, Me.txtLog, Me.txtMessage, Me.btnSend})
        Me.Text = "SKYPE4COMLib"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents chkOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents lstFriends As System.Windows.Forms.ListBox
    Friend WithEvents lstChats As System.Windows.Forms.ListBox
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
End Class
