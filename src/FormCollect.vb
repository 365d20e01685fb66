''' <summary>
''' Reads samples from the instrument into the document FormMain.SetCollectingDocs named, whose
''' samples are SampleFiles(isCollecting). With DoTake5 set, five readings of the sample are
''' averaged into one.
''' </summary>
Public Class FormCollect

    Private Sub FormCollect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = If(DoTake5, "Collect (Take 5)", "Collect")
        lblStatus.Text = ""
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' ods and sum hold indices 1 to numWavelengths + numTemps, the optical values then the
        ' temperatures; sum starts at zero and adds up every reading.
        Dim ods(32) As Double
        Dim sum(32) As Double
        Dim readings As Integer = If(DoTake5, 5, 1)
        Dim i As Integer
        For n As Integer = 1 To readings
            lblStatus.Text = "Reading " & n & " of " & readings
            ' DoEvents lets the status label repaint before CollectData waits on the instrument.
            Application.DoEvents()
            ' If any reading fails, nothing is stored and the partial sums are dropped;
            ' CollectData's link has already told the user why.
            If Not CollectData(ods) Then
                lblStatus.Text = ""
                Exit Sub
            End If
            For i = 1 To numWavelengths + numTemps
                sum(i) = sum(i) + ods(i)
            Next
        Next

        Dim s As New Sample
        ' Con(12) and Pred(4) are sized so that later writes to Con(1 to 12) and Pred(1 to 4) fit.
        ReDim s.OD(numWavelengths), s.Temp(numTemps), s.Con(12), s.Pred(4)
        s.ID = txtID.Text.Trim()
        ' Each value is the mean of the readings: with Take 5, ODs of 0.50, 0.52, 0.48, 0.51 and
        ' 0.49 sum to 2.50, so OD(i) is 0.50.
        For i = 1 To numWavelengths
            s.OD(i) = sum(i) / readings
        Next
        For i = 1 To numTemps
            s.Temp(i) = sum(numWavelengths + i) / readings
        Next
        s.SampleTime = Now.ToString()
        AddSample(s, isCollecting)
        FileManager(FormMain.collectingDoc).Dirty = True

        ' Only views of the collecting document change: a chart view appends just the new sample,
        ' while a grid view reloads its data.
        For Each view As Form In FormMain.MdiChildren
            If TypeOf view Is FormODChart AndAlso CType(view, FormODChart).FileIndex = FormMain.collectingDoc Then
                CType(view, FormODChart).AppendSample()
            ElseIf TypeOf view Is FormODGrid AndAlso CType(view, FormODGrid).FileIndex = FormMain.collectingDoc Then
                CType(view, FormODGrid).UpdateData()
            End If
        Next
        ' After AddSample, numSamples is the new sample's number.
        lblStatus.Text = "Sample " & SampleFiles(isCollecting).numSamples & " added."
        txtID.Text = ""
        txtID.Focus()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ' Every document may collect again.
    Private Sub FormCollect_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        isCollecting = -1
        DoTake5 = False
        For Each view As Object In FormMain.MdiChildren
            If TypeOf view Is FormODChart Or TypeOf view Is FormODGrid Then view.UpdateODMenus()
        Next
        Dim active As Object = FormMain.ActiveMdiChild
        ' The active view's UpdateODMenus is called again after the loop, so its call is the last
        ' one made.
        If TypeOf active Is FormODChart Or TypeOf active Is FormODGrid Then active.UpdateODMenus()
    End Sub

End Class
