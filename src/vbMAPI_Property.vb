''' <summary>
''' Declares the COM interface for one stored property. The DefaultMember attribute names Value, so
''' late-bound code and reflection treat Value as the object's default member.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("C70254A7-00C4-4C36-87E5-9C0A78461535"), _
 System.Reflection.DefaultMember("Value")> _
Public Interface vbMAPI_Property
    ReadOnly Property PropTag() As Integer
    ReadOnly Property PropTagSymbol() As String
    ''' <summary>
    ''' AnsiCodePage is a parameter of both the getter and the setter of Value.
    ''' </summary>
    Property Value(Optional ByVal AnsiCodePage As Integer = 0) As Object
    ReadOnly Property IsCached() As Boolean
    Property Session() As vbMAPI_Session
End Interface
