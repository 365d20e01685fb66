''' <summary>
''' Wavelength selection aid for the file FileManager(OWLIndex): the correlation coefficient of
''' each filter (each wavelength's OD, then each temperature) with each constituent that has values
''' in the file, over the samples with a value for it.
''' </summary>
Public Class FormOWLS

    Private Sub FormOWLS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sIndex As Integer = FileManager(OWLIndex).sIndex
        Dim f, c, i As Integer
        Table.Columns.Clear()
        Table.Rows.Clear()
        For c = 1 To 12
            For i = 1 To SampleFiles(sIndex).numSamples
                If SampleFiles(sIndex).SampleArray(i).Con(c) <> 0 Then
                    Table.Columns.Add("Con" & c, "Con " & c)
                    Exit For
                End If
            Next
        Next
        ' A DataGridView takes no rows without columns: with no constituent values the table stays empty.
        If Table.Columns.Count = 0 Then Exit Sub
        For f = 1 To numWavelengths + numTemps
            Dim row As Integer = Table.Rows.Add()
            Table.Rows(row).HeaderCell.Value = FilterName(f)
            For Each column As DataGridViewColumn In Table.Columns
                c = CInt(column.Name.Substring(3))
                Dim x As New List(Of Double)
                Dim y As New List(Of Double)
                For i = 1 To SampleFiles(sIndex).numSamples
                    If SampleFiles(sIndex).SampleArray(i).Con(c) <> 0 Then
                        x.Add(FilterValue(SampleFiles(sIndex).SampleArray(i), f))
                        y.Add(SampleFiles(sIndex).SampleArray(i).Con(c))
                    End If
                Next
                Table.Rows(row).Cells(column.Index).Value = Correlation(x, y)
            Next
        Next
    End Sub

    ' Pearson's r, blank when either set does not vary.
    Private Function Correlation(ByVal x As List(Of Double), ByVal y As List(Of Double)) As String
        ' Compared on the data: the sums below of a constant set need not come to exactly 0.
        If x.Min() = x.Max() Or y.Min() = y.Max() Then Return ""
        Dim meanX As Double = x.Average()
        Dim meanY As Double = y.Average()
        Dim sxy, sxx, syy As Double
        For i As Integer = 0 To x.Count - 1
            sxy = sxy + (x(i) - meanX) * (y(i) - meanY)
            sxx = sxx + (x(i) - meanX) ^ 2
            syy = syy + (y(i) - meanY) ^ 2
        Next
        Return (sxy / Math.Sqrt(sxx * syy)).ToString("F4")
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
