Imports System.Security.Permissions

''' <summary>
''' Declares the COM interface for one stored signature, exposing its name and its text in RTF,
''' HTML, full HTML and plain-text forms. Only the Session reference is settable.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("4774B11B-0E46-402E-982E-2A3B75739790")> _
Public Interface vbMAPI_OutlookSignature
    ReadOnly Property Name() As String
    ReadOnly Property RTF() As String
    ReadOnly Property HTML() As String
    ReadOnly Property FullHTML() As String
    ReadOnly Property PlainText() As String

    Property Session() As vbMAPI_Session
End Interface
