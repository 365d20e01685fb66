''' <summary>
''' A dialog for choosing which kind of file to open. On load it picks the picture for the fifth
''' list entry from shared settings, and under one setting it adds a sixth "Saved Results" entry.
''' Selecting an entry shows its description. A double-click or the Select button turns the selected
''' index into a type code in the shared FileToOpen, and the dialog closes only when a code was set.
''' Cancel closes with FileToOpen still empty, as Shown left it.
''' </summary>
Public Class FormNewFile
    Private Sub FormNewFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When compliance is 1, the image depends on has2Channels and then product50Type;
        ' otherwise it depends on product, with a generic picture as the fallback.
        If (compliance = 1) Then

            If (has2Channels = False) Then
                lstFileType.Items(4).ImageKey = "genback2.bmp"
            ElseIf (product50Type = "50iQ") Then
                lstFileType.Items(4).ImageKey = "50iq.bmp"
            ElseIf (product50Type = "55i") Then
                lstFileType.Items(4).ImageKey = "genback2.bmp"
            Else
                lstFileType.Items(4).ImageKey = "50series.bmp"
            End If
            ' The count check stops a second load from adding a duplicate entry. The new item
            ' takes its group from item 4 and its image from item 1, so it sits beside the backup
            ' entry.
            If (lstFileType.Items.Count < 6 And allow_results_file = 0) Then
                lstFileType.Items.Add("Saved Results")
                lstFileType.Items(5).Group = lstFileType.Items(4).Group
                lstFileType.Items(5).ImageKey = lstFileType.Items(1).ImageKey

            End If
        Else
            Select Case product
                Case "AccuHarvest"
                    lstFileType.Items(4).ImageKey = "accuharvest.bmp"
                Case "ZX-440XL"
                    lstFileType.Items(4).ImageKey = "440.bmp"
                Case "ZX-101XL"
                    lstFileType.Items(4).ImageKey = "101xl.bmp"
                Case "ZX-101RZ"
                    lstFileType.Items(4).ImageKey = "rz.bmp"
                Case Else
                    lstFileType.Items(4).ImageKey = "genback1.bmp"
            End Select
        End If

    End Sub
    Private Sub FormNewFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Clearing FileToOpen here means that closing by Cancel or the window's close box leaves
        ' it empty, so the caller sees no choice.
        FileToOpen = ""
        Call lstFileType.Focus()
        ' Selecting the first item raises SelectedIndexChanged, so a description appears at once.
        lstFileType.Items(0).Selected = True
    End Sub
    Private Sub ChangeDescription(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFileType.SelectedIndexChanged
        ' SelectedIndexChanged also fires when the selection is cleared; the count check then
        ' keeps the previous text.
        If (lstFileType.SelectedItems.Count > 0) Then
            Select Case lstFileType.SelectedIndices(0)
                Case 0
                    lblDescription.Text = "Optical Data files (*.zod) store the optical readings and calculated results from the AccuLean IQ."
                Case 1
                    lblDescription.Text = "Constituent files (*.zcn) store the laboratory values for each constituent of a specific product."
                Case 2
                    lblDescription.Text = "K Values files (*.zks) store the calibration constants, or K Values, for a constituent."
                Case 3
                    lblDescription.Text = "Statistics files (*.zst) allow you to check the accuracy of the AccuLean IQ and show you any adjustments that need to be made."
                Case 4
                    lblDescription.Text = "Instrument Settings files (*.zbk), also known as Backup Files, contain all of the calibration" & _
                        " information stored in the AccuLean IQ."
                Case 5
                    lblDescription.Text = "Saved Results files (*.zrs) store the results saved in the AccuLean IQ."
                Case Else
                    lblDescription.Text = ""
            End Select
        End If
    End Sub
    Private Sub FileTypeChosen()
        If (lstFileType.SelectedItems.Count > 0) Then
            ' Indices match the description cases one to one. For example, index 5 exists only
            ' when the Saved Results entry was added, and it yields "ZRS".
            Select Case lstFileType.SelectedIndices(0)
                Case 0
                    FileToOpen = "OD"
                Case 1
                    FileToOpen = "CON"
                Case 2
                    FileToOpen = "KS"
                Case 3
                    FileToOpen = "STAT"
                Case 4
                    FileToOpen = "ZBK"
                Case 5
                    FileToOpen = "ZRS"
                Case Else
                    FileToOpen = ""
            End Select
        End If
        ' With nothing selected, FileToOpen keeps the empty value set in Shown, so the dialog
        ' stays open.
        If (FileToOpen <> "") Then
            Me.Close()
        End If
    End Sub
    Private Sub lstFileType_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFileType.DoubleClick
        FileTypeChosen()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without setting FileToOpen.
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        FileTypeChosen()
    End Sub
End Class
