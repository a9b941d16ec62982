''' <summary>
''' Declares the COM collection of items in a folder. It is enumerable with For Each, indexed by
''' number or subject, and can create a new item.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.Guid("D6FAB933-DD96-45DC-A8D1-B07B2DD8436D"), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_FolderItems
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer

    Default ReadOnly Property Item(ByVal IndexOrSubject As Object) As vbMAPI_MailItem

    ''' <summary>
    ''' Omitting ItemType passes Nothing, which is marshaled as an empty VARIANT.
    ''' </summary>
    Overloads Function Add(Optional ByVal ItemType As Object = Nothing) As vbMAPI_MailItem
    Property Session() As vbMAPI_Session
End Interface
