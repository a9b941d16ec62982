Imports System.Security.Permissions

''' <summary>
''' Declares the dual COM interface for one folder in a message store. It exposes subfolders and
''' items as collections, identifiers for the folder, its parent and its store, its naming and class
''' settings, and its parent folder and session. Properties and the default NamedProperties indexer
''' reach stored properties by tag, or by set GUID, ID and type.
''' </summary>
<System.Runtime.InteropServices.ComImport()> _
<System.Runtime.InteropServices.Guid("319931AD-4E8C-4B0B-A619-1FAC4619EF58")> _
    <System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_Folder
    ReadOnly Property Properties() As vbMAPI_Properties
    Default ReadOnly Property NamedProperties( _
        ByVal PropertySetGUID As String, _
        ByVal ID As Object, _
        ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property

    ''' <summary>
    ''' Items and Folders are the entry points for walking a store, since each yields an enumerable
    ''' collection of mail items or subfolders.
    ''' </summary>
    ReadOnly Property Items() As vbMAPI_FolderItems
    ReadOnly Property Folders() As vbMAPI_Folders
    ReadOnly Property DefaultItemType() As EnumMessageItemType
    ReadOnly Property DefaultMessageClass() As String
    Property ContainerClass() As String
    Property Name() As String
    Property Description() As String
    ReadOnly Property EntryID() As String
    ReadOnly Property ParentEntryID() As String
    ReadOnly Property StoreEntryID() As String
    ReadOnly Property FolderKind() As EnumFolderKind
    ReadOnly Property UnReadItemCount() As Integer
    ReadOnly Property SearchKey() As String
    ReadOnly Property Parent() As vbMAPI_Folder
    ReadOnly Property Session() As vbMAPI_Session

    ' internal use only
    Property MAPIOBJECT() As Object
End Interface
