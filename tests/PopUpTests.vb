Public Class PopUpTests
    ''' <summary>Opens a window of a second program on the same display, with the given title.</summary>
    Shared Function Window(ByVal title As String) As Process
        Dim Program As Process = Process.Start("xmessage", "-title """ & title & """ pop-up")
        Threading.Thread.Sleep(1000)
        Return Program
    End Function

    <Fact>
    Public Sub NewWindowsOfOtherBrowsersAreClosedWhileBlockingIsOn()
        Harness.FirstRun()
        Dim Existing As Process = Window("Mozilla Firefox - Start")
        Dim Other As Process = Window("Some Other Window")
        Try
            Using Firefly As New Harness()
                Dim PopUp As Process = Window("Welcome - Internet Explorer")
                Assert.True(Firefly.WaitFor(Function() My.MyProject.Forms.m_Notify IsNot Nothing AndAlso My.MyProject.Forms.Notify.Visible, 5))
                Assert.True(PopUp.WaitForExit(5000))
                Firefly.Ui(Sub() Firefly.Form.PopUps.PerformClick())
                Assert.Equal("Pop Ups Allowed", Firefly.Ui(Function() Firefly.Form.PopUps.Text))
                Dim Allowed As Process = Window("mozilla firefox - pop-up")
                Firefly.Settle()
                Firefly.Ui(Sub() Firefly.Form.PopUps.PerformClick())
                Firefly.Settle(2000)
                Assert.False(Allowed.HasExited)
                Assert.False(Existing.HasExited)
                Assert.False(Other.HasExited)
                Allowed.Kill()
            End Using
        Finally
            Existing.Kill()
            Other.Kill()
        End Try
    End Sub
End Class
