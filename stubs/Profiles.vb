' Stand-in for the Windows COM mail library whose interfaces src declares; not part of the product.
' MAPI profiles, kept in profiles.xml in the stand-in's folder as Windows keeps them in the
' registry; logging on to them; shared mailboxes; accounts; and the signatures that Outlook keeps
' as files in a Signatures folder. There is no Outlook dialog here: the account list is written
' to standard output.

Partial Public Class Node
    ''' <summary>
    ''' Add accepts only these three service names, compared after upper-casing. MAPI itself takes
    ''' any message service installed on the machine.
    ''' </summary>
    Private Shared ReadOnly ServiceNames As String() = {"MSUPST MS", "MSPST MS", "MSEMS"}

    Private Function ProfileMember(name As String, args As Object(), m As MethodInfo, ByRef result As Object) As Boolean
        If [Is](GetType(vbMAPI_Session)) Then
            Select Case name
                Case "get_Profiles" : result = Profiles()
                Case "LogOn" : LogOn(CStr(args(0)))
                Case "GetSharedMailbox" : result = SharedMailbox(args(0))
                Case "GetSharedDefaultFolder" : result = SharedMailbox(args(0)).DefaultFolder(args(1))
                Case "get_Accounts" : result = Accounts()
                Case "get_OutlookSignatures" : result = Signatures()
                Case Else : Return False
            End Select
            Return True
        End If
        Select Case True
            Case name = "Add" AndAlso [Is](GetType(vbMAPI_Profiles))
                Dim profileName = CStr(args(0))
                If profileName = "" OrElse Elements.Any(Function(p) p.Text("Name").Equals(profileName, StringComparison.OrdinalIgnoreCase)) Then
                    Throw Fail(InvalidParameter, $"a profile cannot be named '{profileName}'")
                End If
                Dim profile = Make(GetType(vbMAPI_Profile), Me)
                profile.Bag("Name") = profileName
                profile.Bag("IsDefault") = Elements.Count = 0
                Elements.Add(profile)
                Changed()
                result = profile
            Case name = "get_DefaultProfile"
                result = Elements.FirstOrDefault(Function(p) CBool(If(p.Get("IsDefault"), False)))
            Case name = "set_IsDefault" AndAlso CBool(args(0))
                For Each other In Up.Elements
                    other.Bag("IsDefault") = False
                Next
                Return False
            Case name = "OpenProfileSection"
                result = Child("Section " & CStr(args(0)), GetType(vbMAPI_Properties))
            Case name = "Add" AndAlso [Is](GetType(vbMAPI_ProfileServices))
                If Not ServiceNames.Contains(CStr(args(0)).ToUpperInvariant()) Then Throw Fail(NotFound, $"no message service {args(0)}")
                Dim service = AddElement(m, args)
                service.Bag("UID") = NewId()
                Dim provider = Make(GetType(vbMAPI_ProfileProvider), service.Child("Providers"))
                provider.TakeScalars(service)
                service.Child("Providers").Elements.Add(provider)
                Changed()
                result = service
            Case name = "get_Configure"
                Dim config = Make(GetType(vbMAPI_ProfileServiceConfig), Me)
                config.TakeScalars(Me)
                result = config
            Case name = "Execute" AndAlso [Is](GetType(vbMAPI_ProfileServiceConfig))
                Up.TakeScalars(Me)
                Up.Changed()
            Case name = "ConfigureNew"
                Dim config = Make(GetType(vbMAPI_ProfileProviderConfig), Me)
                config.Bag("DisplayName") = args(0)
                result = config
            Case name = "Execute" AndAlso [Is](GetType(vbMAPI_ProfileProviderConfig))
                Dim provider = Make(GetType(vbMAPI_ProfileProvider), Up)
                provider.TakeScalars(Me)
                provider.Bag("UID") = NewId()
                Up.Elements.Add(provider)
                Up.Changed()
                result = provider
            Case name = "get_DefaultMailAccount"
                Dim id = SessionNode().DefaultStore()?.Text("EntryID")
                result = Elements.FirstOrDefault(Function(a) a.Text("Stamp") = id)
            Case name = "DisplayAccountList" OrElse name = "DisplayNewAccountWizard"
                For Each account In Elements
                    Console.WriteLine($"{account.Get("ID")}  {account.Text("Name")}  {account.Text("AccountTypeAsStr")}")
                Next
            Case name = "get_SendAccount"
                result = If(ChosenAccount(), SessionNode().Accounts().Run("get_DefaultMailAccount"))
            Case name = "get_DefaultNewSignature" OrElse name = "get_DefaultReplySignature"
                Dim wanted = SignatureHolder().Text(If(name.Contains("New"), "NewSignature", "ReplySignature"))
                result = SessionNode().Signatures().Elements.FirstOrDefault(Function(s) s.Text("Name").Equals(wanted, StringComparison.OrdinalIgnoreCase))
            Case name = "set_DefaultReplySignature"
                Dim holder = SignatureHolder()
                holder.Bag("ReplySignature") = TryCast(args(0), Node)?.Text("Name")
                holder.Changed()
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>Copies the plain values (not the objects) of another object's bag.</summary>
    Private Sub TakeScalars(source As Node)
        For Each entry In source.Bag.Where(Function(e) TypeOf e.Value IsNot Node)
            Bag(entry.Key) = entry.Value
        Next
    End Sub

    Private Function Profiles() As Node
        Dim list = TryCast([Get]("Profiles"), Node)
        If list Is Nothing Then
            Dim file = Path.Combine(Home(), "profiles.xml")
            list = If(IO.File.Exists(file), FromXml(XElement.Load(file), Me), Make(GetType(vbMAPI_Profiles), Me))
            list.DiskPath = file
            Adopt("Profiles", list)
        End If
        Return list
    End Function

    ''' <summary>Opens a store for each service of the profile, the default profile where none is named.</summary>
    Private Sub LogOn(profileName As String)
        Dim list = Profiles()
        Dim profile = If(profileName = "", DirectCast(list.Run("get_DefaultProfile"), Node),
                         list.Elements.FirstOrDefault(Function(p) p.Text("Name").Equals(profileName, StringComparison.OrdinalIgnoreCase)))
        If profile Is Nothing Then Throw Fail(LogonFailed, $"no profile '{profileName}'")
        For Each service In profile.Child("Services").Elements
            If service.Text("ServiceName").Equals("MSEMS", StringComparison.OrdinalIgnoreCase) Then
                OpenMailbox(service.Text("EX_UnresolvedUsername"), service.Text("EX_UnresolvedServer"))
            Else
                Run("LogOnPSTStore", {service.Text("PST_FilePath"), EnumPSTFileFormat.PSTFileFormat_Default, service.Text("DisplayName")})
            End If
        Next
        Bag("ProfileName") = profile.Text("Name")
    End Sub

    ''' <summary>Another user's mailbox, by EntryID, address, name (on the default mailbox's server) or address entry.</summary>
    Private Function SharedMailbox(who As Object) As Node
        Dim entry = TryCast(who, Node)
        Dim key = If(entry Is Nothing, CStr(who), If(entry.Text("Address") <> "", entry.Text("Address"), entry.Text("EmailAddress")))
        Dim open = Child("Stores").Elements.FirstOrDefault(Function(s) s.Text("EntryID").Equals(key, StringComparison.OrdinalIgnoreCase))
        If open IsNot Nothing Then Return open
        Dim mine = If(DefaultStore()?.Child("User").Text("Address"), "")
        Return OpenMailbox(key, mine.Substring(mine.IndexOf("@"c) + 1))
    End Function

    ''' <summary>One Exchange account for each mailbox store open in the session.</summary>
    Private Function Accounts() As Node
        Dim list = Make(GetType(vbMAPI_Accounts), Me)
        For Each store In MailboxStores()
            Dim account = Make(GetType(vbMAPI_Account), list)
            account.Bag("ID") = list.Elements.Count + 1
            account.Bag("Name") = store.Child("User").Text("Address")
            account.Bag("DisplayName") = account.Bag("Name")
            account.Bag("Stamp") = store.Text("EntryID")
            account.Bag("SendStamp") = store.Text("EntryID")
            account.Bag("AccountType") = EnumAccountType.AccountType_Exchange
            account.Bag("AccountTypeAsStr") = "Exchange"
            account.Bag("IsExchange") = True
            list.Elements.Add(account)
        Next
        Return list
    End Function

    Public Function AccountStore(account As Node) As Node
        Return Child("Stores").Elements.First(Function(s) s.Text("EntryID") = account.Text("Stamp"))
    End Function

    ''' <summary>The account an item's SendAccountStamp or SendAccountName chooses, if either is set.</summary>
    Private Function ChosenAccount() As Node
        Dim key = If(Text("SendAccountStamp") <> "", Text("SendAccountStamp"), Text("SendAccountName"))
        Return If(key = "", Nothing, SessionNode().Accounts().Find(key))
    End Function

    Private Function Signatures() As Node
        Dim list = Make(GetType(vbMAPI_OutlookSignatures), Me)
        Dim folder = Path.Combine(Home(), "Signatures")
        If Not Directory.Exists(folder) Then Return list
        Dim read = Function(file As String) If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
        For Each baseName In Directory.GetFiles(folder).Select(Function(f) Path.GetFileNameWithoutExtension(f)).Distinct().OrderBy(Function(n) n)
            Dim signature = Make(GetType(vbMAPI_OutlookSignature), list)
            Dim html = read(Path.Combine(folder, baseName & ".htm"))
            Dim body = System.Text.RegularExpressions.Regex.Match(html, "<body[^>]*>(.*)</body>", System.Text.RegularExpressions.RegexOptions.Singleline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            signature.Bag("Name") = baseName
            signature.Bag("FullHTML") = html
            signature.Bag("HTML") = If(body.Success, body.Groups(1).Value, html)
            signature.Bag("PlainText") = read(Path.Combine(folder, baseName & ".txt"))
            signature.Bag("RTF") = read(Path.Combine(folder, baseName & ".rtf"))
            list.Elements.Add(signature)
        Next
        Return list
    End Function

    ''' <summary>The signature defaults are kept with the session's profile, else the default profile.</summary>
    Private Function SignatureHolder() As Node
        Dim session = SessionNode()
        Dim list = session.Profiles()
        ' Here the defaults are kept per profile. Outlook instead keeps a new-message signature
        ' and a reply signature for each mail account.
        Return If(list.Elements.FirstOrDefault(Function(p) p.Text("Name") = session.Text("ProfileName")), If(DirectCast(list.Run("get_DefaultProfile"), Node), session))
    End Function
End Class
