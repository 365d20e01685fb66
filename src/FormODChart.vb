#Region "Imports"

Imports System
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting

#End Region

''' <summary>
''' This is a plot view of one sample file. It shows the samples FileStart to FileEnd, with the
''' focused one drawn again in red on top.
''' </summary>
Public Class FormODChart

#Region "Form, Instantiation, and Variables"

    Public FileIndex As Integer  ' index to the FileManager array
    Public highlight As Boolean   ' has a valid file

    ''' <summary>
    ''' All three are 1-based. The view shows SampleArray(FileStart) to SampleArray(FileEnd), and
    ''' FileFocused is an offset inside that view. The focused sample is FileStart + FileFocused -
    ''' 1, so FileStart 4 with FileFocused 3 is sample 6. An empty file uses FileStart 1 and FileEnd
    ''' 0.
    ''' </summary>
    Dim FileStart As Integer        ' first sample to start drawing with
    Dim FileEnd As Integer          ' last sample to draw with
    Dim FileFocused As Integer      ' which sample selected
    Dim viewPred As Boolean         ' whether or not prediction is displayed
    Dim viewOverlay As Boolean      ' if the whole file is overlayed
    Dim dPointer As Integer

#End Region


#Region "Form Actions"

    ' Form Initialized
    '***********************************************************************************
    Private Sub FormODChart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The size is relative to the main window. A 1200 x 800 main form gives a 900 x 400 chart.
        Me.Width = Math.Floor(FormMain.Width * 0.75)
        Me.Height = Math.Floor(FormMain.Height * 0.5)

        ' Set the window name that is shown in the file tab
        If FileManager(FileIndex).Name = "" Then Me.Text = "Document " & (FileIndex + 1).ToString

        highlight = False   ' not being used yet
        Me.MdiParent = FormMain ' Set the window to be part of the MDI structure
        ' The hidden strip still merges into the MDI parent's menu. Data and Plot use MergeAction
        ' Insert at indexes 2 and 3.
        MenuStrip1.Visible = False   ' Disable local menus and let the Main Form's control them

        ' This is cleared on every load and is set only by the take-5 handler below.
        DoTake5 = False

        ' Set temporary variables
        dPointer = FileManager(FileIndex).sIndex

        ' dPointer must be set first, because SetChartDefaults reads SampleFiles(dPointer).
        ' SetChartDefaults must run before LoadData, because it initialises FileStart and FileEnd.
        SetChartDefaults()
        LoadData(FileStart, FileEnd)

        Me.DoubleBuffered = True
        ' KeyPreview lets the form receive PageUp, PageDown and Ctrl+Alt+O before the chart does.
        KeyPreview = True

        FileManager(FileIndex).PlotView = True ' This form is now viewing the file

        Debug.WriteLine("FIle Index = " & FileIndex)
    End Sub


    ' This sets items so not every function has to set them constantly
    '***********************************************************************************
    Private Sub SetChartDefaults()

        With Chart

            .Series.Clear()

            ' Set X axis to the wavelength range
            .ChartAreas(0).AxisX.Minimum = Wavelength(1)
            .ChartAreas(0).AxisX.Maximum = Wavelength(numWavelengths)

            ' Add Custom Labels
            For n As Integer = 1 To numWavelengths
                ' Each label spans 2 nm either side of a measured wavelength, so only measured
                ' wavelengths are labelled. For 900, the label covers 898 to 902.
                .ChartAreas(0).AxisX.CustomLabels.Add(Wavelength(n) - 2, Wavelength(n) + 2, Str(Wavelength(n)))
            Next n

        End With

        Dim tmpColors(1) As System.Drawing.Color
        tmpColors(0) = Drawing.Color.Blue
        Me.Chart.PaletteCustomColors = tmpColors

        FileStart = 1
        FileEnd = 1
        ' FileEnd 0 makes the view range 1..0 empty.
        If SampleFiles(dPointer).numSamples = 0 Then FileEnd = 0
        FileFocused = 1
        viewPred = False
        viewOverlay = False

    End Sub


    Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        UpdateODMenus()

    End Sub


    Public Sub UpdateODMenus()
        Debug.WriteLine("      Calling Menu Update from ZOD Plot View")
        FormMain.EnableMenus("zod", FileManager(FileIndex).Dirty, highlight)

        ' A value of -1 means no document is collecting. Collect sets it to this file's dPointer.
        If isCollecting > -1 Then
            CollectToolStripMenuItem.Enabled = False
        Else
            CollectToolStripMenuItem.Enabled = True
        End If

        If FileManager(FileIndex).GridView = True Then
            GridViewToolStripMenuItem.Enabled = False
        Else
            GridViewToolStripMenuItem.Enabled = True
        End If

        NextToolStripMenuItem.Enabled = True
        PreviousToolStripMenuItem.Enabled = True
        ' With fewer than 2 samples, neither direction is possible. Otherwise each item is
        ' disabled at its own end of the file.
        If SampleFiles(dPointer).numSamples < 2 Then
            NextToolStripMenuItem.Enabled = False
            PreviousToolStripMenuItem.Enabled = False
        Else
            If FileStart = 1 Then PreviousToolStripMenuItem.Enabled = False
            If FileEnd = SampleFiles(dPointer).numSamples Then NextToolStripMenuItem.Enabled = False
        End If

    End Sub


    Private Sub CollectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollectToolStripMenuItem.Click

        FormMain.SetCollectingDocs(FileIndex)
        isCollecting = dPointer

        CollectToolStripMenuItem.Enabled = False

        ' Show Collection Form

        FormCollect.Show()


    End Sub


    Private Sub GridViewToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridViewToolStripMenuItem.Click
        FormMain.GridView(FileIndex)
    End Sub


    Private Sub PredictToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PredictToolStripMenuItem.Click

        predPointer = FileIndex  ' Set which file it should use

        FormPredictionSetup.ShowDialog()

    End Sub


    Private Sub ReduceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReduceToolStripMenuItem.Click
        ' Reduction runs on a saved file, so unsaved changes must be written first or the
        ' reduction is dropped.
        If FileManager(FileIndex).Dirty Then
            Dim reply = MsgBox("File must be saved before reduction." & vbNewLine & vbNewLine & "Do you wish to save it now?", VB.MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text)
            If reply = MsgBoxResult.Yes Then
                SaveFile()
                If FileManager(FileIndex).Dirty Then Exit Sub
            Else
                Exit Sub
            End If
        End If

        mlrPointer = FileIndex
        mlrCancelled = False
        FormMLRSetup.ShowDialog()
    End Sub


    Private Sub DLoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DloadToolStripMenuItem.Click
        DownloadSavedSamples(dPointer)

        ' Downloaded samples are not on disk yet. The view restarts at the first sample.
        FileManager(FileIndex).Dirty = True

        FileStart = 1
        FileEnd = 1
        If SampleFiles(dPointer).numSamples = 0 Then FileEnd = 0
        FileFocused = 1

        LoadData(FileStart, FileEnd)
    End Sub


    Private Sub MergeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MergeToolStripMenuItem.Click
        Merge()
    End Sub


    ' Handles 'take 5' reading
    Private Sub take5_Clicked(sender As Object, e As EventArgs) Handles Take5ToolStripMenuItem.Click

        Dim clickedItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        ' Only a click that comes from a menu item starts a take-5 collection.
        If clickedItem IsNot Nothing Then
            DoTake5 = True
            FormMain.SetCollectingDocs(FileIndex)
            isCollecting = dPointer
            CollectToolStripMenuItem.Enabled = False
            FormCollect.Show()

        End If
    End Sub

