' Stand-in for the Windows COM mail library whose interfaces src declares; not part of the product.
' Sessions, stores, folders and items. A store is kept in a file in the stand-in's own XML: it is
' not a real PST file.

Partial Public Class Node
    Private Shared ReadOnly DefaultFolders As (Name As String, Type As EnumDefaultFolderType, Item As EnumMessageItemType)() = {
        ("Inbox", EnumDefaultFolderType.FolderType_Inbox, EnumMessageItemType.ItemType_MailItem),
        ("Outbox", EnumDefaultFolderType.FolderType_Outbox, EnumMessageItemType.ItemType_MailItem),
        ("Sent Items", EnumDefaultFolderType.FolderType_SentItems, EnumMessageItemType.ItemType_MailItem),
        ("Deleted Items", EnumDefaultFolderType.FolderType_DeletedItems, EnumMessageItemType.ItemType_MailItem),
        ("Drafts", EnumDefaultFolderType.FolderType_Drafts, EnumMessageItemType.ItemType_MailItem),
        ("Calendar", EnumDefaultFolderType.FolderType_Calendar, EnumMessageItemType.ItemType_AppointmentItem),
        ("Contacts", EnumDefaultFolderType.FolderType_Contacts, EnumMessageItemType.ItemType_ContactItem),
        ("Tasks", EnumDefaultFolderType.FolderType_Tasks, EnumMessageItemType.ItemType_TaskItem),
        ("Notes", EnumDefaultFolderType.FolderType_Notes, EnumMessageItemType.ItemType_NoteItem),
        ("Journal", EnumDefaultFolderType.FolderType_Journal, EnumMessageItemType.ItemType_JournalItem),
        ("Junk E-mail", EnumDefaultFolderType.FolderType_Junk, EnumMessageItemType.ItemType_MailItem)}
    ''' <summary>Indexed by EnumMessageItemType.</summary>
    Private Shared ReadOnly MessageClasses As String() = {"IPM.Note", "IPM.Appointment", "IPM.Contact", "IPM.Task", "IPM.Activity", "IPM.StickyNote", "IPM.Post", "IPM.DistList"}
    Private Shared ReadOnly ContainerClasses As String() = {"IPF.Note", "IPF.Appointment", "IPF.Contact", "IPF.Task", "IPF.Journal", "IPF.StickyNote"}

    Private Function StoreMember(name As String, args As Object(), ByRef result As Object) As Boolean
        If name = "CompareEntryIDs" Then
            ' Entry IDs are compared here as text, ignoring case. MAPI's CompareEntryIDs asks the
            ' provider instead, which can find two different IDs of one object equal.
            result = String.Equals(CStr(args(0)), CStr(args(1)), StringComparison.OrdinalIgnoreCase)
        ElseIf [Is](GetType(vbMAPI_Session)) Then
            Dim stores = Child("Stores").Elements
            Select Case name
                Case "LogOnPSTStore"
                    Dim file = CStr(args(0))
                    Dim display = If(args.Length > 2, CStr(args(2)), "")
                    Bag("ProfileName") = OpenStore(file, If(display <> "", display, Path.GetFileNameWithoutExtension(file)), "").Text("Name")
                Case "LogOnExchangeMailbox"
                    Bag("ProfileName") = OpenMailbox(CStr(args(0)), CStr(args(1))).Text("Name")
                Case "get_CurrentUser"
                    result = DefaultStore()?.Child("User")
                Case "GetDefaultFolder"
                    If DefaultStore() Is Nothing Then Throw Fail(NotFound, "no store is open")
                    result = DefaultStore().DefaultFolder(args(0))
                Case "GetItemFromID", "GetFolderFromID"
                    Dim storeId = If(args.Length > 1, CStr(args(1)), "")
                    result = Lookup(name, CStr(args(0)), stores.Where(Function(s) storeId = "" OrElse s.Text("EntryID").Equals(storeId, StringComparison.OrdinalIgnoreCase)))
                Case "GetStoreFromID"
                    result = stores.FirstOrDefault(Function(s) s.Text("EntryID").Equals(CStr(args(0)), StringComparison.OrdinalIgnoreCase))
                    If result Is Nothing Then Throw Fail(NotFound, $"no store has the EntryID {args(0)}")
                Case "DeliverNow", "OutlookSendReceiveAll"
                    Deliver()
                Case Else
                    Return False
            End Select
        ElseIf [Is](GetType(vbMAPI_Store)) Then
            Select Case name
                Case "get_IPMRootFolder" : result = IPMRoot()
                Case "GetDefaultFolder" : result = DefaultFolder(args(0))
                Case "GetDefaultFolderEntryID" : result = DefaultFolder(args(0)).Text("EntryID")
                Case "GetItemFromID", "GetFolderFromID" : result = Lookup(name, CStr(args(0)), {Me})
                Case "AbortSubmit" : Lookup("GetItemFromID", CStr(args(0)), {Me}).Run("AbortSubmit")
                Case Else : Return False
            End Select
        ElseIf name = "get_DefaultStore" Then
            result = Elements.FirstOrDefault()
        ElseIf name = "Add" AndAlso [Is](GetType(vbMAPI_Folders)) Then
            result = AddFolder(CStr(args(0)))
        ElseIf name = "Add" AndAlso [Is](GetType(vbMAPI_FolderItems)) Then
            Dim type = If(args.Length = 0 OrElse args(0) Is Nothing, CInt(If(Up.Get("DefaultItemType"), 0)), CInt(args(0)))
            Dim item = Make(GetType(IItem), Me)
            item.Bag("MessageClass") = MessageClasses(type)
            item.Bag("CreationTime") = Now
            item.Bag("UnRead") = True
            result = item
        ElseIf name = "get_UnReadItemCount" Then
            result = Child("Items").Elements.Where(Function(i) CBool(If(i.Get("UnRead"), False))).Count()
        ElseIf name = "Save" Then
            SaveItem()
        ElseIf name = "get_ParentEntryID" Then
            result = TryCast(Run("get_Parent"), Node)?.Text("EntryID")
        ElseIf name = "get_StoreEntryID" Then
            result = Ancestor(GetType(vbMAPI_Store))?.Text("EntryID")
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The default store is whichever store was opened first. MAPI marks its default store with
    ''' PR_DEFAULT_STORE in the message store table.
    ''' </summary>
    Public Function DefaultStore() As Node
        Return SessionNode().Child("Stores").Elements.FirstOrDefault()
    End Function

    ''' <summary>Opens a store from its file, or makes it there; a store already open is returned as it is.</summary>
    Private Function OpenStore(file As String, name As String, address As String) As Node
        file = Path.GetFullPath(file)
        Dim stores = Child("Stores")
        Dim store = stores.Elements.FirstOrDefault(Function(s) s.DiskPath = file)
        If store IsNot Nothing Then Return store
        store = If(IO.File.Exists(file), FromXml(XElement.Load(file), stores), NewStore(stores, address))
        store.DiskPath = file
        store.Bag("Name") = name
        If address = "" Then store.Child("User").Bag("Name") = name
        stores.Elements.Add(store)
        store.Persist()
        Return store
    End Function

    Private Function OpenMailbox(user As String, server As String) As Node
        Dim address = If(user.Contains("@"), user, user & "@" & server)
        Return OpenStore(Path.Combine(Home(), address & ".xml"), "Mailbox - " & user, address)
    End Function

    Private Shared Function NewStore(stores As Node, address As String) As Node
        Dim store = Make(GetType(vbMAPI_Store), stores)
        store.Bag("EntryID") = NewId()
        Dim user = store.Child("User", GetType(vbMAPI_AddressEntry))
        For Each field In {"Name", "Address", "SMTPAddress"}
            user.Bag(field) = address
        Next
        user.Bag("AddressType") = "SMTP"
        user.Bag("EntryID") = NewId()
        user.Bag("DisplayType") = EnumAddressDisplayType.DisplayType_MailUser
        Dim root = store.Child("RootFolder")
        root.Bag("Name") = "Root"
        root.Bag("EntryID") = NewId()
        root.Bag("FolderKind") = EnumFolderKind.FolderKind_Root
        Dim top = root.Child("Folders").AddFolder("Top of Information Store")
        top.Bag("ContainerClass") = ContainerClasses(EnumMessageItemType.ItemType_MailItem)
        top.Bag("DefaultMessageClass") = MessageClasses(EnumMessageItemType.ItemType_MailItem)
        For Each f In DefaultFolders
            Dim folder = top.Child("Folders").AddFolder(f.Name)
            folder.Bag("FolderType") = f.Type
            folder.Bag("ContainerClass") = ContainerClasses(f.Item)
            folder.Bag("DefaultItemType") = f.Item
            folder.Bag("DefaultMessageClass") = MessageClasses(f.Item)
        Next
        Return store
    End Function

    ''' <summary>A generic subfolder with its parent's classes.</summary>
    Private Function AddFolder(name As String) As Node
        Dim folder = Make(GetType(vbMAPI_Folder), Me)
        folder.Bag("Name") = name
        folder.Bag("EntryID") = NewId()
        folder.Bag("FolderKind") = EnumFolderKind.FolderKind_Generic
        For Each inherited In {"ContainerClass", "DefaultItemType", "DefaultMessageClass"}
            If Up.Bag.ContainsKey(inherited) Then folder.Bag(inherited) = Up.Bag(inherited)
        Next
        Elements.Add(folder)
        Persist()
        Return folder
    End Function

    ''' <summary>The IPM root is the first folder under a store's root folder.</summary>
    Private Function IPMRoot() As Node
        ' The IPM root is taken here by its position. MAPI finds it through the store's
        ' PR_IPM_SUBTREE_ENTRYID property.
        Return Child("RootFolder").Child("Folders").Elements(0)
    End Function

    Public Function DefaultFolder(type As Object) As Node
        ' Default folders are found here by a FolderType value kept on each folder under the IPM
        ' root. MAPI gives their entry IDs through properties of the store, the root folder and
        ' the Inbox.
        Dim folder = IPMRoot().Child("Folders").Elements.FirstOrDefault(
            Function(f) f.Get("FolderType") IsNot Nothing AndAlso CInt(f.Get("FolderType")) = CInt(type))
        If folder Is Nothing Then Throw Fail(NotFound, $"no default folder {type}")
        Return folder
    End Function

    Private Function Lookup(what As String, id As String, stores As IEnumerable(Of Node)) As Node
        Dim wanted = If(what = "GetFolderFromID", GetType(vbMAPI_Folder), GetType(vbMAPI_MailItem))
        Dim hit = stores.SelectMany(Function(s) s.Descendants()).FirstOrDefault(
            Function(n) n.Is(wanted) AndAlso n.Text("EntryID").Equals(id, StringComparison.OrdinalIgnoreCase))
        If hit Is Nothing Then Throw Fail(NotFound, $"no open store holds the EntryID {id}")
        Return hit
    End Function

    ''' <summary>An item joins its folder when it is saved; one opened from a .msg file goes back there.</summary>
    Private Sub SaveItem()
        Bag("LastModificationTime") = Now
        If Up IsNot Nothing AndAlso Up.Is(GetType(vbMAPI_FolderItems)) Then
            If Not Up.Elements.Contains(Me) Then Up.Elements.Add(Me)
            If Text("EntryID") = "" Then Bag("EntryID") = NewId()
            Persist()
        ElseIf DiskPath IsNot Nothing Then
            WriteMsg(DiskPath)
        End If
    End Sub

    ''' <summary>Moves the item into the folder, writing each store it leaves or joins.</summary>
    Public Function MoveTo(folder As Node) As Node
        Dim from = Ancestor(GetType(vbMAPI_Store))
        Up?.Elements.Remove(Me)
        Dim items = folder.Child("Items")
        items.Elements.Add(Me)
        Up = items
        If Text("EntryID") = "" Then Bag("EntryID") = NewId()
        If from IsNot Nothing AndAlso from IsNot Ancestor(GetType(vbMAPI_Store)) Then from.Persist()
        Persist()
        Return Me
    End Function
End Class
