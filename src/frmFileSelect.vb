' A modal chooser that shows the file system as a tree rooted at "\" and fills each folder only
' when it is expanded. Folder nodes get a blank placeholder child so they show an expander;
' BeforeExpand replaces it with real subfolders and matching files through displayChildNodes. The
' caller sets prompt, filter and icon mode, shows the form, and after an OK result reads
' selectedFilePath, which mnuUse_Click stores just before closing. Node paths come from
' TreeNode.FullPath, and stripExtraSlash drops one leading backslash before they reach the file
' system.
Imports System.IO
Public Class frmFileSelect
    ''' <summary>
    ''' Image list indices: folders show icoClose unselected and icoOpen selected, files show
    ''' icoFile for both, and BeforeExpand uses icoFile to tell files from folders.
    ''' </summary>
    Const icoOpen = 0
    Const icoClose = 1
    Const icoFile = 2
    ''' <summary>
    ''' Extensions without dots joined by "|", e.g. "exe|lnk"; until setFilter runs it is Nothing,
    ''' which compares equal to "" here, so every file is listed.
    ''' </summary>
    Dim filter As String
    Dim chosenPath As String
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        Dim node1 As TreeNode
        node1 = New TreeNode

        Try
            node1.ImageIndex = icoClose
            node1.SelectedImageIndex = icoOpen
            node1.Text = "\"
            TreeView1.Nodes.Add(node1)
            ' Expanding the root next raises BeforeExpand, which swaps this blank child for the
            ' first real listing.
            node1.Nodes.Add("") 'Add dummy child to keep it from assuming leaf node
            TreeView1.SelectedNode = node1
            TreeView1.SelectedNode.Expand()
        Catch e As Exception
            MsgBox(e.ToString)
        End Try

    End Sub
    Public Sub setPrompt(ByVal txtPrompt As String)
        lblPrompt.Text = txtPrompt
    End Sub
    Public Sub setFilter(ByVal txtFilter As String)
        filter = txtFilter
        ' The root was listed in New, before there was a filter, so it is listed again with this one.
        TreeView1.Nodes(0).Nodes.Clear()
        displayChildNodes(TreeView1.Nodes(0))
    End Sub
    Public Sub setIconMode(ByVal mode As Boolean)
        'if icon mode, show icon preview
        'if file mode, hide icon preview
        If mode Then
            ' The shorter tree leaves room for the preview picture and label; in file mode the
            ' tree takes that space back.
            TreeView1.Height = 177
            pbIconPreview.Image = Nothing
            pbIconPreview.Visible = True
            lblIconPreview.Visible = True
        Else
            TreeView1.Height = 234
            pbIconPreview.Visible = False
            lblIconPreview.Visible = False
        End If
    End Sub
    Private Sub loadIconPreview(ByVal txtPath As String)
        Dim bmp2 As Bitmap = Nothing
        Dim errmsg As String = ""
        ' A preview is drawn only for an existing file; on a load failure FileAsBitmap's errmsg is
        ' both shown and logged.
        If main.fileExists(txtPath) Then
            If main.MyBrnReader.FileAsBitmap(txtPath, errmsg, bmp2) Then
                main.bitmapToPictureBox(pbIconPreview, bmp2)
            Else
                MsgBox("Error loading preview image: " & vbNewLine & errmsg)
                main.writeToLog("Failed to load pic: " & errmsg)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The node chosen when Use was pressed; kept then, as the tree may lose its selection once the
    ''' dialog closes.
    ''' </summary>
    Public Function selectedFilePath()
        Return chosenPath
    End Function
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' With no filter, Use keeps whatever enabled state it already had.
        If filter = "" Then
            Return
        End If
        mnuUse.Enabled = False 'For file mode disable Use button until they select an appropriate file (exe or lnk in startMenu)

        Dim allowedFiles() As Object = Split(filter, "|")
        For i As Integer = 0 To UBound(allowedFiles)
            ' Only the end of the full path is compared, e.g. FullPath "\\Apps\run.EXE" ends with
            ' "exe" ignoring case, so Use is enabled and the preview loads "\Apps\run.EXE".
            If TreeView1.SelectedNode.FullPath.ToString.EndsWith(allowedFiles(i), StringComparison.OrdinalIgnoreCase) Then
                mnuUse.Enabled = True
                If pbIconPreview.Visible Then
                    loadIconPreview(stripExtraSlash(TreeView1.SelectedNode.FullPath.ToString))
                End If
            End If
        Next

    End Sub
    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        If e.Node.ImageIndex = icoFile Then Return
        Cursor.Current = Cursors.WaitCursor
        ' Lets the wait cursor appear before a possibly slow folder read.
        Application.DoEvents()
        Try
            ' Clearing removes the placeholder and any earlier listing, so each expand rereads the
            ' folder from disk.
            e.Node.Nodes.Clear()
            displayChildNodes(e.Node)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' A folder with nothing to list keeps no children, so after its first expand it no longer
        ' shows an expander.
        If e.Node.GetNodeCount(False) > 0 Then
            e.Node.ImageIndex = icoClose
            e.Node.SelectedImageIndex = icoOpen
        End If

        Cursor.Current = Cursors.Default

    End Sub
    Private Sub displayChildNodes(ByVal parentNode As TreeNode)

        ' The root "\" passes through unchanged, since only strings longer than one character are
        ' stripped.
        Dim DirInf As New DirectoryInfo(stripExtraSlash(parentNode.FullPath))
        Dim dir As DirectoryInfo
        Dim Fi As FileInfo
        Dim aNode As TreeNode

        ' Folders and files are read in separate Try blocks, so an error listing subfolders still
        ' lets the files be listed.
        Try
            For Each dir In DirInf.GetDirectories()
                aNode = New TreeNode
                aNode.Text = dir.Name
                aNode.ImageIndex = icoClose
                aNode.SelectedImageIndex = icoOpen
                parentNode.Nodes.Add(aNode)
                aNode.Nodes.Add("") 'Add dummy child to keep it from assuming leaf node
            Next
        Catch e As Exception
            MsgBox(e.ToString)
        End Try

        Try
            For Each Fi In DirInf.GetFiles()
                'only add programs
                Dim showItem As Boolean = (filter = "")
                If Not showItem Then
                    Dim allowedFiles() As Object = Split(filter, "|")
                    For i As Integer = 0 To UBound(allowedFiles)
                        ' FileInfo.Extension includes the dot, so "exe" becomes ".exe" and matches
                        ' "run.EXE".
                        If String.Equals(Fi.Extension, "." & allowedFiles(i), StringComparison.OrdinalIgnoreCase) Then
                            showItem = True
                        End If
                    Next
                End If
                If showItem Then
                    aNode = New TreeNode
                    aNode.Text = Fi.Name
                    aNode.ImageIndex = icoFile
                    aNode.SelectedImageIndex = icoFile
                    parentNode.Nodes.Add(aNode)
                End If
            Next
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Sub
    Private Function stripExtraSlash(ByVal str As String) As String
        ' FullPath joins the root text "\" and a child with another "\", giving "\\Apps"; removing
        ' one yields "\Apps".
        If str.Length > 1 And Mid(str, 1, 1) = "\" Then
            Return Mid(str, 2, str.Length - 1)
        End If
        Return str
    End Function
    'Cancel
    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    'Select
    Private Sub mnuUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUse.Click
        chosenPath = stripExtraSlash(TreeView1.SelectedNode.FullPath.ToString)
        ' The caller checks this result to decide whether selectedFilePath holds a choice.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
