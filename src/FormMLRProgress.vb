''' <summary>
''' Runs the reduction of FileManager(mlrPointer) for each constituent checked in FormMLRSetup,
''' showing its progress. Cancel sets mlrCancelled; when every constituent is done it sets
''' mlrSuccess and closes.
''' </summary>
Public Class FormMLRProgress

    ' The work starts once the window is up, so that it shows its progress.
    Private Sub FormMLRProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BeginInvoke(New MethodInvoker(AddressOf RunReduction))
    End Sub

    Private Sub RunReduction()
        Dim result As New MLRResult
        Dim cons As New List(Of Integer)
        For c As Integer = 1 To 12
            If ConOptions(c) Then cons.Add(c)
        Next
        mlrResults.Clear()
        barProgress.Maximum = cons.Count
        barProgress.Value = 0
        btnCancel.Enabled = True
        For Each c As Integer In cons
            lblStatus.Text = "Constituent " & c
            Application.DoEvents()
            If mlrCancelled Then Exit For
            If Not Reduce(FileManager(mlrPointer).sIndex, c, result) Then
                MsgBox("Constituent " & c & " cannot be reduced with the samples and filters chosen.", MsgBoxStyle.Exclamation, "Reduce")
                Exit For
            End If
            mlrResults.Add(result)
            barProgress.Value = mlrResults.Count
        Next
        mlrSuccess = Not mlrCancelled And mlrResults.Count = cons.Count
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mlrCancelled = True
        btnCancel.Enabled = False
    End Sub

End Class
