Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Loads a top and a bottom background through Button2 and Button3. It checks that each ends up in
''' its picture box at 256 by 192 in the colour it was drawn with, and that the next tester frame
''' shows the bottom one. It then saves the skin into a new folder and reads both bitmaps back from
''' there.
''' </summary>
<Collection("Settings")>
Public Class BackgroundTests

    <Fact>
    Public Sub Load_top_and_bottom_images_fill_the_screens_and_are_saved()
        Dim f As Form1 = StartForm()
        Answer(Sub() f.Button2.PerformClick(), Choose(Picture(Filled(Color.Red, 512, 384), ImageFormat.Png, "top.png")))
        Answer(Sub() f.Button3.PerformClick(), Choose(Picture(Filled(Color.Lime, 256, 192), ImageFormat.Bmp, "bottom.bmp")))
        ' The top file was written at 512 by 384, yet PictureBox1 holds 256 by 192, so loading
        ' resizes the picture to the screen size.
        Assert.Equal(New Size(256, 192), f.PictureBox1.Image.Size)
        Assert.Equal(Color.Red.ToArgb, CType(f.PictureBox1.Image, Bitmap).GetPixel(128, 96).ToArgb)
        Assert.Equal(New Size(256, 192), f.PictureBox2.Image.Size)
        Assert.Equal(Color.Lime.ToArgb, CType(f.PictureBox2.Image, Bitmap).GetPixel(128, 96).ToArgb)
        Assert.Equal(Color.Lime.ToArgb, NextFrame(f).GetPixel(128, 20).ToArgb)

        Dim folder As String = NewFolder()
        f.FolderBrowserDialog1.SelectedPath = folder
        ' FolderBrowserDialog1 already points at the new folder, so accepting it makes Button4
        ' write top.bmp and bottom.bmp there.
        Answer(Sub() f.Button4.PerformClick(), AddressOf Accept)
        Using top As New Bitmap(Path.Combine(folder, "top.bmp")), bottom As New Bitmap(Path.Combine(folder, "bottom.bmp"))
            Assert.Equal(Color.Red.ToArgb, top.GetPixel(128, 96).ToArgb)
            Assert.Equal(Color.Lime.ToArgb, bottom.GetPixel(128, 96).ToArgb)
        End Using
        f.Close()
    End Sub

End Class
