<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Tool = New System.Windows.Forms.ToolStrip
        Me.Back = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItem0 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.Bookmark = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.Preview = New System.Windows.Forms.ToolStripButton
        Me.PageSetup = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.PopUps = New System.Windows.Forms.ToolStripButton
        Me.OpenFile = New System.Windows.Forms.ToolStripButton
        Me.Browser = New System.Windows.Forms.WebBrowser
        Me.Browser2 = New System.Windows.Forms.WebBrowser
        Me.TabStrip = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Browser3 = New System.Windows.Forms.WebBrowser
        Me.Browser4 = New System.Windows.Forms.WebBrowser
        Me.Browser5 = New System.Windows.Forms.WebBrowser
        Me.SiteIcon1 = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.DropDownButt = New System.Windows.Forms.PictureBox
        Me.UrlBox = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SuggestionBox = New System.Windows.Forms.ListBox
        Me.LinkText = New System.Windows.Forms.Label
        Me.BookImage = New System.Windows.Forms.ImageList(Me.components)
        Me.Browser6 = New System.Windows.Forms.WebBrowser
        Me.BigSiteIcon = New System.Windows.Forms.PictureBox
        Me.BookTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BigImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.FadeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DefaultIconPic = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Delay = New System.Windows.Forms.Timer(Me.components)
        Me.Tool.SuspendLayout()
        Me.TabStrip.SuspendLayout()
        CType(Me.SiteIcon1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownButt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BigSiteIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DefaultIconPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(667, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(70, 21)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Go!"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Tool
        '
        Me.Tool.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Back, Me.ToolStripDropDownButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton7, Me.ToolStripButton8, Me.Bookmark, Me.ToolStripSeparator1, Me.ToolStripButton5, Me.ToolStripButton9, Me.ToolStripButton1, Me.ToolStripSeparator2, Me.ToolStripButton6, Me.Preview, Me.PageSetup, Me.ToolStripSeparator3, Me.PopUps, Me.OpenFile})
        Me.Tool.Location = New System.Drawing.Point(0, 0)
        Me.Tool.Name = "Tool"
        Me.Tool.Size = New System.Drawing.Size(968, 25)
        Me.Tool.TabIndex = 4
        Me.Tool.Text = "ToolStrip1"
        '
        'Back
        '
        Me.Back.Image = CType(resources.GetObject("Back.Image"), System.Drawing.Image)
        Me.Back.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Back.Name = "Back"
        Me.Back.Size = New System.Drawing.Size(48, 22)
        Me.Back.Text = "Back"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem0, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10, Me.ToolStripMenuItem11})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton1.Text = "Back"
        Me.ToolStripDropDownButton1.ToolTipText = "Step Back"
        '
        'ToolStripMenuItem0
        '
        Me.ToolStripMenuItem0.Name = "ToolStripMenuItem0"
        Me.ToolStripMenuItem0.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem0.Text = "  "
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem1.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem2.Visible = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem3.Visible = False
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem4.Visible = False
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem5.Visible = False
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem6.Visible = False
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem7.Visible = False
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem8.Visible = False
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem9.Visible = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem10.Visible = False
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripMenuItem11.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(62, 22)
        Me.ToolStripButton2.Text = "Forward"
        Me.ToolStripButton2.ToolTipText = "Go Forward"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripButton3.Text = "Home"
        Me.ToolStripButton3.ToolTipText = "Go Home, Right click to change"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(59, 22)
        Me.ToolStripButton4.Text = "Refresh"
        Me.ToolStripButton4.ToolTipText = "Refresh"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(45, 22)
        Me.ToolStripButton7.Text = "Stop"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton8.Text = "Save"
        '
        'Bookmark
        '
        Me.Bookmark.Image = CType(resources.GetObject("Bookmark.Image"), System.Drawing.Image)
        Me.Bookmark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bookmark.Name = "Bookmark"
        Me.Bookmark.Size = New System.Drawing.Size(74, 22)
        Me.Bookmark.Text = "Bookmarks"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(66, 22)
        Me.ToolStripButton5.Text = "New Tab"
        Me.ToolStripButton5.ToolTipText = "Add a New Tab"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton9.Text = "Tabs"
        Me.ToolStripButton9.ToolTipText = "Toggle between Tabs and Tile view"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(70, 22)
        Me.ToolStripButton1.Text = "Close Tab"
        Me.ToolStripButton1.ToolTipText = "Close selected Tab"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(45, 22)
        Me.ToolStripButton6.Text = "Print"
        '
        'Preview
        '
        Me.Preview.Image = CType(resources.GetObject("Preview.Image"), System.Drawing.Image)
        Me.Preview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(83, 22)
        Me.Preview.Text = "Print Preview"
        '
        'PageSetup
        '
        Me.PageSetup.Image = CType(resources.GetObject("PageSetup.Image"), System.Drawing.Image)
        Me.PageSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetup.Name = "PageSetup"
        Me.PageSetup.Size = New System.Drawing.Size(74, 22)
        Me.PageSetup.Text = "Page Setup"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'PopUps
        '
        Me.PopUps.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.PopUps.Image = CType(resources.GetObject("PopUps.Image"), System.Drawing.Image)
        Me.PopUps.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PopUps.Name = "PopUps"
        Me.PopUps.Size = New System.Drawing.Size(83, 22)
        Me.PopUps.Text = "Pop Ups Blocked"
        Me.PopUps.ToolTipText = "Toggle Pop Up Blocker"
        '
        'OpenFile
        '
        Me.OpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.OpenFile.Image = CType(resources.GetObject("OpenFile.Image"), System.Drawing.Image)
        Me.OpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenFile.Name = "OpenFile"
        Me.OpenFile.Size = New System.Drawing.Size(51, 22)
        Me.OpenFile.Text = "Open File"
        '
        'Browser
        '
        Me.Browser.Location = New System.Drawing.Point(5, 55)
        Me.Browser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Browser.Name = "Browser"
        Me.Browser.ScriptErrorsSuppressed = True
        Me.Browser.Size = New System.Drawing.Size(490, 152)
        Me.Browser.TabIndex = 5
        '
        'Browser2
        '
        Me.Browser2.Location = New System.Drawing.Point(71, 86)
        Me.Browser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Browser2.Name = "Browser2"
        Me.Browser2.Size = New System.Drawing.Size(490, 152)
        Me.Browser2.TabIndex = 6
        Me.Browser2.Visible = False
        '
        'TabStrip
        '
        Me.TabStrip.Controls.Add(Me.TabPage1)
        Me.TabStrip.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabStrip.Location = New System.Drawing.Point(12, 55)
        Me.TabStrip.Name = "TabStrip"
        Me.TabStrip.SelectedIndex = 0
        Me.TabStrip.Size = New System.Drawing.Size(619, 23)
        Me.TabStrip.TabIndex = 7
        Me.TabStrip.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(611, 0)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Browser3
        '
        Me.Browser3.Location = New System.Drawing.Point(129, 157)
        Me.Browser3.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Browser3.Name = "Browser3"
        Me.Browser3.Size = New System.Drawing.Size(490, 152)
        Me.Browser3.TabIndex = 8
        Me.Browser3.Visible = False
        '
        'Browser4
        '
        Me.Browser4.Location = New System.Drawing.Point(580, 98)
        Me.Browser4.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Browser4.Name = "Browser4"
        Me.Browser4.Size = New System.Drawing.Size(140, 151)
        Me.Browser4.TabIndex = 9
        Me.Browser4.Visible = False
        '
        'Browser5
        '
        Me.Browser5.Location = New System.Drawing.Point(575, 84)
        Me.Browser5.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Browser5.Name = "Browser5"
        Me.Browser5.Size = New System.Drawing.Size(116, 132)
        Me.Browser5.TabIndex = 10
        Me.Browser5.Visible = False
        '
        'SiteIcon1
        '
        Me.SiteIcon1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SiteIcon1.ErrorImage = CType(resources.GetObject("SiteIcon1.ErrorImage"), System.Drawing.Image)
        Me.SiteIcon1.InitialImage = Nothing
        Me.SiteIcon1.Location = New System.Drawing.Point(5, 30)
        Me.SiteIcon1.Name = "SiteIcon1"
        Me.SiteIcon1.Size = New System.Drawing.Size(16, 16)
        Me.SiteIcon1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SiteIcon1.TabIndex = 11
        Me.SiteIcon1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "bear.ico")
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.AllowDrop = True
        Me.ListView1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HotTracking = True
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(25, 27)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(594, 282)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.Visible = False
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'DropDownButt
        '
        Me.DropDownButt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DropDownButt.Image = CType(resources.GetObject("DropDownButt.Image"), System.Drawing.Image)
        Me.DropDownButt.Location = New System.Drawing.Point(620, 27)
        Me.DropDownButt.Name = "DropDownButt"
        Me.DropDownButt.Size = New System.Drawing.Size(31, 21)
        Me.DropDownButt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.DropDownButt.TabIndex = 13
        Me.DropDownButt.TabStop = False
        '
        'UrlBox
        '
        Me.UrlBox.BackColor = System.Drawing.Color.Azure
        Me.UrlBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UrlBox.Location = New System.Drawing.Point(25, 27)
        Me.UrlBox.Name = "UrlBox"
        Me.UrlBox.Size = New System.Drawing.Size(565, 20)
        Me.UrlBox.TabIndex = 14
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Timer2
        '
        Me.Timer2.Interval = 200
        '
        'SuggestionBox
        '
        Me.SuggestionBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuggestionBox.FormattingEnabled = True
        Me.SuggestionBox.ItemHeight = 14
        Me.SuggestionBox.Location = New System.Drawing.Point(25, 56)
        Me.SuggestionBox.Name = "SuggestionBox"
        Me.SuggestionBox.Size = New System.Drawing.Size(535, 102)
        Me.SuggestionBox.TabIndex = 15
        Me.SuggestionBox.Visible = False
        '
        'LinkText
        '
        Me.LinkText.BackColor = System.Drawing.Color.Azure
        Me.LinkText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LinkText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkText.Location = New System.Drawing.Point(5, 479)
        Me.LinkText.Name = "LinkText"
        Me.LinkText.Size = New System.Drawing.Size(610, 18)
        Me.LinkText.TabIndex = 18
        Me.LinkText.Text = "Bear"
        '
        'BookImage
        '
        Me.BookImage.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.BookImage.ImageSize = New System.Drawing.Size(16, 16)
        Me.BookImage.TransparentColor = System.Drawing.Color.Transparent
        '
        'Browser6
        '
        Me.Browser6.Location = New System.Drawing.Point(277, 181)
        Me.Browser6.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Browser6.Name = "Browser6"
        Me.Browser6.Size = New System.Drawing.Size(203, 137)
        Me.Browser6.TabIndex = 19
        Me.Browser6.Visible = False
        '
        'BigSiteIcon
        '
        Me.BigSiteIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BigSiteIcon.ErrorImage = CType(resources.GetObject("BigSiteIcon.ErrorImage"), System.Drawing.Image)
        Me.BigSiteIcon.InitialImage = CType(resources.GetObject("BigSiteIcon.InitialImage"), System.Drawing.Image)
        Me.BigSiteIcon.Location = New System.Drawing.Point(529, 30)
        Me.BigSiteIcon.Name = "BigSiteIcon"
        Me.BigSiteIcon.Size = New System.Drawing.Size(24, 24)
        Me.BigSiteIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BigSiteIcon.TabIndex = 20
        Me.BigSiteIcon.TabStop = False
        Me.BigSiteIcon.Visible = False
        '
        'BookTimer
        '
        Me.BookTimer.Interval = 200
        '
        'BigImageList
        '
        Me.BigImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.BigImageList.ImageSize = New System.Drawing.Size(24, 24)
        Me.BigImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'FadeTimer
        '
        '
        'DefaultIconPic
        '
        Me.DefaultIconPic.Image = CType(resources.GetObject("DefaultIconPic.Image"), System.Drawing.Image)
        Me.DefaultIconPic.Location = New System.Drawing.Point(639, 58)
        Me.DefaultIconPic.Name = "DefaultIconPic"
        Me.DefaultIconPic.Size = New System.Drawing.Size(16, 16)
        Me.DefaultIconPic.TabIndex = 21
        Me.DefaultIconPic.TabStop = False
        Me.DefaultIconPic.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "html"
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Delay
        '
        Me.Delay.Interval = 200
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 506)
        Me.Controls.Add(Me.DefaultIconPic)
        Me.Controls.Add(Me.UrlBox)
        Me.Controls.Add(Me.SuggestionBox)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.BigSiteIcon)
        Me.Controls.Add(Me.LinkText)
        Me.Controls.Add(Me.DropDownButt)
        Me.Controls.Add(Me.SiteIcon1)
        Me.Controls.Add(Me.Browser5)
        Me.Controls.Add(Me.Browser4)
        Me.Controls.Add(Me.Browser3)
        Me.Controls.Add(Me.TabStrip)
        Me.Controls.Add(Me.Browser2)
        Me.Controls.Add(Me.Browser)
        Me.Controls.Add(Me.Tool)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Browser6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Firefly"
        Me.Tool.ResumeLayout(False)
        Me.Tool.PerformLayout()
        Me.TabStrip.ResumeLayout(False)
        CType(Me.SiteIcon1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownButt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BigSiteIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DefaultIconPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Tool As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Browser As System.Windows.Forms.WebBrowser
    Friend WithEvents Browser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents TabStrip As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Browser3 As System.Windows.Forms.WebBrowser
    Friend WithEvents Browser4 As System.Windows.Forms.WebBrowser
    Friend WithEvents Browser5 As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Back As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Preview As System.Windows.Forms.ToolStripButton
    Friend WithEvents PageSetup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents DropDownButt As System.Windows.Forms.PictureBox
    Friend WithEvents UrlBox As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SuggestionBox As System.Windows.Forms.ListBox
    Friend WithEvents LinkText As System.Windows.Forms.Label
    Friend WithEvents SiteIcon1 As System.Windows.Forms.PictureBox
    Friend WithEvents Bookmark As System.Windows.Forms.ToolStripButton
    Friend WithEvents BookImage As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Browser6 As System.Windows.Forms.WebBrowser
    Friend WithEvents BigSiteIcon As System.Windows.Forms.PictureBox
    Friend WithEvents BookTimer As System.Windows.Forms.Timer
    Friend WithEvents BigImageList As System.Windows.Forms.ImageList
    Friend WithEvents FadeTimer As System.Windows.Forms.Timer
    Friend WithEvents DefaultIconPic As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Delay As System.Windows.Forms.Timer
    Friend WithEvents PopUps As System.Windows.Forms.ToolStripButton

End Class
