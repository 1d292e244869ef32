''' <summary>Jobs 1 to 5: the window, its languages, Gözat, Çıkış and Aktar with no path.</summary>
Public Class WindowTests
    <Fact>
    Public Sub StartShowsTurkish()
        RunUi(Sub()
                  Using f = ShowForm()
                      ' Index 1 is selected at start and goes with the Turkish captions checked
                      ' below.
                      Assert.Equal(1, f.ComboBox1.SelectedIndex)
                      Assert.Equal("AC-062 den AC-063 e Veri Aktarım Programı", f.Text)
                      Assert.Equal("Eski Veri Tabanı Yolu", f.Label1.Text)
                      Assert.NotNull(f.Button3.Image)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub EnglishChangesCaptionsAndRussianKeepsThem()
        RunUi(Sub()
                  Using f = ShowForm()
                      ' Index 0 is selected and then index 2, and the English captions stay in
                      ' place, so index 2 leaves them unchanged.
                      f.ComboBox1.SelectedIndex = 0
                      f.ComboBox1.SelectedIndex = 2
                      Assert.Equal("Transfer Data AC-062 To AC-063", f.Text)
                      Assert.Equal("Old Database", f.Label1.Text)
                      Assert.Equal("Transfer", f.ToolTip1.GetToolTip(f.Button3))
                      Assert.Equal("Browse", f.ToolTip1.GetToolTip(f.Button1))
                      Assert.Equal("Exit", f.ToolTip1.GetToolTip(f.Button2))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub BrowsePutsTheChosenMdbInThePathBoxAndCancelClearsIt()
        Dim mdb = IO.Path.Combine(IO.Path.GetTempPath(), "gozat.mdb")
        IO.File.WriteAllText(mdb, "")
        RunUi(Sub()
                  Using f = ShowForm()
                      Dim filters As New List(Of String)
                      ' The second delegate drives the dialog: it records the first combo box's
                      ' text as the filter, types the path into the second and presses Open.
                      Answering(Sub() f.Button1.PerformClick(),
                                Sub(dialog)
                                    Dim boxes = dialog.Controls.OfType(Of ComboBox)().ToList()
                                    filters.Add(boxes(0).Text)
                                    boxes(1).Text = mdb
                                    dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                End Sub)
                      Assert.Equal(mdb, f.TextBox1.Text)
                      ' The trailing space is part of the filter text that is expected.
                      Assert.Equal("*.mdb ", filters(0))
                      Answering(Sub() f.Button1.PerformClick(),
                                Sub(dialog) dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Cancel").PerformClick())
                      ' Cancel empties the box instead of keeping the earlier path.
                      Assert.Equal("", f.TextBox1.Text)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProcess()
        ' This runs in a child process because exiting ends the whole process. "Form1 shown"
        ' proves the window opened before the exit.
        Dim output = RunChild(Nothing, "exit")
        Assert.Contains("Form1 shown", output)
        Assert.EndsWith("EXIT 0", output)
    End Sub

    <Fact>
    Public Sub TransferWithoutAPathWarnsInTheChosenLanguage()
        RunUi(Sub()
                  Using f = ShowForm()
                      ' Each click with an empty path shows one warning. The second click, made
                      ' after switching to index 0, gets the English text.
                      Dim seen = Answering(Sub() f.Button3.PerformClick())
                      f.ComboBox1.SelectedIndex = 0
                      seen.AddRange(Answering(Sub() f.Button3.PerformClick()))
                      Assert.Equal({"UYARI|Aktarılacak Dosyayı Seçiniz !", "UYARI|please Select Transfer File !"}, seen)
                      ' Both buttons are still enabled after the warnings, so the form stays
                      ' usable.
                      Assert.True(f.Button3.Enabled AndAlso f.Button1.Enabled)
                  End Using
              End Sub)
    End Sub
End Class
