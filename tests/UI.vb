Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Drives the program's windows as a user does: the forms as the program creates them, its menus,
''' and the modal windows (message boxes, dialogs, file dialogs) it opens.
''' </summary>
Public Module UI

    ' The program's own default form instances (My.Forms).
    Friend ReadOnly Property Forms As Global.Calibration_Software.My.MyProject.MyForms
        Get
            Return Global.Calibration_Software.My.MyProject.Forms
        End Get
    End Property

    Public ReadOnly Property Main As FormMain
        Get
            Return Forms.FormMain
        End Get
    End Property

    ''' <summary>
    ''' Lets the program run for a while.
    ''' </summary>
    Public Sub Pump(Optional ByVal ms As Integer = 100)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < until
    End Sub

#Region "Modal windows"

    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly handled As New List(Of Form)
    Private WithEvents watcher As New Timer With {.Interval = 50}
    Private seenSince As Date
    ''' <summary>Titles and texts of modal windows that came without a queued answer.</summary>
    Public Unexpected As New List(Of String)

    ''' <summary>
    ''' Queues what the user does in the next modal window that opens.
    ''' </summary>
    Public Sub OnModal(ByVal answer As Action(Of Form))
        answers.Enqueue(answer)
    End Sub

    Public Sub ResetModals()
        If Not watcher.Enabled Then AddHandler Application.ThreadException, Sub(sender, e) Unexpected.Add("Exception: " & e.Exception.ToString())
        answers.Clear()
        handled.Clear()
        Unexpected.Clear()
        watcher.Start()
    End Sub

    Public ReadOnly Property PendingAnswers As Integer
        Get
            Return answers.Count
        End Get
    End Property

    Private Sub watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles watcher.Tick
        handled.RemoveAll(Function(f) f.IsDisposed OrElse Not f.Visible)
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        open.Reverse()
        Dim modal As Form = open.FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f))
        If modal Is Nothing Then
            seenSince = Date.MinValue
        ElseIf answers.Count > 0 Then
            ' Answered from the message loop, not from this tick, so that a window the answer
            ' opens in turn can be answered too.
            handled.Add(modal)
            Dim answer As Action(Of Form) = answers.Dequeue()
            modal.BeginInvoke(New Action(Sub()
                                             Try
                                                 answer(modal)
                                             Catch ex As Exception
                                                 Unexpected.Add("Answer to " & modal.Text & " failed: " & ex.Message)
                                             End Try
                                         End Sub))
        ElseIf seenSince = Date.MinValue Then
            seenSince = Now
        ElseIf Now > seenSince.AddSeconds(3) Then
            ' Nobody answers it: note it and close it, so that a test fails instead of hanging.
            Unexpected.Add(modal.Text & ": " & TextOf(modal))
            handled.Add(modal)
            modal.DialogResult = DialogResult.Cancel
            seenSince = Date.MinValue
        End If
    End Sub

    ''' <summary>
    ''' The texts of a window's labels and buttons, and of what a message box draws.
    ''' </summary>
    Public Function TextOf(ByVal f As Control) As String
        Dim texts As New List(Of String)
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then texts.Add(field.GetValue(f))
        For Each c As Control In f.Controls
            If TypeOf c Is Label Or TypeOf c Is Button Then texts.Add(c.Text)
            texts.Add(TextOf(c))
        Next
        Return String.Join(" ", texts.Where(Function(t) t <> ""))
    End Function

    ''' <summary>
    ''' Whether a window takes the user's clicks and keys: Mono's own record of it, which a modal
    ''' dialog changes while it is open.
    ''' </summary>
    Public Function TakesInput(ByVal f As Form) As Boolean
        Dim xplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        Return CBool(xplat.GetMethod("IsEnabled", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, {f.Handle}))
    End Function

    Public Function FindControl(Of T As Control)(ByVal parent As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso match(CType(c, T)) Then Return CType(c, T)
            Dim inner As T = FindControl(c, match)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the button with this text.</summary>
    Public Sub Click(ByVal f As Control, ByVal text As String)
        Dim b As Button = FindControl(Of Button)(f, Function(x) x.Text.Replace("&", "") = text)
        If b Is Nothing Then Throw New ArgumentException("No button " & text & " in " & TextOf(f))
        b.PerformClick()
    End Sub

    ''' <summary>An answer that clicks a button.</summary>
    Public Function Press(ByVal text As String, Optional ByVal seen As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(f)
                   If seen IsNot Nothing Then seen.Add(TextOf(f))
                   Click(f, text)
               End Sub
    End Function

    ''' <summary>An answer that picks a file in an Open or Save dialog.</summary>
    Public Function ChooseFile(ByVal fileName As String) As Action(Of Form)
        Return Sub(f)
                   FindControl(Of ComboBox)(f, Function(x) x.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   Dim b As Button = FindControl(Of Button)(f, Function(x) x.Text = "Open" Or x.Text = "Save")
                   b.PerformClick()
               End Sub
    End Function

#End Region

#Region "Menus"

    ''' <summary>
    ''' Opens a menu of the main window and clicks one of its items, as a user does.
    ''' </summary>
    Public Sub Menu(ByVal top As String, ByVal item As String)
        Dim subItem As ToolStripItem = MenuItem(top, item)
        If Not subItem.Enabled Then Throw New InvalidOperationException(top & " > " & item & " is disabled.")
        subItem.PerformClick()
        Pump(50)
    End Sub

    Public Function MenuEnabled(ByVal top As String, ByVal item As String) As Boolean
        Return MenuItem(top, item).Enabled
    End Function

    ' An item of a main window menu, as it stands once the menu has been opened and closed.
    Private Function MenuItem(ByVal top As String, ByVal item As String) As ToolStripItem
        Dim topItem As ToolStripMenuItem = Main.MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text.Replace("&", "") = top)
        topItem.ShowDropDown()
        Pump(50)
        Dim subItem As ToolStripItem = topItem.DropDownItems.Cast(Of ToolStripItem)().First(Function(m) m.Text.Replace("&", "") = item)
        topItem.HideDropDown()
        Return subItem
    End Function

#End Region

#Region "Instrument"

    Private instrument As Process
    Public InstrumentPort As Integer

    ''' <summary>
    ''' Starts the stand-in instrument on a free port of this machine and points the program at it.
    ''' </summary>
    Public Sub StartInstrument()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        InstrumentPort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        instrument = Process.Start(New ProcessStartInfo("mono", """" & DataFile("Instrument.exe") & """ --port " & InstrumentPort) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        instrument.BeginOutputReadLine()
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", InstrumentPort)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", CStr(InstrumentPort))
    End Sub

    Public Sub StopInstrument()
        If instrument IsNot Nothing AndAlso Not instrument.HasExited Then instrument.Kill()
    End Sub

    ''' <summary>A file that the build copies beside the tests: the stand-in and its data.</summary>
    Public Function DataFile(ByVal name As String) As String
        Return Path.Combine(TestContext.CurrentContext.TestDirectory, name)
    End Function

    ''' <summary>The values of a tab-separated data file's lines, without comments.</summary>
    Public Function DataLines(ByVal name As String) As List(Of String())
        Return File.ReadAllLines(DataFile(name)).Where(Function(l) l.Trim() <> "" And Not l.StartsWith("#")).Select(Function(l) l.Split(vbTab)).ToList()
    End Function

#End Region

End Module
