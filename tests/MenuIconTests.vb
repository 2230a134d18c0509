Imports System.Drawing.Imaging

<Collection("Settings")>
Public Class MenuIconTests

    ''' <summary>
    ''' Each index i belongs to the cell at column i Mod 2 and row i \ 2. This gives the tl, tr, ml,
    ''' mr, bl, br order that Sheet fills and that the tile boxes are checked against.
    ''' </summary>
    Private Shared ReadOnly Cells() As Color = {Color.Red, Color.Lime, Color.Blue, Color.Yellow, Color.Cyan, Color.Orange}

    ''' <summary>
    ''' A 128x192 sheet with one colour in each 64x64 cell, in the order tl, tr, ml, mr, bl, br.
    ''' </summary>
    Friend Shared Function Sheet(ByVal cell As Integer) As String
        Dim bmp As New Bitmap(cell * 2, cell * 3)
        Using g As Graphics = Graphics.FromImage(bmp)
            For i As Integer = 0 To 5
                ' Worked example with cell = 64: i = 3 lands at (64, 64), the mr cell, and i = 4
                ' lands at (0, 128), the bl cell.
                g.FillRectangle(New SolidBrush(Cells(i)), (i Mod 2) * cell, (i \ 2) * cell, cell, cell)
            Next
        End Using
        Return Picture(bmp, ImageFormat.Png, "sheet.png")
    End Function

    ''' <summary>
    ''' A picture that is transparent in its left half and white in its right half.
    ''' </summary>
    Friend Shared Function HalfClear() As String
        Dim bmp As New Bitmap(64, 64)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' A new Bitmap starts fully transparent, so only columns 32 to 63 become white and
            ' columns 0 to 31 keep zero alpha.
            g.FillRectangle(Brushes.White, 32, 0, 32, 64)
        End Using
        Return Picture(bmp, ImageFormat.Png, "half.png")
    End Function

    <Fact>
    Public Sub Load_menu_bitmap_cuts_the_sheet_and_a_tile_click_replaces_its_cell()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage2
        ' Sheet(64) yields a 128x192 picture, so each of the six 64x64 cells maps onto one tile.
        Answer(Sub() f.Button12.PerformClick(), Choose(Sheet(64)))
        Dim tiles() As PictureBox = {f.PictureBox4, f.PictureBox5, f.PictureBox6, f.PictureBox7, f.PictureBox8, f.PictureBox9}
        For i As Integer = 0 To 5
            Assert.Equal(Cells(i).ToArgb, At(tiles(i), 32, 32))
            ' Each check samples a cell centre. For i = 5 it reads (96, 160) in the sheet preview
            ' and (32, 32) in the tile.
            Assert.Equal(Cells(i).ToArgb, At(f.PictureBox3, (i Mod 2) * 64 + 32, (i \ 2) * 64 + 32))
        Next

        ' PictureBox8 is the fifth tile, the bl cell spanning x 0 to 63 and y 128 to 191. After
        ' HalfClear is placed there, cyan should still show at x = 10 through the clear half,
        ' white should show at x = 50, and the orange br cell at x = 100 must be untouched.
        Answer(Sub() Raise(f.PictureBox8, "OnClick", EventArgs.Empty), Choose(HalfClear()))
        Assert.Equal(Color.Cyan.ToArgb, At(f.PictureBox3, 10, 160))
        Assert.Equal(Color.White.ToArgb, At(f.PictureBox3, 50, 160))
        Assert.Equal(Color.Orange.ToArgb, At(f.PictureBox3, 100, 160))
        f.Close()
    End Sub

    <Fact>
    Public Sub Import_background_lays_the_tiles_over_slices_of_the_bottom_background()
        Dim f As Form1 = StartForm()
        ' The 256x192 lime picture goes in through Button3 first, so Button14 has a bottom
        ' background to slice under the tiles.
        Answer(Sub() f.Button3.PerformClick(), Choose(Picture(Filled(Color.Lime, 256, 192), ImageFormat.Bmp, "bottom.bmp")))
        f.TabControl1.SelectedTab = f.TabPage2
        Answer(Sub() Raise(f.PictureBox4, "OnClick", EventArgs.Empty), Choose(HalfClear()))
        f.Button14.PerformClick()
        ' At (10, 10) the top-left tile is clear, so the lime slice beneath it is expected.
        Assert.Equal(Color.Lime.ToArgb, At(f.PictureBox3, 10, 10))
        Assert.Equal(Color.White.ToArgb, At(f.PictureBox3, 50, 10))
        f.Close()
    End Sub

    <Fact>
    Public Sub Erase_background_lays_the_tiles_over_the_transparent_colour()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage2
        Answer(Sub() Raise(f.PictureBox4, "OnClick", EventArgs.Empty), Choose(HalfClear()))
        f.Button15.PerformClick()
        ' With no background slice, the clear half of the tile is expected to show magenta.
        Assert.Equal(Color.Magenta.ToArgb, At(f.PictureBox3, 10, 10))
        Assert.Equal(Color.White.ToArgb, At(f.PictureBox3, 50, 10))
        f.Close()
    End Sub

    <Fact>
    Public Sub Transparent_colour_comes_from_the_dialog_the_box_or_a_pick()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage2
        ' The shared helper gets this page's swatch button, its text box and a reader for the
        ' stored menu-icon transparency string.
        ChooseColour(f, f.Button13, f.TextBox11, Function() _MenuIconTransparency)

        Answer(Sub() f.Button12.PerformClick(), Choose(Sheet(64)))
        ' (100, 160) falls in the orange br cell, so the picked colour is expected as FFA500, the
        ' RGB hex of Color.Orange.
        Mouse(f.PictureBox3, "OnMouseUp", 100, 160, MouseButtons.Left)
        Assert.Equal("FFA500", _MenuIconTransparency)
        Assert.Equal("FFA500", f.TextBox11.Text)
        f.Close()
    End Sub

End Class
