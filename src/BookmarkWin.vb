''' <summary>
''' Bookmark dialog whose buttons each set a different DialogResult for the caller to read: OK, No
''' for Remove, Yes for AddBook, and Cancel. OK and Remove copy the focused item's second-column
''' text into the shared Message, and Remove also stores its index in SelectItem. Other handlers
''' switch the list's view, re-sort it on column clicks, and search it.
''' </summary>
Public Class BookmarkWin


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        On Error GoTo L0
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' If no item is focused this line raises an error and control jumps to L0, so the dialog
        ' still returns OK but Message keeps its earlier value.
        Message = Book1.FocusedItem.SubItems(1).Text
L0:
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        On Error GoTo L0
        ' An error here leaves both Message and SelectItem unchanged, while DialogResult is
        ' already No.
        Message = Book1.FocusedItem.SubItems(1).Text
        SelectItem = Book1.FocusedItem.Index
L0:
    End Sub

    Private Sub AddBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBook.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BookmarkWin_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' BookViewIcon records the mode just applied, so each click switches to the other mode.
        If BookViewIcon Then
            BookViewIcon = False
            Book1.View = View.Details
            Button2.Text = "View List"
        Else
            BookViewIcon = True
            Book1.View = View.LargeIcon
            Button2.Text = "View Icons"
        End If
    End Sub
    Private Sub Book1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Book1.ColumnClick
        ' SortDir is one flag for all columns, so successive clicks alternate ascending and
        ' descending even when a different column is clicked.
        If SortDir Then
            Book1.ListViewItemSorter = New ListViewItemComparer(e.Column, SortOrder.Ascending)
            SortDir = False
        Else
            Book1.ListViewItemSorter = New ListViewItemComparer(e.Column, SortOrder.Descending)
            SortDir = True
        End If
    End Sub
    Private Sub BookmarkWin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both the search text and the item text are lowercased, so matching ignores case; InStr
        ' returns 0 when S is absent.
        S = LCase(SearchTextBox.Text)
        Dim i As Integer
        ' Checks items 0 to BookIndex-2; with BookIndex 5 that is items 0 to 3. Book1 has
        ' MultiSelect off, so only the last match stays selected.
        For i = 1 To (BookIndex - 1)
            If InStr(LCase(Book1.Items.Item(i - 1).Text), S) > 0 Then
                Book1.Items.Item(i - 1).Selected = True
                Book1.Items.Item(i - 1).EnsureVisible()
            End If

            If InStr(LCase(Book1.Items.Item(i - 1).SubItems.Item(1).Text), S) > 0 Then
                Book1.Items.Item(i - 1).Selected = True
                Book1.Items.Item(i - 1).EnsureVisible()
            End If
        Next i
    End Sub


    Private Sub Book1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Book1.DoubleClick
        ' Double-click reuses the OK path, so it gives the same result and Message.
        OK_Button_Click(sender, e)
    End Sub
End Class
