''' <summary>
''' Collection of signatures; For Each uses the inherited IEnumerable.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("38CA331D-E68F-40AE-B797-76B85F2D59FD")> _
Public Interface vbMAPI_OutlookSignatures
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer

    ' the manner that we return the item.  
    ' We can locaot it using a IndexOrName of
    '   o Index
    '   o Name
    Default ReadOnly Property Item(ByVal IndexOrName As Object) As vbMAPI_OutlookSignature

    ReadOnly Property Session() As vbMAPI_Session

    ReadOnly Property DefaultNewSignature() As vbMAPI_OutlookSignature
    ''' <summary>
    ''' Only the reply default is assignable; DefaultNewSignature is read-only, as on
    ''' vbMAPI_Account.
    ''' </summary>
    Property DefaultReplySignature() As vbMAPI_OutlookSignature
End Interface
