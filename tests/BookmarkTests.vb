''' <summary>
''' Drives Firefly's bookmark window through the Harness, on the UI thread. Each test clears saved
''' state with FirstRun and starts the program, and most then visit served pages and bookmark them
''' with the window's Add button. The helpers open the window and wait for its fade-in, press a
''' button and wait for its fade-out, and read each list row as its title and URL. The tests check
''' the list and the BookmarkURL and BookIndex state. They also check bookmarks.ini, the saved
''' images and both image lists, and how commas in a URL or title are stored and restored.
''' </summary>
Public Class BookmarkTests
    Shared ReadOnly A As String = Harness.Page("/mark-a.html", "Mark A")
    ''' <summary>
    ''' B's path and title both hold a comma. While the program runs, the tests expect it to be
    ''' stored as "}", and at the next start it is listed as a comma again.
    ''' </summary>
    Shared ReadOnly B As String = Harness.Page("/mark-b,c.html", "Mark B, comma")
    Shared ReadOnly C As String = Harness.Page("/mark-c.html", "Mark C")

    ''' <summary>The window Form1 uses: each thread has its own My.Forms.</summary>
    Shared Function Window(ByVal firefly As Harness) As BookmarkWin
        Return firefly.Ui(Function() My.MyProject.Forms.BookmarkWin)
    End Function

    ''' <summary>Opens the window with the Bookmarks button and waits until it has faded in.</summary>
    Shared Sub Open(ByVal firefly As Harness)
        firefly.Ui(Sub() firefly.Form.Bookmark.PerformClick())
        ' An Opacity of at least 0.88, with Form1's FadeTimer stopped, counts as a finished
        ' fade-in. Checking Visible alone would let a button be pressed while the window is still
        ' fading.
        Assert.True(firefly.WaitFor(Function() Window(firefly).Visible And Window(firefly).Opacity >= 0.88 And Not firefly.Form.FadeTimer.Enabled))
    End Sub

    ''' <summary>Presses a button of the window and waits until it has faded out.</summary>
    Shared Sub Press(ByVal firefly As Harness, ByVal button As Button)
        firefly.Ui(Sub() button.PerformClick())
        Assert.True(firefly.WaitFor(Function() Not Window(firefly).Visible))
    End Sub

    ''' <summary>Visits A, B and C and bookmarks each with Add.</summary>
    Shared Sub AddThree(ByVal firefly As Harness)
        ' The bookmarks are added in the order A, B, C, so they fill BookmarkURL slots 1 to 3.
        For Each Address As String In {A, B, C}
            HistoryTests.Visit(firefly, Address)
            Open(firefly)
            Press(firefly, Window(firefly).AddBook)
        Next
    End Sub

    Shared Function Items(ByVal firefly As Harness) As String()
        Return firefly.Ui(Function() Window(firefly).Book1.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text & " " & Item.SubItems(1).Text).ToArray)
    End Function

    Shared Sub Choose(ByVal firefly As Harness, ByVal index As Integer)
        firefly.Ui(Sub()
                       Window(firefly).Book1.Items(index).Selected = True
                       Window(firefly).Book1.Items(index).Focused = True
                   End Sub)
    End Sub

    <Fact>
    Public Sub BookmarksFadesInAndCancelOrTheCornerPictureFadesItOut()
        ' Clears the saved settings, history, bookmarks and images, so the list starts empty.
        Harness.FirstRun()
        Using Firefly As New Harness()
            Open(Firefly)
            Press(Firefly, Window(Firefly).Cancel_Button)
            ' A low Opacity after the window is hidden shows that Cancel faded it out rather than
            ' hiding it at full opacity.
            Assert.True(Firefly.Ui(Function() Window(Firefly).Opacity <= 0.15))
            Open(Firefly)
            ' A PictureBox has no PerformClick, so its protected OnClick is raised directly.
            Firefly.Ui(Sub() Harness.Raise(Window(Firefly).PictureBox1, "OnClick", EventArgs.Empty))
            Assert.True(Firefly.WaitFor(Function() Not Window(Firefly).Visible))
        End Using
    End Sub

    <Fact>
    Public Sub AddBookmarksThePageWithTitleUrlAndIcon()
        Harness.FirstRun()
        Using Firefly As New Harness()
            AddThree(Firefly)
            ' With the comma replaced, ".../mark-b,c.html" becomes ".../mark-b}c.html", both in
            ' the list and in BookmarkURL.
            Dim Stored As String = B.Replace(",", "}")
            Assert.Equal({"Mark A " & A, "Mark B} comma " & Stored, "Mark C " & C}, Items(Firefly))
            Assert.Equal(Stored & "|Mark B} comma", BookmarkURL(2))
            ' Slots 1 to 3 are used, so the next free slot is 4.
            Assert.Equal(4, BookIndex)
            Assert.Equal({"1", "2", "3"}, Firefly.Ui(Function() Window(Firefly).Book1.Items.Cast(Of ListViewItem).Select(Function(Item) Item.ImageKey).ToArray))
            ' BookImage holds one more key than there are bookmarks: "0" plus one key for each
            ' bookmark.
            Assert.Equal({"0", "1", "2", "3"}, Firefly.Ui(Function() Firefly.Form.BookImage.Images.Keys.Cast(Of String).ToArray))
        End Using
    End Sub

    <Fact>
    Public Sub GoOrADoubleClickOpensTheChosenBookmarkWithItsCommas()
        Harness.FirstRun()
        Using Firefly As New Harness()
            AddThree(Firefly)
            Open(Firefly)
            Choose(Firefly, 1)
            Press(Firefly, Window(Firefly).OK_Button)
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Mark B, comma"))
            ' Index 1 is B. Both the caption and the browser's URL show the comma again, not the
            ' stored "}".
            Assert.Equal(B, Firefly.Ui(Function() Firefly.Form.Browser.Url.ToString))
            Open(Firefly)
            Choose(Firefly, 0)
            Firefly.Ui(Sub() Harness.Raise(Window(Firefly).Book1, "OnDoubleClick", EventArgs.Empty))
            Assert.True(Firefly.WaitFor(Function() Firefly.Caption = "Mark A"))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAsksThenRewritesTheFileAndImagesAndRedraws()
        Harness.FirstRun()
        Using Firefly As New Harness()
            AddThree(Firefly)
            Open(Firefly)
            Choose(Firefly, 0)
            ' Answering "No" must leave all three rows in place.
            Firefly.Answer(Window(Firefly).Remove, "OnClick", EventArgs.Empty, "No")
            Assert.Equal(3, Items(Firefly).Length)
            Open(Firefly)
            Choose(Firefly, 1)
            Firefly.Answer(Window(Firefly).Remove, "OnClick", EventArgs.Empty, "Yes")
            Assert.Equal({"Mark A " & A, "Mark C " & C}, Items(Firefly))
            ' The file is rewritten with only the two remaining url|title lines. The images are
            ' named 1 and 2 again, and BookIndex drops from 4 to 3.
            Assert.Equal({A & "|Mark A", C & "|Mark C"}, IO.File.ReadAllLines(IO.Path.Combine(Harness.Folder, "bookmarks.ini")))
            Assert.Equal({"images 1.bmp", "images 2.bmp"}, IO.Directory.GetFiles(Harness.Folder, "images*.bmp").Select(Function(Name) IO.Path.GetFileName(Name)).OrderBy(Function(Name) Name).ToArray)
            Assert.Equal(3, BookIndex)
        End Using
    End Sub

    <Fact>
    Public Sub FindSelectsTheLastBookmarkByTitleOrUrlWhateverItsCase()
        Harness.FirstRun()
        Using Firefly As New Harness()
            AddThree(Firefly)
            Open(Firefly)
            Firefly.Ui(Sub()
                           ' "MARK C" matches only the title "Mark C", so a match here shows that
                           ' case is ignored.
                           Window(Firefly).SearchTextBox.Text = "MARK C"
                           Window(Firefly).Button1.PerformClick()
                       End Sub)
            Assert.Equal({2}, Firefly.Ui(Function() Window(Firefly).Book1.SelectedIndices.Cast(Of Integer).ToArray))
            Firefly.Ui(Sub()
                           ' The earlier selection is cleared, so the next assert sees only what
                           ' the URL search selected.
                           Window(Firefly).Book1.Items(2).Selected = False
                           Window(Firefly).SearchTextBox.Text = "MARK-C.HTML"
                           Window(Firefly).Button1.PerformClick()
                       End Sub)
            Assert.Equal({2}, Firefly.Ui(Function() Window(Firefly).Book1.SelectedIndices.Cast(Of Integer).ToArray))
        End Using
    End Sub

    <Fact>
    Public Sub ViewSwitchesTheListAndEachColumnClickFlipsTheSort()
        Harness.FirstRun()
        Using Firefly As New Harness()
            AddThree(Firefly)
            Open(Firefly)
            Firefly.Ui(Sub() Window(Firefly).Button2.PerformClick())
            ' The first press switches the list to Details and sets the button text to "View
            ' List", and the second press switches back.
            Assert.Equal({"Details", "View List"}, Firefly.Ui(Function() {Window(Firefly).Book1.View.ToString, Window(Firefly).Button2.Text}))
            Firefly.Ui(Sub() Window(Firefly).Button2.PerformClick())
            Assert.Equal({"LargeIcon", "View Icons"}, Firefly.Ui(Function() {Window(Firefly).Book1.View.ToString, Window(Firefly).Button2.Text}))
            Firefly.Ui(Sub() Harness.Raise(Window(Firefly).Book1, "OnColumnClick", New ColumnClickEventArgs(0)))
            Dim First As String() = Items(Firefly)
            Firefly.Ui(Sub() Harness.Raise(Window(Firefly).Book1, "OnColumnClick", New ColumnClickEventArgs(1)))
            Dim Second As String() = Items(Firefly)
            Dim Titles As String() = {"Mark A " & A, "Mark B} comma " & B.Replace(",", "}"), "Mark C " & C}
            ' The title sort may run either way, so both orders are accepted.
            Assert.Contains(String.Join(" ", First), {String.Join(" ", Titles), String.Join(" ", Titles.Reverse)})
            ' The URLs sort like the titles (mark-a < mark-b}c < mark-c, as Mark A < Mark B < Mark
            ' C). So clicking column 1 flips the direction and gives exactly the reverse of the
            ' column-0 order.
            Assert.Equal(First.Reverse, Second)
        End Using
    End Sub

    <Fact>
    Public Sub BookmarksAreSavedOnCloseAndListedWithIconsAtTheNextStart()
        Harness.FirstRun()
        Using Firefly As New Harness()
            AddThree(Firefly)
        End Using
        Using Firefly As New Harness()
            ' After the restart, B's title and URL are listed with their commas, not "}".
            Assert.Equal({"Mark A " & A, "Mark B, comma " & B, "Mark C " & C}, Items(Firefly))
            Assert.Equal(4, BookIndex)
            ' As in the first run, both image lists hold four images: three bookmarks plus one
            ' more.
            Assert.Equal(4, Firefly.Ui(Function() Firefly.Form.BookImage.Images.Count))
            Assert.Equal(4, Firefly.Ui(Function() Firefly.Form.BigImageList.Images.Count))
        End Using
    End Sub
End Class
