Imports System.Drawing.Imaging

Public Class TesterTests

    <Fact>
    Public Sub Main_menu_shows_the_selected_face_under_the_pointer()
        Dim f As Form1 = StartForm()
        Dim sheet As Bitmap = Filled(Color.Blue, 128, 192)
        Using g As Graphics = Graphics.FromImage(sheet)
            g.FillRectangle(Brushes.Red, 0, 0, 64, 192)
            For row As Integer = 0 To 2
                g.FillRectangle(New SolidBrush(f.Button13.BackColor), 24, row * 64 + 24, 16, 16)
                g.FillRectangle(New SolidBrush(f.Button13.BackColor), 88, row * 64 + 24, 16, 16)
            Next
        End Using
        f.PictureBox3.Image = sheet
        f.PictureBox2.Image = Filled(Color.Lime, 256, 192)

        bottom_x = 45
        bottom_y = 96
        f.sim_main_menu()
        Dim frame As Bitmap = CType(f.PictureBox20.Image, Bitmap)
        Assert.Equal(Color.Red.ToArgb, frame.GetPixel(48, 72).ToArgb)
        Assert.Equal(Color.Lime.ToArgb, frame.GetPixel(48, 96).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, frame.GetPixel(128, 72).ToArgb)

        bottom_x = 0
        bottom_y = 0
        f.sim_main_menu()
        frame = CType(f.PictureBox20.Image, Bitmap)
        Assert.Equal(Color.Blue.ToArgb, frame.GetPixel(48, 72).ToArgb)
        f.Close()
    End Sub

End Class
