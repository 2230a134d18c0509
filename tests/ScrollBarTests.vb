Imports System.Drawing.Imaging

<Collection("Settings")>
Public Class ScrollBarTests

    ''' <summary>
    ''' An 8x64 scroll bar picture, red above and blue below the middle.
    ''' </summary>
    Private Shared Function Bar() As String
        ' The picture starts blue, and rows 0 to 31 are then overdrawn red, leaving rows 32 to 63
        ' blue.
        Dim bmp As Bitmap = Filled(Color.Blue, 8, 64)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.FillRectangle(Brushes.Red, 0, 0, 8, 32)
        End Using
        Return Picture(bmp, ImageFormat.Png, "bar.png")
    End Function

    <Fact>
    Public Sub Load_scroll_bitmap_fills_the_bar_and_its_preview()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage4
        Answer(Sub() f.Button17.PerformClick(), Choose(Bar()))
        For Each box As PictureBox In {f.PictureBox18, f.PictureBox17}
            ' Rows 10 and 50 sit in the red and blue halves of both boxes.
            Assert.Equal(Color.Red.ToArgb, At(box, 4, 10))
            Assert.Equal(Color.Blue.ToArgb, At(box, 4, 50))
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub A_new_thumb_fills_the_top_48_rows_over_the_transparent_colour()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage4
        ' The full lime 8x64 thumb is expected to cover only the top 48 rows. Row 20 should be
        ' lime and row 56 should show the Button20 swatch colour.
        Answer(Sub() Raise(f.PictureBox17, "OnClick", EventArgs.Empty), Choose(Picture(Filled(Color.Lime, 8, 64), ImageFormat.Png, "thumb.png")))
        Assert.Equal(Color.Lime.ToArgb, At(f.PictureBox18, 4, 20))
        Assert.Equal(f.Button20.BackColor.ToArgb, At(f.PictureBox18, 4, 56))
        f.Close()
    End Sub

    <Fact>
    Public Sub Erase_background_lays_the_thumb_over_the_transparent_colour()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage4
        Answer(Sub() Raise(f.PictureBox17, "OnClick", EventArgs.Empty), Choose(Picture(Filled(Color.Lime, 8, 64), ImageFormat.Png, "thumb.png")))
        ' Setting the transparency to blue makes the erased area at row 56 distinguishable from
        ' the lime thumb.
        Enter(f.TextBox13, "0000FF")
        f.Button21.PerformClick()
        Assert.Equal(Color.Lime.ToArgb, At(f.PictureBox18, 4, 20))
        Assert.Equal(Color.Blue.ToArgb, At(f.PictureBox18, 4, 56))
        ' The preview must hold the same Bitmap object as _ScrollBarImage, not a copy.
        Assert.Same(f.PictureBox18.Image, _ScrollBarImage)
        f.Close()
    End Sub

    <Fact>
    Public Sub Transparent_colour_comes_from_the_dialog_the_box_or_a_pick()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage4
        ChooseColour(f, f.Button20, f.TextBox13, Function() _ScrollBarTransparency)

        Answer(Sub() f.Button17.PerformClick(), Choose(Bar()))
        ' Row 60 is in the blue half of Bar, so the pick should store 0000FF.
        Mouse(f.PictureBox18, "OnMouseUp", 4, 60, MouseButtons.Left)
        Assert.Equal("0000FF", _ScrollBarTransparency)
        Assert.Equal("0000FF", f.TextBox13.Text)
        f.Close()
    End Sub

End Class
