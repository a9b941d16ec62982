''' <summary>
''' Declares the COM collection of a message's recipients, enumerable with For Each and indexed by
''' number or name. Add takes no arguments and returns a new vbMAPI_Recipient whose settable fields
''' are then filled in.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("35BF620B-423B-4115-B9C6-EB2C083AE801")> _
Public Interface vbMAPI_Recipients
    Inherits System.Collections.IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal IndexOrName As Object) As vbMAPI_Recipient
    Function Add() As vbMAPI_Recipient
    Property Session() As vbMAPI_Session

End Interface
