''' <summary>
''' Drives a Skype client through its COM automation object. On load it restores the always-on-top
''' choice from settings, creates the object by ProgId, starts the client if it isn't running and
''' attaches. A successful attachment status fills the friend list with handles and refreshes the
''' chat list. Every message status appends a "status id sender: body" line to the log and refreshes
''' the chats again. Sending needs a selected friend and non-empty text, and the on-top box updates
''' both TopMost and the saved setting.
''' </summary>
Public Class MainForm

    Private WithEvents oSkype As Skype

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkOnTop.Checked = My.Settings.AlwaysOnTop
        oSkype = CreateObject("Skype4COM.Skype")
        oSkype.Cache = False
        If Not oSkype.Client.IsRunning Then oSkype.Client.Start()
        oSkype.Attach()
    End Sub

    Private Sub oSkype_AttachmentStatus(Status As TAttachmentStatus) Handles oSkype.AttachmentStatus
        lblStatus.Text = Status.ToString()
        If Status <> TAttachmentStatus.apiAttachSuccess Then Return
        lstFriends.Items.Clear()
        For Each u In oSkype.Friends
            lstFriends.Items.Add(u.Handle)
        Next
        ListChats()
    End Sub

    Private Sub oSkype_MessageStatus(pMessage As ChatMessage, Status As TChatMessageStatus) Handles oSkype.MessageStatus
        txtLog.AppendText(String.Format("{0} {1} {2}: {3}", Status, pMessage.Id, pMessage.FromHandle, pMessage.Body) & vbCrLf)
        ListChats()
    End Sub

    Private Sub ListChats()
        lstChats.Items.Clear()
        For Each c In oSkype.Chats
            lstChats.Items.Add(c.Name)
        Next
    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        If lstFriends.SelectedItem Is Nothing OrElse txtMessage.Text = "" Then Return
        oSkype.SendMessage(lstFriends.SelectedItem, txtMessage.Text)
        txtMessage.Clear()
    End Sub

    Private Sub chkOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnTop.CheckedChanged
        TopMost = chkOnTop.Checked
        My.Settings.AlwaysOnTop = chkOnTop.Checked
    End Sub
End Class
