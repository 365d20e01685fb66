''' <summary>
''' Shown by FormMain while the program starts; FormReadSample closes it once it has loaded.
''' </summary>
Public Class FormSplashScreen

End Class
