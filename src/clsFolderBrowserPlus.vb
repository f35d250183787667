''' <summary>
''' Browses for a file or a folder, which neither FolderBrowserDialog (no files) nor OpenFileDialog
''' (no folders) does: a tree of the file system's roots whose nodes list their sub folders and, for
''' FilesAndDirectories, their files when expanded.
''' </summary>
Public Class clsFolderBrowserPlus
    Inherits Form

    Public Enum BrowseForTypes
        Directories
        FilesAndDirectories
    End Enum

    Friend WithEvents lblTitle As New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents tvwFileSystem As New TreeView
    Friend WithEvents btnOK As New ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnCancel As New ComponentFactory.Krypton.Toolkit.KryptonButton

    ''' <summary>
    ''' BeforeExpand reads this each time a node is expanded, so set it before the dialog is shown;
    ''' a change later affects only nodes expanded after it.
    ''' </summary>
    Public Property BrowseFor As BrowseForTypes = BrowseForTypes.Directories

    Public Property Title As String
        Get
            Return lblTitle.Values.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Values.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Stays "" until a node is selected; AfterSelect then sets it from the node's Tag, which holds
    ''' the full path.
    ''' </summary>
    Private mySelected As String = ""

    ''' <summary>
    ''' The full path of the chosen file or folder.
    ''' </summary>
    Public ReadOnly Property Selected As String
        Get
            Return mySelected
        End Get
    End Property

    Public Sub New()
        With lblTitle
            .Location = New Point(6, 8)
            .Size = New Size(321, 20)
        End With
        With tvwFileSystem
            .Location = New Point(10, 32)
            .Size = New Size(317, 270)
            .HideSelection = False
            .TabIndex = 0
        End With
        With btnOK
            ' OK stays disabled until AfterSelect runs, so OK cannot be clicked before something
            ' has been chosen.
            .Enabled = False
            .Location = New Point(141, 311)
            .Size = New Size(90, 29)
            .TabIndex = 1
            .Values.Text = "OK"
        End With
        With btnCancel
            ' The Cancel button's DialogResult ends the modal dialog without any handler. OK has
            ' no DialogResult here and sets the form's in btnOK_Click instead.
            .DialogResult = Windows.Forms.DialogResult.Cancel
            .Location = New Point(237, 311)
            .Size = New Size(90, 29)
            .TabIndex = 2
            .Values.Text = "Abbrechen"
        End With

        Me.AcceptButton = btnOK
        Me.BackColor = Color.WhiteSmoke
        Me.CancelButton = btnCancel
        Me.ClientSize = New Size(338, 350)
        Me.Controls.AddRange(New Control() {lblTitle, tvwFileSystem, btnOK, btnCancel})
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = AppTitle

        ' Each root string serves as both the node text and its Tag path; the tests look for a
        ' root tagged "/".
        For Each Root As String In IO.Directory.GetLogicalDrives()
            tvwFileSystem.Nodes.Add(NewNode(Root, Root, True))
        Next
    End Sub

    Private Function NewNode(ByVal Name As String, ByVal Path As String, ByVal IsFolder As Boolean) As TreeNode
        Dim Node As New TreeNode(Name)
        Node.Tag = Path
        ' Only folders get the dummy child that makes the tree show an expander. File nodes have
        ' none, so BeforeExpand never runs for them.
        If IsFolder Then
            ' Platzhalter, bis der Ordner aufgeklappt wird
            Node.Nodes.Add("")
        End If
        Return Node
    End Function

    Private Sub tvwFileSystem_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvwFileSystem.BeforeExpand
        ' Tag is an Object; it is assigned to a String because NewNode stored the path string
        ' there.
        Dim Folder As String = e.Node.Tag
        ' Clearing removes the placeholder or an earlier listing, so every expansion re-reads the
        ' folder from disk.
        e.Node.Nodes.Clear()
        Try
            ' Sorting full paths that share the same parent prefix orders them by name. Sub
            ' folders are added before files.
            For Each SubFolder As String In My.Computer.FileSystem.GetDirectories(Folder).OrderBy(Function(Path) Path)
                e.Node.Nodes.Add(NewNode(My.Computer.FileSystem.GetName(SubFolder), SubFolder, True))
            Next
            If BrowseFor = BrowseForTypes.FilesAndDirectories Then
                For Each File As String In My.Computer.FileSystem.GetFiles(Folder).OrderBy(Function(Path) Path)
                    e.Node.Nodes.Add(NewNode(My.Computer.FileSystem.GetName(File), File, False))
                Next
            End If
        Catch ex As Exception
            ' Ein nicht lesbarer Ordner bleibt leer.
        End Try
    End Sub

    Private Sub tvwFileSystem_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwFileSystem.AfterSelect
        ' Any node, root, folder or file, becomes the selection, because every node's Tag holds a
        ' path.
        mySelected = e.Node.Tag
        btnOK.Enabled = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult on a form shown modally closes it; the caller then reads Selected.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