#Region "Plot Menu"

    Private Sub OverlayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverlayToolStripMenuItem.Click
        If viewOverlay Then
            viewOverlay = False
            OverlayToolStripMenuItem.Checked = False
            If SampleFiles(dPointer).numSamples > 0 Then
                ' Leaving overlay collapses the view to the focused sample. FileStart 4 with
                ' FileFocused 3 becomes a one-sample view of sample 6.
                FileStart = FileStart + FileFocused - 1
                FileEnd = FileStart
                FileFocused = 1
                LoadData(FileStart, FileEnd)
            End If
        Else
            viewOverlay = True
            OverlayToolStripMenuItem.Checked = True
        End If
    End Sub


    Private Sub NextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextToolStripMenuItem.Click
        NextSamp()
    End Sub


    Private Sub PreviousToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousToolStripMenuItem.Click
        PrevSamp()
    End Sub


    Private Sub ShowAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllToolStripMenuItem.Click
        FileStart = 1
        FileEnd = SampleFiles(dPointer).numSamples
        viewOverlay = True
        OverlayToolStripMenuItem.Checked = True
        UpdateData()
    End Sub


    Private Sub ShowPredictedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowPredictedToolStripMenuItem.Click

        ' Toggle predicted view on/off
        If viewPred Then
            viewPred = False
            ShowPredictedToolStripMenuItem.Checked = False
            ' Turning the view on is left to SetFocused through SetHeaderStrings.
            Chart.Titles(0).Visible = False

        Else
            viewPred = True
            ShowPredictedToolStripMenuItem.Checked = True

        End If

        SetFocused()

    End Sub


#End Region


#End Region


