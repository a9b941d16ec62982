' Stand-in for the Windows COM mail library whose interfaces src declares; not part of the product.
' MAPI properties: Properties(PR_...) reads and writes the like-named member of its object, and
' keeps any other tag, and every named property, as a value of its own.

Partial Public Class Node
    Private Function PropertyMember(name As String, args As Object(), m As MethodInfo, ByRef result As Object) As Boolean
        Select Case name
            Case "get_NamedProperties"
                ' A named property is kept under its set and name with tag 0. MAPI itself gives
                ' each named property an ID from 0x8000 upward, mapped separately in each store.
                result = NewProperty(0, $"{args(0)}:{args(1)}")
            Case "get_Item"
                If Not [Is](GetType(vbMAPI_Properties)) Then Return False
                Dim tag = CInt(args(0))
                result = If(Elements.FirstOrDefault(Function(e) CInt(e.Get("PropTag")) = tag), NewProperty(tag, Nothing))
            Case "get_ItemByIndex"
                result = Find(CInt(args(0)))
            Case "get_Properties"
                If args.Length = 0 Then Return False
                Dim p = NewProperty(CInt(args(0)), Nothing)
                result = If(m.ReturnType Is GetType(Object), p.Run("get_Value"), p)
            Case "get_Value", "set_Value"
                If Not [Is](GetType(vbMAPI_Property)) Then Return False
                result = PropertyValue(name = "set_Value", args(args.Length - 1))
            Case Else
                Return False
        End Select
        Return True
    End Function

    Private Function NewProperty(tag As Integer, named As String) As Node
        Dim p = Make(GetType(vbMAPI_Property), Me)
        p.Bag("PropTag") = tag
        If named Is Nothing Then
            p.Bag("PropTagSymbol") = If([Enum].GetName(GetType(EnumMAPIPropTagSymbols), tag), "0x" & tag.ToString("X8"))
        Else
            p.Bag("Named") = named
        End If
        Return p
    End Function

    ''' <summary>PR_SUBJECT is Subject, PR_MESSAGE_CLASS MessageClass, PR_DISPLAY_NAME DisplayName or Name.</summary>
    Private Function MemberFor(symbol As String) As PropertyInfo
        If Not symbol.StartsWith("PR_") Then Return Nothing
        Dim wanted = symbol.Substring(3).Replace("_", "")
        Dim members = Interfaces().SelectMany(Function(t) t.GetProperties()).ToList()
        Dim hit = members.FirstOrDefault(Function(p) p.Name.Replace("_", "").Equals(wanted, StringComparison.OrdinalIgnoreCase))
        If hit Is Nothing AndAlso wanted = "DISPLAYNAME" Then hit = members.FirstOrDefault(Function(p) p.Name = "Name")
        Return hit
    End Function

    Private Function PropertyValue(writing As Boolean, value As Object) As Object
        Dim holder = Up
        Dim slot = Text("Named")
        Dim member As PropertyInfo = Nothing
        If slot = "" Then
            slot = Text("PropTagSymbol")
            Dim host = If(Up.Is(GetType(vbMAPI_Properties)), If(Up.Key = "Properties", Up.Up, Nothing), Up)
            member = host?.MemberFor(slot)
            If member IsNot Nothing Then holder = host
        End If
        If Not writing Then
            If member Is Nothing Then Return holder.Get(slot)
            Dim current = holder.Run("get_" & member.Name)
            Return If(TypeOf current Is Node, DirectCast(current, Node).Get("Value"), current)
        End If
        If member Is Nothing Then
            holder.Bag(slot) = value
        ElseIf member.PropertyType Is GetType(vbMAPI_EncodedBody) Then
            DirectCast(holder.Run("get_" & member.Name), Node).Bag("Value") = value
        Else
            holder.Run("set_" & member.Name, {value})
        End If
        If Up.Is(GetType(vbMAPI_Properties)) AndAlso Not Up.Elements.Contains(Me) Then Up.Elements.Add(Me)
        Up.Changed()
        Return Nothing
    End Function
End Class
