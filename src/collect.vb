' Declares the constants and COM interop types used to drive a MAPI library: property tags,
' property value types, and option values for stores, PST files, recipients, folders and items. It
' also holds a raw IDispatch function table and the IDispatch-only initialization interface that
' hands out sessions and Outlook item wrappers. Each property tag packs a 16-bit property ID in
' its high word and a type code from EnumMAPIPropDataTypes in its low word. Many option enums put
' their everyday choice at 0, which is also the value of any enum variable that is never assigned.
' Option Explicit On makes every variable need a declaration before use.
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' Type of message to add. Currently only supports MSG/MSGUnicode message streams.
''' </summary>
Public Enum EnumMessageFileFormat As Integer
    ''' <summary>
    ''' Only these two numbers are members, and there is no member at 0, so an enum variable of this
    ''' type that is never assigned holds a value that matches neither format.
    ''' </summary>
    FileFormat_MSG = 3
    FileFormat_MSGUnicode = 9
End Enum

''' <summary>
''' Symbols for MAPI property tags.
''' Not all original PR_ symbols included.
''' 
''' Many original symbols can be found here:
''' 
''' http://www.dimastr.com/redemption/mapi_properties.htm
''' </summary>
''' <remarks>
''' For contacts:
'''     PR_DISPLAY_NAME to display contact name
'''     PR_SURNAME to display surname
'''     PR_GIVEN_NAME to display firstname
'''     PR_MIDDLE_NAME to display middle name
'''     PR_CELLULAR_TELEPHONE_NUMBER to display cell phone
'''     PR_LANGUAGES to display comma separated list of language
'''     PR_EMAIL_ADDRESS
'''     PR_COMPANY
'''     PR_BUSINESS_HOME_PAGE
'''     PR_BUSINESS_TELEPHONE_NUMBER
'''     PR_BUSINESS_FAX_NUMBER
'''     PR_OFFICE_LOCATION
'''     PR_TITLE
'''     PR_DEPARTMENT
'''     PR_MANAGER_NAME
'''     PR_ASSISTANT
'''     PR_ASSISTANT_TELEPHONE_NUMBER 
'''     PR_COMPUTER_NETWORK_NAME
'''     PR_ISDN_NUMBER 
'''     PR_CAR_TELEPHONE_NUMBER
'''     'Home
'''     PR_HOME_TELEPHONE_NUMBER
'''     PR_HOME2_TELEPHONE_NUMBER 
'''     PR_HOME_FAX_NUMBER
'''     PR_STREET_ADDRESS
'''     PR_LOCALITY
'''     PR_STATE_OR_PROVINCE
'''     PR_POSTAL_CODE
'''     PR_COUNTRY
'''     PR_BUSINESS_ADDRESS_STREET
'''     PR_BUSINESS_ADDRESS_CITY
'''     PR_BUSINESS_ADDRESS_STATE_OR_PROVINCE
'''     PR_BUSINESS_ADDRESS_POSTAL_CODE
'''     PR_BUSINESS_ADDRESS_COUNTRY
'''     PR_OTHER_ADDRESS_STREET
'''     PR_OTHER_ADDRESS_CITY
'''     PR_OTHER_ADDRESS_STATE_OR_PROVINCE
'''     PR_OTHER_ADDRESS_POSTAL_CODE
'''     PR_OTHER_ADDRESS_COUNTRY 
'''     PR_BEEPER_TELEPHONE_NUMBER
'''     PR_PRIMARY_FAX_NUMBER
'''     PR_PRIMARY_TELEPHONE_NUMBER
'''     PR_PAGER_TELEPHONE_NUMBER
''' </remarks>
Public Enum EnumMAPIPropTagSymbols
    ''' <summary>
    ''' A tag is property ID times 65536 plus a type code. For example, 973013022 is 14847 * 65536 +
    ''' 30: the ID is &amp;H39FF and the low word 30 is PT_STRING8. Values are stored in decimal
    ''' here and in hex further down, but both encode the same way.
    ''' </summary>
    PR_7BIT_DISPLAY_NAME = 973013022
    PR_AB_DEFAULT_DIR = 1023803650
    PR_AB_DEFAULT_PAB = 1023869186
    PR_AB_PROVIDER_ID = 907346178
    PR_AB_PROVIDERS = 1023475970
    PR_AB_SEARCH_PATH = 1023742210
    PR_AB_SEARCH_PATH_UPDATE = 1024524546
    PR_ACCESS = 267649027
    PR_ACCESS_LEVEL = 267845635
    PR_ACCOUNT = 973078559
    ''' <summary>
    ''' Small decimal tags come from small property IDs: 65539 is &amp;H00010003, which is ID 1 with
    ''' type 3 (PT_LONG).
    ''' </summary>
    PR_ACKNOWLEDGEMENT_MODE = 65539
    PR_ADDITIONAL_REN_ENTRYIDS = 920129794
    PR_AddrType = 805437471
    PR_ALTERNATE_RECIPIENT = 973144322
    PR_ALTERNATE_RECIPIENT_ALLOWED = 131083
    PR_ANR = 906756127
    PR_ASSISTANT = 976224287
    PR_ASSISTANT_TELEPHONE_NUMBER = 976093215
    PR_ASSOC_CONTENT_COUNT = 907476995
    PR_ATTACH_ADDITIONAL_INFO = 923730178
    PR_ATTACH_CONTENT_ID = 923926558
    PR_ATTACH_CONTENT_LOCATION = 923992094
    ''' <summary>
    ''' PR_ATTACH_DATA_BIN and PR_ATTACH_DATA_OBJ share ID &amp;H3701 and differ only in the low
    ''' word. 922812674 ends in 258 (PT_BINARY), while 922812429 ends in 13, the MAPI object type
    ''' that EnumMAPIPropDataTypes does not list. Choose the tag whose type matches how the data is
    ''' read.
    ''' </summary>
    PR_ATTACH_DATA_BIN = 922812674
    PR_ATTACH_DATA_OBJ = 922812429
    PR_ATTACH_ENCODING = 922878210
    PR_ATTACH_EXTENSION = 922943519
    PR_ATTACH_FILENAME = 923009055
    PR_ATTACH_LONG_FILENAME = 923205663
    PR_ATTACH_LONG_PATHNAME = 923598879
    PR_ATTACH_METHOD = 923074563
    PR_ATTACH_MIME_TAG = 923664415
    PR_ATTACH_NUM = 237043715
    PR_ATTACH_PATHNAME = 923271199
    PR_ATTACH_RENDERING = 923336962
    PR_ATTACH_SIZE = 236978179
    PR_ATTACH_TAG = 923402498
    PR_ATTACH_TRANSPORT_NAME = 923533343
    ''' <summary>
    ''' These tags sit just under Integer.MaxValue (&amp;H7FFF000B here ends in 11, PT_BOOLEAN), so
    ''' they still fit the enum's default Integer base without turning negative.
    ''' </summary>
    PR_ATTACHMENT_CONTACTPHOTO = 2147418123
    PR_ATTACHMENT_FLAGS = 2147287043
    PR_ATTACHMENT_HIDDEN = 2147352587
    PR_ATTACHMENT_LINKID = 2147090435
    PR_ATTACHMENT_X400_PARAMETERS = 922747138
    PR_AUTHORIZING_USERS = 196866
    PR_AUTO_FORWARD_COMMENT = 262175
    PR_AUTO_FORWARDED = 327691
    PR_BEEPER_TELEPHONE_NUMBER = 975241247
    PR_BIRTHDAY = 977403968
    ''' <summary>
    ''' 268435487 is &amp;H1000001F: ID &amp;H1000 with type 31 (PT_UNICODE), so the plain-text body
    ''' is read as a Unicode string.
    ''' </summary>
    PR_BODY = 268435487
    PR_BODY_CRC = 236716035
    ''' <summary>
    ''' PR_BODY_HTML (269680671, &amp;H1013001F) and PR_HTML (269680898, &amp;H10130102) share ID
    ''' &amp;H1013. The first is typed as a Unicode string and the second as binary, so the same
    ''' HTML content is reached either way with a different value type.
    ''' </summary>
    PR_BODY_HTML = 269680671
    PR_BUSINESS_ADDRESS_CITY = 975634463
    ''' <summary>
    ''' Several members in this enum share a value, such as PR_BUSINESS_ADDRESS_COUNTRY and
    ''' PR_COUNTRY at 975568927. Since .NET Enum.ToString or GetName returns only one of the names
    ''' for a shared value, do not rely on a tag's printed name.
    ''' </summary>
    PR_BUSINESS_ADDRESS_COUNTRY = 975568927
    PR_BUSINESS_ADDRESS_POST_OFFICE_BOX = 975896607
    PR_BUSINESS_ADDRESS_POSTAL_CODE = 975831071
    PR_BUSINESS_ADDRESS_STATE_OR_PROVINCE = 975699999
    PR_BUSINESS_ADDRESS_STREET = 975765535
    PR_BUSINESS_FAX_NUMBER = 975437855
    PR_BUSINESS_HOME_PAGE = 978386975
    PR_BUSINESS_TELEPHONE_NUMBER = 973602847
    PR_BUSINESS2_TELEPHONE_NUMBER = 974848031
    PR_CALLBACK_TELEPHONE_NUMBER = 973209631
    PR_CAR_TELEPHONE_NUMBER = 975044639
    PR_CELLULAR_TELEPHONE_NUMBER = 974913567
    PR_CHILDRENS_NAMES = 978849823
    PR_CLIENT_SUBMIT_TIME = 3735616
    PR_Comment = 805568543
    PR_COMMON_VIEWS_ENTRYID = 904265986
    PR_COMPANY_MAIN_PHONE_NUMBER = 978780191
    PR_COMPANY_NAME = 974520351
    PR_COMPUTER_NETWORK_NAME = 977862687
    ''' <summary>
    ''' The low word 4127 is &amp;H101F: the MAPI multi-value bit &amp;H1000 plus 31 (PT_UNICODE).
    ''' This property and PR_CONTACT_EMAIL_ADDRESSES therefore hold arrays of strings.
    ''' PR_CONTACT_ENTRYIDS ends in &amp;H1102, an array of binary values.
    ''' </summary>
    PR_CONTACT_ADDRTYPES = 978587679
    PR_CONTACT_DEFAULT_ADDRESS_INDEX = 978649091
    PR_CONTACT_EMAIL_ADDRESSES = 978718751
    PR_CONTACT_ENTRYIDS = 978522370
    PR_CONTACT_VERSION = 978452552
    PR_CONTAINER_CLASS = 907214879
    PR_CONTAINER_CONTENTS = 906952717
    PR_CONTAINER_FLAGS = 905969667
    PR_CONTAINER_HIERARCHY = 906887181
    ''' <summary>
    ''' The low word here is 20, a 64-bit integer type, which EnumMAPIPropDataTypes does not list.
    ''' PR_CREATION_VERSION and PR_CURRENT_VERSION use the same code.
    ''' </summary>
    PR_CONTAINER_MODIFY_VERSION = 907280404
    PR_CONTENT_CONFIDENTIALITY_ALGORITHM_ID = 393474
    PR_CONTENT_CORRELATOR = 459010
    PR_CONTENT_COUNT = 906100739
    PR_CONTENT_IDENTIFIER = 524319
    PR_CONTENT_INTEGRITY_CHECK = 201326850
    PR_CONTENT_LENGTH = 589827
    PR_CONTENT_RETURN_REQUESTED = 655371
    PR_CONTENT_UNREAD = 906166275
    PR_CONTENTS_SORT_ORDER = 906825731
    PR_CONTROL_FLAGS = 1056964611
    PR_CONTROL_ID = 1057423618
    PR_CONTROL_STRUCTURE = 1057030402
    PR_CONTROL_TYPE = 1057095683
    PR_CONVERSATION_INDEX = 7405826
    PR_CONVERSATION_KEY = 721154
    PR_CONVERSATION_TOPIC = 7340063
    PR_CONVERSION_EITS = 786690
    PR_CONVERSION_PROHIBITED = 973275147
    PR_CONVERSION_WITH_LOSS_PROHIBITED = 851979
    PR_CONVERTED_EITS = 917762
    PR_CORRELATE = 235667467
    PR_CORRELATE_MTSID = 235733250
    ''' <summary>
    ''' This is an alias with the same value as PR_BUSINESS_ADDRESS_COUNTRY. PR_LOCALITY,
    ''' PR_POSTAL_CODE, PR_POST_OFFICE_BOX, PR_STATE_OR_PROVINCE and PR_STREET_ADDRESS likewise
    ''' repeat the matching PR_BUSINESS_ADDRESS_ values, so these reach the business address fields.
    ''' </summary>
    PR_COUNTRY = 975568927
    PR_CREATE_TEMPLATES = 906231821
    ''' <summary>
    ''' 805765184 is &amp;H30070040; its low word 64 is PT_SYSTIME, so the value is a timestamp and
    ''' not a number or string.
    ''' </summary>
    PR_CREATION_TIME = 805765184
    PR_CREATION_VERSION = 236519444
    PR_CURRENT_VERSION = 234881044
    PR_CUSTOMER_ID = 977928223
    PR_DEF_CREATE_DL = 907084034
    PR_DEF_CREATE_MAILUSER = 907149570
    PR_DEFAULT_PROFILE = 1023672331
    PR_DEFAULT_STORE = 872415243
    PR_DEFAULT_VIEW_ENTRYID = 907411714
    PR_DEFERRED_DELIVERY_TIME = 983104
    PR_DEFERRED_SEND_TIME = 1072627776
    PR_DELEGATION = 8257794
    PR_DELETE_AFTER_SUBMIT = 234946571
    PR_DELIVER_TIME = 1048640
    PR_DELIVERY_POINT = 201785347
    PR_DELTAX = 1057161219
    PR_DELTAY = 1057226755
    PR_DEPARTMENT_NAME = 974651423
    PR_Depth = 805634051
    PR_DETAILS_TABLE = 906297357
    PR_DISC_VAL = 4849675
    PR_DISCARD_REASON = 1114115
    PR_DISCLOSE_RECIPIENTS = 973340683
    PR_DISCLOSURE_OF_RECIPIENTS = 1179659
    PR_DISCRETE_VALUES = 235798539
    PR_DISPLAY_BCC = 235012127
    PR_DISPLAY_CC = 235077663
    PR_DISPLAY_NAME = 805371935
    PR_DISPLAY_NAME_PREFIX = 977600543
    PR_DISPLAY_TO = 235143199
    PR_DISPLAY_TYPE = 956301315
    PR_DL_EXPANSION_HISTORY = 1245442
    PR_DL_EXPANSION_PROHIBITED = 1310731
    PR_EMAIL_ADDRESS = 805503007
    PR_END_DATE = 6357056
    PR_ENTRYID = 268370178
    PR_EXPIRY_TIME = 1376320
    PR_EXPLICIT_CONVERSION = 201392131
    PR_FILTERING_HOOKS = 1023934722
    PR_FINDER_ENTRYID = 904331522
    PR_FLAG_ICON = 278200323
    PR_FLAG_STATUS = 277872643
    PR_FOLDER_ASSOCIATED_CONTENTS = 907018253
    PR_FOLDER_CHILD_COUNT = 1714946051
    PR_FOLDER_TYPE = 906035203
    PR_FORM_CATEGORY = 855900191
    PR_FORM_CATEGORY_SUB = 855965727
    ''' <summary>
    ''' The low word 72 is a GUID type that EnumMAPIPropDataTypes does not list.
    ''' PR_FORM_DESIGNER_GUID and PR_CONTACT_VERSION use the same code.
    ''' </summary>
    PR_FORM_CLSID = 855769160
    PR_FORM_CONTACT_NAME = 855834655
    PR_FORM_DESIGNER_GUID = 856227912
    PR_FORM_DESIGNER_NAME = 856162335
    PR_FORM_HIDDEN = 856096779
    PR_FORM_HOST_MAP = 856035331
    PR_FORM_MESSAGE_BEHAVIOR = 856293379
    PR_FORM_VERSION = 855703583
    PR_FTP_SITE = 978059295
    PR_GENDER = 978124802
    PR_GENERATION = 973406239
    PR_GIVEN_NAME = 973471775
    PR_GOVERNMENT_ID_NUMBER = 973537311
    PR_HASATTACH = 236650507
    PR_HEADER_FOLDER_ENTRYID = 1040843010
    PR_HOBBIES = 977469471
    PR_HOME_ADDRESS_CITY = 978911263
    PR_HOME_ADDRESS_COUNTRY = 978976799
    PR_HOME_ADDRESS_POST_OFFICE_BOX = 979238943
    PR_HOME_ADDRESS_POSTAL_CODE = 979042335
    PR_HOME_ADDRESS_STATE_OR_PROVINCE = 979107871
    PR_HOME_ADDRESS_STREET = 979173407
    PR_HOME_FAX_NUMBER = 975503391
    PR_HOME_TELEPHONE_NUMBER = 973668383
    PR_HOME2_TELEPHONE_NUMBER = 976158751
    PR_HTML = 269680898
    PR_ICON = 268239106
    PR_IDENTITY_DISPLAY = 1040187423
    PR_IDENTITY_ENTRYID = 1040253186
    PR_IDENTITY_SEARCH_KEY = 1040515330
    PR_IMPLICIT_CONVERSION_PROHIBITED = 1441803
    PR_Importance = 1507331
    PR_INCOMPLETE_COPY = 3473419
    PR_InetMailOverrideFormat = 1493303299
    PR_INITIAL_DETAILS_PANE = 1057488899
    PR_INITIALS = 973733919
    PR_INSTANCE_KEY = 267780354
    PR_INTERNET_CPID = 1071513603
    PR_IPM_APPOINTMENT_ENTRYID = 919601410
    PR_IPM_CONTACT_ENTRYID = 919666946
    PR_IPM_DRAFTS_ENTRYID = 920060162
    PR_IPM_ID = 1573122
    PR_IPM_JOURNAL_ENTRYID = 919732482
    PR_IPM_NOTE_ENTRYID = 919798018
    PR_IPM_OUTBOX_ENTRYID = 904003842
    PR_IPM_OUTBOX_SEARCH_KEY = 873529602
    PR_IPM_PUBLIC_FOLDERS_ENTRYID = 1714487554
    PR_IPM_RETURN_REQUESTED = 201457675
    PR_IPM_SENTMAIL_ENTRYID = 904134914
    PR_IPM_SENTMAIL_SEARCH_KEY = 873660674
    PR_IPM_SUBTREE_ENTRYID = 903872770
    PR_IPM_SUBTREE_SEARCH_KEY = 873464066
    PR_IPM_TASK_ENTRYID = 919863554
    PR_IPM_WASTEBASKET_ENTRYID = 904069378
    PR_IPM_WASTEBASKET_SEARCH_KEY = 873595138
    PR_ISDN_NUMBER = 976027679
    PR_KEYWORD = 973799455
    PR_LANGUAGE = 973864991
    PR_LANGUAGES = 3080223
    PR_LAST_MODIFICATION_TIME = 805830720
    PR_LATEST_DELIVERY_TIME = 1638464
    PR_LOCALITY = 975634463
    PR_LOCATION = 973930527
    PR_MAIL_PERMISSION = 973996043
    PR_MANAGER_NAME = 978190367
    PR_MAPPING_SIGNATURE = 267911426
    PR_MDB_PROVIDER = 873726210
    PR_MESSAGE_ATTACHMENTS = 236126221
    PR_MESSAGE_CC_ME = 5767179
    PR_MESSAGE_CLASS = 1703967
    PR_MESSAGE_CODEPAGE = 1073545219
    PR_MESSAGE_DELIVERY_ID = 1769730
    PR_MESSAGE_DELIVERY_TIME = 235274304
    PR_MESSAGE_DOWNLOAD_TIME = 236453891
    PR_MESSAGE_FLAGS = 235339779
    PR_MESSAGE_RECIP_ME = 5832715
    PR_MESSAGE_RECIPIENTS = 236060685
    PR_MESSAGE_SECURITY_LABEL = 1966338
    PR_MESSAGE_SIZE = 235405315
    PR_MESSAGE_SUBMISSION_ID = 4653314
    PR_MESSAGE_TO_ME = 5701643
    PR_MESSAGE_TOKEN = 201523458
    PR_MHS_COMMON_NAME = 974061599
    PR_MIDDLE_NAME = 977535007
    PR_MINI_ICON = 268173570
    ''' <summary>
    ''' This is an alias of PR_CELLULAR_TELEPHONE_NUMBER (974913567). PR_OFFICE_TELEPHONE_NUMBER,
    ''' PR_OFFICE2_TELEPHONE_NUMBER and PR_PAGER_TELEPHONE_NUMBER also repeat values of the business
    ''' and beeper tags.
    ''' </summary>
    PR_MOBILE_TELEPHONE_NUMBER = 974913567
    PR_MODIFY_VERSION = 236584980
    PR_MSG_EDITOR_FORMAT = 1493762051
    PR_MSG_STATUS = 236388355
    PR_NDR_DIAG_CODE = 201654275
    PR_NDR_REASON_CODE = 201588739
    PR_NEXT_SEND_ACCT = 237568031
    PR_NICKNAME = 978255903
    PR_NON_RECEIPT_NOTIFICATION_REQUESTED = 201719819
    PR_NON_RECEIPT_REASON = 4063235
    PR_NORMALIZED_SUBJECT = 236781599
    PR_OBJECT_TYPE = 268304387
    PR_OBSOLETED_IPMS = 2031874
    PR_OFFICE_LOCATION = 974716959
    PR_OFFICE_TELEPHONE_NUMBER = 973602847
    PR_OFFICE2_TELEPHONE_NUMBER = 974848031
    PR_ORGANIZATIONAL_ID_NUMBER = 974127135
    PR_ORIG_MESSAGE_CLASS = 4915231
    PR_ORIGIN_CHECK = 2556162
    PR_ORIGINAL_AUTHOR_ADDRTYPE = 7929887
    PR_ORIGINAL_AUTHOR_EMAIL_ADDRESS = 7995423
    PR_ORIGINAL_AUTHOR_ENTRYID = 4980994
    PR_ORIGINAL_AUTHOR_NAME = 5046303
    PR_ORIGINAL_AUTHOR_SEARCH_KEY = 5636354
    PR_ORIGINAL_DELIVERY_TIME = 5570624
    PR_ORIGINAL_DISPLAY_BCC = 7471135
    PR_ORIGINAL_DISPLAY_CC = 7536671
    PR_ORIGINAL_DISPLAY_NAME = 974323743
    PR_ORIGINAL_DISPLAY_TO = 7602207
    PR_ORIGINAL_EITS = 2162946
    PR_ORIGINAL_ENTRYID = 974258434
    PR_ORIGINAL_SEARCH_KEY = 974389506
    PR_ORIGINAL_SENDER_ADDRTYPE = 6684703
    PR_ORIGINAL_SENDER_EMAIL_ADDRESS = 6750239
    PR_ORIGINAL_SENDER_ENTRYID = 5964034
    PR_ORIGINAL_SENDER_NAME = 5898271
    PR_ORIGINAL_SENDER_SEARCH_KEY = 6029570
    PR_ORIGINAL_SENSITIVITY = 3014659
    PR_ORIGINAL_SENT_REPRESENTING_ADDRTYPE = 6815775
    PR_ORIGINAL_SENT_REPRESENTING_EMAIL_ADDRESS = 6881311
    PR_ORIGINAL_SENT_REPRESENTING_ENTRYID = 6160642
    PR_ORIGINAL_SENT_REPRESENTING_NAME = 6094879
    PR_ORIGINAL_SENT_REPRESENTING_SEARCH_KEY = 6226178
    PR_ORIGINAL_SUBJECT = 4784159
    PR_ORIGINAL_SUBMIT_TIME = 5111872
    PR_ORIGINALLY_INTENDED_RECIP_ADDRTYPE = 8060959
    PR_ORIGINALLY_INTENDED_RECIP_EMAIL_ADDRESS = 8126495
    PR_ORIGINALLY_INTENDED_RECIP_ENTRYID = 269615362
    PR_ORIGINALLY_INTENDED_RECIPIENT_NAME = 2097410
    PR_ORIGINATING_MTA_CERTIFICATE = 237306114
    PR_ORIGINATOR_AND_DL_EXPANSION_HISTORY = 268566786
    PR_ORIGINATOR_CERTIFICATE = 2228482
    PR_ORIGINATOR_DELIVERY_REPORT_REQUESTED = 2293771
    PR_ORIGINATOR_NON_DELIVERY_REPORT_REQUESTED = 201850891
    PR_ORIGINATOR_REQUESTED_ALTERNATE_RECIPIENT = 201916674
    PR_ORIGINATOR_RETURN_ADDRESS = 2359554
    PR_OTHER_ADDRESS_CITY = 979304479
    PR_OTHER_ADDRESS_COUNTRY = 979370015
    PR_OTHER_ADDRESS_POST_OFFICE_BOX = 979632159
    PR_OTHER_ADDRESS_POSTAL_CODE = 979435551
    PR_OTHER_ADDRESS_STATE_OR_PROVINCE = 979501087
    PR_OTHER_TELEPHONE_NUMBER = 975110175
    PR_OWN_STORE_ENTRYID = 1040580866
    PR_OWNER_APPT_ID = 6422531
    PR_PAGER_TELEPHONE_NUMBER = 975241247
    PR_PARENT_DISPLAY = 235208735
    PR_PARENT_ENTRYID = 235471106
    PR_PARENT_KEY = 2425090
    PR_PERSONAL_HOME_PAGE = 978321439
    PR_PHYSICAL_DELIVERY_BUREAU_FAX_DELIVERY = 201981963
    PR_PHYSICAL_DELIVERY_MODE = 202047491
    PR_PHYSICAL_DELIVERY_REPORT_REQUEST = 202113027
    PR_PHYSICAL_FORWARDING_ADDRESS = 202178818
    PR_PHYSICAL_FORWARDING_ADDRESS_REQUESTED = 202244107
    PR_PHYSICAL_FORWARDING_PROHIBITED = 202309643
    PR_PHYSICAL_RENDITION_ATTRIBUTES = 202375426
    PR_POST_OFFICE_BOX = 975896607
    PR_POSTAL_ADDRESS = 974454815
    PR_POSTAL_CODE = 975831071
    PR_PREFERRED_BY_NAME = 977731615
    PR_PREPROCESS = 237109259
    PR_PRIMARY_CAPABILITY = 956563714
    PR_PRIMARY_FAX_NUMBER = 975372319
    PR_PRIMARY_SEND_ACCT = 237502495
    PR_PRIMARY_TELEPHONE_NUMBER = 974782495
    PR_Priority = 2490371
    PR_PROFESSION = 977666079
    PR_PROFILE_NAME = 1024589855
    PR_PROOF_OF_DELIVERY = 202440962
    PR_PROOF_OF_DELIVERY_REQUESTED = 202506251
    PR_PROOF_OF_SUBMISSION = 237371650
    PR_PROOF_OF_SUBMISSION_REQUESTED = 2621451
    PR_PROVIDER_DISPLAY = 805699615
    PR_PROVIDER_DLL_NAME = 805961759
    PR_PROVIDER_ORDINAL = 806158339
    PR_PROVIDER_SUBMIT_TIME = 4718656
    PR_PROVIDER_UID = 806093058
    PR_RADIO_TELEPHONE_NUMBER = 974979103
    PR_RCVD_REPRESENTING_ADDRTYPE = 7798815
    PR_RCVD_REPRESENTING_EMAIL_ADDRESS = 7864351
    PR_RCVD_REPRESENTING_ENTRYID = 4391170
    PR_RCVD_REPRESENTING_NAME = 4456479
    PR_RCVD_REPRESENTING_SEARCH_KEY = 5374210
    PR_READ_RECEIPT_REQUESTED = 2686987
    PR_READ_RECEIPT_SEARCH_KEY = 5439746
    PR_RECEIPT_TIME = 2752576
    PR_RECEIVE_FOLDER_SETTINGS = 873791501
    PR_RECEIVED_BY_ADDRTYPE = 7667743
    PR_RECEIVED_BY_EMAIL_ADDRESS = 7733279
    PR_RECEIVED_BY_ENTRYID = 4129026
    PR_RECEIVED_BY_NAME = 4194335
    PR_RECEIVED_BY_SEARCH_KEY = 5308674
    PR_RECIPIENT_AUTORESPONSE_PROP = 1610219550
    PR_RECIPIENT_CERTIFICATE = 202572034
    PR_RECIPIENT_NUMBER_FOR_ADVICE = 202637343
    PR_RECIPIENT_REASSIGNMENT_PROHIBITED = 2818059
    PR_RECIPIENT_STATUS = 236257283
    PR_RECIPIENT_TRACKSTATUS = 1610547203
    PR_RECIPIENT_TRACKSTATUS_TIME = 1610285120
    PR_RECIPIENT_TYPE = 202702851
    PR_RECORD_KEY = 267976962
    PR_REDIRECTION_HISTORY = 2883842
    PR_REGISTERED_MAIL_TYPE = 202768387
    PR_RELATED_IPMS = 2949378
    PR_REMOTE_PROGRESS = 1040908291
    PR_REMOTE_PROGRESS_TEXT = 1040973855
    PR_REMOTE_VALIDATE_OK = 1041039371
    PR_RENDERING_POSITION = 923467779
    PR_REPLY_RECIPIENT_ENTRIES = 5177602
    PR_REPLY_RECIPIENT_NAMES = 5242911
    PR_REPLY_REQUESTED = 202833931
    PR_REPLY_TIME = 3145792
    PR_REPORT_ENTRYID = 4522242
    PR_REPORT_NAME = 3801119
    PR_REPORT_SEARCH_KEY = 5505282
    PR_REPORT_TAG = 3211522
    PR_REPORT_TEXT = 268501023
    PR_REPORT_TIME = 3276864
    PR_REPORTING_DL_NAME = 268632322
    PR_REPORTING_MTA_CERTIFICATE = 268697858
    PR_REQUESTED_DELIVERY_METHOD = 202899459
    PR_RESOURCE_FLAGS = 805896195
    PR_RESOURCE_METHODS = 1040318467
    PR_RESOURCE_PATH = 1040646175
    PR_RESOURCE_TYPE = 1040384003
    PR_RESPONSE_REQUESTED = 6488075
    PR_Responsibility = 235864075
    PR_RETURNED_IPM = 3342347
    PR_ROW_TYPE = 267714563
    PR_ROWID = 805306371
    PR_RTF_COMPRESSED = 269025538
    PR_RTF_IN_SYNC = 236912651
    PR_RTF_SYNC_BODY_COUNT = 268894211
    PR_RTF_SYNC_BODY_CRC = 268828675
    PR_RTF_SYNC_BODY_TAG = 268959775
    PR_RTF_SYNC_PREFIX_COUNT = 269484035
    PR_RTF_SYNC_TRAILING_COUNT = 269549571
    PR_SEARCH = 906428429
    PR_SEARCH_KEY = 806027522
    PR_SECURITY = 3407875
    PR_SELECTABLE = 906559499
    PR_SEND_RICH_INFO = 977272843
    PR_SENDER_ADDRTYPE = 203292703
    PR_SENDER_EMAIL_ADDRESS = 203358239
    PR_SENDER_ENTRYID = 202965250
    PR_SENDER_NAME = 203030559
    PR_SENDER_SEARCH_KEY = 203227394
    PR_Sensitivity = 3538947
    PR_SENT_REPRESENTING_ADDRTYPE = 6553631
    PR_SENT_REPRESENTING_EMAIL_ADDRESS = 6619167
    PR_SENT_REPRESENTING_ENTRYID = 4260098
    PR_SENT_REPRESENTING_NAME = 4325407
    PR_SENT_REPRESENTING_SEARCH_KEY = 3866882
    PR_SENTMAIL_ENTRYID = 235536642
    PR_SERVICE_DELETE_FILES = 1024462879
    PR_SERVICE_DLL_NAME = 1024065567
    PR_SERVICE_ENTRY_NAME = 1024131102
    PR_SERVICE_EXTRA_UIDS = 1024262402
    PR_SERVICE_NAME = 1024000031
    PR_SERVICE_SUPPORT_FILES = 1024397343
    PR_SERVICE_UID = 1024196866
    PR_SERVICES = 1024327938
    PR_SMTP_ADDRESS = 972947487
    PR_SPOOLER_STATUS = 235929603
    PR_SPOUSE_NAME = 977797151
    PR_START_DATE = 6291520
    PR_STATE_OR_PROVINCE = 975699999
    PR_STATUS = 906690563
    PR_STATUS_CODE = 1040449539
    PR_STATUS_STRING = 1040711711
    PR_STORE_ENTRYID = 268108034
    PR_STORE_PROVIDERS = 1023410434
    PR_STORE_RECORD_KEY = 268042498
    PR_STORE_STATE = 873332739
    PR_STORE_SUPPORT_MASK = 873267203
    PR_STREET_ADDRESS = 975765535
    PR_SubFolders = 906625035
    PR_SUBJECT = 3604511
    PR_SUBJECT_IPM = 3670274
    PR_SUBJECT_PREFIX = 3997727
    PR_SUBMIT_FLAGS = 236191747
    PR_SUPPLEMENTARY_INFO = 203096095
    PR_SURNAME = 974192671
    PR_TELEX_NUMBER = 975962143
    PR_TEMPLATEID = 956432642
    PR_TITLE = 974585887
    PR_TNEF_CORRELATION_KEY = 8323330
    PR_TRANSMITABLE_DISPLAY_NAME = 975175711
    PR_TRANSPORT_KEY = 236322819
    PR_TRANSPORT_MESSAGE_HEADERS = 8192031
    PR_TRANSPORT_PROVIDERS = 1023541506
    PR_TRANSPORT_STATUS = 235995139
    PR_TTYTDD_PHONE_NUMBER = 977993759
    PR_TYPE_OF_MTS_USER = 203161603
    PR_USER_CERTIFICATE = 975307010
    PR_VALID_FOLDER_MASK = 903806979
    PR_VIEWS_ENTRYID = 904200450
    PR_WEDDING_ANNIVERSARY = 977338432
    PR_X400_CONTENT_TYPE = 3932418
    PR_X400_DEFERRED_DELIVERY_CANCEL = 1040777227
    PR_XPOS = 1057292291
    PR_YPOS = 1057357827
    ''' <summary>
    ''' These members are written in hex, which shows the split directly. &amp;H6700001F is ID
    ''' &amp;H6700 with type &amp;H1F (31, PT_UNICODE), &amp;H67020003 ends in 3 (PT_LONG), and
    ''' &amp;H6701000B ends in 11 (PT_BOOLEAN). Every one of them stays below &amp;H80000000, so
    ''' each literal is a positive Integer.
    ''' </summary>
    PR_PST_PATH = &H6700001F
    PR_PROFILE_UNRESOLVED_NAME = &H6607001F
    PR_PROFILE_UNRESOLVED_SERVER = &H6608001F
    PR_PST_PW_SZ_OLD = &H6703001F
    PR_PST_PW_SZ_NEW = &H6704001F
    PR_PST_ENCRYPTION = &H67020003
    PR_PST_REMEMBER_PW = &H6701000B
    PR_PROFILE_MAILBOX = &H660B001F
    PR_PROFILE_SERVER = &H660C001F
    PR_PROFILE_SERVER_DN = &H6614001F
    PR_PROFILE_CONNECT_FLAGS = &H66040003
    PR_PROFILE_UI_STATE = &H66060003
    PR_ROH_PROXY_AUTH_SCHEME = &H66270003
    PR_ROH_PROXY_SERVER = &H6622001F
    PR_ROH_PROXY_PRINCIPAL_NAME = &H6625001F
    PR_ROH_FLAGS = &H66230003
    PR_PROFILE_AUTH_PACKAGE = &H66190003
End Enum

''' <summary>
''' Type of recipient to set: TO, CC, or BCC
''' </summary>
Public Enum EnumRecipientType
    ''' <summary>
    ''' Only Recipient_TO has an explicit value. CC and BCC take 2 and 3 implicitly, so inserting a
    ''' member between them would renumber the ones after it.
    ''' </summary>
    Recipient_TO = 1
    Recipient_CC
    Recipient_BCC
