''' <summary>
''' Declares the dual COM interface through which .NET code reads one configured account: its
''' identity strings, type, owning session and signatures. Every member except DefaultReplySignature
''' is read-only. The Guid and member order must match the COM type exactly, because early-bound
''' calls reach each member through its vtable slot.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.Guid("3C702CF2-019D-4918-AAA6-3E21EEE226FB"), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_Account
    ''' <summary>
    ''' This default indexer takes a raw Integer tag and returns Object, so callers must cast the
    ''' value themselves.
    ''' </summary>
    Default ReadOnly Property Properties(ByVal PropTag As Integer) As Object
    ReadOnly Property ID() As Integer
    ReadOnly Property Name() As String
    ReadOnly Property DisplayName() As String
    ReadOnly Property Stamp() As String
    ReadOnly Property SendStamp() As String
    ReadOnly Property IsExchange() As Boolean
    ReadOnly Property AccountType() As EnumAccountType
    ReadOnly Property AccountTypeAsStr() As String

    ReadOnly Property Session() As vbMAPI_Session

    ReadOnly Property DefaultNewSignature() As vbMAPI_OutlookSignature
    Property DefaultReplySignature() As vbMAPI_OutlookSignature
End Interface
