''' <summary>
''' Builds icons and pictures in memory, serves them as a site's favicon.ico and checks what the
''' form's site icon boxes end up showing: a real icon, an HTML page linking to an image, a bitmap
''' the box cannot show, and no icon at all. Shown reads the centre pixel of a box's image, so a
''' one-color picture compares by its ARGB value. IconFile and Picture are also used by HistoryTests
''' to write history icon files.
''' </summary>
Public Class IconTests
    ''' <summary>A 16 by 16 icon file of one color, 32 bits a pixel.</summary>
    Shared Function IconFile(ByVal color As Drawing.Color) As Byte()
        Dim Data As New IO.MemoryStream
        Dim Out As New IO.BinaryWriter(Data)
        ' Icon directory header: reserved 0, type 1 for an icon, one image; then one 16-byte entry
        ' for a 16 by 16 image with no palette.
        For Each Value As Short In {0, 1, 1}
            Out.Write(Value)
        Next
        Out.Write(New Byte() {16, 16, 0, 0})
        ' Bytes in the image are 40 header + 16×16×4 = 1024 pixel bytes + 64 mask bytes; the
        ' offset 22 is the 6-byte header plus the 16-byte entry.
        Out.Write(CShort(1)) : Out.Write(CShort(32)) : Out.Write(40 + 1024 + 64) : Out.Write(22)
        ' Bitmap header of size 40 with height 32, twice 16, because an icon's height counts the
        ' color rows and the mask rows; the 24 zero bytes after it fill the header to 40 bytes.
        Out.Write(40) : Out.Write(16) : Out.Write(32) : Out.Write(CShort(1)) : Out.Write(CShort(32))
        Out.Write(New Byte(23) {})
        For Pixel As Integer = 1 To 256
            Out.Write(color.ToArgb)
        Next
        ' The 64-byte AND mask is 16 rows of 4 bytes; zero bits leave every pixel shown.
        Out.Write(New Byte(63) {})
        Return Data.ToArray
    End Function

    ''' <summary>A 16 by 16 picture of one color in the given format.</summary>
    Shared Function Picture(ByVal color As Drawing.Color, ByVal format As Drawing.Imaging.ImageFormat) As Byte()
        Dim Image As New Drawing.Bitmap(16, 16, Drawing.Imaging.PixelFormat.Format24bppRgb)
        Drawing.Graphics.FromImage(Image).Clear(color)
        Dim Data As New IO.MemoryStream
        Image.Save(Data, format)
        Return Data.ToArray
    End Function

    Shared Function Shown(ByVal firefly As Harness, ByVal box As PictureBox) As Integer
        ' An opaque color's ARGB is never 0 since its alpha byte is 255, so 0 can mean no image
        ' without colliding with a color.
        Return firefly.Ui(Function() If(box.Image Is Nothing, 0, CType(box.Image, Drawing.Bitmap).GetPixel(8, 8).ToArgb))
    End Function

    <Fact>
    Public Sub TheFaviconIsShownAndTheSameSiteAgainKeepsItWithoutANewDownload()
        Harness.FirstRun()
        Harness.Serve("/fav.com/favicon.ico", IconFile(Drawing.Color.Red))
        Dim First As String = Harness.Page("/fav.com/one.html", "One")
        Dim Second As String = Harness.Page("/fav.com/two.html", "Two")
        Using Firefly As New Harness()
            HistoryTests.Visit(Firefly, First)
            Assert.True(Firefly.WaitFor(Function() Shown(Firefly, Firefly.Form.SiteIcon1) = Drawing.Color.Red.ToArgb And Shown(Firefly, Firefly.Form.BigSiteIcon) = Drawing.Color.Red.ToArgb))
            HistoryTests.Visit(Firefly, Second)
            Assert.Equal(Drawing.Color.Red.ToArgb, Shown(Firefly, Firefly.Form.SiteIcon1))
            ' One download across two pages of fav.com: the second page keeps the icon it already
            ' has.
            Assert.Equal(1, Harness.Hits("/fav.com/favicon.ico"))
        End Using
    End Sub

    <Fact>
    Public Sub APageInPlaceOfTheFaviconGivesTheImageOfItsLastHref()
        Harness.FirstRun()
        Dim Blue As String = Harness.Serve("/blue.png", Picture(Drawing.Color.Blue, Drawing.Imaging.ImageFormat.Png))
        ' The stylesheet href comes before the icon href, so taking the first href would give
        ' style.css; the test expects the image of the last one.
        Harness.Serve("/href.com/favicon.ico", Text.Encoding.UTF8.GetBytes("<html><head>" & vbLf & "<link rel=""stylesheet"" href=""style.css"">" & vbLf & "<link rel=""icon"" href=""" & Blue & """>" & vbLf & "</head></html>"))
        Dim Address As String = Harness.Page("/href.com/page.html", "Href")
        Using Firefly As New Harness()
            HistoryTests.Visit(Firefly, Address)
            Assert.Equal(Blue, Firefly.Ui(Function() Firefly.Form.SiteIcon1.ImageLocation))
            Assert.True(Firefly.WaitFor(Function() Shown(Firefly, Firefly.Form.SiteIcon1) = Drawing.Color.Blue.ToArgb))
        End Using
    End Sub

    <Fact>
    Public Sub AFaviconThatShowsNoImageGoesThroughIconConvert()
        Harness.FirstRun()
        ' A bitmap with no resolution has the flags of the error image, so it counts as no image.
        Dim Bitmap As Byte() = Picture(Drawing.Color.Lime, Drawing.Imaging.ImageFormat.Bmp)
        ' Bytes 38 to 45 of a BMP file are the horizontal and vertical pixels per meter (the
        ' 14-byte file header plus offset 24 of the info header); zeroing them leaves a bitmap
        ' with no resolution.
        Array.Clear(Bitmap, 38, 8)
        Harness.Serve("/convert.com/favicon.ico", Bitmap)
        Dim Address As String = Harness.Page("/convert.com/page.html", "Convert")
        Using Firefly As New Harness()
            HistoryTests.Visit(Firefly, Address)
            ' The shown path ends with icontemp.bmp, written into Harness.Folder, instead of the
            ' favicon URL.
            Assert.EndsWith("icontemp.bmp", Firefly.Ui(Function() Firefly.Form.SiteIcon1.ImageLocation))
            Assert.True(IO.File.Exists(IO.Path.Combine(Harness.Folder, "icontemp.bmp")))
            Assert.True(Firefly.WaitFor(Function() Shown(Firefly, Firefly.Form.SiteIcon1) = Drawing.Color.Lime.ToArgb))
        End Using
    End Sub

    <Fact>
    Public Sub ASiteWithNoIconGetsTheDefaultIcon()
        Harness.FirstRun()
        Dim Address As String = Harness.Page("/none.com/page.html", "None")
        Using Firefly As New Harness()
            HistoryTests.Visit(Firefly, Address)
            Assert.EndsWith("default.ico", Firefly.Ui(Function() Firefly.Form.SiteIcon1.ImageLocation))
        End Using
    End Sub
End Class
