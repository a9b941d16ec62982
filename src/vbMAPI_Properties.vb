''' <summary>
''' Declares the COM collection of an object's stored properties, enumerable with For Each. It
''' offers two lookups: the default Item by tag symbol and ItemByIndex by position.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("1EB88735-C168-4165-A325-DD94D6685BAC")> _
Public Interface vbMAPI_Properties
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer

    Default ReadOnly Property Item(ByVal PropTag As EnumMAPIPropTagSymbols) As vbMAPI_Property
    ReadOnly Property ItemByIndex(ByVal Index As Integer) As vbMAPI_Property

    Property Session() As vbMAPI_Session

End Interface
