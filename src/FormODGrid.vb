' Shows one document's samples as an MDI child grid. Each sample is a row holding an ID, one value
' per wavelength, temperatures, 12 constituent values and 4 prediction values. The user can edit
' IDs and constituents, delete, cut, copy and paste whole samples, and save them as tab-separated
' .zod text. FileIndex selects the FileManager entry, whose sIndex becomes dPointer into
' SampleFiles. Every change is written straight into SampleFiles(dPointer).SampleArray and sets
' the entry's Dirty flag. UpdateData then rebuilds the grid, and UpdateODChart redraws the plot
' when that document's PlotView is open. SetupGrid's column layout must exist before UpdateData
' fills cells by the same offsets.
Imports System.IO
Public Class FormODGrid

    ''' <summary>
    ''' Index of this document in FileManager; it must be set before the form loads, because Load
    ''' reads FileManager(FileIndex) straight away.
    ''' </summary>
    Public FileIndex As Integer
    ''' <summary>
    ''' Passed through unchanged to FormMain.EnableMenus; this form only resets it to False on load.
    ''' </summary>
    Public highlight As Boolean
    ''' <summary>
    ''' True once a decimal point has been typed in the current cell edit, so txtEdit_Keypress
    ''' rejects a second one; CellEndEdit clears it.
    ''' </summary>
    Private usedPoint As Boolean
    ''' <summary>
    ''' Index into SampleFiles for this document's sample data, copied from
    ''' FileManager(FileIndex).sIndex on load and used by every read and write of samples here.
    ''' </summary>
    Private dPointer As Integer

#Region "Form Init"

    ''' <summary>
    ''' Sizes the form to its parent, titles unnamed documents, builds the grid columns and loads
    ''' the rows, then flags the document as having an open grid view.
    ''' </summary>
    Private Sub FormODGrid_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Width and height follow FormMain, so a 1200 by 800 main window gives a 900 by 400 grid
        ' window.
        Me.Width = Math.Floor(FormMain.Width * 0.75)
        Me.Height = Math.Floor(FormMain.Height * 0.5)

        'add the text
        If FileManager(FileIndex).Name = "" Then
            ' FileIndex is zero-based, so index 0 is titled "Document 1"; a named document is
            ' titled with its file name later by UpdateData.
            Me.Text = "Document " & (FileIndex + 1).ToString
        End If

        highlight = False

        Me.MdiParent = FormMain
        MenuStrip1.Visible = False

        ' dPointer has to be set before UpdateData runs, since UpdateData reads
        ' SampleFiles(dPointer).
        dPointer = FileManager(FileIndex).sIndex
        usedPoint = False

        Call SetupGrid()
        Call UpdateData()

        Dim zodfile As Boolean = False
        If zodfile Then
            DloadToolStripMenuItem.Text = "Convert Raw Data"
        End If

        ' GridView marks that this document has a grid open; ClosingForm sets it back to False.
        FileManager(FileIndex).GridView = True
        Debug.WriteLine("FIle Index = " & FileIndex)
    End Sub

    ''' <summary>
    ''' Column layout is ID at 0, then wavelengths, temperatures, 12 constituents and 4 predictions.
    ''' With 10 wavelengths and 2 temperatures, ColumnCount is 10+2+12+4+1 = 29: ID 0, OD 1-10,
    ''' temps 11-12, constituents 13-24, predictions 25-28. UpdateData, SaveTheFile and CellEndEdit
    ''' all rely on these same offsets.
    ''' </summary>
    Public Sub SetupGrid()
        'set up the headers as wavelenghts 

        Dim colCount As Integer
        Dim rowCount As Integer


        ' One placeholder row is set here; UpdateData later sets RowCount to the real number of
        ' samples.
        Spread.RowCount = 1

        Dim test As Boolean = False
        If test = True Then
            Spread.ColumnCount = numWavelengths + numTemps + 12 + 4 + 1 + 4
        Else
            Spread.ColumnCount = numWavelengths + numTemps + 12 + 4 + 1
        End If


        'column headers are either wavelengths or Temp and constituents
        Spread.Columns(0).HeaderText = "ID"
        For rowCount = 1 To numWavelengths
            ' Wavelength is read with the same 1-based index as the column, so column n is headed
            ' by Wavelength(n).
            Spread.Columns(rowCount).HeaderText = Wavelength(rowCount)
            Spread.Columns(rowCount).DefaultCellStyle.Format = "F3"
            Spread.Columns(rowCount).ReadOnly = True
        Next

        colCount = numWavelengths

        ' With a single temperature only ambient is shown; any other count fills exactly two
        ' columns, sample then ambient.
        If numTemps = 1 Then
            Spread.Columns(colCount + 1).HeaderText = "AmbT"
            Spread.Columns(colCount + 1).DefaultCellStyle.Format = "F3"
            Spread.Columns(colCount + 1).ReadOnly = True

        Else
            Spread.Columns(colCount + 1).HeaderText = "SmpT"
            Spread.Columns(colCount + 2).HeaderText = "AmbT"
            Spread.Columns(colCount + 1).DefaultCellStyle.Format = "F3"
            Spread.Columns(colCount + 2).DefaultCellStyle.Format = "F3"
            Spread.Columns(colCount + 1).ReadOnly = True
            Spread.Columns(colCount + 2).ReadOnly = True
        End If

        colCount = colCount + numTemps
        ' Constituent columns are not made ReadOnly. Apart from ID, they are the only cells the
        ' user can edit, and CellEndEdit writes them back to Con().
        For rowCount = 1 To 12
            Spread.Columns(rowCount + colCount).HeaderText = "CON: " & rowCount
            Spread.Columns(rowCount + colCount).DefaultCellStyle.Format = "F2"

        Next


        colCount = colCount + 12

        For rowCount = 1 To 4
            Spread.Columns(rowCount + colCount).HeaderText = "PRED: " & rowCount
            Spread.Columns(rowCount + colCount).DefaultCellStyle.Format = "F2"
            Spread.Columns(rowCount + colCount).ReadOnly = True
        Next
        colCount = colCount + 4

        Dim lats As Boolean = False
        If lats Then
            Spread.Columns(1 + colCount).HeaderText = "LAT"
            Spread.Columns(1 + colCount).ReadOnly = True
            Spread.Columns(2 + colCount).HeaderText = "N/S"
            Spread.Columns(2 + colCount).ReadOnly = True
            Spread.Columns(3 + colCount).HeaderText = "LON"
            Spread.Columns(3 + colCount).ReadOnly = True
            Spread.Columns(4 + colCount).HeaderText = "E/W"
            Spread.Columns(4 + colCount).ReadOnly = True
        End If


        Dim font As New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Dim style As New DataGridViewCellStyle
        style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        style.Font = font
        Spread.ColumnHeadersDefaultCellStyle = style
        Spread.RowHeadersDefaultCellStyle = style

        Spread.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        Spread.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize


        'make the first column fixed so scrolling takes place horizontally
        Spread.Columns.Item(0).Frozen = True



    End Sub


#End Region


    ''' <summary>
    ''' Runs after the form has closed. It offers to save a dirty document only while no plot view
    ''' of it is open, then releases the FileManager entry.
    ''' </summary>
    Private Sub ClosingForm(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'check if file is dirty and if so, save it

        Dim userResponse As Boolean
        If FileManager(FileIndex).Dirty And (FileManager(FileIndex).PlotView = False) Then
            userResponse = MsgBox("The document has been changed." & vbCrLf & vbCrLf & "Do you want to save the changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes
            If userResponse Then
                Call SaveFile()
            End If
        End If

        FileManager(FileIndex).GridView = False

        ' GridView is cleared before FileManagerClose, so the entry is no longer marked as shown
        ' in a grid when it is closed.
        Call FileManagerClose(FileIndex)
        'if the last MDI document closes, hide the window
        If FormMain.MdiChildren.Length = 1 Then
            ' A count of one child is taken to mean this form is the last document, so the form
            ' hides and FormMain's menus are switched to their no-document state.
            Me.Hide()
            FormMain.EnableMenus("", False, highlight)
        End If


    End Sub

#Region "File Functions"

    ''' <summary>
    ''' Saves to the document's current name. Only a missing or very short name triggers the Save
    ''' dialog, as SaveAs does.
    ''' </summary>
    Public Sub SaveFile()
        ' this is stripped down from SaveAs since most of the time saying Save means save 
        ' to the working file

        Dim userResponse As Boolean
        ' get name
        If Len(FileManager(FileIndex).Name) < 4 Then

            ' A name shorter than 4 characters, including an empty one for a new document, is
            ' treated as unsaved and prompts for a file.
            With SaveFileDialog
                .AddExtension = True
                .DefaultExt = "zod"
                .FileName = ""
                .Filter = "Optical Data Files (*.zod) | *.zod"
                .InitialDirectory = SaveDirectory

                ' Cancelling the dialog writes nothing and leaves the document dirty.
                userResponse = .ShowDialog = DialogResult.OK
                If userResponse = True Then
                    If Not Directory.Exists(SaveDirectory) Then
                        Directory.CreateDirectory(SaveDirectory)
                    End If

                    ' The temporary copy is written first, to SaveDirectory, made just above. Each
                    ' SaveTheFile call sets FileManager(FileIndex).Name, so the real save must come
                    ' last for the document to keep the chosen name.
                    Call SaveTheFile(SaveDirectory & "tmp.zod", True)
                    Call SaveTheFile(.FileName)
                End If
            End With

        Else
            ' Overwrites the existing file with no prompt.
            SaveTheFile(FileManager(FileIndex).Name)
        End If
    End Sub

    ''' <summary>
    ''' Always prompts for a file name. It then writes the temporary copy followed by the chosen
    ''' file, the same order SaveFile uses so the document keeps the chosen name.
    ''' </summary>
    Public Sub SaveAs()
        Dim userResponse As Boolean
        ' get name
        With SaveFileDialog
            .AddExtension = True
            .DefaultExt = "zod"
            .FileName = ""
            .Filter = "Optical Data Files (*.zod) | *.zod"
            .InitialDirectory = SaveDirectory
            userResponse = .ShowDialog = DialogResult.OK


            If userResponse = True Then
                If Not Directory.Exists(SaveDirectory) Then
                    Directory.CreateDirectory(SaveDirectory)
                End If
                Call SaveTheFile(SaveDirectory & "tmp.zod", True)
                Call SaveTheFile(.FileName)
            End If
        End With
    End Sub


    ''' <summary>
    ''' Writes one line per sample: ID, each wavelength value, each temperature, 12 constituents and
    ''' 4 predictions, each followed by a tab, then SampleTime. With 2 wavelengths and 1 temperature
    ''' a line has 21 fields and 20 tabs. The file is overwritten, and with no samples it is left
    ''' empty. Only a non-temporary save updates the MRU list, save directory, title, dirty flag,
    ''' chart and menus.
    ''' </summary>
    Public Sub SaveTheFile(fileName As String, Optional ByVal tempFile As Boolean = False)

        Dim lineStr As String
        Dim factorCounter As Integer
        Dim sampleCounter As Integer


        'get filenames

        FileManager(FileIndex).Name = fileName


        'streamwriter
        Dim sw As New StreamWriter(fileName, False)

        'filename
        Dim OrigName As String = fileName

        Debug.Write(fileName)
        ' open file for saving 

        For sampleCounter = 1 To SampleFiles(dPointer).numSamples
            ' header line is ID,od(1), od(2),...,od(num wavelengths),

            ' create line here 
            lineStr = SampleFiles(dPointer).SampleArray(sampleCounter).ID & vbTab
            ' Values are joined by string concatenation, so numbers are written in their default
            ' text form, not the grid's F3/F2 display formats.
            For factorCounter = 1 To numWavelengths
                lineStr = lineStr & SampleFiles(dPointer).SampleArray(sampleCounter).OD(factorCounter) & vbTab
            Next

            For factorCounter = 1 To numTemps
                lineStr = lineStr & SampleFiles(dPointer).SampleArray(sampleCounter).Temp(factorCounter) & vbTab
            Next

            For factorCounter = 1 To 12
                lineStr = lineStr & SampleFiles(dPointer).SampleArray(sampleCounter).Con(factorCounter) & vbTab
            Next

            For factorCounter = 1 To 4
                lineStr = lineStr & SampleFiles(dPointer).SampleArray(sampleCounter).Pred(factorCounter) & vbTab
            Next

            lineStr = lineStr & SampleFiles(dPointer).SampleArray(sampleCounter).SampleTime
            ' No line break follows the last sample, so the file does not end with an empty line.
            If sampleCounter < SampleFiles(dPointer).numSamples Then
                lineStr = lineStr & vbNewLine
            End If

            sw.Write(lineStr)

        Next


        ' The writer is closed before the file is added to the MRU list, so the file is complete
        ' once it is listed.
        sw.Close()

        'if not a temp file, then set label names and such
        If tempFile = False Then
            FormMain.SaveMRU(fileName)

            'get directory name
            Dim tField() As String
            ' The directory keeps its trailing separator. For example, "C:\Data\run1.zod" gives
            ' "C:\Data\".
            tField = fileName.Split(Path.DirectorySeparatorChar)

            ' The loop skips the last split part (the file name). A name with no separator has one
            ' part, so the loop does not run and SaveDirectory becomes empty.
            fileName = ""

            For factorCounter = 0 To UBound(tField) - 1
                fileName = fileName & tField(factorCounter) & Path.DirectorySeparatorChar
            Next
            SaveDirectory = fileName
            ' Storing the directory in the registry under SettingsKey keeps it for the next
            ' session's save and open dialogs.
            My.Computer.Registry.SetValue(SettingsKey, "SaveDirectory", SaveDirectory)


            ' set dirty flag to clean 
            Me.Text = OrigName
            FileManager(FileIndex).Dirty = False

            ' The plot is redrawn after a real save so it reflects the file's new name and clean
            ' state.
            If FileManager(FileIndex).PlotView Then
                FormMain.UpdateODChart(FileIndex)
            End If
            FormMain.EnableMenus("zod", False, highlight)
        End If

    End Sub
