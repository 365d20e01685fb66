''' <summary>
''' Data > Reduce: FormMLRSetup, the regression and the results window.
''' </summary>
Public Class ReduceTests
    Inherits ProgramTest

    ' Con 1 follows 2 + 3 * OD(1) - 1.5 * OD(5) + 4 * SmpT exactly, except for the outlier.
    Private Function RuleFile(ByVal count As Integer, Optional ByVal outlier As Integer = 0) As String
        ' A fixed seed makes every run produce the same file, so the coefficients are checked
        ' against known data.
        Dim random As New Random(5)
        Dim lines As New List(Of String)
        For n As Integer = 1 To count
            Dim od(14) As Double
            For i As Integer = 1 To 14
                od(i) = 2 + random.NextDouble()
            Next
            Dim smpT As Double = 0.2 + random.NextDouble() / 10
            ' The rule plus 5 on the outlier row only; with outlier 0 no row gets the extra 5.
            Dim con As Double = 2 + 3 * od(1) - 1.5 * od(5) + 4 * smpT + If(n = outlier, 5, 0)
            ' Fields are the ID, 14 ODs, SmpT, a random AmbT, Con 1, and 15 zeros for the other
            ' constituents and predictions.
            lines.Add("R" & n & vbTab & String.Join(vbTab, od.Skip(1)) & vbTab & smpT & vbTab & (0.2 + random.NextDouble() / 10) & vbTab & con & String.Concat(Enumerable.Repeat(vbTab & "0", 15)) & vbTab & "now")
        Next
        Dim fileName As String = Path.Combine(Folder, "rule.zod")
        File.WriteAllLines(fileName, lines)
        Return fileName
    End Function

    ' Runs Data > Reduce on constituent 1, with the filters given unchecked.
    Private Sub Reduce(ByVal tumbles As String, ByVal fast As Boolean, ByVal exclude As String, ByVal ParamArray unchecked() As Integer)
        OnModal(Sub(f)
                    Dim setup As FormMLRSetup = CType(f, FormMLRSetup)
                    For c As Integer = 0 To 11
                        ' Only constituent 1 stays checked.
                        setup.listCons.SetItemChecked(c, c = 0)
                    Next
                    For Each filter As Integer In unchecked
                        ' Filter numbers are 1-based: 3 is the 878 filter and 16 is AmbT.
                        setup.listFilters.SetItemChecked(filter - 1, False)
                    Next
                    setup.txtTumbles.Text = tumbles
                    setup.RadTypeFast.Checked = fast
                    setup.radTypeSlow.Checked = Not fast
                    If exclude <> "" Then
                        ' Queued before Exclude is clicked, because that click opens the ID
                        ' window.
                        OnModal(EnterIDs(exclude))
                        Click(setup, "Exclude")
                    End If
                    Click(setup, "OK")
                End Sub)
        Menu("Data", "Reduce")
    End Sub

    ' The results window's figure for a row, such as "K 850" or "Tumbled", of Con 1.
    Private Function Result(ByVal row As String) As String
        ' The newest MDI child is taken as the results window, and its only grid is read.
        Dim table As DataGridView = Main.MdiChildren.Last().Controls.OfType(Of DataGridView)().Single()
        Return table.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.HeaderCell.Value) = row).Cells("Con1").Value.ToString()
    End Function

    <Test>
    Public Sub AnExactRuleGivesItsCoefficientsBackAndUncheckedFiltersZero()
        OpenZod(RuleFile(30))
        ' Filters 3 and 16 are left out, and the rule uses neither, so the fit stays exact.
        Reduce("0", False, "", 3, 16)
        Assert.AreEqual(2, Val(Result("K0")), 0.00001)
        Assert.AreEqual(3, Val(Result("K 850")), 0.00001)
        Assert.AreEqual(-1.5, Val(Result("K 906")), 0.00001)
        Assert.AreEqual(0, Val(Result("K 864")), 0.00001)
        Assert.AreEqual(4, Val(Result("K SmpT")), 0.00001)
        Assert.AreEqual("0", Result("K 878"), "an unchecked filter")
        Assert.AreEqual("0", Result("K AmbT"), "an unchecked filter")
        Assert.AreEqual("1.0000", Result("R squared"))
        Assert.AreEqual("0.0000", Result("SEC"))
        Assert.AreEqual("30", Result("Samples"))
    End Sub

    <Test>
    Public Sub ATumbleDropsThePlantedOutlierFastAndSlow()
        Dim plot As FormODChart = OpenZod(RuleFile(30, 17))
        ' One fast tumble removes the worst-fitting sample, which is the planted R17.
        Reduce("1", True, "")
        Assert.AreEqual("R17", Result("Tumbled"))
        Assert.AreEqual("29", Result("Samples"))
        Assert.AreEqual(3, Val(Result("K 850")), 0.00001)
        ' The results window took over as the active child, so the document is brought back before
        ' reducing again.
        plot.Activate()
        Reduce("2", False, "")
        ' With two slow tumbles, R17 goes first and one more sample follows.
        StringAssert.StartsWith("R17, ", Result("Tumbled"))
        Assert.AreEqual("28", Result("Samples"))
    End Sub

    <Test>
    Public Sub AnExcludedSampleIsNotUsed()
        OpenZod(RuleFile(30, 4))
        ' R4 is excluded before the fit, so its outlier never enters and nothing needs tumbling.
        Reduce("0", True, "R4")
        Assert.AreEqual("29", Result("Samples"))
        Assert.AreEqual("", Result("Tumbled"))
        Assert.AreEqual(-1.5, Val(Result("K 906")), 0.00001)
    End Sub

    <Test>
    Public Sub AChangedDocumentIsReducedOnlyOnceSaved()
        ' Accepts the type dialog's default and gets a new, unsaved document.
        OnModal(Sub(f) Click(f, "Select"))
        Menu("File", "New...")
        Clipboard.SetText(SampleLine("U1", 1))
        Menu("Edit", "Paste")
        For Each view As String In {"Grid View", "Plot View"}
            If view = "Plot View" Then Menu("Data", view)
            ' Yes to saving first, then Cancel in the Save dialog; Reduce must stop there.
            OnModal(Press("Yes"))
            OnModal(Press("Cancel"))
            Menu("Data", "Reduce")
            Assert.IsEmpty(Unexpected, "no reduction when the Save dialog is cancelled")
        Next
    End Sub

    <Test>
    Public Sub ANonNumericTumbleCountIsRefused()
        OpenZod(RuleFile(20))
        Dim message As New List(Of String)
        OnModal(Sub(f)
                    CType(f, FormMLRSetup).txtTumbles.Text = "two"
                    ' Queued inside the handler, so it answers the message box that the OK click
                    ' raises.
                    OnModal(Press("OK", message))
                    Click(f, "OK")
                    ' The bad count keeps the setup open, so Cancel closes it.
                    Assert.IsTrue(f.Visible, "the setup stays open")
                    Click(f, "Cancel")
                End Sub)
        Menu("Data", "Reduce")
        StringAssert.Contains("Invalid number of tumbles", message.Single())
        Assert.AreEqual(1, Main.MdiChildren.Length, "no results")
    End Sub

End Class
