Public Class MailTests
    Inherits Fixture

    Private Shared Function Inbox(session As vbMAPI_Session) As vbMAPI_Folder
        Return session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Inbox)
    End Function

    ''' <summary>alice sends to herself and to bob@elsewhere.org, and it is delivered.</summary>
    Private Function Received(session As vbMAPI_Session, Optional attachmentText As String = Nothing) As vbMAPI_MailItem
        session.LogOnExchangeMailbox("alice", "example.com")
        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        mail.Subject = "Status"
        mail.Body.Value = "All well" & vbCrLf & "Alice"
        mail.To_ = "alice@example.com"
        mail.CC = "bob@elsewhere.org"
        If attachmentText IsNot Nothing Then
            File.WriteAllText(Path.Combine(Folder, "notes.txt"), attachmentText)
            mail.Attachments.Add(Path.Combine(Folder, "notes.txt"))
        End If
        ' Without AutoResolve_OnSend, the plain To_ and CC strings stay unresolved and Send fails
        ' with NotFound, as UnresolvedOrMissingRecipientsStopTheSend shows.
        session.Options.AutoResolveMode = EnumAutoResolveMode.AutoResolve_OnSend
        mail.Send()
        session.DeliverNow()
        ' Items are indexed from 1, the collection base that NewSession passes by default.
        Return Inbox(session).Items(1)
    End Function

    <Fact>
    Public Sub SendAndDeliverToOwnInbox()
        Dim session = NewSession()
        ' A user name that already contains @ is used as it is, so the server argument plays no
        ' part.
        session.LogOnExchangeMailbox("alice@example.com", "ignored")
        Dim arrived As New List(Of String)
        AddHandler session.Stores.DefaultStore.OnNewMail, Sub(id) arrived.Add(id)
        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        mail.Subject = "Hello"
        Dim recipient = mail.Recipients.Add()
        Assert.Equal(EnumRecipientType.Recipient_TO, recipient.RecipientType)
        recipient.Name = "Alice@Example.com"
        recipient.Resolve()
        Assert.True(recipient.IsResolved)
        Assert.Equal(EnumAddressDisplayType.DisplayType_MailUser, recipient.AddressEntry.DisplayType)
        mail.Send()
        Dim outbox = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Outbox)
        Assert.True(outbox.Items(1).Submitted)
        Assert.Equal("alice@example.com", mail.SenderEmailAddress)

        ' Delivery empties the Outbox, leaves the sent message in Sent Items, and puts a separate
        ' unread copy with its own EntryID in the Inbox.
        session.DeliverNow()
        Assert.Equal(0, outbox.Items.Count)
        Dim sent = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_SentItems).Items(1)
        Assert.True(sent.Sent)
        Dim copy = Inbox(session).Items("Hello")
        Assert.True(copy.UnRead)
        Assert.Equal("Alice@Example.com", copy.ReceivedByName)
        Assert.NotEqual(sent.EntryID, copy.EntryID)
        Assert.Equal({copy.EntryID}, arrived)
        copy.MarkRead()
        Assert.Equal(0, Inbox(session).UnReadItemCount)
    End Sub

    <Fact>
    Public Sub SentItemGoesWhereTheItemSays()
        Dim session = NewSession()
        Received(session)
        Dim kept = Inbox(session).Folders.Add("Kept")
        ' Both mails name Kept as their sent folder, but the second is deleted after submit. Kept
        ' ends with 1 item, and Sent Items still holds only the 1 from Received.
        For Each deleteAfter In {False, True}
            Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
            mail.To_ = "carol@elsewhere.org"
            mail.SaveSentMessageFolderEntryID = kept.EntryID
            mail.DeleteAfterSubmit = deleteAfter
            mail.Send()
        Next
        session.OutlookSendReceiveAll()
        Assert.Equal(1, kept.Items.Count)
        Assert.Equal(1, session.GetDefaultFolder(EnumDefaultFolderType.FolderType_SentItems).Items.Count)
    End Sub

    <Fact>
    Public Sub AttachmentsAddSaveAndText()
        Dim session = NewSession()
        Dim mail = Received(session, "attached text")
        Dim attachment = mail.Attachments("notes.txt")
        ' "attached text" has 13 characters, so it is 13 bytes.
        Assert.Equal(13, attachment.Size)
        Assert.Equal("attached text", attachment.DataAsText)
        Dim target = Path.Combine(Folder, "out.txt")
        attachment.SaveAsFile(target)
        Assert.Equal("attached text", File.ReadAllText(target))
        Assert.Equal(File.ReadAllText(target), New StreamReader(DirectCast(attachment.DataAsStream, Stream)).ReadToEnd())

        Dim blank = mail.Attachments.AddBlank("blank.bin")
        ' With True the text is stored as wide characters, two bytes each: the 4 characters of
        ' "wide" give FileSize 8.
        blank.DataAsText(True) = "wide"
        Assert.Equal(8, blank.FileSize)
        Assert.Equal("wide", blank.DataAsText(True))
        ' A by-reference attachment keeps only the path and no data, so its Size is 0. Deleting it
        ' leaves notes.txt and blank.bin, which makes 2.
        Dim link = mail.Attachments.Add(target, EnumAttachmentMethod.AttachmentMethod_ByReference)
        Assert.Equal(target, link.PathName)
        Assert.Equal(0, link.Size)
        link.Delete()
        Assert.Equal(2, mail.Attachments.Count)
    End Sub

    <Fact>
    Public Sub ReplyReplyAllAndForward()
        Dim session = NewSession()
        Dim mail = Received(session, "a")

        ' The reply gets the "RE: " prefix, goes to the original sender, lives in Drafts, and
        ' quotes the header and each original line behind "> ".
        Dim reply = mail.Reply()
        Assert.Equal("RE: Status", reply.Subject)
        Assert.Equal("alice@example.com", reply.To_)
        Assert.Equal("Drafts", reply.Parent.Name)
        Assert.Contains("From: alice@example.com", reply.Body.Value)
        Assert.Contains("> All well", reply.Body.Value)
        ' alice was both the sender and the only To recipient, yet she appears once in To_, while
        ' bob stays on CC.
        Dim all = mail.ReplyAll()
        Assert.Equal("alice@example.com", all.To_)
        Assert.Equal("bob@elsewhere.org", all.CC)
        ' The forward gets the "FW: " prefix and no recipients, but it carries the original
        ' attachment.
        Dim forward = mail.Forward()
        Assert.Equal("FW: Status", forward.Subject)
        Assert.Equal(0, forward.Recipients.Count)
        Assert.Equal("a", forward.Attachments(1).DataAsText)
    End Sub

    <Fact>
    Public Sub MoveCopyAndDelete()
        Dim session = NewSession()
        Dim mail = Received(session)
        Dim archive = Inbox(session).Folders.Add("Archive")
        ' Moving changes the parent to Archive and empties the Inbox. The copy back gets a new
        ' EntryID and leaves Archive's count at 1.
        Dim moved = mail.Move(archive)
        Assert.Equal(archive.EntryID, moved.ParentEntryID)
        Assert.Equal(0, Inbox(session).Items.Count)
        Dim copy = moved.Copy(Inbox(session))
        Assert.NotEqual(moved.EntryID, copy.EntryID)
        Assert.Equal(1, archive.Items.Count)

        ' A plain Delete moves the copy into Deleted Items.
        copy.Delete()
        Dim deleted = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_DeletedItems)
        Assert.Equal("Status", deleted.Items(1).Subject)
        Dim id = moved.EntryID
        moved.Delete(EnumDeleteType.DeleteType_SoftDelete)
        ' Deleted Items ends empty after one hard delete, so the soft-deleted original never
        ' joined it. Its EntryID then no longer resolves.
        deleted.Items(1).Delete(EnumDeleteType.DeleteType_HardDelete)
        Assert.Equal(0, deleted.Items.Count)
        Assert.Equal(0, archive.Items.Count)
        AssertFails(MapiStub.Node.NotFound, Function() session.GetItemFromID(id))
    End Sub

    <Fact>
    Public Sub AppointmentDurationAndInvitation()
        Dim session = NewSession()
        session.LogOnExchangeMailbox("alice", "example.com")
        session.Options.AutoResolveMode = EnumAutoResolveMode.AutoResolve_OnSend
        Dim calendar = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Calendar)
        Dim meeting = DirectCast(calendar.Items.Add(), vbMAPI_AppointmentItem)
        meeting.Subject = "Review"
        ' Start 10:00 plus Duration 90 minutes gives End_ 11:30. Setting End_ to 12:00 then gives
        ' a Duration of 120.
        meeting.Start = #2027-01-04 10:00#
        meeting.Duration = 90
        Assert.Equal(#2027-01-04 11:30#, meeting.End_)
        meeting.End_ = #2027-01-04 12:00#
        Assert.Equal(120, meeting.Duration)
        meeting.ConferenceServerPassword = "Pa55"
        Assert.Equal("Pa55", meeting.ConferenceServerPassword)
        meeting.RequiredAttendees = "alice@example.com; bob@elsewhere.org"
        meeting.Send()
        session.DeliverNow()

        ' The calendar keeps the one meeting. The invitation reaches the Inbox as an appointment
        ' item with MeetingStatus 1, both attendees, and the later End_.
        Assert.Equal(1, calendar.Items.Count)
        Dim request = DirectCast(session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Inbox).Items("Review"), vbMAPI_AppointmentItem)
        Assert.Equal(1, request.MeetingStatus)
        Assert.Equal(2, request.Recipients.Count)
        Assert.Equal(#2027-01-04 12:00#, request.End_)
    End Sub

    <Fact>
    Public Sub UnresolvedOrMissingRecipientsStopTheSend()
        Dim session = NewSession()
        session.LogOnExchangeMailbox("alice", "example.com")
        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        ' With no recipients at all, Send fails with InvalidParameter. Once an unresolved To_ is
        ' set, it fails with NotFound instead.
        AssertFails(MapiStub.Node.InvalidParameter, Sub() mail.Send())
        mail.To_ = "bob@elsewhere.org"
        AssertFails(MapiStub.Node.NotFound, Sub() mail.Send())
        Dim nobody = mail.Recipients.Add()
        nobody.Name = "Nobody"
        AssertFails(MapiStub.Node.NotFound, Sub() nobody.Resolve(False))
        Assert.False(nobody.IsResolved)
        Dim byUserName = mail.Recipients.Add()
        ' The bare name "ALICE" resolves, regardless of case, to the logged-on user's address.
        byUserName.Name = "ALICE"
        byUserName.Resolve(False)
        Assert.Equal("alice@example.com", byUserName.EmailAddress)
        byUserName.Delete()
        session.Options.AutoResolveMode = EnumAutoResolveMode.AutoResolve_OnSend
        AssertFails(MapiStub.Node.NotFound, Sub() mail.Send())
        nobody.Delete()
        mail.Send()
        Assert.Equal(EnumAddressDisplayType.DisplayType_RemoteMailUser, mail.Recipients(1).AddressEntry.DisplayType)
    End Sub

    <Fact>
    Public Sub AbortSubmitKeepsTheItemBack()
        Dim session = NewSession()
        session.LogOnExchangeMailbox("alice", "example.com")
        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        mail.Recipients.Add().Name = "alice@example.com"
        mail.Recipients(1).ResolveOneOff()
        mail.Send()
        ' Aborting the submit by EntryID before delivery leaves the item in the Outbox
        ' unsubmitted, so nothing reaches the Inbox.
        session.Stores.DefaultStore.AbortSubmit(mail.EntryID)
        session.DeliverNow()
        Dim outbox = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Outbox)
        Assert.False(outbox.Items(1).Submitted)
        Assert.Equal(0, Inbox(session).Items.Count)
    End Sub
End Class
