''' <summary>
''' Exercises navigation of the form: Go and the URL box with its keys, the back, forward, refresh,
''' stop and home buttons, the list of pages left, a URL on the command line, the Open File dialog,
''' and tabs with tiling. Tab i shows Browser, Browser2 and so on up to Browser6, so tests check the
''' browser of the selected tab. Url turns a browser that has loaded nothing into "" so comparisons
''' never read a Nothing Url. Most steps wait on the caption or a browser's URL before asserting.
''' </summary>
Public Class PageTests
    Shared Function Url(ByVal page As WebBrowser) As String
        Return If(page.Url Is Nothing, "", page.Url.ToString)
    End Function

    <Fact>
    Public Sub GoOpensThePageWithItsTitleUrlAndStatus()
        Harness.FirstRun()
        Dim Address As String = Harness.Page("/go.html", "Go Page")
        Using Firefly As New Harness()
            Firefly.Go(Address)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Go Page"))
            Assert.Equal("Go Page", Firefly.Ui(Function() Firefly.Form.TabStrip.TabPages(0).Text))
            Assert.Equal(Address, Firefly.Ui(Function() Firefly.Form.UrlBox.Text))
            Assert.Equal("Done", Firefly.Ui(Function() Firefly.Form.LinkText.Text))
        End Using
    End Sub

    <Fact>
    Public Sub EnterGoesCtrlEnterCompletesTheNameAndAnEmptyBoxDoesNothing()
        Harness.FirstRun()
        Dim Address As String = Harness.Page("/enter.html", "Enter Page")
        Using Firefly As New Harness()
            Firefly.Ui(Sub()
                           Firefly.Form.UrlBox.Text = Address
                           Harness.Press(Firefly.Form.UrlBox, Keys.Enter)
                       End Sub)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Enter Page"))
            Firefly.Ui(Sub()
                           Firefly.Form.UrlBox.Text = ""
                           Firefly.Form.Button1.PerformClick()
                       End Sub)
            Firefly.Settle()
            ' After the click with an empty box the browser still shows Address, so nothing was
            ' loaded.
            Assert.Equal(Address, Firefly.Ui(Function() Url(Firefly.Form.Browser)))
            Firefly.Ui(Sub()
                           Firefly.Form.UrlBox.Text = "fireflyname"
                           Harness.Press(Firefly.Form.UrlBox, Keys.Enter Or Keys.Control)
                       End Sub)
            Assert.True(Firefly.WaitFor(Function() Url(Firefly.Form.Browser) = "http://www.fireflyname.com/"))
        End Using
    End Sub

    <Fact>
    Public Sub BackForwardRefreshStopAndHomeActOnTheSelectedPage()
        Harness.FirstRun()
        Dim First As String = Harness.Page("/first.html", "First")
        Dim Second As String = Harness.Page("/second.html", "Second")
        Dim Home As String = Harness.Page("/home.html", "Home Page")
        ' The home URL is stored with SaveSetting before the Harness starts the form, and the Home
        ' click at the end must load it.
        SaveSetting("Firefly", "settings", "home", Home)
        Using Firefly As New Harness()
            Firefly.Go(First)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "First"))
            Firefly.Go(Second)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Second"))
            Firefly.Ui(Sub() Firefly.Form.Back.PerformClick())
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "First"))
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton2.PerformClick())
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Second"))
            ' Hits before refresh, so a reload is seen as one more hit on the same page.
            Dim Loads As Integer = Harness.Hits("/second.html")
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton4.PerformClick())
            Assert.True(Firefly.WaitFor(Function() Harness.Hits("/second.html") = Loads + 1))
            Dim Slow As String = Harness.Page("/slow.html", "Slow")
            ' The Go is queued with BeginInvoke so the Stop click runs right after it starts; six
            ' seconds later the caption must still read Second, so the slow load never finished.
            Firefly.Form.BeginInvoke(Sub() Firefly.Go(Slow))
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton7.PerformClick())
            Firefly.Settle(6000)
            Assert.Equal("Second", Firefly.Caption)
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton3.PerformClick())
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Home Page"))
        End Using
    End Sub

    <Fact>
    Public Sub TheListBesideBackHoldsTheUrlsLeftNewestFirstAndOpensOne()
        Harness.FirstRun()
        Dim Pages As String() = Enumerable.Range(0, 14).Select(Function(i) Harness.Page("/list" & i & ".html", "List " & i)).ToArray
        Using Firefly As New Harness()
            For i As Integer = 0 To 13
                Firefly.Go(Pages(i))
                Dim Title As String = "List " & i
                Assert.True(Firefly.WaitFor(Function() Firefly.Caption = Title))
            Next
            ' The newest 12 of the 13 pages left, and no empty item.
            Assert.Equal(Pages.Skip(1).Take(12).Reverse, Firefly.Ui(Function() Firefly.Form.ToolStripDropDownButton1.DropDownItems.Cast(Of ToolStripItem).Where(Function(Item) Item.Available).Select(Function(Item) Item.Text).ToArray))
            ' The caption that follows must be List 1, the oldest page the list holds.
            Firefly.Ui(Sub() Firefly.Form.ToolStripMenuItem11.PerformClick())
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "List 1"))
        End Using
    End Sub

    <Fact>
    Public Sub AUrlOnTheCommandLineOpensInTheFirstPage()
        Harness.FirstRun()
        Dim Address As String = Harness.Page("/command.html", "Command Line")
        Using Firefly As New Harness(Address)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Command Line"))
            Assert.Equal(Address, Firefly.Ui(Function() Url(Firefly.Form.Browser)))
        End Using
    End Sub

    <Fact>
    Public Sub OpenFileOpensTheChosenFileWithTheDefaultIcon()
        Harness.FirstRun()
        Dim File As String = IO.Path.Combine(Harness.Folder, "localpage.html")
        IO.File.WriteAllText(File, "<html><head><title>Local File</title></head></html>")
        Using Firefly As New Harness()
            ' The dialog is started with BeginInvoke, since showing it waits for a reply; the test
            ' then polls open forms until the dialog is visible.
            Firefly.Form.BeginInvoke(Sub() Firefly.Form.OpenFile.PerformClick())
            Assert.True(Firefly.WaitFor(Function()
                                            For Each Open As Form In Application.OpenForms
                                                If Open.GetType.Name = "DialogForm" AndAlso Open.Visible Then Return True
                                            Next
                                            Return False
                                        End Function))
            Firefly.Ui(Sub()
                           Dim Fields As Type = GetType(FileDialog)
                           Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                           ' Private FileDialog fields are found by reflection to type the file
                           ' name and press the open button, so this depends on the Windows Forms
                           ' implementation having fields of these names.
                           CType(Fields.GetField("fileNameComboBox", Hidden).GetValue(Firefly.Form.OpenFileDialog1), ComboBox).Text = File
                           CType(Fields.GetField("openSaveButton", Hidden).GetValue(Firefly.Form.OpenFileDialog1), Button).PerformClick()
                       End Sub)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Local File"))
            Assert.EndsWith("default.ico", Firefly.Ui(Function() Firefly.Form.SiteIcon1.ImageLocation))
        End Using
    End Sub

    <Fact>
    Public Sub NewTabAddsUpToSixPagesAndTheTabShowsItsPage()
        Harness.FirstRun()
        Dim First As String = Harness.Page("/tab-one.html", "Tab One")
        Dim Address As String = Harness.Page("/sixth.html", "Sixth")
        Using Firefly As New Harness(First)
            Assert.True(Firefly.WaitFor(Function() Firefly.Form.TabStrip.TabPages(0).Text = "Tab One"))
            For i As Integer = 1 To 6
                ' Six clicks after the first page would give seven tabs, but TabCount stays at 6.
                Firefly.Ui(Sub() Firefly.Form.ToolStripButton5.PerformClick())
            Next
            Firefly.Settle()
            Assert.Equal(6, Firefly.Ui(Function() Firefly.Form.TabStrip.TabCount))
            ' The newest page is selected and shown, and a Go from the box opens there.
            Assert.True(Firefly.Ui(Function() Firefly.Form.TabStrip.SelectedIndex = 5 And Firefly.Form.Browser6.Visible And Not Firefly.Form.Browser.Visible))
            Assert.Equal("http://www.google.com/", Firefly.Ui(Function() Url(Firefly.Form.Browser6)))
            Firefly.Go(Address)
            Assert.True(Firefly.WaitFor(Function() Url(Firefly.Form.Browser6) = Address))
            Assert.Equal(First, Firefly.Ui(Function() Url(Firefly.Form.Browser)))
            Assert.Equal("Tab One", Firefly.Ui(Function() Firefly.Form.TabStrip.TabPages(0).Text))
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton4.PerformClick())
            ' The refresh acts on the selected sixth page, whose hits go from 1 to 2.
            Assert.True(Firefly.WaitFor(Function() Harness.Hits("/sixth.html") = 2))
            Firefly.Ui(Sub()
                           Firefly.Form.TabStrip.SelectedIndex = 2
                           ' Setting SelectedIndex and raising OnClick switches the shown browser
                           ' to Browser3.
                           Harness.Raise(Firefly.Form.TabStrip, "OnClick", EventArgs.Empty)
                       End Sub)
            Assert.True(Firefly.Ui(Function() Firefly.Form.Browser3.Visible And Not Firefly.Form.Browser.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub CloseTabShiftsTheLaterPagesLeftAndTileLaysThemOut()
        Harness.FirstRun()
        Dim Pages As String() = {Harness.Page("/p0.html", "P0"), Harness.Page("/p1.html", "P1"), Harness.Page("/p2.html", "P2")}
        Using Firefly As New Harness()
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton5.PerformClick())
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton5.PerformClick())
            For i As Integer = 0 To 2
                Dim Index As Integer = i
                Firefly.Ui(Sub() Firefly.Form.TabStrip.SelectedIndex = Index)
                Firefly.Settle(500)
                Firefly.Go(Pages(i))
                Firefly.Settle(1000)
            Next
            Assert.True(Firefly.WaitFor(Function() Url(Firefly.Form.Browser3) = Pages(2)))
            ' The first press tiles: all three browsers are shown, Browser2 to the right of
            ' Browser and Browser3 below it; the second press at 449 ends tiling.
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton9.PerformClick())
            Assert.True(Firefly.Ui(Function() Firefly.Form.Browser.Visible And Firefly.Form.Browser2.Visible And Firefly.Form.Browser3.Visible))
            Assert.True(Firefly.Ui(Function() Firefly.Form.Browser2.Left > Firefly.Form.Browser.Left And Firefly.Form.Browser3.Top > Firefly.Form.Browser.Top))
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton9.PerformClick())
            Firefly.Ui(Sub() Firefly.Form.TabStrip.SelectedIndex = 1)
            ' Closing the selected page 1 leaves two tabs, and P2 moves from Browser3 into
            ' Browser2 while Browser keeps P0.
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton1.PerformClick())
            Assert.Equal(2, Firefly.Ui(Function() Firefly.Form.TabStrip.TabCount))
            Assert.True(Firefly.WaitFor(Function() Url(Firefly.Form.Browser2) = Pages(2)))
            Assert.Equal(Pages(0), Firefly.Ui(Function() Url(Firefly.Form.Browser)))
        End Using
    End Sub
End Class
