''' <summary>
''' Drives the browser form through Harness and checks its history list: its order and icons,
''' suggestions from typed text, the home page set by a right click, and what closing saves and the
''' next start restores. Visit is the shared step, also used by IconTests: it goes to a URL, waits
''' until the browser and the first tab show that page's URL and served title, then waits for the
''' site icon, so the next navigation files a settled page. Entries flattens ListView1 into "url
''' title" strings in list order, the form every assertion compares. Each test calls
''' Harness.FirstRun and serves its pages before creating the Harness.
''' </summary>
Public Class HistoryTests
    ''' <summary>
    ''' Item text and first subitem are joined with one space, giving for example "&lt;A's url&gt;
    ''' Page A; with comma"; SubItems(1) is read without a check, so every item must have a second
    ''' column.
    ''' </summary>
    Shared Function Entries(ByVal firefly As Harness) As String()
        Return firefly.Ui(Function()
                              Dim List As New List(Of String)
                              For Each Entry As ListViewItem In firefly.Form.ListView1.Items
                                  List.Add(Entry.Text & " " & Entry.SubItems(1).Text)
                              Next
                              Return List.ToArray
                          End Function)
    End Function

    ''' <summary>Goes to url and waits until the page has completed and its icon is shown.</summary>
    Shared Sub Visit(ByVal firefly As Harness, ByVal url As String)
        firefly.Go(url)
        ' The title is the text between the first <title> and </title> of the bytes Harness.Pages
        ' holds for the path: splitting "<title>Go</title>" on both tags gives {"", "Go", ""}, and
        ' index 1 is "Go", so each page given to Visit must contain a title tag.
        Dim Title As String = Text.Encoding.UTF8.GetString(Harness.Pages(New Uri(url).AbsolutePath)).Split({"<title>", "</title>"}, StringSplitOptions.None)(1)
        Assert.True(firefly.WaitFor(Function() firefly.Form.Browser.Url.ToString = url And firefly.Form.TabStrip.TabPages(0).Text = Title))
        ' As a user does, it waits for the site's icon, which the next Go files with the page.
        firefly.Settle()
        Assert.True(firefly.WaitFor(Function() firefly.Form.SiteIcon1.Image IsNot Nothing))
    End Sub

    <Fact>
    Public Sub EachGoFilesThePageLeftAndARepeatMovesToTheNewestPlace()
        Harness.FirstRun()
        Dim A As String = Harness.Page("/a.html", "Page A, with comma")
        Dim B As String = Harness.Page("/b.html", "")
        Dim C As String = Harness.Page("/c.html", "Page C")
        Using Firefly As New Harness()
            Visit(Firefly, A)
            Visit(Firefly, B)
            Visit(Firefly, C)
            ' The page being shown is not listed, only pages left, newest first, with the start
            ' page oldest at the end; B's empty title is filed as "website" and the comma in A's
            ' title becomes a semicolon.
            Assert.Equal({B & " website", A & " Page A; with comma", "http://www.google.com/ website"}, Entries(Firefly))
            Visit(Firefly, A)
            Assert.Equal({C & " Page C", B & " website", A & " Page A; with comma", "http://www.google.com/ website"}, Entries(Firefly))
            ' Leaving A files it a second time: the older A line does not stay, so A moves to the
            ' top and the list keeps four entries rather than five.
            Visit(Firefly, C)
            Assert.Equal({A & " Page A; with comma", C & " Page C", B & " website", "http://www.google.com/ website"}, Entries(Firefly))
            ' One icon per entry, so the moved entry added no second image.
            Assert.Equal(4, Firefly.Ui(Function() Firefly.Form.ImageList2.Images.Count))
        End Using
    End Sub

    <Fact>
    Public Sub TheHistoryListOpensAnEntryByClickOrEnterAndRightClickClearsIt()
        Harness.FirstRun()
        Dim A As String = Harness.Page("/ha.html", "History A")
        Dim B As String = Harness.Page("/hb.html", "History B")
        Using Firefly As New Harness()
            Visit(Firefly, A)
            Visit(Firefly, B)
            Visit(Firefly, A)
            Firefly.Ui(Sub() Harness.Raise(Firefly.Form.DropDownButt, "OnClick", EventArgs.Empty))
            Assert.True(Firefly.Ui(Function() Firefly.Form.ListView1.Visible))
            Firefly.Ui(Sub()
                           ' FindItemWithText matches the start of an item's text, so B's full URL
                           ' finds its item; the item is focused rather than selected, and the
                           ' click that follows must open it.
                           Firefly.Form.ListView1.FindItemWithText(B).Focused = True
                           Harness.Raise(Firefly.Form.ListView1, "OnClick", EventArgs.Empty)
                       End Sub)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "History B"))
            Firefly.Ui(Sub()
                           Firefly.Form.ListView1.FindItemWithText(A).Focused = True
                           Harness.Raise(Firefly.Form.ListView1, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
                       End Sub)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "History A"))
            ' Answering "Yes" to the right button down empties the list, so Entries returns an
            ' empty array.
            Firefly.Answer(Firefly.Form.ListView1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0), "Yes")
            Assert.Empty(Entries(Firefly))
        End Using
    End Sub

    <Fact>
    Public Sub TypingThreeCharactersSuggestsHistoryUrlsAndEnterOpensOne()
        Harness.FirstRun()
        Dim A As String = Harness.Page("/suggest-a.html", "Suggested")
        Dim B As String = Harness.Page("/other.html", "Other")
        Using Firefly As New Harness()
            Visit(Firefly, A)
            Visit(Firefly, B)
            Firefly.Ui(Sub()
                           Firefly.Form.UrlBox.Text = "sug"
                           Harness.Raise(Firefly.Form.UrlBox, "OnKeyUp", New KeyEventArgs(Keys.G))
                       End Sub)
            Assert.Equal(New String() {A}, Firefly.Ui(Function() Firefly.Form.SuggestionBox.Items.Cast(Of String).ToArray))
            Assert.True(Firefly.Ui(Function() Firefly.Form.SuggestionBox.Visible))
            ' Enter before a choice is made opens nothing.
            Firefly.Ui(Sub()
                           Harness.Raise(Firefly.Form.UrlBox, "OnKeyDown", New KeyEventArgs(Keys.Down))
                           Harness.Raise(Firefly.Form.SuggestionBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                       End Sub)
            Firefly.Settle(500)
            Assert.Equal("Other", Firefly.Caption)
            Firefly.Ui(Sub()
                           ' Index 0 is the only item, so Enter now opens A, titled "Suggested".
                           Firefly.Form.SuggestionBox.SelectedIndex = 0
                           Harness.Raise(Firefly.Form.SuggestionBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                       End Sub)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Suggested"))
        End Using
    End Sub

    <Fact>
    Public Sub RightClickOnHomeAsksAndYesMakesTheBoxTheHomePage()
        Harness.FirstRun()
        Dim Home As String = Harness.Page("/new-home.html", "New Home")
        Dim Other As String = Harness.Page("/not-home.html", "Not Home")
        Dim Second As String = Harness.Page("/second-page.html", "Second Page")
        Using Firefly As New Harness()
            ' A second page, which the message box must leave as it is too.
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton5.PerformClick())
            Firefly.Settle()
            Firefly.Go(Second)
            Assert.True(Firefly.WaitFor(Function() Firefly.Form.TabStrip.TabPages(1).Text = "Second Page"))
            Firefly.Ui(Sub() Firefly.Form.TabStrip.SelectedIndex = 0)
            Visit(Firefly, Other)
            For Each Choice As String In {"No", "Yes"}
                ' Typed as a user does, with the focus in the box, where it comes back after the question.
                Firefly.Ui(Sub()
                               Firefly.Form.UrlBox.Focus()
                               Firefly.Form.UrlBox.Text = Home
                           End Sub)
                Dim Caption As String = Firefly.Caption
                Dim Loads As Integer() = {Harness.Hits("/not-home.html"), Harness.Hits("/second-page.html")}
                Firefly.Answer(Firefly.Form.ToolStripButton3, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0), Choice)
                ' Closing the box loads no page again, so the window still shows the selected one.
                Assert.Equal(Loads, {Harness.Hits("/not-home.html"), Harness.Hits("/second-page.html")})
                Assert.Equal(Caption, Firefly.Caption)
                Firefly.Ui(Sub() Firefly.Form.ToolStripButton3.PerformClick())
                Dim Expected As String = If(Choice = "Yes", Home, "http://www.google.com/")
                Assert.True(Firefly.WaitFor(Function() Firefly.Form.Browser.Url.ToString = Expected))
                Firefly.Settle()
            Next
            ' Refresh still loads the selected page, once.
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton4.PerformClick())
            ' new-home.html reaches 2, once from the Home click after "Yes" and once from this
            ' refresh, while second-page.html stays at its single load from the Go in tab 1.
            Assert.True(Firefly.WaitFor(Function() Harness.Hits("/new-home.html") = 2))
            Firefly.Settle()
            Assert.Equal({2, 1}, {Harness.Hits("/new-home.html"), Harness.Hits("/second-page.html")})
        End Using
    End Sub

    <Fact>
    Public Sub CloseSavesHistoryIconsAndSettingsAndTheNextStartRestoresThem()
        Harness.FirstRun()
        Dim A As String = Harness.Page("/kept-a.html", "Kept A")
        Dim B As String = Harness.Page("/kept-b.html", "Kept B")
        Dim Home As String = Harness.Page("/kept-home.html", "Kept Home")
        Dim Saved As String()
        Using Firefly As New Harness()
            Visit(Firefly, A)
            Visit(Firefly, Home)
            ' After the Visit the box shows Home's URL, so "Yes" makes it the home page that the
            ' Home click in the second run must load.
            Firefly.Answer(Firefly.Form.ToolStripButton3, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0), "Yes")
            Visit(Firefly, B)
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton5.PerformClick())
            Assert.True(Firefly.WaitFor(Function() Firefly.Form.Browser2.Url IsNot Nothing))
            Firefly.Ui(Sub() Firefly.Form.TabStrip.SelectedIndex = 1)
            Firefly.Settle()
            Firefly.Go(A)
            Assert.True(Firefly.WaitFor(Function() Firefly.Form.Browser2.Url.ToString = A))
            Firefly.Ui(Sub()
                           Firefly.Form.ToolStripButton9.PerformClick()
                           Firefly.Form.SetBounds(40, 30, 900, 600)
                       End Sub)
            Firefly.Settle()
            Saved = Entries(Firefly)
        End Using
        ' The history file holds one line per entry, so its line count equals the entries shown
        ' before close.
        Assert.Equal(Saved.Length, IO.File.ReadAllLines(IO.Path.Combine(Harness.Folder, "fireflyhist.ini")).Length)
        Using Firefly As New Harness()
            Assert.Equal(Saved, Entries(Firefly))
            Assert.Equal(Saved.Length, Firefly.Ui(Function() Firefly.Form.ImageList2.Images.Count))
            Assert.Equal(New Drawing.Rectangle(40, 30, 900, 600), Firefly.Ui(Function() Firefly.Form.Bounds))
            Assert.True(Firefly.WaitFor(Function() Firefly.Form.Browser.Url.ToString = B And Firefly.Form.Browser2.Url.ToString = A))
            Assert.False(Firefly.Ui(Function() Firefly.Form.TabStrip.Visible))
            Assert.True(Firefly.Ui(Function() Firefly.Form.Browser2.Visible))
            Firefly.Ui(Sub() Firefly.Form.ToolStripButton3.PerformClick())
            Assert.True(Firefly.WaitFor(Function() Firefly.Form.Browser.Url.ToString = Home))
        End Using
    End Sub

    <Fact>
    Public Sub CloseKeepsTheNewest70EntriesWithTheirIconsRenumbered()
        Harness.FirstRun()
        Dim Lines As New List(Of String)
        For Entry As Integer = 0 To 74
            ' The doubled quote in the literal writes one quote character between URL and title in
            ' each line; entries 0 to 4 get red icons and the rest blue, so the icon found in slot
            ' 0 after close tells which entries were kept.
            Lines.Add("http://127.0.0.1/entry" & Entry & ".html""Entry " & Entry)
            IO.File.WriteAllBytes(IO.Path.Combine(Harness.Folder, "histimages " & Entry & ".bmp"), IconTests.Picture(If(Entry < 5, Drawing.Color.Red, Drawing.Color.Blue), Drawing.Imaging.ImageFormat.Bmp))
        Next
        IO.File.WriteAllLines(IO.Path.Combine(Harness.Folder, "fireflyhist.ini"), Lines)
        Using Firefly As New Harness()
            Assert.Equal(75, Firefly.Ui(Function() Firefly.Form.ListView1.Items.Count))
        End Using
        ' Skip(5) leaves entries 5 to 74, the last 70 lines, in their saved order.
        Assert.Equal(Lines.Skip(5), IO.File.ReadAllLines(IO.Path.Combine(Harness.Folder, "fireflyhist.ini")))
        Using Saved As New Drawing.Bitmap(IO.Path.Combine(Harness.Folder, "histimages 0.bmp"))
            ' A blue pixel in histimages 0.bmp means slot 0 now holds entry 5's icon, so the kept
            ' icons were renumbered from 0.
            Assert.True(Saved.GetPixel(8, 8).B > 200 And Saved.GetPixel(8, 8).R < 50)
        End Using
    End Sub
End Class
