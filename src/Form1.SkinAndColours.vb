' Keeps the skin editor's form in step with a skin folder: a skin.xml file that names five bitmaps
' and holds a set of hex colour strings and a selection transparency. Form-level fields hold the
' current images and colour strings. Form1_Load and Import Skin fill those fields, then call
' apply_skin, which copies the colours onto the buttons, text boxes and ComboBox1 and cuts the
' icon and scroll-bar sheets into tile bitmaps. The colour buttons, their hex text boxes and
' ComboBox1 write user edits straight back into the fields, and Export Skin writes the fields into
' skin.xml and saves the images beside it as .bmp files. Because apply_skin reads PictureBox3,
' PictureBox16 and PictureBox18, those boxes must hold the new sheets before it runs.
Imports System.IO
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Window Load"

    ''' <summary>
    ''' Caches the images the picture boxes hold at start-up in the image fields, so an export made
    ''' before any import still has top and bottom bitmaps to save.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _TopImage = PictureBox1.Image
        _BottomImage = PictureBox2.Image
        _MenuIconImage = PictureBox3.Image
        _CheatIconImage = PictureBox16.Image
        _ScrollBarImage = PictureBox18.Image

        'load icon Bitmap
        sim_icon_array(0) = PictureBox32.Image
        ' Together with slot 0 above, the array gets twelve entries: index 0 from PictureBox32,
        ' then indexes 1 to 11 from PictureBox21 to PictureBox31 in order.
        sim_icon_array(1) = PictureBox21.Image
        sim_icon_array(2) = PictureBox22.Image
        sim_icon_array(3) = PictureBox23.Image
        sim_icon_array(4) = PictureBox24.Image
        sim_icon_array(5) = PictureBox25.Image
        sim_icon_array(6) = PictureBox26.Image
        sim_icon_array(7) = PictureBox27.Image
        sim_icon_array(8) = PictureBox28.Image
        sim_icon_array(9) = PictureBox29.Image
        sim_icon_array(10) = PictureBox30.Image
        sim_icon_array(11) = PictureBox31.Image

        ' apply_skin runs before the language step, so the colour controls and tile previews are
        ' filled from the starting values of the colour fields. Those fields must already hold hex
        ' strings HexColorToSystemColor can read, and the transparency field must hold a whole
        ' number.
        apply_skin()

        'change language
        Dim tmp_language As String
        ' GetSetting reads the saved language index from the Visual Basic per-application registry
        ' settings. The fallback "none" marks a first run with nothing stored.
        tmp_language = GetSetting("DSLite Skin Editor", "Settings", "Language1.2", "none")
        If tmp_language = "none" Then
            ' On a first run Form2 is shown modally and this method waits for it to close.
            ' language is not assigned here, so it keeps whatever value it holds when Form2
            ' returns.
            Form2.ShowDialog()
        Else
            ' Convert.ToInt32 throws a FormatException if the stored setting is not a whole
            ' number.
            language = Convert.ToInt32(tmp_language)
        End If
        change_language()
        ' language is an index into both the string arrays and ComboBox2, so it must lie within
        ' ComboBox2's item range, or setting SelectedIndex throws.
        ComboBox2.SelectedIndex = language
    End Sub

    ''' <summary>
    ''' Sets the colour buttons, their text boxes and ComboBox1 from the colour globals, then cuts
    ''' the tiles from the menu icon, cheat icon and scroll bar sheets. Form1_Load and Load Skin
    ''' both call it.
    ''' </summary>
    Private Sub apply_skin()
        'setting color btn and textbox
        'menu icon
        TextBox11.Text = _MenuIconTransparency
        ' Each colour field is a hex string. The same string goes into the text box unchanged and,
        ' through HexColorToSystemColor, into the matching button's BackColor, so the two controls
        ' show one value.
        Button13.BackColor = HexColorToSystemColor(_MenuIconTransparency)
        'cheat icon
        TextBox12.Text = _CheatIconTransparency
        Button18.BackColor = HexColorToSystemColor(_CheatIconTransparency)
        'scrollbar
        TextBox13.Text = _ScrollBarTransparency
        Button20.BackColor = HexColorToSystemColor(_ScrollBarTransparency)
        'button
        TextBox4.Text = _ButtonFillColor
        Button5.BackColor = HexColorToSystemColor(_ButtonFillColor)
        'window
        TextBox5.Text = _WindowFillColor
        Button6.BackColor = HexColorToSystemColor(_WindowFillColor)
        'border
        TextBox6.Text = _WindowBorderColor
        Button7.BackColor = HexColorToSystemColor(_WindowBorderColor)
        'list
        TextBox7.Text = _TextListColor
        Button8.BackColor = HexColorToSystemColor(_TextListColor)
        'text
        TextBox8.Text = _TextWindowColor
        Button9.BackColor = HexColorToSystemColor(_TextWindowColor)
        'status
        TextBox9.Text = _TextStatusColor
        Button10.BackColor = HexColorToSystemColor(_TextStatusColor)
        'selection
        TextBox10.Text = _SelectionColor
        Button11.BackColor = HexColorToSystemColor(_SelectionColor)
        ' The transparency field holds a whole number as text, such as "3", which becomes
        ' ComboBox1's selected index. When the index changes, ComboBox1_SelectedIndexChanged runs
        ' and writes the same number back as "3".
        ComboBox1.SelectedIndex = Long.Parse(_SelectionTransparency, Globalization.NumberStyles.Integer)

        ' The menu icon sheet is cut into six 64 by 64 tiles, laid out two across and three down,
        ' so the sheet needs at least 128 by 192 pixels to fill every tile. Each tile starts from
        ' a fresh copy of PictureBox3's image and draws one source square at the same size, so
        ' nothing is scaled.
        Dim bitImg As Bitmap = New Bitmap(PictureBox3.Image)
        ' A 24-bit RGB pixel format has no alpha channel, so the tile holds no per-pixel
        ' transparency.
        Dim bit As New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bit)
        Dim SrcRect As New Rectangle(0, 0, 64, 64)
        Dim DestRect As New Rectangle(0, 0, 64, 64)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        ' The preview box and tl_bmp get the same Bitmap object, not two copies.
        PictureBox4.Image = bit
        tl_bmp = bit
        ' Disposing the Graphics frees only the drawing surface. The tile bitmap stays alive in
        ' the box and the field.
        g.Dispose()

        bitImg = New Bitmap(PictureBox3.Image)
        bit = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        ' The second tile moves the source x to 64, the right column of the first row.
        SrcRect = New Rectangle(64, 0, 64, 64)
        DestRect = New Rectangle(0, 0, 64, 64)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox5.Image = bit
        tr_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox3.Image)
        bit = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        ' Rows step down by 64: y = 64 is the second row and y = 128 the third.
        SrcRect = New Rectangle(0, 64, 64, 64)
        DestRect = New Rectangle(0, 0, 64, 64)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox6.Image = bit
        ml_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox3.Image)
        bit = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(64, 64, 64, 64)
        DestRect = New Rectangle(0, 0, 64, 64)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox7.Image = bit
        mr_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox3.Image)
        bit = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(0, 128, 64, 64)
        DestRect = New Rectangle(0, 0, 64, 64)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox8.Image = bit
        bl_bmp = bit
        g.Dispose()


        bitImg = New Bitmap(PictureBox3.Image)
        bit = New Bitmap(64, 64, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(64, 128, 64, 64)
        DestRect = New Rectangle(0, 0, 64, 64)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox9.Image = bit
        br_bmp = bit
        g.Dispose()

        'cheat icon
        bitImg = New Bitmap(PictureBox16.Image)
        ' The cheat icon sheet uses the same two-by-three layout at 16 pixels per tile. Its source
        ' corners are (0,0), (16,0), (0,16), (16,16), (0,32) and (16,32), so the sheet needs at
        ' least 32 by 48 pixels.
        bit = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(0, 0, 16, 16)
        DestRect = New Rectangle(0, 0, 16, 16)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox10.Image = bit
        chtl_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox16.Image)
        bit = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(16, 0, 16, 16)
        DestRect = New Rectangle(0, 0, 16, 16)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox11.Image = bit
        chtr_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox16.Image)
        bit = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(0, 16, 16, 16)
        DestRect = New Rectangle(0, 0, 16, 16)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox12.Image = bit
        chml_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox16.Image)
        bit = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(16, 16, 16, 16)
        DestRect = New Rectangle(0, 0, 16, 16)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox13.Image = bit
        chmr_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox16.Image)
        bit = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(0, 32, 16, 16)
        DestRect = New Rectangle(0, 0, 16, 16)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox14.Image = bit
        chbl_bmp = bit
        g.Dispose()

        bitImg = New Bitmap(PictureBox16.Image)
        bit = New Bitmap(16, 16, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(16, 32, 16, 16)
        DestRect = New Rectangle(0, 0, 16, 16)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox15.Image = bit
        chbr_bmp = bit
        g.Dispose()

        'Scroll Bar
        bitImg = New Bitmap(PictureBox18.Image)
        ' The scroll bar keeps one 8 by 64 strip taken from the top-left corner of PictureBox18's
        ' image.
        bit = New Bitmap(8, 64, Imaging.PixelFormat.Format24bppRgb)
        g = Graphics.FromImage(bit)
        SrcRect = New Rectangle(0, 0, 8, 64)
        DestRect = New Rectangle(0, 0, 8, 64)
        g.DrawImage(bitImg, DestRect, SrcRect, GraphicsUnit.Pixel)
        PictureBox17.Image = bit
        sb_bmp = bit
        g.Dispose()
    End Sub

#End Region

#Region "Export Skin"

    ''' <summary>
    ''' Nothing is written unless a folder is chosen. The XML is built in memory first, and files
    ''' reach the disk only after the overwrite check passes.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then

            Dim save_path = FolderBrowserDialog1.SelectedPath

            ' Blank name, author or version boxes are filled with defaults in the text boxes
            ' themselves. The user sees what was written, and the XML never gets an empty value
            ' for these three.
            If TextBox1.Text = "" Then TextBox1.Text = "Nobody"
            If TextBox2.Text = "" Then TextBox2.Text = "None"
            If TextBox3.Text = "" Then TextBox3.Text = "0"

            Dim xmlDoc As New XmlDocument()
            ' Passing Nothing for encoding and standalone leaves both out of the declaration.
            Dim xmlDeclaration As XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", Nothing, Nothing)

            xmlDoc.AppendChild(xmlDeclaration)
            ' create the first node, the root node
            Dim XmlBase As XmlElement = xmlDoc.CreateElement("skin")
            ' add the root node
            xmlDoc.AppendChild(XmlBase)

            ' Elements are written in this order: name, author and version as text content, then
            ' the five bitmap elements, then the colour elements.
            Dim XmlType As XmlElement = xmlDoc.CreateElement("skin-name")
            XmlType.InnerText = TextBox2.Text
            'add node to root node
            xmlDoc.DocumentElement.AppendChild(XmlType)

            XmlType = xmlDoc.CreateElement("skin-author")
            XmlType.InnerText = TextBox1.Text
            xmlDoc.DocumentElement.AppendChild(XmlType)

            XmlType = xmlDoc.CreateElement("skin-version")
            XmlType.InnerText = TextBox3.Text
            xmlDoc.DocumentElement.AppendChild(XmlType)

            ' Bitmap elements store only a fixed file name. Import joins that name to the chosen
            ' folder, so the five .bmp files must stay beside skin.xml.
            Dim element1 = xmlDoc.CreateElement("top-bitmap")
            Dim attribute = xmlDoc.CreateAttribute("file")
            attribute.Value = "top.bmp"
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("bottom-bitmap")
            attribute = xmlDoc.CreateAttribute("file")
            attribute.Value = "bottom.bmp"
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            'icon
            element1 = xmlDoc.CreateElement("menu-icon-bitmap")
            attribute = xmlDoc.CreateAttribute("file")
            attribute.Value = "menu-icons.bmp"
            element1.Attributes.Append(attribute)
            ' The menu, scroll bar and cheat bitmaps also carry their transparent-colour hex
            ' string, which import reads back through Attributes("transparent-colour").
            attribute = xmlDoc.CreateAttribute("transparent-colour") 'transparent-colour
            attribute.Value = _MenuIconTransparency
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("scrollbar-bitmap")
            attribute = xmlDoc.CreateAttribute("file")
            attribute.Value = "scrollbar.bmp"
            element1.Attributes.Append(attribute)
            attribute = xmlDoc.CreateAttribute("transparent-colour") 'transparent-colour
            attribute.Value = _ScrollBarTransparency
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("cheat-icon-bitmap")
            attribute = xmlDoc.CreateAttribute("file")
            attribute.Value = "cheat-icons.bmp"
            element1.Attributes.Append(attribute)
            attribute = xmlDoc.CreateAttribute("transparent-colour") 'transparent-colour
            attribute.Value = _CheatIconTransparency
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            'color
            element1 = xmlDoc.CreateElement("window-fill")
            ' Colour elements hold the hex strings exactly as the fields keep them, for example
            ' "FF0000" after picking pure red in the colour dialog. Import reads each one back
            ' with the XPath /skin/name/@colour.
            attribute = xmlDoc.CreateAttribute("colour")
            attribute.Value = _WindowFillColor
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("button-fill")
            attribute = xmlDoc.CreateAttribute("colour")
            attribute.Value = _ButtonFillColor
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("window-border")
            attribute = xmlDoc.CreateAttribute("colour")
            attribute.Value = _WindowBorderColor
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("text-list")
            attribute = xmlDoc.CreateAttribute("colour")
            attribute.Value = _TextListColor
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("text-window")
            attribute = xmlDoc.CreateAttribute("colour")
            attribute.Value = _TextWindowColor
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("text-status")
            attribute = xmlDoc.CreateAttribute("colour")
            attribute.Value = _TextStatusColor
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            element1 = xmlDoc.CreateElement("selection")
            attribute = xmlDoc.CreateAttribute("colour")
            attribute.Value = _SelectionColor
            element1.Attributes.Append(attribute)
            ' transparency is ComboBox1's index written as decimal text. It is the only value here
            ' stored as a number rather than as hex.
            attribute = xmlDoc.CreateAttribute("transparency")
            attribute.Value = _SelectionTransparency
            element1.Attributes.Append(attribute)
            xmlDoc.DocumentElement.AppendChild(element1)

            Dim PFile As New FileInfo(Path.Combine(save_path, "skin.xml"))
            ' Only skin.xml is checked. Once the user accepts, or when no skin.xml exists, the
            ' five bitmaps are written over without any prompt.
            If PFile.Exists Then
                If MessageBox.Show(do_you_want_to_overwrite_the_skin_str(language), _
                    Skin_Exists_str(language), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel Then
                    ' Cancel leaves the folder untouched but still sets simulator_load and focuses
                    ' TabControl1, the same as a finished export.
                    simulator_load = True
                    TabControl1.Focus()
                    Exit Sub
                End If
            End If

            ' skin.xml is saved before any bitmap, so an error while saving an image can leave a
            ' new skin.xml beside old or missing .bmp files.
            xmlDoc.Save(Path.Combine(save_path, "skin.xml"))

            ' Top and bottom are saved from the fields set at load or import. The menu, cheat and
            ' scroll images are first re-read from their picture boxes, so what those boxes show
            ' now is what gets saved.
            _TopImage.Save(Path.Combine(save_path, "top.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
            _BottomImage.Save(Path.Combine(save_path, "bottom.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
            _MenuIconImage = PictureBox3.Image
            _MenuIconImage.Save(Path.Combine(save_path, "menu-icons.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
            _CheatIconImage = PictureBox16.Image
            _CheatIconImage.Save(Path.Combine(save_path, "cheat-icons.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
            _ScrollBarImage = PictureBox18.Image
            _ScrollBarImage.Save(Path.Combine(save_path, "scrollbar.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)

            simulator_load = True
            TabControl1.Focus()
        End If

    End Sub

#End Region

#Region "Import Skin"

    ''' <summary>
    ''' Handles Import Skin: it reads every value from the chosen folder's skin.xml before any
    ''' control is refreshed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then

            Dim load_path = FolderBrowserDialog1.SelectedPath

            ' XmlDocument.Load throws if skin.xml is missing or is not well-formed XML, and
            ' nothing below runs.
            _Skin.Load(Path.Combine(load_path, "skin.xml"))
            ' skin-name, skin-author and skin-version must each appear at least once, because item
            ' 0 is read with no check. Any later duplicates are ignored.
            _SkinName = _Skin.GetElementsByTagName("skin-name")
            _SkinAuthor = _Skin.GetElementsByTagName("skin-author")
            _SkinVersion = _Skin.GetElementsByTagName("skin-version")
            TextBox2.Text = _SkinName(0).InnerText
            TextBox1.Text = _SkinAuthor(0).InnerText
            TextBox3.Text = _SkinVersion(0).InnerText

            ' A bitmap that is not in the folder is reported, and the image there is stays.
            _Skintopbitmap = _Skin.GetElementsByTagName("top-bitmap")
            ' The five bitmaps load before the colours and before apply_skin, because apply_skin
            ' cuts tiles from PictureBox3, PictureBox16 and PictureBox18 and needs the new sheets
            ' to be there.
            _TopImage = load_skin_bitmap(load_path, _Skintopbitmap, The_top_bitmap_file_was_not_found_str, PictureBox1)
            _Skinbottombitmap = _Skin.GetElementsByTagName("bottom-bitmap")
            _BottomImage = load_skin_bitmap(load_path, _Skinbottombitmap, the_bottom_bitmap_file_was_not_found_str, PictureBox2)
            _Skinmenubitmap = _Skin.GetElementsByTagName("menu-icon-bitmap")
            _MenuIconImage = load_skin_bitmap(load_path, _Skinmenubitmap, the_menu_icon_bitmap_file_was_not_found_str, PictureBox3)
            _Skincheatbitmap = _Skin.GetElementsByTagName("cheat-icon-bitmap")
            _CheatIconImage = load_skin_bitmap(load_path, _Skincheatbitmap, the_cheat_icon_bitmap_file_was_not_found_str, PictureBox16)
            _Skinscrollbitmap = _Skin.GetElementsByTagName("scrollbar-bitmap")
            _ScrollBarImage = load_skin_bitmap(load_path, _Skinscrollbitmap, the_scrollbar_bitmap_file_was_not_found_str, PictureBox18)

            ' The transparent-colour values are read from item 0 of the node lists the bitmap
            ' loads used. Each of those elements must carry the attribute, since the lookup gives
            ' Nothing when it is absent.
            _MenuIconTransparency = _Skinmenubitmap(0).Attributes("transparent-colour").Value
            _CheatIconTransparency = _Skincheatbitmap(0).Attributes("transparent-colour").Value
            _ScrollBarTransparency = _Skinscrollbitmap(0).Attributes("transparent-colour").Value
            ' With an attribute path, SelectSingleNode returns the attribute node itself, whose
            ' Value is the hex string. If the path matches nothing the result is Nothing, so every
            ' colour element must be present.
            _WindowFillColor = _Skin.SelectSingleNode("/skin/window-fill/@colour").Value
            _ButtonFillColor = _Skin.SelectSingleNode("/skin/button-fill/@colour").Value
            _WindowBorderColor = _Skin.SelectSingleNode("/skin/window-border/@colour").Value
            _TextListColor = _Skin.SelectSingleNode("/skin/text-list/@colour").Value
            _TextWindowColor = _Skin.SelectSingleNode("/skin/text-window/@colour").Value
            _TextStatusColor = _Skin.SelectSingleNode("/skin/text-status/@colour").Value
            _SelectionColor = _Skin.SelectSingleNode("/skin/selection/@colour").Value
            ' The transparency must be a whole number, because apply_skin parses it into
            ' ComboBox1's index.
            _SelectionTransparency = _Skin.SelectSingleNode("/skin/selection/@transparency").Value
            ' apply_skin runs only after every field is set; it then pushes the fields into the
            ' controls and rebuilds the tiles.
            apply_skin()

            simulator_load = True
            TabControl1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Loads the bitmap that the file attribute of the node names from the skin folder into box,
    ''' copied into a bitmap the editor can draw on. When the file is not there, shows not_found_str
    ''' and leaves box as it is. Returns the image box then holds.
    ''' </summary>
    Private Function load_skin_bitmap(ByVal load_path As String, ByVal node As XmlNodeList, ByVal not_found_str() As String, ByVal box As PictureBox) As Bitmap
        ' Path.Combine joins the folder and the file attribute of node 0. If the attribute holds
        ' an absolute path, that path replaces the folder entirely.
        Dim bmp_file As String = Path.Combine(load_path, node(0).Attributes("file").Value)
        If File.Exists(bmp_file) Then
            ' The image from GetImageFromFile is drawn into a new Bitmap, so the box gets its own
            ' bitmap and not the image object that was loaded.
            box.Image = New Bitmap(GetImageFromFile(bmp_file))
        Else
            ' The message text is taken from not_found_str at the current language index, so every
            ' array passed in needs an entry for each language.
            MessageBox.Show(not_found_str(language), Error_str(language), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' It returns box.Image rather than the new bitmap. When the file is missing, the caller
        ' gets back the box's earlier image, so its field and the box stay in step.
        Return box.Image
    End Function

#End Region

#Region "Setting Color"

    'button fill
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The dialog opens on the button's current colour, and Cancel changes nothing.
        ColorDialog1.Color = Button5.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Button5.BackColor = ColorDialog1.Color
            ' Color.FromArgb(0, c) sets alpha to zero, so ToArgb gives only the RGB bits and X6
            ' prints six hex digits. For example, red 255, green 0, blue 0 gives &H00FF0000,
            ' written "FF0000". With full alpha, ToArgb would be negative and the text would have
            ' eight digits.
            _ButtonFillColor = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox4.Text = _ButtonFillColor
        End If
    End Sub

    'window fill
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Works the same way as Button5_Click, but for the window fill field and TextBox5.
        ColorDialog1.Color = Button6.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Button6.BackColor = ColorDialog1.Color
            _WindowFillColor = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox5.Text = _WindowFillColor
        End If
    End Sub

    'border
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Works the same way, for the window border field and TextBox6.
        ColorDialog1.Color = Button7.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Button7.BackColor = ColorDialog1.Color
            _WindowBorderColor = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox6.Text = _WindowBorderColor
        End If
    End Sub

    'list
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Works the same way, for the text list field and TextBox7.
        ColorDialog1.Color = Button8.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Button8.BackColor = ColorDialog1.Color
            _TextListColor = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox7.Text = _TextListColor
        End If
    End Sub

    'text
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Works the same way, for the text window field and TextBox8.
        ColorDialog1.Color = Button9.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Button9.BackColor = ColorDialog1.Color
            _TextWindowColor = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox8.Text = _TextWindowColor
        End If
    End Sub

    'status
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Works the same way, for the text status field and TextBox9.
        ColorDialog1.Color = Button10.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Button10.BackColor = ColorDialog1.Color
            _TextStatusColor = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox9.Text = _TextStatusColor
        End If
    End Sub

    'selection
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Works the same way, for the selection colour field and TextBox10. The selection
        ' transparency is kept apart, in ComboBox1.
        ColorDialog1.Color = Button11.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Button11.BackColor = ColorDialog1.Color
            _SelectionColor = Color.FromArgb(0, ColorDialog1.Color).ToArgb.ToString("X6")
            TextBox10.Text = _SelectionColor
        End If
    End Sub

#Region "color textbox"

    ''' <summary>
    ''' Enter commits the typed hex. Every other key is filtered, so only hex digits and Backspace
    ''' reach the box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAsc As Integer
        Dim outColor As Color
        keyAsc = Asc(e.KeyChar)
        ' On Enter the text goes through HexColorToSystemColor to the button, then back out
        ' through the zero-alpha X6 formatting. The box is rewritten in the same six-digit
        ' uppercase form the colour dialog produces, and e.Handled keeps the Enter key out of the
        ' box.
        If keyAsc = 13 Then
            outColor = HexColorToSystemColor(TextBox4.Text)
            Button5.BackColor = outColor
            outColor = Color.FromArgb(0, Button5.BackColor)
            _ButtonFillColor = outColor.ToArgb.ToString("X6")
            TextBox4.Text = _ButtonFillColor
            e.Handled = True
        Else
            ' The allowed codes are 48 to 57 for 0 to 9, 65 to 70 for A to F, 97 to 102 for a to
            ' f, and 8 for Backspace. Lowercase is accepted while typing and comes back uppercase
            ' after Enter.
            If Not ((keyAsc >= 48 AndAlso keyAsc <= 57) OrElse (keyAsc >= 65 AndAlso keyAsc <= 70) OrElse (keyAsc >= 97 AndAlso keyAsc <= 102) OrElse keyAsc = 8) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same Enter-and-filter rule as TextBox4_KeyPress, tied to Button6 and the window
    ''' fill field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAsc As Integer
        Dim outColor As Color
        keyAsc = Asc(e.KeyChar)
        If keyAsc = 13 Then
            outColor = HexColorToSystemColor(TextBox5.Text)
            Button6.BackColor = outColor
            outColor = Color.FromArgb(0, Button6.BackColor)
            _WindowFillColor = outColor.ToArgb.ToString("X6")
            TextBox5.Text = _WindowFillColor
            e.Handled = True
        Else
            If Not ((keyAsc >= 48 AndAlso keyAsc <= 57) OrElse (keyAsc >= 65 AndAlso keyAsc <= 70) OrElse (keyAsc >= 97 AndAlso keyAsc <= 102) OrElse keyAsc = 8) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule, tied to Button7 and the window border field.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAsc As Integer
        Dim outColor As Color
        keyAsc = Asc(e.KeyChar)
        If keyAsc = 13 Then
            outColor = HexColorToSystemColor(TextBox6.Text)
            Button7.BackColor = outColor
            outColor = Color.FromArgb(0, Button7.BackColor)
            _WindowBorderColor = outColor.ToArgb.ToString("X6")
            TextBox6.Text = _WindowBorderColor
            e.Handled = True
        Else
            If Not ((keyAsc >= 48 AndAlso keyAsc <= 57) OrElse (keyAsc >= 65 AndAlso keyAsc <= 70) OrElse (keyAsc >= 97 AndAlso keyAsc <= 102) OrElse keyAsc = 8) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule, tied to Button8 and the text list field.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAsc As Integer
        Dim outColor As Color
        keyAsc = Asc(e.KeyChar)
        If keyAsc = 13 Then
            outColor = HexColorToSystemColor(TextBox7.Text)
            Button8.BackColor = outColor
            outColor = Color.FromArgb(0, Button8.BackColor)
            _TextListColor = outColor.ToArgb.ToString("X6")
            TextBox7.Text = _TextListColor
            e.Handled = True
        Else
            If Not ((keyAsc >= 48 AndAlso keyAsc <= 57) OrElse (keyAsc >= 65 AndAlso keyAsc <= 70) OrElse (keyAsc >= 97 AndAlso keyAsc <= 102) OrElse keyAsc = 8) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule, tied to Button9 and the text window field.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyAsc As Integer
        Dim outColor As Color
        keyAsc = Asc(e.KeyChar)
        If keyAsc = 13 Then
            outColor = HexColorToSystemColor(TextBox8.Text)
            Button9.BackColor = outColor
            outColor = Color.FromArgb(0, Button9.BackColor)
            _TextWindowColor = outColor.ToArgb.ToString("X6")
            TextBox8.Text = _TextWindowColor
            e.Handled = True
        Else
            If Not ((keyAsc >= 48 AndAlso keyAsc <= 57) OrElse (keyAsc >= 65 AndAlso keyAsc <= 70) OrElse (keyAsc >= 97 AndAlso keyAsc <= 102) OrElse keyAsc = 8) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule, tied to Button10 and the text status field.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAsc As Integer
        Dim outColor As Color
        keyAsc = Asc(e.KeyChar)
        If keyAsc = 13 Then
            outColor = HexColorToSystemColor(TextBox9.Text)
            Button10.BackColor = outColor
            outColor = Color.FromArgb(0, Button10.BackColor)
            _TextStatusColor = outColor.ToArgb.ToString("X6")
            TextBox9.Text = _TextStatusColor
            e.Handled = True
        Else
            If Not ((keyAsc >= 48 AndAlso keyAsc <= 57) OrElse (keyAsc >= 65 AndAlso keyAsc <= 70) OrElse (keyAsc >= 97 AndAlso keyAsc <= 102) OrElse keyAsc = 8) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule, tied to Button11 and the selection colour field.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAsc As Integer
        Dim outColor As Color
        keyAsc = Asc(e.KeyChar)
        If keyAsc = 13 Then
            outColor = HexColorToSystemColor(TextBox10.Text)
            Button11.BackColor = outColor
            outColor = Color.FromArgb(0, Button11.BackColor)
            _SelectionColor = outColor.ToArgb.ToString("X6")
            TextBox10.Text = _SelectionColor
            e.Handled = True
        Else
            If Not ((keyAsc >= 48 AndAlso keyAsc <= 57) OrElse (keyAsc >= 65 AndAlso keyAsc <= 70) OrElse (keyAsc >= 97 AndAlso keyAsc <= 102) OrElse keyAsc = 8) Then
                e.Handled = True
            End If
        End If
    End Sub

#End Region

#End Region

#Region "Setting Transparent"

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Stores the index as decimal text, so index 2 becomes "2". Export writes this as the
        ' selection transparency, and apply_skin parses it back into an index.
        _SelectionTransparency = ComboBox1.SelectedIndex.ToString
    End Sub

#End Region

End Class