End Enum


''' <summary>
''' Message sensitivity values
''' </summary>
Public Enum EnumSensitivity
    ''' <summary>
    ''' Sensitivity_Normal is 0, so an unassigned variable of this type already reads as normal
    ''' sensitivity.
    ''' </summary>
    Sensitivity_Normal = 0
    Sensitivity_Personal = 1
    Sensitivity_Private = 2
    Sensitivity_Confidential = 3
End Enum

''' <summary>
''' UseDefault vs UseForeground, choose the latter for background/console applications
''' </summary>
Public Enum EnumWindowHandleConstants
    HWND_USEMAPIDEFAULT = &H0
    ''' <summary>
    ''' Without a type suffix, VB reads &amp;HFFFFFFFF as the Integer -1. Converting it to IntPtr
    ''' therefore yields -1 and not 4294967295.
    ''' </summary>
    HWND_USEFOREGROUNDWINDOW = &HFFFFFFFF
End Enum

''' <summary>
''' Pass this to vbMapiStore.OpenStore.
''' The only one needed is MAPI_BEST_ACCESS as result is a read / write mailbox.
''' </summary>
''' <remarks>
''' See: http://msdn.microsoft.com/en-us/library/cc842037.aspx
''' See: http://msdn.microsoft.com/en-us/library/cc839676.aspx
''' </remarks>
Public Enum EnumOpenStoreFlags
    ''' <summary>
    ''' The nonzero values are single distinct bits, so they can be combined with Or:
    ''' MAPI_BEST_ACCESS Or MDB_NO_DIALOG gives &amp;H11 (17). OpenStoreFlags_MDB_WRITE is 0, so
    ''' adding it with Or changes nothing, and an And test for it always returns 0.
    ''' </summary>
    OpenStoreFlags_MAPI_DEFERRED_ERRORS = &H8
    OpenStoreFlags_MAPI_BEST_ACCESS = &H10
    OpenStoreFlags_MDB_NO_DIALOG = 1
    OpenStoreFlags_MDB_WRITE = &H0
    OpenStoreFlags_MDB_TEMPORARY = &H20
    OpenStoreFlags_MDB_NO_MAIL = &H80
    OpenStoreFlags_MDB_ONLINE = &H100
    OpenStoreFlags_EXCHANGE_ONLINE_ARCHIVE_GUID = &H200
    OpenStoreFlags_SUPPRESS_NOTIFICATIONS = &H400
    OpenStoreFlags_OPEN_IF_EXISTS = &H800
End Enum

''' <summary>
''' Constants to determine how much to show in a console
''' </summary>
Public Enum EnumShowUI
    ''' <summary>
    ''' ShowUI_Never is 0 and is therefore what an unassigned variable of this type holds.
    ''' </summary>
    ShowUI_Never = 0
    ShowUI_IfNecessary = 1
    ShowUI_Always = 2
End Enum

''' <summary>
''' Outlook item types
''' </summary>
Public Enum EnumMessageItemType
    ''' <summary>
    ''' The values run 0 to 7 without gaps, and ItemType_MailItem is the zero default.
    ''' </summary>
    ItemType_MailItem = 0
    ItemType_AppointmentItem = 1
    ItemType_ContactItem = 2
    ItemType_TaskItem = 3
    ItemType_JournalItem = 4
    ItemType_NoteItem = 5
    ItemType_PostItem = 6
    ItemType_DistributionListItem = 7
End Enum

''' <summary>
''' Encryption used when creating a PST file
''' </summary>
Public Enum EnumPSTEncryptionType
    ''' <summary>
    ''' PSTEncryption_None is &amp;H80000000, which as an Integer is -2147483648, so comparisons and
    ''' sorting on this enum see it as the smallest value. The other nonzero values are single bits,
    ''' and Default is 0.
    ''' </summary>
    PSTEncryption_Default = 0
    PSTEncryption_None = &H80000000
    PSTEncryption_Compressable = &H40000000
    PSTEncryption_Best = &H20000000
End Enum

''' <summary>
''' File format used when creating a PST file
''' </summary>
Public Enum EnumPSTFileFormat
    ''' <summary>
    ''' PSTFileFormat_Default is 0, so an unassigned variable of this type holds Default rather than
    ''' Ansi or Unicode.
    ''' </summary>
    PSTFileFormat_Default = 0
    PSTFileFormat_Ansi = 1
    PSTFileFormat_Unicode = 2
