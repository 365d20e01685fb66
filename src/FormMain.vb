Imports System.IO

''' <summary>
''' The calibration mode window: the MDI parent of the document views (FormODGrid, FormODChart),
''' whose hidden Data and Plot menus merge into its menu after File and Edit. It stays transparent
''' behind the operator's Read Sample window until Cal. Mode is pressed.
''' </summary>
Public Class FormMain

    Private Const numMRU As Integer = 4

    ''' <summary>
    ''' FileManager index of the document that collected samples go to.
    ''' </summary>
    Public collectingDoc As Integer = -1

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormSplashScreen.Show()
        Me.Opacity = 0
        ShowMRU()
        EnableMenus("", False, False)
        FormReadSample.Show()
    End Sub

#Region "Documents"

    ''' <summary>
    ''' Turns the File and Edit items on and off for the active document: type "zod" for an optical
    ''' data document, "" when none is open. Save needs changes; a plot view cuts, copies and
    ''' deletes its focused sample, which it has only with highlight set.
    ''' </summary>
    Public Sub EnableMenus(ByVal type As String, ByVal dirty As Boolean, ByVal highlight As Boolean)
        Dim isDoc As Boolean = (type = "zod")
        Dim hasSample As Boolean = isDoc And (highlight Or Not TypeOf ActiveMdiChild Is FormODChart)
        SaveToolStripMenuItem.Enabled = isDoc And dirty
        SaveAsToolStripMenuItem.Enabled = isDoc
        CutToolStripMenuItem.Enabled = hasSample
        CopyToolStripMenuItem.Enabled = hasSample
        DeleteToolStripMenuItem.Enabled = hasSample
        PasteToolStripMenuItem.Enabled = isDoc
        MassDeleteToolStripMenuItem.Enabled = isDoc
        SearchToolStripMenuItem.Enabled = isDoc
    End Sub

    ' The menus follow the active document's state as it is now, which may have changed since it
    ' was activated; with no document they are off.
    Private Sub UpdateMenus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.DropDownOpening, EditToolStripMenuItem.DropDownOpening
        Dim doc As Object = ActiveMdiChild
        If TypeOf doc Is FormODGrid Or TypeOf doc Is FormODChart Then
            doc.UpdateODMenus()
        Else
            EnableMenus("", False, False)
        End If
    End Sub

    ' A plot view changes the samples without redrawing the grid views of its file, so a grid view
    ' is brought up to date when the user turns to it.
    Private Sub FormMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        If TypeOf ActiveMdiChild Is FormODGrid Then CType(ActiveMdiChild, FormODGrid).UpdateData()
        UpdateMenus(sender, e)
    End Sub

    Public Sub GridView(ByVal fileIndex As Integer)
        Dim view As New FormODGrid
        view.FileIndex = fileIndex
        view.MdiParent = Me
        view.Show()
    End Sub

    Public Function PlotView(ByVal fileIndex As Integer) As FormODChart
        Dim view As New FormODChart
        view.FileIndex = fileIndex
        view.MdiParent = Me
        view.Show()
        Return view
    End Function

    ''' <summary>
    ''' Redraws the plot views of a file after its samples changed.
    ''' </summary>
    Public Sub UpdateODChart(ByVal fileIndex As Integer)
        For Each view As Form In MdiChildren
            If TypeOf view Is FormODChart AndAlso CType(view, FormODChart).FileIndex = fileIndex Then
                CType(view, FormODChart).UpdateData()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refreshes every view of the file whose samples are SampleFiles(sampleIndex).
    ''' </summary>
    Public Sub UpdateODFiles(ByVal sampleIndex As Integer)
        For Each view As Object In MdiChildren
            If TypeOf view Is FormODChart Or TypeOf view Is FormODGrid Then
                If FileManager(view.FileIndex).sIndex = sampleIndex Then view.UpdateData()
            End If
        Next
    End Sub

    Public Sub SetCollectingDocs(ByVal fileIndex As Integer)
        collectingDoc = fileIndex
    End Sub

    Private Sub OpenDocument(ByVal fileName As String)
        PlotView(FileManagerOpen()).Open(fileName)
    End Sub

#End Region

#Region "File Menu"

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        FormNewFile.ShowDialog()
        If FileToOpen = "OD" Then
            GridView(FileManagerOpen())
        ElseIf FileToOpen <> "" Then
            MsgBox("Only Optical Data files can be created here.", MsgBoxStyle.Information, "New File")
        End If
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        With OpenFileDialog
            .FileName = ""
            .Filter = "Optical Data Files (*.zod)|*.zod"
            .InitialDirectory = SaveDirectory
            .Multiselect = False
            If .ShowDialog = DialogResult.OK Then OpenDocument(.FileName)
        End With
    End Sub

    Private Sub ImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        With OpenFileDialog
            .FileName = ""
            .Filter = "All Files (*.*)|*.*"
            .InitialDirectory = SaveDirectory
            .Multiselect = False
            If .ShowDialog = DialogResult.OK Then PlotView(FileManagerOpen()).Import(.FileName)
        End With
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        CObj(ActiveMdiChild).SaveFile()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        CObj(ActiveMdiChild).SaveAs()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts a saved file at the top of the recently used files, kept in the registry as MRU1 to
    ''' MRU4.
    ''' </summary>
    Public Sub SaveMRU(ByVal fileName As String)
        Dim names As List(Of String) = ReadMRU()
        names.Remove(fileName)
        names.Insert(0, fileName)
        For i As Integer = 1 To Math.Min(numMRU, names.Count)
            My.Computer.Registry.SetValue(SettingsKey, "MRU" & i, names(i - 1))
        Next
        ShowMRU()
    End Sub

    Private Function ReadMRU() As List(Of String)
        Dim names As New List(Of String)
        For i As Integer = 1 To numMRU
            Dim name As Object = My.Computer.Registry.GetValue(SettingsKey, "MRU" & i, Nothing)
            If name IsNot Nothing AndAlso name <> "" Then names.Add(name)
        Next
        Return names
    End Function

    ' The recently used files stand between the two separators of the File menu.
    Private Sub ShowMRU()
        Dim first As Integer = FileToolStripMenuItem.DropDownItems.IndexOf(ToolStripSeparator1) + 1
        Do While FileToolStripMenuItem.DropDownItems(first) IsNot ToolStripSeparator2
            FileToolStripMenuItem.DropDownItems.RemoveAt(first)
        Loop
        Dim names As List(Of String) = ReadMRU()
        For i As Integer = 0 To names.Count - 1
            Dim item As New ToolStripMenuItem("&" & (i + 1) & " " & names(i))
            item.Tag = names(i)
            AddHandler item.Click, AddressOf MRUItem_Click
            FileToolStripMenuItem.DropDownItems.Insert(first + i, item)
        Next
    End Sub

    Private Sub MRUItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenDocument(CType(sender, ToolStripMenuItem).Tag)
    End Sub

#End Region

#Region "Edit Menu"

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        CObj(ActiveMdiChild).Cut()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        CObj(ActiveMdiChild).Copy()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        CObj(ActiveMdiChild).Paste()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        CObj(ActiveMdiChild).Delete()
    End Sub

    Private Sub MassDeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MassDeleteToolStripMenuItem.Click
        CObj(ActiveMdiChild).MassDelete()
    End Sub

    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        CObj(ActiveMdiChild).Search()
    End Sub

#End Region

#Region "Regression"

    ''' <summary>
    ''' Shows the results of the last reduction as a table in the main window: per constituent its K
    ''' values in the order Calculate reads them, R squared, SEC, the samples used and those
    ''' tumbled out.
    ''' </summary>
    Public Sub MLRView()
        Dim view As New Form
        Dim table As New DataGridView
        Dim i As Integer
        view.Text = "Regression: " & FileManager(mlrPointer).Name
        view.Size = New Size(480, 560)
        view.MdiParent = Me
        table.Dock = DockStyle.Fill
        table.ReadOnly = True
        table.AllowUserToAddRows = False
        table.RowHeadersWidth = 90
        view.Controls.Add(table)

        For Each result As MLRResult In mlrResults
            table.Columns.Add("Con" & result.con, "Con " & result.con)
        Next
        Dim labels As New List(Of String)
        labels.Add("K0")
        For i = 1 To numWavelengths + numTemps
            labels.Add("K " & FilterName(i))
        Next
        labels.AddRange({"R squared", "SEC", "Samples", "Tumbled"})
        For Each label As String In labels
            table.Rows(table.Rows.Add()).HeaderCell.Value = label
        Next
        For c As Integer = 0 To mlrResults.Count - 1
            For i = 0 To numKs - 1
                table.Rows(i).Cells(c).Value = mlrResults(c).K(i).ToString("G6")
            Next
            table.Rows(numKs).Cells(c).Value = mlrResults(c).RSquared.ToString("F4")
            table.Rows(numKs + 1).Cells(c).Value = mlrResults(c).SEC.ToString("F4")
            table.Rows(numKs + 2).Cells(c).Value = mlrResults(c).numUsed
            table.Rows(numKs + 3).Cells(c).Value = String.Join(", ", mlrResults(c).tumbled)
        Next
        view.Show()
    End Sub

#End Region

End Class
