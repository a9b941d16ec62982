''' <summary>
''' Declares the COM interface for one recipient of a message, holding its address fields, recipient
''' type and resolution state, with actions to resolve or delete it.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("94170F99-B625-48DF-821B-2006646A0859")> _
Public Interface vbMAPI_Recipient
    Property Name() As String
    Property EmailAddress() As String
    ReadOnly Property EntryID() As String
    Property RecipientType() As EnumRecipientType
    Property AddressType() As String
    Property Flags() As Integer
    Property ObjectType() As Integer
    ReadOnly Property SearchKey() As String
    Property SendRichInfo() As Boolean
    Sub Delete()

    ReadOnly Property IsResolved() As Boolean
    ''' <summary>
    ''' ShowDialog defaults to True here, unlike the Add and Execute members elsewhere where it
    ''' defaults to False. Pass False explicitly when no dialog is wanted.
    ''' </summary>
    Sub Resolve(Optional ByVal ShowDialog As Boolean = True, Optional ByVal ParentWndHandle As Integer = 0)
    Sub ResolveOneOff()
    ReadOnly Property Session() As vbMAPI_Session
    Property AddressEntry() As vbMAPI_AddressEntry
End Interface
