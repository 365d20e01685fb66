Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' The link to the instrument: plain text lines over TCP. The program sends one command line
''' (PRODUCTS, READ or SAVED) and reads the answer lines up to a line END. The registry values
''' InstrumentHost and InstrumentPort say where the instrument listens.
''' </summary>
Public Module ModComm

    ''' <summary>
    ''' Sends one command and returns the answer's lines, without END. Nothing, after one message
    ''' to the user, when the instrument does not answer.
    ''' </summary>
    Private Function Ask(ByVal command As String) As List(Of String)
        If My.Computer.Registry.GetValue(SettingsKey, "InstrumentHost", Nothing) Is Nothing Then
            My.Computer.Registry.SetValue(SettingsKey, "InstrumentHost", "127.0.0.1")
        End If
        If My.Computer.Registry.GetValue(SettingsKey, "InstrumentPort", Nothing) Is Nothing Then
            My.Computer.Registry.SetValue(SettingsKey, "InstrumentPort", "5025")
        End If
        Dim answer As New List(Of String)
        Try
            Using client As New TcpClient()
                client.Connect(My.Computer.Registry.GetValue(SettingsKey, "InstrumentHost", Nothing), CInt(My.Computer.Registry.GetValue(SettingsKey, "InstrumentPort", Nothing)))
                client.ReceiveTimeout = 10000
                Dim reader As New StreamReader(client.GetStream())
                Dim writer As New StreamWriter(client.GetStream())
                writer.Write(command & vbLf)
                writer.Flush()
                Dim line As String = reader.ReadLine()
                Do Until line Is Nothing OrElse line = "END"
                    answer.Add(line)
                    line = reader.ReadLine()
                Loop
                If line Is Nothing Then Throw New IOException("The answer ended early.")
            End Using
        Catch ex As Exception When TypeOf ex Is SocketException Or TypeOf ex Is IOException
            MsgBox("The instrument does not answer." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Instrument")
            Return Nothing
        End Try
        If answer.Count > 0 AndAlso answer(0).StartsWith("ERR") Then
            MsgBox(answer(0).Substring(3).Trim(), MsgBoxStyle.Exclamation, "Instrument")
            Return Nothing
        End If
        Return answer
    End Function

    ''' <summary>
    ''' Fills the instrument's products: a line "P", name for each product, then a line "C",
    ''' name, slope, bias and the numKs K values for each of its four constituents.
    ''' </summary>
    Public Function Get50ProductForPred(ByRef prods() As Product50) As Boolean
        Dim answer As List(Of String) = Ask("PRODUCTS")
        If answer Is Nothing Then Return False
        Dim p As Integer = -1
        Dim c As Integer
        For Each line As String In answer
            Dim f() As String = line.Split(vbTab)
            If f(0) = "P" And p < UBound(prods) Then
                p = p + 1
                prods(p).pname = f(1)
                ReDim prods(p).con(4)
                c = 0
            ElseIf f(0) = "C" And p >= 0 And c < 4 Then
                c = c + 1
                prods(p).con(c).cname = f(1)
                prods(p).con(c).slope = Val(f(2))
                prods(p).con(c).bias = Val(f(3))
                ReDim prods(p).con(c).kval(numKs)
                For k As Integer = 0 To Math.Min(numKs, f.Length - 4) - 1
                    prods(p).con(c).kval(k) = Val(f(4 + k))
                Next
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Takes one reading: ods(1 to numWavelengths) the optical data, then the temperatures.
    ''' </summary>
    Public Function CollectData(ByRef ods() As Double) As Boolean
        Dim answer As List(Of String) = Ask("READ")
        If answer Is Nothing Then Return False
        Dim f() As String = answer(0).Split(vbTab)
        For i As Integer = 1 To numWavelengths + numTemps
            ods(i) = Val(f(i))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Appends the samples saved in the instrument, one .zod line each, to SampleFiles(sampleIndex).
    ''' </summary>
    Public Sub DownloadSavedSamples(ByVal sampleIndex As Integer)
        Dim answer As List(Of String) = Ask("SAVED")
        If answer Is Nothing Then Exit Sub
        For Each line As String In answer
            PasteSample(line, sampleIndex)
        Next
    End Sub

End Module
