''' <summary>
''' Tests stores, folders, items and properties. PST contents persist across sessions, a mailbox
''' store exposes default folders and entry IDs, and item properties can be read by tag and by named
''' property. Collection indexing follows the base the session is created with. Most tests write and
''' save through one session, then reopen the same PST from a second session to check what was
''' stored. Unknown names, indexes and entry IDs are expected to fail with NotFound.
''' </summary>
Public Class StoreTests
    Inherits Fixture

    <Fact>
    Public Sub PstStoreKeepsWhatWasSaved()
        Dim file = Path.Combine(Folder, "archive.pst")
        Dim session = NewSession()
        ' Opening a PST names the profile and the default store after the file name without its
        ' extension, as the reopened session shows.
        session.LogOnPSTStore(file)
        Dim projects = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Inbox).Folders.Add("Projects")
        Dim item = projects.Items.Add()
        ' A newly added item is not counted until it is saved.
        Assert.Equal(0, projects.Items.Count)
        item.Subject = "Plan"
        item.Body.Value = "Step one"
        item.Save()

        Dim again = NewSession()
        again.LogOnPSTStore(file)
        Assert.Equal("archive", again.ProfileName)
        Assert.Equal("archive", again.Stores.DefaultStore.Name)
        Dim found = again.GetDefaultFolder(EnumDefaultFolderType.FolderType_Inbox).Folders("Projects")
        ' The folder created under the inbox takes the mail container class, and its saved item
        ' takes the mail message class.
        Assert.Equal("IPF.Note", found.ContainerClass)
        Assert.Equal("Step one", found.Items("Plan").Body.Value)
        Assert.Equal("IPM.Note", found.Items(1).MessageClass)
    End Sub

    <Fact>
    Public Sub DefaultFoldersAndEntryIDs()
        Dim session = NewSession()
        ' Logging onto the mailbox names the store "Mailbox - " plus the user and sets the current
        ' user's address.
        session.LogOnExchangeMailbox("alice", "example.com")
        Dim store = session.Stores("Mailbox - alice")
        Assert.Equal("alice@example.com", session.CurrentUser.Address)
        Assert.Equal(EnumFolderKind.FolderKind_Root, store.RootFolder.FolderKind)
        Dim top = store.IPMRootFolder
        Assert.Equal("Top of Information Store", top.Name)
        ' Subfolders of Top of Information Store start with Inbox and number eleven in all when
        ' iterated with For Each.
        Assert.Equal("Inbox", top.Folders(1).Name)
        Assert.Equal("IPF.Appointment", store.GetDefaultFolder(EnumDefaultFolderType.FolderType_Calendar).ContainerClass)
        Dim names As New List(Of String)
        For Each folder As vbMAPI_Folder In top.Folders
            names.Add(folder.Name)
        Next
        Assert.Equal(11, names.Count)
        Assert.Contains("Junk E-mail", names)

        Dim calendar = top.Folders("Calendar")
        Dim meeting = calendar.Items.Add()
        ' Items added to the calendar take the appointment message class from their folder.
        Assert.Equal("IPM.Appointment", meeting.MessageClass)
        meeting.Save()
        Dim id = store.GetDefaultFolderEntryID(EnumDefaultFolderType.FolderType_Calendar)
        Assert.Equal(id, calendar.EntryID)
        ' Entry IDs are matched regardless of letter case: lower-cased IDs still open the folder
        ' and compare equal.
        Assert.Equal("Calendar", session.GetFolderFromID(id.ToLowerInvariant()).Name)
        Assert.True(session.CompareEntryIDs(meeting.EntryID, session.GetItemFromID(meeting.EntryID).EntryID.ToLowerInvariant()))
        Assert.Equal(id, meeting.ParentEntryID)
        Assert.Equal(store.EntryID, meeting.StoreEntryID)
        ' An item's Parent is its folder and that folder's Parent is the top folder, so two steps
        ' reach it.
        Assert.Equal(top.EntryID, meeting.Parent.Parent.EntryID)
        Assert.Equal("Mailbox - alice", session.GetStoreFromID(store.EntryID).Name)
        ' The saved meeting was never read, so the calendar counts one unread item.
        Assert.Equal(1, calendar.UnReadItemCount)
    End Sub

    <Fact>
    Public Sub PropertiesAndNamedProperties()
        Dim session = NewSession()
        session.LogOnPSTStore(Path.Combine(Folder, "p.pst"))
        Dim item = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        ' Writing PR_SUBJECT by tag shows through Subject, and Importance High reads back through
        ' its tag as 2.
        item.Properties(EnumMAPIPropTagSymbols.PR_SUBJECT).Value = "By tag"
        Assert.Equal("By tag", item.Subject)
        item.Importance = EnumImportance.Importance_High
        Assert.Equal(2, CInt(item.Properties(EnumMAPIPropTagSymbols.PR_Importance).Value))
        item.Properties(EnumMAPIPropTagSymbols.PR_BODY).Value = "Text"
        Assert.Equal("Text", item.Body.Value)
        item.Properties(EnumMAPIPropTagSymbols.PR_KEYWORD).Value = "kept"
        Assert.Equal("kept", CStr(item.Properties(EnumMAPIPropTagSymbols.PR_KEYWORD).Value))
        ' The collection counts 3 after four writes, and ItemByIndex(1) returns the first tag
        ' written, PR_SUBJECT.
        Assert.Equal(3, item.Properties.Count)
        Assert.Equal("PR_SUBJECT", item.Properties.ItemByIndex(1).PropTagSymbol)
        Assert.Equal("Drafts", CStr(session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Properties(EnumMAPIPropTagSymbols.PR_DISPLAY_NAME).Value))
        Const PublicStrings = "{00020329-0000-0000-C000-000000000046}"
        ' Named properties are addressed by the property-set GUID string plus either a name or a
        ' numeric ID, each with a type; both survive Save and a reopen.
        item(PublicStrings, "Project", EnumMAPIPropDataTypes.PT_UNICODE).Value = "Apollo"
        item(PublicStrings, 7, EnumMAPIPropDataTypes.PT_LONG).Value = 7
        item.Save()

        Dim again = NewSession()
        again.LogOnPSTStore(Path.Combine(Folder, "p.pst"))
        Dim saved = again.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items("By tag")
        Assert.Equal("Apollo", CStr(saved(PublicStrings, "Project", EnumMAPIPropDataTypes.PT_UNICODE).Value))
        Assert.Equal(7, CInt(saved(PublicStrings, 7, EnumMAPIPropDataTypes.PT_LONG).Value))
        Assert.Equal("kept", CStr(saved.Properties(EnumMAPIPropTagSymbols.PR_KEYWORD).Value))
        Assert.Equal(EnumImportance.Importance_High, saved.Importance)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub IndexOutsideTheCollectionIsNotFound(collectionBase As Integer)
        ' With base 1, indexes 1 to 11 hold Inbox through Junk E-mail, while 0 and 12 are
        ' NotFound; base 0 shifts each index down by one.
        Dim session = NewSession(collectionBase)
        session.LogOnPSTStore(Path.Combine(Folder, "i.pst"))
        Dim folders = session.Stores.DefaultStore.IPMRootFolder.Folders
        Assert.Equal("Inbox", folders(collectionBase).Name)
        Assert.Equal("Junk E-mail", folders(collectionBase + 10).Name)
        AssertFails(MapiStub.Node.NotFound, Function() folders(collectionBase - 1))
        AssertFails(MapiStub.Node.NotFound, Function() folders(collectionBase + 11))
    End Sub

    <Fact>
    Public Sub UnknownNamesAndEntryIDsAreNotFound()
        Dim session = NewSession()
        session.LogOnPSTStore(Path.Combine(Folder, "u.pst"))
        Dim inbox = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Inbox)
        ' Unknown subfolder names, subjects and entry IDs fail with NotFound; GetFolderFromID also
        ' fails when a valid folder ID is paired with an unknown second ID.
        AssertFails(MapiStub.Node.NotFound, Function() inbox.Folders("Nowhere"))
        AssertFails(MapiStub.Node.NotFound, Function() inbox.Items("No such subject"))
        AssertFails(MapiStub.Node.NotFound, Sub() session.GetItemFromID("0123456789ABCDEF"))
        AssertFails(MapiStub.Node.NotFound, Sub() session.GetFolderFromID(inbox.EntryID, "FEDCBA9876543210"))
        AssertFails(MapiStub.Node.NotFound, Sub() session.GetStoreFromID("0123456789ABCDEF"))
    End Sub
End Class
