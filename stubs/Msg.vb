' Stand-in for the Windows COM mail library whose interfaces src declares; not part of the product.
' Outlook .msg files: written with MsgKit, read with MsgReader.

Partial Public Class Node
    Private Function MsgMember(name As String, args As Object(), ByRef result As Object) As Boolean
        If name = "SaveAs" AndAlso [Is](GetType(IItem)) Then
            ' The format only has to be one the enum defines; this stub saves every format the
            ' same way, as a MsgKit .msg, where the library writes the format asked for.
            If args.Length > 1 AndAlso Not [Enum].IsDefined(GetType(EnumMessageFileFormat), args(1)) Then Throw Fail(InvalidParameter, $"no file format {args(1)}")
            WriteMsg(CStr(args(0)))
        ElseIf name = "GetMessageFromMsgFile" Then
            Dim file = CStr(args(0))
            Dim item As Node
            If args.Length > 1 AndAlso CBool(args(1)) Then
                item = Make(GetType(IItem), Me)
                item.Bag("MessageClass") = MessageClasses(EnumMessageItemType.ItemType_MailItem)
                item.Bag("CreationTime") = Now
            ElseIf Not IO.File.Exists(file) Then
                Throw Fail(NotFound, $"no file {file}")
            Else
                item = ReadMsg(file)
            End If
            item.DiskPath = file
            result = item
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub WriteMsg(file As String)
        Using mail As New MsgKit.Email(New MsgKit.Sender(Text("SenderEmailAddress"), Text("SenderName")), Text("Subject"))
            For Each r In Child("Recipients").Elements
                Dim address = If(r.Text("EmailAddress") <> "", r.Text("EmailAddress"), r.Text("Name"))
                Select Case CInt(r.Get("RecipientType"))
                    Case EnumRecipientType.Recipient_CC : mail.Recipients.AddCc(address, r.Text("Name"))
                    Case EnumRecipientType.Recipient_BCC : mail.Recipients.AddBcc(address, r.Text("Name"))
                    Case Else : mail.Recipients.AddTo(address, r.Text("Name"))
                End Select
            Next
            mail.BodyText = BodyText()
            Dim html = Child("HTMLBody", GetType(vbMAPI_EncodedBody)).Text("Value")
            If html <> "" Then mail.BodyHtml = html
            mail.Importance = CType(CInt(If([Get]("Importance"), EnumImportance.Importance_Normal)), MsgKit.Enums.MessageImportance)
            If [Get]("SentOn") IsNot Nothing Then mail.SentOn = CDate([Get]("SentOn")).ToUniversalTime()
            If [Get]("ReceivedTime") IsNot Nothing Then mail.ReceivedOn = CDate([Get]("ReceivedTime")).ToUniversalTime()
            ' Only attachments holding bytes are written here, so by-reference attachments and
            ' embedded messages are missing from the file, which a .msg saved by the library
            ' keeps.
            For Each attachment In Child("Attachments").Elements.Where(Function(a) a.Get("Data") IsNot Nothing)
                mail.Attachments.Add(New MemoryStream(attachment.Data()), attachment.Text("FileName"))
            Next
            mail.Save(file)
        End Using
    End Sub

    Private Function ReadMsg(file As String) As Node
        Dim item = Make(GetType(IItem), Me)
        Using message As New MsgReader.Outlook.Storage.Message(file)
            item.Bag("MessageClass") = MessageClasses(EnumMessageItemType.ItemType_MailItem)
            item.Bag("Subject") = message.Subject
            item.Bag("SenderName") = message.Sender?.DisplayName
            item.Bag("SenderEmailAddress") = message.Sender?.Email
            item.Child("Body", GetType(vbMAPI_EncodedBody)).Bag("Value") = message.BodyText
            item.Child("HTMLBody", GetType(vbMAPI_EncodedBody)).Bag("Value") = message.BodyHtml
            If message.Importance.HasValue Then item.Bag("Importance") = CType(CInt(message.Importance.Value), EnumImportance)
            If message.SentOn.HasValue Then item.Bag("SentOn") = message.SentOn.Value.LocalDateTime
            If message.ReceivedOn.HasValue Then item.Bag("ReceivedTime") = message.ReceivedOn.Value.LocalDateTime
            Dim list = item.Child("Recipients")
            For Each r In message.Recipients
                Dim recipient = DirectCast(list.Run("Add"), Node)
                recipient.Bag("Name") = If(String.IsNullOrEmpty(r.DisplayName), r.Email, r.DisplayName)
                recipient.Bag("EmailAddress") = r.Email
                recipient.Bag("RecipientType") = If(r.Type = MsgReader.Outlook.RecipientType.Cc, EnumRecipientType.Recipient_CC,
                                                   If(r.Type = MsgReader.Outlook.RecipientType.Bcc, EnumRecipientType.Recipient_BCC, EnumRecipientType.Recipient_TO))
            Next
            ' MsgReader gives an embedded message as a Message rather than an Attachment, so this
            ' stub drops it although the .msg holds it.
            For Each a In message.Attachments.OfType(Of MsgReader.Outlook.Storage.Attachment)()
                DirectCast(item.Child("Attachments").Run("AddBlank", {a.FileName, -1, ""}), Node).SetData(a.Data)
            Next
        End Using
        Return item
    End Function
End Class
