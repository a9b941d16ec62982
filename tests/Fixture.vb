<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own stand-in folder (MAPISTUB_HOME) and sessions made as a caller makes them.
''' </summary>
Public MustInherit Class Fixture
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets a fresh temporary folder.
    ''' Dispose deletes that folder with everything written into it.
    ''' </summary>
    Protected ReadOnly Folder As String = Directory.CreateTempSubdirectory("mapistub").FullName

    Protected Sub New()
        ' The environment variable is process-wide. That is why the assembly attribute above turns
        ' off parallel test runs.
        Environment.SetEnvironmentVariable("MAPISTUB_HOME", Folder)
    End Sub

    Protected Shared Function NewSession(Optional collectionBase As Long = 1) As vbMAPI_Session
        Dim library As __vbMAPI_Init = New MapiStub.Init()
        library.Init(IntPtr.Zero, IntPtr.Zero, collectionBase)
        Return library.NewSession()
    End Function

    ''' <summary>
    ''' The ErrorCode of the thrown COMException must equal the expected HRESULT. This overload is
    ''' for calls that return nothing; the next one wraps a read that returns a value.
    ''' </summary>
    Protected Shared Sub AssertFails(hresult As Integer, action As Action)
        Assert.Equal(hresult, Assert.Throws(Of COMException)(action).ErrorCode)
    End Sub

    Protected Shared Sub AssertFails(hresult As Integer, read As Func(Of Object))
        Assert.Equal(hresult, Assert.Throws(Of COMException)(read).ErrorCode)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
