Imports System.IO

<Collection("Settings")>
Public Class SaveTests

    ''' <summary>
    ''' The names are kept in ordinal order so they compare element by element with FileNames.
    ''' </summary>
    Private Shared ReadOnly SkinFiles() As String = {"bottom.bmp", "cheat-icons.bmp", "menu-icons.bmp", "scrollbar.bmp", "skin.xml", "top.bmp"}

    Private Shared Function FileNames(ByVal folder As String) As String()
        Dim names = Directory.GetFiles(folder).Select(Function(p) Path.GetFileName(p)).ToArray()
        ' Directory.GetFiles gives no set order, so an ordinal sort makes the array comparison
        ' stable.
        Array.Sort(names, StringComparer.Ordinal)
        Return names
    End Function

    <Fact>
    Public Sub Save_skin_writes_the_xml_and_five_bitmaps_into_the_folder()
        Dim f As Form1 = StartForm()
        ' The four text boxes get distinct values, so each attribute asserted below proves it came
        ' from its own box.
        Enter(f.TextBox11, "010203")
        Enter(f.TextBox12, "040506")
        Enter(f.TextBox13, "070809")
        Enter(f.TextBox4, "0A0B0C")
        Dim folder As String = NewFolder()
        f.FolderBrowserDialog1.SelectedPath = folder
        Answer(Sub() f.Button4.PerformClick(), AddressOf Accept)

        Assert.Equal(SkinFiles, FileNames(folder))
        Dim skin As New Xml.XmlDocument()
        skin.Load(Path.Combine(folder, "skin.xml"))
        ' The name, author, version and selection values are not set here, so these are the values
        ' a fresh form writes.
        Assert.Equal("None", skin.SelectSingleNode("/skin/skin-name").InnerText)
        Assert.Equal("Nobody", skin.SelectSingleNode("/skin/skin-author").InnerText)
        Assert.Equal("0", skin.SelectSingleNode("/skin/skin-version").InnerText)
        Assert.Equal("010203", skin.SelectSingleNode("/skin/menu-icon-bitmap/@transparent-colour").Value)
        Assert.Equal("040506", skin.SelectSingleNode("/skin/cheat-icon-bitmap/@transparent-colour").Value)
        Assert.Equal("070809", skin.SelectSingleNode("/skin/scrollbar-bitmap/@transparent-colour").Value)
        Assert.Equal("0A0B0C", skin.SelectSingleNode("/skin/button-fill/@colour").Value)
        Assert.Equal("5", skin.SelectSingleNode("/skin/selection/@transparency").Value)

        Dim before As String = File.ReadAllText(Path.Combine(folder, "skin.xml"))
        f.TextBox2.Text = "Other"
        ' The second save answers Accept and then Cancel. Even though TextBox2 changed, the xml
        ' must match the earlier text, so cancelling the follow-up prompt leaves the saved file as
        ' it was.
        Answer(Sub() f.Button4.PerformClick(), AddressOf Accept, AddressOf Cancel)
        Assert.Equal(before, File.ReadAllText(Path.Combine(folder, "skin.xml")))
        f.Close()
    End Sub

    <Fact>
    Public Sub Save_screen_shot_writes_each_mode_into_the_folder()
        Dim f As Form1 = StartForm()
        Dim folders As New List(Of String)
        f.TabControl1.SelectedTab = f.TabPage7
        ' Each mode gets a fresh folder, so the file counts of one mode never mix with another.
        For Each mode As RadioButton In {f.RadioButton7, f.RadioButton8, f.RadioButton9}
            mode.PerformClick()
            folders.Add(NewFolder())
            f.FolderBrowserDialog1.SelectedPath = folders.Last()
            Answer(Sub() f.Button22.PerformClick(), AddressOf Accept)
        Next
        Assert.Equal({"screen_shot_main.bmp"}, FileNames(folders(0)))
        ' Only the count is checked for the middle mode, six files.
        Assert.Equal(6, FileNames(folders(1)).Length)
        Assert.Equal({"screen_shot_collage.bmp"}, FileNames(folders(2)))
        Using collage As New Bitmap(Path.Combine(folders(2), "screen_shot_collage.bmp"))
            ' The collage output is expected to be 792x602.
            Assert.Equal(New Size(792, 602), collage.Size)
        End Using
        f.Close()
    End Sub

End Class
