Imports System.Security.Permissions

''' <summary>
''' Dual interface; inserting or reordering members shifts the vtable slot of every later call.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("E1630D3D-8829-4B83-BEF7-6DCB8ED6B728")> _
Public Interface vbMAPI_AppointmentItem
    ReadOnly Property Properties() As vbMAPI_Properties
    ''' <summary>
    ''' Default member: item(setGuid, id, type) returns a named property without naming
    ''' NamedProperties.
    ''' </summary>
    Default ReadOnly Property NamedProperties( _
                      ByVal PropertySetGUID As String, _
                      ByVal ID As Object, _
                      ByVal DataType As EnumMAPIPropDataTypes) As vbMAPI_Property

    'conversation index and topic
    Property ConversationIndex() As Object
    Property ConversationTopic() As String

    'the date and time that the item was created
    ReadOnly Property CreationTime() As Date

    ReadOnly Property EntryID() As String

    'the priority of the item
    Property Importance() As EnumImportance

    Property InternetCodepage() As Integer

    ' Returns a Date indicating the date and time when an AppointmentItem object wasr last modified.
    ReadOnly Property LastModificationTime() As Date

    'the class of this message
    Property MessageClass() As String

    'the sensitivity of the item
    Property Sensitivity() As EnumSensitivity

    'The size in bytes of the object
    ReadOnly Property Size() As Integer

    'the subject of the item
    Property Subject() As String

    ReadOnly Property ParentEntryID() As String
    Property BillingInformation() As String

    ' Returns or sets a short integer value indicating the version of Microsoft Outlook in which the item was created.
    Property OutlookInternalVersion() As Integer

    Property HidePaperClip() As Boolean
    Property Mileage() As String
    Property NoAging() As Boolean

    Property OutlookVersion() As String

    ''' <summary>
    ''' Source defaults to BodySourceFrom_AUTO; pass another EnumBodySource to read a specific body
    ''' source.
    ''' </summary>
    ReadOnly Property Body(Optional ByVal Source As EnumBodySource = EnumBodySource.BodySourceFrom_AUTO) As vbMAPI_EncodedBody
    ReadOnly Property HTMLBody(Optional ByVal Source As EnumBodySource = EnumBodySource.BodySourceFrom_AUTO) As vbMAPI_EncodedBody
    ReadOnly Property RTFBody(Optional ByVal Source As EnumBodySource = EnumBodySource.BodySourceFrom_AUTO) As vbMAPI_EncodedBody

    ReadOnly Property Recipients() As vbMAPI_Recipients
    Property RequiredAttendees() As String
    Property OptionalAttendees() As String
    Property Resources() As String

    ''' <summary>
    ''' Parent is typed as vbMAPI_Folder, the same as for mail items.
    ''' </summary>
    ReadOnly Property Parent() As vbMAPI_Folder

    'Saves an AppointmentItem object.
    Overloads Sub Save()

    'Sends and saves an AppointmentItem object.
    Overloads Sub Send()

    ReadOnly Property Session() As vbMAPI_Session

    Property UnRead() As Boolean
    ''' <summary>
    ''' DownloadState is read-only, unlike UnRead.
    ''' </summary>
    ReadOnly Property DownloadState() As EnumDownloadState

    Property ReminderMinutesBeforeStart() As Integer

    Property ReminderPlaySound() As Boolean
    Property ReminderSet() As Boolean
    Property ReminderSoundFile() As String
    Property ReminderOverrideDefault() As Boolean

    Property AllDayEvent() As Boolean
    Property BusyStatus() As EnumBusyStatus


    Property ConferenceServerAllowExternal() As Boolean
    Property ConferenceServerPassword() As String


    ''' <summary>
    ''' Duration, Start and End_ are all separately writable Integer and Date properties.
    ''' </summary>
    Property Duration() As Integer

    ''' <summary>
    ''' The trailing underscore avoids the reserved word End.
    ''' </summary>
    Property End_() As Date

    Property IsRecurring() As Boolean

    Property Location() As String

    Property MeetingStatus() As Integer

    Property NetMeetingAutoStart() As Boolean
    Property NetMeetingDocPathName() As String
    Property NetMeetingOrganizerAlias() As String
    Property NetMeetingServer() As String
    Property NetMeetingType() As Integer

    Property NetShowURL() As String

    Property ReplyTime() As Date

    Property ResponseStatus() As Integer

    Property Start() As Date

    Property ResponseRequested() As Boolean

    Property Organizer() As String

    'internal use only
    Property MAPIOBJECT() As Object
End Interface
