''' <summary>
''' Declares the COM collection of profiles, enumerable with For Each and indexed by number or name,
''' with the default profile exposed separately.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("D05E449C-44F6-48E6-880B-7D8D72BA000A")> _
Public Interface vbMAPI_Profiles
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer

    Default ReadOnly Property Item(ByVal IndexOrName As Object) As vbMAPI_Profile

    ReadOnly Property DefaultProfile() As vbMAPI_Profile

    ReadOnly Property Session() As vbMAPI_Session

    ''' <summary>
    ''' When only ProfileName is given, Add passes False for AddDefaultServices and ShowDialog and 0
    ''' for the window handle.
    ''' </summary>
    Overloads Function Add(ByVal ProfileName As String, Optional ByVal AddDefaultServices As Boolean = False, Optional ByVal ShowDialog As Boolean = False, Optional ByVal ParentWindowHandle As Integer = 0) As vbMAPI_Profile
End Interface