End Enum

''' <summary>
''' Proxy authentication modes for RPC over HTTP
''' </summary>
Public Enum EnumROHAuthenticateMode
    ''' <summary>
    ''' There is no member at 0, so an unassigned variable of this type matches neither
    ''' authentication mode.
    ''' </summary>
    ROHAuthenticate_Basic = 1
    ROHAuthenticate_NTLM = 2
End Enum

''' <summary>
''' Default folders of a store, numbered as Outlook's OlDefaultFolders
''' </summary>
Public Enum EnumDefaultFolderType
    ''' <summary>
    ''' The numbers have gaps (7, 8, 14, 15 and 17 to 22 are missing), so looping over a numeric
    ''' range would produce values that are not members. Use Enum.GetValues to walk the members
    ''' instead.
    ''' </summary>
    FolderType_DeletedItems = 3
    FolderType_Outbox = 4
    FolderType_SentItems = 5
    FolderType_Inbox = 6
    FolderType_Calendar = 9
    FolderType_Contacts = 10
    FolderType_Journal = 11
    FolderType_Notes = 12
    FolderType_Tasks = 13
    FolderType_Drafts = 16
    FolderType_Junk = 23
End Enum

''' <summary>
''' Flags for opening a store from an entry ID (GetSharedMailbox)
''' </summary>
Public Enum EnumCreateStoreFlags
    ''' <summary>
    ''' Each value is a separate bit, so they can be combined with Or: STQUERY Or CALLERISOWNER
    ''' gives 5.
    ''' </summary>
    STQUERY = &H1
    USEDFLTSTORE = &H2
    CALLERISOWNER = &H4
