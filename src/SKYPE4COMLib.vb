' Declares the part of a COM automation library's type library that the program uses, so the
' program can call that library without a separate interop assembly. Each interface pairs
' ComImport with a Guid and an empty TypeIdentifier. Each enum and delegate names the type
' library's GUID and the type's full name, which lets the runtime treat these types as equivalent
' to the library's own. Members keep the library's dispatch numbers, and only the members in use
' are declared, which is why the numbers have gaps. Skype is the entry point: it hands out Client,
' ChatMessage and the two collections, and it raises the two events.
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices


''' <summary>
''' Client below shares this GUID. The runtime identifies the interface by the GUID, so changing it
''' would break the match with the library's type.
''' </summary>
<Global.System.Runtime.InteropServices.ComImportAttribute(),  _
 Global.System.Runtime.InteropServices.GuidAttribute("838731B0-88E7-4BED-81DC-B35CA8433341"),  _
 Global.System.Runtime.InteropServices.TypeIdentifierAttribute()>  _
Public Interface IClient
    
    ''' <summary>
    ''' Both flags are optional and default to False, so a bare Start() passes False for each.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Sub Start(<Global.System.Runtime.InteropServices.InAttribute()> Optional ByVal Minimized As Boolean = False,  _
              <Global.System.Runtime.InteropServices.InAttribute()> Optional ByVal Nosplash As Boolean = False)
    
    ''' <summary>
    ''' The dispatch number must stay the one the library assigns to this property; the gap after 1
    ''' is only undeclared members.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(4)>  _
    ReadOnly Property IsRunning() As Boolean
End Interface

<Global.System.Runtime.InteropServices.ComImportAttribute(),  _
 Global.System.Runtime.InteropServices.GuidAttribute("4CFF5C70-3C95-4566-824A-FA164586D535"),  _
 Global.System.Runtime.InteropServices.TypeIdentifierAttribute()>  _
Public Interface IChatMessage
    
    <Global.System.Runtime.InteropServices.DispIdAttribute(1)>  _
    ReadOnly Property Id() As Integer
    
    <Global.System.Runtime.InteropServices.DispIdAttribute(3)>  _
    ReadOnly Property FromHandle() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> String
    
    ''' <summary>
    ''' Body is read-write, unlike Id and FromHandle, and it crosses the COM boundary as a BSTR.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Property Body() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> String
End Interface

<Global.System.Runtime.InteropServices.ComImportAttribute(),  _
 Global.System.Runtime.InteropServices.GuidAttribute("B1878BFE-53D3-402E-8C86-190B19AF70D5"),  _
 Global.System.Runtime.InteropServices.TypeIdentifierAttribute()>  _
Public Interface ISkype
    
    ''' <summary>
    ''' Comes back as a COM interface pointer typed as UserCollection, which the program can only
    ''' enumerate.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(12)>  _
    ReadOnly Property Friends() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.Interface)> UserCollection
    
    ''' <summary>
    ''' With no arguments, Attach() passes Protocol 5 and Wait True.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(21)>  _
    Sub Attach(<Global.System.Runtime.InteropServices.InAttribute()> Optional ByVal Protocol As Integer = 5,  _
               <Global.System.Runtime.InteropServices.InAttribute()> Optional ByVal Wait As Boolean = True)
    
    ''' <summary>
    ''' Both strings are marshalled as BSTR. The result arrives as a ChatMessage interface, so the
    ''' caller can read its Id, FromHandle and Body.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(23)>  _
    Function SendMessage(<Global.System.Runtime.InteropServices.InAttribute(),  _
                          Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Username As String,  _
                         <Global.System.Runtime.InteropServices.InAttribute(),  _
                          Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Text As String) As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.Interface)> ChatMessage
    
    <Global.System.Runtime.InteropServices.DispIdAttribute(28)>  _
    ReadOnly Property Chats() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.Interface)> ChatCollection
    
    <Global.System.Runtime.InteropServices.DispIdAttribute(49)>  _
    Property Cache() As Boolean
    
    ''' <summary>
    ''' Returns the Client interface, which is how the program reaches Start and IsRunning.
    ''' </summary>
    <Global.System.Runtime.InteropServices.DispIdAttribute(58)>  _
    ReadOnly Property Client() As <Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.Interface)> Client
End Interface

''' <summary>
''' The first string is the type library's GUID and the second is the type's full name; both must
''' match for the runtime to treat this enum as the library's own.
''' </summary>
<Global.System.Runtime.InteropServices.TypeIdentifierAttribute("03282b5d-b38f-469d-849a-09b0a7f4881b", "SKYPE4COMLib.TAttachmentStatus"),  _
 Global.System.Runtime.InteropServices.GuidAttribute("74A50AB8-1E6F-4246-8933-08E4FBBCF4E5")>  _
