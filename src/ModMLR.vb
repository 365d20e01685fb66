''' <summary>
''' Reduction: a least-squares multiple linear regression of a constituent on the chosen filters,
''' with the worst fitting samples tumbled out. FormMLRSetup sets the options, FormMLRProgress
''' runs it and FormMain.MLRView shows mlrResults.
''' </summary>
Public Module ModMLR

    ' 1 to numWavelengths + numTemps: the ODs, then the temperatures, in the order of Calculate.
    Public FilterOptions(32) As Boolean
    Public ConOptions(12) As Boolean
    Public MLRFast As Boolean
    Public numTumbles As Integer
    Public mlrSuccess As Boolean
    Public mlrCancelled As Boolean

    Public Structure MLRResult
        Public con As Integer
        Public K() As Double        ' K0, then one per filter, 0 for a filter not used
        Public RSquared As Double
        Public SEC As Double
        Public numUsed As Integer
        Public tumbled As List(Of String)
    End Structure
    Public mlrResults As New List(Of MLRResult)

    ' Filter f of a sample: OD(f) up to numWavelengths, then the temperatures.
    Public Function FilterValue(ByVal s As Sample, ByVal f As Integer) As Double
        If f <= numWavelengths Then Return s.OD(f)
        Return s.Temp(f - numWavelengths)
    End Function

    ' Name of filter f as FormMLRSetup lists it: the wavelength, then SmpT (with two
    ' temperatures) and AmbT.
    Public Function FilterName(ByVal f As Integer) As String
        If f <= numWavelengths Then Return CStr(Wavelength(f))
        Return If(f = numWavelengths + numTemps, "AmbT", "SmpT")
    End Function

    ''' <summary>
    ''' Regresses Con(con) of SampleFiles(sampleIndex) on the chosen filters, over the samples not
    ''' in IDList that have a value for it. Slow tumbling drops the worst sample and fits again,
    ''' numTumbles times; Fast drops the numTumbles worst of the first fit at once. False when too
    ''' few samples are left or the filters do not determine a fit.
    ''' </summary>
    Public Function Reduce(ByVal sampleIndex As Integer, ByVal con As Integer, ByRef result As MLRResult) As Boolean
        Dim filters As New List(Of Integer)
        Dim used As New List(Of Integer)
        Dim i As Integer
        For i = 1 To numWavelengths + numTemps
            If FilterOptions(i) Then filters.Add(i)
        Next
        For i = 1 To SampleFiles(sampleIndex).numSamples
            If Array.IndexOf(IDList, i, 1) < 0 And SampleFiles(sampleIndex).SampleArray(i).Con(con) <> 0 Then used.Add(i)
        Next

        result = New MLRResult With {.con = con, .tumbled = New List(Of String)}
        Dim b() As Double = Nothing
        Dim residuals() As Double = Nothing
        Dim tumbles As Integer = numTumbles
        Do
            If used.Count <= filters.Count + 1 Then Return False
            If Not Fit(sampleIndex, con, filters, used, b, residuals) Then Return False
            If tumbles <= 0 Then Exit Do
            ' Worst first: the largest absolute residuals.
            Dim order() As Integer = Enumerable.Range(0, used.Count).OrderByDescending(Function(n) Math.Abs(residuals(n))).ToArray()
            Dim drop As Integer = If(MLRFast, Math.Min(tumbles, used.Count), 1)
            Dim dropped As New List(Of Integer)
            For i = 0 To drop - 1
                dropped.Add(used(order(i)))
                result.tumbled.Add(SampleFiles(sampleIndex).SampleArray(used(order(i))).ID)
            Next
            used.RemoveAll(Function(n) dropped.Contains(n))
            tumbles = tumbles - drop
        Loop

        Dim mean As Double = used.Average(Function(n) SampleFiles(sampleIndex).SampleArray(n).Con(con))
        Dim sse As Double = residuals.Sum(Function(r) r * r)
        Dim sst As Double = used.Sum(Function(n) (SampleFiles(sampleIndex).SampleArray(n).Con(con) - mean) ^ 2)
        ReDim result.K(numKs - 1)
        result.K(0) = b(0)
        For i = 0 To filters.Count - 1
            result.K(filters(i)) = b(i + 1)
        Next
        result.RSquared = If(sst = 0, 1, 1 - sse / sst)
        result.SEC = Math.Sqrt(sse / (used.Count - filters.Count - 1))
        result.numUsed = used.Count
        Return True
    End Function

    ''' <summary>
    ''' Least squares through the normal equations, solved by Gaussian elimination. b(0) is the
    ''' intercept, b(j) the coefficient of filters(j - 1); residuals follow the order of used.
    ''' </summary>
    Private Function Fit(ByVal sampleIndex As Integer, ByVal con As Integer, ByVal filters As List(Of Integer), ByVal used As List(Of Integer), ByRef b() As Double, ByRef residuals() As Double) As Boolean
        Dim m As Integer = filters.Count + 1
        Dim a(m - 1, m) As Double
        Dim x(m - 1) As Double
        Dim i, j, r As Integer
        For Each n As Integer In used
            Dim s As Sample = SampleFiles(sampleIndex).SampleArray(n)
            x(0) = 1
            For j = 1 To m - 1
                x(j) = FilterValue(s, filters(j - 1))
            Next
            For i = 0 To m - 1
                For j = 0 To m - 1
                    a(i, j) = a(i, j) + x(i) * x(j)
                Next
                a(i, m) = a(i, m) + x(i) * s.Con(con)
            Next
        Next

        For i = 0 To m - 1
            Dim pivot As Integer = i
            For r = i + 1 To m - 1
                If Math.Abs(a(r, i)) > Math.Abs(a(pivot, i)) Then pivot = r
            Next
            If Math.Abs(a(pivot, i)) < 0.000000000001 Then Return False
            For j = 0 To m
                Dim t As Double = a(i, j)
                a(i, j) = a(pivot, j)
                a(pivot, j) = t
            Next
            For r = 0 To m - 1
                If r <> i Then
                    Dim factor As Double = a(r, i) / a(i, i)
                    For j = i To m
                        a(r, j) = a(r, j) - factor * a(i, j)
                    Next
                End If
            Next
        Next
        ReDim b(m - 1)
        For i = 0 To m - 1
            b(i) = a(i, m) / a(i, i)
        Next

        ReDim residuals(used.Count - 1)
        For r = 0 To used.Count - 1
            Dim s As Sample = SampleFiles(sampleIndex).SampleArray(used(r))
            Dim predicted As Double = b(0)
            For j = 1 To m - 1
                predicted = predicted + b(j) * FilterValue(s, filters(j - 1))
            Next
            residuals(r) = s.Con(con) - predicted
        Next
        Return True
    End Function

End Module
