' Stand-in for the Windows COM mail library whose interfaces src declares; not part of the product.

''' <summary>
''' The object the library hands a caller: it makes sessions and wraps Outlook items.
''' </summary>
Public Class Init
    Implements __vbMAPI_Init

    Private OptionBase As Long

    ''' <summary>There is no kernel32 here: the handles are taken as given.</summary>
    Public Sub Initialize(Kernel32Handle As IntPtr, GetProcAddressPtr As IntPtr, DefaultOptionBase As Long) Implements __vbMAPI_Init.Init
        OptionBase = DefaultOptionBase
    End Sub

    Public Function NewSession() As vbMAPI_Session Implements __vbMAPI_Init.NewSession
        Dim session = Node.Make(GetType(vbMAPI_Session), Nothing)
        session.Child("Options").Bag("CollectionBase") = OptionBase
        Return DirectCast(session, vbMAPI_Session)
    End Function

    ''' <summary>
    ''' Any object with MAPIOBJECT and Save stands for an Outlook item; an item of the stand-in is
    ''' one, its MAPIOBJECT being its own message.
    ''' </summary>
    Public Function NewOutlookWrapper(OutlookObject As Object, Optional NoSave As Boolean = False) As vbMAPI_MailItem Implements __vbMAPI_Init.NewOutlookWrapper
        Dim item = TryCast(OutlookObject, Node)
        Dim message As vbMAPI_MailItem
        Try
            message = TryCast(If(item IsNot Nothing, item.Run("get_MAPIOBJECT"), CallByName(OutlookObject, "MAPIOBJECT", CallType.Get)), vbMAPI_MailItem)
        Catch ex As MissingMemberException
            message = Nothing
        End Try
        If message Is Nothing Then Throw Node.Fail(Node.InvalidParameter, "the object gives no MAPIOBJECT message")
        If Not NoSave Then
            If item IsNot Nothing Then item.Run("Save") Else CallByName(OutlookObject, "Save", CallType.Method)
        End If
        Return message
    End Function
End Class
