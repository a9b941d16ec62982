''' <summary>
''' Declares the COM object that holds one form of a message body. It keeps the text in Value,
''' together with its format, the source it was taken from and a settable code page.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("CABC5235-D479-4311-9FA7-A72BAD82690C")> _
Public Interface vbMAPI_EncodedBody
    'Return EnumBodyFormat enumeration describing the format of the body.
    ReadOnly Property BodyFormat() As EnumEncodedBodyFormat
    ReadOnly Property BodySource() As EnumBodySource
    Property Value() As String
    Property CodePage() As Integer
End Interface
