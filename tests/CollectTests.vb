''' <summary>
''' Data > Collect and Take 5 with the stand-in instrument.
''' </summary>
Public Class CollectTests
    Inherits ProgramTest

    ''' <summary>
    ''' Single throws unless exactly one collect window is open, so every use of Collecting also
    ''' checks that only one collection runs.
    ''' </summary>
    Private Function Collecting() As FormCollect
        Return Application.OpenForms.OfType(Of FormCollect)().Single()
    End Function

    ''' <summary>
    ''' The ID must be typed before Read is clicked, and Pump runs after the click so the assertions
    ''' see the appended sample.
    ''' </summary>
    Private Sub ReadInto(ByVal ID As String)
        Collecting.txtID.Text = ID
        Click(Collecting, "Read")
        Pump()
    End Sub

    ' The first of the stand-in's spectra that, averaged over count readings in order, give these ODs.
    Private Function SpectraAveraged(ByVal s As Sample, ByVal count As Integer) As Integer
        Dim spectra As List(Of String()) = DataLines("spectra.txt")
        Return Enumerable.Range(0, spectra.Count).ToList().FindIndex(Function(k) Enumerable.Range(1, 14).All(Function(i) Math.Abs(Enumerable.Range(k, count).Average(Function(n) Val(spectra(n Mod spectra.Count)(i - 1))) - s.OD(i)) < 0.000001))
    End Function

    <Test>
    Public Sub CollectAppendsEachReadingAndBothViewsShowIt()
        Dim plot As FormODChart = OpenZod(WriteZod("c.zod", 1))
        Menu("Data", "Grid View")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        Menu("Data", "Collect")
        ReadInto("C1")
        ReadInto("C2")
        Assert.AreEqual("S1,C1,C2", IDs(plot))
        ' The first reading need not come from spectrum 0, so the test relies only on the second
        ' reading using the next spectrum.
        Dim first As Integer = SpectraAveraged(Samples(plot).SampleArray(2), 1)
        Assert.GreaterOrEqual(first, 0, "the ODs are the reading's")
        ' The second reading is the spectrum after the first, wrapping to 0 after the last line of
        ' spectra.txt.
        Assert.AreEqual((first + 1) Mod DataLines("spectra.txt").Count, SpectraAveraged(Samples(plot).SampleArray(3), 1))
        ' Field 15 of the spectrum line becomes the sample's Temp(2).
        Assert.AreEqual(Val(DataLines("spectra.txt")(first)(15)), Samples(plot).SampleArray(2).Temp(2), 0.000001)
        ' A reading carries no constituent values, so Con(1) stays 0.
        Assert.AreEqual(0, Samples(plot).SampleArray(2).Con(1))
        Assert.IsTrue(FileManager(plot.FileIndex).Dirty)
        ' The grid view gains both rows even though it was not the active view during the
        ' readings.
        Assert.AreEqual(3, grid.Spread.RowCount)
        Assert.AreEqual("C2", grid.Spread.Rows(2).Cells(0).Value)
        StringAssert.StartsWith("Sample 3 of 3", Footer(plot))
    End Sub

    <Test>
    Public Sub TakeFiveAppendsTheAverageOfFiveReadings()
        Dim plot As FormODChart = OpenZod(WriteZod("t.zod", 1))
        Menu("Data", "Take 5")
        ' Take 5 opens the same collect window under its own caption.
        Assert.AreEqual("Collect (Take 5)", Collecting.Text)
        ReadInto("T5")
        Assert.AreEqual("S1,T5", IDs(plot))
        ' A single Read under Take 5 appends one sample whose ODs are the mean of five consecutive
        ' spectra.
        Assert.GreaterOrEqual(SpectraAveraged(Samples(plot).SampleArray(2), 5), 0, "the ODs are the mean of five readings")
    End Sub

    <Test>
    Public Sub WithoutAnInstrumentNothingIsAppended()
        Dim plot As FormODChart = OpenZod(WriteZod("n.zod", 1))
        Menu("Data", "Collect")
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", "1")
        Dim message As New List(Of String)
        ' The handler must be in place before the Read, because the message box blocks until a
        ' button is pressed.
        OnModal(Press("OK", message))
        ReadInto("X1")
        StringAssert.Contains("does not answer", message.Single())
        Assert.AreEqual("S1", IDs(plot))
        Assert.IsFalse(FileManager(plot.FileIndex).Dirty)
    End Sub

    <Test>
    Public Sub ClosingCollectEnablesCollectAgain()
        OpenZod(WriteZod("one.zod", 1))
        Dim other As FormODChart = OpenZod(WriteZod("two.zod", 1))
        Menu("Data", "Collect")
        Assert.IsFalse(MenuEnabled("Data", "Collect"))
        ' This activates the first document, which is not the one collecting. Collect must still
        ' stay disabled there.
        Main.MdiChildren.First(Function(f) f IsNot other).Activate()
        Pump()
        Assert.IsFalse(MenuEnabled("Data", "Collect"), "one collection at a time")
        Click(Collecting, "Close")
        Pump()
        ' Closing the collect window resets isCollecting to -1, and that is what lets both
        ' documents offer Collect again.
        Assert.AreEqual(-1, isCollecting)
        Assert.IsTrue(MenuEnabled("Data", "Collect"))
        other.Activate()
        Pump()
        Assert.IsTrue(MenuEnabled("Data", "Collect"))
    End Sub

    <Test>
    Public Sub DownloadSavedSamplesAppendsTheInstrumentsSamplesInEitherView()
        Dim plot As FormODChart = OpenZod(WriteZod("d.zod", 1))
        Menu("Data", "Grid View")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        Menu("Data", "Download Saved Samples")
        ' The first field of each saved line is the sample's ID.
        Dim saved As String = String.Join(",", DataLines("saved.txt").Select(Function(l) l(0)))
        Assert.AreEqual("S1," & saved, IDs(grid))
        ' Four rows are S1 plus the three samples the assertions expect from saved.txt.
        Assert.AreEqual(4, grid.Spread.RowCount, "the grid shows them")
        Assert.IsTrue(FileManager(grid.FileIndex).Dirty)
        StringAssert.EndsWith("of 4", Footer(plot))

        plot.Activate()
        Menu("Data", "Download Saved Samples")
        ' A second download from the plot view appends the same samples again, giving 1 + 3 + 3 =
        ' 7, while the footer stays on sample 1.
        Assert.AreEqual("S1," & saved & "," & saved, IDs(plot))
        Assert.AreEqual("Sample 1 of 7", Footer(plot))
        grid.Activate()
        Pump()
        ' The grid view catches up with the second download only when it is activated.
        Assert.AreEqual(7, grid.Spread.RowCount, "the grid view is up to date when the user turns to it")
    End Sub

End Class
