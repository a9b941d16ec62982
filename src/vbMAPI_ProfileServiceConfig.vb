''' <summary>
''' Declares the COM settings object for one profile service. It holds generic, PST-file and
''' Exchange fields, a default indexer keyed by tag symbol, and an Execute step that takes a UI mode
''' and a window handle.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("7DE28C4F-06BB-4DE7-B2A9-C9D79714B008")> _
Public Interface vbMAPI_ProfileServiceConfig

    Default ReadOnly Property Properties(ByVal PropTag As EnumMAPIPropTagSymbols) As vbMAPI_Property

    Property DisplayName() As String

    'PST specific configurations
    Property PST_FilePath() As String
    Property PST_OpenPassword() As String
    Property PST_NewPassword() As String
    Property PST_EncryptionType() As EnumPSTEncryptionType
    Property PST_RememberPassword() As Boolean

    'Exchange specific configurations
    Property EX_UnresolvedUsername() As String
    Property EX_UnresolvedServer() As String

    ReadOnly Property Session() As vbMAPI_Session

    ''' <summary>
    ''' ShowUI defaults to ShowUI_Never and the parent handle to 0, so a bare Execute() call passes
    ''' both of those values.
    ''' </summary>
    Sub Execute(Optional ByVal ShowUI As EnumShowUI = EnumShowUI.ShowUI_Never, Optional ByVal ParentWindowHandle As Integer = 0)
End Interface
