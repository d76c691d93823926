''' <summary>
''' Checks that selecting a folder in OzDirTreeView, by opening the tree down to it or through a
''' symbolic link, sets _CurFold, the folder that 開始 processes, to that folder or to the link's
''' target.
''' </summary>
Public Class TreeTests
    ''' <summary>Opens the tree from its root down to the folder, as a user clicks, selects it and returns the folder that 開始 processes.</summary>
    Private Function Choose(ByVal _Dir As String) As String
        Dim _Fold As String = Nothing
        Ui(Sub()
               ' The path's parts are looked up under the first root, so the path must lie below
               ' it.
               Dim _Node As TreeNode = Form()._TV.Nodes(0)
               For Each _Name As String In _Dir.Split({Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
                   ' Expand does nothing on a node that is already open; collapsing first makes
                   ' OnBeforeExpand reload the children, so newly made folders appear.
                   _Node.Collapse()
                   _Node.Expand()
                   _Node = _Node.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = _Name)
               Next
               Form()._TV.SelectedNode = _Node
               Assert.Equal(_CurFold, Form()._StsMsg.Text)
               _Fold = _CurFold
           End Sub)
        Return _Fold
    End Function

    <Fact>
    Public Sub ChoosingAFolderInTheTreeSetsTheFolderThatGoProcesses()
        Dim d As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(d, "b"))
        Assert.Equal(Path.Combine(d, "b"), Choose(Path.Combine(d, "b")))
        Assert.Equal(d, Choose(d))
    End Sub

    <Fact>
    Public Sub ChoosingALinkToAFolderSetsTheFolderThatItPointsTo()
        Dim d As String = NewFolder(), _Target As String = NewFolder()
        Process.Start("ln", "-s " & _Target & " " & Path.Combine(d, "link")).WaitForExit()
        Assert.Equal(_Target, Choose(Path.Combine(d, "link")))
    End Sub
End Class
