' Each test shows the real MainForm against the stand-in on a fresh folder, own handle "me".
Public Class MainFormTests
    ''' <summary>
    ''' xUnit builds a new instance per test, so each test gets its own random network folder.
    ''' </summary>
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Private Function Open(ParamArray friendHandles() As String) As MainForm
        Environment.SetEnvironmentVariable("SKYPE_STANDIN_HOME", home)
        Environment.SetEnvironmentVariable("SKYPE_STANDIN_USER", "me")
        For Each h In friendHandles
            Directory.CreateDirectory(Path.Combine(home, h))
        Next
        Open = New MainForm()
        Open.Show()
        Application.DoEvents()
    End Function

    <Fact>
    Public Sub StartsTheClientAndAttaches()
        Using form = Open()
            Assert.True(Directory.Exists(Path.Combine(home, "me")))
            Assert.Equal("apiAttachSuccess", form.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ListsFriendsButNotTheOwnHandle()
        Using form = Open("alice", "bob")
            Assert.Equal({"alice", "bob"}, form.lstFriends.Items.Cast(Of String).OrderBy(Function(h) h))
        End Using
    End Sub

    <Fact>
    Public Sub SendsOnlyWithAFriendSelectedAndText()
        Using form = Open("bob")
            form.txtMessage.Text = "hi bob"
            ' Only the second click sends: the first has no friend selected and the third comes
            ' after txtMessage was cleared, which Single checks.
            form.btnSend.PerformClick()
            form.lstFriends.SelectedItem = "bob"
            form.btnSend.PerformClick()
            form.btnSend.PerformClick()
            Dim sent = Directory.GetFiles(Path.Combine(home, "bob")).Single()
            Assert.Equal("me" & vbLf & "hi bob", File.ReadAllText(sent))
            Assert.Equal("cmsSent 1 me: hi bob" & vbCrLf, form.txtLog.Text)
            Assert.Equal({"bob"}, form.lstChats.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub ShowsAnIncomingMessage()
        Using form = Open()
            Dim message = Path.Combine(home, "me", "m1")
            File.WriteAllText(message, "carol" & vbLf & "hello there")
            Dim deadline = Now.AddSeconds(5)
            Do While File.Exists(message) AndAlso Now < deadline
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Assert.False(File.Exists(message))
            ' The sender's handle becomes the chat name, so carol is listed though she has no
            ' folder.
            Assert.Equal("cmsReceived 1 carol: hello there" & vbCrLf, form.txtLog.Text)
            Assert.Equal({"carol"}, form.lstChats.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub AlwaysOnTopFollowsTheCheckBoxIntoTheSettings()
        Using form = Open()
            form.chkOnTop.Checked = True
            ' Setting Checked fires CheckedChanged, so both TopMost and the saved setting must
            ' follow it.
            Assert.True(form.TopMost And Global.SKYPE4COMLib.My.Settings.AlwaysOnTop)
            form.chkOnTop.Checked = False
            Assert.False(form.TopMost Or Global.SKYPE4COMLib.My.Settings.AlwaysOnTop)
        End Using
    End Sub
End Class
