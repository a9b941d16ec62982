Imports System.Security.Permissions

''' <summary>
''' Declares the dual COM interface for one attachment of a message. It covers the attachment's
''' naming and placement fields and its content, which can be saved as a file or read as a stream or
''' as text. It also exposes an embedded message and a Delete method, and Properties and the default
''' NamedProperties indexer reach any other stored property.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("E1BC274F-077F-48C9-A499-AE3C897E8577")> _
Public Interface vbMAPI_Attachment
    ReadOnly Property Properties() As vbMAPI_Properties
    Default ReadOnly Property NamedProperties(ByVal PropertySetGUID As String, _
                      ByVal ID As Object, _
                      ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property

    ReadOnly Property AttachmentNumber() As Integer
    Property DisplayName() As String
    Property FileName() As String
    Property Hidden() As Boolean
    ReadOnly Property PathName() As String
    Property Position() As Integer
    ReadOnly Property Size() As Integer
    ReadOnly Property Type_() As Integer
    ''' <summary>
    ''' Both times are typed Double here, not Date as on vbMAPI_MailItem, so code that handles both
    ''' kinds of object needs an explicit conversion.
    ''' </summary>
    ReadOnly Property CreationTime() As Double
    ReadOnly Property LastModificationTime() As Double
    Property ContentID() As String
    Property ContentMIMEType() As String
    '''<summary>Specifies the location of the attachment if it is obtained from the Web.</summary>
    Property ContentLocation() As String
    ReadOnly Property FileSize() As Integer

    Sub SaveAsFile(ByVal FilePath As String)

    ReadOnly Property DataAsStream() As Object
    ''' <summary>
    ''' DataAsText is a parameterized property, so the UnicodeConversion flag belongs to both its
    ''' getter and its setter. Its default of False is compiled into each call site.
    ''' </summary>
    Property DataAsText(Optional ByVal UnicodeConversion As Boolean = False) As String

    ReadOnly Property Session() As vbMAPI_Session

    ''' <summary>
    ''' The attached message comes back as vbMAPI_MailItem, so the full set of message members
    ''' applies to it.
    ''' </summary>
    ReadOnly Property EmbeddedMessage() As vbMAPI_MailItem

    'internal use only
    ReadOnly Property MAPIOBJECT() As Object

    Sub Delete()
End Interface
