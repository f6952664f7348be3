''' <summary>
''' Runs a tabbed web browser window with up to six WebBrowser controls, Browser through Browser6.
''' Each control belongs to one tab position, and Form1_Resize and RedrawTabs show them either one
''' per tab or tiled together. Navigation goes through Button1_Click, which stores the page being
''' left with AddtoHistory, navigates the browser for the selected tab and then asks GetSiteIcon for
''' the new site's icon. Each browser's DocumentCompleted writes the shared SiteText, LastUrl,
''' IconUrl and address box, and history and bookmarking read those later. Form1_Load loads history,
''' bookmarks and settings, Form1_FormClosing writes them, and Timer1 closes new windows whose
''' captions match either of two browser names while blocking is on.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Favicon address that GetSiteIcon last finished with. A later request for the same address
    ''' returns at once without downloading again.
    ''' </summary>
    Dim IconFoundUrl As String
    ''' <summary>
    ''' Number of tabs beyond the first, kept from 0 to 5. Browser N+1 belongs to tab index N, so a
    ''' value of 2 means Browser, Browser2 and Browser3 are in use.
    ''' </summary>
    Dim BrowserTabs As Integer
    ''' <summary>
    ''' Page titles of visited sites. Entries match URLHistory and the ImageList2 keys "0", "1" and
    ''' so on by position, and indexes 0 to SiteCount - 1 are filled.
    ''' </summary>
    Dim History(200) As String
    Dim URLHistory(200) As String
    Dim SiteText As String
    ''' <summary>
    ''' Number of filled history slots. It is also the next free index and the next key given to
    ''' ImageList2.
    ''' </summary>
    Dim SiteCount As Integer
    Dim Match As Boolean
    Dim ptr As Int16
    ''' <summary>
    ''' Count of filled entries in the back drop-down. BackHistory never raises it past 11.
    ''' </summary>
    Dim HistPointer As Integer
    ''' <summary>
    ''' Address of the page a browser most recently completed. AddtoHistory records this value, not
    ''' the text typed into the address box.
    ''' </summary>
    Dim LastUrl As String
    ''' <summary>
    ''' Address that GetSiteIcon builds the favicon address from. Navigation, GotFocus and
    ''' DocumentCompleted all set it.
    ''' </summary>
    Dim IconUrl As String
    ''' <summary>
    ''' True tiles all open browsers at once. False shows one browser per tab.
    ''' </summary>
    Dim Cascade As Boolean
    Dim HomePage As String
    Dim Zz As Integer
    Dim Dummy As String
    ''' <summary>
    ''' True while pop-up closing is on. Timer1 checks it on every tick.
    ''' </summary>
    Dim Blocked As Boolean
    Dim OldStatus As String
    Dim MyPath As String
    ''' <summary>
    ''' Address box text seen by the previous BackHistory call. It is pushed into the back drop-down
    ''' when the box no longer holds it.
    ''' </summary>
    Dim BackLash As String


    Dim YY As Integer
    Dim item As ListViewItem
    ''' <summary>
    ''' Set while GetSiteIcon runs, because its waits pump messages and a completed page could
    ''' otherwise start a second call.
    ''' </summary>
    Dim Iconbusy As Boolean

    ''' <summary>
    ''' Win32 values passed to GetWindow, GetWindowLong and PostMessage below.
    ''' </summary>
    Const GW_HWNDFIRST As Short = 0
    Const GW_HWNDNEXT As Short = 2
    Const GW_OWNER As Short = 4
    Const GWL_STYLE As Short = (-16)
    Const WS_DISABLED As Integer = &H8000000
    Const WM_CANCELMODE As Integer = &H1F
    Const WM_CLOSE As Integer = &H10

    Dim Whnd As Integer
    ''' <summary>
    ''' Handles of matching windows that CloseWindow leaves open. Form1_Load fills it, and so does
    ''' Timer1 while blocking is off. IEptr is the next free slot, and the array grows when IEptr
    ''' passes its end.
    ''' </summary>
    Dim ExistingIE(100) As Integer
    Dim IEptr As Integer
    Dim Found As Boolean
    Dim XX As Int16

    Dim L As Integer
    Dim nam As String
    Private Declare Function GetWindow Lib "user32" (ByVal hwnd As Integer, ByVal wCmd As Short) As Integer
    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer

    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer



    ''' <summary>
    ''' Common navigation path used by Button1, the Enter keys, menus and lists. AddtoHistory runs
    ''' before the new navigation, so the page being left is stored while its title is still in
    ''' SiteText and its icon in SiteIcon1. IconUrl then takes the typed text, and GetSiteIcon
    ''' fetches the icon for the new site.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        SuggestionBox.Visible = False
        ' An empty address box does nothing: nothing is recorded and no browser navigates.
        If UrlBox.Text = "" Then Exit Sub
        AddtoHistory()
        ListView1.Visible = False
        IconUrl = UrlBox.Text
        ' The selected tab index picks the browser. An index of -1, meaning no tab is selected,
        ' uses the first browser.
        Select Case TabStrip.SelectedIndex
            Case Is = -1, 0
                Browser.Navigate(UrlBox.Text)
            Case Is = 1
                Browser2.Navigate(UrlBox.Text)
            Case Is = 2
                Browser3.Navigate(UrlBox.Text)
            Case Is = 3
                Browser4.Navigate(UrlBox.Text)
            Case Is = 4
                Browser5.Navigate(UrlBox.Text)
            Case Is = 5
                Browser6.Navigate(UrlBox.Text)
        End Select
        ' GetSiteIcon works from the typed text in IconUrl. Each DocumentCompleted later sets
        ' IconUrl again from the address the page actually loaded.
        GetSiteIcon()
    End Sub



    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ListView1.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the history and bookmark files in the program folder, then stores the window layout,
    ''' the home page and the tab addresses with SaveSetting. A file error jumps to L0, which skips
    ''' the remaining file writes but still saves the settings.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        On Error GoTo L0
        ' Worked example: with SiteCount 100, ptr is 30, so entries 30 to 99 are written. With 40
        ' entries ptr goes below zero and is clamped, so all 40 are kept.
        ptr = SiteCount - 70 'maintain only most recent 70 urls on close
        If ptr < 0 Then ptr = 0
        ' Each line holds the address, a double quote, then the title, which is the form
        ' Form1_Load splits on.
        FileOpen(1, My.Application.Info.DirectoryPath & "\fireflyhist.ini", OpenMode.Output)

        YY = 0
        For XX = ptr To SiteCount - 1
            ' YY renumbers the saved icons from 0, so line i of the file pairs with histimages i
            ' on the next load. In the example above, entries 30 to 99 become images 0 to 69.
            PrintLine(1, URLHistory(XX) & """" & History(XX))

            SiteIcon1.Image = ImageList2.Images(XX).Clone
            ' Str puts a leading space before non-negative numbers. Form1_Load builds the file
            ' names with Str as well, so the names match.
            SiteIcon1.Image.Save(My.Application.Info.DirectoryPath & "/histimages" & Str(YY) & ".bmp")
            YY = YY + 1
        Next
        FileClose(1)
        'save bookmarks
        FileOpen(1, My.Application.Info.DirectoryPath & "\bookmarks.ini", OpenMode.Output)

        ' Bookmark slots start at 1 and BookIndex is the next free slot. Commas become "}" because
        ' the reading side uses Input, which splits a line into fields at commas. DrawBookmarks
        ' turns them back.
        For XX = 1 To BookIndex - 1
            S = BookmarkURL(XX)
            For YY = 1 To Len(S)
                If Mid$(S, YY, 1) = "," Then Mid$(S, YY, 1) = "}"
            Next
            PrintLine(1, S)

            SiteIcon1.Image = BookImage.Images(XX).Clone
            ' The icon for slot N is saved as images N, the same number DrawBookmarks loads it
            ' back under.
            SiteIcon1.Image.Save(My.Application.Info.DirectoryPath & "/images" & Str(XX) & ".bmp")

        Next
L0:
        FileClose(1)
        'save last positions and dimensions
        On Error Resume Next
        SaveSetting("Firefly", "settings", "left", Str(Me.Left))
        SaveSetting("Firefly", "settings", "top", Str(Me.Top))
        SaveSetting("Firefly", "settings", "width", Str(Me.Width))
        SaveSetting("Firefly", "settings", "height", Str(Me.Height))
        SaveSetting("Firefly", "settings", "home", HomePage)
        SaveSetting("Firefly", "settings", "state", WindowState)
        SaveSetting("Firefly", "settings", "url0", Browser.Url.ToString)
        ' Only addresses of tabs that exist are saved: url1 for Browser2 through url5 for
        ' Browser6, gated by BrowserTabs.
        SaveSetting("Firefly", "settings", "browsertabs", BrowserTabs)
        SaveSetting("Firefly", "settings", "cascade", Cascade)
        If BrowserTabs > 0 Then SaveSetting("Firefly", "settings", "url1", Browser2.Url.ToString)
        If BrowserTabs > 1 Then SaveSetting("Firefly", "settings", "url2", Browser3.Url.ToString)
        If BrowserTabs > 2 Then SaveSetting("Firefly", "settings", "url3", Browser4.Url.ToString)
        If BrowserTabs > 3 Then SaveSetting("Firefly", "settings", "url4", Browser5.Url.ToString)
        If BrowserTabs > 4 Then SaveSetting("Firefly", "settings", "url5", Browser6.Url.ToString)

    End Sub

    ''' <summary>
    ''' Steps run in this order: defaults, history list columns, a record of browser windows already
    ''' open so the blocker leaves them alone, history, bookmarks, then saved settings and tabs. A
    ''' command-line argument replaces the tab restore. It is navigated in the first browser and the
    ''' rest of Load is skipped.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        HomePage = "http://www.google.com"
        BrowserTabs = 0
        ' This first layout runs with BrowserTabs 0, so only Browser is sized. Layout runs again
        ' at the end once the tab count is known.
        Form1_Resize(sender, e)
        Blocked = True
        Cascade = False
        BookViewIcon = True

        ListView1.TabIndex = 0
        ListView1.View = View.Details
        ListView1.MultiSelect = False
        ListView1.HideSelection = False
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        ListView1.SmallImageList = ImageList2
        BookmarkWin.Book1.TabIndex = 0
        BookIndex = 1
        ' The two columns split the list width 60/40. A width of 500 gives columns of 300 and 200.
        XX = ListView1.Width * 0.6
        ListView1.Columns.Add("x", XX, HorizontalAlignment.Left)
        XX = ListView1.Width * 0.4
        ListView1.Columns.Add("xx", XX, HorizontalAlignment.Left)

        BookmarkWin.Book1.SmallImageList = BookImage
        BookmarkWin.Book1.LargeImageList = BigImageList

        'load collection of existing IE windows
        Whnd = GetWindow(Me.Handle.ToInt32, GW_HWNDFIRST)


        ' GetWindow with GW_HWNDFIRST returns the first window at this form's level, and
        ' GW_HWNDNEXT steps through the rest until it returns 0.
        Do Until Whnd = 0

            L = GetWindowTextLength(Whnd)

            If L > 0 Then
                ' The buffer holds L characters plus the terminating null that GetWindowText
                ' writes, and the next lines cut that last character off. A 12-character caption
                ' uses a 13-character buffer, trimmed back to 12.
                nam = Space(L + 1)
                L = GetWindowText(Whnd, nam, L + 1)

                nam = LCase(Strings.Left(nam, Len(nam) - 1))
                ' Captions are lowercased and searched for the text anywhere, so a page title
                ' followed by the browser name still matches.
                If InStr(nam, "internet explorer") <> 0 Then
                    ' ReDim Preserve grows the array just far enough to write slot IEptr. Past
                    ' index 100 it grows by one element per new handle.
                    If IEptr > UBound(ExistingIE) Then ReDim Preserve ExistingIE(IEptr)
                    ExistingIE(IEptr) = Whnd
                    IEptr = IEptr + 1
                End If
                If InStr(nam, "mozilla firefox") <> 0 Then
                    If IEptr > UBound(ExistingIE) Then ReDim Preserve ExistingIE(IEptr)
                    ExistingIE(IEptr) = Whnd
                    IEptr = IEptr + 1
                End If
            End If

            Whnd = GetWindow(Whnd, GW_HWNDNEXT)
            ' DoEvents keeps the form responsive while the window list is walked.
            Application.DoEvents()

        Loop


        ' A missing or unreadable history file jumps to L0 and leaves the history empty.
        On Error GoTo L0
        FileOpen(1, My.Application.Info.DirectoryPath & "\fireflyhist.ini", OpenMode.Input)
        SiteCount = 0
        Do While Not EOF(1)
            Input(1, S)
            If S <> "" Then
                ' The line is split at its first double quote: address before it, title after. A
                ' line with no quote uses its whole text as both.
                XX = InStr(S, """")
                If XX > 0 Then
                    SiteText = Mid(S, XX + 1)
                    S = Mid$(S, 1, XX - 1)
                Else
                    SiteText = S
                End If
                History(SiteCount) = SiteText
                URLHistory(SiteCount) = S
                ' The icon file number equals the line number, as the closing code wrote it.
                ' ImageList2 gets the same number as its key.
                SiteIcon1.Load(My.Application.Info.DirectoryPath & "/histimages" & Str(SiteCount) & ".bmp")
                ImageList2.Images.Add(SiteCount, SiteIcon1.Image)
                SiteCount = SiteCount + 1
            End If
        Loop

L0:
        FileClose(1)
        ' The list is filled newest first by walking the indexes downward. ImageKey CStr(XX)
        ' matches the key added during the read.
        For XX = SiteCount - 1 To 0 Step -1

            SiteText = History(XX)
            S = URLHistory(XX)
            item = New ListViewItem
            item.Text = S
            item.ImageKey = CStr(XX)
            item.SubItems.Add(SiteText)
            ListView1.Items.Add(item)
        Next
        ' A missing history file left its handler active at L0. It is closed first, or the empty
        ' settings of a first run would end Load below.
        On Error GoTo -1
        On Error Resume Next


        ' DrawBookmarks runs under Resume Next, so a missing bookmark file leaves the list empty
        ' without stopping Load.
        DrawBookmarks()

        Timer1.Enabled = True
        Browser.ScriptErrorsSuppressed = True
        Browser2.ScriptErrorsSuppressed = True
        Browser3.ScriptErrorsSuppressed = True
        Browser4.ScriptErrorsSuppressed = True
        Browser5.ScriptErrorsSuppressed = True
        Browser6.ScriptErrorsSuppressed = True
        ' The settings read from here on are empty on a first run. Under Resume Next, a failed
        ' conversion skips only its own assignment.
        HomePage = GetSetting("Firefly", "settings", "home", "")

        Left = GetSetting("Firefly", "settings", "left", "")
        ' A negative saved left position resets the window to a default size and maximizes it.
        If Left < 0 Then
            Left = 0
            Top = 0
            Width = 1000
            Height = 500
            WindowState = FormWindowState.Maximized
        Else
            Top = GetSetting("Firefly", "settings", "top", "")
            Width = GetSetting("Firefly", "settings", "width", "")
            Height = GetSetting("Firefly", "settings", "height", "")
            WindowState = CType(GetSetting("Firefly", "settings", "state", ""), FormWindowState)
        End If
        ' Command returns the text that followed the program name on the command line. Any such
        ' text is opened instead of the saved tabs.
        If Command() <> "" Then
            Browser.Navigate(Command())
            Exit Sub
        End If
        UrlBox.Text = GetSetting("Firefly", "settings", "url0", "")
        ' The saved tab count decides how many of the saved addresses url1 to url5 are read below.
        BrowserTabs = GetSetting("Firefly", "settings", "browsertabs", "")
        Cascade = GetSetting("Firefly", "settings", "cascade", "")
        If BrowserTabs < 0 Then BrowserTabs = 0
        If HomePage = "" Then
            HomePage = "http://www.google.com"
            UrlBox.Text = HomePage
        End If
        IconUrl = UrlBox.Text
        GetSiteIcon()
        ' One TabPage is added per extra tab, so TabCount becomes BrowserTabs + 1.
        For XX = 0 To BrowserTabs - 1
            TabStrip.Controls.Add(New System.Windows.Forms.TabPage)
        Next
        Browser.Navigate(UrlBox.Text)
        If BrowserTabs > 0 Then
            S = GetSetting("Firefly", "settings", "url1", "")
            Browser2.Navigate(S)
        End If

        If BrowserTabs > 1 Then
            S = GetSetting("Firefly", "settings", "url2", "")
            Browser3.Navigate(S)
        End If

        If BrowserTabs > 2 Then
            S = GetSetting("Firefly", "settings", "url3", "")
            Browser4.Navigate(S)
        End If

        If BrowserTabs > 3 Then
            S = GetSetting("Firefly", "settings", "url4", "")
            Browser5.Navigate(S)
        End If

        If BrowserTabs > 4 Then
            S = GetSetting("Firefly", "settings", "url5", "")
            Browser6.Navigate(S)
        End If

        ' Layout runs again now that BrowserTabs holds the restored count.
        Form1_Resize(sender, e)

        ' Tiled view hides the tab strip. Tab view shows it and lets RedrawTabs pick the one
        ' visible browser.
        If Cascade = True Then
            TabStrip.Visible = False
        Else
            TabStrip.Visible = True
            RedrawTabs()
        End If

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Select Case TabStrip.SelectedIndex
            Case Is = -1, 0
                Browser.GoBack()
            Case Is = 1
                Browser2.GoBack()
            Case Is = 2
                Browser3.GoBack()
            Case Is = 3
                Browser4.GoBack()
            Case Is = 4
                Browser5.GoBack()
            Case Is = 5
                Browser6.GoBack()
        End Select
    End Sub

    ''' <summary>
    ''' Forward history is taken from the browser of the selected tab, with -1 meaning the first.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click


        Select Case TabStrip.SelectedIndex
            Case Is = -1, 0
                Browser.GoForward()
            Case Is = 1
                Browser2.GoForward()
            Case Is = 2
                Browser3.GoForward()
            Case Is = 3
                Browser4.GoForward()
            Case Is = 4
                Browser5.GoForward()
            Case Is = 5
                Browser6.GoForward()

        End Select
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click


        ' The stored home page goes through the common path, so history and the site icon update
        ' as for a typed address.
        UrlBox.Text = HomePage
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        ' Reloads only the browser of the selected tab.
        Select Case TabStrip.SelectedIndex
            Case Is = -1, 0
                Browser.Refresh()
            Case Is = 1
                Browser2.Refresh()
            Case Is = 2
                Browser3.Refresh()
            Case Is = 3
                Browser4.Refresh()
            Case Is = 4
                Browser5.Refresh()
            Case Is = 5
                Browser6.Refresh()
        End Select
    End Sub
    ''' <summary>
    ''' Places the toolbar controls from the form width and lays out the browsers. With no extra
    ''' tabs only Browser is sized and the method returns. Tiled view uses a 3-by-2 grid when
    ''' BrowserTabs is above 3, a 2-by-2 grid for 2 or 3, and two columns for 1, hiding the unused
    ''' grid cells. Tab view stacks every browser on the same area below the tabs and leaves
    ''' RedrawTabs to choose the visible one.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Button1.Left = Me.Width - 83
        UrlBox.Width = Me.Width - 150
        DropDownButt.Left = Me.Width - 120
        ' The history list and the suggestion list both drop below the address box, so they take
        ' its width.
        ListView1.Width = UrlBox.Width
        SuggestionBox.Width = UrlBox.Width
        LinkText.Width = Me.Width - 20
        LinkText.Top = Me.Height - 55
        If BrowserTabs = 0 Then
            Browser.Top = 50
            Browser.Height = Me.Height - 110
            Browser.Width = Me.Width - 20
            Exit Sub
        End If
        If Cascade Then

            TabStrip.Visible = False
            ' Worked example: a width of 1000 and a height of 705 give columns of 975 * 0.33 =
            ' 321.75, rounded to 322 on assignment, at lefts 5, 335 and 665. Rows are 600 \ 2 =
            ' 300 high, with the top row at 50 and the bottom row at 700 \ 2 = 350.
            If BrowserTabs > 3 Then
                Browser.Left = 5
                Browser.Width = (Me.Width - 25) * 0.33
                Browser.Height = (Me.Height - 105) \ 2
                Browser.Visible = True
                Browser.Top = 50
                Browser2.Top = 50
                Browser2.Left = Me.Width * 0.335
                Browser2.Width = (Me.Width - 25) * 0.33
                Browser2.Height = (Me.Height - 105) \ 2
                Browser2.Visible = True

                Browser3.Width = (Me.Width - 25) * 0.33
                Browser3.Top = 50
                Browser3.Left = Me.Width * 0.665
                Browser3.Height = (Me.Height - 105) \ 2
                Browser3.Visible = True

                Browser4.Left = 5
                Browser4.Top = (Me.Height - 5) \ 2
                Browser4.Width = (Me.Width - 25) * 0.33
                Browser4.Height = (Me.Height - 105) \ 2
                Browser4.Visible = True

                Browser5.Left = Me.Width * 0.335
                Browser5.Top = (Me.Height - 5) \ 2
                Browser5.Width = (Me.Width - 25) * 0.33
                Browser5.Height = (Me.Height - 105) \ 2
                Browser5.Visible = True

                Browser6.Left = Me.Width * 0.665
                Browser6.Top = (Me.Height - 5) \ 2
                Browser6.Width = (Me.Width - 25) * 0.33
                Browser6.Height = (Me.Height - 105) \ 2
                ' The sixth grid cell is shown only when all five extra tabs exist.
                Browser6.Visible = BrowserTabs > 4
            ElseIf BrowserTabs > 1 Then

                Browser.Left = 5
                Browser.Width = (Me.Width - 25) * 0.5
                Browser.Height = (Me.Height - 105) \ 2
                Browser.Visible = True
                Browser.Top = 50
                Browser2.Top = 50
                Browser2.Left = Me.Width * 0.5
                Browser2.Width = (Me.Width - 25) * 0.5
                Browser2.Height = (Me.Height - 105) \ 2
                Browser2.Visible = True

                Browser3.Width = (Me.Width - 25) * 0.5
                Browser3.Top = (Me.Height - 5) \ 2
                Browser3.Left = 5
                Browser3.Height = (Me.Height - 105) \ 2
                Browser3.Visible = True

                Browser4.Left = Me.Width * 0.5
                Browser4.Top = (Me.Height - 5) \ 2
                Browser4.Width = (Me.Width - 25) * 0.5
                Browser4.Height = (Me.Height - 105) \ 2
                ' The fourth cell is shown only when three extra tabs exist.
                Browser4.Visible = BrowserTabs > 2

            ElseIf BrowserTabs = 1 Then

                ' With one extra tab, the two browsers sit side by side at full height.
                Browser.Left = 5
                Browser.Width = (Me.Width - 25) * 0.5
                Browser.Height = Me.Height - 105
                Browser.Visible = True
                Browser.Top = 50
                Browser2.Top = 50
                Browser2.Left = Me.Width * 0.5
                Browser2.Width = (Me.Width - 25) * 0.5
                Browser2.Height = Me.Height - 105
                Browser2.Visible = True

            End If

        Else
            ' Every browser gets the same rectangle below the tab strip. RedrawTabs then makes
            ' only the selected one visible.
            TabStrip.Visible = True

            Browser.Left = 5
            Browser2.Left = 5
            Browser3.Left = 5
            Browser4.Left = 5
            Browser5.Left = 5
            Browser6.Left = 5
            Browser.Width = Me.Width - 20
            Browser2.Width = Me.Width - 20
            Browser3.Width = Me.Width - 20
            Browser4.Width = Me.Width - 20
            Browser5.Width = Me.Width - 20
            Browser6.Width = Me.Width - 20

            Browser.Top = 78
            Browser2.Top = 78
            Browser3.Top = 78
            Browser4.Top = 78
            Browser5.Top = 78
            Browser6.Top = 78

            Browser.Height = Me.Height - 140
            Browser2.Height = Me.Height - 140
            Browser3.Height = Me.Height - 140
            Browser4.Height = Me.Height - 140
            Browser5.Height = Me.Height - 140
            Browser6.Height = Me.Height - 140

            TabStrip.Width = Browser.Width

        End If

    End Sub

    ''' <summary>
    ''' Adds a tab while fewer than six exist, so BrowserTabs stays between 0 and 5. The new tab is
    ''' selected, and the browser for that position loads the built-in start address. Form1_Resize
    ''' then lays out the new count.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click

        If BrowserTabs = 0 Then Browser.Top = 70
        If TabStrip.TabCount < 6 Then
            BrowserTabs = BrowserTabs + 1
            TabStrip.Controls.Add(New System.Windows.Forms.TabPage)

            ' The new page's index equals the new BrowserTabs, because TabCount is now BrowserTabs
            ' + 1.
            TabStrip.SelectTab(BrowserTabs)

            If Cascade = True Then
                TabStrip.Visible = False
            Else
                TabStrip.Visible = True
                RedrawTabs()
            End If
            Select Case BrowserTabs
                Case Is = 1
                    Browser2.Navigate("http://www.google.com")
                Case Is = 2
                    Browser3.Navigate("http://www.google.com")
                Case Is = 3
                    Browser4.Navigate("http://www.google.com")
                Case Is = 4
                    Browser5.Navigate("http://www.google.com")
                Case Is = 5
                    Browser6.Navigate("http://www.google.com")
            End Select
            Form1_Resize(sender, e)
        End If
    End Sub


    Private Sub TabStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabStrip.Click
        RedrawTabs()
    End Sub
    ''' <summary>
    ''' In tab view, makes only the browser for the selected index visible and gives it focus,
    ''' treating -1 as the first tab. Tiled view returns at once and leaves visibility to
    ''' Form1_Resize. The focus call fires that browser's GotFocus, which syncs the tab index and
    ''' the address box.
    ''' </summary>
    Private Sub RedrawTabs()
        If Cascade = True Then Exit Sub
        Select Case TabStrip.SelectedIndex
            Case Is = -1, 0
                Browser.Visible = True
                Browser2.Visible = False
                Browser3.Visible = False
                Browser4.Visible = False
                Browser5.Visible = False
                Browser6.Visible = False
                Browser.Focus()
            Case Is = 1
                Browser2.Visible = True
                Browser.Visible = False
                Browser3.Visible = False
                Browser4.Visible = False
                Browser5.Visible = False
                Browser6.Visible = False
                Browser2.Focus()
            Case Is = 2
                Browser.Visible = False
                Browser2.Visible = False
                Browser3.Visible = True
                Browser4.Visible = False
                Browser5.Visible = False
                Browser6.Visible = False
                Browser3.Focus()
            Case Is = 3
                Browser.Visible = False
                Browser2.Visible = False
                Browser3.Visible = False
                Browser4.Visible = True
                Browser5.Visible = False
                Browser6.Visible = False
                Browser4.Focus()
            Case Is = 4
                Browser.Visible = False
                Browser2.Visible = False
                Browser3.Visible = False
                Browser4.Visible = False
                Browser5.Visible = True
                Browser6.Visible = False
                Browser5.Focus()
            Case Is = 5
                Browser.Visible = False
                Browser2.Visible = False
                Browser3.Visible = False
                Browser4.Visible = False
                Browser5.Visible = False
                Browser6.Visible = True
                Browser6.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' A change in back availability also runs BackHistory, so the back drop-down follows back and
    ''' forward moves as well as new navigations.
    ''' </summary>
    Private Sub Browser2_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser2.CanGoBackChanged
        BackHistory()
    End Sub

    ''' <summary>
    ''' A finished page sets the shared IconUrl, SiteText, LastUrl and address box and becomes this
    ''' tab's caption. The browser that finishes last owns those shared values, and AddtoHistory and
    ''' the bookmark code read them.
    ''' </summary>
    Private Sub Browser2_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Browser2.DocumentCompleted

        IconUrl = Browser2.Url.ToString
        GetSiteIcon()
        SiteText = Browser2.Document.Title
        LastUrl = Browser2.Url.ToString
        TabStrip.TabPages(1).Text = SiteText
        UrlBox.Text = LastUrl
    End Sub

    ''' <summary>
    ''' Clicking into a browser selects its tab and shows its address. Resume Next covers a browser
    ''' whose Url is still Nothing, where ToString would fail.
    ''' </summary>
    Private Sub Browser2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser2.GotFocus
        On Error Resume Next
        Application.DoEvents()
        TabStrip.SelectedIndex = 1
        UrlBox.Text = Browser2.Url.ToString
        IconUrl = UrlBox.Text
    End Sub

    Private Sub Browser_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser.CanGoBackChanged
        BackHistory()
    End Sub

    ''' <summary>
    ''' Same update as the other DocumentCompleted handlers, written to tab caption 0.
    ''' </summary>
    Private Sub Browser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Browser.DocumentCompleted

        IconUrl = Browser.Url.ToString
        GetSiteIcon()
        SiteText = Browser.Document.Title
        LastUrl = Browser.Url.ToString
        TabStrip.TabPages(0).Text = SiteText
        UrlBox.Text = LastUrl
    End Sub

    ''' <summary>
    ''' Unlike the other GotFocus handlers, this one leaves IconUrl unchanged. An error, such as Url
    ''' being Nothing, jumps to L0 and ends the handler.
    ''' </summary>
    Private Sub Browser_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser.GotFocus
        Application.DoEvents()
        On Error GoTo L0
        TabStrip.SelectedIndex = 0

        UrlBox.Text = Browser.Url.ToString
        Application.DoEvents()
L0:


    End Sub

    ''' <summary>
    ''' The form caption follows the title of the page just reached.
    ''' </summary>
    Private Sub Browser_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles Browser.Navigated
        Me.Text = Browser.DocumentTitle
    End Sub

    ''' <summary>
    ''' Navigating runs BackHistory before the page changes, while the address box still shows the
    ''' address being left.
    ''' </summary>
    Private Sub Browser_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser.Navigating

        BackHistory()


    End Sub

    Private Sub UrlBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyValue = Keys.Enter Then
            Button1_Click(sender, e)
        End If

    End Sub

    Private Sub Browser3_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser3.CanGoBackChanged
        BackHistory()
    End Sub

    Private Sub Browser3_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Browser3.DocumentCompleted
        IconUrl = Browser3.Url.ToString
        GetSiteIcon()
        SiteText = Browser3.Document.Title
        LastUrl = Browser3.Url.ToString
        TabStrip.TabPages(2).Text = SiteText
        UrlBox.Text = LastUrl
    End Sub

    Private Sub Browser3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser3.GotFocus
        On Error Resume Next
        Application.DoEvents()
        TabStrip.SelectedIndex = 2
        UrlBox.Text = Browser3.Url.ToString
        IconUrl = UrlBox.Text
    End Sub

    Private Sub Browser4_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser4.CanGoBackChanged
        BackHistory()
    End Sub

    Private Sub Browser4_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Browser4.DocumentCompleted
        IconUrl = Browser4.Url.ToString
        GetSiteIcon()
        SiteText = Browser4.Document.Title
        LastUrl = Browser4.Url.ToString
        TabStrip.TabPages(3).Text = SiteText
        UrlBox.Text = LastUrl
    End Sub

    Private Sub Browser4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser4.GotFocus
        Application.DoEvents()
        On Error Resume Next
        TabStrip.SelectedIndex = 3
        UrlBox.Text = Browser4.Url.ToString
        IconUrl = UrlBox.Text
        Application.DoEvents()
    End Sub

    Private Sub Browser5_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser5.CanGoBackChanged
        BackHistory()
    End Sub

    ''' <summary>
    ''' Same completion update, written to tab caption 4.
    ''' </summary>
    Private Sub Browser5_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Browser5.DocumentCompleted
        IconUrl = Browser5.Url.ToString
        GetSiteIcon()
        SiteText = Browser5.Document.Title
        LastUrl = Browser5.Url.ToString
        TabStrip.TabPages(4).Text = SiteText
        UrlBox.Text = LastUrl
    End Sub

    Private Sub Browser5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser5.GotFocus
        On Error Resume Next
        Application.DoEvents()
        TabStrip.SelectedIndex = 4
        UrlBox.Text = Browser5.Url.ToString
        IconUrl = UrlBox.Text
        Application.DoEvents()
    End Sub

    Private Sub Browser5_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles Browser5.Navigated
        Me.Text = Browser5.DocumentTitle
    End Sub

    ''' <summary>
    ''' Closes the selected tab by shifting content left. Each browser after the selected one passes
    ''' its address to the browser before it, tab captions move the same way, and then the last
    ''' TabPage is removed. Because controls stay tied to positions, pages are reloaded rather than
    ''' moved, and each browser's own back list stays with its position.
    ''' </summary>
    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' BrowserTabs is recomputed from the tab count first and lowered by one after the shift.
        BrowserTabs = TabStrip.TabCount - 1
        If TabStrip.TabCount > 1 Then
            XX = TabStrip.TabCount
            ' Worked example: with four tabs and index 1 selected, Browser2 loads Browser3's page
            ' and Browser3 loads Browser4's, then page 3 is removed. Closing the last position
            ' needs no shift, so index 5 has no case.
            Select Case TabStrip.SelectedIndex
                Case 0
                    If XX > 1 Then
                        Browser.Navigate(Browser2.Url)
                        TabStrip.TabPages(0).Text = TabStrip.TabPages(1).Text

                    End If
                    If XX > 2 Then
                        Browser2.Navigate(Browser3.Url)
                        TabStrip.TabPages(1).Text = TabStrip.TabPages(2).Text
                    End If
                    If XX > 3 Then
                        Browser3.Navigate(Browser4.Url)
                        TabStrip.TabPages(2).Text = TabStrip.TabPages(3).Text
                    End If
                    If XX > 4 Then
                        Browser4.Navigate(Browser5.Url)
                        TabStrip.TabPages(3).Text = TabStrip.TabPages(4).Text
                    End If
                    If XX > 5 Then
                        Browser5.Navigate(Browser6.Url)
                        TabStrip.TabPages(4).Text = TabStrip.TabPages(5).Text
                    End If
                Case 1
                    If XX > 2 Then
                        Browser2.Navigate(Browser3.Url)
                        TabStrip.TabPages(1).Text = TabStrip.TabPages(2).Text
                    End If

                    If XX > 3 Then
                        Browser3.Navigate(Browser4.Url)
                        TabStrip.TabPages(2).Text = TabStrip.TabPages(3).Text
                    End If
                    If XX > 4 Then
                        Browser4.Navigate(Browser5.Url)
                        TabStrip.TabPages(3).Text = TabStrip.TabPages(4).Text
                    End If

                    If XX > 5 Then
                        Browser5.Navigate(Browser6.Url)
                        TabStrip.TabPages(4).Text = TabStrip.TabPages(5).Text
                    End If
                Case 2
                    If XX > 3 Then
                        Browser3.Navigate(Browser4.Url)
                        TabStrip.TabPages(2).Text = TabStrip.TabPages(3).Text
                    End If
                    If XX > 4 Then
                        Browser4.Navigate(Browser5.Url)
                        TabStrip.TabPages(3).Text = TabStrip.TabPages(4).Text
                    End If

                    If XX > 5 Then
                        Browser5.Navigate(Browser6.Url)
                        TabStrip.TabPages(4).Text = TabStrip.TabPages(5).Text
                    End If
                Case 3
                    If XX > 4 Then
                        Browser4.Navigate(Browser5.Url)
                        TabStrip.TabPages(3).Text = TabStrip.TabPages(4).Text
                    End If

                    If XX > 5 Then
                        Browser5.Navigate(Browser6.Url)
                        TabStrip.TabPages(4).Text = TabStrip.TabPages(5).Text
                    End If
                Case 4
                    If XX > 5 Then
                        Browser5.Navigate(Browser6.Url)
                        TabStrip.TabPages(4).Text = TabStrip.TabPages(5).Text
                    End If
            End Select

            BrowserTabs = BrowserTabs - 1

            ' Browsers past the new count are hidden. RedrawTabs then shows the selected one in
            ' tab view.
            If BrowserTabs < 6 Then Browser6.Visible = False
            If BrowserTabs < 5 Then Browser5.Visible = False
            If BrowserTabs < 4 Then Browser4.Visible = False
            If BrowserTabs < 3 Then Browser3.Visible = False
            If BrowserTabs < 2 Then Browser2.Visible = False
            TabStrip.TabPages.RemoveAt(XX - 1)
            RedrawTabs()
        End If
        ' With a single tab left the strip is hidden, and Form1_Resize gives Browser the whole
        ' area.
        If BrowserTabs = 0 Then TabStrip.Visible = False

        Form1_Resize(sender, e)
    End Sub


    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click

        ' The browser is chosen from the TabIndex property of the selected page, not from
        ' SelectedIndex.
        Select Case TabStrip.SelectedTab.TabIndex
            Case Is = -1, 0
                Browser.ShowPrintDialog()
            Case Is = 1
                Browser2.ShowPrintDialog()
            Case Is = 2
                Browser3.ShowPrintDialog()
            Case Is = 3
                Browser4.ShowPrintDialog()
            Case Is = 4
                Browser5.ShowPrintDialog()
            Case Is = 5
                Browser6.ShowPrintDialog()
        End Select
    End Sub

    Private Sub Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Back.Click
        ' Back moves the browser picked by the selected page's TabIndex.
        Select Case TabStrip.SelectedTab.TabIndex
            Case Is = -1, 0
                Browser.GoBack()
            Case Is = 1
                Browser2.GoBack()
            Case Is = 2
                Browser3.GoBack()
            Case Is = 3
                Browser4.GoBack()
            Case Is = 4
                Browser5.GoBack()
            Case Is = 5
                Browser6.GoBack()
        End Select
    End Sub

    ''' <summary>
    ''' Items 0 to 11 of the back drop-down hold addresses as their text. Choosing one loads it in
    ''' the selected tab through the common path.
    ''' </summary>
    Private Sub ToolStripMenuItem0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem0.Click
        UrlBox.Text = ToolStripMenuItem0.Text
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        UrlBox.Text = ToolStripMenuItem1.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        UrlBox.Text = ToolStripMenuItem2.Text
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        UrlBox.Text = ToolStripMenuItem3.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        UrlBox.Text = ToolStripMenuItem4.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        UrlBox.Text = ToolStripMenuItem5.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        UrlBox.Text = ToolStripMenuItem6.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        UrlBox.Text = ToolStripMenuItem7.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        UrlBox.Text = ToolStripMenuItem8.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        UrlBox.Text = ToolStripMenuItem9.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        UrlBox.Text = ToolStripMenuItem10.Text
        Button1_Click(sender, e)

    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        UrlBox.Text = ToolStripMenuItem11.Text
        Button1_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Keeps the back drop-down as a newest-first list in items 0 to 11. When the address box has
    ''' changed since the last call, entries shift down one slot, the item at index HistPointer
    ''' taking the one above it, and the previous address goes into item 0 with the current
    ''' SiteIcon1 image. Example: BackLash "a" with "b" in the box puts "a" on top and leaves
    ''' BackLash as "b". An error, such as too few drop-down items, skips to L0, which still records
    ''' the box.
    ''' </summary>
    Private Sub BackHistory()
        On Error GoTo L0
        ' The empty check skips the first call, when no earlier address is known yet.
        If BackLash <> "" And BackLash <> UrlBox.Text Then
            If HistPointer > 0 Then
                For XX = HistPointer - 1 To 0 Step -1
                    ToolStripDropDownButton1.DropDownItems(XX + 1).Visible = True
                    ToolStripDropDownButton1.DropDownItems(XX + 1).Text = ToolStripDropDownButton1.DropDownItems(XX).Text
                    ToolStripDropDownButton1.DropDownItems(XX + 1).Image = ToolStripDropDownButton1.DropDownItems(XX).Image
                Next
            End If
            ToolStripDropDownButton1.DropDownItems(0).Image = SiteIcon1.Image
            ToolStripDropDownButton1.DropDownItems(0).Text = BackLash
            ' Once HistPointer reaches 11, each shift overwrites item 11, so the oldest entry
            ' drops off.
            If HistPointer < 11 Then HistPointer = HistPointer + 1
        End If
L0:
        BackLash = UrlBox.Text

    End Sub

    Private Sub Browser2_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles Browser2.Navigated
        Me.Text = Browser2.DocumentTitle
    End Sub

    Private Sub Browser2_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser2.Navigating
        BackHistory()
    End Sub

    Private Sub Browser3_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles Browser3.Navigated
        Me.Text = Browser3.DocumentTitle
    End Sub

    Private Sub Browser3_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser3.Navigating
        BackHistory()
    End Sub

    Private Sub Browser4_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles Browser4.Navigated
        Me.Text = Browser4.DocumentTitle
    End Sub

    Private Sub Browser4_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser4.Navigating
        BackHistory()
    End Sub


    Private Sub Browser5_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser5.Navigating
        BackHistory()
    End Sub

    ''' <summary>
    ''' Stops loading in the browser picked by the selected page's TabIndex.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Select Case TabStrip.SelectedTab.TabIndex
            Case Is = -1, 0
                Browser.Stop()
            Case Is = 1
                Browser2.Stop()
            Case Is = 2
                Browser3.Stop()
            Case Is = 3
                Browser4.Stop()
            Case Is = 4
                Browser5.Stop()
            Case Is = 5
                Browser6.Stop()
        End Select
    End Sub

    ''' <summary>
    ''' Each of these opens one fixed BookmarkURL slot through the common path: item 13 opens slot
    ''' 3, and so on up to item 32 with slot 22.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(3)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(4)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(5)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(6)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(7)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(8)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(9)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(10)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(11)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(12)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(13)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(14)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(15)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(16)
        Button1_Click(sender, e)
    End Sub


    Private Sub ToolStripMenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(17)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(18)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(19)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(20)
        Button1_Click(sender, e)
    End Sub


    Private Sub ToolStripMenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(21)
        Button1_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UrlBox.Text = BookmarkURL(22)
        Button1_Click(sender, e)
    End Sub

    Private Sub Preview_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Preview.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Any error in choosing the browser, such as there being no selected tab, falls to L0, which
    ''' previews the first browser.
    ''' </summary>
    Private Sub Preview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Preview.Click
        On Error GoTo L0
        Select Case TabStrip.SelectedTab.TabIndex

            Case Is = -1, 0
                Browser.ShowPrintPreviewDialog()
                Exit Sub
            Case Is = 1
                Browser2.ShowPrintPreviewDialog()
                Exit Sub
            Case Is = 2
                Browser3.ShowPrintPreviewDialog()
                Exit Sub
            Case Is = 3
                Browser4.ShowPrintPreviewDialog()
                Exit Sub

            Case Is = 4
                Browser5.ShowPrintPreviewDialog()
                Exit Sub

            Case Is = 5
                Browser6.ShowPrintPreviewDialog()
                Exit Sub
        End Select
L0:
        Browser.ShowPrintPreviewDialog()

    End Sub

    Private Sub PageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageSetup.Click
        Select Case TabStrip.SelectedTab.TabIndex
            Case Is = -1, 0
                Browser.ShowPageSetupDialog()
            Case Is = 1
                Browser2.ShowPageSetupDialog()
            Case Is = 2
                Browser3.ShowPageSetupDialog()
            Case Is = 3
                Browser4.ShowPageSetupDialog()
            Case Is = 4
                Browser5.ShowPageSetupDialog()
            Case Is = 5
                Browser6.ShowPageSetupDialog()
        End Select

    End Sub

    ''' <summary>
    ''' Toggles the history list. Suggestions are hidden so only one list shows under the address
    ''' box.
    ''' </summary>
    Private Sub DropDownButt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownButt.Click
        Try

            SuggestionBox.Visible = False
            If ListView1.Visible = True Then
                ListView1.Visible = False
            Else
                ListView1.Visible = True

            End If


        Catch ex As Exception


        End Try

    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        ' FocusedItem's text is the address column, since titles are the sub-item.
        UrlBox.Text = ListView1.FocusedItem.Text
        Button1_Click(sender, e)
        ListView1.Visible = False
    End Sub

    ''' <summary>
    ''' Records LastUrl with the current SiteText and SiteIcon1 image. An address already in the
    ''' history moves to the newest slot, and the list is rebuilt newest first. A new address
    ''' containing "http" is added at SiteCount. An error during the move jumps to L0, and the add
    ''' check still runs.
    ''' </summary>
    Private Sub AddtoHistory()


        '  find duplicate

        On Error GoTo L0
        Match = False

        ' ptr ends as the last index that holds LastUrl.
        For XX = 0 To SiteCount - 1
            If URLHistory(XX) = LastUrl Then
                Match = True
                ptr = XX
            End If
        Next
        ' Worked example: with SiteCount 5 and a match at 1, entries 2, 3 and 4 move to 1, 2 and
        ' 3, and the saved entry goes to 4. A match already at 4 is the newest and nothing moves.
        If Match = True And ptr < SiteCount - 1 Then
            S = History(ptr)
            Dummy = URLHistory(ptr)
            ' The icon is cloned before the shift overwrites its slot.
            SiteIcon1.Image = ImageList2.Images(ptr).Clone
            For XX = ptr To SiteCount - 2

                History(XX) = History(XX + 1)
                URLHistory(XX) = URLHistory(XX + 1)
                ImageList2.Images(XX) = ImageList2.Images(XX + 1).Clone
            Next
            History(SiteCount - 1) = S
            URLHistory(SiteCount - 1) = Dummy
            ImageList2.Images(SiteCount - 1) = SiteIcon1.Image.Clone

            ' ListView.Clear removes the columns as well as the items, so the columns are added
            ' again before the rows.
            ListView1.Clear()
            ListView1.View = View.Details
            ListView1.MultiSelect = False
            ListView1.HideSelection = False
            ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            ListView1.SmallImageList = ImageList2

            XX = ListView1.Width * 0.6
            ListView1.Columns.Add("x", XX, HorizontalAlignment.Left)
            XX = ListView1.Width * 0.4
            ListView1.Columns.Add("xx", XX, HorizontalAlignment.Left)


            For XX = SiteCount - 1 To 0 Step -1

                SiteText = History(XX)
                S = URLHistory(XX)
                item = New ListViewItem
                item.Text = S
                item.ImageKey = CStr(XX)
                item.SubItems.Add(SiteText)
                ListView1.Items.Add(item)
            Next

        End If
L0:
        On Error Resume Next
        ' An empty title becomes "website". Commas become ";" because Input splits fields at
        ' commas when the history file is read back.
        If SiteText = "" Then SiteText = "website"
        For XX = 1 To Len(SiteText)
            If Mid$(SiteText, XX, 1) = "," Then Mid$(SiteText, XX, 1) = ";"
        Next
        'add new siteicon

        If Match = False And InStr(LastUrl, "http") > 0 Then

            ' Matched addresses were already handled above. Past index 200 the arrays grow by one
            ' to take the new slot.
            If SiteCount > UBound(History) Then ReDim Preserve History(SiteCount), URLHistory(SiteCount)
            History(SiteCount) = SiteText
            URLHistory(SiteCount) = LastUrl
            ' The new key is the SiteCount value, matching the ImageKey set while the list is
            ' rebuilt.
            ImageList2.Images.Add(SiteCount, SiteIcon1.Image)


            ListView1.Clear()
            ListView1.View = View.Details
            ListView1.MultiSelect = False
            ListView1.HideSelection = False
            ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            ListView1.SmallImageList = ImageList2
            XX = ListView1.Width * 0.6
            ListView1.Columns.Add("x", XX, HorizontalAlignment.Left)
            XX = ListView1.Width * 0.4
            ListView1.Columns.Add("xx", XX, HorizontalAlignment.Left)
            ' The loop starts at SiteCount, because the new entry is not counted until the
            ' increment below.
            For XX = SiteCount To 0 Step -1

                SiteText = History(XX)
                S = URLHistory(XX)
                item = New ListViewItem
                item.Text = S
                item.ImageKey = CStr(XX)
                item.SubItems.Add(SiteText)
                ListView1.Items.Add(item)
            Next

            SiteCount = SiteCount + 1


        End If
    End Sub

    Private Sub UrlBox_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UrlBox.KeyDown
        If e.KeyCode = Keys.Down Then
            SuggestionBox.Visible = True
            SuggestionBox.Select()
        End If
        If e.Control And e.KeyCode = Keys.Enter Then
            UrlBox.Text = "http://www." + UrlBox.Text + ".com"
            Button1_Click(sender, e)
        End If
        If e.KeyCode = Keys.Enter And Not e.Control Then Button1_Click(sender, e)

    End Sub

    Private Sub Tool_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Tool.ItemClicked
        ' Any toolbar click closes the history list.
        ListView1.Visible = False

    End Sub
    ''' <summary>
    ''' Walks every window reachable from this form's first sibling through GW_HWNDNEXT. Caption
    ''' matching is case-insensitive, because both sides are lowercased, and looks for the text
    ''' anywhere in the caption. A match is closed unless its handle is in ExistingIE. Any error ends
    ''' the walk silently at L0.
    ''' </summary>
    Public Sub CloseWindow(ByVal partialWindowCaption As String)
        On Error GoTo L0
        partialWindowCaption = LCase(partialWindowCaption)
        Whnd = GetWindow(Me.Handle.ToInt32, GW_HWNDFIRST)


        Do Until Whnd = 0

            L = GetWindowTextLength(Whnd)

            If L > 0 Then
                nam = Space(L + 1)
                L = GetWindowText(Whnd, nam, L + 1)

                nam = LCase(Strings.Left(nam, Len(nam) - 1))
                ' A window is matched by finding the caption text anywhere in its lowercased
                ' title.
                If InStr(nam, partialWindowCaption) <> 0 Then
                    Found = False
                    ' Every slot is checked, and a match anywhere marks the window as one to leave
                    ' open.
                    For XX = 0 To UBound(ExistingIE)
                        If ExistingIE(XX) = Whnd Then
                            Found = True

                        End If
                    Next
                    If Found = False Then
                        EndTask(Whnd)
                    End If
                End If


            End If

            ' The next handle is read after any close call, since PostMessage only queues the
            ' close.
            Whnd = GetWindow(Whnd, GW_HWNDNEXT)
            Application.DoEvents()

        Loop
L0:
    End Sub
    ''' <summary>
    ''' Runs for each window the blocker matched. This form, whose caption is the page title, and
    ''' the windows it owns are left alone.
    ''' Windows with the WS_DISABLED style bit are left alone. Any other window gets two posted
    ''' messages and then the Notify fade starts.
    ''' </summary>
    Private Sub EndTask(ByRef Whnd As Integer)

        If Whnd = Me.Handle.ToInt32 Or GetWindow(Whnd, GW_OWNER) = Me.Handle.ToInt32 Then
            Exit Sub
        End If

        If (GetWindowLong(Whnd, GWL_STYLE) And WS_DISABLED) Then
            Exit Sub
        End If

        ' PostMessage only queues both messages and returns at once, so the target window may still
        ' exist when this method returns.
        PostMessage(Whnd, WM_CANCELMODE, 0, 0)
        PostMessage(Whnd, WM_CLOSE, 0, 0)

        Notify.Opacity = 1
        Notify.Show()
        Timer2.Enabled = True
    End Sub
    ''' <summary>
    ''' With blocking on, closes new windows for both caption texts. With blocking off, the same
    ''' walk adds each new matching window to ExistingIE, so windows opened while pop-ups were
    ''' allowed stay open after blocking is turned back on.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Blocked = True Then
            CloseWindow("internet explorer")
            CloseWindow("mozilla firefox")
            Exit Sub
        End If

        Whnd = GetWindow(Me.Handle.ToInt32, GW_HWNDFIRST)
        Do Until Whnd = 0
            L = GetWindowTextLength(Whnd)
            If L > 0 Then
                nam = Space(L + 1)
                L = GetWindowText(Whnd, nam, L + 1)

                nam = LCase(Strings.Left(nam, Len(nam) - 1))
                If InStr(nam, "internet explorer") <> 0 Then
                    Found = False
                    For XX = 0 To UBound(ExistingIE)
                        If ExistingIE(XX) = Whnd Then
                            Found = True

                        End If
                    Next
                    If Found = False Then
                        ' Same growth rule as in Form1_Load: the array is extended just enough to
                        ' write slot IEptr.
                        If IEptr > UBound(ExistingIE) Then ReDim Preserve ExistingIE(IEptr)
                        ExistingIE(IEptr) = Whnd
                        IEptr = IEptr + 1
                    End If
                End If

                If InStr(nam, "mozilla firefox") <> 0 Then
                    Found = False
                    For XX = 0 To UBound(ExistingIE)
                        If ExistingIE(XX) = Whnd Then
                            Found = True

                        End If
                    Next
                    If Found = False Then
                        If IEptr > UBound(ExistingIE) Then ReDim Preserve ExistingIE(IEptr)
                        ExistingIE(IEptr) = Whnd
                        IEptr = IEptr + 1
                    End If
                End If


            End If

            Whnd = GetWindow(Whnd, GW_HWNDNEXT)
            Application.DoEvents()

        Loop

    End Sub
    Private Sub PopUps_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PopUps.Click
        ' Toggles blocking. The button text names the new state.
        If Blocked = True Then
            PopUps.Text = "Pop Ups Allowed"
            Blocked = False
        Else
            PopUps.Text = "Pop Ups Blocked"
            Blocked = True
        End If

    End Sub

    ''' <summary>
    ''' Fades Notify by 0.08 per tick. From 1 it takes twelve steps to about 0.04, and the next tick
    ''' hides the form and stops the timer.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If Notify.Opacity > 0.1 Then Notify.Opacity = Notify.Opacity - 0.08 Else Notify.Hide() : Timer2.Enabled = False

    End Sub


    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click

        Select Case TabStrip.SelectedTab.TabIndex
            Case Is = -1, 0
                Browser.ShowSaveAsDialog()
            Case Is = 1
                Browser2.ShowSaveAsDialog()
            Case Is = 2
                Browser3.ShowSaveAsDialog()
            Case Is = 3
                Browser4.ShowSaveAsDialog()
            Case Is = 4
                Browser5.ShowSaveAsDialog()
            Case Is = 5
                Browser6.ShowSaveAsDialog()
        End Select
    End Sub

    ''' <summary>
    ''' Shows the browser's status text. OldStatus is shared by all browsers, so a status change
    ''' from any of them hides the suggestions.
    ''' </summary>
    Private Sub Browser_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser.StatusTextChanged
        If Browser.StatusText <> OldStatus Then SuggestionBox.Visible = False
        LinkText.Text = Browser.StatusText
        OldStatus = Browser.StatusText
    End Sub

    ''' <summary>
    ''' Suggests history addresses that contain the typed text, case-sensitive, once more than two
    ''' characters are typed. It reads ListView1, which holds SiteCount rows newest first, so
    ''' suggestions keep that order. Shorter text, or no match, hides the suggestion list, and the
    ''' history list is always hidden.
    ''' </summary>
    Private Sub UrlBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UrlBox.KeyUp
        nam = UrlBox.Text()
        SuggestionBox.Items.Clear()
        If Len(nam) > 2 Then

            For XX = 0 To SiteCount - 1
                If InStr(ListView1.Items(XX).Text(), nam) > 0 Then
                    SuggestionBox.Items.Add(SuggestionBox.Text + ListView1.Items(XX).Text)
                    SuggestionBox.Visible = True
                End If

            Next


        Else
            SuggestionBox.Visible = False
        End If

        If SuggestionBox.Items.Count = 0 Then SuggestionBox.Visible = False

        ListView1.Visible = False

    End Sub

    Private Sub SuggestionBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SuggestionBox.Click
        ' Clicking with nothing selected makes SelectedItem Nothing, and the error jumps to L0 so
        ' nothing happens.
        On Error GoTo L0
        nam = SuggestionBox.SelectedItem.ToString

        UrlBox.Text = nam
        Button1_Click(sender, e)
L0:

    End Sub

    Private Sub Browser2_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser2.StatusTextChanged
        If Browser2.StatusText <> OldStatus Then SuggestionBox.Visible = False
        LinkText.Text = Browser2.StatusText
        OldStatus = Browser2.StatusText

    End Sub

    Private Sub Browser3_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser3.StatusTextChanged
        If Browser3.StatusText <> OldStatus Then SuggestionBox.Visible = False
        LinkText.Text = Browser3.StatusText
        OldStatus = Browser3.StatusText

    End Sub

    Private Sub Browser4_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser4.StatusTextChanged

        If Browser4.StatusText <> OldStatus Then SuggestionBox.Visible = False
        LinkText.Text = Browser4.StatusText
        OldStatus = Browser4.StatusText
    End Sub

    Private Sub Browser5_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser5.StatusTextChanged
        If Browser5.StatusText <> OldStatus Then SuggestionBox.Visible = False
        LinkText.Text = Browser5.StatusText
        OldStatus = Browser5.StatusText
    End Sub

    Private Sub SuggestionBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SuggestionBox.KeyDown
        ' Enter navigates only when an entry is selected.
        If e.KeyCode = Keys.Enter And SuggestionBox.SelectedItem IsNot Nothing Then
            nam = SuggestionBox.SelectedItem.ToString()
            UrlBox.Text = nam
            Button1_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Shows BookmarkWin without waiting. DialogResult is reset first so that BookTimer reacts only
    ''' to a new button press, and the fade-in starts together with the poll.
    ''' </summary>
    Private Sub Bookmark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bookmark.Click
        BookmarkWin.DialogResult = DialogResult.None
        BookmarkWin.Show()
        BookmarkWin.Focus()
        BookmarkWin.Cancel_Button.Focus()
        BookTimer.Enabled = True
        BookFadeIn = True
        FadeTimer.Enabled = True

    End Sub

    Private Sub ListView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress
        ' Enter in the history list opens the focused row, as a click does.
        If e.KeyChar = vbCr Then
            UrlBox.Text = ListView1.FocusedItem.Text
            Button1_Click(sender, e)
        End If
    End Sub

    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        ' Right-clicking the history list offers to clear it. Setting SiteCount to 0 lets the
        ' arrays be refilled from index 0. The columns are added again because ListView.Clear
        ' removes them.
        If e.Button.ToString = "Right" Then
            Dummy = MsgBox("Are you sure you want to clear the history?", vbYesNo, "Clear History")
            If Dummy = vbYes Then
                SiteCount = 0
                ImageList2.Images.Clear()
                ListView1.Clear()
                ListView1.View = View.Details
                ListView1.MultiSelect = False
                ListView1.HideSelection = False
                ListView1.HeaderStyle = ColumnHeaderStyle.Nonclickable
                XX = ListView1.Width * 0.6
                ListView1.Columns.Add("x", XX, HorizontalAlignment.Left)
                XX = ListView1.Width * 0.4
                ListView1.Columns.Add("xx", XX, HorizontalAlignment.Left)

                ListView1.SmallImageList = ImageList2
            End If
        End If
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click

        ' Switches between tab and tiled view. The button text names the view the next click
        ' gives.
        If Cascade = True Then
            Cascade = False
            ToolStripButton9.Text = "Tabs"
        Else
            Cascade = True
            ToolStripButton9.Text = "Tile"
        End If

        Form1_Resize(sender, e)
        RedrawTabs()
    End Sub

    Private Sub Browser6_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser6.CanGoBackChanged
        BackHistory()
    End Sub

    Private Sub Browser6_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Browser6.DocumentCompleted
        IconUrl = Browser6.Url.ToString
        GetSiteIcon()
        SiteText = Browser6.Document.Title
        LastUrl = Browser6.Url.ToString
        TabStrip.TabPages(5).Text = SiteText
        UrlBox.Text = LastUrl
    End Sub

    Private Sub Browser6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser6.GotFocus
        On Error Resume Next
        Application.DoEvents()
        TabStrip.SelectedIndex = 5
        UrlBox.Text = Browser6.Url.ToString
        IconUrl = UrlBox.Text
        Application.DoEvents()

    End Sub

    Private Sub Browser6_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles Browser6.Navigated
        Me.Text = Browser6.DocumentTitle
    End Sub

    Private Sub Browser6_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser6.Navigating
        BackHistory()
    End Sub

    Private Sub Browser6_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser6.StatusTextChanged
        If Browser6.StatusText <> OldStatus Then SuggestionBox.Visible = False
        LinkText.Text = Browser6.StatusText
        OldStatus = Browser6.StatusText
    End Sub

    Private Sub ToolStripButton3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton3.MouseDown
        ' Right-clicking the home button offers to make the current address the home page.
        ' Form1_FormClosing saves it.
        If e.Button.ToString = "Right" Then
            Dummy = MsgBox("Are you sure you want to change the home page to " + UrlBox.Text, vbYesNo, "Change home page?")
            If Dummy = vbYes Then
                HomePage = UrlBox.Text

            End If
        End If
    End Sub

    Private Sub BookTimer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles BookTimer.Disposed

    End Sub


    ''' <summary>
    ''' BookmarkWin is shown without waiting, so this 200 ms poll watches its DialogResult. Any
    ''' value above None means a button was pressed. OK opens Message, No deletes slot
    ''' SelectItem, and Yes bookmarks the current page.
    ''' </summary>
    Private Sub BookTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BookTimer.Tick


        If BookmarkWin.DialogResult > DialogResult.None Then

            ' Stopping the poll before acting means one button press is handled once. The fade-out
            ' hides BookmarkWin.
            BookTimer.Enabled = False
            BookFadeIn = False
            FadeTimer.Enabled = True

            If BookmarkWin.DialogResult = DialogResult.OK Then
                ' Message holds the chosen bookmark's address with "}" in place of commas. The
                ' commas are restored before navigating.
                S = Message

                For XX = 1 To Len(S)
                    If Mid$(S, XX, 1) = "}" Then Mid$(S, XX, 1) = ","
                Next
                UrlBox.Text = S
                Button1_Click(sender, e)

            End If
            If BookmarkWin.DialogResult = DialogResult.No Then

                S = Message
                Dummy = MsgBox("Are you sure you want to remove Bookmark " + S + " ?", vbYesNo, "Delete Bookmark")
                If Dummy = vbYes Then
                    BookmarkWin.Book1.ListViewItemSorter = Nothing
                    Try

                        ' Bookmark slots start at 1, and the loop begins at SelectItem + 1. With
                        ' BookIndex 5 and SelectItem 1, slot 3 is copied into slot 2 and slot 4
                        ' into slot 3. With SelectItem 3 nothing moves, and lowering BookIndex
                        ' alone drops slot 4.
                        If SelectItem < BookIndex - 2 Then
                            For XX = SelectItem + 1 To BookIndex - 2
                                BookmarkURL(XX) = BookmarkURL(XX + 1)
                                S = BookmarkURL(XX)
                                Zz = InStr(S, "|")
                                If Zz > 0 Then
                                    SiteText = Mid(S, Zz + 1)
                                    S = Mid$(S, 1, Zz - 1)
                                Else
                                    SiteText = S
                                End If
                                BookImage.Images(XX) = BookImage.Images(XX + 1).Clone
                            Next
                        End If

                    Catch removeError As Exception
                        MsgBox(removeError.Message)
                        Stop
                    End Try
                    BookIndex = BookIndex - 1

                    ' The file is rewritten from slots 1 to BookIndex - 1, with icons renumbered
                    ' to match. The list and image lists are then cleared and rebuilt from the
                    ' file by DrawBookmarks.
                    FileOpen(1, My.Application.Info.DirectoryPath + "\bookmarks.ini", OpenMode.Output)

                    For XX = 1 To BookIndex - 1
                        S = BookmarkURL(XX)
                        For YY = 1 To Len(S)
                            If Mid$(S, YY, 1) = "," Then Mid$(S, YY, 1) = "}"
                        Next
                        PrintLine(1, S)

                        SiteIcon1.Image = BookImage.Images(XX).Clone
                        SiteIcon1.Image.Save(My.Application.Info.DirectoryPath + "/images" + Str(XX) + ".bmp")

                    Next

                    FileClose(1)
                    Application.DoEvents()
                    BookImage.Images.Clear()
                    BigImageList.Images.Clear()
                    BookmarkWin.Book1.Clear()
                    BookViewIcon = True

                    BookmarkWin.Book1.View = View.LargeIcon

                    BookmarkWin.Button2.Text = "View Icons"
                    DrawBookmarks()
                End If

            End If
            If BookmarkWin.DialogResult = DialogResult.Yes Then
                Try
                    ' The large icon copies the current site icon, or the default picture when
                    ' there is none.
                    BigSiteIcon.Image = SiteIcon1.Image.Clone
                Catch
                    BigSiteIcon.Image = DefaultIconPic.Image.Clone
                End Try
                BookmarkWin.Book1.ListViewItemSorter = Nothing
                ' Commas in the title and the address become "}" so the stored text survives the
                ' comma-splitting read. The address box is left showing the converted text.
                For XX = 1 To Len(SiteText)
                    If Mid$(SiteText, XX, 1) = "," Then Mid$(SiteText, XX, 1) = "}"
                Next
                S = UrlBox.Text

                For XX = 1 To Len(S)

                    If Mid$(S, XX, 1) = "," Then Mid$(S, XX, 1) = "}"

                Next
                UrlBox.Text = S
                ' A new row is added when the list is shorter than BookIndex. Otherwise the
                ' existing row at BookIndex - 1 is reused.
                If BookmarkWin.Book1.Items.Count < BookIndex Then
                    BookmarkWin.Book1.Items.Add(SiteText)

                    BookmarkWin.Book1.Items(BookIndex - 1).SubItems.Add(UrlBox.Text)
                Else
                    BookmarkWin.Book1.Items(BookIndex - 1).Text = SiteText
                    BookmarkWin.Book1.Items(BookIndex - 1).SubItems(1).Text = UrlBox.Text
                End If

                'add icon
                If BookImage.Images.Count < BookIndex + 1 Then
                    Try
                        BookImage.Images.Add(BookIndex, SiteIcon1.Image)
                    Catch
                        BookImage.Images.Add(BookIndex, DefaultIconPic.Image)
                    End Try
                Else
                    Try
                        BookImage.Images(BookIndex) = SiteIcon1.Image.Clone
                    Catch
                        BookImage.Images(BookIndex) = DefaultIconPic.Image
                    End Try
                End If
                ' The large image list keeps the same keys as BookImage: 0 holds the default
                ' picture and bookmark icons start at 1.
                If BigImageList.Images.Count < BookIndex + 1 Then
                    Try
                        BigImageList.Images.Add(BookIndex, BigSiteIcon.Image)
                    Catch
                        BigImageList.Images.Add(BookIndex, DefaultIconPic.Image)
                    End Try

                Else
                    Try
                        BigImageList.Images(BookIndex) = BigSiteIcon.Image
                    Catch
                        BigImageList.Images(BookIndex) = DefaultIconPic.Image
                    End Try

                End If
                ' Row and icons are linked through the key BookIndex.
                BookmarkWin.Book1.Items(BookIndex - 1).ImageKey = BookIndex 'add icon
                ' Stored as address|title, which DrawBookmarks splits at the "|".
                BookmarkURL(BookIndex) = UrlBox.Text + "|" + SiteText
                BookIndex = BookIndex + 1


            End If

        End If

    End Sub


    ''' <summary>
    ''' Steps BookmarkWin's opacity by 0.15 per tick, up while fading in and down while fading out.
    ''' From 0.15 it takes five steps to reach 0.90, at which point fading in stops. Fading out
    ''' hides the window once opacity is 0.15 or lower.
    ''' </summary>
    Private Sub FadeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FadeTimer.Tick
        Opaq = BookmarkWin.Opacity
        Select Case BookFadeIn
            Case Is = False
                If Opaq > 0.15 Then
                    Opaq = Opaq - 0.15
                    BookmarkWin.Opacity = Opaq
                Else
                    BookmarkWin.Visible = False
                    FadeTimer.Enabled = False
                End If
            Case Is = True
                If Opaq < 0.88 Then
                    Opaq = Opaq + 0.15
                    BookmarkWin.Opacity = Opaq
                Else
                    FadeTimer.Enabled = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Finds an icon for IconUrl and shows it in SiteIcon1 and BigSiteIcon. First it downloads
    ''' favicon.ico at the site. If that is not an image, it reads the file as text for an href.
    ''' With no href, it runs IconConvert.exe, and default.ico is the last fallback. The waits pump
    ''' messages, so Iconbusy turns away calls made meanwhile.
    ''' </summary>
    Private Sub GetSiteIcon()

        If Iconbusy = True Then Exit Sub
        Iconbusy = True

        Match = False

        If LCase(Mid$(IconUrl, 1, 3)) = "www" Then IconUrl = "http://" + IconUrl
        Zz = InStr(IconUrl, ".com/")
        If Zz > 0 Then IconUrl = Mid$(IconUrl, 1, Zz + 3)
        Zz = InStr(IconUrl, ".gov/")
        If Zz > 0 Then IconUrl = Mid$(IconUrl, 1, Zz + 3)
        Zz = InStr(IconUrl, ".edu/")
        If Zz > 0 Then IconUrl = Mid$(IconUrl, 1, Zz + 3)
        Zz = InStr(IconUrl, ".org/")
        If Zz > 0 Then IconUrl = Mid$(IconUrl, 1, Zz + 3)

        IconUrl = IconUrl + "/favicon.ico"
        ' A page that completes during the waits below sets IconUrl again for its own call, so this
        ' call keeps the address it looks up.
        Dim SiteIconUrl As String = IconUrl
        ' For a repeat address the guard is released before returning, so the next call can run.
        If IconUrl = IconFoundUrl Then Iconbusy = False

        If IconUrl = IconFoundUrl Then Exit Sub

        MyPath = My.Application.Info.DirectoryPath

        ' The old temp file is deleted first, so a failed download cannot leave the previous
        ' site's icon to be read.
        If My.Computer.FileSystem.FileExists(MyPath + "\" + "icontemp.ico") Then
            System.IO.File.Delete(MyPath + "\icontemp.ico")
        End If

        Application.DoEvents()
        On Error GoTo L2
        ' A failed download goes to L2, which shows default.ico.
        My.Computer.Network.DownloadFile(SiteIconUrl, MyPath + "\icontemp.ico")

        On Error GoTo L0
        SiteIcon1.ImageLocation = MyPath + "\icontemp.ico"
        Application.DoEvents()
        BigSiteIcon.ImageLocation = MyPath + "\icontemp.ico"
        ' The pause lets the picture boxes take the new file before its image is checked.
        Wait(200)
        ' Matching Flags indicate the error image is showing. Any other value means the download
        ' decoded as a picture.
        If SiteIcon1.Image.Flags <> SiteIcon1.ErrorImage.Flags Then

            IconFoundUrl = SiteIconUrl
            Iconbusy = False
            Exit Sub

        End If
' Reached when the download was not a usable image. The file is then read as text, assuming the
' server returned a page instead. The quoted value after the last "href" found becomes the image
' location. L0 is also reached through an error, when no image has loaded yet: that handler is
' closed first, so that the handlers below take the errors of reading the file.
L0:
        ' The pause pumps messages before the same temp file is opened as text.
        On Error GoTo -1
        Wait(100)

        On Error GoTo L2
        FileOpen(1, MyPath + "\icontemp.ico", OpenMode.Input)
        Match = False

        On Error GoTo L1
        ' Each href that has a quote overwrites Dummy, so the last one in the file is used.
        Do While Not EOF(1)
            Input(1, S)
            If InStr(LCase(S), "href") > 0 Then
                XX = InStr(LCase(S), "href")
                S = Mid$(S, XX)
                YY = InStr(S, ControlChars.Quote)
                If YY > 0 Then
                    S = Mid$(S, YY + 1)
                    XX = InStr(S, ControlChars.Quote)
                    S = Mid$(S, 1, XX - 1)
                    Dummy = S
                    Match = True
                End If

            End If

        Loop
        If Match Then SiteIcon1.ImageLocation = Dummy

L1:

        FileClose(1)
        ' An href was found but the picture still shows the error image, so control falls through
        ' to L2 and default.ico. With no href, the converter is tried.
        If Match And SiteIcon1.Image Is SiteIcon1.ErrorImage Then
        Else
            If Match Then IconFoundUrl = SiteIconUrl

            If Match Then

            Else

                If My.Computer.FileSystem.FileExists(MyPath + "\" + "icontemp.bmp") Then
                    System.IO.File.Delete(MyPath + "\icontemp.bmp")
                End If

                Wait(200)
                ' Shell with Wait set to True blocks until IconConvert.exe exits, and its window
                ' stays hidden. The program folder is its argument, and icontemp.bmp is looked for
                ' afterwards.
                Shell(MyPath + "\IconConvert.exe " + MyPath, AppWinStyle.Hide, True)
                Wait(200)

                If My.Computer.FileSystem.FileExists(MyPath + "\" + "icontemp.bmp") Then
                    SiteIcon1.ImageLocation = MyPath + "\icontemp.bmp"
                    Application.DoEvents()
                    BigSiteIcon.ImageLocation = MyPath + "\icontemp.bmp"

                Else
                    SiteIcon1.ImageLocation = MyPath + "\default.ico"
                    BigSiteIcon.ImageLocation = MyPath + "\default.ico"

                End If
            End If
            IconFoundUrl = SiteIconUrl
            Iconbusy = False
            Exit Sub
        End If
' Reached by falling through or by a download or file-open error. The default icon is shown, and
' the address is still marked as handled.
L2:
        SiteIcon1.ImageLocation = MyPath + "\default.ico"
        BigSiteIcon.ImageLocation = MyPath + "\default.ico"
        IconFoundUrl = SiteIconUrl
        Iconbusy = False
        Exit Sub
    End Sub
    ''' <summary>
    ''' Rebuilds the bookmark list from bookmarks.ini. Key 0 of both image lists gets the default
    ''' picture, and each non-empty line fills slot BookIndex starting at 1. A missing file jumps to
    ''' L0. Inside the loop Resume Next lets a missing icon file skip only its own image. Columns
    ''' are added here because callers clear the list first.
    ''' </summary>
    Private Sub DrawBookmarks()
        On Error GoTo L0
        BookIndex = 1
        BookmarkWin.Book1.View = View.LargeIcon
        BookmarkWin.Book1.MultiSelect = False
        BookmarkWin.Book1.HideSelection = False

        BookmarkWin.Book1.HeaderStyle = ColumnHeaderStyle.Clickable

        BookmarkWin.Book1.Columns.Add("Website", 300, HorizontalAlignment.Left)
        BookmarkWin.Book1.Columns.Add("Site URL", 300, HorizontalAlignment.Left)
        BookImage.Images.Add(0, DefaultIconPic.Image)
        BigImageList.Images.Add(0, DefaultIconPic.Image)

        FileOpen(1, My.Application.Info.DirectoryPath + "\bookmarks.ini", OpenMode.Input)

        On Error Resume Next
        Do While Not EOF(1)
            Input(1, S)
            If S <> "" Then
                ' "}" is turned back into "," as each line is read.
                For XX = 1 To Len(S)
                    If Mid$(S, XX, 1) = "}" Then Mid$(S, XX, 1) = ","
                Next
                XX = InStr(S, "|")
                ' The whole restored line, address|title, is kept in the slot for opening and
                ' resaving.
                BookmarkURL(BookIndex) = S
                If XX > 0 Then
                    SiteText = Mid(S, XX + 1)
                    S = Mid$(S, 1, XX - 1)
                Else
                    SiteText = S
                End If

                item = New ListViewItem

                item.Text = SiteText

                item.ImageKey = BookIndex
                item.SubItems.Add(S)
                BookmarkWin.Book1.Items.Add(item)

                ' Icon file N pairs with slot N, as the saving code names them.
                SiteIcon1.ImageLocation = My.Application.Info.DirectoryPath + "/images" + Str(BookIndex) + ".bmp"
                SiteIcon1.Load()

                BookImage.Images.Add(BookIndex, SiteIcon1.Image)
                BigSiteIcon.ImageLocation = My.Application.Info.DirectoryPath + "/images" + Str(BookIndex) + ".bmp"
                BigSiteIcon.Load()
                BigImageList.Images.Add(BookIndex, BigSiteIcon.Image)

                BookIndex = BookIndex + 1

            End If
        Loop

L0:


        FileClose(1)

    End Sub


    ''' <summary>
    ''' Opens a local file in the selected tab. The default icon is shown directly instead of
    ''' calling GetSiteIcon, and nothing is added to history here.
    ''' </summary>
    Private Sub OpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFile.Click
        OpenFileDialog1.InitialDirectory = "c:\"
        OpenFileDialog1.Filter = "html files (*.html)|*.html|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = False
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            S = OpenFileDialog1.FileName
            UrlBox.Text = S
            IconUrl = UrlBox.Text
            SiteIcon1.ImageLocation = MyPath + "\default.ico"
            BigSiteIcon.ImageLocation = MyPath + "\default.ico"
            Select Case TabStrip.SelectedIndex
                Case Is = -1, 0
                    Browser.Navigate(UrlBox.Text)
                Case Is = 1
                    Browser2.Navigate(UrlBox.Text)
                Case Is = 2
                    Browser3.Navigate(UrlBox.Text)
                Case Is = 3
                    Browser4.Navigate(UrlBox.Text)
                Case Is = 4
                    Browser5.Navigate(UrlBox.Text)
                Case Is = 5
                    Browser6.Navigate(UrlBox.Text)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' One-shot timer: the first tick disables it, which ends the loop in Wait.
    ''' </summary>
    Private Sub Delay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Delay.Tick
        Delay.Enabled = False
    End Sub
    ''' <summary>
    ''' Waits about WaitTime milliseconds while still handling events. Clicks and DocumentCompleted
    ''' handlers can run during the wait, which is why GetSiteIcon guards itself with Iconbusy.
    ''' WaitTime must be positive, because Timer.Interval rejects 0.
    ''' </summary>
    Private Sub Wait(ByVal WaitTime As Integer)
        Delay.Interval = WaitTime
        Delay.Enabled = True

        While Delay.Enabled
            Application.DoEvents()

        End While
    End Sub

End Class
