Imports System.Security.Permissions

''' <summary>
''' Declares the dual COM interface for one address-book entry, exposing its address strings,
''' identifiers and display type. Properties gives access by tag, and the default NamedProperties
''' indexer finds a named property from a property-set GUID string, an ID and a data type.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.Guid("5CF553A0-E981-4BA9-86C3-F5B2640F209F"), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_AddressEntry
    ReadOnly Property Properties() As vbMAPI_Properties
    Default ReadOnly Property NamedProperties(ByVal PropertySetGUID As String, ByVal ID As Object, ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property

    ReadOnly Property Address() As String
    ReadOnly Property DisplayType() As EnumAddressDisplayType
    ReadOnly Property EntryID() As String
    ReadOnly Property Name() As String
    ReadOnly Property SMTPAddress() As String

    ReadOnly Property AddressType() As String
    ReadOnly Property SearchKey() As String

    ''' <summary>
    ''' ObjectType is the only settable member of this interface; every other value is read-only.
    ''' </summary>
    Property ObjectType() As Integer
End Interface
