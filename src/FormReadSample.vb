' Runs one sample-reading cycle for the operator. On load it restores two header strings from the
' registry and shows only the download action. Once product data is fetched and a product is
' chosen, the same button reads a spectrum, computes up to four constituent values, plots the
' spectrum and switches to a results view. PreReadSetup and PostReadSetup toggle between the two
' views, and HasInfo decides which action btnRead performs. The shown results, readingtime and
' selected product feed the printout, which PrintPage splits into pages using the shared
' printedChars offset.
Imports Calibration_Software.ModOD
Imports Calibration_Software.ModComm
Imports Calibration_Software.ModInstrumentSettings
Imports System.Drawing.Printing


Public Class FormReadSample

    ''' <summary>
    ''' When False, closing this form also closes FormMain; it is only ever set False here.
    ''' </summary>
    Private calMode As Boolean
    ''' <summary>
    ''' Shared by both edit buttons: while True, the other edit button, btnRead and txtID are
    ''' disabled, so only one header field is edited at a time.
    ''' </summary>
    Private editMode As Boolean
    ''' <summary>
    ''' Assembled by btnPrint_Click and consumed page by page in PrintPage.
    ''' </summary>
    Private printOut As String
    Private currentpage As Integer
    Private readingtime As Date
    ''' <summary>
    ''' True once product data is downloaded and a product is chosen; it switches btnRead between
    ''' downloading and reading.
    ''' </summary>
    Private HasInfo As Boolean
    ''' <summary>
    ''' Filled by CollectData. Indices 1 to numWavelengths are plotted, and indices 15 and 16 also
    ''' serve as the rs pair in CalculateResults.
    ''' </summary>
    Dim ods(32) As Double 'used to temporarily save optical data
    ''' <summary>
    ''' Stays False until the first AddSample, so ChartPostPaint draws no ticks on an empty chart.
    ''' </summary>
    Private plot As Boolean
    Private Name1 As String
    Private Name2 As String

    Private Sub FormReadSample_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set names
        If My.Computer.Registry.GetValue(SettingsKey, "Name1", Nothing) Is Nothing Then
            My.Computer.Registry.SetValue(SettingsKey, "Name1", "Company Name")
        End If
        Name1 = My.Computer.Registry.GetValue(SettingsKey, "Name1", Nothing)
        If My.Computer.Registry.GetValue(SettingsKey, "Name2", Nothing) Is Nothing Then
            My.Computer.Registry.SetValue(SettingsKey, "Name2", "Address")
        End If
        Name2 = My.Computer.Registry.GetValue(SettingsKey, "Name2", Nothing)
        txtComp.Text = Name1
        txtAddy.Text = Name2

        ' HasInfo is False before PreReadSetup runs, so the form opens with "Download Product
        ' Info" and the ID box hidden.
        HasInfo = False
        PreReadSetup()
        calMode = False
        FormSplashScreen.Close()
        editMode = False
        plot = False
        Me.Text = "AccuLean IQ - Read Sample"
        SetChartDefaults()

    End Sub

    Private Sub FormReadSample_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If calMode = False Then
            FormMain.Close()
        End If
    End Sub

    Private Sub btnComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComp.Click
        ' The button toggles. The first click unlocks the box; the second locks it and writes the
        ' text to the registry, so it is restored on the next load.
        If editMode = False Then 'Starting edit
            editMode = True
            txtComp.ReadOnly = False
            Me.ActiveControl = txtComp 'Focus
            txtComp.SelectAll()
            btnComp.Text = "Done"
            btnAddy.Enabled = False
            btnRead.Enabled = False
            txtID.Enabled = False
        Else 'Finished edit
            editMode = False
            txtComp.ReadOnly = True
            Me.ActiveControl = txtID 'Focus
            btnComp.Text = "Edit"
            btnAddy.Enabled = True
            btnRead.Enabled = True
            txtID.Enabled = True
            Name1 = txtComp.Text
            My.Computer.Registry.SetValue(SettingsKey, "Name1", Name1)
        End If
    End Sub

    Private Sub btnAddy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddy.Click
        ' Same toggle as btnComp_Click, applied to the second header line and saved under Name2.
        If editMode = False Then 'Starting edit
            editMode = True
            txtAddy.ReadOnly = False
            Me.ActiveControl = txtAddy 'Focus
            txtAddy.SelectAll()
            btnAddy.Text = "Done"
            btnComp.Enabled = False
            btnRead.Enabled = False
            txtID.Enabled = False
        Else 'Finished edit
            editMode = False
            txtAddy.ReadOnly = True
            Me.ActiveControl = txtID 'Focus
            btnAddy.Text = "Edit"
            btnComp.Enabled = True
            btnRead.Enabled = True
            txtID.Enabled = True
            Name2 = txtAddy.Text
            My.Computer.Registry.SetValue(SettingsKey, "Name2", Name2)
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Two phases: without product info the button downloads and selects a product; with it,
        ' the button reads a sample.
        If HasInfo = True Then
            'Clear Results
            cpResults(1) = 0
            cpResults(2) = 0
            cpResults(3) = 0
            cpResults(4) = 0
            ' If CollectData returns False, the view stays in its pre-read state and the zeroed
            ' results are never shown.
            If CollectData(ods) Then

                CalculateResults()

                ' cPredicting is 1-based and cProds50 is 0-based. Names are NUL-padded, so
                ' trailing NULs are stripped before display.
                txtProd.Text = "Product: " + cProds50(cPredicting - 1).pname.Trim(vbNullChar) + vbTab + "ID: " + txtID.Text

                ' A slope of 0 marks the constituent as unused, so its line is blanked. The
                ' printout then carries an empty line in its place.
                If cProds50(cPredicting - 1).con(1).slope = 0 Then
                    txtResults1.Text = ""
                Else
                    txtResults1.Text = cProds50(cPredicting - 1).con(1).cname.Trim(vbNullChar) + ": " + vbTab + FormatNumber(cpResults(1), 1)
                End If

                If cProds50(cPredicting - 1).con(2).slope = 0 Then
                    txtResults2.Text = ""
                Else
                    txtResults2.Text = cProds50(cPredicting - 1).con(2).cname.Trim(vbNullChar) + ": " + vbTab + FormatNumber(cpResults(2), 1)
                End If

                If cProds50(cPredicting - 1).con(3).slope = 0 Then
                    txtResults3.Text = ""
                Else
                    txtResults3.Text = cProds50(cPredicting - 1).con(3).cname.Trim(vbNullChar) + ": " + vbTab + FormatNumber(cpResults(3), 1)
                End If

                If cProds50(cPredicting - 1).con(4).slope = 0 Then
                    txtResults4.Text = ""
                Else
                    txtResults4.Text = cProds50(cPredicting - 1).con(4).cname.Trim(vbNullChar) + ": " + vbTab + FormatNumber(cpResults(4), 1)
                End If

                ' Stamped here for the printed page heading.
                readingtime = Now
                AddSample()

                PostReadSetup()
            End If
        Else
            ' HasInfo stays False if the download fails or the selection is cancelled, and the
            ' view is then left unchanged.
            GetProductInfo()
            If HasInfo Then
                ' Re-running the setup relabels btnRead "Read Sample" and shows the ID box.
                PreReadSetup()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Hides the results, chart and follow-up buttons, clears the ID, and sets btnRead's label and
    ''' the ID box visibility from HasInfo.
    ''' </summary>
    Private Sub PreReadSetup()
        txtResults1.Visible = False
        txtResults2.Visible = False
        txtResults3.Visible = False
        txtResults4.Visible = False
        txtProd.Visible = False
        btnPrint.Visible = False
        btnCal.Visible = False
        btnAnother.Visible = False
        Chart.Visible = False
        Me.ActiveControl = txtID
        txtID.Text = ""

        If HasInfo = True Then
            btnRead.Text = "Read Sample"
            txtID.Visible = True
            lblID.Visible = True
        Else
            btnRead.Text = "Download Product Info"
            txtID.Visible = False
            lblID.Visible = False
        End If

        btnRead.Visible = True

    End Sub

    ''' <summary>
    ''' Reverses PreReadSetup. The ID box is hidden but its text is kept, because btnPrint_Click
    ''' prints it.
    ''' </summary>
    Private Sub PostReadSetup()
        txtResults1.Visible = True
        txtResults2.Visible = True
        txtResults3.Visible = True
        txtResults4.Visible = True
        txtProd.Visible = True
        btnPrint.Visible = True
        btnCal.Visible = True
        btnAnother.Visible = True
        btnRead.Visible = False
        txtID.Visible = False
        lblID.Visible = False
        Chart.Visible = True
    End Sub

    Private Sub btnAnother_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnother.Click
        PreReadSetup()
    End Sub

    Private Sub btnCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCal.Click
        FormMain.Opacity = 100
        ' Hiding the form instead of closing it avoids FormClosing and keeps the shown results.
        Me.Hide()
    End Sub

    Private Sub GetProductInfo()
        Dim i As Integer
        Dim j As Integer
        ' The selector is the constant "50", so only the "50" branch runs.
        Select Case "50"
            Case "101"
                MsgBox("Error", "INcorrect Instrument")

            Case "50"

                'Initialize Product and Constituent structures.
                'Product Structure is defined in ModInstrumentSettings file.
                For i = 0 To (10 - 1) '0 to NUMPROD-1
                    ReDim cProds50(i).currents(16, 2)
                    ReDim cProds50(i).con(4)
                    For j = 1 To 4
                        ReDim cProds50(i).con(j).kval(17)
                    Next j
                    ReDim cProds50(i).curve_order(3)
                Next

                If Get50ProductForPred(cProds50) Then
                    HasInfo = True
                    ' Cancelling the product choice reverts HasInfo, so btnRead keeps offering the
                    ' download.
                    If FormSelectProduct.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                        HasInfo = False
                    End If
                    Debug.WriteLine("CPredict = " + CStr(cPredicting))
                End If

            Case Else
                MsgBox("Undefined Instrument Type")

        End Select

    End Sub

    Private Sub CalculateResults()
        Dim k As Integer
        Dim i As Integer
        Dim ks(32) As Double
        Dim rs(2) As Double
        ' For each of the four constituents, the first numKs coefficients are copied into ks and
        ' passed to Calculate with the spectrum, the rs pair, and that constituent's slope and
        ' bias. The result is stored in cpResults(k).
        For k = 1 To 4
            For i = 0 To (numKs - 1)
                ks(i) = cProds50(cPredicting - 1).con(k).kval(i)
            Next

            ' rs is the same on every pass; its index 0 is left unused.
            rs(1) = ods(15)
            rs(2) = ods(16)

            cpResults(k) = Calculate(ods, rs, ks, cProds50(cPredicting - 1).con(k).slope, cProds50(cPredicting - 1).con(k).bias)
        Next

    End Sub

    Private Sub AddSample()
        ' The series is rebuilt on each reading, so only the latest spectrum is plotted, with x =
        ' Wavelength(i) and y = ods(i) for i = 1 to numWavelengths.
        Chart.Series.Clear()
        Chart.Series.Add("1")
        Chart.Series("1").ChartType = DataVisualization.Charting.SeriesChartType.FastLine
        Chart.Series("1").Points.Clear()
        For i As Integer = 1 To numWavelengths
            Debug.WriteLine("Adding point : (" + CStr(Wavelength(i)) + ", " + CStr(ods(i)) + ")")
            Chart.Series("1").Points.AddXY(Wavelength(i), ods(i))
        Next

        ' Recomputes the automatic axis values for the new points.
        Chart.ResetAutoValues()
        Chart.Series("1")("LineTension") = CStr(0.2)
        ' A newly added series carries no styling, so the styles are reapplied after each rebuild.
        SetDataStyles()
        plot = True
    End Sub

    Private Sub SetChartDefaults()
        Debug.WriteLine("Setting Chart Defults")
        With Chart
            ' Pins the X axis to the span from the first to the last wavelength.
            .ChartAreas(0).AxisX.Minimum = Wavelength(1)
            .ChartAreas(0).AxisX.Maximum = Wavelength(numWavelengths)
            .ChartAreas(0).AxisX.CustomLabels.Clear()

            Debug.WriteLine("X Min: " + CStr(.ChartAreas(0).AxisX.Minimum))
            Debug.WriteLine("X Max: " + CStr(.ChartAreas(0).AxisX.Maximum))

        End With

        Dim spectrumcolor(1) As System.Drawing.Color
        spectrumcolor(0) = Drawing.Color.Blue
        ' The series colour is set explicitly in SetDataStyles.
        Chart.PaletteCustomColors = spectrumcolor

        Chart.Titles(0).Visible = False
        Chart.Titles(1).Visible = False

    End Sub

    Private Sub ChartPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ChartPaintEventArgs) Handles Chart.PostPaint
        ' Any exception while painting is caught and ignored, leaving the chart as already drawn.
        Try
            If plot Then
                Debug.WriteLine("Post Paint")
                Dim g As Graphics = e.ChartGraphics.Graphics

                ' Finds the pixel row where the X axis crosses the Y axis, then draws a 10-pixel
                ' vertical tick (yvalue-5 to yvalue+5) at each wavelength's pixel column.
                Dim yvalue As Integer = Chart.ChartAreas(0).AxisY.ValueToPixelPosition(Chart.ChartAreas(0).AxisY.Crossing)
                For i As Integer = 1 To numWavelengths
                    g.DrawLine(Drawing.Pens.Black, _
            CInt(Chart.ChartAreas(0).AxisX.ValueToPixelPosition(Wavelength(i))), _
            yvalue - 5, _
            CInt(Chart.ChartAreas(0).AxisX.ValueToPixelPosition(Wavelength(i))), _
            yvalue + 5)
                Next i
            End If

        Catch ex As Exception

        End Try

    End Sub

    Public Sub SetDataStyles()
        'Set Line width, Marker properties
        Chart.Series("1").Color = System.Drawing.Color.Red
        Chart.Series("1").BorderWidth = 2
        Chart.Series("1").MarkerSize = 2 ' Points width
        Chart.Series("1").MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        Chart.Series("1").MarkerColor = Drawing.Color.DarkGreen
    End Sub


    ''' <summary>
    ''' Offset into printOut of the text already printed. It persists across PrintPage calls and is
    ''' reset to 0 after the last page.
    ''' </summary>
    Private printedChars As Integer
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Header lines, product, ID and the four result lines; a blank result gives a blank line.
        printOut = txtComp.Text + vbCrLf + _
                txtAddy.Text + vbCrLf + vbCrLf + _
                "Product: " + cProds50(cPredicting - 1).pname.Trim(vbNullChar) + vbCrLf + _
                "ID: " + txtID.Text + vbCrLf + vbCrLf + _
                txtResults1.Text + vbCrLf + _
                txtResults2.Text + vbCrLf + _
                txtResults3.Text + vbCrLf + _
                txtResults4.Text

        currentpage = 0

        PrintDialog.Document = PrintDocument


        If PrintDialog.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub 'The user choose the Cancel Button exit the sub.

        Else

            ' Print raises PrintPage once per page for as long as e.HasMorePages is set True.
            PrintDocument.Print()

        End If


    End Sub

    Private Sub PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage

        currentpage += 1

        Dim mytext As String = "AccuLean IQ - Reading taken at " + CStr(readingtime)

        Dim myFont As New Font("Courier New", 20, FontStyle.Regular)
        Dim sectionFont As New Font("Courier New", 14, FontStyle.Bold)

        Dim settings As PageSettings = PrintDocument.DefaultPageSettings

        Dim charsFitted As Integer
        Dim linesFilled As Integer
        Dim bounds As RectangleF

        ' Paper minus margins, enlarged by 80 and shifted 40 up and left, so the box extends 40
        ' units past each margin. Example: width 850 with margins of 100 gives vWidth = 850 - 100
        ' - 100 + 80 = 730 and vLeft = 60.
        Dim vHeight As Integer = settings.PaperSize.Height - settings.Margins.Top - settings.Margins.Bottom + 80
        Dim vWidth As Integer = settings.PaperSize.Width - settings.Margins.Left - settings.Margins.Right + 80
        Dim vLeft As Integer = settings.Margins.Left
        Dim vTop As Integer = settings.Margins.Top
        vLeft -= 40
        vTop -= 40
        settings = Nothing
        ' The paper size is given portrait-wise, so height and width are swapped for landscape.
        If PrintDocument.DefaultPageSettings.Landscape = True Then
            Dim tmp As Integer = vHeight
            vHeight = vWidth
            vWidth = tmp
        End If

        bounds = New RectangleF(vLeft, vTop, vWidth, vHeight)
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        ' The remaining text is prefixed with three CRLFs (six characters) so the body starts
        ' below the heading. charsFitted counts those six characters, which is why 6 is subtracted
        ' later.
        e.Graphics.MeasureString("" + vbCrLf + vbCrLf + vbCrLf + Mid(printOut, printedChars + 1), myFont, New SizeF(vWidth, vHeight), sf, charsFitted, linesFilled)
        e.Graphics.DrawString(mytext, sectionFont, System.Drawing.Brushes.Black, bounds, sf)
        ' Rule drawn 20 units below the top edge, under the heading.
        e.Graphics.DrawLine(Drawing.Pens.Black, vLeft, vTop + 20, vLeft + vWidth, vTop + 20)

        e.Graphics.DrawString("" + vbCrLf + vbCrLf + vbCrLf + Mid(printOut, printedChars + 1), myFont, System.Drawing.Brushes.Black, bounds, sf)

        ' Example: if 106 characters fit, printedChars advances by 100 body characters.
        printedChars = printedChars + (charsFitted - 6)

        ' Ask for another page while unprinted text remains. Each page resumes at Mid(printOut,
        ' printedChars + 1), since Mid is 1-based.
        If printedChars < Me.printOut.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' Reset so the next print job starts from the beginning of printOut.
            printedChars = 0
        End If

        myFont.Dispose()
        sectionFont.Dispose()
        sf.Dispose()

    End Sub

End Class
