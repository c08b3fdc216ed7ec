' Stand-in for the ExpTreeLib folder tree that the designer places on the folder tab; the library
' itself is not to be had here. A TreeView with a "My Computer" root that is no file-system item,
' the machine's logical drives under it, and each folder's subfolders listed when it is opened.
Imports System.IO
Imports System.Windows.Forms

Public Class CShItem
    Public Sub New(ByVal path As String, ByVal isFileSystem As Boolean)
        Me.Path = path
        Me.IsFileSystem = isFileSystem
    End Sub

    Public ReadOnly Property Path As String
    Public ReadOnly Property IsFileSystem As Boolean
End Class

Public Class ExpTree
    Inherits TreeView

    Public Enum StartDir
        MyComputer
    End Enum

    Public Event ExpTreeNodeSelected(ByVal SelPath As String, ByVal Item As CShItem)

    Private m_StartUpDirectory As StartDir
    Private m_SelectedItem As CShItem

    ''' <summary>
    ''' Setting it builds the tree and selects its root.
    ''' </summary>
    Public Property StartUpDirectory As StartDir
        Get
            Return m_StartUpDirectory
        End Get
        Set(ByVal value As StartDir)
            m_StartUpDirectory = value
            Nodes.Clear()
            Dim root As TreeNode = Nodes.Add("My Computer")
            root.Tag = New CShItem("My Computer", False)
            For Each drive As String In Directory.GetLogicalDrives()
                AddFolder(root, drive, drive)
            Next
            root.Expand()
            m_SelectedItem = root.Tag
            SelectedNode = root
        End Set
    End Property

    Public ReadOnly Property SelectedItem As CShItem
        Get
            Return m_SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' A folder gets an empty child so that it can be opened; its subfolders replace it then.
    ''' </summary>
    Private Sub AddFolder(ByVal parent As TreeNode, ByVal text As String, ByVal path As String)
        Dim node As TreeNode = parent.Nodes.Add(text)
        node.Tag = New CShItem(path, True)
        node.Nodes.Add("")
    End Sub

    Protected Overrides Sub OnBeforeExpand(ByVal e As TreeViewCancelEventArgs)
        Dim item As CShItem = e.Node.Tag
        If item.IsFileSystem AndAlso e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Tag Is Nothing Then
            e.Node.Nodes.Clear()
            Try
                Dim folders As String() = Directory.GetDirectories(item.Path)
                Array.Sort(folders, StringComparer.OrdinalIgnoreCase)
                For Each folder As String In folders
                    AddFolder(e.Node, Path.GetFileName(folder), folder)
                Next
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            End Try
        End If
        MyBase.OnBeforeExpand(e)
    End Sub

    Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
        m_SelectedItem = e.Node.Tag
        MyBase.OnAfterSelect(e)
        RaiseEvent ExpTreeNodeSelected(m_SelectedItem.Path, m_SelectedItem)
    End Sub
End Class
