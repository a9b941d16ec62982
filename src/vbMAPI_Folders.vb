''' <summary>
''' Declares the COM collection of subfolders under one folder. It is enumerable with For Each and
''' indexed by number or name, and Add creates a folder from a name and returns it.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.Guid("47F0BAEB-6693-4160-B874-B029B5437FB3"), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_Folders
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer

    Default ReadOnly Property Item(ByVal IndexOrName As Object) As vbMAPI_Folder

    ReadOnly Property Session() As vbMAPI_Session
    Overloads Function Add(ByVal FolderName As String) As vbMAPI_Folder
End Interface
