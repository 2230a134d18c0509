''' <summary>
''' Asks for the language on the first run; Form1_Load applies the choice and ComboBox2 saves it.
''' </summary>
Public Class Form2

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        language = ComboBox1.SelectedIndex
        Me.Close()
    End Sub

End Class
