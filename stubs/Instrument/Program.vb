' A stand-in for the instrument (the near-infrared analyser), which cannot be had here. It listens
' on 127.0.0.1 and answers the program's text commands from files the user gives it:
'   PRODUCTS  the lines of the products file (P, name; then C, name, slope, bias, K values)
'   READ      the next spectrum of the spectra file, one per reading, in order, then from the top
'   SAVED     the lines of the saved samples file, one .zod line per sample
' Every answer ends with a line END; a command it does not know gets ERR and a reason.
' Usage: Instrument.exe [--port 5025] [--products products.txt] [--spectra spectra.txt] [--saved saved.txt]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module Program

    Function Main(ByVal args() As String) As Integer
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim port As Integer = 5025
        Dim files As New Dictionary(Of String, String) From {
            {"--products", Path.Combine(here, "products.txt")},
            {"--spectra", Path.Combine(here, "spectra.txt")},
            {"--saved", Path.Combine(here, "saved.txt")}}
        For i As Integer = 0 To args.Length - 2 Step 2
            If args(i) = "--port" Then
                port = CInt(args(i + 1))
            ElseIf files.ContainsKey(args(i)) Then
                files(args(i)) = args(i + 1)
            Else
                Console.Error.WriteLine("Unknown option " & args(i))
                Return 2
            End If
        Next
        Dim products As List(Of String) = ReadData(files("--products"))
        Dim spectra As List(Of String) = ReadData(files("--spectra"))
        Dim saved As List(Of String) = ReadData(files("--saved"))
        Dim nextSpectrum As Integer = 0

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Instrument listening on 127.0.0.1:" & port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Dim reader As New StreamReader(client.GetStream())
                    Dim writer As New StreamWriter(client.GetStream()) With {.NewLine = vbLf}
                    Dim command As String = If(reader.ReadLine(), "").Trim().ToUpperInvariant()
                    Console.WriteLine(command)
                    Select Case command
                        Case "PRODUCTS"
                            products.ForEach(AddressOf writer.WriteLine)
                        Case "READ"
                            If spectra.Count = 0 Then
                                writer.WriteLine("ERR No spectra to read.")
                            Else
                                writer.WriteLine("OD" & vbTab & spectra(nextSpectrum Mod spectra.Count))
                                nextSpectrum = nextSpectrum + 1
                            End If
                        Case "SAVED"
                            saved.ForEach(AddressOf writer.WriteLine)
                        Case Else
                            writer.WriteLine("ERR Unknown command " & command)
                    End Select
                    writer.WriteLine("END")
                    writer.Flush()
                Catch ex As IOException
                    Console.WriteLine("Connection lost: " & ex.Message)
                End Try
            End Using
        Loop
    End Function

    ' The lines of a data file, without blank lines and # comments.
    Private Function ReadData(ByVal fileName As String) As List(Of String)
        Return File.ReadAllLines(fileName).Where(Function(l) l.Trim() <> "" And Not l.StartsWith("#")).ToList()
    End Function

End Module
