Namespace OzDirTV

    ''' <summary>
    ''' Folder tree: the machine's drives are the roots and folders lie below them, each level
    ''' loaded anew whenever its parent expands. Selecting a folder raises OzDirectoryChanged.
    ''' </summary>
    Public Class OzDirTreeView
        Inherits System.Windows.Forms.TreeView

        Public Event OzDirectoryChanged(ByVal sender As Object, ByVal e As OzDirectoryChangedEventArgs)
        ' The program sets both False; they only hold the value.
        Public Property OzEnableHover As Boolean
        Public Property OzEnableZip As Boolean

        Private Declare Function GetFinalPathNameByHandle Lib "kernel32" Alias "GetFinalPathNameByHandleA" (ByVal hFile As Integer, ByVal FilePath As System.Text.StringBuilder, ByVal FilePathSize As Integer, ByVal Flags As Integer) As Integer
        ' FILE_FLAG_BACKUP_SEMANTICS lets CreateFile open a folder.
        Private Const OPEN_EXISTING As Integer = 3, FILE_SHARE_ALL As Integer = 7, FILE_FLAG_BACKUP_SEMANTICS As Integer = &H2000000

        Public Sub New()
            For Each _Drv As String In Directory.GetLogicalDrives
                Nodes.Add(_NewNode(_Drv, _Drv))
            Next
        End Sub

        ''' <summary>
        ''' The selected folder's full path. Set expands the tree down to the folder and selects
        ''' it; Nothing or a folder that doesn't exist leaves the selection as it is.
        ''' </summary>
        Public Property OzSelectedDirectory As String
            Get
                If SelectedNode Is Nothing Then Return Nothing
                Return SelectedNode.Tag
            End Get
            Set(ByVal value As String)
                If value Is Nothing OrElse Directory.Exists(value) = False Then Exit Property
                Dim _Node As TreeNode = _FindNode(Nodes, value)
                If _Node IsNot Nothing Then SelectedNode = _Node
            End Set
        End Property

        ''' <summary>
        ''' The drive (root) of the selected folder; set selects that drive's node.
        ''' </summary>
        Public Property OzSelectedDrive As String
            Get
                If SelectedNode Is Nothing Then Return Nothing
                Dim _Node As TreeNode = SelectedNode
                While _Node.Parent IsNot Nothing
                    _Node = _Node.Parent
                End While
                Return _Node.Tag
            End Get
            Set(ByVal value As String)
                For Each _Node As TreeNode In Nodes
                    If String.Equals(_Node.Tag, value, StringComparison.OrdinalIgnoreCase) Then SelectedNode = _Node
                Next
            End Set
        End Property

        ' A folder's node holds its full path in Tag, and a blank child until it is first loaded.
        Private Function _NewNode(ByVal _Name As String, ByVal _Dir As String) As TreeNode
            Dim _Node As New TreeNode(_Name)
            _Node.Tag = _Dir
            _Node.Nodes.Add("")
            Return _Node
        End Function

        Private Sub _Load(ByVal _Node As TreeNode)
            _Node.Nodes.Clear()
            Try
                Dim _Dirs() As String = Directory.GetDirectories(_Node.Tag)
                Array.Sort(_Dirs, StringComparer.OrdinalIgnoreCase)
                For Each _Dir As String In _Dirs
                    _Node.Nodes.Add(_NewNode(Path.GetFileName(_Dir), _Dir))
                Next
            Catch ex As Exception
                _LogOut(ex)
            End Try
        End Sub

        ' Walks down from the roots to the node of _Dir, loading each level on the way.
        Private Function _FindNode(ByVal _List As TreeNodeCollection, ByVal _Dir As String) As TreeNode
            For Each _Node As TreeNode In _List
                Dim _NodeDir As String = _Node.Tag
                If _Dir = _NodeDir Then Return _Node
                If _Dir.StartsWith(_NodeDir.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar) Then
                    _Load(_Node)
                    If _Node.IsExpanded = False Then _Node.Expand()
                    Return _FindNode(_Node.Nodes, _Dir)
                End If
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnBeforeExpand(ByVal e As TreeViewCancelEventArgs)
            _Load(e.Node)
            MyBase.OnBeforeExpand(e)
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            Dim _Dir As String = e.Node.Tag
            Dim _Link As String = Nothing
            If (File.GetAttributes(_Dir) And FileAttributes.ReparsePoint) = FileAttributes.ReparsePoint Then _Link = _LinkTarget(_Dir)
            RaiseEvent OzDirectoryChanged(Me, New OzDirectoryChangedEventArgs(_Dir, _Link IsNot Nothing, _Link))
        End Sub

        ''' <summary>
        ''' The folder that a link (symbolic link or junction) points to, or Nothing when it can't
        ''' be read.
        ''' </summary>
        Private Function _LinkTarget(ByVal _Dir As String) As String
            Dim _hFile As Integer = CreateFile(_Dir, 0, FILE_SHARE_ALL, 0, OPEN_EXISTING, FILE_FLAG_BACKUP_SEMANTICS, 0)
            If _hFile <= 0 Then Return Nothing
            Dim _Buf As New System.Text.StringBuilder(1024)
            Dim _Len As Integer = GetFinalPathNameByHandle(_hFile, _Buf, _Buf.Capacity, 0)
            CloseHandle(_hFile)
            If _Len <= 0 OrElse _Len >= _Buf.Capacity Then Return Nothing
            ' Windows answers with the "\\?\" prefix of a long path.
            Dim _Target As String = _Buf.ToString
            If _Target.StartsWith("\\?\") Then _Target = _Target.Substring(4)
            Return _Target
        End Function
    End Class

    Public Class OzDirectoryChangedEventArgs
        Inherits EventArgs
        Public ReadOnly SelectedDirectory As String, DirectoryLink As Boolean, LinkDirectory As String

        Public Sub New(ByVal _SelectedDirectory As String, ByVal _DirectoryLink As Boolean, ByVal _LinkDirectory As String)
            SelectedDirectory = _SelectedDirectory : DirectoryLink = _DirectoryLink : LinkDirectory = _LinkDirectory
        End Sub
    End Class

End Namespace