End Enum

''' <summary>
''' MAPI property value types: the low word of a property tag
''' </summary>
Public Enum EnumMAPIPropDataTypes
    ''' <summary>
    ''' These values are the low word of the tags in EnumMAPIPropTagSymbols. PT_BINARY is 258
    ''' (&amp;H102). Some tags use codes that are not listed here, such as 13, 20, 72, and
    ''' multi-value codes like &amp;H101F.
    ''' </summary>
    PT_LONG = 3
    PT_DOUBLE = 5
    PT_BOOLEAN = 11
    PT_STRING8 = 30
    PT_UNICODE = 31
    PT_SYSTIME = 64
    PT_BINARY = 258
End Enum

''' <summary>
''' Account types, numbered as Outlook's OlAccountType
''' </summary>
Public Enum EnumAccountType
    ''' <summary>
    ''' AccountType_Exchange is 0 and is therefore what an unassigned variable of this type holds.
    ''' </summary>
    AccountType_Exchange = 0
    AccountType_IMAP = 1
    AccountType_POP3 = 2
    AccountType_HTTP = 3
    AccountType_EAS = 4
    AccountType_Other = 5
End Enum

''' <summary>
''' Tab shown first by DisplayAccountList
''' </summary>
Public Enum EnumAccountListTab
    AccountListTab_Email = 0
    AccountListTab_DataFiles = 1
End Enum

''' <summary>
''' Address entry display types (MAPI DT_ values)
''' </summary>
Public Enum EnumAddressDisplayType
    ''' <summary>
    ''' The values jump from 1 to 6, so 2 to 5 are not members.
    ''' </summary>
    DisplayType_MailUser = 0
    DisplayType_DistList = 1
    DisplayType_RemoteMailUser = 6
End Enum

''' <summary>
''' Free/busy status of an appointment
''' </summary>
Public Enum EnumBusyStatus
    BusyStatus_Free = 0
    BusyStatus_Tentative = 1
    BusyStatus_Busy = 2
    BusyStatus_OutOfOffice = 3
