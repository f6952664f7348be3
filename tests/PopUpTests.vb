''' <summary>
''' Opens xmessage windows with chosen titles on the same display and checks which of them the
''' form's pop-up blocker closes. While blocking is on, a new window whose title holds a watched
''' browser name is closed and the Notify form appears; windows open before the form started,
''' windows of other names, the form's own window and windows seen while pop-ups were allowed stay
''' open. Window waits one second after each start so the window exists before the next step, and
''' each test kills what it started in Finally.
''' </summary>
Public Class PopUpTests
    ''' <summary>Opens a window of a second program on the same display, with the given title.</summary>
    Shared Function Window(ByVal title As String) As Process
        ' The title is quoted so a title with spaces stays one argument.
        Dim Program As Process = Process.Start("xmessage", "-title """ & title & """ pop-up")
        Threading.Thread.Sleep(1000)
        Return Program
    End Function

    <Fact>
    Public Sub NewWindowsOfOtherBrowsersAreClosedWhileBlockingIsOn()
        Harness.FirstRun()
        Dim OwnTitle As String = Harness.Page("/get.html", "Get Mozilla Firefox")
        ' Existing is opened before the Harness, so it is already present when blocking starts and
        ' must survive.
        Dim Existing As Process = Window("Mozilla Firefox - Start")
        Dim Other As Process = Window("Some Other Window")
        Try
            Using Firefly As New Harness()
                ' Firefly's own caption holds a watched name: its window is left alone.
                Firefly.Go(OwnTitle)
                Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Get Mozilla Firefox"))
                Firefly.Settle()
                Assert.True(Firefly.Ui(Function() Firefly.Form.Visible))
                ' The backing field is checked rather than Forms.Notify, since reading that
                ' property creates the form on demand.
                Assert.Null(My.MyProject.Forms.m_Notify)
                Dim PopUp As Process = Window("Welcome - Internet Explorer")
                Assert.True(Firefly.WaitFor(Function() My.MyProject.Forms.m_Notify IsNot Nothing AndAlso My.MyProject.Forms.Notify.Visible, 5))
                Assert.True(PopUp.WaitForExit(5000))
                Firefly.Ui(Sub() Firefly.Form.PopUps.PerformClick())
                Assert.Equal("Pop Ups Allowed", Firefly.Ui(Function() Firefly.Form.PopUps.Text))
                ' Lowercase title, opened while pop-ups are allowed; it must still be open after
                ' blocking is turned back on.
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

    <Fact>
    Public Sub WindowsSeenWhilePopUpsAreAllowedStayOpenWhenBlockingResumes()
        Harness.FirstRun()
        Dim Pages As String() = {Harness.Page("/seen-a.html", "Seen A"), Harness.Page("/seen-b.html", "Seen B")}
        Dim Existing As Process = Window("Mozilla Firefox - Start")
        Dim Allowed As New List(Of Process)
        Try
            Using Firefly As New Harness(Pages(0))
                ' Leaving A a second time finds it in history slot 0, which the history look-up keeps
                ' in the pointer that the list of windows used to share.
                For Each Index As Integer In {0, 1, 0, 1}
                    Firefly.Go(Pages(Index))
                    Dim Title As String = {"Seen A", "Seen B"}(Index)
                    Assert.True(Firefly.WaitFor(Function() Firefly.Form.TabStrip.TabPages(0).Text = Title))
                    Firefly.Settle(500)
                Next
                ' The ticks are taken one at a time: blocking resumes in the tick after a new window.
                Firefly.Ui(Sub()
                               ' With the timer off, each tick is raised by hand, so the order of
                               ' ticks and toggles is exact.
                               Firefly.Form.Timer1.Enabled = False
                               Firefly.Form.PopUps.PerformClick()
                           End Sub)
                Allowed.Add(Window("mozilla firefox - pop-up"))
                Firefly.Ui(Sub()
                               Harness.Raise(Firefly.Form.Timer1, "OnTick", EventArgs.Empty)
                               Firefly.Form.PopUps.PerformClick()
                               Harness.Raise(Firefly.Form.Timer1, "OnTick", EventArgs.Empty)
                               Firefly.Form.PopUps.PerformClick()
                               Firefly.Form.Timer1.Enabled = True
                           End Sub)
                ' More windows than the 101 places the list starts with.
                For Count As Integer = 1 To 100
                    ' These 100 plus the window at 522 and Existing make 102 windows, more than
                    ' the 101 places.
                    Allowed.Add(Process.Start("xmessage", "-title ""mozilla firefox - pop-up " & Count & """ pop-up"))
                Next
                Firefly.Settle(5000)
                Firefly.Ui(Sub() Firefly.Form.PopUps.PerformClick())
                Firefly.Settle(2000)
                Assert.False(Existing.HasExited)
                Assert.Equal(0, Allowed.Where(Function(Program) Program.HasExited).Count)
            End Using
        Finally
            For Each Program As Process In Allowed.Append(Existing)
                If Not Program.HasExited Then Program.Kill()
            Next
        End Try
    End Sub
End Class
