''' <summary>
''' Declares the COM collection of a message's attachments, enumerable with For Each and indexed by
''' number or name through the default Item member.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("7F78DF2D-E6A7-4BF9-85E8-4D42EFA85074")> _
Public Interface vbMAPI_Attachments
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal IndexOrName As Object) As vbMAPI_Attachment

    ''' <summary>
    ''' Optional defaults such as Position -1 are constants compiled into each caller, so changing
    ''' them here leaves callers that are already built unchanged. AddBlank differs from Add by
    ''' taking a display file name instead of a Source.
    ''' </summary>
    Overloads Function Add(ByVal Source As String, Optional ByVal Type_ As EnumAttachmentMethod = EnumAttachmentMethod.AttachmentMethod_ByValue, Optional ByVal Position As Integer = -1, Optional ByVal DisplayName As String = "") As vbMAPI_Attachment
    Overloads Function AddBlank(ByVal DisplayFilename As String, Optional ByVal Position As Integer = -1, Optional ByVal DisplayName As String = "") As vbMAPI_Attachment
    Property Session() As vbMAPI_Session
End Interface
