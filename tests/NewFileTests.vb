''' <summary>
''' Drives File &gt; New... through its file-type dialog and checks where the choice ends up. Each
''' menu run has its dialog answer queued beforehand with OnModal, and that handler runs once the
''' modal window opens. The chosen code is read back from FileToOpen. Only the first type, OD, opens
''' a document; every other type raises one message box, which is answered by a second queued
''' handler.
''' </summary>
Public Class NewFileTests
    Inherits ProgramTest

    <Test>
    Public Sub EachTypeSetsItsCodeAndOnlyOpticalDataOpensADocument()
        Dim codes() As String = {"OD", "CON", "KS", "STAT", "ZBK", "ZRS"}
        For i As Integer = 0 To codes.Length - 1
            ' A per-pass copy of the loop index, so the lambda selects this pass's item and not
            ' the loop variable.
            Dim item As Integer = i
            OnModal(Sub(f)
                        Dim dialog As FormNewFile = CType(f, FormNewFile)
                        Assert.AreEqual(6, dialog.lstFileType.Items.Count, "Saved Results is offered once")
                        Assert.IsNotNull(dialog.lstFileType.LargeImageList.Images(dialog.lstFileType.Items(item).ImageKey), "each type has its image")
                        dialog.lstFileType.Items(item).Selected = True
                        Click(dialog, "Select")
                    End Sub)
            Dim message As New List(Of String)
            ' Queued after the type dialog's handler because the message box appears after that
            ' dialog closes; for i = 0 no message is expected.
            If i > 0 Then OnModal(Press("OK", message))
            Menu("File", "New...")
            Assert.AreEqual(codes(i), FileToOpen)
            Assert.AreEqual(If(i = 0, 0, 1), message.Count)
        Next
        Assert.AreEqual(1, Main.MdiChildren.Length, "only Optical Data opened a document")
        Assert.IsInstanceOf(Of FormODGrid)(Active)
        Assert.AreEqual("Document 1", Active.Text)
    End Sub

    <Test>
    Public Sub CancelOrClosingLeavesNoType()
        OnModal(Sub(f)
                    CType(f, FormNewFile).lstFileType.Items(2).Selected = True
                    Click(f, "Cancel")
                End Sub)
        Menu("File", "New...")
        Assert.AreEqual("", FileToOpen)
        ' Closing the form without pressing a button must also leave FileToOpen empty.
        OnModal(Sub(f) f.Close())
        Menu("File", "New...")
        Assert.AreEqual("", FileToOpen)
        Assert.IsEmpty(Main.MdiChildren)
    End Sub

End Class
