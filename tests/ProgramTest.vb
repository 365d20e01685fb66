''' <summary>
''' Starts the stand-in instrument once for all tests.
''' </summary>
<SetUpFixture>
Public Class InstrumentFixture

    <OneTimeSetUp>
    Public Sub StartIt()
        StartInstrument()
    End Sub

    <OneTimeTearDown>
    Public Sub StopIt()
        StopInstrument()
    End Sub

End Class

''' <summary>
''' Each test starts the program as My.Application does (FormMain, which shows Read Sample), with
''' no documents open, and ends with every window gone.
''' </summary>
Public MustInherit Class ProgramTest

    Protected Folder As String

    <SetUp>
    Public Sub StartProgram()
        Folder = Path.Combine(Path.GetTempPath(), "caltest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        ReDim FileManager(-1)
        ReDim SampleFiles(-1)
        isCollecting = -1
        DoTake5 = False
        cPredicting = 0
        SaveDirectory = Folder & Path.DirectorySeparatorChar
        For i As Integer = 1 To 4
            My.Computer.Registry.SetValue(SettingsKey, "MRU" & i, "")
        Next
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentHost", "127.0.0.1")
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", CStr(InstrumentPort))
        ResetModals()
        Main.Show()
        Pump()
    End Sub

    <TearDown>
    Public Sub EndProgram()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Pump()
        Dim unexpected As String = String.Join(" | ", UI.Unexpected)
        Dim pending As Integer = PendingAnswers
        ResetModals()
        Assert.AreEqual("", unexpected, "Windows nobody answered")
        Assert.AreEqual(0, pending, "Answers to windows that never opened")
    End Sub

    ''' <summary>The document window the user works in.</summary>
    Protected ReadOnly Property Active As Form
        Get
            Return Main.ActiveMdiChild
        End Get
    End Property

End Class
