''' <summary>
''' Declares the COM interface for three settable options: the auto-resolve mode, a fallback window
''' handle typed by an enumeration, and an Integer named CollectionBase.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("3B9E84BD-71DC-4AAC-98D1-1D58BF82B69A")> _
Public Interface vbMAPI_Options
    Property AutoResolveMode() As EnumAutoResolveMode
    Property FallbackWindowHandle() As EnumWindowHandleConstants
    Property CollectionBase() As Integer
End Interface
