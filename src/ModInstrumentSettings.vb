''' <summary>
''' What the program knows of the instrument: the wavelengths and temperatures of one reading, the
''' products downloaded from it for prediction, and the plain settings the forms read.
''' </summary>
Public Module ModInstrumentSettings

    ' One reading holds numWavelengths optical values, then numTemps temperatures (SmpT, AmbT).
    Public numWavelengths As Integer = 14
    Public numTemps As Integer = 2
    ' 1-based, ascending whole nanometres. Import depends on both.
    Public Wavelength() As Integer = {0, 850, 864, 878, 892, 906, 920, 934, 948, 962, 976, 990, 1004, 1018, 1032}

    ' K0, one K per wavelength, then one per temperature.
    Public numKs As Integer = 1 + numWavelengths + numTemps

    ' The registry key that holds the program's settings.
    Public Const SettingsKey As String = "HKEY_CURRENT_USER\Veldevex\AccuLean IQIQ"

    ' Settings read by FormNewFile.
    Public compliance As Integer = 1
    Public has2Channels As Boolean = True
    Public product50Type As String = "50iQ"
    Public allow_results_file As Integer = 0
    Public product As String = ""

    Public Structure Constituent50
        Public cname As String
        Public kval() As Double     ' 0 to numKs - 1
        Public slope As Double
        Public bias As Double
    End Structure

    Public Structure Product50
        Public pname As String
        Public con() As Constituent50   ' 1 to 4
        Public currents(,) As Double
        Public curve_order() As Integer
    End Structure

    ' The instrument's ten products, 0-based. cPredicting is the 1-based choice.
    Public cProds50(9) As Product50
    Public cPredicting As Integer
    Public cpResults(4) As Double

    ''' <summary>
    ''' Prediction of one constituent: slope * (K0 + sum of K * OD + sum of K * temperature) + bias.
    ''' ods and rs are 1-based; ks holds K0 at 0, the wavelengths' Ks, then the temperatures' Ks.
    ''' </summary>
    Public Function Calculate(ByVal ods() As Double, ByVal rs() As Double, ByVal ks() As Double, ByVal slope As Double, ByVal bias As Double) As Double
        Dim sum As Double = ks(0)
        Dim i As Integer
        For i = 1 To numWavelengths
            sum = sum + ks(i) * ods(i)
        Next
        For i = 1 To numTemps
            sum = sum + ks(numWavelengths + i) * rs(i)
        Next
        Return slope * sum + bias
    End Function

End Module
