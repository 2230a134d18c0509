''' <summary>
''' Clicks the website link with BROWSER pointing at a shell script that records its arguments. It
''' checks that the address reaches that script and that Form1 stays visible afterwards.
''' </summary>
<Collection("Settings")>
Public Class LinkTests

    <Fact>
    Public Sub Website_link_hands_the_address_to_the_browser_and_the_program_stays_open()
        Dim folder As String = NewFolder()
        Dim script As String = IO.Path.Combine(folder, "browser.sh")
        Dim got As String = IO.Path.Combine(folder, "got.txt")
        ' The script writes to a .part file and then renames it, so WaitFor never sees got.txt
        ' half written.
        IO.File.WriteAllText(script, "echo ""$@"" > " & got & ".part && mv " & got & ".part " & got & vbLf)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & script)
        Dim f As Form1 = StartForm()
        Raise(f.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.LinkLabel1.Links(0)))
        WaitFor(Function() IO.File.Exists(got), 10)
        Assert.Equal("http://www.cartridge-site.example", IO.File.ReadAllText(got).Trim())
        Assert.True(f.Visible)
        f.Close()
    End Sub

End Class
