Imports System.Security.Permissions

''' <summary>
''' Holds the settings for a provider obtained from ConfigureNew. Once its display name and mailbox
''' and server fields are set, Execute returns the resulting vbMAPI_ProfileProvider, optionally
''' showing a dialog under the given parent window.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("BA773942-573B-4700-832E-403F30787B49")> _
Public Interface vbMAPI_ProfileProviderConfig
    ''' <summary>
    ''' The default indexer takes a tag symbol, so config(tag) reaches a property that has no
    ''' dedicated member here.
    ''' </summary>
    Default ReadOnly Property Properties(ByVal PropTag As EnumMAPIPropTagSymbols) As vbMAPI_Property

    Property DisplayName() As String

    Property MailboxDN() As String
    Property Server() As String
    Property ServerDN() As String

    ReadOnly Property Session() As vbMAPI_Session

    Function Execute(Optional ByVal ShowDialog As Boolean = False, Optional ByVal ParentWindowHandle As Integer = 0) As vbMAPI_ProfileProvider
End Interface
