''' <summary>
''' Exercises message files through the session: items built by Draft in a PST drafts folder are
''' saved to and reopened from .msg files, embedded as attachments, and reached through a late-bound
''' wrapper. Every test builds its own session and writes files under Folder. Draft logs onto m.pst
''' in Folder, so a later session that opens that path sees what an earlier one saved there. The
''' wrapper and error tests take their session from a stub Init object so that the same library
''' object can also build wrappers.
''' </summary>
Public Class MsgTests
    Inherits Fixture

    ''' <summary>Stands for an Outlook item: the wrapper reads MAPIOBJECT late-bound and calls Save.</summary>
    Public Class OutlookItem
        Public Property MAPIOBJECT As Object
        ''' <summary>
        ''' Counts Save calls so the wrapper test can tell whether wrapping the item saved it.
        ''' </summary>
        Public Saves As Integer
        Public Sub Save()
            Saves += 1
        End Sub
    End Class

    ''' <summary>
    ''' Returns an unsaved draft with subject, plain body, To and CC filled; callers decide whether
    ''' to Save, SaveAs or embed it.
    ''' </summary>
    Private Function Draft(session As vbMAPI_Session) As vbMAPI_MailItem
        session.LogOnPSTStore(Path.Combine(Folder, "m.pst"))
        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        mail.Subject = "Quarterly"
        mail.Body.Value = "Numbers attached"
        mail.To_ = "ann@example.com"
        mail.CC = "ben@example.com"
        Return mail
    End Function

    <Fact>
    Public Sub SaveAsThenReadTheFile()
        Dim source = Path.Combine(Folder, "numbers.csv")
        File.WriteAllBytes(source, {1, 2, 3, 4})
        Dim session = NewSession()
        Dim mail = Draft(session)
        mail.Attachments.Add(source)
        Dim msgFile = Path.Combine(Folder, "q.msg")
        ' The attachment is added before SaveAs, so the .msg file must carry its bytes, which the
        ' readback below compares with the four bytes written.
        mail.SaveAs(msgFile)

        Dim read = session.GetMessageFromMsgFile(msgFile)
        Assert.Equal("Quarterly", read.Subject)
        ' Only Body was set on the draft, so the reopened message reports plain text as its
        ' format.
        Assert.Equal(EnumEncodedBodyFormat.BodyFormat_PlainText, read.BodyFormat)
        Assert.Equal("Numbers attached", read.Body.Value.Trim())
        Assert.Equal("ann@example.com", read.To_)
        Assert.Equal("ben@example.com", read.CC)
        Assert.Equal(New Byte() {1, 2, 3, 4}, File.ReadAllBytes(SavedAttachment(read)))
        ' Saving a message opened from a file writes back into that same file, which a fresh open
        ' confirms.
        read.Subject = "Quarterly, checked"
        read.Save()
        Assert.Equal("Quarterly, checked", session.GetMessageFromMsgFile(msgFile).Subject)
    End Sub

    ''' <summary>
    ''' Finds the attachment by its file name and writes it to saved.bin in Folder, returning that
    ''' path.
    ''' </summary>
    Private Function SavedAttachment(mail As vbMAPI_MailItem) As String
        Dim target = Path.Combine(Folder, "saved.bin")
        mail.Attachments("numbers.csv").SaveAsFile(target)
        Return target
    End Function

    <Fact>
    Public Sub NewMessageFileIsWrittenOnSave()
        Dim session = NewSession()
        Dim msgFile = Path.Combine(Folder, "new.msg")
        ' Passing True opens a file that does not exist yet as a new message; the file appears
        ' only after Save.
        Dim mail = session.GetMessageFromMsgFile(msgFile, True)
        Assert.False(File.Exists(msgFile))
        Assert.Equal(EnumEncodedBodyFormat.BodyFormat_Unspecified, mail.BodyFormat)
        mail.Subject = "Fresh"
        ' The format follows the last body written: RTF after RTFBody, then HTML after HTMLBody,
        ' and HTML is what the saved file keeps.
        mail.RTFBody.Value = "{\rtf1 Fresh}"
        Assert.Equal(EnumEncodedBodyFormat.BodyFormat_RTF, mail.BodyFormat)
        mail.HTMLBody.Value = "<p>Fresh</p>"
        Assert.Equal(EnumEncodedBodyFormat.BodyFormat_HTML, mail.BodyFormat)
        mail.Save()
        Dim read = session.GetMessageFromMsgFile(msgFile)
        Assert.Equal("Fresh", read.Subject)
        Assert.Equal(EnumEncodedBodyFormat.BodyFormat_HTML, read.BodyFormat)
    End Sub

    <Fact>
    Public Sub EmbeddedMessageStaysWithItsItem()
        Dim session = NewSession()
        Dim msgFile = Path.Combine(Folder, "inner.msg")
        Draft(session).SaveAs(msgFile)
        Dim outer = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        outer.Subject = "Outer"
        ' Adding a missing file as an embedded message fails with NotFound, and outer must still
        ' accept the valid add that follows.
        AssertFails(MapiStub.Node.NotFound, Function() outer.Attachments.Add(Path.Combine(Folder, "none.msg"), EnumAttachmentMethod.AttachmentMethod_EmbeddedMessage))
        outer.Attachments.Add(msgFile, EnumAttachmentMethod.AttachmentMethod_EmbeddedMessage)
        outer.Save()

        ' A second session reopens m.pst, so the embedded copy is read back from storage;
        ' Items("Outer") finds the item by its subject.
        Dim again = NewSession()
        again.LogOnPSTStore(Path.Combine(Folder, "m.pst"))
        Dim attached = again.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items("Outer").Attachments(1).EmbeddedMessage
        Assert.Equal("Quarterly", attached.Subject)
        Assert.Equal("Numbers attached", attached.Body.Value.Trim())
        Assert.Equal("ann@example.com", attached.To_)
    End Sub

    <Fact>
    Public Sub WrapperReachesTheSameMessage()
        Dim library As __vbMAPI_Init = New MapiStub.Init()
        Dim session = library.NewSession()
        Dim mail = Draft(session)
        mail.Save()
        ' The fake item exposes the saved mail's MAPIOBJECT, which the wrapper reads late-bound to
        ' reach the same entry.
        Dim outlookItem As New OutlookItem With {.MAPIOBJECT = mail.MAPIOBJECT}
        Assert.Equal(mail.EntryID, library.NewOutlookWrapper(outlookItem).EntryID)
        ' The first wrap saves the item once; wrapping again with True leaves the count at 1, so
        ' that call does not save.
        Assert.Equal(1, outlookItem.Saves)
        library.NewOutlookWrapper(outlookItem, True)
        Assert.Equal(1, outlookItem.Saves)
        ' A vbMAPI mail item is also accepted directly and yields its subject.
        Assert.Equal("Quarterly", library.NewOutlookWrapper(mail).Subject)
    End Sub

    <Fact>
    Public Sub MissingFileWrongFormatAndNoMessage()
        Dim library As __vbMAPI_Init = New MapiStub.Init()
        Dim session = library.NewSession()
        ' Opening a missing .msg without the create flag gives NotFound, a file format cast from
        ' the integer 4 gives InvalidParameter, and a plain Object is rejected by the wrapper.
        AssertFails(MapiStub.Node.NotFound, Function() session.GetMessageFromMsgFile(Path.Combine(Folder, "none.msg")))
        Dim mail = Draft(session)
        AssertFails(MapiStub.Node.InvalidParameter, Sub() mail.SaveAs(Path.Combine(Folder, "x.msg"), CType(4, EnumMessageFileFormat)))
        AssertFails(MapiStub.Node.InvalidParameter, Function() library.NewOutlookWrapper(New Object()))
    End Sub
End Class
