Imports System.IO

<Collection("Settings")>
Public Class LoadTests

    ''' <summary>
    ''' Saves a skin whose colours, texts and pictures all differ from the defaults.
    ''' </summary>
    Private Shared Function SavedSkin() As String
        Dim f As Form1 = StartForm()
        ' The ten boxes get 102030 to 102039 in order through Enter, the same path a typed value
        ' takes, so TextBox12 holds 102038.
        Dim boxes() As TextBox = {f.TextBox4, f.TextBox5, f.TextBox6, f.TextBox7, f.TextBox8, f.TextBox9, f.TextBox10, f.TextBox11, f.TextBox12, f.TextBox13}
        For i As Integer = 0 To boxes.Length - 1
            Enter(boxes(i), "1020" & (30 + i).ToString)
        Next
        f.ComboBox1.SelectedIndex = 9
        f.TextBox1.Text = "Author"
        f.TextBox2.Text = "Name"
        f.TextBox3.Text = "2.1"
        f.PictureBox1.Image = Filled(Color.Red, 256, 192)
        ' The globals point at the same images as the boxes, so both hold the test colours when
        ' Button4 saves.
        _TopImage = f.PictureBox1.Image
        f.PictureBox2.Image = Filled(Color.Lime, 256, 192)
        _BottomImage = f.PictureBox2.Image
        ' The sizes match the three bitmaps: 128 by 192 for the menu icons, 32 by 48 for two by
        ' three cheat cells, and 8 by 64 for the scroll bar.
        f.PictureBox3.Image = Filled(Color.Blue, 128, 192)
        f.PictureBox16.Image = Filled(Color.Yellow, 32, 48)
        f.PictureBox18.Image = Filled(Color.Cyan, 8, 64)
        Dim folder As String = NewFolder()
        f.FolderBrowserDialog1.SelectedPath = folder
        Answer(Sub() f.Button4.PerformClick(), AddressOf Accept)
        f.Close()
        Return folder
    End Function

    Private Shared Sub AssertColour(ByVal hex As String, ByVal shown As Color)
        ' Masking with &HFFFFFF drops alpha, and X6 pads to six upper-case digits, so Color.Red
        ' gives "FF0000" and Color.Lime gives "00FF00".
        Assert.Equal(hex, (shown.ToArgb And &HFFFFFF).ToString("X6"))
    End Sub

    <Fact>
    Public Sub Load_skin_brings_back_what_save_skin_wrote()
        Dim folder As String = SavedSkin()
        Dim f As Form1 = StartForm()
        f.FolderBrowserDialog1.SelectedPath = folder
        Answer(Sub() f.Button1.PerformClick(), AddressOf Accept)

        Assert.Equal({"Author", "Name", "2.1"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text})
        Dim boxes() As TextBox = {f.TextBox4, f.TextBox5, f.TextBox6, f.TextBox7, f.TextBox8, f.TextBox9, f.TextBox10, f.TextBox11, f.TextBox12, f.TextBox13}
        ' Buttons are listed in the same order as boxes, so each pair is a swatch and the text box
        ' that sets its colour.
        Dim buttons() As Button = {f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button10, f.Button11, f.Button13, f.Button18, f.Button20}
        For i As Integer = 0 To boxes.Length - 1
            Assert.Equal("1020" & (30 + i).ToString, boxes(i).Text)
            AssertColour(boxes(i).Text, buttons(i).BackColor)
        Next
        ' The scroll bar transparency comes from TextBox13, the last box, which was given 102039.
        Assert.Equal("102039", _ScrollBarTransparency)
        Assert.Equal(9, f.ComboBox1.SelectedIndex)
        AssertColour("FF0000", CType(f.PictureBox1.Image, Bitmap).GetPixel(10, 10))
        AssertColour("00FF00", CType(f.PictureBox2.Image, Bitmap).GetPixel(10, 10))
        AssertColour("0000FF", CType(f.PictureBox3.Image, Bitmap).GetPixel(100, 150))
        ' PictureBox9, PictureBox15 and PictureBox17 were never set before saving. Their colours
        ' show that loading rebuilds them from the menu icon, cheat and scroll bar bitmaps.
        AssertColour("0000FF", CType(f.PictureBox9.Image, Bitmap).GetPixel(10, 10))
        AssertColour("FFFF00", CType(f.PictureBox16.Image, Bitmap).GetPixel(20, 40))
        AssertColour("FFFF00", CType(f.PictureBox15.Image, Bitmap).GetPixel(10, 10))
        AssertColour("00FFFF", CType(f.PictureBox18.Image, Bitmap).GetPixel(4, 60))
        AssertColour("00FFFF", CType(f.PictureBox17.Image, Bitmap).GetPixel(4, 60))
        ' The global must hold the very image object shown in PictureBox3, not an equal copy.
        Assert.Same(f.PictureBox3.Image, _MenuIconImage)
        f.Close()
    End Sub

    <Fact>
    Public Sub Load_skin_reports_a_missing_bitmap_and_loads_the_rest()
        Dim folder As String = SavedSkin()
        File.Delete(Path.Combine(folder, "cheat-icons.bmp"))
        Dim f As Form1 = StartForm()
        Dim blank As Image = f.PictureBox16.Image
        Dim message As Form = Nothing
        f.FolderBrowserDialog1.SelectedPath = folder
        ' Two dialogs open in order: the folder browser is accepted first, then the error message
        ' box is recorded and accepted.
        Answer(Sub() f.Button1.PerformClick(), AddressOf Accept, Sub(dialog)
                                                                   message = dialog
                                                                   Accept(dialog)
                                                               End Sub)
        Assert.Equal("Error", message.Text)
        ' The expected text is found by scanning the message box's private instance fields for the
        ' first-language string for a missing cheat icon bitmap.
        Assert.Contains(message.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic), _
                        Function(field) Equals(field.GetValue(message), the_cheat_icon_bitmap_file_was_not_found_str(0)))
        ' PictureBox16 keeps its blank image object, while the bottom background and TextBox12's
        ' 102038 still load, so a missing bitmap stops only its own part.
        Assert.Same(blank, f.PictureBox16.Image)
        AssertColour("00FF00", CType(f.PictureBox2.Image, Bitmap).GetPixel(10, 10))
        Assert.Equal("102038", f.TextBox12.Text)
        f.Close()
    End Sub

End Class
