''' <summary>
''' Asks for sample IDs. OK turns them into their distinct positions in SampleFiles(IDListPointer),
''' kept in IDList(1 to n); IDs not in the file are left out.
''' </summary>
Public Class FormEnterSampleIDs

    Private Sub FormEnterSampleIDs_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtIDs.Text = ""
        txtIDs.Focus()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim positions As New List(Of Integer)
        For Each ID As String In txtIDs.Text.Split({vbCr, vbLf, ",", vbTab}, StringSplitOptions.RemoveEmptyEntries)
            Dim position As Integer = IsSampleInFile(ID.Trim(), IDListPointer)
            If position > 0 And Not positions.Contains(position) Then positions.Add(position)
        Next
        ReDim IDList(positions.Count)
        For i As Integer = 1 To positions.Count
            IDList(i) = positions(i - 1)
        Next
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
