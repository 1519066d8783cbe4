''' <summary>
''' Lets the user pick a file from a tree of the file system whose folders are filled in only when
''' they are expanded. Load adds a root node shown as "\" with a blank child. Each expansion clears
''' a folder's children and lists its subfolders and files from disk through displayChildNodes,
''' which uses stripExtraSlash to turn the node's FullPath into a directory path. Image index
''' icoFile marks file nodes, which are never expanded. The chosen path is left in SelectedFile
''' before the form closes, or an empty string if the user exits.
''' </summary>
Public Class frmFileDialog
    Private Const icoOpen As Integer = 0
    Private Const icoClose As Integer = 1
    Private Const icoFile As Integer = 2
    ''' <summary>
    ''' Read by the caller after the form closes; holds the selected node's path without its leading
    ''' backslash, or an empty string after Exit.
    ''' </summary>
    Friend SelectedFile As String

    Private Sub frmFileDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter acts only on file nodes, so pressing it on a folder does nothing.
            If Me.TreeView1.SelectedNode.ImageIndex = icoFile Then
                Call mnuSelect_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub frmFileDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rootNode As New TreeNode

        Try  'Create root node and add drives
            rootNode.ImageIndex = icoClose
            rootNode.SelectedImageIndex = icoOpen
            rootNode.Text = "\"
            Me.TreeView1.Nodes.Add(rootNode)
            ' The blank placeholder child gives the node an expand sign; BeforeExpand clears it
            ' before listing the real entries.
            rootNode.Nodes.Add("")
            Me.TreeView1.SelectedNode = rootNode
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        If e.Node.ImageIndex = icoFile Then  'We dont want to try and display files
            Exit Sub
        End If

        Try  ' Clear all existing child nodes and populate with latest directories
            ' Clearing first removes the placeholder and any earlier listing, so each expansion
            ' reads the disk again.
            e.Node.Nodes.Clear()
            Call displayChildNodes(e.Node)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        If e.Node.GetNodeCount(False) > 0 Then  'We do not want the plus sign if there are no child nodes
            e.Node.ImageIndex = icoClose
            e.Node.SelectedImageIndex = icoOpen
        End If
    End Sub

    Private Sub displayChildNodes(ByVal parentNode As TreeNode)
        Dim newNode As TreeNode
        Dim treeDirectory As IO.DirectoryInfo
        Dim treeFile As IO.FileInfo

        Dim treeDirInfo As New IO.DirectoryInfo(stripExtraSlash(parentNode.FullPath))

        ' Folders and files are read in separate Try blocks, so a failure listing one still lets
        ' the other be shown.
        Try  ' Display all sub directories
            For Each treeDirectory In treeDirInfo.GetDirectories()
                newNode = New TreeNode
                newNode.Text = treeDirectory.Name
                newNode.ImageIndex = icoClose
                newNode.SelectedImageIndex = icoOpen
                parentNode.Nodes.Add(newNode)
                newNode.Nodes.Add("")
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Try  ' Display all files
            For Each treeFile In treeDirInfo.GetFiles()
                newNode = New TreeNode
                newNode.Text = treeFile.Name
                newNode.ImageIndex = icoFile
                newNode.SelectedImageIndex = icoFile
                parentNode.Nodes.Add(newNode)
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Function stripExtraSlash(ByVal str As String) As String
        ' For "\\Temp" this returns "\Temp"; the root text "\" has length 1 and is returned
        ' unchanged.
        If str.Length > 1 And Mid(str, 1, 1) = "\" Then  ' Strip leading slash  Might leave full path
            Return Mid(str, 2, str.Length - 1)
        End If

        Return str
    End Function

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.SelectedFile = String.Empty
        Me.Close()
    End Sub

    Private Sub mnuSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelect.Click
        ' There is no node-type check here, so a folder's path is returned if a folder is selected
        ' when the menu is used.
        Me.SelectedFile = stripExtraSlash(Me.TreeView1.SelectedNode.FullPath)
        Me.Close()
    End Sub


End Class
