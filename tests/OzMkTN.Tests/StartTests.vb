''' <summary>
''' Checks the window as Main opens it: its title, the designer defaults, the folder tree and the
''' Temp folder beside the program.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainOpensForm1WithItsDesignerDefaultsAndTheFolderTree()
        Dim f As Form1 = Form()
        Ui(Sub()
               Assert.Equal("BelvaraMakeThumbnail Ver 1.0.0", f.Text)
               Assert.True(f._RB_Jpg.Checked AndAlso f._CB_OvrWrt.Checked AndAlso f._CB_NoGrow.Checked AndAlso f._CB_Del.Checked)
               Assert.False(f._CB_Space.Checked OrElse f._CB_Trim.Checked OrElse f._CB_256.Enabled)
               Assert.Equal("120", f._T_OutW.Text)
               Assert.Equal("90", f._T_WrtQty.Text)
               ' OzDirTreeView adds the drives as roots in GetLogicalDrives order.
               Assert.Equal(Directory.GetLogicalDrives()(0), f._TV.Nodes(0).Tag)
           End Sub)
        Assert.True(Directory.Exists(Path.Combine(Application.StartupPath, "Temp")))
    End Sub
End Class
