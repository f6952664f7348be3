' Stand-in for IconConvert.exe: reads icontemp.ico in the folder given as its argument and writes
' it beside it as the bitmap icontemp.bmp. When the file is no image, it writes nothing.
Module IconConvert
    Sub Main()
        Dim Folder As String = Trim(Command())
        Dim Picture As Bitmap
        Try
            Try
                Picture = New Icon(IO.Path.Combine(Folder, "icontemp.ico")).ToBitmap()
            Catch
                Picture = New Bitmap(IO.Path.Combine(Folder, "icontemp.ico"))
            End Try
            Picture.Save(IO.Path.Combine(Folder, "icontemp.bmp"), Imaging.ImageFormat.Bmp)
        Catch
        End Try
    End Sub
End Module
