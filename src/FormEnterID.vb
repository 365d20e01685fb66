''' <summary>
''' Asks for the ID of the sample to search for; OK puts it in IDSearch.
''' </summary>
Public Class FormEnterID

    Private Sub FormEnterID_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtID.Text = ""
        txtID.Focus()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        IDSearch = txtID.Text.Trim()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
