' Stand-in for the Windows COM mail library whose interfaces src declares; not part of the product.
' Recipients, attachments, sending and delivery between the stores open in a session, and what a
' caller does with an item. There is no Outlook window or printer here: Display and PrintOut
' write the item to standard output.

Partial Public Class Node
    Private Shared ReadOnly RecipientFields As String() = {"To_", "CC", "BCC"}

    Private Function MailMember(name As String, args As Object(), m As MethodInfo, ByRef result As Object) As Boolean
        If [Is](GetType(vbMAPI_Recipients)) AndAlso name = "Add" Then
            result = AddElement(m, args)
            DirectCast(result, Node).Bag("RecipientType") = EnumRecipientType.Recipient_TO
        ElseIf [Is](GetType(vbMAPI_Recipient)) AndAlso name = "Resolve" Then
            Resolve()
        ElseIf [Is](GetType(vbMAPI_Recipient)) AndAlso name = "ResolveOneOff" Then
            Resolved(Text("Name"), If(Text("EmailAddress") <> "", Text("EmailAddress"), Text("Name")), EnumAddressDisplayType.DisplayType_RemoteMailUser)
        ElseIf [Is](GetType(vbMAPI_Attachments)) AndAlso (name = "Add" OrElse name = "AddBlank") Then
            result = AddAttachment(m, args, name = "AddBlank")
        ElseIf [Is](GetType(vbMAPI_Attachment)) Then
            Select Case name
                Case "SaveAsFile" : IO.File.WriteAllBytes(CStr(args(0)), Data())
                Case "get_DataAsStream" : result = New MemoryStream(Data(), False)
                Case "get_DataAsText" : result = TextEncoding(CBool(args(0))).GetString(Data())
                Case "set_DataAsText" : SetData(TextEncoding(CBool(args(0))).GetBytes(CStr(args(1))))
                Case Else : Return False
            End Select
        ElseIf [Is](GetType(IItem)) Then
            Return ItemMember(name, args, result)
        Else
            Return False
        End If
        Return True
    End Function

    Private Function ItemMember(name As String, args As Object(), ByRef result As Object) As Boolean
        Dim field = Array.IndexOf(RecipientFields, If(name.Length > 4, name.Substring(4), ""))
        If field >= 0 AndAlso name.StartsWith("get_") Then
            result = String.Join("; ", Recipients(field + 1).Select(Function(r) r.Text("Name")))
            Return True
        ElseIf field >= 0 AndAlso name.StartsWith("set_") Then
            SetRecipients(field + 1, CStr(args(0)))
            Return True
        End If
        Select Case name
            Case "get_Body", "get_HTMLBody", "get_RTFBody"
                Dim body = Child(name.Substring(4), GetType(vbMAPI_EncodedBody))
                body.Bag("BodyFormat") = If(name = "get_Body", EnumEncodedBodyFormat.BodyFormat_PlainText, If(name = "get_HTMLBody", EnumEncodedBodyFormat.BodyFormat_HTML, EnumEncodedBodyFormat.BodyFormat_RTF))
                body.Bag("BodySource") = If(args.Length > 0, args(0), EnumBodySource.BodySourceFrom_AUTO)
                result = body
            Case "get_BodyFormat"
                Dim body = {"HTMLBody", "RTFBody", "Body"}.FirstOrDefault(Function(b) TryCast([Get](b), Node)?.Text("Value") <> "")
                result = If(body Is Nothing, EnumEncodedBodyFormat.BodyFormat_Unspecified, DirectCast(Run("get_" & body), Node).Get("BodyFormat"))
            Case "get_MAPIOBJECT" : result = If([Get]("MAPIOBJECT"), Me)
            Case "Send" : Send()
            Case "AbortSubmit"
                Bag("Submitted") = False
                Persist()
            Case "MarkRead" : Bag("UnRead") = False
            Case "Move" : result = MoveTo(DirectCast(args(0), Node))
            Case "Copy" : result = Copy().MoveTo(DirectCast(args(0), Node))
            Case "Delete"
                If args.Length = 0 OrElse CInt(args(0)) = EnumDeleteType.DeleteType_MoveToDeletedItems Then
                    MoveTo(Ancestor(GetType(vbMAPI_Store)).DefaultFolder(EnumDefaultFolderType.FolderType_DeletedItems))
                Else
                    Remove()
                End If
            Case "Reply", "ReplyAll", "Forward" : result = Respond(name)
            Case "Display", "PrintOut"
                Console.WriteLine($"Subject: {Text("Subject")}{vbLf}From: {Text("SenderName")}{vbLf}To: {Run("get_To_")}{vbLf}{vbLf}{BodyText()}")
            Case "get_Duration" : result = CInt((CDate(Run("get_End_")) - CDate(Run("get_Start"))).TotalMinutes)
            Case "set_Duration" : Bag("End_") = CDate(Run("get_Start")).AddMinutes(CInt(args(0)))
            Case Else : Return False
        End Select
        Return True
    End Function

    Private Function BodyText() As String
        Return Child("Body", GetType(vbMAPI_EncodedBody)).Text("Value")
    End Function

    ' Recipients

    Private Function Recipients(type As Integer) As IEnumerable(Of Node)
        Return Child("Recipients").Elements.Where(Function(r) CInt(r.Get("RecipientType")) = type)
    End Function

    ''' <summary>Replaces the recipients of one type with one for each "; "-separated entry.</summary>
    Private Sub SetRecipients(type As Integer, names As String)
        Dim list = Child("Recipients")
        list.Elements.RemoveAll(Function(r) CInt(r.Get("RecipientType")) = type)
        For Each entry In If(names, "").Split(";"c).Select(Function(s) s.Trim()).Where(Function(s) s <> "")
            Dim r = Make(GetType(vbMAPI_Recipient), list)
            r.Bag("Name") = entry
            r.Bag("RecipientType") = CType(type, EnumRecipientType)
            list.Elements.Add(r)
        Next
    End Sub

    ''' <summary>The mailbox stores open in the session: those whose user has an address.</summary>
    Private Function MailboxStores() As IEnumerable(Of Node)
        Return SessionNode().Child("Stores").Elements.Where(Function(s) s.Child("User").Text("Address") <> "")
    End Function

    ''' <summary>The session's address book is the users of its open mailbox stores.</summary>
    Private Function Mailboxes() As IEnumerable(Of Node)
        Return MailboxStores().Select(Function(s) s.Child("User"))
    End Function

    ''' <summary>Matches a mailbox by its user's name, its address or the part of its address before the @.</summary>
    Private Sub Resolve()
        Dim keys = {Text("Name"), Text("EmailAddress")}.Where(Function(s) s <> "").ToList()
        ' The first open mailbox with a matching key wins, so a name that fits two mailboxes never
        ' fails as ambiguous in this stub, whereas resolving a name against the library's address
        ' book can end in MAPI_E_AMBIGUOUS_RECIP.
        Dim user = Mailboxes().FirstOrDefault(Function(u) keys.Any(Function(k) {u.Text("Name"), u.Text("Address"), u.Text("Address").Split("@"c)(0)}.Contains(k, StringComparer.OrdinalIgnoreCase)))
        If user IsNot Nothing Then
            Resolved(user.Text("Name"), user.Text("Address"), EnumAddressDisplayType.DisplayType_MailUser)
        ElseIf keys.Any(Function(k) k.Contains("@")) Then
            Resolved(Text("Name"), keys.Last(Function(k) k.Contains("@")), EnumAddressDisplayType.DisplayType_RemoteMailUser)
        Else
            Throw Fail(NotFound, $"the recipient {Text("Name")} matches nobody")
        End If
    End Sub

    Private Sub Resolved(name As String, address As String, type As EnumAddressDisplayType)
        If Text("Name") = "" Then Bag("Name") = If(name <> "", name, address)
        Bag("EmailAddress") = address
        ' Every recipient resolves here as type SMTP with its SMTP address, an Exchange mailbox
        ' included; resolved against an Exchange address book, such a mailbox has address type EX
        ' and an Exchange distinguished name as its address.
        Bag("AddressType") = "SMTP"
        Bag("IsResolved") = True
        Dim entry = Make(GetType(vbMAPI_AddressEntry), Nothing)
        Adopt("AddressEntry", entry)
        entry.Bag("Name") = If(name <> "", name, address)
        entry.Bag("Address") = address
        entry.Bag("SMTPAddress") = address
        entry.Bag("AddressType") = "SMTP"
        entry.Bag("DisplayType") = type
        entry.Bag("EntryID") = NewId()
    End Sub

    ' Attachments

    ''' <summary>An embedded message's Source is a .msg file, read as GetMessageFromMsgFile reads one.</summary>
    Private Function AddAttachment(m As MethodInfo, args As Object(), blank As Boolean) As Node
        Dim source = CStr(args(0))
        Dim method = If(blank, EnumAttachmentMethod.AttachmentMethod_ByValue, CType(args(1), EnumAttachmentMethod))
        Dim message = If(method = EnumAttachmentMethod.AttachmentMethod_EmbeddedMessage, DirectCast(Run("GetMessageFromMsgFile", {source}), Node), Nothing)
        Dim attachment = AddElement(m, args)
        attachment.Bag("Type_") = method
        If method = EnumAttachmentMethod.AttachmentMethod_ByReference Then
            attachment.Bag("PathName") = source
            Return attachment
        End If
        attachment.Bag("FileName") = Path.GetFileName(source)
        If method = EnumAttachmentMethod.AttachmentMethod_ByValue Then attachment.SetData(If(blank, Array.Empty(Of Byte)(), IO.File.ReadAllBytes(source)))
        If message IsNot Nothing Then
            message.DiskPath = Nothing
            attachment.Adopt("EmbeddedMessage", message)
            attachment.Bag("Size") = CInt(New FileInfo(source).Length)
        End If
        If attachment.Text("DisplayName") = "" Then attachment.Bag("DisplayName") = attachment.Text("FileName")
        Return attachment
    End Function

    Private Function Data() As Byte()
        Return If(TryCast([Get]("Data"), Byte()), Array.Empty(Of Byte)())
    End Function

    Public Sub SetData(bytes As Byte())
        Bag("Data") = bytes
        Bag("Size") = bytes.Length
        Bag("FileSize") = bytes.Length
    End Sub

    ''' <summary>UTF-16 where UnicodeConversion is asked for, else the ANSI code page.</summary>
    Private Shared Function TextEncoding(unicode As Boolean) As System.Text.Encoding
        If unicode Then Return System.Text.Encoding.Unicode
        System.Text.Encoding.RegisterProvider(System.Text.CodePagesEncodingProvider.Instance)
        Return System.Text.Encoding.GetEncoding(CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
    End Function

    ' Sending and delivery

    Private Sub Send()
        If Text("MessageClass").StartsWith("IPM.Appointment") Then
            Bag("MeetingStatus") = 1
            SetRecipients(EnumRecipientType.Recipient_TO, Text("RequiredAttendees"))
            SetRecipients(EnumRecipientType.Recipient_CC, Text("OptionalAttendees"))
            SaveItem()
            Copy().Submit()
        Else
            Submit()
        End If
    End Sub

    Private Sub Submit()
        Dim session = SessionNode()
        Dim list = Child("Recipients").Elements
        If list.Count = 0 Then Throw Fail(InvalidParameter, "the item has no recipient")
        Dim autoResolve = CInt(If(session.Child("Options").Get("AutoResolveMode"), 0)) = EnumAutoResolveMode.AutoResolve_OnSend
        For Each r In list.Where(Function(x) Not CBool(If(x.Get("IsResolved"), False)))
            If Not autoResolve Then Throw Fail(NotFound, $"the recipient {r.Text("Name")} is not resolved")
            r.Resolve()
        Next
        Dim account = ChosenAccount()
        Dim user = If(account Is Nothing, session.DefaultStore().Child("User"), session.AccountStore(account).Child("User"))
        Adopt("Sender", user.Copy())
        Bag("SenderName") = user.Text("Name")
        Bag("SenderEmailAddress") = user.Text("Address")
        Bag("Submitted") = True
        MoveTo(If(Ancestor(GetType(vbMAPI_Store)), session.DefaultStore()).DefaultFolder(EnumDefaultFolderType.FolderType_Outbox))
    End Sub

    ''' <summary>Delivers the submitted items in every Outbox to the mailboxes open in the session.</summary>
    Private Sub Deliver()
        Dim stores = Child("Stores").Elements.ToList()
        For Each store In stores
            For Each item In store.DefaultFolder(EnumDefaultFolderType.FolderType_Outbox).Child("Items").Elements.Where(Function(i) CBool(If(i.Get("Submitted"), False))).ToList()
                item.Bag("Submitted") = False
                item.Bag("Sent") = True
                item.Bag("SentOn") = Now
                For Each r In item.Child("Recipients").Elements
                    ' Only recipients whose address is the user of a mailbox open in this session
                    ' get a copy, and any other address is passed over without a report, whereas
                    ' the library hands the message to the server's transport for every recipient.
                    Dim target = MailboxStores().FirstOrDefault(Function(s) s.Child("User").Text("Address").Equals(r.Text("EmailAddress"), StringComparison.OrdinalIgnoreCase))
                    If target Is Nothing Then Continue For
                    Dim copy = item.Copy()
                    copy.Bag("UnRead") = True
                    copy.Bag("ReceivedTime") = Now
                    copy.Bag("ReceivedByName") = r.Text("Name")
                    copy.MoveTo(target.DefaultFolder(EnumDefaultFolderType.FolderType_Inbox))
                    target.Raise(copy.Text("EntryID"))
                Next
                If CBool(If(item.Get("DeleteAfterSubmit"), False)) Then
                    item.Remove()
                ElseIf item.Text("SaveSentMessageFolderEntryID") <> "" Then
                    item.MoveTo(Lookup("GetFolderFromID", item.Text("SaveSentMessageFolderEntryID"), stores))
                Else
                    item.MoveTo(store.DefaultFolder(EnumDefaultFolderType.FolderType_SentItems))
                End If
            Next
        Next
    End Sub

    ''' <summary>A new unsaved item in Drafts, quoting this one.</summary>
    Private Function Respond(kind As String) As Node
        Dim session = SessionNode()
        Dim store = If(Ancestor(GetType(vbMAPI_Store)), session.DefaultStore())
        Dim answer = DirectCast(store.DefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Child("Items").Run("Add"), Node)
        answer.Bag("Subject") = If(kind = "Forward", "FW: ", "RE: ") & Text("Subject")
        answer.Child("Body", GetType(vbMAPI_EncodedBody)).Bag("Value") = $"{vbLf}From: {Text("SenderName")}  Sent: {[Get]("SentOn")}{vbLf}" &
            String.Join(vbLf, BodyText().Split(vbLf).Select(Function(line) "> " & line.TrimEnd(vbCr(0))))
        If kind = "Forward" Then
            For Each attachment In Child("Attachments").Elements
                attachment.Copy(answer.Child("Attachments"))
            Next
            Return answer
        End If
        Dim list = answer.Child("Recipients")
        Dim sender = DirectCast(list.Run("Add"), Node)
        sender.Bag("Name") = Text("SenderName")
        sender.Bag("EmailAddress") = Text("SenderEmailAddress")
        If kind = "ReplyAll" Then
            Dim skip = {session.DefaultStore().Child("User").Text("Address"), Text("SenderEmailAddress")}
            For Each r In Child("Recipients").Elements.Where(Function(x) Not skip.Contains(x.Text("EmailAddress"), StringComparer.OrdinalIgnoreCase))
                r.Copy(list)
            Next
        End If
        Return answer
    End Function
End Class
