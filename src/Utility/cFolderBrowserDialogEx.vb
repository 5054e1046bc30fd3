Namespace Utility
    ''' <summary>
    ''' Picks a folder, or a folder or a file when ShowBothFilesAndFolders is set. The tree shows the
    ''' drives and the user's home folder, and each folder's contents are read when it opens. The
    ''' path can be typed too; ShowDialog returns OK with SelectedPath.
    ''' </summary>
    Public Class cFolderBrowserDialogEx
        Inherits Form

        ''' <summary>
        ''' Read only in tvPaths_BeforeExpand, and that handler clears and rebuilds a node's
        ''' children on every expand, so a change shows in each folder opened afterwards.
        ''' </summary>
        Private vShowBothFilesAndFolders As Boolean
        Private WithEvents tvPaths As New TreeView
        Private WithEvents txtPath As New TextBox
        Private WithEvents btnOK As New Button
        Private WithEvents btnCancel As New Button

        Public Property ShowBothFilesAndFolders As Boolean
            Get
                Return vShowBothFilesAndFolders
            End Get
            Set(ByVal value As Boolean)
                vShowBothFilesAndFolders = value
            End Set
        End Property

        ''' <summary>
        ''' The text box is the only store of the result, so a typed path is returned exactly as
        ''' typed and is not checked against the disk or the tree.
        ''' </summary>
        Public Property SelectedPath As String
            Get
                Return txtPath.Text
            End Get
            Set(ByVal value As String)
                txtPath.Text = value
            End Set
        End Property

        Public Sub New()
            Text = "Browse"
            ClientSize = New Size(400, 420)
            FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
            StartPosition = FormStartPosition.CenterParent
            TopMost = True
            tvPaths.SetBounds(8, 8, 384, 340)
            tvPaths.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            txtPath.SetBounds(8, 356, 384, 20)
            txtPath.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            btnOK.SetBounds(236, 386, 75, 25)
            btnOK.Text = "OK"
            ' With DialogResult set, a click ends ShowDialog with OK without a Click handler;
            ' AcceptButton below makes Enter in the text box do the same.
            btnOK.DialogResult = DialogResult.OK
            btnCancel.SetBounds(317, 386, 75, 25)
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Controls.AddRange(New Control() {tvPaths, txtPath, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub

        Private Sub cFolderBrowserDialogEx_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            tvPaths.Nodes.Clear()
            For Each drv As IO.DriveInfo In IO.DriveInfo.GetDrives
                ' Drives that are not ready, such as a disc drive with no disc, are skipped before
                ' their root folder is read.
                If drv.IsReady Then AddPathNode(tvPaths.Nodes, drv.RootDirectory.FullName, True)
            Next
            ' The home folder is added as a root after the drives, so it is read whole from its
            ' node like a drive.
            AddPathNode(tvPaths.Nodes, Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), True)
        End Sub

        ''' <summary>
        ''' A folder gets a placeholder child, so that it can be opened before it is read.
        ''' </summary>
        Private Sub AddPathNode(ByVal iNodes As TreeNodeCollection, ByVal iPath As String, ByVal iIsFolder As Boolean)
            ' Trimming the separator first gives a name for a folder path that ends in one. For
            ' "C:\" the trim leaves "C:", whose file name is empty, so the next line shows the
            ' whole path "C:\". For "C:\Users\Public" the name is "Public".
            Dim iName As String = IO.Path.GetFileName(iPath.TrimEnd(IO.Path.DirectorySeparatorChar))
            If iName = "" Then iName = iPath
            Dim iNode As TreeNode = iNodes.Add(iName)
            iNode.Tag = iPath
            ' The empty child makes the tree draw an expand sign; a file gets none, so it can't be
            ' opened.
            If iIsFolder Then iNode.Nodes.Add("")
        End Sub

        Private Sub tvPaths_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvPaths.BeforeExpand
            ' Clearing drops the placeholder and any earlier listing, so each expand reads the
            ' folder again from disk.
            e.Node.Nodes.Clear()
            Try
                ' Tag holds the full path set in AddPathNode. Folders are listed before files, and
                ' nodes added before an exception stay in the tree.
                For Each iFolder As String In IO.Directory.GetDirectories(e.Node.Tag.ToString)
                    AddPathNode(e.Node.Nodes, iFolder, True)
                Next
                If vShowBothFilesAndFolders Then
                    For Each iFile As String In IO.Directory.GetFiles(e.Node.Tag.ToString)
                        AddPathNode(e.Node.Nodes, iFile, False)
                    Next
                End If
            Catch ex As Exception
                ' A folder that can't be read stays empty.
            End Try
        End Sub

        Private Sub tvPaths_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvPaths.AfterSelect
            ' Any node, a file node too, puts its full path into the text box that SelectedPath
            ' returns.
            txtPath.Text = e.Node.Tag.ToString
        End Sub
    End Class
End Namespace
