''' <summary>
''' Starting with saved language setting 1, load is expected to set a button colour whose RGB, with
''' alpha masked off by And &amp;HFFFFFF, is 5282FE, combo index 5, six 64x64 tiles, six 16x16
''' images, an 8x64 PictureBox17 image and a translated Button1 caption.
''' </summary>
<Collection("Settings")>
Public Class StartTests

    <Fact>
    Public Sub Start_runs_load_with_the_saved_language()
        Dim f As Form1 = StartForm(1)
        Assert.Equal("5282FE", (f.Button11.BackColor.ToArgb And &HFFFFFF).ToString("X6"))
        Assert.Equal(5, f.ComboBox1.SelectedIndex)
        For Each box As PictureBox In {f.PictureBox4, f.PictureBox5, f.PictureBox6, f.PictureBox7, f.PictureBox8, f.PictureBox9}
            Assert.Equal(New Size(64, 64), box.Image.Size)
        Next
        For Each box As PictureBox In {f.PictureBox10, f.PictureBox11, f.PictureBox12, f.PictureBox13, f.PictureBox14, f.PictureBox15}
            Assert.Equal(New Size(16, 16), box.Image.Size)
        Next
        Assert.Equal(New Size(8, 64), f.PictureBox17.Image.Size)
        Assert.Equal("Masukkan Skin", f.Button1.Text)
        f.Close()
    End Sub

End Class
