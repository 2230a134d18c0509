<Collection("Settings")>
Public Class LanguageTests

    <Fact>
    Public Sub First_start_asks_for_the_language_and_a_second_does_not()
        ' DeleteSetting refuses a section that is not there.
        SaveSetting("DSLite Skin Editor", "Settings", "Language1.2", "0")
        ' Saving first makes sure the section exists, so the delete always succeeds and Form1
        ' starts with no saved language, as on a first run.
        DeleteSetting("DSLite Skin Editor", "Settings")
        Dim f As Form1 = NewForm()
        Dim asked As Form = Nothing
        ' Form1's Load opens the prompt modally, so Answer picks index 3 and accepts it before
        ' Show returns.
        Answer(Sub() f.Show(), Sub(dialog)
                                   asked = dialog
                                   CType(dialog, Form2).ComboBox1.SelectedIndex = 3
                                   Accept(dialog)
                               End Sub)
        Assert.IsType(Of Form2)(asked)
        Assert.Equal("Ikarga  ang Tanawin", f.Button1.Text)
        Assert.Equal("3", GetSetting("DSLite Skin Editor", "Settings", "Language1.2", "none"))
        f.Close()

        asked = Nothing
        f = NewForm()
        ' On the second start any modal dialog would be recorded in asked, so Nothing there shows
        ' that no prompt opened and the saved index came back instead.
        Answer(Sub() f.Show(), Sub(dialog) asked = dialog)
        Assert.Null(asked)
        Assert.Equal(3, f.ComboBox2.SelectedIndex)
        f.Close()
    End Sub

    <Fact>
    Public Sub Changing_the_language_relabels_the_window_and_saves_it()
        Dim f As Form1 = StartForm(0)
        f.ComboBox2.SelectedIndex = 4
        Assert.Equal("スキンの読み込み。", f.Button1.Text)
        Assert.Equal("選択されている物", f.Label14.Text)
        Assert.Equal("4", GetSetting("DSLite Skin Editor", "Settings", "Language1.2", "none"))
        f.Close()
    End Sub

End Class