Public Enum TAttachmentStatus
    
    apiAttachUnknown = -1
    
    apiAttachSuccess = 0
    
    apiAttachPendingAuthorization = 1
    
    apiAttachRefused = 2
    
    apiAttachNotAvailable = 3
    
    apiAttachAvailable = 4
End Enum

''' <summary>
''' Uses the same type library GUID and naming pattern as TAttachmentStatus.
''' </summary>
<Global.System.Runtime.InteropServices.GuidAttribute("6CF9ED72-45D0-479E-936A-EB34B748661E"),  _
 Global.System.Runtime.InteropServices.TypeIdentifierAttribute("03282b5d-b38f-469d-849a-09b0a7f4881b", "SKYPE4COMLib.TChatMessageStatus")>  _
Public Enum TChatMessageStatus
    
    cmsUnknown = -1
    
    cmsSending = 0
    
    cmsSent = 1
    
    cmsReceived = 2
    
    cmsRead = 3
End Enum

''' <summary>
''' The handler receives a TAttachmentStatus. A .NET enum does not restrict its range, so a value
''' outside -1 to 4 would still arrive, just without a name.
''' </summary>
<Global.System.Runtime.InteropServices.TypeIdentifierAttribute("03282b5d-b38f-469d-849a-09b0a7f4881b", "SKYPE4COMLib._ISkypeEvents_AttachmentStatusEventHandler")>  _
Public Delegate Sub _ISkypeEvents_AttachmentStatusEventHandler(<Global.System.Runtime.InteropServices.InAttribute()> ByVal Status As TAttachmentStatus)

''' <summary>
''' Passes the message together with its new TChatMessageStatus, so one handler can read Body and
''' FromHandle at each status change.
''' </summary>
<Global.System.Runtime.InteropServices.TypeIdentifierAttribute("03282b5d-b38f-469d-849a-09b0a7f4881b", "SKYPE4COMLib._ISkypeEvents_MessageStatusEventHandler")>  _
Public Delegate Sub _ISkypeEvents_MessageStatusEventHandler(<Global.System.Runtime.InteropServices.InAttribute(),  _
                                                            Global.System.Runtime.InteropServices.MarshalAsAttribute(Global.System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal pMessage As ChatMessage,  _
                                                           <Global.System.Runtime.InteropServices.InAttribute()> ByVal Status As TChatMessageStatus)

''' <summary>
''' Has the same GUID as IClient and adds no members. The program names this type, while IClient
''' carries the members.
''' </summary>
<Global.System.Runtime.InteropServices.ComImportAttribute(),  _
 Global.System.Runtime.InteropServices.GuidAttribute("838731B0-88E7-4BED-81DC-B35CA8433341"),  _
 Global.System.Runtime.InteropServices.TypeIdentifierAttribute()>  _
Public Interface Client
    Inherits IClient
End Interface

''' <summary>
''' Follows the same pairing as Client: same GUID as IChatMessage, with no members of its own.
''' </summary>
<Global.System.Runtime.InteropServices.ComImportAttribute(),  _
 Global.System.Runtime.InteropServices.GuidAttribute("4CFF5C70-3C95-4566-824A-FA164586D535"),  _
 Global.System.Runtime.InteropServices.TypeIdentifierAttribute()>  _
Public Interface ChatMessage
    Inherits IChatMessage
End Interface

''' <summary>
''' Gathers the two events. Unlike the other interfaces, it has no ComImport or Guid, only a
''' TypeIdentifier with scope and name.
''' </summary>
<Global.System.Runtime.InteropServices.TypeIdentifierAttribute("03282b5d-b38f-469d-849a-09b0a7f4881b", "SKYPE4COMLib._ISkypeEvents_Event")>  _
Public Interface _ISkypeEvents_Event
    
    Event AttachmentStatus As _ISkypeEvents_AttachmentStatusEventHandler
    
    Event MessageStatus As _ISkypeEvents_MessageStatusEventHandler
End Interface

''' <summary>
''' Merges the ISkype members with the events, so a single Skype reference can call methods and also
''' take handlers through AddHandler or WithEvents.
''' </summary>
<Global.System.Runtime.InteropServices.ComImportAttribute(),  _
 Global.System.Runtime.InteropServices.GuidAttribute("B1878BFE-53D3-402E-8C86-190B19AF70D5"),  _
 Global.System.Runtime.InteropServices.TypeIdentifierAttribute()>  _
Public Interface Skype
    Inherits ISkype, _ISkypeEvents_Event
End Interface

''' <summary>
''' The library's GUIDs of the two collections are not known here; the program only walks them.
''' </summary>
Public Interface UserCollection
    Inherits Global.System.Collections.IEnumerable
End Interface

''' <summary>
''' Like UserCollection, it only inherits IEnumerable, so For Each yields items typed as Object that
''' must be cast before use.
''' </summary>
Public Interface ChatCollection
    Inherits Global.System.Collections.IEnumerable
End Interface