#End Region

#Region "Spreadsheet Functions"
    ''' <summary>
    ''' Rebuilds all rows from SampleFiles(dPointer). Each sample's 1-based index n goes to grid row
    ''' n-1, with columns at the offsets SetupGrid laid out.
    ''' </summary>
    Public Sub UpdateData()
        Dim sampleCounter As Integer
        Dim factorCounter As Integer

        ' the title shows the file name if there is one

        If FileManager(FileIndex).Name <> "" Then
            Me.Text = FileManager(FileIndex).Name

        End If


        ' Setting RowCount to the sample count drops stale rows after deletions and adds rows
        ' after pastes or downloads.
        Spread.RowCount = SampleFiles(dPointer).numSamples
        For sampleCounter = 1 To SampleFiles(dPointer).numSamples
            'add Sample ID and Ods for each sample after headers
            Spread.Rows(sampleCounter - 1).Cells(0).Value = SampleFiles(dPointer).SampleArray(sampleCounter).ID
            For factorCounter = 1 To numWavelengths
                Spread.Rows(sampleCounter - 1).Cells(factorCounter).Value = SampleFiles(dPointer).SampleArray(sampleCounter).OD(factorCounter)
            Next

            'temps
            For factorCounter = 1 To numTemps
                ' Temperatures start right after the last wavelength column, so with 10
                ' wavelengths Temp(1) goes to column 11.
                Spread.Rows(sampleCounter - 1).Cells(numWavelengths + factorCounter).Value = SampleFiles(dPointer).SampleArray(sampleCounter).Temp(factorCounter)
            Next

            'Cons
            For factorCounter = 1 To 12
                Spread.Rows(sampleCounter - 1).Cells(factorCounter + numWavelengths + numTemps).Value = SampleFiles(dPointer).SampleArray(sampleCounter).Con(factorCounter)
            Next


            'Preds
            For factorCounter = 1 To 4
                Spread.Rows(sampleCounter - 1).Cells(factorCounter + numWavelengths + numTemps + 12).Value = SampleFiles(dPointer).SampleArray(sampleCounter).Pred(factorCounter)
            Next

            Dim lats As Boolean = False
            If lats Then
                Spread.Rows(sampleCounter - 1).Cells(5 + numWavelengths + numTemps + 12).Value = ConvertLat2String(SampleFiles(dPointer).SampleArray(sampleCounter).Lat)
                Spread.Rows(sampleCounter - 1).Cells(6 + numWavelengths + numTemps + 12).Value = SampleFiles(dPointer).SampleArray(sampleCounter).NS
                Spread.Rows(sampleCounter - 1).Cells(7 + numWavelengths + numTemps + 12).Value = ConvertLon2String(SampleFiles(dPointer).SampleArray(sampleCounter).Lon)
                Spread.Rows(sampleCounter - 1).Cells(8 + numWavelengths + numTemps + 12).Value = SampleFiles(dPointer).SampleArray(sampleCounter).EW
            End If

        Next

    End Sub

    ''' <summary>
    ''' Writes a finished edit back into the sample array and marks the document dirty. Column 0
    ''' stores the ID as text. Other columns pass through Val, so "1.5abc" becomes 1.5 and text with
    ''' no leading number becomes 0, and the result is stored as a constituent.
    ''' </summary>
    Private Sub Spread_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Spread.CellEndEdit
        If Spread.CurrentCell.ColumnIndex > 1 Then
            Spread.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Val(Spread.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            ' The constituent number is the column minus the wavelength and temperature columns.
            ' With 10 wavelengths and 2 temperatures, column 13 maps to Con(1) and column 24 to
            ' Con(12).
            SampleFiles(dPointer).SampleArray(e.RowIndex + 1).Con(e.ColumnIndex - numWavelengths - numTemps) = Val(Spread.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        Else
            SampleFiles(dPointer).SampleArray(e.RowIndex + 1).ID = Spread.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        End If

        ' Clearing the flag lets the next cell edit accept one decimal point again.
        usedPoint = False

        FileManager(FileIndex).Dirty = True
        ' update the plot view if open 
        If FileManager(FileIndex).PlotView Then
            FormMain.UpdateODChart(FileIndex)
        End If


    End Sub


    ''' <summary>
    ''' Filters keys typed into the grid's text editor. The grid can hand back the same editing
    ''' control on later edits, so the handler is removed before being added to keep a single
    ''' subscription.
    ''' </summary>
    Private Sub Spread_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Spread.EditingControlShowing
        'here we handle the text boxes
        ' numbers or decimal points only.

        Dim textin As System.Windows.Forms.TextBox = e.Control
        RemoveHandler textin.KeyPress, AddressOf txtEdit_Keypress ' remove it in we add it twice
        AddHandler textin.KeyPress, AddressOf txtEdit_Keypress

    End Sub


    ''' <summary>
    ''' For columns past index 1 this allows only digits, backspace and one decimal point per edit.
    ''' The point is tracked by usedPoint, which stays set until CellEndEdit even if the point is
    ''' deleted.
    ''' </summary>
    Private Sub txtEdit_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Spread.CurrentCell.ColumnIndex > 1 Then
            If IsNumeric(e.KeyChar.ToString) Or e.KeyChar = vbBack Or (e.KeyChar = "." And Not usedPoint) Then
                e.Handled = False
                If e.KeyChar = "." Then
                    usedPoint = True
                End If
            Else
                e.Handled = True

                ' Minus is never typed as a character; it toggles the sign instead. Selecting more
                ' than one character and pressing it replaces the text with "-". Otherwise it
                ' removes an existing "-" or adds one at the front, so "12" becomes "-12" and
                ' pressing again gives "12".
                If e.KeyChar = "-" Then
                    Dim textin As System.Windows.Forms.TextBox = Spread.EditingControl
                    If textin.SelectionLength > 1 Then
                        textin.Text = "-"
                    Else
                        If InStr(textin.Text, "-") Then
                            textin.Text = textin.Text.Replace("-", "")
                        Else
                            textin.Text = "-" & textin.Text
                        End If

                    End If
                    ' The caret moves to the end after the text is replaced, so typing continues
                    ' after the number.
                    textin.SelectionStart = textin.Text.Length
                End If
            End If
        End If
    End Sub


#End Region

    Private Sub FormActivated(sender As Object, e As System.EventArgs) Handles Me.Activated
        UpdateODMenus()
    End Sub

    ''' <summary>
    ''' Called whenever the form is activated. It refreshes FormMain's menus for this document's
    ''' dirty state and toggles the local Collect and Plot View items.
    ''' </summary>
    Public Sub UpdateODMenus()
        FormMain.EnableMenus("zod", FileManager(FileIndex).Dirty, highlight)
        ' isCollecting holds the sample index of a document that is collecting, or -1 when none
        ' is. Collect stays disabled in every grid while any collection runs.
        If isCollecting > -1 Then
            CollectToolStripMenuItem.Enabled = False
        Else
            CollectToolStripMenuItem.Enabled = True
        End If
        If FileManager(FileIndex).PlotView Then
            PlotViewToolStripMenuItem.Enabled = False
        Else
            PlotViewToolStripMenuItem.Enabled = True
        End If
    End Sub

#Region "Right Click Menu"

    ''' <summary>
    ''' Shows the ID entry dialog, which leaves its text in IDSearch. It then selects and scrolls to
    ''' the matching sample row, or reports that the sample is absent.
    ''' </summary>
    Public Sub Search()
        ' we have a form that allows the user to enter an ID for searching.
        ' after want the form to highlight that sample if it is present. 
        Dim searchResult As Boolean
        searchResult = FormEnterID.ShowDialog = DialogResult.OK
        If searchResult Then

            ' IsSampleInFile returns a 1-based sample position, and any value of 0 or less is
            ' treated as not found; the grid row is that position minus 1.
            Dim rowNum As Integer = IsSampleInFile(IDSearch, dPointer)

            If rowNum > 0 Then
                Spread.ClearSelection()

                Spread.Rows(rowNum - 1).Selected = True
                Spread.FirstDisplayedScrollingRowIndex = rowNum - 1
            Else
                MsgBox("Sample " & IDSearch & " is not present in the file.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Not found")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes the samples listed through FormEnterSampleIDs. Each deletion shifts later samples
    ''' down by one, so entry k is reduced by k-1, which holds while IDList ascends. For example,
    ''' positions 2, 5 and 9 are deleted as 2, then 4, then 7.
    ''' </summary>
    Public Sub MassDelete()
        ' this command will delete several samples (possibly but inputing a list of samples)

        Dim userResponse As Boolean
        Dim counter As Integer
        ' IDList is emptied to its unused zero slot, and IDListPointer tells the entry dialog
        ' which sample file the IDs belong to.
        ReDim IDList(0)
        IDListPointer = dPointer

        userResponse = FormEnterSampleIDs.ShowDialog = DialogResult.OK
        If userResponse = True Then
            'second prompt for deleting
            userResponse = MsgBox("Delete selected samples?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No
            ' Answering No to the confirmation, or cancelling the entry dialog, leaves the samples
            ' untouched.
            If userResponse Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        'sort the sampleID list
        IDListSort()

        'do deletions
        For counter = 1 To UBound(IDList)

            'have to account for array being smaller but just by 1 with each delete
            DeleteSample(dPointer, (IDList(counter) - (counter - 1)))
            FileManager(FileIndex).Dirty = True
        Next


        ' this will redo the plot
        If UBound(IDList) > 0 Then
            ' The chart is redrawn only when at least one entry was listed.
            If FileManager(FileIndex).PlotView Then
                FormMain.UpdateODChart(FileIndex)
            End If
        End If


        Call UpdateData()

    End Sub

    ''' <summary>
    ''' In an active cell edit this clears the selected text. Otherwise it deletes every selected
    ''' row's sample after a confirmation.
    ''' </summary>
    Public Sub Delete()

        ' if in an edit then this is standard "delete" otherwise, this
        ' will delete selected rows
        Dim userResponse As Boolean
        Dim counter As Integer


        If Me.Spread.IsCurrentCellInEditMode Then
            Dim textin As System.Windows.Forms.TextBox = Spread.EditingControl
            textin.SelectedText = ""
            FileManager(FileIndex).Dirty = True
        Else
            'ask user to confirm
            userResponse = MsgBox("Delete all selected samples?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No
            If userResponse = True Then
                Exit Sub
            End If

            ' Rows are scanned from last to first. Deleting a sample then shifts only samples
            ' already checked, and the grid's selection, unchanged until UpdateData, still lines
            ' up with the remaining indices.
            For counter = SampleFiles(dPointer).numSamples To 1 Step -1

                If Spread.Rows(counter - 1).Selected = True Then

                    DeleteSample(dPointer, counter)
                    FileManager(FileIndex).Dirty = True
                End If
            Next

            'redo the plot
            If FileManager(FileIndex).PlotView Then
                FormMain.UpdateODChart(FileIndex)
            End If
            Call UpdateData()

        End If

    End Sub

    ''' <summary>
    ''' Like Delete, but the removed samples are also placed on the clipboard as text. In an active
    ''' edit only the selected text is cut.
    ''' </summary>
    Public Sub Cut()
        Dim counter As Integer
        Dim bufferStr As String
        If Me.Spread.IsCurrentCellInEditMode Then
            Dim textin As System.Windows.Forms.TextBox = Spread.EditingControl
            'put into clipboard and delete it

            If textin.SelectedText <> "" Then Clipboard.SetText(textin.SelectedText)
            textin.SelectedText = ""
            FileManager(FileIndex).Dirty = True
        Else
            'ask user to confirm
            If MsgBox("This operation will remove the selectd samples from the file. Do you still wish to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If
            bufferStr = ""

            For counter = SampleFiles(dPointer).numSamples To 1 Step -1

                ' The scan runs backwards, so each sample's text is put in front of what was
                ' collected. Selected samples 2 and 5 give the text for 2, a line break, then the
                ' text for 5, matching grid order.
                If Spread.Rows(counter - 1).Selected = True Then
                    If bufferStr = "" Then
                        bufferStr = SampleToString(dPointer, counter)
                    Else
                        bufferStr = SampleToString(dPointer, counter) & vbNewLine & bufferStr
                    End If
                    DeleteSample(dPointer, counter)

                End If
            Next

            'clear the clipboard 

            If bufferStr <> "" Then
                ' The clipboard is replaced only when something was cut, and only then is the
                ' document marked dirty and the chart redrawn.
                Clipboard.Clear()
                Clipboard.SetText(bufferStr)
                If FileManager(FileIndex).PlotView Then
                    FormMain.UpdateODChart(FileIndex)
                End If
                FileManager(FileIndex).Dirty = True
            End If

            Call UpdateData()
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected text in an active edit, or else the text of every selected sample in
    ''' grid order, built the same way as in Cut.
    ''' </summary>
    Public Sub Copy()
        ' places the content of the selected sample in the spreadsheet into the clipboard
        Dim counter As Integer

        ' The clipboard is cleared first, so copying with nothing selected leaves it empty.
        Clipboard.Clear()

        If Me.Spread.IsCurrentCellInEditMode Then
            Dim textin As System.Windows.Forms.TextBox = Spread.EditingControl
            'put into clipboard
            If textin.SelectedText <> "" Then Call Clipboard.SetText(textin.SelectedText)
        Else
            'Code to handle multiple samples
            Dim clipStr As String
            clipStr = ""
            For counter = SampleFiles(dPointer).numSamples To 1 Step -1

                If Spread.Rows(counter - 1).Selected = True Then
                    If clipStr = "" Then
                        clipStr = SampleToString(dPointer, counter)
                    Else
                        clipStr = SampleToString(dPointer, counter) & vbNewLine & clipStr
                    End If
                End If
            Next

            'clear the clipboard 

            If clipStr <> "" Then
                Clipboard.Clear()
                Clipboard.SetText(clipStr)
            End If
        End If

        Call UpdateData()
    End Sub

    ''' <summary>
    ''' Splits clipboard text into lines and hands each to PasteSample, which adds it to this
    ''' document's samples. The grid and chart are then refreshed, and the wait cursor is reset at
    ''' the end.
    ''' </summary>
    Public Sub Paste()

        Dim arrayCounter As Integer
        Dim secondCounter As Integer
        Dim tempArray() As String
        Dim samples() As String
        Dim clipboardData As String

        ' set cursor to hour glass because pasting takes forever. 
        Me.Cursor = Cursors.WaitCursor

        If Clipboard.ContainsText = True Then
            'Handle multiple samples 

            ' break up string into multiples 

            ' for loop
            clipboardData = Clipboard.GetText()

            ' Any piece that still contains a line feed is split again on line feeds in the loop
            ' below. Text with either line-ending style therefore yields one sample per line.
            tempArray = clipboardData.Split(vbNewLine)

            For arrayCounter = 0 To UBound(tempArray)
                ' DoEvents keeps the window responsive while long clipboard contents are pasted.
                Application.DoEvents()
                If InStr(tempArray(arrayCounter), vbLf) > 0 Then

                    'each array
                    samples = tempArray(arrayCounter).Split(vbLf)

                    For secondCounter = 0 To UBound(samples)

                        ' Lines of 10 characters or fewer, such as blank trailing lines, are
                        ' skipped here; pieces with no line feed are pasted without this length
                        ' check.
                        If samples(secondCounter).Length > 10 Then
                            Application.DoEvents()
                            PasteSample(samples(secondCounter), dPointer)
                            FileManager(FileIndex).Dirty = True
                        End If

                    Next

                Else

                    PasteSample(tempArray(arrayCounter), dPointer)
                    FileManager(FileIndex).Dirty = True

                End If

            Next

        End If


        If FileManager(FileIndex).PlotView Then
            FormMain.UpdateODChart(FileIndex)
        End If

        Call UpdateData()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Marks this document as the target for collected data and opens the collection window without
    ''' blocking. Collect stays disabled until UpdateODMenus sees isCollecting back at -1.
    ''' </summary>
    Private Sub CollectToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CollectToolStripMenuItem.Click
        ' collect sample(s) from the NIR engine and support software.
        ' we can take data into this doc

        FormMain.SetCollectingDocs(FileIndex)
        ' Setting isCollecting to this document's sample index tells other grids, through
        ' UpdateODMenus, that a collection is running.
        isCollecting = dPointer

        CollectToolStripMenuItem.Enabled = False
        FormCollect.Show()


    End Sub

    Private Sub PlotViewToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PlotViewToolStripMenuItem.Click
        FormMain.PlotView(FileIndex)
    End Sub

    Private Sub PredictToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PredictToolStripMenuItem.Click
        ' predPointer is read by the prediction setup dialog to know which document it works on.
        predPointer = FileIndex
        FormPredictionSetup.ShowDialog()

    End Sub

    Private Sub ReduceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReduceToolStripMenuItem.Click
        If FileManager(FileIndex).Dirty Then
            If MsgBox("File must be saved before reduction." & vbCrLf & vbCrLf & "Do you wish to save it now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                SaveFile()
                ' If the save was cancelled the document is still dirty, and reduction does not
                ' start.
                If FileManager(FileIndex).Dirty Then Exit Sub
            Else
                Exit Sub
            End If
        End If

        ' mlrPointer names the document for the reduction dialog, and mlrCancelled is reset before
        ' it opens.
        mlrPointer = FileIndex
        mlrCancelled = False
        FormMLRSetup.ShowDialog()
    End Sub

    Private Sub DloadToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DloadToolStripMenuItem.Click
        ' Downloaded samples go into this document's sample array, which is then marked dirty and
        ' redisplayed.
        DownloadSavedSamples(dPointer)
        FileManager(FileIndex).Dirty = True
        If FileManager(FileIndex).PlotView Then
            FormMain.UpdateODChart(FileIndex)
        End If
        Call UpdateData()
    End Sub

    Private Sub MergeConstituentsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MergeConstituentsToolStripMenuItem.Click
        Call Merge()
    End Sub


#End Region

#Region "Subs Eventually Shared with formOD"
    Public Sub Print()


    End Sub
    ''' <summary>
    ''' Loads a .zcn constituent file into mergeCons and lets FormMergeProgress merge it into this
    ''' document's samples. It then refreshes the open views and saves straight away, prompting for
    ''' a name if the document has none.
    ''' </summary>
    Private Sub Merge()

        Dim userResponse As Boolean
        'get filenames
        With OpenFileDialog
            .AddExtension = True
            .FileName = ""
            .Filter = "Constituent Files (*.zcn)|*.zcn"
            .FilterIndex = 1
            .InitialDirectory = SaveDirectory
            .Multiselect = False
            userResponse = .ShowDialog = DialogResult.OK


            If userResponse = True Then
                numMergeCons = OpenConFile(.FileName, mergeCons)
                ' A file that yields no constituents stops the merge before any shared state is
                ' set.
                If numMergeCons = 0 Then Exit Sub
                mergeConFile = .FileName
                ' mergeConFile and conPointer must be set before the progress dialog opens, since
                ' it reads them to find the source file and target samples.
                conPointer = dPointer
                FormMergeProgress.ShowDialog()
                FormMain.UpdateODFiles(dPointer)
                ' The merge is saved immediately rather than left dirty, so reopening the file
                ' shows the merged constituents.
                Call SaveFile()
            End If
        End With

    End Sub
#End Region
End Class
