Imports System.Runtime.InteropServices

''' <summary>
''' ComImport tells the runtime that this interface is implemented by an existing COM class and is
''' identified by this GUID. Because the interface is dual, each member maps to a slot in the vtable
''' in the order it is declared here. Inserting, removing or reordering members therefore shifts
''' every later call onto the wrong slot.
''' </summary>
<ComImport()> _
<InterfaceType(ComInterfaceType.InterfaceIsDual)> _
<Guid("73283D5E-0D8F-4B59-A3E4-AFA3FA6B5567")> _
Public Interface vbMAPI_Session
    ''' <summary>
    ''' Every parameter is optional. Visual Basic compiles optional defaults into each call site, so
    ''' changing a default here reaches existing callers only after they are recompiled.
    ''' </summary>
    Sub LogOn(Optional ByVal ProfileName As String = "", Optional ByVal Password As String = "", Optional ByVal ShowDialog As Boolean = False, Optional ByVal NewSession As Boolean = True, Optional ByVal ParentWindowHandle As Integer = 0, Optional ByVal AllowOthers As Boolean = False)
    Sub LogOnPSTStore(ByVal FilePath As String, Optional ByVal Format As EnumPSTFileFormat = EnumPSTFileFormat.PSTFileFormat_Default, Optional ByVal DisplayName As String = "", Optional ByVal Password As String = "", Optional ByVal Encryption As EnumPSTEncryptionType = EnumPSTEncryptionType.PSTEncryption_Default) 'V 1.3.0
    Sub LogOnExchangeMailbox(ByVal User As String, ByVal Server As String, Optional ByVal EncryptConnection As Boolean = False, Optional ByVal IgnoreNoPF As Boolean = False)
    ReadOnly Property Stores() As vbMAPI_Stores
    ReadOnly Property Accounts() As vbMAPI_Accounts
    ReadOnly Property Options() As vbMAPI_Options
    ReadOnly Property ProfileName() As String
    Function GetDefaultFolder(ByVal DefaultFolder As EnumDefaultFolderType) As vbMAPI_Folder
    ReadOnly Property CurrentUser() As vbMAPI_AddressEntry
    Sub OutlookSendReceiveAll()
    Function GetItemFromID(ByVal EntryID As String, Optional ByVal EntryIDStore As String = "") As vbMAPI_MailItem
    Function GetFolderFromID(ByVal EntryID As String, Optional ByVal EntryIDStore As String = "") As vbMAPI_Folder
    ''' <summary>
    ''' The OpenFlags default asks for best access. This is the same enum that GetSharedMailbox
    ''' combines with Or below.
    ''' </summary>
    Function GetStoreFromID(ByVal EntryID As String, Optional ByVal OpenFlags As EnumOpenStoreFlags = EnumOpenStoreFlags.OpenStoreFlags_MAPI_BEST_ACCESS) As vbMAPI_Store
    Function CompareEntryIDs(ByVal EntryID1 As String, ByVal EntryID2 As String) As Boolean
    Function GetMessageFromMsgFile(ByVal FilePath As String, Optional ByVal blnCreateNew As Boolean = False) As vbMAPI_MailItem 'V 1.3.7
    ReadOnly Property Profiles() As vbMAPI_Profiles
    ReadOnly Property OutlookSignatures() As vbMAPI_OutlookSignatures
    ''' <summary>
    ''' Both flag defaults are bitwise Or combinations of several enum members.
    ''' NameOrAddressOrEntryIDOrObject is typed Object so that one parameter can accept a name, an
    ''' address, an entry ID or an object.
    ''' </summary>
    Function GetSharedMailbox(ByVal NameOrAddressOrEntryIDOrObject As Object, Optional ByVal EntryIDFlags As EnumCreateStoreFlags = EnumCreateStoreFlags.STQUERY Or EnumCreateStoreFlags.USEDFLTSTORE Or EnumCreateStoreFlags.CALLERISOWNER, Optional ByVal OpenStoreFlags As EnumOpenStoreFlags = EnumOpenStoreFlags.OpenStoreFlags_EXCHANGE_ONLINE_ARCHIVE_GUID Or EnumOpenStoreFlags.OpenStoreFlags_MDB_NO_DIALOG Or EnumOpenStoreFlags.OpenStoreFlags_SUPPRESS_NOTIFICATIONS Or EnumOpenStoreFlags.OpenStoreFlags_OPEN_IF_EXISTS) As vbMAPI_Store 'V 1.2.8 'V 1.3.0  'V 1.3.7
    Function GetSharedDefaultFolder(ByVal NameOrAddressOrEntryIDOrObject As Object, ByVal DefaultFolder As EnumDefaultFolderType) As vbMAPI_Folder
    'V 1.3.1 'V 1.3.2
    Property MAPIOBJECT() As Object
    Sub DeliverNow() 'V 1.4.1
End Interface

<ComImport()> _
<Guid("D1E48D0C-9B06-4134-ADE1-E2D3CB952551")> _
<InterfaceType(ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_Store
    ReadOnly Property Properties() As vbMAPI_Properties
    ''' <summary>
    ''' As the default member, this property lets callers write store(guid, id, type) to reach a
    ''' named property. ID is typed Object so it can hold more than one kind of key.
    ''' </summary>
    Default ReadOnly Property NamedProperties(ByVal PropertySetGUID As String, ByVal ID As Object, ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property
    ReadOnly Property Name() As String
    ReadOnly Property MdbProvider() As String
    ReadOnly Property EntryID() As String
    ReadOnly Property SearchKey() As String
    Function GetDefaultFolderEntryID(ByVal DefaultFolder As EnumDefaultFolderType) As String
    Function GetDefaultFolder(ByVal DefaultFolder As EnumDefaultFolderType) As vbMAPI_Folder
    ReadOnly Property Session() As vbMAPI_Session
    Function GetItemFromID(ByVal EntryID As String) As vbMAPI_MailItem
    Function GetFolderFromID(ByVal EntryID As String) As vbMAPI_Folder
    Function CompareEntryIDs(ByVal EntryID1 As String, ByVal EntryID2 As String) As Boolean
    ReadOnly Property IPMRootFolder() As vbMAPI_Folder
    ReadOnly Property RootFolder() As vbMAPI_Folder 'V 1.2.8
    Sub AbortSubmit(ByVal EntryID As String)
    ReadOnly Property MAPIOBJECT() As Object
    ''' <summary>
    ''' The store raises this event with the entry ID string of the new item. That string can then
    ''' be passed to GetItemFromID.
    ''' </summary>
    Event OnNewMail(ByVal EntryID As String)
End Interface

<ComImport()> _
<Guid("31B5F72C-93C0-4EF4-9C48-E4609D3F1942")> _
<InterfaceType(ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_Stores
    Inherits IEnumerable
    ReadOnly Property Count() As Integer
    ''' <summary>
    ''' IndexOrName is typed Object so that stores(0) and stores("name") both resolve through this
    ''' default member. OpenFlags here is a plain Integer, unlike the EnumOpenStoreFlags parameter
    ''' of GetStoreFromID.
    ''' </summary>
    Default ReadOnly Property Item(ByVal IndexOrName As Object, Optional ByVal OpenFlags As Integer = 0) As vbMAPI_Store
    ReadOnly Property DefaultStore() As vbMAPI_Store
    ''' <summary>
    ''' Session is writable here, unlike the read-only Session on vbMAPI_Store.
    ''' </summary>
    Property Session() As vbMAPI_Session
End Interface
