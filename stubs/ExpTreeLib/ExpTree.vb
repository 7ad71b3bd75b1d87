' Stands in for ExpTreeLib.ExpTree, the Explorer-style folder tree: a TreeView over the file
' system with the home folder and the root as top nodes, subfolders read when a node is
' expanded, and ExpTreeNodeSelected raised with the folder's path when a node is selected.

Public Class ExpTree
    Inherits UserControl

    Public Event ExpTreeNodeSelected(SelPath As String, Item As CShItem)

    Private WithEvents tv1 As New TreeView()
    ' Placeholder child that gives a folder with subfolders its expand button until it is read.
    Private Const DUMMY_NODE As String = ":dummy:"

    Public Sub New()
        tv1.Dock = DockStyle.Fill
        tv1.HideSelection = False
        Controls.Add(tv1)
        RefreshTree(Nothing)
    End Sub

    Public Property ShowRootLines As Boolean
        Get
            Return tv1.ShowRootLines
        End Get
        Set(value As Boolean)
            tv1.ShowRootLines = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the tree again from the file system, with rootCSI as the only top node when given.
    ''' The selected folder is expanded and selected again if it still exists.
    ''' </summary>
    Public Sub RefreshTree(Optional rootCSI As CShItem = Nothing)
        Dim selectedPath As String = If(tv1.SelectedNode Is Nothing, Nothing, CType(tv1.SelectedNode.Tag, CShItem).Path)
        tv1.BeginUpdate()
        tv1.Nodes.Clear()
        If rootCSI IsNot Nothing Then
            tv1.Nodes.Add(makeNode(rootCSI, rootCSI.Path))
        Else
            Dim home As CShItem = CShItem.GetCShItem(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile))
            If home IsNot Nothing Then tv1.Nodes.Add(makeNode(home, IO.Path.GetFileName(home.Path)))
            Dim root As CShItem = CShItem.GetCShItem(IO.Path.GetPathRoot(Environment.CurrentDirectory))
            If root IsNot Nothing Then tv1.Nodes.Add(makeNode(root, root.Path))
        End If
        tv1.EndUpdate()
        If selectedPath IsNot Nothing Then ExpandANode(CShItem.GetCShItem(selectedPath))
    End Sub

    ''' <summary>
    ''' Expands the tree down to the item's folder and selects it. False when no top node holds it.
    ''' </summary>
    Public Function ExpandANode(newItem As CShItem) As Boolean
        If newItem Is Nothing Then Return False
        ' The top node with the longest path that contains the folder, so the home folder wins
        ' over the root for folders under it.
        Dim best As TreeNode = Nothing
        For Each n As TreeNode In tv1.Nodes
            Dim p As String = CType(n.Tag, CShItem).Path
            If isUnder(newItem.Path, p) AndAlso (best Is Nothing OrElse p.Length > CType(best.Tag, CShItem).Path.Length) Then best = n
        Next
        If best Is Nothing Then Return False
        Dim node As TreeNode = best
        Do While Not String.Equals(CType(node.Tag, CShItem).Path, newItem.Path, StringComparison.Ordinal)
            node.Expand()
            Dim nextNode As TreeNode = Nothing
            For Each c As TreeNode In node.Nodes
                Dim item As CShItem = TryCast(c.Tag, CShItem)
                If item IsNot Nothing AndAlso isUnder(newItem.Path, item.Path) Then nextNode = c : Exit For
            Next
            If nextNode Is Nothing Then Exit Do
            node = nextNode
        Loop
        tv1.SelectedNode = node
        node.EnsureVisible()
        Return String.Equals(CType(node.Tag, CShItem).Path, newItem.Path, StringComparison.Ordinal)
    End Function

    Private Shared Function isUnder(path As String, folder As String) As Boolean
        If String.Equals(path, folder, StringComparison.Ordinal) Then Return True
        Dim prefix As String = If(folder.EndsWith(IO.Path.DirectorySeparatorChar), folder, folder & IO.Path.DirectorySeparatorChar)
        Return path.StartsWith(prefix, StringComparison.Ordinal)
    End Function

    Private Function makeNode(item As CShItem, text As String) As TreeNode
        Dim node As New TreeNode(text) With {.Tag = item}
        If hasSubFolders(item.Path) Then node.Nodes.Add(DUMMY_NODE)
        Return node
    End Function

    Private Shared Function hasSubFolders(path As String) As Boolean
        Try
            Using e = IO.Directory.EnumerateDirectories(path).GetEnumerator()
                Return e.MoveNext()
            End Using
        Catch ex As Exception
            ' A folder that cannot be read shows no expand button.
            Return False
        End Try
    End Function

    Private Sub tv1_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tv1.BeforeExpand
        If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Text = DUMMY_NODE AndAlso e.Node.Nodes(0).Tag Is Nothing Then
            e.Node.Nodes.Clear()
            Dim folders As String()
            Try
                folders = IO.Directory.GetDirectories(CType(e.Node.Tag, CShItem).Path)
            Catch ex As Exception
                folders = New String() {}
            End Try
            Array.Sort(folders, StringComparer.OrdinalIgnoreCase)
            For Each f As String In folders
                Dim item As CShItem = CShItem.GetCShItem(f)
                If item IsNot Nothing Then e.Node.Nodes.Add(makeNode(item, IO.Path.GetFileName(f)))
            Next
        End If
    End Sub

    Private Sub tv1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tv1.AfterSelect
        Dim item As CShItem = CType(e.Node.Tag, CShItem)
        RaiseEvent ExpTreeNodeSelected(item.Path, item)
    End Sub

End Class
