''' <summary>
''' Copies the 12 values of each row of mergeCons into Con(1 to 12) of the samples of
''' SampleFiles(conPointer) with the same ID, then closes.
''' </summary>
Public Class FormMergeProgress

    ' The work starts once the window is up, so that it shows its progress.
    Private Sub FormMergeProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BeginInvoke(New MethodInvoker(AddressOf RunMerge))
    End Sub

    Private Sub RunMerge()
        Dim merged As Integer = 0
        lblStatus.Text = "Merging " & mergeConFile
        barProgress.Maximum = numMergeCons
        For r As Integer = 1 To numMergeCons
            For i As Integer = 1 To SampleFiles(conPointer).numSamples
                If SampleFiles(conPointer).SampleArray(i).ID = mergeCons(r).ID Then
                    For c As Integer = 1 To 12
                        SampleFiles(conPointer).SampleArray(i).Con(c) = mergeCons(r).Con(c)
                    Next
                    merged = merged + 1
                End If
            Next
            barProgress.Value = r
            Application.DoEvents()
        Next
        If merged > 0 Then
            For f As Integer = 0 To UBound(FileManager)
                If FileManager(f).sIndex = conPointer And (FileManager(f).GridView Or FileManager(f).PlotView) Then FileManager(f).Dirty = True
            Next
        End If
        Me.Close()
    End Sub

End Class
