Imports System.IO

''' <summary>
''' Optical data documents (.zod) shared by the grid and plot views. FileManager has one entry per
''' open file; its sIndex points into SampleFiles, which holds the samples. A grid view and a plot
''' view of one file read the same entry.
''' </summary>
Public Module ModOD

    Public Structure Sample
        Public ID As String
        Public OD() As Double       ' 1 to numWavelengths
        Public Temp() As Double     ' 1 to numTemps
        Public Con() As Double      ' 1 to 12
        Public Pred() As Double     ' 1 to 4
        Public SampleTime As String
        Public Lat As Double
        Public NS As String
        Public Lon As Double
        Public EW As String
    End Structure

    Public Structure SampleFile
        Public numSamples As Integer
        Public SampleArray() As Sample  ' 1-based
    End Structure

    Public Structure ManagedFile
        Public Name As String
        Public sIndex As Integer
        Public Dirty As Boolean
        Public PlotView As Boolean
        Public GridView As Boolean
    End Structure

    Public FileManager(-1) As ManagedFile
    Public SampleFiles(-1) As SampleFile

    Public SaveDirectory As String = If(My.Computer.Registry.GetValue(SettingsKey, "SaveDirectory", Nothing), "C:\Data\")

    Public FileToOpen As String = ""         ' type chosen in FormNewFile
    Public isCollecting As Integer = -1     ' SampleFiles index being collected into, -1 for none
    Public DoTake5 As Boolean
    Public IDList(0) As Integer             ' sample positions, 1 to UBound
    Public IDListPointer As Integer         ' SampleFiles index the IDs belong to
    Public IDSearch As String
    Public predPointer As Integer           ' FileManager index
    Public mlrPointer As Integer            ' FileManager index
    Public conPointer As Integer            ' SampleFiles index
    Public OWLIndex As Integer              ' FileManager index

    ' Rows of a constituent file (.zcn) to merge: an ID and Con(1 to 12).
    Public Structure ConRow
        Public ID As String
        Public Con() As Double
    End Structure
    Public numMergeCons As Integer
    Public mergeCons() As ConRow
    Public mergeConFile As String

    ''' <summary>
    ''' Takes a free FileManager entry (one no view shows) with an empty sample file, and returns its
    ''' index.
    ''' </summary>
    Public Function FileManagerOpen() As Integer
        Dim i As Integer
        For i = 0 To UBound(FileManager)
            If Not FileManager(i).PlotView And Not FileManager(i).GridView Then Exit For
        Next
        If i > UBound(FileManager) Then
            ReDim Preserve FileManager(i)
            ReDim Preserve SampleFiles(i)
        End If
        FileManager(i) = New ManagedFile With {.Name = "", .sIndex = i}
        SampleFiles(i) = New SampleFile
        ReDim SampleFiles(i).SampleArray(0)
        Return i
    End Function

    ''' <summary>
    ''' Frees the entry and its samples once neither view shows the file.
    ''' </summary>
    Public Sub FileManagerClose(ByVal fileIndex As Integer)
        If FileManager(fileIndex).PlotView Or FileManager(fileIndex).GridView Then Exit Sub
        SampleFiles(FileManager(fileIndex).sIndex) = New SampleFile
        ReDim SampleFiles(FileManager(fileIndex).sIndex).SampleArray(0)
        FileManager(fileIndex).Name = ""
        FileManager(fileIndex).Dirty = False
    End Sub

    ''' <summary>
    ''' Fields of one line of a .zod file: ID, ODs, temperatures, 12 constituents, 4 predictions and
    ''' SampleTime.
    ''' </summary>
    Public Function ODFileSize() As Integer
        Return 1 + numWavelengths + numTemps + 12 + 4 + 1
    End Function

    ''' <summary>
    ''' Appends the sample a tab-separated line holds. Import's lines lack SampleTime. False when
    ''' the line is not a sample.
    ''' </summary>
    Public Function PasteSample(ByVal line As String, ByVal sampleIndex As Integer) As Boolean
        Dim f() As String = line.Split(vbTab)
        Dim i As Integer
        If f.Length <> ODFileSize() And f.Length <> ODFileSize() - 1 Then Return False
        For i = 1 To ODFileSize() - 2
            If Not IsNumeric(f(i)) Then Return False
        Next

        Dim s As New Sample
        ReDim s.OD(numWavelengths), s.Temp(numTemps), s.Con(12), s.Pred(4)
        s.ID = f(0)
        For i = 1 To numWavelengths
            s.OD(i) = Val(f(i))
        Next
        For i = 1 To numTemps
            s.Temp(i) = Val(f(numWavelengths + i))
        Next
        For i = 1 To 12
            s.Con(i) = Val(f(numWavelengths + numTemps + i))
        Next
        For i = 1 To 4
            s.Pred(i) = Val(f(numWavelengths + numTemps + 12 + i))
        Next
        s.SampleTime = If(f.Length = ODFileSize(), f(ODFileSize() - 1), "")
        AddSample(s, sampleIndex)
        Return True
    End Function

    ''' <summary>
    ''' Appends one sample to SampleFiles(sampleIndex).
    ''' </summary>
    Public Sub AddSample(ByVal s As Sample, ByVal sampleIndex As Integer)
        SampleFiles(sampleIndex).numSamples = SampleFiles(sampleIndex).numSamples + 1
        ReDim Preserve SampleFiles(sampleIndex).SampleArray(SampleFiles(sampleIndex).numSamples)
        SampleFiles(sampleIndex).SampleArray(SampleFiles(sampleIndex).numSamples) = s
    End Sub

    ''' <summary>
    ''' The line SaveTheFile writes for sample i, without a line break.
    ''' </summary>
    Public Function SampleToString(ByVal sampleIndex As Integer, ByVal i As Integer) As String
        Dim s As Sample = SampleFiles(sampleIndex).SampleArray(i)
        Dim line As String = s.ID & vbTab
        Dim n As Integer
        For n = 1 To numWavelengths
            line = line & s.OD(n) & vbTab
        Next
        For n = 1 To numTemps
            line = line & s.Temp(n) & vbTab
        Next
        For n = 1 To 12
            line = line & s.Con(n) & vbTab
        Next
        For n = 1 To 4
            line = line & s.Pred(n) & vbTab
        Next
        Return line & s.SampleTime
    End Function

    Public Sub DeleteSample(ByVal sampleIndex As Integer, ByVal i As Integer)
        Dim n As Integer
        For n = i To SampleFiles(sampleIndex).numSamples - 1
            SampleFiles(sampleIndex).SampleArray(n) = SampleFiles(sampleIndex).SampleArray(n + 1)
        Next
        SampleFiles(sampleIndex).numSamples = SampleFiles(sampleIndex).numSamples - 1
        ReDim Preserve SampleFiles(sampleIndex).SampleArray(SampleFiles(sampleIndex).numSamples)
    End Sub

    ''' <summary>
    ''' 1-based position of the sample with this ID, 0 when absent.
    ''' </summary>
    Public Function IsSampleInFile(ByVal ID As String, ByVal sampleIndex As Integer) As Integer
        Dim i As Integer
        For i = 1 To SampleFiles(sampleIndex).numSamples
            If SampleFiles(sampleIndex).SampleArray(i).ID = ID Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Sorts IDList(1 to UBound) ascending.
    ''' </summary>
    Public Sub IDListSort()
        Array.Sort(IDList, 1, UBound(IDList))
    End Sub

    ''' <summary>
    ''' Converts the 4-byte Microsoft Binary Format single at bytes(pos) to a number. MBF keeps the
    ''' exponent (bias 129) in the last byte and the sign in the top bit of the third.
    ''' </summary>
    Public Function MBF_to_IEEE(ByVal bytes() As Byte, ByVal pos As Integer) As Single
        Dim ieee(3) As Byte
        Dim exponent As Integer = bytes(pos + 3)
        If exponent = 0 Then Return 0
        exponent = exponent - 2
        ieee(0) = bytes(pos)
        ieee(1) = bytes(pos + 1)
        ieee(2) = (bytes(pos + 2) And &H7F) Or ((exponent And 1) << 7)
        ieee(3) = (bytes(pos + 2) And &H80) Or (exponent >> 1)
        Return BitConverter.ToSingle(ieee, 0)
    End Function

    Public Function ConvertLat2String(ByVal lat As Double) As String
        Return DegreesToString(lat)
    End Function

    Public Function ConvertLon2String(ByVal lon As Double) As String
        Return DegreesToString(lon)
    End Function

    ' Degrees and minutes of a decimal angle, such as 45.5 to 45° 30.000'.
    Private Function DegreesToString(ByVal angle As Double) As String
        Return Fix(Math.Abs(angle)) & "° " & Format((Math.Abs(angle) - Fix(Math.Abs(angle))) * 60, "0.000") & "'"
    End Function

    ''' <summary>
    ''' Reads a constituent file: one line per sample, its ID and 12 laboratory values,
    ''' tab-separated. Returns how many rows it read.
    ''' </summary>
    Public Function OpenConFile(ByVal fileName As String, ByRef cons() As ConRow) As Integer
        Dim n As Integer = 0
        Dim i As Integer
        ReDim cons(0)
        For Each line As String In File.ReadAllLines(fileName)
            Dim f() As String = line.Split(vbTab)
            If f.Length >= 13 Then
                n = n + 1
                ReDim Preserve cons(n)
                cons(n).ID = f(0)
                ReDim cons(n).Con(12)
                For i = 1 To 12
                    cons(n).Con(i) = Val(f(i))
                Next
            End If
        Next
        Return n
    End Function

End Module
