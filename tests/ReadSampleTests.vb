''' <summary>
''' The operator's Read Sample window with the stand-in instrument.
''' </summary>
Public Class ReadSampleTests
    Inherits ProgramTest

    ''' <summary>
    ''' The Read Sample window that the program shows at start.
    ''' </summary>
    Private read As FormReadSample

    <SetUp>
    Public Sub Window()
        ' The default instance, which is the window the program showed on startup, not a new one.
        read = Forms.FormReadSample
    End Sub

    ''' <summary>
    ''' With no products downloaded, btnRead downloads them and opens the product choice, answered
    ''' here by list index.
    ''' </summary>
    Private Sub Download(ByVal product As Integer)
        OnModal(Sub(f)
                    CType(f, FormSelectProduct).lstProducts.SelectedIndex = product
                    Click(f, "OK")
                End Sub)
        read.btnRead.PerformClick()
    End Sub

    Private Sub ReadSample(ByVal ID As String)
        read.txtID.Text = ID
        ' Once products are downloaded, the same button reads a sample under the ID typed.
        read.btnRead.PerformClick()
        Pump()
    End Sub

    ' Which of the stand-in's spectra the window plots.
    Private Function SpectrumShown() As Integer
        ' Series 1's Y values in point order, compared against the first 14 fields of each
        ' spectrum; FindIndex gives -1 when none matches within 1e-6.
        Dim shown As List(Of Double) = read.Chart.Series("1").Points.Cast(Of Object)().Select(Function(p) CDbl(p.YValues(0))).ToList()
        Dim spectra As List(Of String()) = DataLines("spectra.txt")
        Return spectra.FindIndex(Function(s) Enumerable.Range(0, 14).All(Function(i) Math.Abs(Val(s(i)) - shown(i)) < 0.000001))
    End Function

    ' slope * (K0 + the Ks times the ODs and temperatures) + bias, from the stand-in's files.
    Private Function Expected(ByVal product As Integer, ByVal con As Integer, ByVal spectrum As Integer) As String
        ' C lines come four per product, so product 1, constituent 2 is the C line at zero-based
        ' index 1*4 + 2 - 1 = 5.
        Dim c() As String = DataLines("products.txt").Where(Function(l) l(0) = "C").ElementAt(product * 4 + con - 1)
        Dim s() As String = DataLines("spectra.txt")(spectrum)
        ' A zero slope leaves that result box blank.
        If Val(c(2)) = 0 Then Return ""
        Dim sum As Double = Val(c(4))
        ' Fields 0 to 15 of a spectrum, 14 ODs and two temperatures, pair with the coefficients in
        ' fields 5 to 20.
        For i As Integer = 0 To 15
            sum = sum + Val(c(5 + i)) * Val(s(i))
        Next
        ' The constituent name, a colon, a tab, then the value to one decimal place.
        Return c(1) & ": " & vbTab & (Val(c(2)) * sum + Val(c(3))).ToString("N1")
    End Function

    <Test>
    Public Sub DownloadListsTheProductsAndTheChoiceIsKept()
        Dim names As New List(Of String)
        OnModal(Sub(f)
                    Dim choice As FormSelectProduct = CType(f, FormSelectProduct)
                    names.AddRange(choice.lstProducts.Items.Cast(Of String)())
                    choice.lstProducts.SelectedIndex = 2
                    Click(f, "OK")
                End Sub)
        read.btnRead.PerformClick()
        ' Each listed name loses its text up to the first space, which must leave the names of the
        ' P lines in order.
        Assert.AreEqual(DataLines("products.txt").Where(Function(l) l(0) = "P").Select(Function(l) l(1)), names.Select(Function(n) n.Substring(n.IndexOf(" ") + 1)))
        ' List index 2 gives cPredicting 3.
        Assert.AreEqual(3, cPredicting)
        Assert.AreEqual("Read Sample", read.btnRead.Text)
        Assert.IsTrue(read.txtID.Visible)
    End Sub

    <Test>
    Public Sub AReadingShowsTheResultsOfTheFormulaAndTheSpectrum()
        Download(0)
        ReadSample("A1")
        Dim spectrum As Integer = SpectrumShown()
        Assert.GreaterOrEqual(spectrum, 0, "the spectrum read is plotted")
        Assert.AreEqual("Product: Wheat" & vbTab & "ID: A1", read.txtProd.Text)
        Assert.AreEqual(Expected(0, 1, spectrum), read.txtResults1.Text)
        Assert.AreEqual(Expected(0, 2, spectrum), read.txtResults2.Text)
        Assert.AreEqual(Expected(0, 3, spectrum), read.txtResults3.Text)
        Assert.AreEqual("", read.txtResults4.Text, "Starch of Wheat has slope 0")
        Assert.IsTrue(read.btnCal.Visible And read.btnPrint.Visible And Not read.btnRead.Visible)

        ' Another Sample returns the window to ID entry, with the ID cleared and the results
        ' hidden.
        read.btnAnother.PerformClick()
        Assert.AreEqual("Read Sample", read.btnRead.Text)
        Assert.IsTrue(read.txtID.Visible And read.txtID.Text = "" And Not read.txtResults1.Visible)
        ReadSample("A2")
        Dim count As Integer = DataLines("spectra.txt").Count
        ' Readings step through the spectra and wrap, so the reading after the last spectrum is
        ' index 0.
        Assert.AreEqual((spectrum + 1) Mod count, SpectrumShown(), "the next reading is the next spectrum")
        Assert.AreEqual(Expected(0, 1, (spectrum + 1) Mod count), read.txtResults1.Text)
    End Sub

    <Test>
    Public Sub WithoutAnInstrumentAMessageAndNoChange()
        Dim message As New List(Of String)
        ' A port other than the instrument's, so the download gets no answer.
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", "1")
        OnModal(Press("OK", message))
        read.btnRead.PerformClick()
        StringAssert.Contains("does not answer", message.Single())
        Assert.AreEqual("Download Product Info", read.btnRead.Text)

        ' The real port is restored so that the download works, then broken again before the
        ' reading.
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", CStr(InstrumentPort))
        Download(1)
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", "1")
        OnModal(Press("OK", message))
        ReadSample("B1")
        ' One message for the failed download and one for the failed reading.
        Assert.AreEqual(2, message.Count)
        Assert.IsFalse(read.txtResults1.Visible)
        Assert.IsTrue(read.btnRead.Visible)
    End Sub

    <Test>
    Public Sub CancelInProductChoiceKeepsDownload()
        OnModal(Press("Cancel"))
        read.btnRead.PerformClick()
        Assert.AreEqual("Download Product Info", read.btnRead.Text)
        Assert.IsFalse(read.txtID.Visible)
    End Sub

    <Test>
    Public Sub PrintSendsTheResultsPageToThePrinter()
        ' The printer's output is looked for as a new file under HOME/PDF; files already there are
        ' ignored.
        Dim printed As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before As New List(Of String)
        If Directory.Exists(printed) Then before.AddRange(Directory.GetFiles(printed))
        Download(1)
        ReadSample("P7")
        Dim dialog As New List(Of String)
        OnModal(Sub(f)
                    ' The dialog's text is kept and written to the test output.
                    dialog.Add(TextOf(f))
                    Click(f, "OK")
                End Sub)
        read.btnPrint.PerformClick()
        Console.WriteLine(dialog(0))
        Dim pdf As String = Nothing
        ' Checks up to 100 times, pumping between checks, until a new file appears.
        For i As Integer = 1 To 100
            Pump(200)
            If Directory.Exists(printed) Then pdf = Directory.GetFiles(printed).Except(before).FirstOrDefault()
            If pdf IsNot Nothing Then Exit For
        Next
        Assert.IsNotNull(pdf, "a page came out of the PDF printer")
        ' An extra wait so the file is complete before it is read.
        Pump(1000)
        ' pdftotext with "-" as the output writes the page's text, layout kept, to standard
        ' output.
        Dim text As String = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Console.WriteLine(text)
        StringAssert.Contains("Reading taken at", text)
        StringAssert.Contains("Company Name", text)
        StringAssert.Contains("Product: Barley", text)
        StringAssert.Contains("ID: P7", text)
        ' The number after the colon of the first result, tabs removed, must appear on the page.
        StringAssert.Contains(read.txtResults1.Text.Replace(vbTab, "").Split(":")(1).Trim(), text)
    End Sub

End Class
