''' <summary>
''' Runs ChooseColour for each of the seven swatches on TabPage5. Each swatch is paired by position
''' with its text box and with the global that holds its colour. Selecting index 12 in ComboBox1
''' must then store "12" as the selection transparency.
''' </summary>
<Collection("Settings")>
Public Class ColourTests

    <Fact>
    Public Sub Each_colour_reaches_the_global_that_save_skin_writes()
        Dim f As Form1 = StartForm()
        f.TabControl1.SelectedTab = f.TabPage5
        Dim swatches() As Button = {f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button10, f.Button11}
        Dim boxes() As TextBox = {f.TextBox4, f.TextBox5, f.TextBox6, f.TextBox7, f.TextBox8, f.TextBox9, f.TextBox10}
        Dim stored() As Func(Of String) = {Function() _ButtonFillColor, Function() _WindowFillColor, Function() _WindowBorderColor, _
                                           Function() _TextListColor, Function() _TextWindowColor, Function() _TextStatusColor, Function() _SelectionColor}
        For i As Integer = 0 To 6
            ChooseColour(f, swatches(i), boxes(i), stored(i))
        Next
        f.ComboBox1.SelectedIndex = 12
        Assert.Equal("12", _SelectionTransparency)
        f.Close()
    End Sub

End Class
