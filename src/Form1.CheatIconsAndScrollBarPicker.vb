' Lets the user build a 32x48 cheat icon and pick transparency colours for it and for a scroll bar
' image. The icon lives as a full bitmap shown in PictureBox16 and as six 16x16 tiles in the
' fields chtl_bmp to chbr_bmp, laid out two across and three down. Button16 loads and slices an
' image file, Button19 rebuilds the icon from the chosen background colour with the six preview
' images pasted over it, and the PictureBox10 to PictureBox14 handlers replace one slot at a time.
' The slot handlers clone a tile field and draw into PictureBox16.Image, so both must already be
' set, as Button16 and Button19 do. Transparency colours are stored as six-digit hex strings taken
' from a colour with alpha zero, and the scroll bar image in PictureBox18 can be hovered to
' preview a pixel and clicked to pick it.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads an image file, stretches it to the full 32x48 icon, then cuts that icon into the six
    ''' 16x16 tiles, each shown in its preview box and kept in its tile field.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        'load cheat icon
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sfilename As String
            sfilename = OpenFileDialog1.FileName
            Dim img As Image = GetImageFromFile(sfilename)

            'сразу проверяем на размер цикона
            Dim san_bmp As Bitmap = New Bitmap(32, 48, Imaging.PixelFormat.Format24bppRgb)
            ' The source is stretched to exactly 32x48 whatever its shape, so a 64x64 file is
            ' scaled to half width but three quarters height. The 24bpp target has no alpha
            ' channel, so any transparency in the file is flattened.
            With Graphics.FromImage(san_bmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 32, 48)
                .Dispose()
            End With
            ' PictureBox16 shows this same clone, so later in-place slot edits on
            ' PictureBox16.Image also change _CheatIconImage.
            _CheatIconImage = CType(san_bmp.Clone(), Bitmap)
            PictureBox16.Image = _CheatIconImage
            ' In each block below, srcRect is the region cut from the icon and destRect the target
            ' in the tile. Tile origins: tl 0,0; tr 16,0; ml 0,16; mr 16,16; bl 0,32; br 16,32.
            Dim obmp As New Bitmap(PictureBox16.Image)
            ' Every block takes a fresh copy of the icon and a new 16x16 target, so no tile shares
            ' pixels with another.
            Dim destbmp As Bitmap = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
            Dim gr_dest As Graphics = Graphics.FromImage(destbmp)
            Dim srcRect As New Rectangle(0, 0, 16, 16)
            Dim destRect As New Rectangle(0, 0, 16, 16)
            gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
            PictureBox10.Image = destbmp
            ' The preview box and the tile field hold the same Bitmap object here; the slot
            ' handlers only ever draw on clones of the field.
            chtl_bmp = destbmp
            gr_dest.Dispose()
            obmp = New Bitmap(PictureBox16.Image)
            destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
            gr_dest = Graphics.FromImage(destbmp)
            srcRect = New Rectangle(16, 0, 16, 16)
            destRect = New Rectangle(0, 0, 16, 16)
            gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
            PictureBox11.Image = destbmp
            chtr_bmp = destbmp
            gr_dest.Dispose()
            obmp = New Bitmap(PictureBox16.Image)
            destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
            gr_dest = Graphics.FromImage(destbmp)
            srcRect = New Rectangle(0, 16, 16, 16)
            destRect = New Rectangle(0, 0, 16, 16)
            gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
            PictureBox12.Image = destbmp
            chml_bmp = destbmp
            gr_dest.Dispose()
            obmp = New Bitmap(PictureBox16.Image)
            destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
            gr_dest = Graphics.FromImage(destbmp)
            srcRect = New Rectangle(16, 16, 16, 16)
            destRect = New Rectangle(0, 0, 16, 16)
            gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
            PictureBox13.Image = destbmp
            chmr_bmp = destbmp
            gr_dest.Dispose()
            obmp = New Bitmap(PictureBox16.Image)
            destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
            gr_dest = Graphics.FromImage(destbmp)
            srcRect = New Rectangle(0, 32, 16, 16)
            destRect = New Rectangle(0, 0, 16, 16)
            gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
            PictureBox14.Image = destbmp
            chbl_bmp = destbmp
            gr_dest.Dispose()
            obmp = New Bitmap(PictureBox16.Image)
            destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
            gr_dest = Graphics.FromImage(destbmp)
            srcRect = New Rectangle(16, 32, 16, 16)
            destRect = New Rectangle(0, 0, 16, 16)
            gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
            PictureBox15.Image = destbmp
            chbr_bmp = destbmp
            gr_dest.Dispose()


            ' None of the intermediate copies (obmp) are disposed, so a forced collection and a
            ' wait for finalizers release them before the next edit.
            GC.Collect()
            GC.WaitForPendingFinalizers()

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the icon as a solid block of the colour on Button18, resets all six tile fields to
    ''' that solid colour, then pastes each current preview image back over its tile into the icon.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim sbmp As Bitmap
        Dim san_bmp As Bitmap = New Bitmap(32, 48, Imaging.PixelFormat.Format24bppRgb)
        With Graphics.FromImage(san_bmp)
            ' The fill covers all 32x48 pixels, so nothing from the previous icon survives.
            .FillRectangle(New SolidBrush(Button18.BackColor), New Rectangle(0, 0, 32, 48))
            PictureBox16.Image = san_bmp
            ' No clone here: PictureBox16.Image and _CheatIconImage become the same bitmap, and
            ' the paste-back steps below edit it in place.
            _CheatIconImage = san_bmp
            .Dispose()
        End With
        Dim obmp As New Bitmap(PictureBox16.Image)
        Dim destbmp As Bitmap = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        Dim gr_dest As Graphics = Graphics.FromImage(destbmp)
        Dim srcRect As New Rectangle(0, 0, 16, 16)
        Dim destRect As New Rectangle(0, 0, 16, 16)
        ' At this point every tile is just the background colour, so the tile fields become plain
        ' colour backgrounds for later slot loads.
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)

        ' Unlike Button16, the preview boxes are not given the new tiles, so they keep the images
        ' the user loaded and can be pasted back below.
        chtl_bmp = destbmp
        gr_dest.Dispose()
        obmp = New Bitmap(PictureBox16.Image)
        destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(16, 0, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)

        chtr_bmp = destbmp
        gr_dest.Dispose()

        obmp = New Bitmap(PictureBox16.Image)
        destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 16, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)

        chml_bmp = destbmp
        gr_dest.Dispose()

        obmp = New Bitmap(PictureBox16.Image)
        destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(16, 16, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)

        chmr_bmp = destbmp
        gr_dest.Dispose()

        obmp = New Bitmap(PictureBox16.Image)
        destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 32, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)

        chbl_bmp = destbmp
        gr_dest.Dispose()

        obmp = New Bitmap(PictureBox16.Image)
        destbmp = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(16, 32, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)

        chbr_bmp = destbmp
        gr_dest.Dispose()

        ' Pasting back: each preview is drawn onto a copy of its solid tile, then copied at 1:1
        ' into its slot at destRect. The comments below give each slot's origin.
        sbmp = CType(PictureBox10.Image, Bitmap)
        ' Cloning keeps chtl_bmp a plain colour tile, so it still works as a clean background for
        ' the next load.
        san_bmp = CType(chtl_bmp.Clone(), Bitmap)
        With Graphics.FromImage(san_bmp)
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            ' A preview loaded through a slot handler is 32bppArgb, so its transparent pixels show
            ' the chosen background colour once drawn over the tile. Each preview box must hold a
            ' Bitmap here, since the cast and the draw need an image.
            .DrawImage(sbmp, 0, 0, 16, 16)
            .Dispose()
        End With

        obmp = New Bitmap(san_bmp)
        ' destbmp is the displayed icon itself, not a copy, so the draw below changes
        ' PictureBox16.Image directly.
        destbmp = CType(PictureBox16.Image, Bitmap)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
        gr_dest.Dispose()
        PictureBox16.Image = destbmp

        '=16,0
        sbmp = CType(PictureBox11.Image, Bitmap)
        ' Same steps for the top-right tile and preview.
        san_bmp = CType(chtr_bmp.Clone(), Bitmap)
        With Graphics.FromImage(san_bmp)
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .DrawImage(sbmp, 0, 0, 16, 16)
            .Dispose()
        End With

        obmp = New Bitmap(san_bmp)
        destbmp = CType(PictureBox16.Image, Bitmap)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(16, 0, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
        PictureBox16.Image = destbmp
        gr_dest.Dispose()
        '=0,16

        sbmp = CType(PictureBox12.Image, Bitmap)
        ' Same steps for the middle-left tile and preview.
        san_bmp = CType(chml_bmp.Clone(), Bitmap)
        With Graphics.FromImage(san_bmp)
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .DrawImage(sbmp, 0, 0, 16, 16)
            .Dispose()
        End With

        obmp = New Bitmap(san_bmp)
        destbmp = CType(PictureBox16.Image, Bitmap)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(0, 16, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
        PictureBox16.Image = destbmp
        gr_dest.Dispose()
        '=16,16
        sbmp = CType(PictureBox13.Image, Bitmap)
        ' Same steps for the middle-right tile and preview.
        san_bmp = CType(chmr_bmp.Clone(), Bitmap)
        With Graphics.FromImage(san_bmp)
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .DrawImage(sbmp, 0, 0, 16, 16)
            .Dispose()
        End With

        obmp = New Bitmap(san_bmp)
        destbmp = CType(PictureBox16.Image, Bitmap)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(16, 16, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
        PictureBox16.Image = destbmp
        gr_dest.Dispose()
        '=0,32
        sbmp = CType(PictureBox14.Image, Bitmap)
        ' Same steps for the bottom-left tile and preview.
        san_bmp = CType(chbl_bmp.Clone(), Bitmap)
        With Graphics.FromImage(san_bmp)
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .DrawImage(sbmp, 0, 0, 16, 16)
            .Dispose()
        End With

        obmp = New Bitmap(san_bmp)
        destbmp = CType(PictureBox16.Image, Bitmap)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(0, 32, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
        PictureBox16.Image = destbmp
        gr_dest.Dispose()
        '=16,32
        sbmp = CType(PictureBox15.Image, Bitmap)
        ' Same steps for the bottom-right tile and preview.
        san_bmp = CType(chbr_bmp.Clone(), Bitmap)
        With Graphics.FromImage(san_bmp)
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .DrawImage(sbmp, 0, 0, 16, 16)
            .Dispose()
        End With

        obmp = New Bitmap(san_bmp)
        destbmp = CType(PictureBox16.Image, Bitmap)
        gr_dest = Graphics.FromImage(destbmp)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(16, 32, 16, 16)
        gr_dest.DrawImage(obmp, destRect, srcRect, GraphicsUnit.Pixel)
        PictureBox16.Image = destbmp
        gr_dest.Dispose()


        ' Releases the many undisposed temporary bitmaps made above.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Picks the icon background and transparency colour through a colour dialog, starting from the
    ''' current button colour.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ColorDialog1.Color = Button18.BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Button18.BackColor = ColorDialog1.Color
            ' Forcing alpha to zero leaves only the RGB bits in ToArgb, so X6 gives exactly six
            ' digits: pure red 255,0,0 becomes 0x00FF0000, written "FF0000". With full alpha the
            ' same call would give eight digits.
            _CheatIconTransparency = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            ' Button18, the text box and _CheatIconTransparency always hold the same colour after
            ' a pick.
            TextBox12.Text = _CheatIconTransparency
        End If
    End Sub

    ''' <summary>
    ''' Limits the transparency text box to hex digits and backspace, and applies the typed colour
    ''' on Enter.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        Dim cl As Color

        Select Case KeyAsc
            ' Hex digits in either case pass through to the box; Enter later rewrites the text in
            ' uppercase.
            Case 48 To 57, 65 To 70, 97 To 102 'символы 0-9  A-F a-f
                'обрабатываем
            Case 13 'Enter
                ' The typed text is turned into a colour through HexColorToSystemColor and shown
                ' on the button.
                cl = HexColorToSystemColor(TextBox12.Text)
                Button18.BackColor = cl
                ' Alpha is zeroed again so the stored string is the same six-digit form the colour
                ' dialog produces, e.g. typing "ff8000" and Enter leaves "FF8000".
                cl = Color.FromArgb(0, Button18.BackColor)
                _CheatIconTransparency = cl.ToArgb.ToString("X6")
                TextBox12.Text = _CheatIconTransparency
                ' Marking Enter handled keeps it from reaching the text box as a typed character.
                e.Handled = True 'отменяем обработку
            ' Backspace is let through so the text can be edited.
            Case 8 'BackSpace  
                'обрабатываем
            Case Else
                ' Every other key is swallowed, so no character outside 0-9, A-F and a-f can be
                ' typed.
                e.Handled = True 'отменяем обработку
        End Select
    End Sub

    ''' <summary>
    ''' Loads an image for the top-left tile: a transparent 16x16 preview goes into PictureBox10,
    ''' and a copy drawn over the tile background is pasted into the icon's top-left slot.
    ''' </summary>
    Private Sub PictureBox10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox10.Click
        'load topleft logo 
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sfilename As String
            sfilename = OpenFileDialog1.FileName
            Dim img As Image = GetImageFromFile(sfilename)

            'сразу проверяем на размер цикона
            Dim tmp_bmp As Bitmap = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
            ' The preview is 32bppArgb so it keeps the file's transparency, which Button19 later
            ' relies on when pasting over a new colour.
            With Graphics.FromImage(tmp_bmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With
            ' The preview box gets its own clone, so tmp_bmp is not shared with it.
            PictureBox10.Image = CType(tmp_bmp.Clone(), Image)
            ' Drawing on a clone leaves chtl_bmp unchanged, so loading again starts from the same
            ' background instead of stacking images.
            Dim sbmp As Bitmap = CType(chtl_bmp.Clone(), Bitmap)
            With Graphics.FromImage(sbmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With

            Dim g As Graphics
            ' obmp is the icon shown in PictureBox16 itself, so the draw below edits it, and
            ' _CheatIconImage with it, in place.
            Dim obmp As Bitmap = CType(PictureBox16.Image, Bitmap)
            Dim sourceRect As Rectangle
            Dim destRect As Rectangle
            Dim destbmp As New Bitmap(sbmp)
            g = Graphics.FromImage(obmp)
            sourceRect = New Rectangle(0, 0, 64, 64)
            ' Drawing at 0,0 in pixel units, with no scaling, places the tile in the top-left
            ' slot.
            destRect = New Rectangle(0, 0, 64, 64)
            g.DrawImage(destbmp, destRect, sourceRect, GraphicsUnit.Pixel)
            PictureBox16.Image = obmp
            g.Dispose()


            GC.Collect()
            GC.WaitForPendingFinalizers()

        End If
    End Sub

    ''' <summary>
    ''' Same steps as the top-left handler, using chtr_bmp as background and the top-right slot at
    ''' 16,0.
    ''' </summary>
    Private Sub PictureBox11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.Click
        'load topright logo 
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sfilename As String
            sfilename = OpenFileDialog1.FileName
            Dim img As Image = GetImageFromFile(sfilename)

            'сразу проверяем на размер цикона
            Dim tmp_bmp As Bitmap = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)

            With Graphics.FromImage(tmp_bmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With
            ' The preview keeps its alpha; only the copy pasted into the icon is flattened onto
            ' the tile background.
            PictureBox11.Image = CType(tmp_bmp.Clone(), Image)
            Dim sbmp As Bitmap = CType(chtr_bmp.Clone(), Bitmap)
            With Graphics.FromImage(sbmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With

            Dim g As Graphics
            Dim obmp As Bitmap = CType(PictureBox16.Image, Bitmap)
            Dim sourceRect As Rectangle
            Dim destRect As Rectangle
            Dim destbmp As New Bitmap(sbmp)
            g = Graphics.FromImage(obmp)
            sourceRect = New Rectangle(0, 0, 16, 16)
            ' The 16x16 tile is copied 1:1 to the slot starting at 16,0.
            destRect = New Rectangle(16, 0, 16, 16)
            g.DrawImage(destbmp, destRect, sourceRect, GraphicsUnit.Pixel)
            PictureBox16.Image = obmp
            g.Dispose()


            GC.Collect()
            GC.WaitForPendingFinalizers()

        End If
    End Sub

    ''' <summary>
    ''' Same steps as the top-left handler, using chml_bmp as background and the middle-left slot at
    ''' 0,16.
    ''' </summary>
    Private Sub PictureBox12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox12.Click
        'load middle-left logo 
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sfilename As String
            sfilename = OpenFileDialog1.FileName
            Dim img As Image = GetImageFromFile(sfilename)

            'сразу проверяем на размер цикона
            Dim tmp_bmp As Bitmap = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)

            With Graphics.FromImage(tmp_bmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With
            PictureBox12.Image = CType(tmp_bmp.Clone(), Image)
            Dim sbmp As Bitmap = CType(chml_bmp.Clone(), Bitmap)
            With Graphics.FromImage(sbmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With

            Dim g As Graphics
            Dim obmp As Bitmap = CType(PictureBox16.Image, Bitmap)
            Dim sourceRect As Rectangle
            Dim destRect As Rectangle
            Dim destbmp As New Bitmap(sbmp)
            g = Graphics.FromImage(obmp)
            sourceRect = New Rectangle(0, 0, 16, 16)
            ' The tile is copied 1:1 to the slot starting at 0,16.
            destRect = New Rectangle(0, 16, 16, 16)
            g.DrawImage(destbmp, destRect, sourceRect, GraphicsUnit.Pixel)
            PictureBox16.Image = obmp
            g.Dispose()


            GC.Collect()
            GC.WaitForPendingFinalizers()

        End If
    End Sub

    ''' <summary>
    ''' Same steps as the top-left handler, using chmr_bmp as background and the middle-right slot
    ''' at 16,16.
    ''' </summary>
    Private Sub PictureBox13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox13.Click
        'load middle-right logo 
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sfilename As String
            sfilename = OpenFileDialog1.FileName
            Dim img As Image = GetImageFromFile(sfilename)

            'сразу проверяем на размер цикона
            Dim tmp_bmp As Bitmap = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
            With Graphics.FromImage(tmp_bmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With
            PictureBox13.Image = CType(tmp_bmp.Clone(), Image)
            Dim sbmp As Bitmap = CType(chmr_bmp.Clone(), Bitmap)
            With Graphics.FromImage(sbmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With

            Dim g As Graphics
            Dim obmp As Bitmap = CType(PictureBox16.Image, Bitmap)
            Dim sourceRect As Rectangle
            Dim destRect As Rectangle
            Dim destbmp As New Bitmap(sbmp)
            g = Graphics.FromImage(obmp)
            sourceRect = New Rectangle(0, 0, 16, 16)
            ' The tile is copied 1:1 to the slot starting at 16,16.
            destRect = New Rectangle(16, 16, 16, 16)
            g.DrawImage(destbmp, destRect, sourceRect, GraphicsUnit.Pixel)
            PictureBox16.Image = obmp
            g.Dispose()


            GC.Collect()
            GC.WaitForPendingFinalizers()

        End If
    End Sub

    ''' <summary>
    ''' Same steps as the top-left handler, using chbl_bmp as background and the bottom-left slot at
    ''' 0,32.
    ''' </summary>
    Private Sub PictureBox14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox14.Click
        'load bottom-left logo 
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sfilename As String
            sfilename = OpenFileDialog1.FileName
            Dim img As Image = GetImageFromFile(sfilename)

            'сразу проверяем на размер цикона
            Dim tmp_bmp As Bitmap = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
            With Graphics.FromImage(tmp_bmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With
            PictureBox14.Image = CType(tmp_bmp.Clone(), Image)
            Dim sbmp As Bitmap = CType(chbl_bmp.Clone(), Bitmap)
            With Graphics.FromImage(sbmp)
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .DrawImage(img, 0, 0, 16, 16)
                .Dispose()
            End With

            Dim g As Graphics
            Dim obmp As Bitmap = CType(PictureBox16.Image, Bitmap)
            Dim sourceRect As Rectangle
            Dim destRect As Rectangle
            Dim destbmp As New Bitmap(sbmp)
            g = Graphics.FromImage(obmp)
            sourceRect = New Rectangle(0, 0, 16, 16)
            ' The tile is copied 1:1 to the slot starting at 0,32.
            destRect = New Rectangle(0, 32, 16, 16)
            g.DrawImage(destbmp, destRect, sourceRect, GraphicsUnit.Pixel)
            PictureBox16.Image = obmp
            g.Dispose()


            GC.Collect()
            GC.WaitForPendingFinalizers()

        End If
    End Sub

    ''' <summary>
    ''' The cross cursor marks PictureBox18 as a place to pick a pixel colour.
    ''' </summary>
    Private Sub PictureBox18_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox18.MouseEnter
        Me.Cursor = Cursors.Cross
    End Sub

    Private Sub PictureBox18_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox18.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox17_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox17.MouseEnter
        ' The hand cursor marks PictureBox17 as clickable.
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox17_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox17.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Picks the scroll bar transparency colour from the pixel under the cursor when the mouse
    ''' button is released over PictureBox18.
    ''' </summary>
    Private Sub PictureBox18_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox18.MouseUp
        ' Reads from a copy of _ScrollBarImage, so picking never touches the stored image.
        Dim Bmp As New Bitmap(_ScrollBarImage)
        Dim myPoint As Point
        ' The point is read from the current cursor position converted into box coordinates.
        myPoint = PictureBox18.PointToClient(Cursor.Position)
        ' A press inside the box still raises MouseUp on it after a drag outside, so the point is
        ' checked against the box size first. Box coordinates are used directly as image pixel
        ' coordinates, so this expects the image to be shown unscaled from the box's top-left and
        ' to cover the whole box.
        If myPoint.X >= 0 And myPoint.Y >= 0 And myPoint.X < PictureBox18.Width And myPoint.Y < PictureBox18.Height Then
            Dim stransparency As Color
            ' As with the icon colour, alpha is zeroed so the string is six RGB digits, e.g. a
            ' pixel 0,128,255 gives "0080FF".
            stransparency = Color.FromArgb(0, Bmp.GetPixel(myPoint.X, myPoint.Y))
            ' The button shows the pixel with its own alpha, while the stored string has none.
            Button20.BackColor = Bmp.GetPixel(myPoint.X, myPoint.Y)
            _ScrollBarTransparency = stransparency.ToArgb.ToString("X6")
            TextBox13.Text = _ScrollBarTransparency
        End If
    End Sub

    ''' <summary>
    ''' While the mouse moves over PictureBox18, Label19 previews the colour that a click there
    ''' would pick, using the same bounds check and coordinates as MouseUp.
    ''' </summary>
    Private Sub PictureBox18_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox18.MouseMove
        Dim Bmp As New Bitmap(_ScrollBarImage)
        Dim myPoint As Point
        myPoint = PictureBox18.PointToClient(Cursor.Position)
        If myPoint.X >= 0 And myPoint.Y >= 0 And myPoint.X < PictureBox18.Width And myPoint.Y < PictureBox18.Height Then
            Label19.BackColor = Bmp.GetPixel(myPoint.X, myPoint.Y)
        End If
    End Sub
End Class