End Enum

''' <summary>
''' Item importance (PR_IMPORTANCE)
''' </summary>
Public Enum EnumImportance
    ''' <summary>
    ''' Importance_Low is 0, so an unassigned variable of this type reads as Low, not Normal.
    ''' </summary>
    Importance_Low = 0
    Importance_Normal = 1
    Importance_High = 2
End Enum

''' <summary>
''' Which stored body a body property is read from
''' </summary>
Public Enum EnumBodySource
    ''' <summary>
    ''' PLAINTEXT, HTML and RTF share the numbers 1 to 3 with EnumEncodedBodyFormat, so a numeric
    ''' cast between the two enums lines them up. 0 is an exception: it means AUTO here but
    ''' Unspecified there.
    ''' </summary>
    BodySourceFrom_AUTO = 0
    BodySourceFrom_PLAINTEXT = 1
    BodySourceFrom_HTML = 2
    BodySourceFrom_RTF = 3
End Enum

''' <summary>
''' Body formats, numbered as Outlook's OlBodyFormat
''' </summary>
Public Enum EnumEncodedBodyFormat
    BodyFormat_Unspecified = 0
    BodyFormat_PlainText = 1
    BodyFormat_HTML = 2
    BodyFormat_RTF = 3
End Enum

''' <summary>
''' Download state of an item, numbered as Outlook's OlDownloadState
''' </summary>
Public Enum EnumDownloadState
    ''' <summary>
    ''' DownloadState_HeaderOnly is 0 and is therefore what an unassigned variable of this type
    ''' holds.
    ''' </summary>
    DownloadState_HeaderOnly = 0
    DownloadState_FullItem = 1
