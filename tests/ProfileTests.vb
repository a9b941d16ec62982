''' <summary>
''' Checks profile administration and logon against saved profiles: a profile is filled with message
''' services, a provider and a profile-section value, then reopened by name from a fresh session.
''' The other tests log on with LogOnExchangeMailbox to open a second user's mailbox, deliver mail
''' to it and choose a send account, or read signature files from Folder. Sessions made by
''' NewSession within a test see profiles that earlier sessions added, so the order of Add, LogOn
''' and Delete matters.
''' </summary>
Public Class ProfileTests
    Inherits Fixture

    <Fact>
    Public Sub ProfileWithPstAndExchangeServices()
        Dim profile = NewSession().Profiles.Add("Work")
        ' The first profile added becomes the default, which lets a parameterless LogOn find it.
        Assert.True(profile.IsDefault)
        Dim pst = profile.Services.Add("MSUPST MS", "Archive")
        ' Settings are placed on the Configure object and then committed with Execute.
        Dim config = pst.Configure
        config.PST_FilePath = Path.Combine(Folder, "archive.pst")
        config.Execute()
        config = profile.Services.Add("MSEMS", "Exchange").Configure
        config.EX_UnresolvedUsername = "alice"
        config.EX_UnresolvedServer = "example.com"
        config.Execute()
        ' A provider added under the PST service, which makes the Archive service report two
        ' providers after logon.
        Dim providerConfig = pst.Providers.ConfigureNew("Delegate")
        providerConfig.Server = "mail.example.com"
        Assert.Equal("Delegate", providerConfig.Execute().DisplayName)
        ' Sets PR_PROFILE_SERVER in the section opened by this GUID string; the reopened profile
        ' must return the same value.
        profile.OpenProfileSection("{00020D0A-0000-0000-C000-000000000046}")(EnumMAPIPropTagSymbols.PR_PROFILE_SERVER).Value = "mail.example.com"

        Dim session = NewSession()
        ' A fresh session logs on by name, and the stores come back in the order their services
        ' were added: PST archive first, mailbox second.
        session.LogOn("Work")
        Assert.Equal("Work", session.ProfileName)
        Assert.Equal(2, session.Stores.Count)
        Assert.Equal("Archive", session.Stores(1).Name)
        Assert.Equal("Mailbox - alice", session.Stores(2).Name)
        Dim saved = session.Profiles("Work")
        Assert.Equal(2, saved.Services("Archive").Providers.Count)
        Assert.Equal("mail.example.com", CStr(saved.OpenProfileSection("{00020D0A-0000-0000-C000-000000000046}")(EnumMAPIPropTagSymbols.PR_PROFILE_SERVER).Value))
        ' Deleting a service, adding a second profile and making it default, then deleting Work
        ' leaves exactly one profile, as yet another new session shows.
        saved.Services("Exchange").Delete()
        Dim other = session.Profiles.Add("Other")
        other.IsDefault = True
        Assert.Equal("Other", session.Profiles.DefaultProfile.Name)
        saved.Delete()
        Assert.Equal(1, NewSession().Profiles.Count)
    End Sub

    <Fact>
    Public Sub SharedMailboxReceivesMailForItsUser()
        Dim session = NewSession()
        ' The shared mailbox opens by user name or by full address, resolves to the same store and
        ' joins the session's store list.
        session.LogOnExchangeMailbox("alice", "example.com")
        Dim bob = session.GetSharedMailbox("bob")
        Assert.Equal("Mailbox - bob", bob.Name)
        Assert.Equal(bob.EntryID, session.GetSharedMailbox("bob@example.com").EntryID)
        Assert.Equal(2, session.Stores.Count)
        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        mail.Subject = "For Bob"
        mail.To_ = "bob@example.com"
        mail.Recipients(1).Resolve()
        mail.Send()
        ' The shared inbox is checked only after DeliverNow, so finding the message there relies
        ' on that call.
        session.DeliverNow()
        Assert.Equal("For Bob", session.GetSharedDefaultFolder("bob", EnumDefaultFolderType.FolderType_Inbox).Items(1).Subject)
    End Sub

    <Fact>
    Public Sub SendAccountChoosesTheSender()
        Dim session = NewSession()
        session.LogOnExchangeMailbox("alice", "example.com")
        ' Opening the shared mailbox adds its account, giving two accounts, while the logon user's
        ' account stays the default.
        session.GetSharedMailbox("bob")
        Dim accounts = session.Accounts
        Assert.Equal(2, accounts.Count)
        Assert.Equal("alice@example.com", accounts.DefaultMailAccount.Name)
        Dim bob = accounts("bob@example.com")
        Assert.Equal(EnumAccountType.AccountType_Exchange, bob.AccountType)
        ' An account can also be looked up by its SendStamp, which here finds the second account,
        ' ID 2.
        Assert.Equal(2, accounts(bob.SendStamp).ID)
        Dim mail = session.GetDefaultFolder(EnumDefaultFolderType.FolderType_Drafts).Items.Add()
        ' SendAccountName picks the account by name; after Send both sender fields carry that
        ' account's address, not the logged-on user's.
        mail.SendAccountName = "bob@example.com"
        Assert.Equal(bob.Stamp, mail.SendAccount.Stamp)
        mail.To_ = "alice@example.com"
        mail.Recipients(1).Resolve()
        mail.Send()
        Assert.Equal("bob@example.com", mail.SenderEmailAddress)
        Assert.Equal("bob@example.com", mail.Sender.Address)
    End Sub

    <Fact>
    Public Sub SignaturesFromFilesAndTheReplyDefault()
        ' Signature files are grouped by base name, so Formal.htm and Formal.txt form one entry
        ' and Short.txt another, two in all.
        Dim signatures = Directory.CreateDirectory(Path.Combine(Folder, "Signatures")).FullName
        File.WriteAllText(Path.Combine(signatures, "Formal.htm"), "<html><body><p>Regards</p></body></html>")
        File.WriteAllText(Path.Combine(signatures, "Formal.txt"), "Regards")
        File.WriteAllText(Path.Combine(signatures, "Short.txt"), "A.")
        NewSession().Profiles.Add("Work")
        Dim session = NewSession()
        session.LogOn()
        Dim list = session.OutlookSignatures
        Assert.Equal(2, list.Count)
        ' HTML returns only the body content of the .htm file, and FullHTML is empty for a
        ' signature that has no .htm file.
        Assert.Equal("<p>Regards</p>", list("Formal").HTML)
        Assert.Equal("Regards", list("Formal").PlainText)
        Assert.Equal("", list("Short").FullHTML)
        ' No new-mail default is set; the reply default assigned here is kept with the profile and
        ' seen by a later logon to Work.
        Assert.Null(list.DefaultNewSignature)
        list.DefaultReplySignature = list("Short")
        Dim again = NewSession()
        again.LogOn("Work")
        Assert.Equal("A.", again.OutlookSignatures.DefaultReplySignature.PlainText)
    End Sub

    <Fact>
    Public Sub ProfileAndServiceErrors()
        Dim session = NewSession()
        ' Logon fails when no profile exists, and again for an unknown name once one does.
        AssertFails(MapiStub.Node.LogonFailed, Sub() session.LogOn())
        Dim profiles = session.Profiles
        Dim work = profiles.Add("Work")
        AssertFails(MapiStub.Node.LogonFailed, Sub() session.LogOn("Home"))
        ' Profile names clash regardless of letter case, so "work" is rejected next to Work; an
        ' empty name is rejected too.
        AssertFails(MapiStub.Node.InvalidParameter, Function() profiles.Add("work"))
        AssertFails(MapiStub.Node.InvalidParameter, Function() profiles.Add(""))
        ' An unknown service name fails with NotFound and adds nothing, leaving the count at zero.
        AssertFails(MapiStub.Node.NotFound, Function() work.Services.Add("MSNOSUCH", "None"))
        Assert.Equal(0, work.Services.Count)
    End Sub
End Class
