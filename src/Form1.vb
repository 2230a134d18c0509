' Form1 relabels its controls in the current language and builds a 256x192 preview of the
' cheat-options screen, which it shows in PictureBox20. change_language reads Globals.language and
' passes it to one lookup function per caption. sim_cheat_options scales the image in PictureBox2
' onto a new canvas and adds the header and footer text. It then adds a translucent highlight row
' picked by Globals.bottom_y, icons cut from the sheet in PictureBox16, the cheat labels, and
' scroll bar pieces from PictureBox18. Colours come from the BackColor of Button9, 10, 11, 18 and
' 20, so those buttons act as colour swatches.
Imports System.Windows.Forms.PropertyGrid
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls' events through Handles clauses; the
    ''' controls themselves are created and placed by the form's designer part.
    ''' </summary>
    Friend WithEvents PictureBox26 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox27 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox28 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox29 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox30 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox31 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox32 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Each caption comes from a function indexed by Globals.language, so calling this again after
    ''' that value changes relabels the whole form. Some strings serve two controls: Cheat_Icons_Str
    ''' and ScrollBar_Str name both a tab and a label, and Erase_Background_Str and
    ''' Transparent_Colour_Str each serve three tabs.
    ''' </summary>
    Public Sub change_language()
        Button1.Text = Load_Skin_Str(Globals.language)
        Button4.Text = Save_Skin_Str(Globals.language)
        Button22.Text = Save_Screen_Shot_Str(Globals.language)
        GroupBox1.Text = Menus_Str(Globals.language)
        GroupBox2.Text = Screen_Shots_Str(Globals.language)
        RadioButton1.Text = Main_menu_Str(Globals.language)
        RadioButton2.Text = View_ROM_Str(Globals.language)
        RadioButton3.Text = View_File_Str(Globals.language)
        RadioButton4.Text = Cheat_Options_Str(Globals.language)
        RadioButton5.Text = Settings_Misc_Str(Globals.language)
        RadioButton6.Text = Enable_Cheats_Str(Globals.language)
        RadioButton7.Text = Current_View_Str(Globals.language)
        RadioButton8.Text = All_Views_Str(Globals.language)
        RadioButton9.Text = All_Views_Collage_Str(Globals.language)
        TabPage1.Text = Backgrounds_Str(Globals.language)
        TabPage2.Text = Menu_Icons_Str(Globals.language)
        TabPage3.Text = Cheat_Icons_Str(Globals.language)
        TabPage4.Text = ScrollBar_Str(Globals.language)
        TabPage5.Text = Colours_Str(Globals.language)
        TabPage6.Text = Skin_Info_Str(Globals.language)
        TabPage7.Text = Skin_Tester_Str(Globals.language)
        Button2.Text = Load_Top_Str(Globals.language)
        Button3.Text = Load_Bottom_Image_Str(Globals.language)
        Label16.Text = Menu_Bitmap_Str(Globals.language)
        Label14.Text = Selected_Str(Globals.language)
        Label15.Text = Unselected_Str(Globals.language)
        Button12.Text = Load_Menu_Bitmap_Str(Globals.language)
        Button14.Text = Import_Background_Str(Globals.language)
        Button15.Text = Erase_Background_Str(Globals.language)
        Label12.Text = Transparent_Colour_Str(Globals.language)
        Label17.Text = Cheat_Icons_Str(Globals.language)
        Label23.Text = Unselected_Str(Globals.language)
        Label24.Text = Selected_Str(Globals.language)
        Button16.Text = Load_Cheat_Bitmap_Str(Globals.language)
        Button19.Text = Erase_Background_Str(Globals.language)
        Label21.Text = Transparent_Colour_Str(Globals.language)
        Label18.Text = ScrollBar_Str(Globals.language)
        Button17.Text = Load_Scroll_Bitmap_Str(Globals.language)
        Button21.Text = Erase_Background_Str(Globals.language)
        Label22.Text = Transparent_Colour_Str(Globals.language)
        Label5.Text = Button_Fill_Colour_Str(Globals.language)
        Label4.Text = Window_Fill_Colour_Str(Globals.language)
        Label6.Text = Window_Border_Colour_Str(Globals.language)
        Label8.Text = Text_List_Colour_Str(Globals.language)
        Label7.Text = Text_Window_Colour_Str(Globals.language)
        Label9.Text = Text_Status_Colour_Str(Globals.language)
        Label10.Text = Selection_Colour_Str(Globals.language)
        Label11.Text = Selection_Transparency_Str(Globals.language)
        Label1.Text = Author_Str(Globals.language)
        Label2.Text = Skin_Name_Str(Globals.language)
        Label3.Text = Version_No_Str(Globals.language)


    End Sub

    ''' <summary>
    ''' A new canvas is built on every call, so call this again after any image, swatch colour,
    ''' ComboBox1 choice or Globals cursor value changes to refresh PictureBox20. PictureBox2,
    ''' PictureBox16 and PictureBox18 must already hold images, because each is passed straight to
    ''' DrawImage.
    ''' </summary>
    Sub sim_cheat_options()

        Dim index As Integer = 0
        Dim img As Bitmap
        ' Every string on the preview is drawn in this 8 point font.
        Dim font As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        Dim font_s As New Font("Microsoft Sans Serif", 7, FontStyle.Regular)
        Dim StringFormat1 As StringFormat
        Dim imga As Image
        Dim gb As Bitmap
        Dim srcRect As Rectangle
        Dim destRect As Rectangle
        Dim ga_g As Graphics
        Dim g As Graphics
        ' myBrush, from the Button10 swatch, colours the header and footer text; myBrush1, from
        ' the Button9 swatch, colours the group and cheat names.
        Dim myBrush As SolidBrush = New SolidBrush(Button10.BackColor)
        Dim myBrush1 As SolidBrush = New SolidBrush(Button9.BackColor)

        StringFormat1 = New StringFormat
        ' NoWrap keeps each caption on its own 16 pixel row; text wider than the canvas is cut off
        ' at the edge rather than spilling onto the next row.
        StringFormat1.FormatFlags = StringFormatFlags.NoWrap

        Dim str_length As SizeF
        Dim ga_b As Bitmap
        Dim top_start As Integer = 0
        ' The canvas is 192 high with 16 pixel rows, so 176 is the top of the last row, where the
        ' footer text goes.
        Dim bot_start As Integer = 176


        imga = PictureBox2.Image

        ' The preview canvas has no alpha channel; icons drawn later show the background only
        ' where MakeTransparent cleared their pixels.
        img = New Bitmap(256, 192, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(img)

        ' Specify a high quality resampling algorithm:
        g.InterpolationMode = InterpolationMode.HighQualityBicubic

        ' Draw the scaled image:
        g.DrawImage(imga, 0, 0, 256, 192)

        'Amend the text on the top display

        g.DrawString(DSLite_Skin_Editor_Str(Globals.language), font, myBrush, top_start, bot_start, StringFormat1)
        ' Right alignment: x = 255 - measured width, so a 30 pixel wide caption starts at x 225
        ' and ends at the right edge. The footer row uses this, and the header row repeats it for
        ' Clear_Str.
        str_length = g.MeasureString(Start_Str(Globals.language), font)
        g.DrawString(Start_Str(Globals.language), font, myBrush, 255 - str_length.Width, bot_start, StringFormat1)
        ' The header row at y 0 mirrors the footer: a caption on the left and a right-aligned one
        ' on the right.
        g.DrawString(Select_Cheats_Str(Globals.language), font, myBrush, 0, 0, StringFormat1)
        str_length = g.MeasureString(Clear_Str(Globals.language), font)
        g.DrawString(Clear_Str(Globals.language), font, myBrush, 255 - str_length.Width, 0, StringFormat1)

        'Add alterante highlights - cheat groups = ALWAYS draw FULL line
        If Globals.bottom_x < 248 And Not Globals.scroll_bar_move Then
            ' Each test maps the cursor's y to the 16 pixel row it falls in. For example, bottom_y
            ' 70 lies in [64,80), so row 64 is filled. The outer test skips highlighting when the
            ' cursor is in the scroll bar column (x 248 and up) or while the scroll bar is moving.
            ' The alpha is ComboBox1.SelectedIndex * 16, so index 8 gives 128, about half opaque,
            ' and index 0 gives none. Color.FromArgb throws for alpha outside 0 to 255, so the
            ' selected index must stay between 0 and 15.
            If Globals.bottom_y >= 16 And Globals.bottom_y < 32 Then
                Dim theRect As New Rectangle(0, 16, 256, 16)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
            If Globals.bottom_y >= 32 And Globals.bottom_y < 48 Then
                Dim theRect As New Rectangle(0, 32, 256, 16)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
            If Globals.bottom_y >= 48 And Globals.bottom_y < 64 Then
                Dim theRect As New Rectangle(0, 48, 256, 16)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
            If Globals.bottom_y >= 64 And Globals.bottom_y < 80 Then
                Dim theRect As New Rectangle(0, 64, 256, 16)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
            If Globals.bottom_y >= 80 And Globals.bottom_y < 96 Then
                Dim theRect As New Rectangle(0, 80, 256, 16)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
            If Globals.bottom_y >= 96 And Globals.bottom_y < 112 Then
                Dim theRect As New Rectangle(0, 96, 256, 16)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
            If Globals.bottom_y >= 112 And Globals.bottom_y < 128 Then
                Dim theRect As New Rectangle(0, 112, 256, 16)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
            ' This band is 32 high because the last cheat's name takes two rows, 128 and 144.
            If Globals.bottom_y >= 128 And Globals.bottom_y < 160 Then
                Dim theRect As New Rectangle(0, 128, 256, 32)
                g.FillRectangle(New SolidBrush(Color.FromArgb(ComboBox1.SelectedIndex * 16, Button11.BackColor)), theRect)
            End If
        End If

        'Cheats Group 1 Selected Icon
        gb = PictureBox16.Image
        ' Each icon is first copied into its own 16x16 ARGB tile. MakeTransparent then changes
        ' only that copy and never the sheet held by PictureBox16.
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        ' The sheet is read as a grid of 16x16 tiles at x 0 or 16 and y 0, 16 or 32. Each block
        ' picks one tile by its top-left corner.
        srcRect = New Rectangle(16, 0, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ' srcRect is the 16x16 region cut from the icon sheet and destRect is where it lands in
        ' ga_b; the same holds for every block below.
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ' The tile is copied again before MakeTransparent. Pixels matching the Button18 swatch
        ' become clear, so the row background and any highlight show through the icon.
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        ' Group icons sit at x 0 and cheat icons at x 16. The names drawn later start at x 17 and
        ' x 33, one pixel right of their icons.
        destRect = New Rectangle(0, 16, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ' This pass puts the cropped tile on the preview: destRect is the screen position, (0,16)
        ' for this group row, and srcRect takes the whole 16x16 crop.
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'Cheats Group 1 UnSelected Icon
        gb = PictureBox16.Image
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        srcRect = New Rectangle(16, 16, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        ' This cheat belongs to group 1, so it is indented to x 16 on the row below the group.
        destRect = New Rectangle(16, 32, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'Cheats UnSelected Unmarked Icon
        gb = PictureBox16.Image
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        srcRect = New Rectangle(0, 16, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(16, 48, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'Cheats UnSelected Marked Icon
        gb = PictureBox16.Image
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        ' Row 64 holds the second group; it has no cheats under it in the preview.
        destRect = New Rectangle(0, 64, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'Cheats UnSelected Unmarked Icon
        gb = PictureBox16.Image
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        ' This crops tile (16,0), the same tile the row 16 group uses, and draws it on the third
        ' group row at y 80.
        srcRect = New Rectangle(16, 0, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(0, 80, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'Cheats Unmarked Icon
        gb = PictureBox16.Image
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        srcRect = New Rectangle(0, 32, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        ' Rows 96, 112 and 128 hold the three cheats of the third group, all at the indented x 16.
        destRect = New Rectangle(16, 96, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'Cheats Marked Icon
        gb = PictureBox16.Image
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        srcRect = New Rectangle(16, 32, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(16, 112, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'Cheats Selected Icon
        gb = PictureBox16.Image
        ga_b = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppArgb)
        ga_g = Graphics.FromImage(ga_b)
        ' This crops tile (0,32), the same tile as the row 96 cheat.
        srcRect = New Rectangle(0, 32, 16, 16)
        destRect = New Rectangle(0, 0, 16, 16)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 16, 16)
        destRect = New Rectangle(16, 128, 16, 16)
        gb.MakeTransparent(Button18.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()

        'GROUP NAME 1
        g.DrawString(Cheat_Group_1_Str(Globals.language), font, myBrush1, 17, 16, StringFormat1)
        'CHEAT NAME 1
        g.DrawString(Cheat_1_Str(Globals.language), font, myBrush1, 33, 32, StringFormat1)
        'CHEAT NAME 2
        g.DrawString(Cheat_2_str(Globals.language), font, myBrush1, 33, 48, StringFormat1)
        'GROUP NAME 2
        g.DrawString(Cheat_Group_2_Str(Globals.language), font, myBrush1, 17, 64, StringFormat1)
        'GROUP NAME 3
        g.DrawString(Cheat_Group_3_Str(Globals.language), font, myBrush1, 17, 80, StringFormat1)
        'CHEAT NAME 1
        g.DrawString(Cheat_1_Str(Globals.language), font, myBrush1, 33, 96, StringFormat1)
        'CHEAT NAME 2
        g.DrawString(Cheat_2_str(Globals.language), font, myBrush1, 33, 112, StringFormat1)
        'CHEAT NAME 3
        g.DrawString(Cheat_3_Str(Globals.language), font, myBrush1, 33, 128, StringFormat1)
        ' This is the second line of the third cheat, at row 144. It has no icon, which shows how
        ' a two-line entry looks.
        g.DrawString(With_2_lines_Str(Globals.language), font, myBrush1, 33, 144, StringFormat1)


        'Draw scroll bar icons here
        For index = 0 To 9


            ' Ten passes lay the 8x16 track tile, taken from (0,48) of the scroll sheet, down the
            ' right column at x 248. Index 0 lands at y 16 and index 9 at y 160, covering rows 16
            ' to 175 between the header and the footer. Pixels matching the Button20 swatch are
            ' made clear.
            gb = PictureBox18.Image
            ga_b = New Bitmap(8, 16, Imaging.PixelFormat.Format24bppRgb)
            ga_g = Graphics.FromImage(ga_b)
            srcRect = New Rectangle(0, 48, 8, 16)
            destRect = New Rectangle(0, 0, 8, 16)
            ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
            gb = New Bitmap(ga_b)

            ga_g = Graphics.FromImage(img)
            srcRect = New Rectangle(0, 0, 8, 16)
            destRect = New Rectangle(248, index * 16 + 16, 8, 16)
            gb.MakeTransparent(Button20.BackColor)
            ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
            ga_g.Dispose()

        Next

        'draw scroll bar here
        gb = PictureBox18.Image
        ' The 8x48 thumb comes from the top of the scroll sheet. It is drawn after the track so it
        ' covers it.
        ga_b = New Bitmap(8, 48, Imaging.PixelFormat.Format24bppRgb)
        ga_g = Graphics.FromImage(ga_b)
        srcRect = New Rectangle(0, 0, 8, 48)
        destRect = New Rectangle(0, 0, 8, 48)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        gb = New Bitmap(ga_b)

        ga_g = Graphics.FromImage(img)
        srcRect = New Rectangle(0, 0, 8, 48)
        ' The thumb's top is scroll_bar_y + 16, so with scroll_bar_y = 0 it spans y 16 to 63, just
        ' under the header.
        destRect = New Rectangle(248, scroll_bar_y + 16, 8, 48)
        gb.MakeTransparent(Button20.BackColor)
        ga_g.DrawImage(gb, destRect, srcRect, GraphicsUnit.Pixel)
        ga_g.Dispose()


        g.Dispose()
        ' PictureBox20 gets a copy, so disposing img on the next line does not leave the picture
        ' box showing a disposed bitmap.
        PictureBox20.Image = img.Clone()
        img.Dispose()

    End Sub


End Class
