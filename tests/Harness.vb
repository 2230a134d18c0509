<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Puts the program's language setting back as the tests found it after the last one.
''' </summary>
Public Class SavedLanguage
    Implements IDisposable

    Private ReadOnly found As String = GetSetting("DSLite Skin Editor", "Settings", "Language1.2", "none")

    Public Sub Dispose() Implements IDisposable.Dispose
        If found = "none" Then
            DeleteSetting("DSLite Skin Editor")
        Else
            SaveSetting("DSLite Skin Editor", "Settings", "Language1.2", found)
        End If
    End Sub

End Class

<CollectionDefinition("Settings")>
Public Class SettingsCollection
    Implements ICollectionFixture(Of SavedLanguage)
End Class

''' <summary>
''' Starts Form1 as the program does and answers the modal dialogs that its handlers open.
''' </summary>
Module Harness

    ''' <summary>
    ''' Saves the language under the key Form1_Load reads, then creates and shows Form1 so that
    ''' its Load runs.
    ''' </summary>
    Function StartForm(Optional ByVal chosen As Integer = 0) As Form1
        SaveSetting("DSLite Skin Editor", "Settings", "Language1.2", chosen.ToString)
        Dim f As Form1 = NewForm()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Puts back the skin defaults that an earlier test may have changed and creates Form1.
    ''' </summary>
    Function NewForm() As Form1
        _MenuIconTransparency = "FF00FF"
        _CheatIconTransparency = "FFA3B1"
        _ScrollBarTransparency = "FFA3B1"
        _ButtonFillColor = "8080FF"
        _WindowFillColor = "DFE4FF"
        _WindowBorderColor = "006BD7"
        _TextListColor = "1E2162"
        _TextWindowColor = "000000"
        _TextStatusColor = "ECF9FF"
        _SelectionColor = "5282FE"
        _SelectionTransparency = "5"
        sim_mode = 0
        shot_mode = 0
        scroll_bar_y = 0
        scroll_bar_move = False
        simulator_on = True
        Cursor.Position = Point.Empty
        Return New Form1()
    End Function

    ''' <summary>
    ''' Runs click and hands each modal dialog it opens to the next of answers, from a timer tick
    ''' inside that dialog's own message loop.
    ''' </summary>
    Sub Answer(ByVal click As Action, ByVal ParamArray answers() As Action(Of Form))
        Dim seen As New List(Of Form)
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Nothing
                               For Each open As Form In Application.OpenForms
                                   If open.Modal AndAlso Not seen.Contains(open) Then dialog = open
                               Next
                               If dialog IsNot Nothing AndAlso seen.Count < answers.Length Then
                                   seen.Add(dialog)
                                   answers(seen.Count - 1)(dialog)
                               End If
                           End Sub
        t.Start()
        click()
        t.Stop()
    End Sub

    ''' <summary>
    ''' Accepts the dialog with its OK button.
    ''' </summary>
    Sub Accept(ByVal dialog As Form)
        If dialog.AcceptButton IsNot Nothing Then
            CType(dialog.AcceptButton, Button).PerformClick()
        Else
            dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Answers a message box with its Cancel button.
    ''' </summary>
    Sub Cancel(ByVal dialog As Form)
        CType(dialog.CancelButton, Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Raises one of a control's events as Windows Forms does, through its protected On method.
    ''' </summary>
    Sub Raise(ByVal target As Control, ByVal name As String, ByVal args As EventArgs)
        target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, _
                                   Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Types text into a box and presses Enter there.
    ''' </summary>
    Sub Enter(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        Raise(box, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ''' <summary>
    ''' Answers a file dialog with file, typed into its empty file-name box.
    ''' </summary>
    Function Choose(ByVal file As String) As Action(Of Form)
        Return Sub(dialog)
                   FileNameBox(dialog).Text = file
                   Accept(dialog)
               End Sub
    End Function

    Private Function FileNameBox(ByVal parent As Control) As ComboBox
        For Each c As Control In parent.Controls
            If TypeOf c Is ComboBox AndAlso c.Text = "" Then Return CType(c, ComboBox)
            Dim found As ComboBox = FileNameBox(c)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A bitmap of one colour.
    ''' </summary>
    Function Filled(ByVal colour As Color, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim bmp As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(colour)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Writes the picture into a new folder and returns its path.
    ''' </summary>
    Function Picture(ByVal bmp As Bitmap, ByVal format As Imaging.ImageFormat, ByVal name As String) As String
        Dim file As String = IO.Path.Combine(NewFolder(), name)
        bmp.Save(file, format)
        Return file
    End Function

    ''' <summary>
    ''' Waits for Timer1 to draw the next tester frame.
    ''' </summary>
    Function NextFrame(ByVal f As Form1) As Bitmap
        Dim shown As Image = f.PictureBox20.Image
        WaitFor(Function() f.PictureBox20.Image IsNot shown, 5)
        Return CType(f.PictureBox20.Image, Bitmap)
    End Function

    ''' <summary>
    ''' Runs the message loop until done holds or the seconds have passed.
    ''' </summary>
    Sub WaitFor(ByVal done As Func(Of Boolean), ByVal seconds As Integer)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Not done() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Sets a colour through its swatch button's dialog, then through its text box with Enter after
    ''' a refused non-hex key, and checks that each reaches the global that stored reads.
    ''' </summary>
    Sub ChooseColour(ByVal f As Form1, ByVal swatch As Button, ByVal box As TextBox, ByVal stored As Func(Of String))
        Answer(Sub() swatch.PerformClick(), Sub(dialog)
                                                f.ColorDialog1.Color = Color.FromArgb(1, 2, 3)
                                                Accept(dialog)
                                            End Sub)
        Assert.Equal("010203", stored())
        Assert.Equal("010203", box.Text)
        Dim typed As New KeyPressEventArgs("g"c)
        Raise(box, "OnKeyPress", typed)
        Assert.True(typed.Handled)
        Enter(box, "a0b0c0")
        Assert.Equal("A0B0C0", stored())
        Assert.Equal(Color.FromArgb(&HA0, &HB0, &HC0).ToArgb, swatch.BackColor.ToArgb)
    End Sub

    ''' <summary>
    ''' Puts the pointer over a point of box and raises the mouse event there.
    ''' </summary>
    Sub Mouse(ByVal box As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer, ByVal held As MouseButtons)
        Cursor.Position = box.PointToScreen(New Point(x, y))
        Raise(box, name, New MouseEventArgs(held, 1, x, y, 0))
    End Sub

    Function At(ByVal box As PictureBox, ByVal x As Integer, ByVal y As Integer) As Integer
        Return CType(box.Image, Bitmap).GetPixel(x, y).ToArgb
    End Function

    Function NewFolder() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
    End Function

End Module
