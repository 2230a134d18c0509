<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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
        Return New Form1()
    End Function

    ''' <summary>
    ''' Runs click and hands the modal dialog it opens to answer, from a timer tick inside the
    ''' dialog's own message loop.
    ''' </summary>
    Sub Answer(ByVal click As Action, ByVal answer As Action(Of Form))
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Nothing
                               For Each open As Form In Application.OpenForms
                                   If open.Modal Then dialog = open
                               Next
                               If dialog IsNot Nothing Then
                                   t.Stop()
                                   answer(dialog)
                               End If
                           End Sub
        t.Start()
        click()
        t.Stop()
    End Sub

    ''' <summary>
    ''' Accepts the dialog, as its OK button does.
    ''' </summary>
    Sub Accept(ByVal dialog As Form)
        CType(dialog.AcceptButton, Button).PerformClick()
    End Sub

End Module
