''' <summary>
''' Checks the correlation table that Ctrl+Alt+O opens on a plot view. The first test writes a .zod
''' file in which the fifth filter's OD is a linear function of constituent 1, then opens it. Its
''' queued handler captures the grid and every row's first cell before closing the window. CtrlAltO
''' raises the key directly on the plot and then pumps messages, so the handler has run by the time
''' the asserts read what it captured. The second test checks that a document with no constituent
''' values gives a table with no columns, and that the document stays active and unchanged.
''' </summary>
Public Class OWLSTests
    Inherits ProgramTest

    <Test>
    Public Sub CtrlAltOShowsTheCorrelationOfEachFilterWithEachConstituent()
        ' A fixed seed gives the same random values on every run.
        Dim random As New Random(3)
        Dim lines As New List(Of String)
        For n As Integer = 1 To 12
            Dim con As Double = 10 + random.NextDouble() * 5
            ' At i = 5 the OD is 2 + con/10, linear in the constituent, so that filter correlates
            ' exactly 1; every other filter is random.
            Dim ods As IEnumerable(Of Double) = Enumerable.Range(1, 14).Select(Function(i) If(i = 5, 2 + con / 10, 2 + random.NextDouble()))
            ' Fields are the ID, 14 ODs, a sample temperature fixed at 0.22 (so its cell is
            ' blank), a random ambient temperature, Con 1, then 15 zeros for the other
            ' constituents and the predictions.
            lines.Add("O" & n & vbTab & String.Join(vbTab, ods) & vbTab & "0.22" & vbTab & (0.2 + random.NextDouble() / 10) & vbTab & con & String.Concat(Enumerable.Repeat(vbTab & "0", 15)) & vbTab & "now")
        Next
        File.WriteAllLines(Path.Combine(Folder, "owls.zod"), lines)
        Dim plot As FormODChart = OpenZod(Path.Combine(Folder, "owls.zod"))

        Dim table As DataGridView = Nothing
        Dim cells As New Dictionary(Of String, String)
        OnModal(Sub(f)
                    table = CType(f, FormOWLS).Table
                    For Each row As DataGridViewRow In table.Rows
                        cells(CStr(row.HeaderCell.Value)) = CStr(row.Cells(0).Value)
                    Next
                    Click(f, "Close")
                End Sub)
        CtrlAltO(plot)
        Assert.AreEqual(1, table.Columns.Count, "only Con 1 has values")
        Assert.AreEqual("Con 1", table.Columns(0).HeaderText)
        Assert.AreEqual(16, cells.Count, "each wavelength, SmpT and AmbT")
        Assert.AreEqual("1.0000", cells("906"), "OD at 906 nm follows Con 1 exactly")
        Assert.Less(Math.Abs(Val(cells("850"))), 0.99)
        Assert.AreEqual("", cells("SmpT"), "SmpT does not vary")
    End Sub

    <Test>
    Public Sub CtrlAltOOnADocumentWithoutConstituentValuesShowsAnEmptyTable()
        Dim plot As FormODChart = OpenZod(WriteZod("nocon.zod", 3))
        Dim columns As Integer = -1
        OnModal(Sub(f)
                    columns = CType(f, FormOWLS).Table.Columns.Count
                    Click(f, "Close")
                End Sub)
        CtrlAltO(plot)
        Assert.AreEqual(0, columns)
        Assert.AreSame(plot, Active)
        Assert.AreEqual(3, Samples(plot).numSamples)
    End Sub

    ' The key as the window receives it (Mono's SendKeys does not reach a window here).
    Private Sub CtrlAltO(ByVal plot As FormODChart)
        ' OnKeyDown is protected on Control, so it is reached by reflection, with the modifiers
        ' and the key combined in one Keys value.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(plot, {New KeyEventArgs(Keys.Control Or Keys.Alt Or Keys.O)})
        ' Lets the window handle the key and lets the queued handler open, read and close the
        ' table.
        Pump(500)
    End Sub

End Class
