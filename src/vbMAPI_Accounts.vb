''' <summary>
''' Declares the COM collection of a session's accounts. It can be walked with For Each through
''' IEnumerable or indexed through the default Item member, and it also exposes the default mail
''' account and two dialog methods.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("31033273-2788-4D12-806B-1D226167A1A1")> _
Public Interface vbMAPI_Accounts
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' The key is declared As Object, so it is marshaled as a VARIANT and one member can accept
    ''' either a number or a string.
    ''' </summary>
    Default ReadOnly Property Item(ByVal IndexOrNameOrSendStamp As Object) As vbMAPI_Account

    ReadOnly Property Session() As vbMAPI_Session

    ReadOnly Property DefaultMailAccount() As vbMAPI_Account

    Overloads Sub DisplayAccountList(Optional ByVal ParentWindowHandle As Integer = 0, Optional ByVal ActiveTab As EnumAccountListTab = EnumAccountListTab.AccountListTab_Email)
    Overloads Sub DisplayNewAccountWizard(Optional ByVal ParentWindowHandle As Integer = 0)
End Interface
