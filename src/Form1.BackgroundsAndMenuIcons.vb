' Builds the menu-icon artwork and the two screen backgrounds from image files the user picks, and
' sets the colour that marks menu-icon transparency. Button12_Click stretches a picture onto a
' 128x192 sheet, keeps it in _MenuIconImage and shows it in PictureBox3. It then cuts the sheet
' into six 64x64 tiles, stored in tl_bmp, tr_bmp, ml_bmp, mr_bmp, bl_bmp and br_bmp and shown in
' PictureBox4 to PictureBox9. Clicking a tile box loads a replacement picture and paints it back
' into its slot on the sheet, so the sheet must be built first. The transparency colour can be
' typed in TextBox11, chosen in ColorDialog1 or picked from a sheet pixel, and each path writes
' the same six-digit string to _MenuIconTransparency.
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' One dialog is shared by all the loaders; each resets FileName and Filter before showing it,
    ''' so a previous pick or filter never carries over.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' PictureBox3 shows the full 128x192 icon sheet and doubles as a colour picker; PictureBox4 to
    ''' PictureBox9 each show one 64x64 tile of it.
    ''' </summary>
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
#End Region

    ''' <summary>
    ''' The six tiles sit on the sheet in two columns of 64 pixels by three rows of 64: TL at (0,0),
    ''' TR at (64,0), ML at (0,64), MR at (64,64), BL at (0,128) and BR at (64,128). Cancelling the
    ''' dialog leaves the sheet, the tiles and all their fields as they were.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button12.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fsf As String = OpenFileDialog1.FileName
            Dim interimImg As Image
            Dim b As Bitmap
            Dim interim_bmp As Bitmap
            Dim g As Graphics
            Dim rect_Img As Rectangle
            Dim rect_BMP As Rectangle
            ' The image from GetImageFromFile is only read here, as the source of the stretch
            ' below.
            interimImg = GetImageFromFile(fsf)
            'make a double-buffer bmp in Pixelformat.....24bppRgb for setting the loaded image in PB1 (coz window is transparent)
            interim_bmp = New Bitmap(128, 192, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            'draw the loaded image on it in Highqualitybicubic mode
            g = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            ' The whole source is squeezed into 128x192 whatever its size or aspect ratio: a
            ' 256x384 picture is halved in both directions, and a 100x100 one becomes taller than
            ' wide.
            g.DrawImage(interimImg, 0, 0, 128, 192)
            g.Dispose()
            ' After this line _MenuIconImage and PictureBox3.Image are the same object, so later
            ' drawing on PictureBox3.Image also changes the bitmap the colour picker reads.
            _MenuIconImage = CType(interim_bmp.Clone, Bitmap)
            PictureBox3.Image = _MenuIconImage
            'dispose of image object
            GC.Collect()
            GC.WaitForPendingFinalizers()
            'Making TL button


            b = New Bitmap(PictureBox3.Image)
            Dim interim_bmp_1 As Bitmap
            Dim g_1 As Graphics
            ' Each tile gets its own 64x64 bitmap; b is a fresh copy of the sheet, so drawing from
            ' it never touches the displayed image.
            interim_bmp_1 = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            g_1 = Graphics.FromImage(interim_bmp_1)
            rect_BMP = New Rectangle(0, 0, 64, 64)
            rect_Img = New Rectangle(0, 0, 64, 64)
            ' With the destination rectangle first and the source second, DrawImage copies the
            ' 64x64 block at rect_BMP into the tile's top-left corner at 1:1 scale, so no
            ' resampling happens.
            g_1.DrawImage(b, rect_Img, rect_BMP, GraphicsUnit.Pixel)

            PictureBox4.Image = interim_bmp_1
            ' The tile shown in PictureBox4 and tl_bmp are one object; the tile click handlers
            ' clone tl_bmp rather than drawing on it.
            tl_bmp = interim_bmp_1
            'Making TR button


            b = New Bitmap(PictureBox3.Image)
            Dim interim_bmp_2 As Bitmap
            Dim g_2 As Graphics
            interim_bmp_2 = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            g_2 = Graphics.FromImage(interim_bmp_2)
            ' The source is the right column, top row: x from 64 to 127, y from 0 to 63.
            rect_BMP = New Rectangle(64, 0, 64, 64)
            rect_Img = New Rectangle(0, 0, 64, 64)
            g_2.DrawImage(b, rect_Img, rect_BMP, GraphicsUnit.Pixel)

            PictureBox5.Image = interim_bmp_2
            tr_bmp = interim_bmp_2
            'Making ML button


            b = New Bitmap(PictureBox3.Image)
            Dim interim_bmp_3 As Bitmap
            Dim g_3 As Graphics
            interim_bmp_3 = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            g_3 = Graphics.FromImage(interim_bmp_3)
            ' Left column, middle row: y starts at 64, the second 64-pixel band of the 192-pixel
            ' height.
            rect_BMP = New Rectangle(0, 64, 64, 64)
            rect_Img = New Rectangle(0, 0, 64, 64)
            g_3.DrawImage(b, rect_Img, rect_BMP, GraphicsUnit.Pixel)

            PictureBox6.Image = interim_bmp_3
            ml_bmp = interim_bmp_3
            'Making MR button


            b = New Bitmap(PictureBox3.Image)
            Dim interim_bmp_4 As Bitmap
            Dim g_4 As Graphics
            interim_bmp_4 = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            g_4 = Graphics.FromImage(interim_bmp_4)
            ' Right column, middle row.
            rect_BMP = New Rectangle(64, 64, 64, 64)
            rect_Img = New Rectangle(0, 0, 64, 64)
            g_4.DrawImage(b, rect_Img, rect_BMP, GraphicsUnit.Pixel)

            PictureBox7.Image = interim_bmp_4
            mr_bmp = interim_bmp_4
            'Making BL button


            b = New Bitmap(PictureBox3.Image)
            Dim interim_bmp_5 As Bitmap
            Dim g_5 As Graphics
            interim_bmp_5 = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            g_5 = Graphics.FromImage(interim_bmp_5)
            ' Left column, bottom row: y from 128 to 191 reaches the last line of the sheet.
            rect_BMP = New Rectangle(0, 128, 64, 64)
            rect_Img = New Rectangle(0, 0, 64, 64)
            g_5.DrawImage(b, rect_Img, rect_BMP, GraphicsUnit.Pixel)

            PictureBox8.Image = interim_bmp_5
            bl_bmp = interim_bmp_5
            'Making BR button


            b = New Bitmap(PictureBox3.Image)
            Dim interim_bmp_6 As Bitmap
            Dim g_6 As Graphics
            interim_bmp_6 = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            g_6 = Graphics.FromImage(interim_bmp_6)
            ' Right column, bottom row, the last of the six slots.
            rect_BMP = New Rectangle(64, 128, 64, 64)
            rect_Img = New Rectangle(0, 0, 64, 64)
            g_6.DrawImage(b, rect_Img, rect_BMP, GraphicsUnit.Pixel)

            PictureBox9.Image = interim_bmp_6
            br_bmp = interim_bmp_6

        End If
    End Sub

    ''' <summary>
    ''' Asks for a picture and stretches it to a new 256x192 screen bitmap; returns Nothing when the
    ''' dialog is cancelled.
    ''' </summary>
    Private Function load_background() As Bitmap
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim interimImg As Image = GetImageFromFile(OpenFileDialog1.FileName)
            ' The screen bitmap is 24 bits per pixel, so it has no alpha channel and any
            ' transparency in the picked file is flattened.
            Dim interim_bmp As New Bitmap(256, 192, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            Dim g As Graphics = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            ' The picture is stretched to exactly 256x192 with no aspect correction: a 512x384
            ' picture scales by one half and a 640x480 one by 0.4, in both directions.
            g.DrawImage(interimImg, 0, 0, 256, 192)
            g.Dispose()
            Return interim_bmp
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Top background: the same bitmap object goes to PictureBox1 and _TopImage, and simulator_load
    ''' is set only when a picture was actually chosen.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim bmp As Bitmap = load_background()
        If bmp IsNot Nothing Then
            PictureBox1.Image = bmp
            _TopImage = bmp
            simulator_load = True
        End If
    End Sub

    ''' <summary>
    ''' Bottom background, with the same steps as Button2_Click but into PictureBox2 and
    ''' _BottomImage.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Dim bmp As Bitmap = load_background()
        If bmp IsNot Nothing Then
            PictureBox2.Image = bmp
            _BottomImage = bmp
            simulator_load = True
        End If
    End Sub

    ''' <summary>
    ''' The dialog opens on the current button colour, so cancelling keeps it.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button13.Click
        ColorDialog1.Color = Button13.BackColor
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Button13.BackColor = ColorDialog1.Color
            ' Forcing alpha to 0 makes ToArgb yield only the RGB bits, so X6 gives six upper-case
            ' digits: pure red 255,0,0 becomes 0x00FF0000 and prints as FF0000, where an opaque
            ' colour would print eight digits, FFFF0000.
            _MenuIconTransparency = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox11.Text = _MenuIconTransparency
        End If
    End Sub

    ''' <summary>
    ''' Lets only hex digits, Backspace and Enter reach TextBox11; Enter applies the typed value.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyPressed As Integer = Asc(e.KeyChar)
        ' Codes 48-57 are 0-9, 65-70 are A-F, 97-102 are a-f, 8 is Backspace and 13 is Enter; any
        ' other key is swallowed by setting Handled.
        If KeyPressed <> 13 AndAlso KeyPressed <> 8 AndAlso (KeyPressed < 48 OrElse KeyPressed > 57) AndAlso (KeyPressed < 65 OrElse KeyPressed > 70) AndAlso (KeyPressed < 97 OrElse KeyPressed > 102) Then
            e.Handled = True
        End If
        ' SetColor: (enter)key pressed
        If KeyPressed = 13 Then
            ' Whatever colour HexColorToSystemColor returns is turned back into the six-digit X6
            ' form, so the box is rewritten in upper case; a value such as ff8000, once parsed,
            ' shows again as FF8000.
            Button13.BackColor = HexColorToSystemColor(TextBox11.Text)
            _MenuIconTransparency = Color.FromArgb(0, Button13.BackColor).ToArgb.ToString("X6")
            TextBox11.Text = _MenuIconTransparency
            ' Marking Enter as handled keeps the character from being passed on to the text box.
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Clicking on the sheet commits the pixel under the pointer as the transparency colour, the
    ''' same way the dialog and the text box do.
    ''' </summary>
    Private Sub PictureBox3_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox3.MouseUp
        Dim b As Bitmap
        Dim c As Point
        Dim CurColor As Color
        b = New Bitmap(_MenuIconImage)
        ' The position comes from Cursor.Position rather than from e. It is converted to the box's
        ' client coordinates and used directly as a bitmap pixel, which matches only while the
        ' sheet is drawn at 1:1 from the top-left corner.
        c = PictureBox3.PointToClient(Cursor.Position)
        If (c.X >= 0 And c.Y >= 0 And c.X < PictureBox3.Width And c.Y < PictureBox3.Height) Then
            ' The button shows the pixel colour with its own alpha, while the stored string drops
            ' the alpha so it stays six digits.
            CurColor = Color.FromArgb(0, b.GetPixel(c.X, c.Y))
            Button13.BackColor = b.GetPixel(c.X, c.Y)
            _MenuIconTransparency = CurColor.ToArgb.ToString("X6")
            TextBox11.Text = _MenuIconTransparency
        End If
    End Sub

    ''' <summary>
    ''' While no mouse button is held, Label13 previews the colour under the pointer; the choice is
    ''' made only on MouseUp.
    ''' </summary>
    Private Sub PictureBox3_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox3.MouseMove
        Dim b As Bitmap
        Dim c As Point
        ' b is a new copy of _MenuIconImage, made on every move.
        b = New Bitmap(_MenuIconImage)
        c = PictureBox3.PointToClient(Cursor.Position)
        If e.Button = MouseButtons.None Then
            Label13.BackColor = b.GetPixel(c.X, c.Y)
        End If
    End Sub

    ''' <summary>
    ''' A cross cursor marks the sheet as a colour picker; MouseLeave restores the default.
    ''' </summary>
    Private Sub PictureBox3_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox3.MouseEnter
        Cursor = Cursors.Cross
    End Sub

    Private Sub PictureBox3_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox3.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub Button14_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Replaces the TL tile: the picked image is stretched to 64x64 and painted into the top-left
    ''' slot of the sheet. It needs tl_bmp and PictureBox3.Image as Button12_Click sets them.
    ''' </summary>
    Private Sub PictureBox4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox4.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fsf As String = OpenFileDialog1.FileName
            Dim interimImg As Image
            Dim b As Bitmap
            Dim interim_bmp As Bitmap
            Dim g As Graphics
            Dim rect_Img As Rectangle
            Dim rect_BMP As Rectangle
            interimImg = GetImageFromFile(fsf)
            'make a double-buffer bmp in Pixelformat.....32bppArgb for setting the loaded image in PB1 (coz window is transparent)
            interim_bmp = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            'draw the loaded image on it in Highqualitybicubic mode
            g = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            ' 32bpp ARGB keeps the alpha of the picked file for the preview in PictureBox4, unlike
            ' the 24bpp sheet.
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            ' The preview box gets a clone, so interim_bmp itself is never displayed.
            PictureBox4.Image = interim_bmp.Clone
            Dim tile_bmp As Bitmap
            ' Working on a clone leaves tl_bmp unchanged. The new picture is alpha-blended over
            ' the clone, so wherever the picked image is transparent the old tile's pixels remain.
            tile_bmp = CType(tl_bmp.Clone, Bitmap)
            g = Graphics.FromImage(tile_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            Dim interim_bmp_1 As Bitmap
            Dim g_1 As Graphics


            ' No copy is made here: b is the sheet bitmap itself, so drawing on it edits the image
            ' in PictureBox3 in place, and after Button12_Click that is also _MenuIconImage.
            b = CType(PictureBox3.Image, Bitmap)

            interim_bmp_1 = New Bitmap(tile_bmp)
            g_1 = Graphics.FromImage(b)
            rect_BMP = New Rectangle(0, 0, 64, 64)
            ' Copies the whole 64x64 tile into the TL slot at (0,0) of the sheet at 1:1 scale,
            ' overwriting that block.
            rect_Img = New Rectangle(0, 0, 64, 64)
            g_1.DrawImage(interim_bmp_1, rect_Img, rect_BMP, GraphicsUnit.Pixel)


            PictureBox3.Image = b
            g_1.Dispose()
            'dispose of image object

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' The same steps as PictureBox4_Click, applied to the TR tile and starting from a clone of
    ''' tr_bmp.
    ''' </summary>
    Private Sub PictureBox5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox5.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fsf As String = OpenFileDialog1.FileName
            Dim interimImg As Image
            Dim b As Bitmap
            Dim interim_bmp As Bitmap
            Dim g As Graphics
            Dim rect_Img As Rectangle
            Dim rect_BMP As Rectangle
            interimImg = GetImageFromFile(fsf)
            'make a double-buffer bmp in Pixelformat.....32bppArgb for setting the loaded image in PB1 (coz window is transparent)
            interim_bmp = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            'draw the loaded image on it in Highqualitybicubic mode
            g = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            PictureBox5.Image = interim_bmp.Clone
            Dim tile_bmp As Bitmap
            tile_bmp = CType(tr_bmp.Clone, Bitmap)
            g = Graphics.FromImage(tile_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            Dim interim_bmp_1 As Bitmap
            Dim g_1 As Graphics


            b = CType(PictureBox3.Image, Bitmap)

            interim_bmp_1 = New Bitmap(tile_bmp)
            g_1 = Graphics.FromImage(b)
            rect_BMP = New Rectangle(0, 0, 64, 64)
            ' The destination is the TR slot, x from 64 to 127 in the top row.
            rect_Img = New Rectangle(64, 0, 64, 64)
            g_1.DrawImage(interim_bmp_1, rect_Img, rect_BMP, GraphicsUnit.Pixel)


            PictureBox3.Image = b
            g_1.Dispose()
            'dispose of image object

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' MR tile: starts from a clone of mr_bmp and writes into the right column, middle row.
    ''' </summary>
    Private Sub PictureBox7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox7.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fsf As String = OpenFileDialog1.FileName
            Dim interimImg As Image
            Dim b As Bitmap
            Dim interim_bmp As Bitmap
            Dim g As Graphics
            Dim rect_Img As Rectangle
            Dim rect_BMP As Rectangle
            interimImg = GetImageFromFile(fsf)
            'make a double-buffer bmp in Pixelformat.....32bppArgb for setting the loaded image in PB1 (coz window is transparent)
            interim_bmp = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            'draw the loaded image on it in Highqualitybicubic mode
            g = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            PictureBox7.Image = interim_bmp.Clone
            Dim tile_bmp As Bitmap
            tile_bmp = CType(mr_bmp.Clone, Bitmap)
            g = Graphics.FromImage(tile_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            Dim interim_bmp_1 As Bitmap
            Dim g_1 As Graphics


            b = CType(PictureBox3.Image, Bitmap)

            interim_bmp_1 = New Bitmap(tile_bmp)
            g_1 = Graphics.FromImage(b)
            rect_BMP = New Rectangle(0, 0, 64, 64)
            ' (64,64) is the MR slot; the source is always the whole tile at (0,0).
            rect_Img = New Rectangle(64, 64, 64, 64)
            g_1.DrawImage(interim_bmp_1, rect_Img, rect_BMP, GraphicsUnit.Pixel)


            PictureBox3.Image = b
            g_1.Dispose()
            'dispose of image object

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' BR tile, built from a clone of br_bmp.
    ''' </summary>
    Private Sub PictureBox9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox9.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fsf As String = OpenFileDialog1.FileName
            Dim interimImg As Image
            Dim b As Bitmap
            Dim interim_bmp As Bitmap
            Dim g As Graphics
            Dim rect_Img As Rectangle
            Dim rect_BMP As Rectangle
            interimImg = GetImageFromFile(fsf)
            'make a double-buffer bmp in Pixelformat.....32bppArgb for setting the loaded image in PB1 (coz window is transparent)
            interim_bmp = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            'draw the loaded image on it in Highqualitybicubic mode
            g = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            PictureBox9.Image = interim_bmp.Clone
            Dim tile_bmp As Bitmap
            tile_bmp = CType(br_bmp.Clone, Bitmap)
            g = Graphics.FromImage(tile_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            Dim interim_bmp_1 As Bitmap
            Dim g_1 As Graphics


            b = CType(PictureBox3.Image, Bitmap)

            interim_bmp_1 = New Bitmap(tile_bmp)
            g_1 = Graphics.FromImage(b)
            rect_BMP = New Rectangle(0, 0, 64, 64)
            ' (64,128) is the BR slot, the bottom-right 64x64 block of the 128x192 sheet.
            rect_Img = New Rectangle(64, 128, 64, 64)
            g_1.DrawImage(interim_bmp_1, rect_Img, rect_BMP, GraphicsUnit.Pixel)


            PictureBox3.Image = b
            g_1.Dispose()
            'dispose of image object

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' BL tile, built from a clone of bl_bmp.
    ''' </summary>
    Private Sub PictureBox8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox8.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fsf As String = OpenFileDialog1.FileName
            Dim interimImg As Image
            Dim b As Bitmap
            Dim interim_bmp As Bitmap
            Dim g As Graphics
            Dim rect_Img As Rectangle
            Dim rect_BMP As Rectangle
            interimImg = GetImageFromFile(fsf)
            'make a double-buffer bmp in Pixelformat.....32bppArgb for setting the loaded image in PB1 (coz window is transparent)
            interim_bmp = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            'draw the loaded image on it in Highqualitybicubic mode
            g = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            PictureBox8.Image = interim_bmp.Clone
            Dim tile_bmp As Bitmap
            tile_bmp = CType(bl_bmp.Clone, Bitmap)
            g = Graphics.FromImage(tile_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            Dim interim_bmp_1 As Bitmap
            Dim g_1 As Graphics


            b = CType(PictureBox3.Image, Bitmap)

            interim_bmp_1 = New Bitmap(tile_bmp)
            g_1 = Graphics.FromImage(b)
            rect_BMP = New Rectangle(0, 0, 64, 64)
            ' (0,128) is the BL slot, left column, bottom row.
            rect_Img = New Rectangle(0, 128, 64, 64)
            g_1.DrawImage(interim_bmp_1, rect_Img, rect_BMP, GraphicsUnit.Pixel)

            PictureBox3.Image = b
            g_1.Dispose()
            'dispose of image object

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' ML tile, built from a clone of ml_bmp.
    ''' </summary>
    Private Sub PictureBox6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox6.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fsf As String = OpenFileDialog1.FileName
            Dim interimImg As Image
            Dim b As Bitmap
            Dim interim_bmp As Bitmap
            Dim g As Graphics
            Dim rect_Img As Rectangle
            Dim rect_BMP As Rectangle
            interimImg = GetImageFromFile(fsf)
            'make a double-buffer bmp in Pixelformat.....32bppArgb for setting the loaded image in PB1 (coz window is transparent)
            interim_bmp = New Bitmap(64, 64, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            'draw the loaded image on it in Highqualitybicubic mode
            g = Graphics.FromImage(interim_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            PictureBox6.Image = interim_bmp.Clone
            Dim tile_bmp As Bitmap
            tile_bmp = CType(ml_bmp.Clone, Bitmap)
            g = Graphics.FromImage(tile_bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic 'mode
            g.DrawImage(interimImg, 0, 0, 64, 64) 'sd img
            g.Dispose()
            Dim interim_bmp_1 As Bitmap
            Dim g_1 As Graphics


            b = CType(PictureBox3.Image, Bitmap)

            interim_bmp_1 = New Bitmap(tile_bmp)
            g_1 = Graphics.FromImage(b)
            rect_BMP = New Rectangle(0, 0, 64, 64)
            ' (0,64) is the ML slot, left column, middle row.
            rect_Img = New Rectangle(0, 64, 64, 64)
            g_1.DrawImage(interim_bmp_1, rect_Img, rect_BMP, GraphicsUnit.Pixel)


            PictureBox3.Image = b
            g_1.Dispose()
            'dispose of image object

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' A hand cursor over each tile box shows it can be clicked to replace that tile; the matching
    ''' MouseLeave handlers restore the default cursor.
    ''' </summary>
    Private Sub PictureBox4_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox4.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox6_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox6.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox8_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox8.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox5_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox5.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox7_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox7.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox9_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox9.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox4.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox5_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox5.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox6_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox6.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox7_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox7.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox8_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox8.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox9_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox9.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub


End Class