End Enum

''' <summary>
''' How an attachment holds its data (MAPI ATTACH_ values)
''' </summary>
Public Enum EnumAttachmentMethod
    ''' <summary>
    ''' There is no member at 0, 3 or 4, so an unassigned variable of this type names no attachment
    ''' method.
    ''' </summary>
    AttachmentMethod_ByValue = 1
    AttachmentMethod_ByReference = 2
    AttachmentMethod_EmbeddedMessage = 5
    AttachmentMethod_OLE = 6
End Enum

''' <summary>
''' Folder kinds (PR_FOLDER_TYPE)
''' </summary>
Public Enum EnumFolderKind
    FolderKind_Root = 0
    FolderKind_Generic = 1
    FolderKind_Search = 2
End Enum

''' <summary>
''' How MailItem.Delete removes an item
''' </summary>
Public Enum EnumDeleteType
    ''' <summary>
    ''' DeleteType_MoveToDeletedItems is 0, so an unassigned variable of this type selects moving
    ''' the item, not a soft or hard delete.
    ''' </summary>
    DeleteType_MoveToDeletedItems = 0
    DeleteType_SoftDelete = 1
    DeleteType_HardDelete = 2
End Enum

''' <summary>
''' Follow-up flag colours (PR_FLAG_ICON)
''' </summary>
Public Enum EnumFlagIcon
    ''' <summary>
    ''' FlagIcon_None is 0 and the six colours follow as 1 to 6 without gaps.
    ''' </summary>
    FlagIcon_None = 0
    FlagIcon_Purple = 1
    FlagIcon_Orange = 2
    FlagIcon_Green = 3
    FlagIcon_Yellow = 4
    FlagIcon_Blue = 5
    FlagIcon_Red = 6
End Enum

''' <summary>
''' Follow-up flag status (PR_FLAG_STATUS)
''' </summary>
Public Enum EnumFlagStatus
    ''' <summary>
    ''' FlagStatus_NotFlagged is 0 and is therefore what an unassigned variable of this type holds.
    ''' </summary>
    FlagStatus_NotFlagged = 0
    FlagStatus_Complete = 1
    FlagStatus_Marked = 2
End Enum

''' <summary>
''' When unresolved recipients are resolved
''' </summary>
Public Enum EnumAutoResolveMode
    ''' <summary>
    ''' AutoResolve_Disabled is 0, so an unassigned variable of this type leaves resolution off.
    ''' </summary>
    AutoResolve_Disabled = 0
    AutoResolve_OnSend = 1
End Enum

''' <summary>
''' Each field holds one function pointer, in the slot order of a COM IDispatch vtable. VB
''' structures use sequential layout by default, so reordering or inserting fields would shift every
''' later slot onto the wrong function. The structure spans seven pointer widths: 28 bytes in a
''' 32-bit process and 56 in a 64-bit process.
''' </summary>
Friend Structure IDispatchVTable
    ''' <summary>
    ''' The first three slots belong to IUnknown and come before the IDispatch methods.
    ''' </summary>
    Public QueryInterface As IntPtr
    Public AddRef As IntPtr
    Public Release As IntPtr
    ''' <summary>
    ''' These four slots are the IDispatch additions that follow the IUnknown slots.
    ''' </summary>
    Public GetTypeInfoCount As IntPtr
    Public GetTypeInfo As IntPtr
    Public GetIDsOfNames As IntPtr
    Public Invoke As IntPtr
End Structure

''' <summary>
''' Initialization interface of the MAPI library
''' </summary>
<ComImport>
<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
<Guid("FB177991-9562-446F-BD95-9D3F0DFBE1CE")>
Public Interface __vbMAPI_Init
    ''' <summary>
    ''' The interface is marked InterfaceIsIDispatch, so calls go through IDispatch rather than
    ''' through vtable slots, and declaration order does not fix slot positions. Long here is 64-bit
    ''' in VB.NET, while the two handle parameters are pointer-sized IntPtr values.
    ''' </summary>
    Sub Init(Kernel32Handle As IntPtr, GetProcAddressPtr As IntPtr, DefaultOptionBase As Long)
    Function NewSession() As vbMAPI_Session
    ''' <summary>
    ''' NoSave is optional and defaults to False, so a caller that passes only OutlookObject gets
    ''' False.
    ''' </summary>
    Function NewOutlookWrapper(OutlookObject As Object, Optional NoSave As Boolean = False) As vbMAPI_MailItem
End Interface