#Region "File Menu"

    ' Open File
    '***********************************************************************************
    Public Sub Open(ByVal fileName As String)

        Dim sTmp As String                      'Temporary String

        If Not File.Exists(fileName) Then
            Me.Hide()
            MsgBox("File not found.", VB.MsgBoxStyle.Critical, "Error")
            Me.Close()
            Exit Sub
        End If

        ' Split filename
        Dim tmp() As String
        tmp = fileName.Split("\")

        ' Set the title of form to file name 
        Text = tmp(UBound(tmp))

        ' Open file, get first line to check length
        Dim objReader As System.IO.StreamReader
        objReader = New System.IO.StreamReader(fileName)
        sTmp = objReader.ReadLine


        ' The field count of the first line must equal ODFileSize(). Subtracting 1 on both sides
        ' compares tab counts, which is the same test. An empty file is a document without samples.
        If sTmp IsNot Nothing AndAlso sTmp.Split(vbTab).Length - 1 <> ODFileSize() - 1 Then

            Me.Hide()
            VB.MsgBox("ZOD file format is incorrect for this instrument.", MsgBoxStyle.Exclamation, "Incorrect File.")
            objReader.Close()
            objReader.Dispose()
            Me.Close()
        Else
            Do While Not sTmp Is Nothing
                ' Reading stops at the first line PasteSample rejects. Lines before it stay
                ' loaded.
                If Not PasteSample(sTmp, dPointer) Then Exit Do
                sTmp = objReader.ReadLine
            Loop

            objReader.Close()
            objReader.Dispose()

            ' The samples now match the file on disk.
            FileManager(FileIndex).Dirty = False
            FileManager(FileIndex).Name = fileName

            ' Set values
            FileStart = 1
            FileEnd = 1
            If SampleFiles(dPointer).numSamples = 0 Then FileEnd = 0
            FileFocused = 1

            ' Load File
            LoadData(FileStart, FileEnd)

        End If

    End Sub


    ' When form is closed check if file has been modified and prompt to save
    '***********************************************************************************
    Private Sub ClosingForm(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

        ' No save prompt appears while a grid view of this file is open.
        If FileManager(FileIndex).Dirty And Not FileManager(FileIndex).GridView Then

            If MsgBox("The document has been changed." & vbNewLine & vbNewLine & _
                       "Do you want to save the changes?", VB.MsgBoxStyle.YesNo Or VB.MsgBoxStyle.Question, Text) = MsgBoxResult.Yes Then

                SaveFile()

            End If
        End If

        FileManager(FileIndex).PlotView = False
        FileManagerClose(FileIndex)

        ' This form still counts among MdiChildren, so 1 means it is the last one. The menus then
        ' go back to the no-document state.
        If FormMain.MdiChildren.Length = 1 Then
            Me.Hide()
            FormMain.EnableMenus("", False, highlight)
        End If
    End Sub

    ' Save file just saves it
    '***********************************************************************************
    Public Sub SaveFile()

        ' A name shorter than 4 characters is treated as a document never saved.
        If Len(FileManager(FileIndex).Name) < 4 Then
            ' File hasn't been saved before
            With SaveFileDialog
                ' Get file(s)
                .AddExtension = True
                .DefaultExt = "zod"
                .FileName = ""
                .Filter = "Optical Data Files (*.zod) | *.zod"
                .InitialDirectory = SaveDirectory

                If .ShowDialog = DialogResult.OK Then

                    If Directory.Exists(SaveDirectory) = False Then
                        System.IO.Directory.CreateDirectory(SaveDirectory)
                    End If

                    ' The temporary copy is written first, to SaveDirectory, made just above. Only
                    ' the second call updates the MRU list, SaveDirectory, the title and Dirty.
                    SaveTheFile(SaveDirectory & "tmp.zod", True)
                    SaveTheFile(.FileName)

                End If
            End With

        Else
            SaveTheFile(FileManager(FileIndex).Name)
        End If

    End Sub

    ' Prompt for filename
    '***********************************************************************************
    Public Sub SaveAs()

        With SaveFileDialog
            ' Get file(s)
            .AddExtension = True
            .DefaultExt = "zod"
            .FileName = ""
            .Filter = "Optical Data Files (*.zod) | *.zod"
            .InitialDirectory = SaveDirectory

            If .ShowDialog = DialogResult.OK Then
                If Directory.Exists(SaveDirectory) = False Then
                    System.IO.Directory.CreateDirectory(SaveDirectory)
                End If

                SaveTheFile(SaveDirectory & "tmp.zod", True)
                SaveTheFile(.FileName)
            End If
        End With
    End Sub

    ' Save ZOD File
    '***********************************************************************************
    Public Sub SaveTheFile(ByVal fileName As String, Optional tempFile As Boolean = False)
        ' Name is set even for the temporary copy. The last SaveTheFile call must therefore be the
        ' real file name.
        FileManager(FileIndex).Name = fileName

        ' An existing file is overwritten.
        Dim sw As New StreamWriter(fileName, False)
        Dim tmp

        Dim tmpfilename As String
        tmpfilename = fileName
        Debug.Write(fileName)

        ' Each row holds the ID, numWavelengths OD values, numTemps temperatures, 12 constituents,
        ' 4 predictions and SampleTime. With 10 wavelengths and 2 temperatures, that is 30 fields.
        ' Open rejects files whose first line has a different count from ODFileSize().
        For Sample As Integer = 1 To SampleFiles(dPointer).numSamples
            tmp = SampleFiles(dPointer).SampleArray(Sample).ID & vbTab
            ' OD
            For Wave As Integer = 1 To numWavelengths
                tmp = tmp & SampleFiles(dPointer).SampleArray(Sample).OD(Wave) & vbTab
            Next
            For Temps As Integer = 1 To numTemps
                tmp = tmp & SampleFiles(dPointer).SampleArray(Sample).Temp(Temps) & vbTab
            Next
            ' Constituents
            For Con As Integer = 1 To 12
                tmp = tmp & SampleFiles(dPointer).SampleArray(Sample).Con(Con) & vbTab
            Next
            ' Predicted
            For Pred As Integer = 1 To 4
                tmp = tmp & SampleFiles(dPointer).SampleArray(Sample).Pred(Pred) & vbTab
            Next
            ' Additional
            tmp = tmp & SampleFiles(dPointer).SampleArray(Sample).SampleTime
            ' There is no newline after the last row, so the file has no trailing empty line.
            If Sample < SampleFiles(dPointer).numSamples Then
                tmp = tmp & vbNewLine
            End If
            sw.Write(tmp)
        Next
        sw.Close()

        ' Temporary saves leave the MRU list, SaveDirectory, the title and Dirty untouched.
        If tempFile = False Then

            FormMain.SaveMRU(fileName)

            Dim tmpsplit() As String
            tmpsplit = fileName.Split(Path.DirectorySeparatorChar)
            fileName = ""
            ' This rebuilds the directory with a trailing separator and drops the file name.
            ' "D:\a\b.zod" becomes "D:\a\".
            For part As Integer = 0 To UBound(tmpsplit) - 1
                fileName = fileName & tmpsplit(part) & Path.DirectorySeparatorChar
            Next

            SaveDirectory = fileName
            My.Computer.Registry.SetValue(SettingsKey, "SaveDirectory", SaveDirectory)

            ' Set document details
            Text = tmpfilename

            FileManager(FileIndex).Dirty = False

            ' Disable Save on menus
            FormMain.EnableMenus("zod", False, highlight)


        End If

    End Sub

    ' Print
    '***********************************************************************************
    Public Sub Print()

    End Sub

#End Region

#Region "Load and Update Graphs"

    ' Loads file
    '***********************************************************************************
    Private Sub LoadData(ByVal fStart As Integer, ByVal fEnd As Integer)

        Debug.Print("Filestart: " & FileStart & "   FileEnd: " & FileEnd)
        Dim i, j As Integer

        ' If there are no samples then reset and exit.
        If SampleFiles(dPointer).numSamples < 1 Then
            Chart.Titles(0).Visible = False
            Chart.Titles(1).Visible = False
            Chart.Series.Clear()
            highlight = False
            UpdateODMenus()
            Exit Sub
        Else
            highlight = True
        End If

        Cursor = Cursors.WaitCursor


        ' For each Sample, initilize the Series coorilating to the Samples Index
        For i = fStart To fEnd
            ' Series are named by their view position (Str(1) = " 1"), not by sample number, so
            ' scrolling reuses existing series.
            If Chart.Series.IsUniqueName(Str(i - fStart + 1)) Then Chart.Series.Add(Str(i - fStart + 1))
            Chart.Series(Str(i - fStart + 1)).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

            Chart.Series(Str(i - fStart + 1)).Points.Clear()

            ' for each wavelength, add its OD to the ..add (x,y) relating to the sample number (i)
            For j = 1 To numWavelengths
                Chart.Series(Str(i - fStart + 1)).Points.AddXY(Wavelength(j), SampleFiles(dPointer).SampleArray(i).OD(j))
            Next j
        Next i

        ' Remove Unused Series
        For i = (fEnd - fStart + 2) To Chart.Series.Count
            ' The loop bound is fixed when the loop starts, so removals do not shorten it. A view
            ' going from 5 samples to 2 removes series " 3" to " 6", and SetFocused then re-adds "
            ' 3" as the focus series.
            If Not Chart.Series.IsUniqueName(Str(i)) Then Chart.Series.Remove(Chart.Series(Str(i)))
        Next


        Chart.ResetAutoValues()

        ' This must run before SetDataStyles, which colours the focus series that SetFocused
        ' creates.
        SetFocused()

        SetDataStyles()

        Cursor = Cursors.Arrow

        UpdateODMenus()

    End Sub


    ' Displays Wavelength Indicators
    '***********************************************************************************
    Private Sub ChartPostPaint(ByVal sender As Object, ByVal e As DataVisualization.Charting.ChartPaintEventArgs) Handles Chart.PostPaint
        ' Any exception while drawing the ticks is dropped, so the paint itself carries on.
        Try
            If SampleFiles(dPointer).numSamples > 0 Then
                ' For each Wavelength location and scale, plot an indentifier at the bottoom of the graph
                Dim g As Graphics = e.ChartGraphics.Graphics
                Dim GPos As Integer
                ' This is the pixel row where the X axis crosses. A 10-pixel tick is drawn at each
                ' wavelength.
                GPos = Chart.ChartAreas(0).AxisY.ValueToPixelPosition(Chart.ChartAreas(0).AxisY.Crossing)
                For i = 1 To numWavelengths
                    ' Verification lines
                    g.DrawLine(Pens.Black, Chart.ChartAreas(0).AxisX.ValueToPixelPosition(Wavelength(i)), GPos - 5, _
                               Chart.ChartAreas(0).AxisX.ValueToPixelPosition(Wavelength(i)), GPos + 5)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub


    ' Updates the graph to relate to new data added
    ' Updates Lable data
    '***********************************************************************************
    Public Sub UpdateData()
        ' Title
        If FileManager(FileIndex).Name <> "" Then Me.Text = FileManager(FileIndex).Name

        ' Check that Start/Stop aren't too high
        If FileStart > SampleFiles(dPointer).numSamples Then FileStart = SampleFiles(dPointer).numSamples
        ' If the file is empty, both bounds become 0 and LoadData takes its empty path.
        If FileEnd > SampleFiles(dPointer).numSamples Then FileEnd = SampleFiles(dPointer).numSamples
        If FileFocused > (FileEnd - FileStart + 1) Then
            FileFocused = (FileEnd - FileStart + 1)
        End If

        LoadData(FileStart, FileEnd)
    End Sub


    ' Sets the focused sample
    '***********************************************************************************
    Public Sub SetFocused()
        ' Each sample is numbered 1 throu FileEnd - Filestart + 1
        Debug.Print(FileFocused.ToString)
        If SampleFiles(dPointer).numSamples < 1 Then
            ' do nothing
        Else
            If FileFocused < 1 Then FileFocused = 1  'probably unnecessary
            ' A focus outside the view falls back to the first sample in view, not the last.
            If FileFocused > (FileEnd - FileStart + 1) Then FileFocused = 1
            ' The focus series is named one past the view count. With 3 samples in view it is "
            ' 4".
            If Chart.Series.IsUniqueName(Str(FileEnd - FileStart + 2)) Then
                Chart.Series.Add(Str(FileEnd - FileStart + 2))
            Else
                Chart.Series(Str(FileEnd - FileStart + 2)).Points.Clear()
            End If

            Chart.Series(Str(FileEnd - FileStart + 2)).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

            For i = 1 To numWavelengths
                Chart.Series(Str(FileEnd - FileStart + 2)).Points.AddXY(Wavelength(i), SampleFiles(dPointer).SampleArray(FileStart + FileFocused - 1).OD(i))
            Next

            If viewPred Then SetHeaderStrings(FileStart + FileFocused - 1) ' populate Prediction strings
            SetFooterStrings(FileStart + FileFocused - 1)  ' populate detail strings
        End If
    End Sub


    ' Sets the colors/width for the displayed lines
    '***********************************************************************************
    Public Sub SetDataStyles()
        Dim i As Integer
        For i = 1 To (FileEnd - FileStart + 1)
            Chart.Series(Str(i)).Color = Drawing.Color.Blue
            Chart.Series(Str(i)).BorderWidth = 1
            Chart.Series(Str(i)).MarkerSize = 2
            Chart.Series(Str(i)).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
            Chart.Series(Str(i)).MarkerColor = Drawing.Color.DarkGreen
        Next
        Chart.Series(Str(FileEnd - FileStart + 2)).Color = Drawing.Color.Red
        Chart.Series(Str(FileEnd - FileStart + 2)).BorderWidth = 2
        ' After the loop, i equals the view count + 1, so these three lines style the focus
        ' series.
        Chart.Series(Str(i)).MarkerSize = 2
        Chart.Series(Str(i)).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        Chart.Series(Str(i)).MarkerColor = Drawing.Color.DarkGreen
    End Sub


    ' Sets the Prediction labels
    '***********************************************************************************
    Private Sub SetHeaderStrings(ByVal index As Integer)
        ' Title
        With Chart.Titles(0)
            ' Predictions are shown with one decimal place.
            .Text = "Predicted Values:     P1: " & FormatNumber(SampleFiles(dPointer).SampleArray(index).Pred(1), 1) & _
                    "  P2: " & FormatNumber(SampleFiles(dPointer).SampleArray(index).Pred(2), 1) & _
                    "  P3: " & FormatNumber(SampleFiles(dPointer).SampleArray(index).Pred(3), 1) & _
                    "  P4: " & FormatNumber(SampleFiles(dPointer).SampleArray(index).Pred(4), 1)
        End With

        Chart.Titles(0).Visible = True
    End Sub


    ' Sets the footer Sample information
    '***********************************************************************************
    Private Sub SetFooterStrings(ByVal index As Integer)

        ' This shows Temp1 and Temp2
        With Chart.Titles(1)
            .Text = "Sample " & (FileStart + FileFocused - 1) & " of " & SampleFiles(dPointer).numSamples & _
        "   Temperature: " & FormatNumber(SampleFiles(dPointer).SampleArray(index).Temp(1) * 100, 2) & " / " & FormatNumber(SampleFiles(dPointer).SampleArray(index).Temp(2) * 100, 2) & _
         vbCrLf & "ID: " & SampleFiles(dPointer).SampleArray(index).ID & _
        "   Sample Time: " & SampleFiles(dPointer).SampleArray(index).SampleTime
        End With

        Chart.Titles(1).Visible = True

    End Sub


    ' Appends a sample to an open window
    '***********************************************************************************
    Public Sub AppendSample()
        ' In overlay mode the view extends to include the new sample and focuses it. Otherwise
        ' only the new sample is shown.
        If viewOverlay Then
            If FileStart < 1 Then FileStart = 1
            FileEnd = SampleFiles(dPointer).numSamples
            FileFocused = (FileEnd - FileStart + 1)
            LoadData(FileStart, FileEnd)
        Else
            FileFocused = 1
            FileStart = SampleFiles(dPointer).numSamples
            FileEnd = SampleFiles(dPointer).numSamples
            LoadData(FileStart, FileEnd)
        End If
    End Sub

    ' Turns on Predicted View
    ' called when a prediction is run
    '***********************************************************************************
    Public Sub ShowPredicted()
        viewPred = True
        ShowPredictedToolStripMenuItem.Checked = True
        SetFocused()
    End Sub

#End Region

#Region "Sample Manipulation"

    ' Next Sample
    '***********************************************************************************
    Private Sub NextSamp()

        ' check if it is viewing the top most already
        If FileFocused < (FileEnd - FileStart + 1) Then
            ' if not last of view, go to next one
            FileFocused = FileFocused + 1
            SetFocused()
        Else
            ' if at the top of the view range, but not at the end of the file
            If FileEnd < SampleFiles(dPointer).numSamples Then
                ' scroll view up one sample
                FileEnd = FileEnd + 1
                ' Without overlay the view is a single sample, so the start follows the end. With
                ' overlay the view grows by one and focus moves onto the newly added sample.
                If Not viewOverlay Then     ' scroll up
                    FileStart = FileEnd
                Else
                    FileFocused = FileFocused + 1
                End If
                LoadData(FileStart, FileEnd)
            End If
        End If

    End Sub

    ' Previous Sample
    '***********************************************************************************
    Private Sub PrevSamp()

        ' check if it is viewing the bottom most already
        If FileFocused > 1 Then
            ' if not at top of view, view previous
            FileFocused = FileFocused - 1
            SetFocused()
        Else
            ' if at the bottom of the view, but not at the top of the file
            If FileStart > 1 Then
                ' is the top moving with, flag
                FileStart = FileStart - 1

                ' Without overlay both ends move down together. With overlay the view grows
                ' downward, and FileFocused 1 is the newly added first sample.
                If Not viewOverlay Then
                    ' top and bottom are moving together
                    FileEnd = FileEnd - 1
                    ' update data will do the setfocused
                End If

                ' reload the data up to snuff
                LoadData(FileStart, FileEnd)
            End If
        End If

    End Sub

    ' Move forward or back key down
    '***********************************************************************************
    Private Sub FormODChart_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            NextSamp()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.PageUp Then
            PrevSamp()
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Edit and Sample Menu"

    ' Delete Sample
    '***********************************************************************************
    Public Sub Delete()
        ' deletes the focused sample
        If MsgBox("This will delete the selected sample. Do you wish to continue?", VB.MsgBoxStyle.YesNo Or VB.MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        DeleteSelectedSample()

    End Sub

    ' Copy Sample
    '***********************************************************************************
    Public Sub Copy()

        If SampleFiles(dPointer).numSamples = 0 Then Exit Sub

        Clipboard.Clear()
        Clipboard.SetText(SampleToString(dPointer, FileStart + FileFocused - 1))

    End Sub

    ' Cut Sample
    '***********************************************************************************
    Public Sub Cut()
        If SampleFiles(dPointer).numSamples = 0 Then Exit Sub

        If MsgBox("This will delete the selected sample. Do you wish to continue?", VB.MsgBoxStyle.YesNo Or VB.MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        Clipboard.Clear()
        ' The sample is copied before it is deleted, so the clipboard keeps it.
        Clipboard.SetText(SampleToString(dPointer, FileStart + FileFocused - 1))

        DeleteSelectedSample()

        FileManager(FileIndex).Dirty = True

    End Sub

#End Region

#Region "Individual Sample Manipulation"

    ' Deletes only the selected sample
    '***********************************************************************************
    Public Sub DeleteSelectedSample()
        DeleteSample(dPointer, FileStart + FileFocused - 1)
        ' When the last sample goes, this is the empty-file range. Otherwise UpdateData clamps the
        ' range to the smaller count.
        If SampleFiles(dPointer).numSamples = 0 Then
            FileEnd = 0
            FileStart = 1
        End If
        FileManager(FileIndex).Dirty = True
        UpdateData()
    End Sub


    ' Delete the samples whose IDs the user enters
    '***********************************************************************************
    Public Sub MassDelete()

        ' Dropping old entries leaves index 0 unused; entries start at 1.
        ReDim IDList(0)
        IDListPointer = dPointer
        If FormEnterSampleIDs.ShowDialog() = DialogResult.OK Then

            If MsgBox("Delete selected samples?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then Exit Sub
        Else
            Exit Sub
        End If

        ' The index arithmetic in the loop below depends on this ascending order.
        IDListSort()        ' Sorts the IDList so they are deleted low to high... and monotonic added

        For i = 1 To UBound(IDList)
            ' IDList is sorted ascending, and each earlier deletion shifts later samples down by
            ' one. So the i-th entry is reduced by the i - 1 already removed. For positions 3, 5
            ' and 9, this deletes 3, then 4 (5 - 1), then 7 (9 - 2). Entries must be distinct.
            DeleteSample(dPointer, IDList(i) - (i - 1))
        Next

        UpdateData()
        FileManager(FileIndex).Dirty = True
    End Sub

    ' Paste Sample
    '***********************************************************************************
    Public Sub Paste()
        Cursor = Cursors.WaitCursor

        Dim sample(), sampleText() As String

        If Clipboard.ContainsText() Then
            ' Splitting on CR, then on LF, handles CRLF, CR-only and LF-only text. For "a" CR LF
            ' "b", the second piece splits into "" and "b", and "" is skipped by the length test.
            sampleText = (Clipboard.GetText()).Split(vbCr)
            For tmp = 0 To UBound(sampleText)
                ' This keeps the window responsive while long pastes run.
                Application.DoEvents()
                If InStr(sampleText(tmp), vbLf) > 0 Then
                    sample = sampleText(tmp).Split(vbLf)
                    For tmp1 = 0 To UBound(sample)
                        ' In the LF path, pieces of 10 characters or fewer are not pasted.
                        If sample(tmp1).Length > 10 Then
                            Application.DoEvents()
                            PasteSample(sample(tmp1), dPointer)
                            FileManager(FileIndex).Dirty = True
                        End If
                    Next
                Else
                    PasteSample(sampleText(tmp), dPointer)
                    FileManager(FileIndex).Dirty = True
                End If
            Next tmp
        End If

        ' In overlay mode the view grows to the new end, focused on the last sample. Otherwise it
        ' shows only the last sample.
        FileEnd = SampleFiles(dPointer).numSamples
        If FileStart < 1 Then FileStart = 1
        If viewOverlay = False Then
            FileStart = FileEnd
            FileFocused = 1
        Else
            FileFocused = (FileEnd - FileStart + 1)
        End If
        UpdateData()
        Cursor = Cursors.Default
    End Sub

#End Region

#Region "Search"

    ' Search for Sample based on ID
    '***********************************************************************************
    Public Sub Search()

        If FormEnterID.ShowDialog() = DialogResult.OK Then
            Dim Sindex As Integer

            Sindex = IsSampleInFile(ModOD.IDSearch, dPointer)
            If Sindex > 0 Then
                FileStart = 1
                FileEnd = SampleFiles(dPointer).numSamples
                ' With FileStart 1, the sample index found is also the view position.
                FileFocused = Sindex
                viewOverlay = True
                OverlayToolStripMenuItem.Checked = True
                UpdateData()
            Else
                MsgBox("Sample " & IDSearch & " is not present in the file.", VB.MsgBoxStyle.Information, "Not found")
            End If
        End If
    End Sub


#End Region

#Region "Processing constituents from another file"

    ' Merging data
    '***********************************************************************************
    Private Sub Merge()
        With OpenFileDialog
            ' Get file(s)
            .AddExtension = True
            .FileName = ""
            .Filter = "Constituent Files (*.zcn)|*.zcn"
            .FilterIndex = 1
            .InitialDirectory = SaveDirectory
            .Multiselect = False

            ' if OK
            If .ShowDialog = DialogResult.OK Then
                ' Read constituents from the ZCN file
                numMergeCons = OpenConFile(.FileName, mergeCons)

                ' When no constituents are read, nothing is merged or saved.
                If numMergeCons = 0 Then Exit Sub
                mergeConFile = .FileName
                conPointer = dPointer

                FormMergeProgress.ShowDialog()

                FormMain.UpdateODFiles(dPointer)
                ' The merged constituents are saved straight away.
                SaveFile()
            End If
        End With
    End Sub

#End Region

#Region "User initiated events"


    ' Resolve which sample has been clicked
    '***********************************************************************************
    Private Sub ChartClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Chart.MouseClick

        Dim clickedPoint As DataPoint = Nothing
        Dim hit As HitTestResult

        ' Get the point on which the mouse was clicked
        hit = Chart.HitTest(e.X, e.Y)

        Debug.WriteLine("Clicked: " & e.X & "," & e.Y)
        ' Get the closest point
        If hit.ChartElementType = ChartElementType.DataPoint Then
            clickedPoint = DirectCast(hit.Object, DataPoint)
            Debug.WriteLine("Closest point: " & clickedPoint.XValue.ToString() + "," + clickedPoint.YValues(0).ToString())
            Debug.WriteLine("Index: " & hit.PointIndex.ToString() & ",  " & " Series:" & hit.Series.Name)
            ' The series name, such as " 3", converts to the integer view position. Clicking the
            ' red focus series gives a position past the view, which SetFocused resets to 1.
            FileFocused = hit.Series.Name
            SetFocused()
        End If

    End Sub

#End Region

#Region "Import from software"

    ' Reads in a data file
    '***********************************************************************************
    Public Sub Import(ByVal fileName As String)
        If Not File.Exists(fileName) Then
            Me.Hide()
            MsgBox("File not found.", VB.MsgBoxStyle.Critical, "Error")
            Me.Close()
            Exit Sub
        End If

        ' Any error after the existence check jumps to ErrHandler, which closes the stream.
        On Error GoTo ErrHandler
        Dim i, Samples, ConFiles, Temps, OdWaves As Integer
        Dim f As FileStream
        Dim Byteout() As Byte
        Dim PastePos As Integer

        f = New System.IO.FileStream(fileName, FileMode.Open, FileAccess.Read)
        ' The header is 18 values of 4 bytes: the sample count, 12 CSnums, ConFiles, Temps,
        ' OdWaves, firstWave and DeltaWave. That is 72 bytes, so sample data starts at byte 72.
        ReDim Byteout(f.Length - 1)

        ' Read in initial information
        ' ID Flags
        f.Read(Byteout, 0, 72)
        PastePos = 0
        Samples = MBF_to_IEEE(Byteout, PastePos)
        PastePos = PastePos + 4
        Dim CSnums(12) As Integer
        For i = 1 To 12
            CSnums(i) = MBF_to_IEEE(Byteout, PastePos)
            PastePos = PastePos + 4
        Next i
        ConFiles = MBF_to_IEEE(Byteout, PastePos)
        PastePos = PastePos + 4
        Temps = MBF_to_IEEE(Byteout, PastePos)
        PastePos = PastePos + 4
        OdWaves = MBF_to_IEEE(Byteout, PastePos)
        PastePos = PastePos + 4
        Dim firstWave As Integer
        firstWave = MBF_to_IEEE(Byteout, PastePos)
        PastePos = PastePos + 4
        Dim DeltaWave As Integer
        DeltaWave = MBF_to_IEEE(Byteout, PastePos)
        PastePos = PastePos + 4

        ' Verify that header information is the same as current instrument...

        If firstWave <> Wavelength(1) Then
            MsgBox("Data file format is not compatible with the AccuLean IQ", MsgBoxStyle.Critical, "Error")
            f.Close()
            Me.Close()
            Exit Sub
        End If

        Dim sTmp As String           ' Temp sample string
        Dim x As Integer

        ' Read in data
        If ConFiles > 0 Then
            ' Samples are [ID,OD,Temp] but software does not record Temps; they are 0.0
            ReDim Byteout(4)
            ' For each Sample create a line of data
            ' start pos is PastePos
            For n As Integer = 1 To Samples
                i = 0   ' starts with live sum of wavelenghts recorded
                x = 0   ' counts the wavelengths running the total

                ' Get ID
                f.Seek(PastePos, SeekOrigin.Begin)
                f.Read(Byteout, 0, 4)
                PastePos = PastePos + 4
                ' The sample ID is stored as a 4-byte float like the other values, and becomes the
                ' first tab field.
                sTmp = MBF_to_IEEE(Byteout, 0)

                ' Get wavelenghts in between
                i = i + 1
                Do
                    ' x counts the 4-byte slots from Wavelength(1), and only slots whose offset
                    ' equals Wavelength(i) - Wavelength(1) are kept. With wavelengths 850, 852 and
                    ' 856, slots 0, 2 and 6 are read and slots 1, 3, 4 and 5 are skipped.
                    ' Wavelength must hold ascending integers, or no slot matches.
                    If x = (Wavelength(i) - Wavelength(1)) Then
                        f.Seek(PastePos, SeekOrigin.Begin)
                        f.Read(Byteout, 0, 4)
                        sTmp &= vbTab & MBF_to_IEEE(Byteout, 0)
                        i = i + 1
                        PastePos = PastePos + 4
                    Else
                        PastePos = PastePos + 4
                    End If
                    x = x + 1
                Loop Until i > numWavelengths

                ' Get remaining data
                For j = 1 To 14
                    ' Fourteen 4-byte values follow the kept OD slots of each sample. PastePos
                    ' must end exactly at the next sample's ID.
                    f.Seek(PastePos, SeekOrigin.Begin)
                    f.Read(Byteout, 0, 4)
                    sTmp &= vbTab & MBF_to_IEEE(Byteout, 0)
                    PastePos = PastePos + 4
                Next
                ' After the fourteen values read from the file, the row is padded with four zero
                ' fields.
                sTmp &= vbTab & "0.0" & vbTab & "0.0" & vbTab & "0.0" & vbTab & "0.0"

                ' Import stops at the first row PasteSample rejects. Samples pasted before it stay
                ' in the file.
                If PasteSample(sTmp, dPointer) = False Then Exit For
            Next
        End If

        ' Set values
        FileStart = 1
        FileEnd = 1
        If SampleFiles(dPointer).numSamples = 0 Then FileEnd = 0
        FileFocused = 1
        LoadData(FileStart, FileEnd)

        f.Close()
        Exit Sub
ErrHandler:
        MsgBox("An error has occured trying to import file.", MsgBoxStyle.Critical, "Error")
        If f IsNot Nothing Then f.Close()
        Exit Sub
    End Sub

#End Region

#Region "Key down events (not sample related)"

    ' What happens if user pushes "Ctrl-Alt-O"
    '***********************************************************************************
    Private Sub ThisKey(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' OWLIndex must be set before the dialog opens so that it knows which file to use.
        If e.Alt AndAlso e.KeyCode = Keys.O AndAlso e.Control Then
            OWLIndex = FileIndex
            FormOWLS.ShowDialog()
        End If
    End Sub

#End Region

End Class
