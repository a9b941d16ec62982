Imports System.Security.Permissions

''' <summary>
''' Declares the COM interface for one provider inside a profile service, giving its display
''' strings, DLL and service names, resource flags and type, and a Delete method. Properties and the
''' default NamedProperties indexer reach its stored properties, and DisplayName and UID are its
''' only settable members.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("EC24C048-34EC-49C2-A624-B54E53129B75")> _
Public Interface vbMAPI_ProfileProvider
    ReadOnly Property Properties() As vbMAPI_Properties
    Default ReadOnly Property NamedProperties( _
                    ByVal PropertySetGUID As String, _
                    ByVal ID As Object, _
                    ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property

    Property DisplayName() As String

    ReadOnly Property ProviderDisplay() As String
    ReadOnly Property ProviderDllName() As String
    ReadOnly Property ServiceName() As String
    ReadOnly Property ResourceFlags() As Integer
    ReadOnly Property ResourceType() As Integer

    ReadOnly Property Session() As vbMAPI_Session
    Sub Delete()

    Property UID() As String
End Interface
