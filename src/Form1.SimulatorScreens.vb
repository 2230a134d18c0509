' Paints the simulated screens of a handheld menu into a fresh 256 by 192 bitmap and hands a copy
' of it to PictureBox20. Each routine starts from PictureBox2's image stretched to fill the
' canvas. It then layers boxes, highlights, text and icons in painter's order. It ends with the
' same footer: a title at the left of row 176 and the current long time right-aligned to x 255.
' Colours come from the BackColor of buttons used as swatches, and strings come from arrays
' indexed by language. Shared state drives the look: bottom_x and bottom_y pick what is
' highlighted, while scroll_bar_y and scroll_bar_move set list scrolling and whether hover bands
' show.
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Background for every screen; each routine draws it first at 0,0 stretched to 256 by 192, so
    ''' every later layer lands on top of it.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Button5 to Button11 are read here only for their BackColor, as a palette: Button10 for
    ''' header and footer text, Button9 and Button8 for body text, Button7 and Button6 for box
    ''' border and fill, Button11 for the row highlight and Button5 for the dialog button highlight.
    ''' </summary>
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    ''' <summary>
    ''' Its SelectedIndex, times 16, is the alpha of the hover band in the file and ROM lists, so it
    ''' must stay between 0 and 15 to keep the alpha inside 0 to 255; index 8 gives 128, half
    ''' see-through, and index 0 gives a fully transparent band.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Draws the settings screen: a bordered panel of six option rows, with the row under the
    ''' pointer filled in Button11's colour.
    ''' </summary>
    Sub sim_settings()
        Dim medFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        Dim smallFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular)
        Dim sb As New SolidBrush(Button10.BackColor)
        Dim sb2 As New SolidBrush(Button9.BackColor)
        Dim stringFormat As New StringFormat()
        stringFormat.FormatFlags = StringFormatFlags.NoWrap
        Dim grTemp As Drawing.Graphics
        Dim Img_bg As Image = PictureBox2.Image
        Dim Img As System.Drawing.Bitmap
        Dim x As Single = 0
        Dim y As Single = 176
        ' Unlike the list screens, this canvas is 32-bit ARGB rather than 24-bit RGB.
        Img = New Drawing.Bitmap(256, 192, Imaging.PixelFormat.Format32bppArgb)
        grTemp = System.Drawing.Graphics.FromImage(Img)
        grTemp.InterpolationMode = InterpolationMode.HighQualityBicubic
        grTemp.DrawImage(Img_bg, 0, 0, 256, 192)
        Dim size As SizeF
        Dim rect As Rectangle
        ' The title is centred on x 128 by measuring it first; x, which is 0, is passed as the y
        ' argument, so the title sits on the top edge.
        size = grTemp.MeasureString(Settings_Misc_Str(language), medFont)
        grTemp.DrawString(Settings_Misc_Str(language), medFont, sb, 128 - size.Width / 2, x, stringFormat)
        ' Two fills one pixel apart make a one-pixel Button7 border around a Button6 panel, 38 to
        ' 218 across outside and 39 to 217 inside.
        rect = New Rectangle(38, 39, 181, 115)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), rect)
        rect = New Rectangle(39, 40, 179, 113)
        grTemp.FillRectangle(New SolidBrush(Button6.BackColor), rect)

        ' Each test covers a 14-pixel band, inclusive at both ends, while the fill is 15 tall; for
        ' a pointer at y 70 only the second test passes, filling y 62 to 76. No band starts at
        ' 104, so nothing lights between y 104 and 115, the gap left by the blank line in the text
        ' below.
        If bottom_x >= 39 And bottom_y >= 48 And bottom_x <= 218 And bottom_y <= 61 Then
            rect = New Rectangle(39, 48, 179, 15)
            grTemp.FillRectangle(New SolidBrush(Button11.BackColor), rect)
        End If
        If bottom_x >= 39 And bottom_y >= 62 And bottom_x <= 218 And bottom_y <= 75 Then
            rect = New Rectangle(39, 62, 179, 15)
            grTemp.FillRectangle(New SolidBrush(Button11.BackColor), rect)
        End If
        If bottom_x >= 39 And bottom_y >= 76 And bottom_x <= 218 And bottom_y <= 89 Then
            rect = New Rectangle(39, 76, 179, 15)
            grTemp.FillRectangle(New SolidBrush(Button11.BackColor), rect)
        End If
        If bottom_x >= 39 And bottom_y >= 90 And bottom_x <= 218 And bottom_y <= 103 Then
            rect = New Rectangle(39, 90, 179, 15)
            grTemp.FillRectangle(New SolidBrush(Button11.BackColor), rect)
        End If
        If bottom_x >= 39 And bottom_y >= 116 And bottom_x <= 218 And bottom_y <= 129 Then
            rect = New Rectangle(39, 116, 179, 15)
            grTemp.FillRectangle(New SolidBrush(Button11.BackColor), rect)
        End If
        If bottom_x >= 39 And bottom_y >= 130 And bottom_x <= 218 And bottom_y <= 143 Then
            rect = New Rectangle(39, 130, 179, 15)
            grTemp.FillRectangle(New SolidBrush(Button11.BackColor), rect)
        End If

        ' The six labels are one string joined by newlines and drawn from y 48 in a single call,
        ' so their spacing comes from the 7-point font's line height, not from the bands above;
        ' the double newline is the empty row.
        Dim line As String = Enhanced_Mode_Enabled_Str(language) + vbNewLine + Cheat_Codes_Disabled_Str(language) + vbNewLine + LCD_Brightness_2_Str(language) + vbNewLine + Language_English_Str(language) + vbNewLine + vbNewLine + Boot_from_Slot_2_Str(language) + vbNewLine + Return_To_Main_menu_Str(language)
        grTemp.DrawString(line, smallFont, sb2, 50, 48, stringFormat)

        grTemp.DrawString(DSLite_Skin_Editor_Str(language), medFont, sb, x, y, stringFormat)
        size = grTemp.MeasureString(DateTime.Now.ToLongTimeString(), medFont)
        grTemp.DrawString(DateTime.Now.ToLongTimeString(), medFont, sb, 255 - size.Width, y, stringFormat)
        grTemp.Dispose()

        ' A clone goes to the picture box so that Img can be disposed on the next line without
        ' touching the image on show.
        PictureBox20.Image = CType(Img.Clone, Image)
        Img.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the ROM list as sim_view_rom does, without hover bands, then overlays a question with
    ''' Yes and No buttons whose hovered face is filled in Button5's colour.
    ''' </summary>
    Sub sim_enable_cheats()
        Dim i As Integer = 0
        Dim medFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        Dim smallFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular)
        Dim sb As New SolidBrush(Button10.BackColor)
        Dim sb2 As New SolidBrush(Button9.BackColor)
        Dim sb3 As New SolidBrush(Button8.BackColor)
        Dim stringFormat As New StringFormat()
        stringFormat.FormatFlags = StringFormatFlags.NoWrap
        Dim Img_Icon As System.Drawing.Bitmap
        Dim grIcon As Drawing.Graphics
        Dim grTemp As Drawing.Graphics
        Dim Img_bg As Image = PictureBox2.Image
        Dim Img As System.Drawing.Bitmap
        Dim x As Single = 0
        Dim y As Single = 176
        Dim Img_Bar As Drawing.Bitmap
        Dim rect_dest, rect As Rectangle

        ' A 24-bit canvas has no alpha, so the finished screen is opaque everywhere.
        Img = New Drawing.Bitmap(256, 192, Imaging.PixelFormat.Format24bppRgb)
        grTemp = System.Drawing.Graphics.FromImage(Img)
        grTemp.InterpolationMode = InterpolationMode.HighQualityBicubic

        grTemp.DrawImage(Img_bg, 0, 0, 256, 192)

        Dim size As SizeF
        grTemp.DrawString(DSLite_Skin_Editor_Str(language), medFont, sb, x, y, stringFormat)
        size = grTemp.MeasureString(DateTime.Now.ToLongTimeString(), medFont)
        grTemp.DrawString(DateTime.Now.ToLongTimeString(), medFont, sb, 255 - size.Width, y, stringFormat)
        size = grTemp.MeasureString(View_ROM_Str(language), medFont)
        grTemp.DrawString(View_ROM_Str(language), medFont, sb, 255 - size.Width, 0, stringFormat)

        Dim string_num As Integer
        ' Maps the thumb offset to the first visible entry. The thumb is 48 tall in a 160-pixel
        ' track, so it fits for offsets 0 to 112, and Int truncates: 0 shows entries 0 to 3, 56
        ' shows 4 to 7 and 112 shows 8 to 11. Both arrays must hold at least string_num plus 4
        ' entries.
        string_num = Int(scroll_bar_y / 112 * 8)
        For i = 0 To 3
            ' Each row is 40 pixels high from y 16: the text sits at y 15 plus 40i, beside a 32 by
            ' 32 icon at x 4, y 20 plus 40i.
            grTemp.DrawString(sim_text_array(i + string_num), smallFont, sb3, 40, 15 + i * 40, stringFormat)
            Img_Icon = sim_icon_array(i + string_num)
            ' Only the icon's top-left 32 by 32 pixels are kept, copied into a fresh ARGB bitmap,
            ' and a further copy of that is what reaches the canvas.
            Img_Bar = New Drawing.Bitmap(32, 32, Imaging.PixelFormat.Format32bppArgb)
            grIcon = Drawing.Graphics.FromImage(Img_Bar)
            rect = New Rectangle(0, 0, 32, 32)
            rect_dest = New Rectangle(0, 0, 32, 32)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

            Img_Icon = New Drawing.Bitmap(Img_Bar)
            grIcon = System.Drawing.Graphics.FromImage(Img)
            rect = New Rectangle(0, 0, 32, 32)
            rect_dest = New Rectangle(4, (i * 40 + 20), 32, 32)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()
        Next

        ' The track is ten 8 by 16 tiles in column x 248, all cut from the fourth tile of
        ' PictureBox18's sheet at source y 48, and stacked from y 16 to 176; Button20's colour is
        ' the sheet's key colour.
        For i = 0 To 9
            Img_Icon = CType(PictureBox18.Image, Bitmap)

            Img_Bar = New Drawing.Bitmap(8, 16, Imaging.PixelFormat.Format24bppRgb)
            grIcon = Drawing.Graphics.FromImage(Img_Bar)
            rect = New Rectangle(0, 3 * 16, 8, 16)
            rect_dest = New Rectangle(0, 0, 8, 16)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

            Img_Icon = New Drawing.Bitmap(Img_Bar)
            grIcon = System.Drawing.Graphics.FromImage(Img)
            rect = New Rectangle(0, 0, 8, 16)
            rect_dest = New Rectangle(248, (i * 16) + 16, 8, 16)
            Img_Icon.MakeTransparent(Button20.BackColor)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()
        Next

        ' The thumb is the sheet's top 48 pixels, drawn after the track so that it covers it, at
        ' scroll_bar_y below the track's top at 16.
        Img_Icon = CType(PictureBox18.Image, Bitmap)

        Img_Bar = New Drawing.Bitmap(8, 48, Imaging.PixelFormat.Format24bppRgb)
        grIcon = Drawing.Graphics.FromImage(Img_Bar)
        rect = New Rectangle(0, 0, 8, 48)
        rect_dest = New Rectangle(0, 0, 8, 48)
        grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

        Img_Icon = New Drawing.Bitmap(Img_Bar)

        grIcon = System.Drawing.Graphics.FromImage(Img)
        rect = New Rectangle(0, 0, 8, 48)
        rect_dest = New Rectangle(248, (scroll_bar_y) + 16, 8, 48)
        Img_Icon.MakeTransparent(Button20.BackColor)
        grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
        grIcon.Dispose()

        ' Dialog panel: a one-pixel Button7 border around a Button6 fill, spanning 24 to 228
        ' across and 46 to 145 down.
        Dim box As Rectangle = New Rectangle(24, 46, 205, 100)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)
        box = New Rectangle(25, 47, 203, 98)
        grTemp.FillRectangle(New SolidBrush(Button6.BackColor), box)

        ' Each button is framed by four 2-pixel strips. Yes spans 58 to 121 across and 106 to 130
        ' down, and No has the same shape from 136 to 199. This leaves interiors of 60 to 119 and
        ' 138 to 197, which the hit tests below use.
        box = New Rectangle(59, 106, 62, 2)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)
        box = New Rectangle(59, 129, 62, 2)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)
        box = New Rectangle(58, 107, 2, 23)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)
        box = New Rectangle(120, 107, 2, 23)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)

        box = New Rectangle(137, 106, 62, 2)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)
        box = New Rectangle(137, 129, 62, 2)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)
        box = New Rectangle(136, 107, 2, 23)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)
        box = New Rectangle(198, 107, 2, 23)
        grTemp.FillRectangle(New SolidBrush(Button7.BackColor), box)

        ' The hit range is inclusive, 60 to 119 across and 108 to 128 down, and the 60 by 21 fill
        ' covers exactly that interior.
        If bottom_x >= 60 And bottom_y >= 108 And bottom_x <= 119 And bottom_y <= 128 Then

            box = New Rectangle(60, 108, 60, 21)
            grTemp.FillRectangle(New SolidBrush(Button5.BackColor), box)
        End If
        If bottom_x >= 138 And bottom_y >= 108 And bottom_x <= 197 And bottom_y <= 128 Then

            box = New Rectangle(138, 108, 60, 21)
            grTemp.FillRectangle(New SolidBrush(Button5.BackColor), box)

        End If

        ' The two question lines are centred on x 128, at y 65 and 81.
        size = grTemp.MeasureString(Do_You_Want_To_enable_Str(language), medFont)
        grTemp.DrawString(Do_You_Want_To_enable_Str(language), medFont, sb2, 128 - size.Width / 2, 65, stringFormat)

        size = grTemp.MeasureString(cheat_codes_for_this_game_str(language), medFont)
        grTemp.DrawString(cheat_codes_for_this_game_str(language), medFont, sb2, 128 - size.Width / 2, 81, stringFormat)

        ' Yes and No are centred on their button interiors: 90 is 60 plus 30, and 168 is 138 plus
        ' 30.
        size = grTemp.MeasureString(Yes_Str(language), medFont)
        grTemp.DrawString(Yes_Str(language), medFont, sb2, 90 - size.Width / 2, 111, stringFormat)
        size = grTemp.MeasureString(No_Str(language), medFont)
        grTemp.DrawString(No_Str(language), medFont, sb2, 168 - size.Width / 2, 111, stringFormat)

        grTemp.Dispose()
        PictureBox20.Image = CType(Img.Clone, Image)
    End Sub
    ''' <summary>
    ''' Draws the file list in the same layout as sim_view_rom, but its labels come from
    ''' sim_text_file_array while the icons still come from sim_icon_array.
    ''' </summary>
    Sub sim_view_file()
        Dim i As Integer = 0
        Dim medFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        Dim smallFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular)
        Dim sb As New SolidBrush(Button10.BackColor)
        Dim sb2 As New SolidBrush(Button8.BackColor)
        Dim stringFormat As New StringFormat()
        stringFormat.FormatFlags = StringFormatFlags.NoWrap
        Dim Img_Icon As System.Drawing.Bitmap
        Dim grIcon As Drawing.Graphics
        Dim grTemp As Drawing.Graphics
        Dim Img_bg As Image = PictureBox2.Image
        Dim Img As System.Drawing.Bitmap
        Dim x As Single = 0
        Dim y As Single = 176
        Dim Img_Bar As Drawing.Bitmap
        Dim rect_dest, rect As Rectangle

        Img = New Drawing.Bitmap(256, 192, Imaging.PixelFormat.Format24bppRgb)
        grTemp = System.Drawing.Graphics.FromImage(Img)
        grTemp.InterpolationMode = InterpolationMode.HighQualityBicubic

        grTemp.DrawImage(Img_bg, 0, 0, 256, 192)

        Dim size As SizeF
        grTemp.DrawString(DSLite_Skin_Editor_Str(language), medFont, sb, x, y, stringFormat)
        size = grTemp.MeasureString(DateTime.Now.ToLongTimeString(), medFont)
        grTemp.DrawString(DateTime.Now.ToLongTimeString(), medFont, sb, 255 - size.Width, y, stringFormat)
        size = grTemp.MeasureString(View_File_Str(language), medFont)
        grTemp.DrawString(View_File_Str(language), medFont, sb, 255 - size.Width, 0, stringFormat)
        ' Hover bands show only while the pointer is left of the scroll bar column at x 248 and
        ' the thumb is not being dragged. The four 40-pixel bands match the list rows, lower bound
        ' inclusive and upper exclusive, so y 56 lights the second row, not the first. They are
        ' drawn before text and icons so those stay on top.
        If bottom_x < 248 And scroll_bar_move = False Then
            If bottom_y >= 16 And bottom_y < 56 Then
                Dim rect1 = New Rectangle(0, (16), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect1)
            End If
            If bottom_y >= 56 And bottom_y < 96 Then
                Dim rect2 = New Rectangle(0, (56), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect2)

            End If
            If bottom_y >= 96 And bottom_y < 136 Then
                Dim rect3 = New Rectangle(0, (96), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect3)
            End If
            If bottom_y >= 136 And bottom_y < 176 Then
                Dim rect4 = New Rectangle(0, (136), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect4)
            End If
        End If
        Dim string_num As Integer
        ' This is the same mapping as in sim_enable_cheats: every 14 pixels of thumb travel
        ' advance the list by one entry, so an offset of 27 starts at entry 1.
        string_num = Int(scroll_bar_y / 112 * 8)
        For i = 0 To 3
            grTemp.DrawString(sim_text_file_array(i + string_num), smallFont, sb2, 40, 15 + i * 40, stringFormat)
            Img_Icon = sim_icon_array(i + string_num)
            Img_Bar = New Drawing.Bitmap(32, 32, Imaging.PixelFormat.Format32bppArgb)
            grIcon = Drawing.Graphics.FromImage(Img_Bar)

            rect = New Rectangle(0, 0, 32, 32)
            rect_dest = New Rectangle(0, 0, 32, 32)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

            Img_Icon = New Drawing.Bitmap(Img_Bar)
            grIcon = System.Drawing.Graphics.FromImage(Img)
            rect = New Rectangle(0, 0, 32, 32)
            rect_dest = New Rectangle(4, (i * 40 + 20), 32, 32)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()
        Next

        For i = 0 To 9
            Img_Icon = CType(PictureBox18.Image, Bitmap)

            Img_Bar = New Drawing.Bitmap(8, 16, Imaging.PixelFormat.Format24bppRgb)
            grIcon = Drawing.Graphics.FromImage(Img_Bar)
            rect = New Rectangle(0, 3 * 16, 8, 16)
            rect_dest = New Rectangle(0, 0, 8, 16)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

            Img_Icon = New Drawing.Bitmap(Img_Bar)
            grIcon = System.Drawing.Graphics.FromImage(Img)
            rect = New Rectangle(0, 0, 8, 16)
            rect_dest = New Rectangle(248, (i * 16) + 16, 8, 16)
            Img_Icon.MakeTransparent(Button20.BackColor)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()
        Next

        Img_Icon = CType(PictureBox18.Image, Bitmap)

        Img_Bar = New Drawing.Bitmap(8, 48, Imaging.PixelFormat.Format24bppRgb)
        grIcon = Drawing.Graphics.FromImage(Img_Bar)
        rect = New Rectangle(0, 0, 8, 48)
        rect_dest = New Rectangle(0, 0, 8, 48)
        grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

        Img_Icon = New Drawing.Bitmap(Img_Bar)

        grIcon = System.Drawing.Graphics.FromImage(Img)
        rect = New Rectangle(0, 0, 8, 48)
        rect_dest = New Rectangle(248, (scroll_bar_y) + 16, 8, 48)
        Img_Icon.MakeTransparent(Button20.BackColor)
        grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
        grIcon.Dispose()
        ' grTemp is disposed only after every icon and tile is drawn; each separate grIcon context
        ' on Img has already been disposed before this.
        grTemp.Dispose()
        PictureBox20.Image = CType(Img.Clone, Image)
    End Sub
    ''' <summary>
    ''' Draws the ROM list with hover bands, in the same layout and with the same scroll bar as the
    ''' file list, titled at the top right with View_ROM_Str.
    ''' </summary>
    Sub sim_view_rom()
        Dim i As Integer = 0
        Dim medFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        Dim smallFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular)
        Dim sb As New SolidBrush(Button10.BackColor)
        Dim sb2 As New SolidBrush(Button8.BackColor)
        Dim stringFormat As New StringFormat()
        stringFormat.FormatFlags = StringFormatFlags.NoWrap
        Dim Img_Icon As System.Drawing.Bitmap
        Dim grIcon As Drawing.Graphics
        Dim grTemp As Drawing.Graphics
        Dim Img_bg As Image = PictureBox2.Image
        Dim Img As System.Drawing.Bitmap
        Dim x As Single = 0
        Dim y As Single = 176
        Dim Img_Bar As Drawing.Bitmap
        Dim rect_dest, rect As Rectangle

        Img = New Drawing.Bitmap(256, 192, Imaging.PixelFormat.Format24bppRgb)
        grTemp = System.Drawing.Graphics.FromImage(Img)
        grTemp.InterpolationMode = InterpolationMode.HighQualityBicubic

        grTemp.DrawImage(Img_bg, 0, 0, 256, 192)

        Dim size As SizeF
        grTemp.DrawString(DSLite_Skin_Editor_Str(language), medFont, sb, x, y, stringFormat)
        size = grTemp.MeasureString(DateTime.Now.ToLongTimeString(), medFont)
        grTemp.DrawString(DateTime.Now.ToLongTimeString(), medFont, sb, 255 - size.Width, y, stringFormat)
        size = grTemp.MeasureString(View_ROM_Str(language), medFont)
        ' The label is right-aligned by its measured width so it ends at x 255, the same rule the
        ' clock uses.
        grTemp.DrawString(View_ROM_Str(language), medFont, sb, 255 - size.Width, 0, stringFormat)
        ' This uses the same hover rule as sim_view_file: no bands over the scroll bar column or
        ' while dragging.
        If bottom_x < 248 And scroll_bar_move = False Then
            If bottom_y >= 16 And bottom_y < 56 Then
                Dim rect1 = New Rectangle(0, (16), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect1)
            End If
            If bottom_y >= 56 And bottom_y < 96 Then
                Dim rect2 = New Rectangle(0, (56), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect2)

            End If
            If bottom_y >= 96 And bottom_y < 136 Then
                Dim rect3 = New Rectangle(0, (96), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect3)
            End If
            If bottom_y >= 136 And bottom_y < 176 Then
                Dim rect4 = New Rectangle(0, (136), 256, 40)
                grTemp.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), rect4)
            End If
        End If
        Dim string_num As Integer
        string_num = Int(scroll_bar_y / 112 * 8)
        For i = 0 To 3
            grTemp.DrawString(sim_text_array(i + string_num), smallFont, sb2, 40, 15 + i * 40, stringFormat)
            Img_Icon = sim_icon_array(i + string_num)
            Img_Bar = New Drawing.Bitmap(32, 32, Imaging.PixelFormat.Format32bppArgb)
            grIcon = Drawing.Graphics.FromImage(Img_Bar)
            rect = New Rectangle(0, 0, 32, 32)
            rect_dest = New Rectangle(0, 0, 32, 32)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

            Img_Icon = New Drawing.Bitmap(Img_Bar)
            grIcon = System.Drawing.Graphics.FromImage(Img)
            rect = New Rectangle(0, 0, 32, 32)
            rect_dest = New Rectangle(4, (i * 40 + 20), 32, 32)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()
        Next

        For i = 0 To 9
            Img_Icon = CType(PictureBox18.Image, Bitmap)

            Img_Bar = New Drawing.Bitmap(8, 16, Imaging.PixelFormat.Format24bppRgb)
            grIcon = Drawing.Graphics.FromImage(Img_Bar)
            rect = New Rectangle(0, 3 * 16, 8, 16)
            rect_dest = New Rectangle(0, 0, 8, 16)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

            Img_Icon = New Drawing.Bitmap(Img_Bar)
            grIcon = System.Drawing.Graphics.FromImage(Img)
            rect = New Rectangle(0, 0, 8, 16)
            rect_dest = New Rectangle(248, (i * 16) + 16, 8, 16)
            Img_Icon.MakeTransparent(Button20.BackColor)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()
        Next

        Img_Icon = CType(PictureBox18.Image, Bitmap)

        Img_Bar = New Drawing.Bitmap(8, 48, Imaging.PixelFormat.Format24bppRgb)
        grIcon = Drawing.Graphics.FromImage(Img_Bar)
        rect = New Rectangle(0, 0, 8, 48)
        rect_dest = New Rectangle(0, 0, 8, 48)
        grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)

        Img_Icon = New Drawing.Bitmap(Img_Bar)

        grIcon = System.Drawing.Graphics.FromImage(Img)
        rect = New Rectangle(0, 0, 8, 48)
        rect_dest = New Rectangle(248, (scroll_bar_y) + 16, 8, 48)
        Img_Icon.MakeTransparent(Button20.BackColor)
        grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
        grIcon.Dispose()

        grTemp.Dispose()
        ' The clone gives PictureBox20 its own bitmap, separate from Img.
        PictureBox20.Image = CType(Img.Clone, Image)
    End Sub

    ''' <summary>
    ''' Renders the main menu: the three menu icons of PictureBox3's sheet at (16,64), (96,64) and
    ''' (176,64), the places Button14_Click_1 slices from the bottom background, each named below.
    ''' The icon under the pointer shows the sheet's left column, the selected face; the others
    ''' show the right column.
    ''' </summary>
    Sub sim_main_menu()
        Dim i As Integer = 0
        Dim medFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        Dim smallFont As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular)
        Dim sb As New SolidBrush(Button10.BackColor)
        Dim stringFormat As New StringFormat()
        stringFormat.FormatFlags = StringFormatFlags.NoWrap
        Dim Img_Icon As System.Drawing.Bitmap
        Dim grIcon As Drawing.Graphics
        Dim grTemp As Drawing.Graphics
        Dim Img_bg As Image = PictureBox2.Image
        Dim Img As System.Drawing.Bitmap
        Dim x As Single = 0
        Dim y As Single = 176
        Dim icon_x As Integer
        ' Labels are in icon order: index i names the icon cut from row i of the sheet and placed
        ' at x 16 plus 80i.
        Dim icon_names() As String = {Games_Homebrew_Str(language), Media_str(language), Settings_Misc_Str(language)}
        Dim rect_dest, rect As Rectangle

        Img = New Drawing.Bitmap(256, 192, Imaging.PixelFormat.Format24bppRgb)
        grTemp = System.Drawing.Graphics.FromImage(Img)
        grTemp.InterpolationMode = InterpolationMode.HighQualityBicubic

        grTemp.DrawImage(Img_bg, 0, 0, 256, 192)

        Dim size As SizeF
        For i = 0 To 2
            ' Icons are 80 pixels apart, at x 16, 96 and 176, each 64 wide, so they end at 240
            ' with 16-pixel gaps. The hover test uses half-open ranges: a pointer at x 96, y 64
            ' selects the second icon, and a pointer at x 80 selects none.
            icon_x = 16 + i * 80
            Img_Icon = New Drawing.Bitmap(64, 64, Imaging.PixelFormat.Format32bppArgb)
            grIcon = Drawing.Graphics.FromImage(Img_Icon)
            ' Row i of the sheet holds this icon: x 0 is its selected face, x 64 its unselected one.
            If bottom_x >= icon_x And bottom_x < icon_x + 64 And bottom_y >= 64 And bottom_y < 128 Then
                rect = New Rectangle(0, i * 64, 64, 64)
            Else
                rect = New Rectangle(64, i * 64, 64, 64)
            End If
            rect_dest = New Rectangle(0, 0, 64, 64)
            grIcon.DrawImage(PictureBox3.Image, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()

            grIcon = System.Drawing.Graphics.FromImage(Img)
            rect = New Rectangle(0, 0, 64, 64)
            rect_dest = New Rectangle(icon_x, 64, 64, 64)
            ' As for the scroll bar tiles, only the cut copy loses its key colour.
            Img_Icon.MakeTransparent(Button13.BackColor)
            grIcon.DrawImage(Img_Icon, rect_dest, rect, GraphicsUnit.Pixel)
            grIcon.Dispose()

            ' The label is centred under its icon at icon_x plus 32 and starts at y 130, just
            ' below the icon, which ends at y 127.
            size = grTemp.MeasureString(icon_names(i), smallFont)
            grTemp.DrawString(icon_names(i), smallFont, sb, icon_x + 32 - size.Width / 2, 130, stringFormat)
        Next

        ' The footer title and clock are drawn after the icons, on the same grTemp context, so
        ' they sit above anything beneath row 176.
        grTemp.DrawString(DSLite_Skin_Editor_Str(language), medFont, sb, x, y, stringFormat)
        size = grTemp.MeasureString(DateTime.Now.ToLongTimeString(), medFont)
        grTemp.DrawString(DateTime.Now.ToLongTimeString(), medFont, sb, 255 - size.Width, y, stringFormat)
        grTemp.Dispose()
        PictureBox20.Image = CType(Img.Clone, Image)
    End Sub

End Class
