''' <summary>
''' Works the cheat icon tab, with PictureBox16 holding a sheet of 16-pixel cells two wide and three
''' high and the six tiles each showing one cell. A sheet loads through Button16, a tile click
''' replaces that tile's cell, and Button19 erases the background. The transparent colour is set by
''' dialog, by text box or by a click on the sheet.
''' </summary>
<Collection("Settings")>
Public Class CheatIconTests

    <Fact>
    Public Sub Load_cheat_bitmap_cuts_the_icon_and_a_tile_click_replaces_its_cell()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage3
        Answer(Sub() f.Button16.PerformClick(), Choose(MenuIconTests.Sheet(16)))
        Dim tiles() As PictureBox = {f.PictureBox10, f.PictureBox11, f.PictureBox12, f.PictureBox13, f.PictureBox14, f.PictureBox15}
        For i As Integer = 0 To 5
            ' Tile i shows the cell at column i Mod 2 and row i \ 2, so i = 3 is compared with the
            ' sheet's pixel (24, 24).
            Assert.Equal(At(f.PictureBox16, (i Mod 2) * 16 + 8, (i \ 2) * 16 + 8), At(tiles(i), 8, 8))
        Next
        Assert.Equal(Color.Orange.ToArgb, At(f.PictureBox15, 8, 8))

        Answer(Sub() Raise(f.PictureBox10, "OnClick", EventArgs.Empty), Choose(MenuIconTests.HalfClear()))
        ' Only the top-left cell changes: x = 2 and x = 13 take the new picture's colours, while
        ' (24, 8) and (8, 24) in the neighbouring cells keep the sheet's lime and blue.
        Assert.Equal(Color.Red.ToArgb, At(f.PictureBox16, 2, 8))
        Assert.Equal(Color.White.ToArgb, At(f.PictureBox16, 13, 8))
        Assert.Equal(Color.Lime.ToArgb, At(f.PictureBox16, 24, 8))
        Assert.Equal(Color.Blue.ToArgb, At(f.PictureBox16, 8, 24))
        f.Close()
    End Sub

    <Fact>
    Public Sub Erase_background_lays_the_tiles_over_the_transparent_colour()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage3
        Answer(Sub() Raise(f.PictureBox11, "OnClick", EventArgs.Empty), Choose(MenuIconTests.HalfClear()))
        f.Button19.PerformClick()
        ' PictureBox11's cell starts at x = 16, so after the erase x = 18 shows Button18's colour
        ' while x = 29 stays white.
        Assert.Equal(f.Button18.BackColor.ToArgb, At(f.PictureBox16, 18, 8))
        Assert.Equal(Color.White.ToArgb, At(f.PictureBox16, 29, 8))
        f.Close()
    End Sub

    <Fact>
    Public Sub Transparent_colour_comes_from_the_dialog_the_box_or_a_pick()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage3
        ChooseColour(f, f.Button18, f.TextBox12, Function() _CheatIconTransparency)

        Answer(Sub() f.Button16.PerformClick(), Choose(MenuIconTests.Sheet(16)))
        ' Point (24, 40) lies in column 1, row 2, the orange cell PictureBox15 shows, so releasing
        ' the left button there stores FFA500.
        Mouse(f.PictureBox16, "OnMouseUp", 24, 40, MouseButtons.Left)
        Assert.Equal("FFA500", _CheatIconTransparency)
        Assert.Equal("FFA500", f.TextBox12.Text)
        f.Close()
    End Sub

End Class
