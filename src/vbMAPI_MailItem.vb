Imports System.Security.Permissions

''' <summary>
''' Declares the dual COM interface for one message, the object most of the other interfaces lead to
''' or from. From a message you reach its recipients, attachments, three body forms, sender entries,
''' send account, and the store and folder that hold it. Besides its many header properties it
''' offers Save, Send, SaveAs, Move, Copy, Delete and reply actions. Because early-bound calls go
''' through the vtable, the member order and Guid must stay as the COM type defines them.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.Guid("84069BE0-5AFE-41E5-A642-072A98DCA1AF"), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface vbMAPI_MailItem
    ReadOnly Property Properties() As vbMAPI_Properties
    ''' <summary>
    ''' This is the default indexer, so item(guid, id, type) syntax resolves here and returns a
    ''' vbMAPI_Property. For access by tag, go through Properties instead.
    ''' </summary>
    Default ReadOnly Property NamedProperties(ByVal PropertySetGUID As String, ByVal ID As Object, ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property

    ReadOnly Property Recipients() As vbMAPI_Recipients
    ReadOnly Property Attachments() As vbMAPI_Attachments

    Overloads Sub Save()
    Overloads Sub Send()

    ''' <summary>
    ''' Each body member takes an optional source that defaults to BodySourceFrom_AUTO. VB compiles
    ''' that default into the caller, so omitting the argument is the same as passing that value.
    ''' </summary>
    ReadOnly Property RTFBody(Optional ByVal Source As EnumBodySource = EnumBodySource.BodySourceFrom_AUTO) As vbMAPI_EncodedBody
    ReadOnly Property HTMLBody(Optional ByVal Source As EnumBodySource = EnumBodySource.BodySourceFrom_AUTO) As vbMAPI_EncodedBody
    ReadOnly Property Body(Optional ByVal Source As EnumBodySource = EnumBodySource.BodySourceFrom_AUTO) As vbMAPI_EncodedBody

    ReadOnly Property BodyFormat() As EnumEncodedBodyFormat

    ''' <summary>
    ''' SendAccount cannot be assigned; only the stamp and name strings below it are settable.
    ''' </summary>
    ReadOnly Property SendAccount() As vbMAPI_Account
    Property SendAccountStamp() As String
    Property SendAccountName() As String

    ''' <summary>
    ''' To_, CC and BCC are plain strings, separate from the Recipients collection object.
    ''' </summary>
    Property To_() As String
    Property CC() As String
    Property BCC() As String

    Property SaveSentMessageFolderEntryID() As String

    ReadOnly Property InternetMessageHeaders() As String
    Property AlternateRecipientAllowed() As Boolean
    Property AutoForwarded() As Boolean

    Property ConversationIndex() As Object
    Property ConversationTopic() As String
    ''' <summary>
    ''' Times on this interface are typed Date, unlike the Double times on vbMAPI_Attachment.
    ''' </summary>
    ReadOnly Property CreationTime() As Date
    ReadOnly Property DeferredDeliveryTime() As Date
    Property DeleteAfterSubmit() As Boolean
    ReadOnly Property EntryID() As String
    Property ExpiryTime() As Date
    Property FlagIcon() As EnumFlagIcon
    Property Importance() As EnumImportance
    Property FlagStatus() As EnumFlagStatus
    Property InternetCodepage() As Integer
    ReadOnly Property LastModificationTime() As Date
    Property MessageClass() As String
    Property OriginatorDeliveryReportRequested() As Boolean
    ReadOnly Property ParentEntryID() As String
    ReadOnly Property StoreEntryID() As String
    Property ReadReceiptRequested() As Boolean
    ReadOnly Property ReceivedByEntryID() As String
    ReadOnly Property ReceivedByName() As String
    ReadOnly Property ReceivedOnBehalfOfEntryID() As String
    ReadOnly Property ReceivedOnBehalfOfName() As String
    Property ReceivedTime() As Date
    Property RecipientReassignmentProhibited() As Boolean
    ReadOnly Property ReplyRecipientNames() As String
    Property SenderEmailAddress() As String
    Property SenderEmailType() As String
    Property SenderName() As String
    Property Sensitivity() As EnumSensitivity
    Property SentOn() As Date
    Property SentOnBehalfOfName() As String
    Property SentOnBehalfOfEntryID() As String
    Property SentOnBehalfOfSearchKey() As String
    Property SentOnBehalfOfEmailAddress() As String
    Property SentOnBehalfOfAddressType() As String


    ReadOnly Property Size() As Integer
    Property Subject() As String
    Property SenderEntryID() As String
    Property SenderSearchKey() As String
    ReadOnly Property SearchKey() As String
    Property ReadReceiptEntryID() As String


    ''' <summary>
    ''' MessageFlags is a raw Integer rather than an enumeration, so any bit values are read and
    ''' written as-is.
    ''' </summary>
    Property MessageFlags() As Integer

    Property BillingInformation() As String


    ' Returns or sets a short integer value indicating the version of Microsoft Outlook in which the item was created.
    Property OutlookInternalVersion() As Integer

    Property HidePaperClip() As Boolean
    Property Mileage() As String
    Property NoAging() As Boolean

    Property OutlookVersion() As String
    Property UseTnef() As Boolean
    ReadOnly Property DownloadState() As EnumDownloadState
    Property UnRead() As Boolean

    Property Submitted() As Boolean
    Property Sent() As Boolean

    'internal use only
    ReadOnly Property MAPIOBJECT() As Object

    ''' <summary>
    ''' Modal defaults to True and ParentWindowHandle to 0, so a bare Display() call passes both of
    ''' those values.
    ''' </summary>
    Overloads Sub Display(Optional ByVal Modal As Boolean = True, Optional ByVal ParentWindowHandle As Integer = 0)
    Overloads Sub PrintOut()

    ''' <summary>
    ''' Both members return vbMAPI_AddressEntry objects, which also expose Properties and
    ''' NamedProperties for fields not listed on this interface.
    ''' </summary>
    ReadOnly Property Sender() As vbMAPI_AddressEntry
    ReadOnly Property SentOnBehalfOf() As vbMAPI_AddressEntry

    ReadOnly Property Session() As vbMAPI_Session
    ReadOnly Property Store() As vbMAPI_Store
    ReadOnly Property Parent() As vbMAPI_Folder

    ''' <summary>
    ''' With no argument, DeleteType_MoveToDeletedItems is passed.
    ''' </summary>
    Overloads Sub Delete(Optional ByVal DeleteType As EnumDeleteType = EnumDeleteType.DeleteType_MoveToDeletedItems)
    ''' <summary>
    ''' Move and Copy take the destination as a vbMAPI_Folder, for example one obtained from Parent
    ''' or from a Folders collection's Item. Each returns a vbMAPI_MailItem.
    ''' </summary>
    Overloads Function Move(ByVal DestFolder As vbMAPI_Folder) As vbMAPI_MailItem
    Overloads Function Copy(ByVal DestFolder As vbMAPI_Folder) As vbMAPI_MailItem
    ''' <summary>
    ''' SaveAs writes FileFormat_MSG unless another EnumMessageFileFormat value is passed.
    ''' </summary>
    Overloads Sub SaveAs(ByVal FilePath As String, Optional ByVal FileFormat As EnumMessageFileFormat = EnumMessageFileFormat.FileFormat_MSG)

    Overloads Sub AbortSubmit()

    ''' <summary>
    ''' SuppressReadReceipt defaults to True, so a plain MarkRead() call passes True.
    ''' </summary>
    Overloads Sub MarkRead(Optional ByVal SuppressReadReceipt As Boolean = True)

    ''' <summary>
    ''' Reply, ReplyAll and Forward each return a vbMAPI_MailItem, so the result is handled through
    ''' this same interface.
    ''' </summary>
    Overloads Function Reply() As vbMAPI_MailItem
    Overloads Function ReplyAll() As vbMAPI_MailItem
    Overloads Function Forward() As vbMAPI_MailItem
End Interface
