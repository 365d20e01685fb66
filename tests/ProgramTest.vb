''' <summary>
''' Starts the stand-in instrument once for all tests, and gives the user's settings back after.
''' </summary>
<SetUpFixture>
Public Class InstrumentFixture

    ''' <summary>
    ''' The values under the settings key before any test ran; they are restored after the last
    ''' test.
    ''' </summary>
    Private ReadOnly settings As New Dictionary(Of String, Object)

    <OneTimeSetUp>
    Public Sub StartIt()
        ' CreateSubKey also creates the key when it is missing, so the snapshot works on a machine
        ' that has never run the program.
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SettingsKey.Substring(18))
            For Each name As String In key.GetValueNames()
                settings(name) = key.GetValue(name)
            Next
        End Using
        StartInstrument()
    End Sub

    <OneTimeTearDown>
    Public Sub StopIt()
        StopInstrument()
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SettingsKey.Substring(18))
            ' Values that the runs added are deleted, then every snapshot value is written back,
            ' so the key ends as it began.
            For Each name As String In key.GetValueNames().Where(Function(n) Not settings.ContainsKey(n))
                key.DeleteValue(name)
            Next
            For Each setting As KeyValuePair(Of String, Object) In settings
                key.SetValue(setting.Key, setting.Value)
            Next
        End Using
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
        ' A uniquely named folder for each test keeps one test's files out of the next.
        Folder = Path.Combine(Path.GetTempPath(), "caltest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        ' Paths without a folder here, such as the default C:\Data\, land in the working folder.
        Environment.CurrentDirectory = Folder
        ' Module-level state persists between tests in one process, so the open-file and sample
        ' arrays are emptied and the flags reset before the main window shows.
        ReDim FileManager(-1)
        ReDim SampleFiles(-1)
        isCollecting = -1
        DoTake5 = False
        cPredicting = 0
        SaveDirectory = Folder & Path.DirectorySeparatorChar
        ' Clears MRU1 to MRU4 so that every test starts from the same settings.
        For i As Integer = 1 To 4
            My.Computer.Registry.SetValue(SettingsKey, "MRU" & i, "")
        Next
        ' Points the program at the instrument that InstrumentFixture started on this machine.
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentHost", "127.0.0.1")
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", CStr(InstrumentPort))
        ' Drops any answers left over from an earlier test before new windows can consume them.
        ResetModals()
        Main.Show()
        Pump()
    End Sub

    <TearDown>
    Public Sub EndProgram()
        Pump()
        ' Gathered before disposal, which leaves nothing to inspect: a visible, non-modal form
        ' that does not take input counts as left without input.
        Dim disabled As String = String.Join(", ", Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso Not f.Modal AndAlso Not TakesInput(f)).Select(Function(f) f.Text))
        ' ToList takes a copy, since disposing a form removes it from OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Pump()
        ' Moves the working folder out of the test folder before deleting it.
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Folder, True)
        ' Read before ResetModals clears them, and asserted only after cleanup, so a failing test
        ' still leaves no windows or files behind.
        Dim unexpected As String = String.Join(" | ", UI.Unexpected)
        Dim pending As Integer = PendingAnswers
        ResetModals()
        Assert.AreEqual("", unexpected, "Windows nobody answered")
        Assert.AreEqual(0, pending, "Answers to windows that never opened")
        Assert.AreEqual("", disabled, "Windows left without input")
    End Sub

    ''' <summary>The document window the user works in.</summary>
    Protected ReadOnly Property Active As Form
        Get
            Return Main.ActiveMdiChild
        End Get
    End Property


#Region "Documents"

    ''' <summary>A .zod line: ID, 14 ODs, 2 temperatures, 12 constituents, 4 predictions, time.</summary>
    Public Shared Function SampleLine(ByVal id As String, ByVal level As Double, Optional ByVal con1 As Double = 0) As String
        Dim fields As New List(Of String) From {id}
        For i As Integer = 1 To 14
            ' Each OD is the level plus i/100, so level 2 gives 2.01 up to 2.14.
            fields.Add(CStr(level + i / 100))
        Next
        ' The two temperatures, then con1 as the first constituent.
        fields.AddRange({"0.25", "0.22", CStr(con1)})
        ' Fifteen zeros: constituents 2 to 12 and the four predictions.
        For i As Integer = 2 To 16
            fields.Add("0")
        Next
        fields.Add("12/16/2026 10:00:00 AM")
        Return String.Join(vbTab, fields)
    End Function

    Protected Function WriteZod(ByVal name As String, ByVal count As Integer) As String
        Dim fileName As String = Path.Combine(Folder, name)
        ' Samples S1 to S<count> at levels 1 to count, joined by CRLF with no trailing line break.
        File.WriteAllText(fileName, String.Join(vbCrLf, Enumerable.Range(1, count).Select(Function(i) SampleLine("S" & i, i))))
        Return fileName
    End Function

    Protected Function OpenZod(ByVal fileName As String, ByVal ParamArray thenAnswers() As Action(Of Form)) As FormODChart
        ' The file choice is queued first, then any answers for windows the opening raises, in the
        ' order given.
        OnModal(ChooseFile(fileName))
        For Each answer As Action(Of Form) In thenAnswers
            OnModal(answer)
        Next
        Menu("File", "Open...")
        Return CType(Active, FormODChart)
    End Function

    Protected Function Samples(ByVal view As Object) As SampleFile
        ' view is late bound, so any window with a FileIndex works, whether grid or plot.
        Return SampleFiles(FileManager(view.FileIndex).sIndex)
    End Function

    Protected Function IDs(ByVal view As Object) As String
        Dim s As SampleFile = Samples(view)
        ' SampleArray is read from index 1 to numSamples, giving the IDs comma-separated in file
        ' order.
        Return String.Join(",", Enumerable.Range(1, s.numSamples).Select(Function(i) s.SampleArray(i).ID))
    End Function

    ''' <summary>An answer to the window that asks for sample IDs: these, then a button.</summary>
    Protected Shared Function EnterIDs(ByVal ids As String, Optional ByVal button As String = "OK") As Action(Of Form)
        Return Sub(f)
                   CType(f, FormEnterSampleIDs).txtIDs.Text = ids
                   Click(f, button)
               End Sub
    End Function

    ''' <summary>An answer to Edit > Search's window: this ID, then OK.</summary>
    Protected Shared Function SearchFor(ByVal id As String) As Action(Of Form)
        Return Sub(f)
                   CType(f, FormEnterID).txtID.Text = id
                   Click(f, "OK")
               End Sub
    End Function

    Protected Function Footer(ByVal plot As FormODChart) As String
        ' The footer's text up to its first run of three spaces.
        Return plot.Chart.Titles(1).Text.Split({"   "}, StringSplitOptions.None)(0)
    End Function

#End Region

End Class
