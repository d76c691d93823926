''' <summary>
''' Checks the settings round trip: pressing _B_End writes OzMkTn.txt beside the program, and
''' _ReadIni puts the options and the tree's folder back. Also checks that a run on a missing folder
''' writes Err.log.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Cancels the close so that the shared form, which every test uses, stays open after _B_End.
    ''' </summary>
    Private Sub KeepOpen(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        e.Cancel = True
    End Sub

    <Fact>
    Public Sub ClosingWritesOzMkTnTxtAndReadIniRestoresTheValuesAndTheFolderInTheTree()
        Dim d As String = NewFolder()
        Ui(Sub()
               Dim f As Form1 = Form()
               f._TV.OzSelectedDirectory = d
               f._RB_PNG.Checked = True : f._CB_Trim.Checked = True : f._RB_Pixel.Checked = True : f._CB_Del.Checked = False
               f._T_OutW.Text = "64" : f._T_WndX.Text = "7" : f._T_WrtQty.Text = "33"
               AddHandler f.FormClosing, AddressOf KeepOpen
               f._B_End.PerformClick()
               RemoveHandler f.FormClosing, AddressOf KeepOpen
               ' Defaults and a move to the first root undo every change, so the asserts below can
               ' pass only if _ReadIni restores the values.
               Defaults(f)
               f._TV.SelectedNode = f._TV.Nodes(0)
               _ReadIni()
               Assert.True(f._RB_PNG.Checked AndAlso f._CB_Trim.Checked AndAlso f._RB_Pixel.Checked)
               Assert.False(f._CB_Del.Checked OrElse f._RB_Pct.Checked)
               Assert.Equal({"64", "7", "33"}, {f._T_OutW.Text, f._T_WndX.Text, f._T_WrtQty.Text})
               Assert.Equal(d, f._TV.OzSelectedDirectory)
               Assert.Equal(d, _CurFold)
               Defaults(f)
           End Sub)
        Assert.Contains("CurDir=" & d, File.ReadAllLines(Path.Combine(Application.StartupPath, "OzMkTn.txt")))
    End Sub

    <Fact>
    Public Sub AnErrorIsWrittenToErrLog()
        Dim _Log As String = Path.Combine(Application.StartupPath, "Err.log"), d As String = Path.Combine(NewFolder(), "gone")
        ' The log is cleared first so that the asserts see this run's entry; the folder "gone" is
        ' never created.
        File.Delete(_Log)
        Go(d)
        Assert.Contains("DirectoryNotFoundException", File.ReadAllText(_Log))
        Assert.Contains(d, File.ReadAllText(_Log))
    End Sub
End Class
