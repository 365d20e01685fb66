''' <summary>
''' Optical data documents through the main window's File and Edit menus and the views' own
''' menus.
''' </summary>
Public Class DocumentTests
    Inherits ProgramTest

    <Test>
    Public Sub OpenShowsTheFileAndRefusesOthers()
        Dim good As String = WriteZod("good.zod", 3)
        ' A bad line and a valid S5 are appended after the three samples, so the read must stop at
        ' the bad line.
        File.AppendAllText(good, vbCrLf & "not a sample" & vbCrLf & SampleLine("S5", 5))
        Dim plot As FormODChart = OpenZod(good)
        Assert.AreEqual("S1,S2,S3", IDs(plot), "reading stops at a line that is not a sample")
        ' Samples are 1-based, so SampleArray(1) is S1.
        Assert.AreEqual(1.01, Samples(plot).SampleArray(1).OD(1), 0.000001)
        StringAssert.StartsWith("Sample 1 of 3", Footer(plot))
        Assert.IsFalse(FileManager(plot.FileIndex).Dirty)

        Dim wrong As String = Path.Combine(Folder, "wrong.zod")
        ' A tab-separated line with too few fields must be refused as having an incorrect format.
        File.WriteAllText(wrong, "S1" & vbTab & "1" & vbTab & "2")
        Dim message As New List(Of String)
        OpenZod(wrong, Press("OK", message))
        StringAssert.Contains("format is incorrect", message(0))
        ' The one window left is the plot of good.zod.
        Assert.AreEqual(1, Main.MdiChildren.Length, "the wrong file leaves no document")

        Dim gone As String = WriteZod("gone.zod", 1)
        ' SaveMRU places the file first in the recent list, which is why the menu item is "1 "
        ' followed by the path.
        Main.SaveMRU(gone)
        File.Delete(gone)
        OnModal(Press("OK", message))
        Menu("File", "1 " & gone)
        StringAssert.Contains("File not found", message(1))
        Assert.AreEqual(1, Main.MdiChildren.Length, "the missing file leaves no document")

        ' An empty file, as Save writes for a document without samples, opens as an empty document.
        Dim empty As String = Path.Combine(Folder, "empty.zod")
        ' A file of zero bytes must open with numSamples 0 rather than be refused.
        File.WriteAllText(empty, "")
        Assert.AreEqual(0, Samples(OpenZod(empty)).numSamples)
    End Sub

    <Test>
    Public Sub SaveAsThenOpenAgainGivesTheSameSamples()
        Dim plot As FormODChart = OpenZod(WriteZod("first.zod", 2))
        ' The working folder is gone, so a fixed path such as C:\Data\tmp.zod cannot be written.
        Dim gone As String = Directory.CreateDirectory(Path.Combine(Folder, "gone")).FullName
        Environment.CurrentDirectory = gone
        ' The current directory is deleted while it is still current, so only the full path from
        ' the file dialog can work.
        Directory.Delete(gone)
        Dim copy As String = Path.Combine(Folder, "copy.zod")
        OnModal(ChooseFile(copy))
        Menu("File", "Save As...")
        Assert.AreEqual(File.ReadAllText(Path.Combine(Folder, "first.zod")), File.ReadAllText(copy))
        ' SaveDirectory takes the folder of the chosen file with a trailing separator.
        Assert.AreEqual(Folder & Path.DirectorySeparatorChar, SaveDirectory)
        plot.Close()

        ' A new document saved twice, by Save and by Save As, each time to a new name.
        OnModal(Sub(f) Click(f, "Select"))
        ' New... shows a modal window, and its Select button is clicked by the registered handler.
        Menu("File", "New...")
        Clipboard.SetText(SampleLine("N1", 3))
        Menu("Edit", "Paste")
        ' Pasting makes the new document changed, which enables Save.
        Assert.IsTrue(MenuEnabled("File", "Save"))
        For Each name As String In {"new1.zod", "new2.zod"}
            OnModal(ChooseFile(Path.Combine(Folder, name)))
            ' The first pass uses Save because the new document has no file yet, so Save asks for
            ' a name. The second pass uses Save As.
            Menu("File", If(name = "new1.zod", "Save", "Save As..."))
            Assert.AreEqual(SampleLine("N1", 3), File.ReadAllText(Path.Combine(Folder, name)))
        Next
        ' After saving, Save is disabled until the document changes again.
        Assert.IsFalse(MenuEnabled("File", "Save"), "saved")

        ' The recent list now reads new2, new1, copy from the top, so new2 is item 1 and copy is
        ' item 3.
        Menu("File", "1 " & Path.Combine(Folder, "new2.zod"))
        Assert.AreEqual("N1", IDs(Active))
        Menu("File", "3 " & copy)
        Assert.AreEqual("S1,S2", IDs(Active))
    End Sub

    ' A number as the older software stores it: a 4-byte Microsoft Binary Format single.
    Private Shared Function MBF(ByVal value As Single) As Byte()
        ' An MBF single whose exponent byte is 0 is zero, so zero is written as four zero bytes.
        If value = 0 Then Return New Byte(3) {}
        Dim b() As Byte = BitConverter.GetBytes(value)
        ' MBF keeps the exponent in the last byte with a bias two greater than IEEE's 127. The
        ' exponent is therefore taken from IEEE's bits and 2 is added.
        Dim exponent As Integer = ((b(3) And &H7F) << 1 Or b(2) >> 7) + 2
        ' The sign moves to the top bit of the third byte, where IEEE keeps the exponent's lowest
        ' bit, and the mantissa bytes stay in place.
        Return {b(0), b(1), CByte((b(3) And &H80) Or (b(2) And &H7F)), CByte(exponent)}
    End Function

    ' Two samples in the older software's data file, with this first wavelength.
    Private Function OldDataFile(ByVal firstWave As Single) As String
        Dim data As New List(Of Byte)
        ' The 183 here matches the loop below, which writes one value for each wavelength from 850
        ' to 1032 inclusive.
        Dim header() As Single = {2, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 2, 183, firstWave, 1}
        For Each v As Single In header
            data.AddRange(MBF(v))
        Next
        For n As Integer = 1 To 2
            ' Each sample starts with its ID value, which is 101 or 102.
            data.AddRange(MBF(100 + n))
            For nm As Integer = 850 To 1032
                ' The OD at wavelength nm is n + (nm - 850)/1000. For example, sample 2 at 864 nm
                ' is 2.014.
                data.AddRange(MBF(n + (nm - 850) / 1000.0F))
            Next
            ' Two temperatures follow the ODs, then twelve constituents with the value 10n + c.
            data.AddRange(MBF(0.25)) : data.AddRange(MBF(0.5))
            For c As Integer = 1 To 12
                data.AddRange(MBF(10 * n + c))
            Next
        Next
        ' The file is named after its first wavelength, giving 850.dat and 852.dat.
        Dim fileName As String = Path.Combine(Folder, firstWave & ".dat")
        File.WriteAllBytes(fileName, data.ToArray())
        Return fileName
    End Function

    <Test>
    Public Sub ImportReadsTheOlderSoftwaresDataFile()
        Dim fileName As String = OldDataFile(850)
        Dim message As New List(Of String)
        ' The file starting at 852 nm is imported first and must be refused as not compatible.
        OnModal(ChooseFile(OldDataFile(852)))
        OnModal(Press("OK", message))
        Menu("File", "Import...")
        StringAssert.Contains("not compatible", message(0))
        Assert.IsEmpty(Main.MdiChildren, "a file of other wavelengths is not loaded")

        ' FileShare.None holds an exclusive lock, so the import cannot read the file and has to
        ' report an error.
        Using locked As New FileStream(fileName, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            OnModal(ChooseFile(fileName))
            OnModal(Press("OK", message))
            Menu("File", "Import...")
        End Using
        StringAssert.Contains("error has occured trying to import", message(1))
        Active.Close()

        ' The same 850 nm file imports normally once the lock is released.
        OnModal(ChooseFile(fileName))
        Menu("File", "Import...")
        Dim plot As FormODChart = CType(Active, FormODChart)
        Dim s As SampleFile = Samples(plot)
        Assert.AreEqual("101,102", IDs(plot))
        ' The first slot is 850 nm, so sample 2 reads 2 + 0/1000 = 2.
        Assert.AreEqual(2.0, s.SampleArray(2).OD(1), 0.0001)
        Assert.AreEqual(2.014, s.SampleArray(2).OD(2), 0.0001, "the slot of 864 nm")
        Assert.AreEqual(2.182, s.SampleArray(2).OD(14), 0.0001, "the slot of 1032 nm")
        Assert.AreEqual(0.5, s.SampleArray(1).Temp(2), 0.0001)
        ' Sample 1's second constituent is 10 * 1 + 2 = 12, and sample 2's twelfth is 10 * 2 + 12
        ' = 32.
        Assert.AreEqual(12, s.SampleArray(1).Con(2), 0.0001)
        Assert.AreEqual(32, s.SampleArray(2).Con(12), 0.0001)
        StringAssert.StartsWith("Sample 1 of 2", Footer(plot))
    End Sub

    <Test>
    Public Sub CutCopyAndPasteMoveSamplesThroughTheClipboard()
        Dim plot As FormODChart = OpenZod(WriteZod("a.zod", 3))
        ' Next focuses S2, which is the sample Copy takes.
        Menu("Plot", "Next")
        Menu("Edit", "Copy")
        Assert.AreEqual(SampleToString(FileManager(plot.FileIndex).sIndex, 2), Clipboard.GetText())
        ' Paste appends at the end of the file and moves the focus to the new sample.
        Menu("Edit", "Paste")
        Assert.AreEqual("S1,S2,S3,S2", IDs(plot))
        StringAssert.StartsWith("Sample 4 of 4", Footer(plot), "the pasted sample is shown")
        OnModal(Press("Yes"))
        ' Cut removes the focused sample, which is the pasted copy of S2 at position 4.
        Menu("Edit", "Cut")
        Assert.AreEqual("S1,S2,S3", IDs(plot))
        StringAssert.StartsWith("S2" & vbTab, Clipboard.GetText())

        Menu("Data", "Grid View")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        grid.Spread.ClearSelection()
        grid.Spread.Rows(0).Selected = True
        ' Rows 0 and 2 hold S1 and S3, so cutting them leaves only S2.
        grid.Spread.Rows(2).Selected = True
        OnModal(Press("Yes"))
        Menu("Edit", "Cut")
        Assert.AreEqual("S2", IDs(grid))
        Assert.AreEqual(1, grid.Spread.RowCount)
        Menu("Edit", "Paste")
        ' Paste appends the cut samples in the order they had in the file, after S2.
        Assert.AreEqual("S2,S1,S3", IDs(grid), "both cut samples come back, in file order")
        Assert.AreEqual("S3", grid.Spread.Rows(2).Cells(0).Value)
        StringAssert.EndsWith("of 3", Footer(plot), "the plot view of the file follows")
        Assert.IsTrue(FileManager(grid.FileIndex).Dirty)

        ' In a cell being edited, Copy and Cut take the selected text, which may be none.
        grid.Spread.CurrentCell = grid.Spread.Rows(0).Cells(0)
        grid.Spread.BeginEdit(False)
        Dim text As TextBox = CType(grid.Spread.EditingControl, TextBox)
        ' Selecting only the first character means Cut takes "S" and leaves "2" in the cell.
        text.Select(0, 1)
        Menu("Edit", "Cut")
        Assert.AreEqual("S", Clipboard.GetText())
        Assert.AreEqual("2", text.Text)
        ' With an empty selection, Cut and Copy leave the cell's text unchanged.
        text.Select(0, 0)
        Menu("Edit", "Cut")
        Assert.AreEqual("2", text.Text)
        Menu("Edit", "Copy")
        grid.Spread.CancelEdit()
    End Sub

    <Test>
    Public Sub DeleteRemovesTheFocusedOrSelectedSamples()
        Dim plot As FormODChart = OpenZod(WriteZod("d.zod", 4))
        Menu("Plot", "Next")
        ' Answering No at the confirmation must keep the focused S2.
        OnModal(Press("No"))
        Menu("Edit", "Delete")
        Assert.AreEqual("S1,S2,S3,S4", IDs(plot), "No keeps the sample")
        OnModal(Press("Yes"))
        Menu("Edit", "Delete")
        Assert.AreEqual("S1,S3,S4", IDs(plot))

        Menu("Data", "Grid View")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        grid.Spread.ClearSelection()
        ' Row 2 holds S4 after S2 was deleted, leaving S1 and S3.
        grid.Spread.Rows(2).Selected = True
        OnModal(Press("Yes"))
        Menu("Edit", "Delete")
        Assert.AreEqual("S1,S3", IDs(grid))
        StringAssert.EndsWith("of 2", Footer(plot))
    End Sub

    <Test>
    Public Sub MassDeleteRemovesTheSamplesWhoseIDsAreEntered()
        Dim plot As FormODChart = OpenZod(WriteZod("m.zod", 6))
        ' The IDs are split at commas and line breaks. S9 is absent and S2 is repeated, yet only
        ' S5 and S2 are removed.
        OnModal(EnterIDs("S5, S2" & vbCrLf & "S9" & vbCrLf & "S2"))
        OnModal(Press("Yes"))
        Menu("Edit", "Mass Delete...")
        Assert.AreEqual("S1,S3,S4,S6", IDs(plot))
        Assert.IsTrue(FileManager(plot.FileIndex).Dirty)

        OnModal(EnterIDs("S1", "Cancel"))
        Menu("Edit", "Mass Delete...")
        Assert.AreEqual("S1,S3,S4,S6", IDs(plot))

        Menu("Data", "Grid View")
        ' Dirty is cleared first so the assertion below shows that the grid view's Mass Delete
        ' sets it.
        FileManager(plot.FileIndex).Dirty = False
        OnModal(EnterIDs("S3"))
        OnModal(Press("Yes"))
        Menu("Edit", "Mass Delete...")
        Assert.AreEqual("S1,S4,S6", IDs(plot))
        Assert.IsTrue(FileManager(plot.FileIndex).Dirty, "also from the grid view")
    End Sub

    <Test>
    Public Sub SearchFocusesTheSampleOrSaysItIsAbsent()
        Dim plot As FormODChart = OpenZod(WriteZod("s.zod", 5))
        OnModal(SearchFor("S4"))
        Menu("Edit", "Search...")
        StringAssert.StartsWith("Sample 4 of 5", Footer(plot))
        ' Six series are the five samples plus the red focus line drawn last.
        Assert.AreEqual(6, plot.Chart.Series.Count, "the whole file is overlaid, with the focus on top")

        Dim message As New List(Of String)
        OnModal(SearchFor("S9"))
        OnModal(Press("OK", message))
        Menu("Edit", "Search...")
        StringAssert.Contains("Sample S9 is not present", message(0))

        Menu("Data", "Grid View")
        OnModal(SearchFor("S2"))
        Menu("Edit", "Search...")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        Assert.AreEqual(1, grid.Spread.SelectedRows.Count)
        ' The grid selects row index 1, which is S2 in a 0-based row list.
        Assert.AreEqual(1, grid.Spread.SelectedRows(0).Index)
    End Sub

    <Test>
    Public Sub EditingAConstituentCellChangesTheSample()
        OnModal(Sub(f) Click(f, "Select"))
        Menu("File", "New...")
        Clipboard.SetText(SampleLine("E1", 1) & vbCrLf & SampleLine("E2", 2))
        Menu("Edit", "Paste")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        FileManager(grid.FileIndex).Dirty = False
        ' The column index counts the ID column, 14 ODs and 2 temperatures, then 0-based steps to
        ' the third constituent: 1 + 14 + 2 + 3 - 1 = 19.
        Dim column As Integer = 1 + 14 + 2 + 3 - 1     ' Con 3
        grid.Spread.CurrentCell = grid.Spread.Rows(1).Cells(column)
        grid.Spread.BeginEdit(True)
        grid.Spread.EditingControl.Text = "12.5"
        grid.Spread.EndEdit()
        Pump()
        Assert.AreEqual(12.5, Samples(grid).SampleArray(2).Con(3))
        Assert.IsTrue(FileManager(grid.FileIndex).Dirty)
        Assert.AreEqual("CON: 3", grid.Spread.Columns(column).HeaderText)
    End Sub

    <Test>
    Public Sub NextPreviousOverlayShowAllAndClickMoveThroughThePlot()
        Dim plot As FormODChart = OpenZod(WriteZod("p.zod", 3))
        Assert.IsFalse(MenuEnabled("Plot", "Previous"))
        Menu("Plot", "Next")
        Menu("Plot", "Next")
        StringAssert.StartsWith("Sample 3 of 3", Footer(plot))
        Assert.IsFalse(MenuEnabled("Plot", "Next"), "at the end of the file")
        ' Without the overlay, only the current sample and the focus line are drawn.
        Assert.AreEqual(2, plot.Chart.Series.Count, "one sample and the focus")
        Menu("Plot", "Previous")
        StringAssert.StartsWith("Sample 2 of 3", Footer(plot))

        Menu("Plot", "Overlay")
        Menu("Plot", "Previous")
        StringAssert.StartsWith("Sample 1 of 3", Footer(plot))
        ' With the overlay on, moving back keeps each sample passed: two overlaid samples plus the
        ' focus make 3.
        Assert.AreEqual(3, plot.Chart.Series.Count, "the overlay grows with each sample passed")
        Menu("Plot", "Overlay")
        Assert.AreEqual(2, plot.Chart.Series.Count)

        Menu("Plot", "Show All")
        Assert.AreEqual(4, plot.Chart.Series.Count, "all three samples and the focus")
        Dim focus = plot.Chart.Series(plot.Chart.Series.Count - 1)
        ' The focus is the last series, and point index 4 is the fifth wavelength, matching OD(5)
        ' of the focused sample 1.
        Assert.AreEqual(Samples(plot).SampleArray(1).OD(5), focus.Points(4).YValues(0), 0.000001)
        Assert.AreEqual(Color.Red, focus.Color)

        ' A click on the line of the third sample focuses it.
        Dim area = plot.Chart.ChartAreas(0)
        ' Pixel positions are taken for the seventh wavelength and sample 3's OD there, then
        ' truncated to Integer for the mouse event.
        Dim x As Integer = area.AxisX.ValueToPixelPosition(Wavelength(7))
        Dim y As Integer = area.AxisY.ValueToPixelPosition(Samples(plot).SampleArray(3).OD(7))
        ' OnMouseClick is protected, so reflection is needed to raise a click at that pixel.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(plot.Chart, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
        StringAssert.StartsWith("Sample 3 of 3", Footer(plot))
    End Sub

    <Test>
    Public Sub ClosingAChangedDocumentAsksToSaveIt()
        Dim fileName As String = WriteZod("c.zod", 3)
        Dim plot As FormODChart = OpenZod(fileName)
        Menu("Data", "Grid View")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        grid.Spread.Rows(1).Selected = True
        OnModal(Press("Yes"))
        Menu("Edit", "Delete")

        ' Closing one of the two views must not ask to save, because the plot view still holds the
        ' document.
        grid.Close()
        Pump()
        Assert.AreEqual(1, Main.MdiChildren.Length, "no question while the plot view stays open")
        Dim message As New List(Of String)
        OnModal(Press("Yes", message))
        plot.Close()
        Pump()
        StringAssert.Contains("Do you want to save the changes?", message(0))
        ' Yes saves the file with one of its three samples deleted, leaving two lines.
        Assert.AreEqual(2, File.ReadAllLines(fileName).Length)
        Assert.IsEmpty(Main.MdiChildren)
        Assert.IsFalse(MenuEnabled("File", "Save As..."), "no document is open")
        ' Once both views are closed, the file's PlotView and GridView flags are both cleared.
        Assert.IsFalse(FileManager(plot.FileIndex).PlotView Or FileManager(plot.FileIndex).GridView)
    End Sub

End Class
