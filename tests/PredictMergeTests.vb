''' <summary>
''' Data > Predict with the stand-in's products, and Data > Merge Constituents from a .zcn file.
''' </summary>
Public Class PredictMergeTests
    Inherits ProgramTest

    <Test>
    Public Sub PredictFillsEverySampleWithTheProductsFormula()
        ' Cancel in the prediction setup must leave every prediction at zero and the document not
        ' dirty.
        Dim plot As FormODChart = OpenZod(WriteZod("p.zod", 3))
        OnModal(Press("Cancel"))
        Menu("Data", "Predict")
        Assert.AreEqual(0, Samples(plot).SampleArray(2).Pred(1), "Cancel changes nothing")
        Assert.IsFalse(FileManager(plot.FileIndex).Dirty)

        ' A grid view is opened first so that the test can check it shows the new predictions.
        Menu("Data", "Grid View")
        Dim grid As FormODGrid = CType(Active, FormODGrid)
        OnModal(Sub(f)
                    ' Index 1 is the second product, whose four C lines come after the first
                    ' product's four; hence Skip(4).Take(4) below.
                    CType(f, FormPredictionSetup).cboProduct.SelectedIndex = 1
                    Click(f, "OK")
                End Sub)
        Menu("Data", "Predict")
        ' On each C line, field 2 is the slope, 3 the bias, 4 K0, 5 to 18 the OD coefficients, and
        ' 19 and 20 the two temperature coefficients.
        Dim cons As List(Of String()) = DataLines("products.txt").Where(Function(l) l(0) = "C").Skip(4).Take(4).ToList()
        For i As Integer = 1 To 3
            Dim s As Sample = Samples(plot).SampleArray(i)
            For k As Integer = 1 To 4
                Dim sum As Double = Val(cons(k - 1)(4))
                For n As Integer = 1 To 14
                    sum = sum + Val(cons(k - 1)(4 + n)) * s.OD(n)
                Next
                sum = sum + Val(cons(k - 1)(19)) * s.Temp(1) + Val(cons(k - 1)(20)) * s.Temp(2)
                ' Rebuilds each prediction from the file's coefficients and the sample's ODs and
                ' temperatures, allowing a tolerance of 1e-6.
                Assert.AreEqual(Val(cons(k - 1)(2)) * sum + Val(cons(k - 1)(3)), s.Pred(k), 0.000001)
            Next
        Next
        Assert.IsTrue(FileManager(plot.FileIndex).Dirty)
        ' The index counts the ID, 14 ODs, 2 temperatures, 12 constituents and two predictions,
        ' less one because it is zero-based: 30, which is Pred(2) of the first row.
        Assert.AreEqual(Samples(plot).SampleArray(1).Pred(2), CDbl(grid.Spread.Rows(0).Cells(1 + 14 + 2 + 12 + 2 - 1).Value), 0.000001)
        Assert.IsTrue(plot.Chart.Titles(0).Visible And plot.ShowPredictedToolStripMenuItem.Checked, "the plot view shows the predictions")
        StringAssert.Contains("P1: " & FormatNumber(Samples(plot).SampleArray(1).Pred(1), 1), plot.Chart.Titles(0).Text)
    End Sub

    Private Function WriteZcn(ByVal name As String, ByVal ParamArray rows() As String) As String
        Dim fileName As String = Path.Combine(Folder, name)
        ' Each row is an ID followed by 12 values c + n/10, where n is the ID's number: S3 gives
        ' 1.3 up to 12.3 and S1 gives 1.1 up to 12.1.
        File.WriteAllLines(fileName, rows.Select(Function(id) id & vbTab & String.Join(vbTab, Enumerable.Range(1, 12).Select(Function(c) CStr(c + Val(id.Substring(1)) / 10)))))
        Return fileName
    End Function

    <Test>
    Public Sub MergeCopiesTheValuesOfMatchingIDsAndSaves()
        Dim fileName As String = WriteZod("m.zod", 3)
        Dim plot As FormODChart = OpenZod(fileName)
        ' S9 matches no sample and S2 has no row, so only samples 1 and 3 take values.
        OnModal(ChooseFile(WriteZcn("lab.zcn", "S3", "S9", "S1")))
        Menu("Data", "Merge Constituents")
        Dim s As SampleFile = Samples(plot)
        Assert.AreEqual(1.1, s.SampleArray(1).Con(1), 0.000001)
        Assert.AreEqual(12.3, s.SampleArray(3).Con(12), 0.000001)
        Assert.AreEqual(0, s.SampleArray(2).Con(5), "S2 is not in the file")
        Assert.IsFalse(FileManager(plot.FileIndex).Dirty, "merged values are saved")
        ' Line index 2 is the third sample, which the saved file must hold exactly as
        ' SampleToString renders it.
        Assert.AreEqual(SampleToString(FileManager(plot.FileIndex).sIndex, 3), File.ReadAllLines(fileName)(2))
    End Sub

    <Test>
    Public Sub AnEmptyConstituentFileMergesNothing()
        Dim fileName As String = WriteZod("e.zod", 2)
        Dim before As String = File.ReadAllText(fileName)
        Dim plot As FormODChart = OpenZod(fileName)
        ' No IDs are passed, so the file is written with no lines.
        OnModal(ChooseFile(WriteZcn("empty.zcn")))
        Menu("Data", "Merge Constituents")
        Assert.AreEqual(0, Samples(plot).SampleArray(1).Con(1))
        Assert.AreEqual(before, File.ReadAllText(fileName))
        Assert.AreEqual(1, Main.MdiChildren.Length)
    End Sub

End Class
