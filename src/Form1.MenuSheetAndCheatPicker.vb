' Builds a 128x192 menu sheet in PictureBox3, laid out as two columns by three rows of 64x64
' cells, and lets the user load a 16x16 cheat icon and pick a transparency colour from it. The two
' button handlers fill the shared tile fields tl_bmp, tr_bmp, ml_bmp, mr_bmp, bl_bmp and br_bmp
' from different sources. Each then runs the same overlay pass: a copy of every tile gets the
' image from one of PictureBox4 to PictureBox9 drawn over it, and the result is pasted back into
' its cell of the sheet. The cheat icon handler composites the chosen file over chbr_bmp and
' pastes it into PictureBox16's image. The PictureBox16 mouse handlers read pixels of
' _CheatIconImage under the cursor, previewing on move and storing a six-digit hex colour on
' release.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '"Menu" button
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        ' Starts a fresh 128x192 sheet filled with Button13's back colour. The same bitmap object
        ' becomes both PictureBox3.Image and _MenuIconImage, so every later draw into
        ' PictureBox3.Image in this handler also shows up in _MenuIconImage.
        Dim bmp_main As New Bitmap(128, 192, Imaging.PixelFormat.Format24bppRgb)
        Dim gr_main As Graphics = Graphics.FromImage(bmp_main)
        gr_main.FillRectangle(New SolidBrush(Me.Button13.BackColor), New Rectangle(0, 0, 128, 192))
        Me.PictureBox3.Image = bmp_main
        _MenuIconImage = bmp_main
        gr_main.Dispose()

        Dim bmp_tmp, tl_main As Bitmap
        Dim gr_main_2 As Graphics
        Dim tl_rec, rec_main As Rectangle

        ' Each tile is cut from a new copy of the sheet: source rectangle tl_rec is copied to
        ' (0,0) of a new 64x64 bitmap. Here cell (0,0) becomes tl_bmp. Because the sheet is one
        ' flat colour at this point, all six tiles come out identical.
        bmp_tmp = New Bitmap(PictureBox3.Image)

        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main_2 = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main_2.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        tl_bmp = tl_main
        gr_main_2.Dispose()

        ' Source cells for the remaining tiles: tr_bmp from (64,0), ml_bmp from (0,64), mr_bmp
        ' from (64,64), bl_bmp from (0,128) and br_bmp from (64,128).
        bmp_tmp = New Bitmap(PictureBox3.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main_2 = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(64, 0, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main_2.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        tr_bmp = tl_main
        gr_main_2.Dispose()

        bmp_tmp = New Bitmap(PictureBox3.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main_2 = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 64, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main_2.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        ml_bmp = tl_main
        gr_main_2.Dispose()


        bmp_tmp = New Bitmap(PictureBox3.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main_2 = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(64, 64, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main_2.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        mr_bmp = tl_main
        gr_main_2.Dispose()


        bmp_tmp = New Bitmap(PictureBox3.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main_2 = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 128, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main_2.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        bl_bmp = tl_main
        gr_main_2.Dispose()

        bmp_tmp = New Bitmap(PictureBox3.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main_2 = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(64, 128, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main_2.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        br_bmp = tl_main
        gr_main_2.Dispose()


        Dim sidebit As Bitmap
        Dim bmp_bg, bmp_draw As Bitmap
        Dim gr_bg, gr_draw As Graphics
        Dim tl_tmb As Bitmap


        ' Overlay pass, top-left cell. The tile is cloned so the shared field keeps its plain
        ' version. The PictureBox4 image is then scaled to 64x64 with bicubic interpolation and
        ' drawn over the clone. Wherever that image has transparent pixels, the tile colour shows
        ' through.
        sidebit = PictureBox4.Image
        bmp_bg = tl_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        ' Pastes the overlaid tile back into the sheet at the cell it came from.
        ' Graphics.FromImage on PictureBox3.Image edits that bitmap in place. The following
        ' assignment hands the same edited bitmap back to the control.
        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        gr_draw.Dispose()
        PictureBox3.Image = tl_tmb

        ' The same overlay-and-paste step repeats for each remaining cell: PictureBox5 over tr_bmp
        ' goes to (64,0), PictureBox6 over ml_bmp to (0,64), PictureBox7 over mr_bmp to (64,64),
        ' PictureBox8 over bl_bmp to (0,128), and PictureBox9 over br_bmp to (64,128).
        sidebit = PictureBox5.Image
        bmp_bg = tr_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 0, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)

        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()


        sidebit = PictureBox6.Image
        bmp_bg = ml_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 64, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_tmb

        gr_draw.Dispose()

        ' PictureBox7's image over mr_bmp, pasted at the middle-right cell; the destination x of
        ' 64 selects the right-hand column.
        sidebit = PictureBox7.Image
        bmp_bg = mr_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 64, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)

        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()


        sidebit = PictureBox8.Image
        bmp_bg = bl_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 128, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)

        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()

        ' The last cell is bottom-right: PictureBox9's image over br_bmp, destination (64,128),
        ' which fills the sheet down to its 192-pixel bottom edge.
        sidebit = PictureBox9.Image
        bmp_bg = br_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 128, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)

        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()


        ' Forces a collection and waits for finalizers, so the GDI+ memory held by the many
        ' temporary bitmaps created above is released once they are unreachable, rather than when
        ' the collector next runs on its own.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    'Old Style Icon
    Private Sub Button14_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        Dim tl_main As Bitmap
        Dim gr_main As Graphics

        Dim tl_rec, rec_main As Rectangle
        Dim bmp_tmp As Bitmap


        ' Tiles here come from one 64-pixel-high strip of PictureBox2's image starting at y=64.
        ' The top row is taken from x=16, the middle row from x=96 and the bottom row from x=176,
        ' so the strip spans x 16 to 240.
        bmp_tmp = New Bitmap(PictureBox2.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(16, 64, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)

        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        ' Both fields point to the same bitmap, so the left and right cells of a row start out
        ' identical. Sharing the object is harmless because the overlay pass below only ever reads
        ' these fields through Clone.
        tl_bmp = tl_main
        tr_bmp = tl_main
        gr_main.Dispose()


        bmp_tmp = New Bitmap(tl_bmp)
        ' Unlike Button15, this handler does not create a new sheet. It draws into whatever bitmap
        ' PictureBox3 already holds, for example one left by Button15. That image therefore has to
        ' exist, be at least 128x192, and have a pixel format Graphics.FromImage accepts.
        tl_main = PictureBox3.Image
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_main
        gr_main.Dispose()

        bmp_tmp = New Bitmap(tr_bmp)
        tl_main = PictureBox3.Image
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 0, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_main
        gr_main.Dispose()


        ' Middle row: cut from x=96 of the strip and shared by ml_bmp and mr_bmp, then pasted at
        ' (0,64) and (64,64).
        bmp_tmp = New Bitmap(PictureBox2.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(96, 64, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)

        ml_bmp = tl_main
        mr_bmp = tl_main
        gr_main.Dispose()

        bmp_tmp = New Bitmap(ml_bmp)
        tl_main = PictureBox3.Image
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 64, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_main
        gr_main.Dispose()

        bmp_tmp = New Bitmap(mr_bmp)
        tl_main = PictureBox3.Image
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 64, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_main
        gr_main.Dispose()

        ' Bottom row: cut from x=176 of the strip and shared by bl_bmp and br_bmp, then pasted at
        ' (0,128) and (64,128).
        bmp_tmp = New Bitmap(PictureBox2.Image)
        tl_main = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(176, 64, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)

        bl_bmp = tl_main
        br_bmp = tl_main
        gr_main.Dispose()


        bmp_tmp = New Bitmap(bl_bmp)
        tl_main = PictureBox3.Image
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 128, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_main
        gr_main.Dispose()

        bmp_tmp = New Bitmap(br_bmp)
        tl_main = PictureBox3.Image
        gr_main = Graphics.FromImage(tl_main)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 128, 64, 64)
        gr_main.DrawImage(bmp_tmp, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_main
        gr_main.Dispose()

        ' This takes a reference, not a snapshot. The overlay pass below draws into this same
        ' object, so _MenuIconImage ends up with the overlays as well.
        _MenuIconImage = PictureBox3.Image

        Dim sidebit As Bitmap
        Dim bmp_bg, bmp_draw As Bitmap
        Dim gr_bg, gr_draw As Graphics
        Dim tl_tmb As Bitmap


        ' Same overlay pass as in Button15, using PictureBox4 to PictureBox9 over the six tiles,
        ' each pasted into its matching cell.
        sidebit = PictureBox4.Image
        bmp_bg = tl_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 0, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        gr_draw.Dispose()
        PictureBox3.Image = tl_tmb

        sidebit = PictureBox5.Image
        bmp_bg = tr_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 0, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()

        sidebit = PictureBox6.Image
        bmp_bg = ml_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 64, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()

        sidebit = PictureBox7.Image
        bmp_bg = mr_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 64, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()

        ' Bottom-left cell: PictureBox8's image over a clone of bl_bmp, pasted at (0,128).
        sidebit = PictureBox8.Image
        bmp_bg = bl_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(0, 128, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()


        sidebit = PictureBox9.Image
        bmp_bg = br_bmp.Clone
        gr_bg = Graphics.FromImage(bmp_bg)
        gr_bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr_bg.DrawImage(sidebit, 0, 0, 64, 64)
        gr_bg.Dispose()


        bmp_draw = New Bitmap(bmp_bg)
        tl_tmb = PictureBox3.Image
        gr_draw = Graphics.FromImage(tl_tmb)
        tl_rec = New Rectangle(0, 0, 64, 64)
        rec_main = New Rectangle(64, 128, 64, 64)
        gr_draw.DrawImage(bmp_draw, rec_main, tl_rec, GraphicsUnit.Pixel)
        PictureBox3.Image = tl_tmb
        gr_draw.Dispose()

        ' Same forced collection as in Button15, releasing this handler's temporary bitmaps.
        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub


    '"Cheat" icon
    Private Sub PictureBox15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox15.Click

        ' Clears the previous file name so the dialog opens empty, and restricts the listed files
        ' to _filter_all_images.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _filter_all_images
        Dim res As DialogResult = OpenFileDialog1.ShowDialog()
        ' Any result other than OK, such as Cancel, leaves both the preview and PictureBox16
        ' unchanged.
        If res = Windows.Forms.DialogResult.OK Then
            Dim filename As String = OpenFileDialog1.FileName
            Dim inImage As System.Drawing.Image

            inImage = GetImageFromFile(filename)

            ' Scales the chosen image down to 16x16 in a 32-bit ARGB bitmap, so its transparency
            ' survives for the PictureBox15 preview. For example, a 64x64 file is reduced by a
            ' factor of four in each direction.
            Dim bmp_tmp As New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)

            Dim g As Graphics = Graphics.FromImage(bmp_tmp)

            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(inImage, 0, 0, 16, 16)
            g.Dispose()


            ' The preview gets a clone, so it owns a separate copy from bmp_tmp.
            PictureBox15.Image = bmp_tmp.Clone

            ' A clone of chbr_bmp serves as the background, so chbr_bmp itself stays unchanged for
            ' later loads. The icon is drawn a second time from the original inImage at 16x16 over
            ' this clone, and its transparent pixels let the background show through.
            Dim bmp_bg As Bitmap = chbr_bmp.Clone

            g = Graphics.FromImage(bmp_bg)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(inImage, 0, 0, 16, 16)
            g.Dispose()


            ' Edits PictureBox16's current bitmap in place. The 16x16 composite from source
            ' (0,0,16,16) lands at x 16 to 31 and y 32 to 47, so PictureBox16's image must extend
            ' at least that far.
            Dim tl_main As Bitmap = PictureBox16.Image
            Dim bmp_2 As New Bitmap(bmp_bg)

            Dim gr_main As Graphics = Graphics.FromImage(tl_main)

            Dim tl_rec, rec_main As Rectangle
            tl_rec = New Rectangle(0, 0, 16, 16)
            rec_main = New Rectangle(16, 32, 16, 16)
            gr_main.DrawImage(bmp_2, rec_main, tl_rec, GraphicsUnit.Pixel)


            PictureBox16.Image = tl_main
            gr_main.Dispose()

            GC.Collect()
            GC.WaitForPendingFinalizers()


        End If
    End Sub

    ''' <summary>
    ''' Live preview while hovering. The cursor position is converted to PictureBox16 client
    ''' coordinates, and those are used directly as pixel coordinates in a copy of _CheatIconImage.
    ''' This assumes the image is drawn unscaled from the box's top-left corner. The sampled colour
    ''' is shown in Label20.
    ''' </summary>
    Private Sub PictureBox16_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox16.MouseMove

        Dim user_pick_col As Color

        Dim bmp_Store As New Bitmap(_CheatIconImage)
        Dim tmp_coords As Point = PictureBox16.PointToClient(Windows.Forms.Cursor.Position)
        ' Skips positions outside the box, which can occur when screen coordinates are converted
        ' during the move.
        If tmp_coords.X >= 0 And tmp_coords.Y >= 0 And tmp_coords.X < PictureBox16.Width And tmp_coords.Y < PictureBox16.Height Then
            user_pick_col = bmp_Store.GetPixel(tmp_coords.X, tmp_coords.Y)
            Label20.BackColor = user_pick_col

        End If


    End Sub

    ''' <summary>
    ''' Crosshair cursor while over the colour picker; MouseLeave restores the default.
    ''' </summary>
    Private Sub PictureBox16_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox16.MouseEnter
        Me.Cursor = Cursors.Cross
    End Sub

    Private Sub PictureBox16_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox16.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' On release, samples the same pixel as the hover preview and commits it as the transparency
    ''' colour.
    ''' </summary>
    Private Sub PictureBox16_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox16.MouseUp

        Dim user_pick_col As Color

        Dim bmp_Store As New Bitmap(_CheatIconImage)
        Dim tmp_coords As Point = PictureBox16.PointToClient(Windows.Forms.Cursor.Position)

        If tmp_coords.X >= 0 And tmp_coords.Y >= 0 And tmp_coords.X < PictureBox16.Width And tmp_coords.Y < PictureBox16.Height Then

            user_pick_col = bmp_Store.GetPixel(tmp_coords.X, tmp_coords.Y)

            ' Zeroing alpha leaves only the RGB bits in ToArgb, so the value lies between 0 and
            ' &HFFFFFF and "X6" always gives exactly six hex digits. For example, opaque red
            ' (255,255,0,0) becomes &H00FF0000, which formats as "FF0000", and black becomes
            ' "000000".
            Dim bmp_tcolor As Color = Color.FromArgb(0, user_pick_col)
            Dim bmp_hextc As String = bmp_tcolor.ToArgb.ToString("X6")
            ' Button18 shows the colour with its original alpha, while the stored string carries
            ' RGB only.
            Me.Button18.BackColor = user_pick_col
            ' The hex string is kept in _CheatIconTransparency and mirrored into TextBox12, so
            ' both always hold the same value after a pick.
            _CheatIconTransparency = bmp_hextc
            Me.TextBox12.Text = bmp_hextc
        End If
        ' Releases the sampled copy whether or not the click fell inside the box.
        bmp_Store.Dispose()
    End Sub

    ''' <summary>
    ''' PictureBox10 to PictureBox15 each show a hand cursor on enter, marking them as clickable.
    ''' </summary>
    Private Sub PictureBox15_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox15.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox14_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox14.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox13_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox13.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox12_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox12.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox11_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox10_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox10.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' The matching leave handlers for PictureBox10 to PictureBox15 restore the default cursor.
    ''' </summary>
    Private Sub PictureBox15_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox15.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox14_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox14.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox13_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox13.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox12_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox12.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox11_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox10_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox10.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub


End Class
