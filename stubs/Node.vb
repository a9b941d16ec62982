' Stand-in for the Windows COM mail library whose interfaces src declares; not part of the product.
' One DispatchProxy answers every interface: each object is a bag of values, a list of elements
' (for collections) and a link up to the object that holds it. Members with behaviour of their own
' are in the other files of this folder; everything else reads back what was set.

''' <summary>
''' An item answers as a mail item and as an appointment, as the library's items do.
''' </summary>
Public Interface IItem
    Inherits vbMAPI_MailItem, vbMAPI_AppointmentItem
End Interface

Partial Public Class Node
    Inherits DispatchProxy

    Public Const NotFound As Integer = &H8004010F
    Public Const InvalidParameter As Integer = &H80070057
    Public Const LogonFailed As Integer = &H80040111

    Public Kind As Type
    Public ReadOnly Bag As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Elements As New List(Of Node)
    Public Up As Node
    Public Key As String
    ''' <summary>The file a store, the profile list or an item opened from a .msg file is kept in.</summary>
    Public DiskPath As String
    Private Handlers As [Delegate]

    Public Shared Function Make(kind As Type, up As Node) As Node
        If kind Is GetType(vbMAPI_MailItem) OrElse kind Is GetType(vbMAPI_AppointmentItem) Then kind = GetType(IItem)
        Dim n = DirectCast(DispatchProxy.Create(kind, GetType(Node)), Node)
        n.Kind = kind
        n.Up = up
        Return n
    End Function

    Public Shared Function Fail(hr As Integer, message As String) As COMException
        Return New COMException(message, hr)
    End Function

    ''' <summary>
    ''' Entry IDs in this stub are the 32 hex digits of a new GUID; the library's come from the
    ''' message store, are longer and encode the store's provider.
    ''' </summary>
    Public Shared Function NewId() As String
        Return Guid.NewGuid().ToString("N").ToUpperInvariant()
    End Function

    ''' <summary>The stand-in's folder: MAPISTUB_HOME, else MapiStub under the application-data folder.</summary>
    Public Shared Function Home() As String
        Dim folder = Environment.GetEnvironmentVariable("MAPISTUB_HOME")
        If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MapiStub")
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Function [Is](t As Type) As Boolean
        Return t.IsAssignableFrom(Kind)
    End Function

    Public Function Ancestor(t As Type) As Node
        Dim x = Up
        While x IsNot Nothing AndAlso Not x.Is(t)
            x = x.Up
        End While
        Return x
    End Function

    Public Function Nearest(t As Type) As Node
        Return If([Is](t), Me, Ancestor(t))
    End Function

    Public Function SessionNode() As Node
        Return Nearest(GetType(vbMAPI_Session))
    End Function

    Public Function [Get](name As String) As Object
        Dim value As Object = Nothing
        Bag.TryGetValue(name, value)
        Return value
    End Function

    Public Function Text(name As String) As String
        Return Convert.ToString([Get](name), CultureInfo.InvariantCulture)
    End Function

    Public Sub Adopt(name As String, n As Node)
        n.Up = Me
        n.Key = name
        Bag(name) = n
    End Sub

    ''' <summary>The object kept under name, made on first use.</summary>
    Public Function Child(name As String, Optional t As Type = Nothing) As Node
        Dim n = TryCast([Get](name), Node)
        If n Is Nothing Then
            n = Make(If(t, FindProperty(name).PropertyType), Nothing)
            Adopt(name, n)
        End If
        Return n
    End Function

    Private Function Interfaces() As IEnumerable(Of Type)
        Return {Kind}.Concat(Kind.GetInterfaces())
    End Function

    Public Function FindProperty(name As String) As PropertyInfo
        Return Interfaces().SelectMany(Function(t) t.GetProperties()).FirstOrDefault(Function(p) p.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function FindMethod(name As String) As MethodInfo
        Return Interfaces().SelectMany(Function(t) t.GetMethods()).FirstOrDefault(Function(m) m.Name = name)
    End Function

    Protected Overrides Function Invoke(targetMethod As MethodInfo, args As Object()) As Object
        Return Run(targetMethod.Name, args, targetMethod)
    End Function

    ''' <summary>Answers a member by name, as a caller's call through an interface does.</summary>
    Public Function Run(name As String, Optional args As Object() = Nothing, Optional m As MethodInfo = Nothing) As Object
        args = If(args, Array.Empty(Of Object)())
        m = If(m, FindMethod(name))
        Dim result As Object = Nothing
        If StoreMember(name, args, result) OrElse MailMember(name, args, m, result) OrElse MsgMember(name, args, result) OrElse
           ProfileMember(name, args, m, result) OrElse PropertyMember(name, args, m, result) Then Return result
        Return Generic(name, args, m)
    End Function

    Private Function Generic(name As String, args As Object(), m As MethodInfo) As Object
        Dim rt = If(m Is Nothing, GetType(Object), m.ReturnType)
        If name.StartsWith("set_") Then
            Bag(name.Substring(4)) = args(args.Length - 1)
            Changed()
            Return Nothing
        End If
        If name.StartsWith("add_") Then Handlers = [Delegate].Combine(Handlers, DirectCast(args(0), [Delegate])) : Return Nothing
        If name.StartsWith("remove_") Then Handlers = [Delegate].Remove(Handlers, DirectCast(args(0), [Delegate])) : Return Nothing
        Select Case name
            Case "GetEnumerator" : Return Elements.ToArray().GetEnumerator()
            Case "get_Count" : Return Elements.Count
            Case "get_Item" : Return Find(args(0))
            Case "Add" : Return AddElement(m, args)
            Case "Delete" : Remove() : Return Nothing
        End Select
        ' A method that no handler answered and that is not a property read does nothing and
        ' returns Nothing, whatever its declared return type, where the library carries it out.
        If Not name.StartsWith("get_") Then Return Nothing
        name = name.Substring(4)
        If rt.IsInterface AndAlso {"Parent", "Session", "Store", "Profile"}.Contains(name) Then Return Ancestor(rt)
        Dim value = [Get](name)
        If value IsNot Nothing Then Return Coerce(value, rt)
        If rt.IsInterface Then Return Child(name, rt)
        Return If(rt.IsValueType AndAlso rt IsNot GetType(Void), Activator.CreateInstance(rt), Nothing)
    End Function

    Private Shared Function Coerce(value As Object, rt As Type) As Object
        If rt Is GetType(Object) OrElse rt.IsInstanceOfType(value) Then Return value
        If rt.IsEnum Then Return [Enum].ToObject(rt, value)
        Return Convert.ChangeType(value, rt, CultureInfo.InvariantCulture)
    End Function

    Public Sub Raise(ParamArray args As Object())
        Handlers?.DynamicInvoke(args)
    End Sub

    ' Collections

    Public Function CollectionBase() As Integer
        Dim session = SessionNode()
        Return If(session Is Nothing, 0, CInt(If(session.Child("Options").Get("CollectionBase"), 0)))
    End Function

    ''' <summary>Item(number) from the session's CollectionBase; Item(string) by name, or subject for items.</summary>
    Public Function Find(key As Object) As Node
        Dim hit As Node = Nothing
        If TypeOf key Is String Then
            hit = Elements.FirstOrDefault(Function(e) {"Name", "Subject", "DisplayName", "FileName", "SendStamp"}.Any(
                Function(k) e.Text(k).Equals(CStr(key), StringComparison.OrdinalIgnoreCase)))
        Else
            Dim index = CInt(key) - CollectionBase()
            If index >= 0 AndAlso index < Elements.Count Then hit = Elements(index)
        End If
        If hit Is Nothing Then Throw Fail(NotFound, $"{Kind.Name}: no element {key}")
        Return hit
    End Function

    ''' <summary>Add's arguments go to the like-named properties of the new element.</summary>
    Public Function AddElement(m As MethodInfo, args As Object()) As Node
        Dim element = Make(m.ReturnType, Me)
        Dim parameters = m.GetParameters()
        For i = 0 To Math.Min(parameters.Length, args.Length) - 1
            If element.FindProperty(parameters(i).Name) IsNot Nothing Then element.Bag(parameters(i).Name) = args(i)
        Next
        Elements.Add(element)
        Changed()
        Return element
    End Function

    Public Sub Remove()
        If Up Is Nothing Then Return
        Up.Elements.Remove(Me)
        Up.Persist()
        Up.Changed()
    End Sub

    ' Files

    ''' <summary>Writes the store that holds this object to its file.</summary>
    Public Sub Persist()
        Dim store = Nearest(GetType(vbMAPI_Store))
        If store?.DiskPath IsNot Nothing Then store.ToXml().Save(store.DiskPath)
    End Sub

    ''' <summary>Writes the profile list, where this object is part of it.</summary>
    Public Sub Changed()
        Dim profiles = Nearest(GetType(vbMAPI_Profiles))
        If profiles?.DiskPath IsNot Nothing Then profiles.ToXml().Save(profiles.DiskPath)
    End Sub

    Public Function ToXml() As XElement
        Dim x As New XElement("n", New XAttribute("k", Kind.FullName))
        If Key IsNot Nothing Then x.SetAttributeValue("key", Key)
        For Each entry In Bag
            Dim value = entry.Value
            Dim n = TryCast(value, Node)
            If n IsNot Nothing Then
                If n.Up Is Me Then x.Add(n.ToXml())
                Continue For
            End If
            If TypeOf value Is [Enum] Then value = Convert.ToInt32(value)
            Dim typeName = If(TypeOf value Is Byte(), "Bytes", If(TypeOf value Is IConvertible, Type.GetTypeCode(value.GetType()).ToString(), Nothing))
            If typeName Is Nothing Then Continue For
            Dim written = If(TypeOf value Is Byte(), Convert.ToBase64String(DirectCast(value, Byte())),
                          If(TypeOf value Is Date, CDate(value).ToString("o"), Convert.ToString(value, CultureInfo.InvariantCulture)))
            x.Add(New XElement("v", New XAttribute("n", entry.Key), New XAttribute("t", typeName), written))
        Next
        For Each element In Elements
            x.Add(element.ToXml())
        Next
        Return x
    End Function

    Public Shared Function FromXml(x As XElement, up As Node) As Node
        Dim kind = If(GetType(vbMAPI_Session).Assembly.GetType(x.@k), GetType(Node).Assembly.GetType(x.@k))
        Dim n = Make(kind, up)
        n.Key = x.@key
        For Each c In x.Elements()
            If c.Name = "v" Then
                n.Bag(c.@n) = Scalar(c.@t, c.Value)
            Else
                Dim inner = FromXml(c, n)
                If inner.Key Is Nothing Then n.Elements.Add(inner) Else n.Bag(inner.Key) = inner
            End If
        Next
        Return n
    End Function

    Private Shared Function Scalar(type As String, written As String) As Object
        If type = "Bytes" Then Return Convert.FromBase64String(written)
        If type = "DateTime" Then Return Date.Parse(written, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
        Return Convert.ChangeType(written, [Enum].Parse(Of TypeCode)(type), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A deep copy, with an EntryID of its own, added to into where one is given.</summary>
    Public Function Copy(Optional into As Node = Nothing) As Node
        Dim c = FromXml(ToXml(), If(into, Up))
        If Bag.ContainsKey("EntryID") Then c.Bag("EntryID") = NewId()
        into?.Elements.Add(c)
        Return c
    End Function

    Public Iterator Function Descendants() As IEnumerable(Of Node)
        For Each n In Bag.Values.OfType(Of Node)().Where(Function(c) c.Up Is Me).Concat(Elements)
            Yield n
            For Each d In n.Descendants()
                Yield d
            Next
        Next
    End Function
End Class
