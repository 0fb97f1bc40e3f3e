' Stand-in for the Skype client and its COM library, which can't be had here (no COM, no client).
' A folder stands for the local network of clients: SKYPE_STANDIN_HOME, else "standin" under the
' temp folder. Each subfolder is a client, named by its handle; the own one is SKYPE_STANDIN_USER,
' else the login name. A message is a text file in the recipient's subfolder: the sender's handle,
' a line break, then the body.
<Runtime.InteropServices.ProgId("Skype4COM.Skype")>
Public Class SkypeStandIn
    Implements Skype, Client

    Public Event AttachmentStatus As _ISkypeEvents_AttachmentStatusEventHandler Implements _ISkypeEvents_Event.AttachmentStatus
    Public Event MessageStatus As _ISkypeEvents_MessageStatusEventHandler Implements _ISkypeEvents_Event.MessageStatus

    Private ReadOnly home As String = If(Environment.GetEnvironmentVariable("SKYPE_STANDIN_HOME"), Path.Combine(Path.GetTempPath(), "standin"))
    Private ReadOnly own As String = If(Environment.GetEnvironmentVariable("SKYPE_STANDIN_USER"), Environment.UserName)
    Private ReadOnly ownFolder As String = Path.Combine(home, own)
    Private ReadOnly chatNames As New List(Of String)
    Private WithEvents inbox As New Timer With {.Interval = 500}
    Private lastId As Integer

    ''' <summary>
    ''' Cache is stored but read nowhere in this stub, so MainForm setting it False changes nothing
    ''' here, unlike Skype4COM, where it switches the library's internal cache.
    ''' </summary>
    Public Property Cache As Boolean Implements ISkype.Cache

    Public ReadOnly Property Client As Client Implements ISkype.Client
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property IsRunning As Boolean Implements IClient.IsRunning
        Get
            Return Directory.Exists(ownFolder)
        End Get
    End Property

    ''' <summary>
    ''' Minimized and Nosplash are ignored and nothing is launched: only the own folder is created,
    ''' unlike Skype4COM, whose Start launches the Skype client.
    ''' </summary>
    Public Sub Start(Optional Minimized As Boolean = False, Optional Nosplash As Boolean = False) Implements IClient.Start
        Directory.CreateDirectory(ownFolder)
    End Sub

    Public Sub Attach(Optional Protocol As Integer = 5, Optional Wait As Boolean = True) Implements ISkype.Attach
        inbox.Enabled = IsRunning
        RaiseEvent AttachmentStatus(If(IsRunning, TAttachmentStatus.apiAttachSuccess, TAttachmentStatus.apiAttachNotAvailable))
    End Sub

    Public ReadOnly Property Friends As UserCollection Implements ISkype.Friends
        Get
            Return New StandInList(From d In Directory.GetDirectories(home) Where Path.GetFileName(d) <> own Select New With {.Handle = Path.GetFileName(d)})
        End Get
    End Property

    Public ReadOnly Property Chats As ChatCollection Implements ISkype.Chats
        Get
            Return New StandInList(From h In chatNames Select New With {.Name = h})
        End Get
    End Property

    Public Function SendMessage(Username As String, Text As String) As ChatMessage Implements ISkype.SendMessage
        File.WriteAllText(Path.Combine(home, Username, Path.GetRandomFileName()), own & vbLf & Text)
        Return Report(Username, own, Text, TChatMessageStatus.cmsSent)
    End Function

    Private Sub inbox_Tick(sender As Object, e As EventArgs) Handles inbox.Tick
        For Each f In Directory.GetFiles(ownFolder)
            Dim parts = File.ReadAllText(f).Split({vbLf}, 2, StringSplitOptions.None)
            File.Delete(f)
            Dim from = parts(0).TrimEnd(vbCr)
            Report(from, from, parts(1), TChatMessageStatus.cmsReceived)
        Next
    End Sub

    Private Function Report(chat As String, from As String, body As String, status As TChatMessageStatus) As ChatMessage
        If Not chatNames.Contains(chat) Then chatNames.Add(chat)
        lastId += 1
        Report = New StandInMessage(lastId, from, body)
        RaiseEvent MessageStatus(Report, status)
    End Function
End Class

Public Class StandInMessage
    Implements ChatMessage

    Public Sub New(id As Integer, from As String, text As String)
        Me.Id = id
        FromHandle = from
        Body = text
    End Sub

    Public ReadOnly Property Id As Integer Implements IChatMessage.Id
    Public ReadOnly Property FromHandle As String Implements IChatMessage.FromHandle
    Public Property Body As String Implements IChatMessage.Body
End Class

Public Class StandInList
    Inherits List(Of Object)
    Implements UserCollection, ChatCollection

    Public Sub New(items As IEnumerable(Of Object))
        MyBase.New(items)
    End Sub
End Class
