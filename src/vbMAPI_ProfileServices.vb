''' <summary>
''' Declares the COM collection of services in one profile. It is enumerable with For Each, indexed
''' by number or name, and links back to its parent profile and session.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("3EC9C7F2-DB5E-430D-8EBB-FD0739D41840")> _
Public Interface vbMAPI_ProfileServices
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal IndexOrName As Object) As vbMAPI_ProfileService

    ReadOnly Property Session() As vbMAPI_Session
    ReadOnly Property Parent() As vbMAPI_Profile
    ''' <summary>
    ''' Add needs both a service name and a display name, and no dialog is requested unless
    ''' ShowDialog is passed True.
    ''' </summary>
    Overloads Function Add(ByVal ServiceName As String, ByVal DisplayName As String, Optional ByVal ShowDialog As Boolean = False, Optional ByVal ParentWindowHandle As Integer = 0) As vbMAPI_ProfileService
End Interface
