''' <summary>
''' A caller's part: opens the mailbox of the address given, sends a message with an attachment to
''' that mailbox and to one other address, delivers it, and lists the default folders and the Inbox.
''' It runs on the stand-in in stubs/, which answers the library's interfaces.
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        If args.Length = 0 Then
            Console.WriteLine("usage: dotnet run --project example -- <address>")
            Return 1
        End If
        Dim address = args(0)
        Dim library As __vbMAPI_Init = New MapiStub.Init()
        library.Init(IntPtr.Zero, IntPtr.Zero, 1)
        Dim session = library.NewSession()
        session.LogOnExchangeMailbox(address, address.Substring(address.IndexOf("@"c) + 1))
        session.Options.AutoResolveMode = EnumAutoResolveMode.AutoResolve_OnSend

        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        mail.Subject = "Hello from the example"
        mail.Body.Value = "This message was sent through the library's interfaces."
        mail.To_ = session.CurrentUser.Address
        mail.CC = "someone@example.org"
        mail.Attachments.Add(SourceFile())
        mail.Send()
        session.DeliverNow()

        For Each folder As vbMAPI_Folder In session.Stores.DefaultStore.IPMRootFolder.Folders
            Console.WriteLine($"{folder.Name}: {folder.Items.Count}")
        Next
        Console.WriteLine("Inbox:")
        For Each item As vbMAPI_MailItem In session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Inbox).Items
            Console.WriteLine($"  {item.Subject} ({item.Attachments.Count} attachment)")
        Next
        Return 0
    End Function

    Private Function SourceFile(<CallerFilePath> Optional file As String = "") As String
        Return file
    End Function
End Module
