''' <summary>
''' Calls Harness.FirstRun, opens a Harness that is disposed at the end, then reads three values
''' through Ui: Timer1 is enabled, Book1 on BookmarkWin has two columns, and TabStrip is visible.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartRunsFormLoadToItsEnd()
        Harness.FirstRun()
        Using Firefly As New Harness()
            Assert.True(Firefly.Ui(Function() Firefly.Form.Timer1.Enabled))
            Assert.Equal(2, Firefly.Ui(Function() My.MyProject.Forms.BookmarkWin.Book1.Columns.Count))
            Assert.True(Firefly.Ui(Function() Firefly.Form.TabStrip.Visible))
        End Using
    End Sub
End Class
