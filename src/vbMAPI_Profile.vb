''' <summary>
''' Declares the COM interface for one profile. Its Name and IsDefault are settable and it can be
''' deleted. It leads to its services, and it opens either its global section or a section chosen by
''' UID string, both returned as vbMAPI_Properties.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
 System.Runtime.InteropServices.Guid("27E80728-D066-410E-81CD-7456CAD88DCA")> _
Public Interface vbMAPI_Profile
    Property Name() As String 'only needed for reading IF NOT set at time of "Add"
    Property IsDefault() As Boolean
    Sub Delete()
    ReadOnly Property Services() As vbMAPI_ProfileServices
    ReadOnly Property GlobalProfileSection() As vbMAPI_Properties
    Function OpenProfileSection(ByVal MapiUIDAsStr As String) As vbMAPI_Properties

End Interface
