''' <summary>
''' Lists the products downloaded from the instrument. OK makes the chosen one cPredicting.
''' </summary>
Public Class FormSelectProduct

    Private Sub FormSelectProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstProducts.Items.Clear()
        For i As Integer = 0 To UBound(cProds50)
            lstProducts.Items.Add((i + 1) & ". " & cProds50(i).pname.Trim(vbNullChar))
        Next
        ' cPredicting is 1-based: 3 selects index 2, and an unset 0 gives Math.Max(-1, 0), the
        ' first product.
        lstProducts.SelectedIndex = Math.Max(cPredicting - 1, 0)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, lstProducts.DoubleClick
        ' Converts the choice back to 1-based; a double-click on the list also confirms it.
        cPredicting = lstProducts.SelectedIndex + 1
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
