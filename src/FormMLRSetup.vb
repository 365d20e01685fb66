''' <summary>
''' Sets up a multiple-linear-regression run for the file at FileManager(mlrPointer). Load fills the
''' filter list with every wavelength plus one or two temperature entries, restores the twelve
''' constituent choices from the registry, and suggests a tumble count. OK copies the checked boxes
''' into the shared FilterOptions and ConOptions arrays, sets MLRFast and numTumbles, and hides this
''' form while FormMLRProgress runs. The main view is switched only if that run sets mlrSuccess.
''' Exclude lets FormEnterSampleIDs fill the shared IDList, which Load resets each time.
''' </summary>
Public Class FormMLRSetup
    Private numExcluded As Integer
    Private sampIndex As Integer
    Private Sub FormMLRSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim fileSplit() As String
        ' Only the part after the last backslash is shown, so a path like C:\data\run.txt displays
        ' as run.txt.
        fileSplit = Split(FileManager(mlrPointer).Name, "\")
        lblFileName.Text = fileSplit(UBound(fileSplit))

        sampIndex = FileManager(mlrPointer).sIndex
        lblNumSamples.Text = "Samples: " & SampleFiles(sampIndex).numSamples
        numExcluded = 0
        lblExcluded.Text = "Excluded: " & numExcluded
        ' With IDList reset to upper bound 0, the excluded count starts at 0.
        ReDim IDList(0)
        Dim i As Integer
        listFilters.Items.Clear()
        For i = 1 To numWavelengths
            listFilters.Items.Add(Wavelength(i))
            listFilters.SetItemCheckState(i - 1, CheckState.Checked)
        Next
        ' FilterOptions is indexed from 1, so the entries added here become its last one or two
        ' slots, after the wavelengths.
        If numTemps = 1 Then
            listFilters.Items.Add("AmbT")
            listFilters.SetItemCheckState(numWavelengths, CheckState.Checked)
        Else
            listFilters.Items.Add("SmpT")
            listFilters.SetItemCheckState(numWavelengths, CheckState.Checked)
            listFilters.Items.Add("AmbT")
            listFilters.SetItemCheckState(numWavelengths + 1, CheckState.Checked)
        End If
        listCons.Items.Clear()
        For i = 1 To 12
            listCons.Items.Add("Con " & i)
            ' Missing MLRCon keys are created as "0" so the read below always finds a value.
            If My.Computer.Registry.GetValue(SettingsKey, "MLRCon" & i, Nothing) Is Nothing Then
                My.Computer.Registry.SetValue(SettingsKey, "MLRCon" & i, "0")
            End If
            If Val(My.Computer.Registry.GetValue(SettingsKey, "MLRCon" & i, Nothing)) = 1 Then
                listCons.SetItemCheckState(i - 1, CheckState.Checked)
            End If
        Next
        ' At least one constituent stays checked, so the first is forced on when none was saved.
        If listCons.CheckedItems.Count = 0 Then
            listCons.SetItemCheckState(0, CheckState.Checked)
        End If
        boxFilters.Text = "Filters: " & listFilters.CheckedItems.Count
        boxCons.Text = "Constituents: " & listCons.CheckedItems.Count
        RadTypeFast.Checked = False
        radTypeSlow.Checked = True
        Dim tum As Double
        Dim intTum As Integer
        ' The suggested tumble count is 5% of the sample count, so 40 samples gives 2.
        tum = 0.05 * SampleFiles(sampIndex).numSamples
        intTum = tum
        If tum - intTum > 0.5 Then
            intTum = intTum + 1
        End If
        txtTumbles.Text = intTum
        txtTumbles.Select()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not IsNumeric(txtTumbles.Text) Then
            MsgBox("Invalid number of tumbles selected.", vbOKOnly + vbExclamation, "Error")
            txtTumbles.Select()
        Else
            Dim i As Integer
            ' List item i-1 maps to FilterOptions(i), covering the wavelengths and then the
            ' temperature entries.
            For i = 1 To numWavelengths + numTemps
                If listFilters.GetItemCheckState(i - 1) = CheckState.Checked Then
                    FilterOptions(i) = True
                Else
                    FilterOptions(i) = False
                End If
            Next
            For i = 1 To 12
                If listCons.GetItemCheckState(i - 1) = CheckState.Checked Then
                    ConOptions(i) = True
                    My.Computer.Registry.SetValue(SettingsKey, "MLRCon" & i, "1")
                Else
                    ConOptions(i) = False
                    My.Computer.Registry.SetValue(SettingsKey, "MLRCon" & i, "0")
                End If
            Next
            MLRFast = RadTypeFast.Checked
            numTumbles = txtTumbles.Text
            ' It is cleared first so that a true value left by an earlier run cannot trigger
            ' MLRView.
            mlrSuccess = False
            Me.Hide()
            FormMLRProgress.ShowDialog()
            If mlrSuccess Then
                FormMain.MLRView()
            End If
            ' Closed, not only hidden: Mono leaves the document windows disabled after a dialog
            ' that only hides itself.
            Me.Close()
        End If
    End Sub
    Private Sub listFilters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listFilters.SelectedIndexChanged
        boxFilters.Text = "Filters: " & listFilters.CheckedItems.Count
    End Sub
    Private Sub btnExclude_Click(sender As Object, e As EventArgs) Handles btnExclude.Click
        ' This tells FormEnterSampleIDs which sample file's IDs are being edited.
        IDListPointer = sampIndex
        FormEnterSampleIDs.ShowDialog()
        ' The upper bound of IDList is taken as the number of excluded samples.
        numExcluded = UBound(IDList)
        lblExcluded.Text = "Excluded: " & numExcluded
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
