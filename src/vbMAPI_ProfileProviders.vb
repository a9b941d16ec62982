''' <summary>
''' Declares the COM collection of providers in one profile service, enumerable with For Each and
''' indexed by number or name. ConfigureNew takes a provider name and returns the
''' vbMAPI_ProfileProviderConfig used to set that provider up before Execute is called.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("70EBA4B8-24B8-4434-8F76-181995995B80")> _
Public Interface vbMAPI_ProfileProviders
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal IndexOrName As Object) As vbMAPI_ProfileProvider

    ReadOnly Property Session() As vbMAPI_Session

    Overloads Function ConfigureNew(ByVal NewProviderName As String) As vbMAPI_ProfileProviderConfig
End Interface
