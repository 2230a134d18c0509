' Handles the scroll-bar image editor and the simulator preview tab of the form. The scroll-bar
' handlers build an 8×64 bitmap from a fill colour held in Button20 and an optional overlay image
' held in PictureBox17, and keep the result in _ScrollBarImage, sb_bmp and PictureBox18. The
' simulator runs on shared fields: sim_mode picks which sim_ routine Timer1 calls, and
' simulator_on and simulator_load decide whether it calls one at all. The PictureBox20 mouse
' handlers update bottom_x, bottom_y, scroll_bar_y and the drag fields that those routines read.
' Button22 calls the same routines directly with fixed values to save one screenshot, all six, or
' a 792×602 collage.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Loads any image file and squeezes it into an 8×64 24-bit bitmap with bicubic sampling, so a
    ''' source of any size or aspect ends up at exactly the scroll-bar size.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim the_file As String = OpenFileDialog1.FileName
            Dim i1 As Image = GetImageFromFile(the_file)
            Dim nBmp As New Bitmap(8, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            Dim g As Graphics = Graphics.FromImage(nBmp)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(i1, 0, 0, 8, 64)
            g.Dispose()
            ' The clone, not nBmp itself, becomes both _ScrollBarImage and PictureBox18's image,
            ' so later drawing into PictureBox18.Image also changes _ScrollBarImage.
            _ScrollBarImage = CType(nBmp.Clone, Bitmap)
            PictureBox18.Image = _ScrollBarImage
            ' Copies the result pixel for pixel into a fresh bitmap for PictureBox17; the source
            ' and destination rectangles are both 8×64, so there is no scaling.
            Dim startingBitmap As Bitmap = New Bitmap(PictureBox18.Image)
            Dim scaled_bmp As New Bitmap(8, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            Dim graphicsObj As Graphics = Graphics.FromImage(scaled_bmp)
            Dim rect As New Rectangle(0, 0, 8, 64)
            Dim destRect As New Rectangle(0, 0, 8, 64)
            graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
            PictureBox17.Image = scaled_bmp
            graphicsObj.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the scroll bar as a solid fill of Button20's colour, then paints PictureBox17's
    ''' overlay on top. bmp becomes PictureBox18.Image and _ScrollBarImage at once, so the final
    ''' draw into PictureBox18.Image below also lands in _ScrollBarImage.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Dim bmp As New Bitmap(8, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.FillRectangle(New SolidBrush(Button20.BackColor), New Rectangle(0, 0, 8, 64))
        PictureBox18.Image = bmp
        _ScrollBarImage = bmp
        g.Dispose()
        ' sb_bmp keeps a separate plain-fill copy, which serves as the background each time an
        ' overlay is composited.
        Dim startingBitmap As Bitmap = New Bitmap(PictureBox18.Image)
        Dim scaled_bmp As New Bitmap(8, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim graphicsObj As Graphics = Graphics.FromImage(scaled_bmp)
        Dim rect As New Rectangle(0, 0, 8, 64)
        Dim destRect As New Rectangle(0, 0, 8, 64)
        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
        sb_bmp = scaled_bmp
        graphicsObj.Dispose()

        ' Needs PictureBox17 to already hold an image. It is scaled to 8×64 over a clone of the
        ' plain fill, so sb_bmp itself is left unmodified.
        Dim startingBitmap2 As Bitmap = CType(PictureBox17.Image, Bitmap)
        Dim bmp2 As Bitmap = CType(sb_bmp.Clone, Bitmap)
        g = Graphics.FromImage(bmp2)
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        g.DrawImage(startingBitmap2, 0, 0, 8, 64)
        g.Dispose()
        startingBitmap2 = New Bitmap(bmp2)

        ' The composite is drawn 1:1 into the bitmap that PictureBox18 already shows, which is the
        ' same object as bmp and _ScrollBarImage.
        Dim scaled_bmp2 As Bitmap = CType(PictureBox18.Image, Bitmap)
        graphicsObj = Graphics.FromImage(scaled_bmp2)
        destRect = New Rectangle(0, 0, 8, 64)
        rect = New Rectangle(0, 0, 8, 64)
        graphicsObj.DrawImage(startingBitmap2, destRect, rect, GraphicsUnit.Pixel)
        graphicsObj.Dispose()

        PictureBox18.Image = scaled_bmp2

    End Sub


    ''' <summary>
    ''' Picks the fill colour. The dialog opens on the current colour, and the choice is stored as
    ''' hex text in _ScrollBarTransparency and shown in TextBox13 for editing.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        ColorDialog1.Color = Button20.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Button20.BackColor = ColorDialog1.Color
            ' Forcing alpha to 0 leaves ToArgb with only the RGB bits, so "X6" gives exactly six
            ' hex digits; for example, pure red (255,0,0) gives &H00FF0000, which is written
            ' "FF0000".
            _ScrollBarTransparency = System.Drawing.Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox13.Text = _ScrollBarTransparency
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter applies the typed hex to Button20 and writes it back in the same six-digit
    ''' form that Button20_Click produces.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        'Make sure only valid hex can be typed in this textbox

        Dim temp_color As System.Drawing.Color
        Select Case Asc(e.KeyChar)
            Case 13 'Enter

                ' The text is parsed by Globals.HexColorToSystemColor, then passed through the
                ' alpha-0 formatting so TextBox13 shows the normalised value. Setting e.Handled
                ' keeps the Enter keystroke itself out of the box.
                temp_color = Globals.HexColorToSystemColor(TextBox13.Text)
                Button20.BackColor = temp_color
                temp_color = System.Drawing.Color.FromArgb(0, Button20.BackColor)
                _ScrollBarTransparency = temp_color.ToArgb.ToString("X6")
                TextBox13.Text = _ScrollBarTransparency
                e.Handled = True
            ' Backspace and hex digits fall through with e.Handled left False, so they reach the
            ' box; every other key is swallowed by Case Else.
            Case 8 'Back Space
            Case 48 To 57 '0-9
            Case 65 To 70 'A-F
            Case 97 To 102 'a-f
            Case Else
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Loads an overlay image for the scroll bar. It is drawn into the top 48 rows of an 8×64
    ''' 32-bit ARGB bitmap, so rows 48–63 stay transparent, and that bitmap is what PictureBox17
    ''' keeps.
    ''' </summary>
    Private Sub PictureBox17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox17.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim the_file As String = OpenFileDialog1.FileName
            Dim i1 As Image = GetImageFromFile(the_file)
            Dim nBmp As New Bitmap(8, 64, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(nBmp)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(i1, 0, 0, 8, 48)
            g.Dispose()
            PictureBox17.Image = nBmp.Clone
            'resize to fit other pixel map
            Dim nBmp2 As Bitmap = CType(sb_bmp.Clone, Bitmap)
            ' This first pass scales the loaded file to the full 8×64 over a clone of sb_bmp and
            ' paints it into PictureBox18's bitmap. It relies on sb_bmp and PictureBox18.Image
            ' already holding bitmaps.
            g = Graphics.FromImage(nBmp2)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(i1, 0, 0, 8, 64)
            g.Dispose()
            Dim startingBitmap As Bitmap
            Dim scaled_bmp As Bitmap = CType(PictureBox18.Image, Bitmap)
            startingBitmap = New Bitmap(nBmp2)
            Dim graphicsObj As Graphics = Graphics.FromImage(scaled_bmp)
            Dim rect As New Rectangle(0, 0, 8, 64)
            Dim destRect As New Rectangle(0, 0, 8, 64)
            graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
            PictureBox18.Image = scaled_bmp
            graphicsObj.Dispose()

            ' From here the steps repeat Button21_Click: refill with Button20's colour, refresh
            ' sb_bmp, then composite PictureBox17's image over it, so PictureBox18 and
            ' _ScrollBarImage end up with the overlay in place.
            Dim bmp As New Bitmap(8, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            g = Graphics.FromImage(bmp)
            g.FillRectangle(New SolidBrush(Button20.BackColor), New Rectangle(0, 0, 8, 64))
            PictureBox18.Image = bmp
            _ScrollBarImage = bmp
            g.Dispose()
            startingBitmap = New Bitmap(PictureBox18.Image)
            scaled_bmp = New Bitmap(8, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            graphicsObj = Graphics.FromImage(scaled_bmp)
            rect = New Rectangle(0, 0, 8, 64)
            destRect = New Rectangle(0, 0, 8, 64)
            graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
            sb_bmp = scaled_bmp
            graphicsObj.Dispose()

            'resize to fit other pixel map
            i1 = PictureBox17.Image
            ' Here the source is PictureBox17's image rather than the file. That image is already
            ' 8×64, so the 0,0,8,64 draw maps it one to one, and its transparent lower rows let
            ' the fill show through.
            nBmp2 = CType(sb_bmp.Clone, Bitmap)
            g = Graphics.FromImage(nBmp2)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(i1, 0, 0, 8, 64)
            g.Dispose()


            startingBitmap = New Bitmap(nBmp2)


            ' This is again the same object as _ScrollBarImage, so the composite updates the
            ' stored scroll-bar image.
            scaled_bmp = CType(PictureBox18.Image, Bitmap)


            graphicsObj = Graphics.FromImage(scaled_bmp)


            rect = New Rectangle(0, 0, 8, 64)


            destRect = New Rectangle(0, 0, 8, 64)

            graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)


            graphicsObj.Dispose()

            PictureBox18.Image = scaled_bmp


            ' Forces a collection and waits for finalizers, so the intermediate bitmaps created
            ' above without Dispose are reclaimed before the handler returns.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub
#Region " Draw Settings "

    ''' <summary>
    ''' While this tab is shown, simulator_on stays True and Timer1 redraws the preview on every
    ''' tick; TabPage7_Leave clears it.
    ''' </summary>
    Private Sub TabPage7_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage7.Enter
        simulator_on = True
    End Sub
    ''' <summary>
    ''' Tracks the pointer over the simulated screen and drags the scroll bar. The position comes
    ''' from Cursor.Position converted to client coordinates, not from e. Outside the box, bottom_x
    ''' and bottom_y drop to 0 while scroll_bottom_y keeps its last value.
    ''' </summary>
    Private Sub PictureBox20_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox20.MouseMove
        Dim screen_bmp As Bitmap
        screen_bmp = New Bitmap(PictureBox20.Image)
        Dim mouse_position As Point = PictureBox20.PointToClient(Cursor.Position)
        If mouse_position.X >= 0 And mouse_position.Y >= 0 And mouse_position.X < PictureBox20.Width And mouse_position.Y < PictureBox20.Height Then
            bottom_x = mouse_position.X
            bottom_y = mouse_position.Y
            scroll_bottom_y = mouse_position.Y
        Else
            bottom_x = 0
            bottom_y = 0
        End If
        ' A drag starts only with the left button down and the pointer in the strip x 248–255, y
        ' from scroll_bar_y+16 to scroll_bar_y+63. scroll_bar_add records the grab offset; for
        ' example, with scroll_bar_y 0 and a press at y 20 it becomes 20 - 0 + 16 = 36.
        If scroll_bar_move = False Then
            If e.Button = MouseButtons.Left Then
                If bottom_x >= 248 And scroll_bottom_y >= scroll_bar_y + 16 And bottom_x < 256 And scroll_bottom_y <= scroll_bar_y + 16 + 47 Then
                    If scroll_bar_move = False Then scroll_bar_add = scroll_bottom_y - scroll_bar_y + 16
                    scroll_bar_move = True
                Else
                    scroll_bar_move = False
                End If
            End If
        End If
        ' While dragging, the bar follows the pointer. Continuing the example, y 30 gives 30 - 36
        ' + 16 = 10. The result is clamped to 0–112, and scroll_bar_move stays set until
        ' PictureBox20_MouseUp.
        If e.Button = MouseButtons.Left Then
            If scroll_bar_move = True Then
                scroll_bar_y = scroll_bottom_y - scroll_bar_add + 16
                If scroll_bar_y > 112 Then scroll_bar_y = 112
                If scroll_bar_y < 0 Then scroll_bar_y = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each tick copies PictureBox1's image into PictureBox19, then renders the screen chosen by
    ''' sim_mode; values outside 0–5 draw nothing. simulator_load forces a single redraw even when
    ''' the tab is not shown and is cleared here.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Given global state variables, call the different redraw simulator functions

        If simulator_on = True Or simulator_load = True Then
            PictureBox19.Image = PictureBox1.Image
            simulator_load = False
            Select Case sim_mode
                Case 0
                    sim_main_menu()
                Case 1
                    sim_view_rom()
                Case 2
                    sim_view_file()
                Case 3
                    sim_cheat_options()
                Case 4
                    sim_settings()
                Case 5
                    sim_enable_cheats()
            End Select
        End If
    End Sub
    Private Sub TabPage7_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage7.Leave
        simulator_on = False
    End Sub
    ''' <summary>
    ''' These radio buttons pick the simulated screen. Modes 1, 2, 3 and 5 also reset scroll_bar_y
    ''' to 0, while modes 0 and 4 keep the current bar position.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        sim_mode = 0
    End Sub
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

        sim_mode = 1
        scroll_bar_y = 0
    End Sub
    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        sim_mode = 2
        scroll_bar_y = 0
    End Sub
    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        sim_mode = 3
        scroll_bar_y = 0
    End Sub
    Private Sub RadioButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        sim_mode = 4
    End Sub
    Private Sub RadioButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.Click
        sim_mode = 5
        scroll_bar_y = 0
    End Sub
    Private Sub PictureBox20_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox20.MouseDown
    End Sub
    ''' <summary>
    ''' Ends any scroll-bar drag that PictureBox20_MouseMove started.
    ''' </summary>
    Private Sub PictureBox20_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox20.MouseUp
        scroll_bar_move = False
    End Sub
    ''' <summary>
    ''' shot_mode chooses what Button22 saves: 0 saves the current screen, 1 saves all six screens
    ''' as separate files, and 2 saves a single collage.
    ''' </summary>
    Private Sub RadioButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.Click
        shot_mode = 0
    End Sub
    Private Sub RadioButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.Click
        shot_mode = 1
    End Sub
    Private Sub RadioButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.Click
        shot_mode = 2
    End Sub
    ''' <summary>
    ''' Renders screens directly instead of waiting for Timer1, then saves PictureBox20.Image, so
    ''' each sim_ routine must leave its output there. Before each render the scroll-bar and pointer
    ''' fields are set to fixed values, so saved images do not depend on where the mouse last was.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim screen_folder As String
        Select Case shot_mode
            Case 0
                Select Case sim_mode
                    Case 0
                        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            screen_folder = FolderBrowserDialog1.SelectedPath
                            scroll_bar_y = 0
                            simulator_load = True
                            bottom_x = 45
                            bottom_y = 96
                            scroll_bottom_y = 0
                            sim_main_menu()
                            PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_main.bmp"))
                        End If
                    Case 1
                        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            screen_folder = FolderBrowserDialog1.SelectedPath
                            scroll_bar_y = 0
                            simulator_load = True
                            bottom_x = 45
                            bottom_y = 96
                            scroll_bottom_y = 0
                            sim_view_rom()
                            PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_rom.bmp"))
                        End If
                    Case 2
                        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            screen_folder = FolderBrowserDialog1.SelectedPath
                            scroll_bar_y = 0
                            simulator_load = True
                            bottom_x = 45
                            bottom_y = 96
                            scroll_bottom_y = 0
                            sim_view_file()
                            PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_file.bmp"))
                        End If
                    Case 3
                        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            screen_folder = FolderBrowserDialog1.SelectedPath
                            scroll_bar_y = 0
                            simulator_load = True
                            bottom_x = 45
                            bottom_y = 96
                            scroll_bottom_y = 0
                            sim_cheat_options()
                            PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_cheat_options.bmp"))
                        End If
                    Case 4
                        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            screen_folder = FolderBrowserDialog1.SelectedPath
                            scroll_bar_y = 0
                            simulator_load = True
                            bottom_x = 45
                            bottom_y = 96
                            scroll_bottom_y = 0
                            sim_settings()
                            PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_settings.bmp"))
                        End If
                    Case 5
                        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            screen_folder = FolderBrowserDialog1.SelectedPath
                            scroll_bar_y = 0
                            simulator_load = True
                            ' The enable-cheats screen uses its own fixed pointer position, 91 by
                            ' 118, instead of 45 by 96.
                            bottom_x = 91
                            bottom_y = 95 + 23
                            scroll_bottom_y = 0
                            sim_enable_cheats()
                            PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_enable_cheats.bmp"))
                        End If
                End Select
            Case 1
                ' Applies the same fixed setup as mode 0 to each screen in turn and writes all six
                ' files into the one chosen folder.
                If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    screen_folder = FolderBrowserDialog1.SelectedPath
                    scroll_bar_y = 0
                    simulator_load = True
                    bottom_x = 45
                    bottom_y = 96
                    scroll_bottom_y = 0
                    sim_main_menu()
                    PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_main.bmp"))
                    scroll_bar_y = 0
                    simulator_load = True
                    bottom_x = 45
                    bottom_y = 96
                    scroll_bottom_y = 0
                    sim_view_rom()
                    PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_rom.bmp"))
                    scroll_bar_y = 0
                    simulator_load = True
                    bottom_x = 45
                    bottom_y = 96
                    scroll_bottom_y = 0
                    sim_view_file()
                    PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_file.bmp"))
                    scroll_bar_y = 0
                    simulator_load = True
                    bottom_x = 45
                    bottom_y = 96
                    scroll_bottom_y = 0
                    sim_cheat_options()
                    PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_cheat_options.bmp"))
                    scroll_bar_y = 0
                    simulator_load = True
                    bottom_x = 45
                    bottom_y = 96
                    scroll_bottom_y = 0
                    sim_settings()
                    PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_settings.bmp"))
                    scroll_bar_y = 0
                    simulator_load = True
                    bottom_x = 91
                    bottom_y = 95 + 23
                    scroll_bottom_y = 0
                    sim_enable_cheats()
                    PictureBox20.Image.Save(IO.Path.Combine(screen_folder, "screen_shot_enable_cheats.bmp"))
                End If
            Case 2
                If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    screen_folder = FolderBrowserDialog1.SelectedPath
                    'Make a 792*602 image of everything
                    With Me

                        ' Fonts for the title block. The title, author and version lines are
                        ' stacked from y 12 using each font's Height, so changing one size moves
                        ' every line below it.
                        Dim big_f As New Font("Microsoft Sans Serif", 16, FontStyle.Underline)
                        Dim med_f As New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                        Dim small_f As New Font("Microsoft Sans Serif", 7, FontStyle.Regular)
                        Dim abrush As New SolidBrush(Color.Black)
                        Dim the_skin_fmt As New StringFormat
                        the_skin_fmt.FormatFlags = StringFormatFlags.NoWrap

                        Dim bmp As Bitmap
                        Dim the_skin_rect As Rectangle
                        Dim g As Graphics

                        Dim top_image As Image
                        top_image = PictureBox1.Image




                        ' Layout on the 792×602 canvas: PictureBox1's image goes at (5,105), one
                        ' screen goes at (5,305), and two columns at x 270 and 531 hold rows at y
                        ' 5, 205 and 405. The last column ends at 531+256 = 787 and the bottom row
                        ' at 405+192 = 597, both inside the canvas.
                        bmp = New Bitmap(792, 602, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                        g = Graphics.FromImage(bmp)
                        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                        the_skin_rect = New Rectangle(0, 0, 792, 602)
                        g.FillRectangle(New SolidBrush(Color.White), the_skin_rect)
                        g.DrawImage(top_image, 5, 105, 256, 192)


                        g.DrawString(TextBox2.Text, big_f, abrush, 12, 12, the_skin_fmt)
                        ' By_Str and Version_Str are indexed by the current language, so these
                        ' labels follow the language picked in ComboBox2.
                        g.DrawString(By_Str(language) & TextBox1.Text, med_f, abrush, 12, 12 + big_f.Height, the_skin_fmt)
                        g.DrawString(Version_Str(language) & TextBox3.Text, small_f, abrush, 12, 12 + big_f.Height + med_f.Height, the_skin_fmt)

                        g.Dispose()


                        ' This main-menu render, with the pointer at 45,96, fills the slot in the
                        ' left column; a second main-menu render with the pointer at 0,0 goes at
                        ' the top of the middle column.
                        scroll_bar_y = 0
                        simulator_load = True
                        bottom_x = 45
                        bottom_y = 96
                        scroll_bottom_y = 0
                        sim_main_menu()


                        Dim startingBitmap As Bitmap

                        Dim graphicsObj As Graphics

                        Dim rect As Rectangle


                        Dim destRect As Rectangle
                        startingBitmap = CType(PictureBox20.Image, Bitmap)
                        ' Draws straight into the collage bitmap, not a copy. Each sim_ call must
                        ' leave its result in PictureBox20.Image before the cast above.
                        graphicsObj = Graphics.FromImage(bmp)
                        rect = New Rectangle(0, 0, 256, 192)
                        destRect = New Rectangle(5, 305, 256, 192)
                        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
                        graphicsObj.Dispose()
                        scroll_bar_y = 0
                        simulator_load = True
                        ' The pointer is at 0,0 here, so this main-menu copy differs from the
                        ' earlier one only by that position.
                        bottom_x = 0
                        bottom_y = 0
                        scroll_bottom_y = 0
                        sim_main_menu()
                        startingBitmap = CType(PictureBox20.Image, Bitmap)
                        graphicsObj = Graphics.FromImage(bmp)
                        rect = New Rectangle(0, 0, 256, 192)
                        destRect = New Rectangle(270, 5, 256, 192)
                        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
                        graphicsObj.Dispose()

                        scroll_bar_y = 0
                        simulator_load = True
                        bottom_x = 45
                        bottom_y = 96
                        scroll_bottom_y = 0
                        sim_cheat_options()
                        startingBitmap = CType(PictureBox20.Image, Bitmap)
                        graphicsObj = Graphics.FromImage(bmp)
                        rect = New Rectangle(0, 0, 256, 192)
                        destRect = New Rectangle(270, 205, 256, 192)
                        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
                        graphicsObj.Dispose()

                        scroll_bar_y = 0
                        simulator_load = True
                        bottom_x = 45
                        bottom_y = 96
                        scroll_bottom_y = 0
                        sim_settings()
                        startingBitmap = CType(PictureBox20.Image, Bitmap)
                        graphicsObj = Graphics.FromImage(bmp)
                        rect = New Rectangle(0, 0, 256, 192)
                        destRect = New Rectangle(270, 405, 256, 192)
                        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
                        graphicsObj.Dispose()
                        scroll_bar_y = 0
                        simulator_load = True
                        bottom_x = 45
                        bottom_y = 96
                        scroll_bottom_y = 0
                        sim_view_rom()
                        startingBitmap = CType(PictureBox20.Image, Bitmap)
                        graphicsObj = Graphics.FromImage(bmp)
                        rect = New Rectangle(0, 0, 256, 192)
                        destRect = New Rectangle(531, 5, 256, 192)
                        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
                        graphicsObj.Dispose()

                        scroll_bar_y = 0
                        simulator_load = True
                        bottom_x = 45
                        bottom_y = 96
                        scroll_bottom_y = 0
                        sim_view_file()
                        startingBitmap = CType(PictureBox20.Image, Bitmap)
                        graphicsObj = Graphics.FromImage(bmp)
                        rect = New Rectangle(0, 0, 256, 192)
                        destRect = New Rectangle(531, 205, 256, 192)
                        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
                        graphicsObj.Dispose()
                        scroll_bar_y = 0
                        simulator_load = True
                        bottom_x = 91
                        bottom_y = 95 + 23
                        scroll_bottom_y = 0
                        sim_enable_cheats()
                        startingBitmap = CType(PictureBox20.Image, Bitmap)
                        graphicsObj = Graphics.FromImage(bmp)
                        rect = New Rectangle(0, 0, 256, 192)
                        destRect = New Rectangle(531, 405, 256, 192)
                        graphicsObj.DrawImage(startingBitmap, destRect, rect, GraphicsUnit.Pixel)
                        graphicsObj.Dispose()
                        ' Only the finished collage is saved. PictureBox20 is left showing the
                        ' last render, the enable-cheats screen.
                        bmp.Save(IO.Path.Combine(screen_folder, "screen_shot_collage.bmp"))

                    End With

                End If
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Opens the project web page with the system's default handler, then gives focus back to the
    ''' tab control.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Mono on Linux no longer hands an address to the desktop's opener; xdg-open does.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", "http://www.cartridge-site.example")
        Else
            System.Diagnostics.Process.Start("http://www.cartridge-site.example")
        End If
        TabControl1.Focus()
    End Sub

    ''' <summary>
    ''' Switching language updates the labels through change_language and stores the index with
    ''' SaveSetting so it persists between runs. It also sets simulator_load, so the next Timer1
    ''' tick redraws the preview with the new text even when the simulator tab is not shown.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        language = ComboBox2.SelectedIndex
        change_language()
        SaveSetting("DSLite Skin Editor", "Settings", "Language1.2", language.ToString)
        simulator_load = True
        TabControl1.Focus()
    End Sub
End Class
