''' <summary>
''' Predicts the samples of the file FileManager(predPointer) with a product downloaded from the
''' instrument: OK fills Pred(1 to 4) of every sample through Calculate.
''' </summary>
Public Class FormPredictionSetup

    Private Sub FormPredictionSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An unnamed file is shown by its 1-based slot, so predPointer 0 reads "Document 1".
        lblFileName.Text = If(FileManager(predPointer).Name = "", "Document " & (predPointer + 1), FileManager(predPointer).Name)
        cboProduct.Items.Clear()
        ' When the products cannot be fetched, the dialog cancels during Load, and the link has
        ' already shown a message.
        If Not Get50ProductForPred(cProds50) Then
            DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        ' Every slot of cProds50 is listed, numbered 1 to 10, with the null characters trimmed
        ' from each name.
        For i As Integer = 0 To UBound(cProds50)
            cboProduct.Items.Add((i + 1) & ". " & cProds50(i).pname.Trim(vbNullChar))
        Next
        cboProduct.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim prod As Product50 = cProds50(cboProduct.SelectedIndex)
        Dim sIndex As Integer = FileManager(predPointer).sIndex
        For i As Integer = 1 To SampleFiles(sIndex).numSamples
            For k As Integer = 1 To 4
                ' Each sample gets four predictions, one per constituent of the product, from that
                ' constituent's Ks, slope and bias.
                SampleFiles(sIndex).SampleArray(i).Pred(k) = Calculate(SampleFiles(sIndex).SampleArray(i).OD, SampleFiles(sIndex).SampleArray(i).Temp, prod.con(k).kval, prod.con(k).slope, prod.con(k).bias)
            Next
        Next
        FileManager(predPointer).Dirty = True
        ' Every view of the samples is refreshed, and the chart views of this file are also
        ' switched to show the predictions.
        FormMain.UpdateODFiles(sIndex)
        For Each view As Form In FormMain.MdiChildren
            If TypeOf view Is FormODChart AndAlso CType(view, FormODChart).FileIndex = predPointer Then CType(view, FormODChart).ShowPredicted()
        Next
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
