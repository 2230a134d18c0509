Imports System.Drawing.Imaging

<Collection("Settings")>
Public Class TesterTests

    <Fact>
    Public Sub Main_menu_shows_the_selected_face_under_the_pointer()
        Dim f As Form1 = StartForm()
        ' The sheet has a red left column and a blue right column. Each of the six cells gets a
        ' 16x16 square, at offsets 24 to 39, in the Button13 swatch colour.
        Dim sheet As Bitmap = Filled(Color.Blue, 128, 192)
        Using g As Graphics = Graphics.FromImage(sheet)
            g.FillRectangle(Brushes.Red, 0, 0, 64, 192)
            For row As Integer = 0 To 2
                g.FillRectangle(New SolidBrush(f.Button13.BackColor), 24, row * 64 + 24, 16, 16)
                g.FillRectangle(New SolidBrush(f.Button13.BackColor), 88, row * 64 + 24, 16, 16)
            Next
        End Using
        ' The sheet and a lime 256x192 bottom background are set directly, without dialogs, before
        ' sim_main_menu draws into PictureBox20.
        f.PictureBox3.Image = sheet
        f.PictureBox2.Image = Filled(Color.Lime, 256, 192)

        ' With the pointer at (45, 96), the face at (48, 72) is expected red from the left column,
        ' with lime at (48, 96).
        bottom_x = 45
        bottom_y = 96
        f.sim_main_menu()
        Dim frame As Bitmap = CType(f.PictureBox20.Image, Bitmap)
        Assert.Equal(Color.Red.ToArgb, frame.GetPixel(48, 72).ToArgb)
        Assert.Equal(Color.Lime.ToArgb, frame.GetPixel(48, 96).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, frame.GetPixel(128, 72).ToArgb)

        ' Moving the pointer to (0, 0) makes the same pixel (48, 72) show the blue face instead.
        bottom_x = 0
        bottom_y = 0
        f.sim_main_menu()
        frame = CType(f.PictureBox20.Image, Bitmap)
        Assert.Equal(Color.Blue.ToArgb, frame.GetPixel(48, 72).ToArgb)
        f.Close()
    End Sub

    ''' <summary>
    ''' True when two frames agree above the status line, whose clock may have moved on.
    ''' </summary>
    Private Shared Function SameScreen(ByVal a As Bitmap, ByVal b As Bitmap) As Boolean
        ' Only rows 0 to 175 of the 256-wide frame are compared, leaving out the bottom rows that
        ' hold the clock.
        For y As Integer = 0 To 175
            For x As Integer = 0 To 255
                If a.GetPixel(x, y) <> b.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function

    <Fact>
    Public Sub Each_menu_button_gives_its_screen_on_the_next_tick()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage7
        Dim modes() As RadioButton = {f.RadioButton2, f.RadioButton3, f.RadioButton4, f.RadioButton5, f.RadioButton6}
        Dim screens() As Action = {AddressOf f.sim_view_rom, AddressOf f.sim_view_file, AddressOf f.sim_cheat_options, AddressOf f.sim_settings, AddressOf f.sim_enable_cheats}
        For i As Integer = 0 To 4
            modes(i).PerformClick()
            ' The timer's frame is captured first, then the matching sim method redraws directly
            ' so both images can be compared.
            Dim frame As Bitmap = NextFrame(f)
            screens(i)()
            Assert.True(SameScreen(frame, CType(f.PictureBox20.Image, Bitmap)), modes(i).Text)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub The_pointers_row_is_highlighted_and_the_thumb_drags_within_its_track()
        Dim f As Form1 = StartForm()
        ' The highlight is set to FF0000, but the row pixel is expected as (240, 0, 0), not pure
        ' red.
        Enter(f.TextBox10, "FF0000")
        f.ComboBox1.SelectedIndex = 15
        f.TabControl1.SelectedTab = f.TabPage7
        f.RadioButton2.PerformClick()
        NextFrame(f)
        Mouse(f.PictureBox20, "OnMouseMove", 45, 100, MouseButtons.None)
        Dim frame As Bitmap = NextFrame(f)
        ' (230, 110) lies on the pointer's row and must be tinted, while (230, 60) on another row
        ' stays black.
        Assert.Equal(Color.FromArgb(240, 0, 0).ToArgb, frame.GetPixel(230, 110).ToArgb)
        Assert.Equal(Color.Black.ToArgb, frame.GetPixel(230, 60).ToArgb)

        ' A drag from y = 20 to y = 80 moves the thumb by the same 60 pixels.
        Mouse(f.PictureBox20, "OnMouseMove", 250, 20, MouseButtons.Left)
        Mouse(f.PictureBox20, "OnMouseMove", 250, 80, MouseButtons.Left)
        Assert.Equal(60, scroll_bar_y)
        Assert.False(SameScreen(frame, NextFrame(f)))
        ' The thumb is clamped to 0 through 112, whether the pointer goes to the bottom edge at
        ' 191 or to the top at 0.
        Mouse(f.PictureBox20, "OnMouseMove", 250, 191, MouseButtons.Left)
        Assert.Equal(112, scroll_bar_y)
        Mouse(f.PictureBox20, "OnMouseMove", 250, 0, MouseButtons.Left)
        Assert.Equal(0, scroll_bar_y)
        ' Releasing the button must end the drag and clear scroll_bar_move.
        Mouse(f.PictureBox20, "OnMouseUp", 250, 0, MouseButtons.Left)
        Assert.False(scroll_bar_move)
        f.Close()
    End Sub

End Class
