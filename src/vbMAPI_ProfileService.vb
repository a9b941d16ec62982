Imports System.Security.Permissions

''' <summary>
''' Declares the COM interface for one service in a profile, with its naming, DLL and support-file
''' details and its flags. It links up to its services collection and profile, down to its
''' providers, and out to a configuration object. Properties and the default NamedProperties indexer
''' reach any other stored property.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("383C8F55-EF4B-4F95-B59A-33912DC0CA2D")> _
Public Interface vbMAPI_ProfileService
    ReadOnly Property Properties() As vbMAPI_Properties
    Default ReadOnly Property NamedProperties( _
                    ByVal PropertySetGUID As String, _
                    ByVal ID As Object, _
                    ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property

    Property DisplayName() As String

    ReadOnly Property ServiceName() As String
    ReadOnly Property ServiceEntryName() As String
    ReadOnly Property ServiceDLLName() As String
    ReadOnly Property ServiceSupportFiles() As String
    ReadOnly Property ResourceFlags() As Integer

    ReadOnly Property Session() As vbMAPI_Session
    ReadOnly Property Parent() As vbMAPI_ProfileServices
    ReadOnly Property Profile() As vbMAPI_Profile

    ''' <summary>
    ''' Configure is a read-only property rather than a method. It yields the
    ''' vbMAPI_ProfileServiceConfig that carries this service's settings and its Execute call.
    ''' </summary>
    ReadOnly Property Configure() As vbMAPI_ProfileServiceConfig
    Sub Delete()
    ReadOnly Property Providers() As vbMAPI_ProfileProviders

    Property UID() As String
End Interface
