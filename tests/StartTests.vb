''' <summary>
''' Tests the program's start: Read Sample opens first while the main window stays transparent,
''' closing Read Sample disposes the main window, and Cal. Mode makes the main window opaque.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    <Test>
    Public Sub ReadSampleComesFirstAndClosingItEndsTheProgram()
        Dim program As FormMain = Main
        Dim read As FormReadSample = Forms.FormReadSample
        Assert.IsTrue(read.Visible, "Read Sample is shown")
        Assert.AreEqual("Download Product Info", read.btnRead.Text)
        Assert.AreEqual(0, program.Opacity, "the main window is transparent")
        Assert.IsEmpty(Application.OpenForms.OfType(Of FormSplashScreen)(), "the splash screen is closed")

        read.Close()
        ' Runs the message loop so that closing the form takes effect before the check.
        Pump()
        Assert.IsTrue(program.IsDisposed, "closing Read Sample closes the main window, which ends the program")
    End Sub

    <Test>
    Public Sub CalModeShowsTheMainWindow()
        Dim read As FormReadSample = Forms.FormReadSample
        ' Queues an OK press for the next modal window, which the watcher answers from the message
        ' loop during the clicks and pumps below.
        OnModal(Press("OK"))
        read.btnRead.PerformClick()
        read.btnRead.PerformClick()
        Pump()
        read.btnCal.PerformClick()
        Pump()
        Assert.AreEqual(1, Main.Opacity, "Cal. Mode shows the main window")
        Assert.IsFalse(read.Visible)
    End Sub

End Class
