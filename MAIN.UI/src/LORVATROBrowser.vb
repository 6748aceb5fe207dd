' A user control that browses folders and files through a drive combo, a folder tree and a file
' list, working either on the local disk or, in FTP mode, as a front end that hands every listing
' request to its host through shared events. In local mode, choosing a drive fills the root
' folders, each node loads its real subfolders only when first expanded, and selecting a folder
' lists its files. Checked folders take priority over the list selection when SelectedFiles,
' SelectedDirectories and Delete work out what to act on. The tree's checked, expanded and
' selected state can be saved to XML and read back, which RefreshLocal uses to rebuild the tree
' without losing that state.
Imports System.Delegate
Imports System.Runtime.InteropServices
Imports MAIN.VAR
Imports System.data
Public Class LORVATROBrowser

    ''' <summary>
    ''' Cleared only while ShowFoldersInDrive empties the tree, so TreeView1_AfterSelect ignores
    ''' selection changes caused by the clear instead of listing files for a node that is being
    ''' removed.
    ''' </summary>
    Private bScan As Boolean = True
    Private bResize As Boolean = False
    Private bControlVisible As Boolean = True

    ''' <summary>
    ''' Shared events belong to the class, not to one instance, so a handler attached to any of them
    ''' receives the event from every LORVATROBrowser on screen.
    ''' </summary>
    Public Shared Event LorvatroBrowserBeforeExpand(ByVal dirName As String, ByVal path As String)
    Public Shared Event LORVATROBrowserAfterSelect(ByVal dirName As String, ByVal path As String)
    Public Shared Event LORVATROBrowserCreateFolder(ByVal dirName As String)
    Public Shared Event LORVATROBrowserDeleteFolder(ByVal dirName As String)
    Public Shared Event LORVATROBrowserDeleteFiles()
    Public Shared Event LORVATRORefresh()
    Public Shared Event ImportWSDL(ByVal fileNAme As String, ByVal bFile As Boolean)
    Public Shared Event LORVATROBrowserFileClick(ByVal fileName As String)
    ''' <summary>
    ''' Filled by LoadTREE with one LORVATROTreeConfig per saved tree row and read by scanLoadTree
    ''' to restore checked, expanded and selected state by path.
    ''' </summary>
    Public aEPOtreeConfig As New ArrayList
    Public Enum eMODE
        FTP
        POST
        local
        none
    End Enum
    ''' <summary>
    ''' Starts as local. Assigning MODE also runs ChangeMode; POST only stores the value, because
    ''' ChangeMode has no branch for it.
    ''' </summary>
    Private pMode As eMODE = eMODE.local
    Private pDrive As String
    Private pAppPath As String

    ''' <summary>
    ''' Root-most checked paths, rebuilt each time CheckedNodes is read and exposed through aRoot.
    ''' </summary>
    Private aD As New ArrayList

    ''' <summary>
    ''' The context menu items call their handlers directly through AddressOf, so the menu works
    ''' without Handles clauses.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The context menu of the folder actions, as EPOfolder has it.
        Me.ContextMenu = New ContextMenu({New MenuItem("Create directory", AddressOf MenuItem1_Click), New MenuItem("Delete", AddressOf MenuItem2_Click), New MenuItem("-"), New MenuItem("Refresh", AddressOf MenuItem4_Click)})
    End Sub

    Public Property Drive() As String
        Get
            ' The getter always reads the combo text, so the setter also puts the value into the
            ' combo.
            pDrive = DrivesList1.Text
            Return pDrive
        End Get
        Set(ByVal Value As String)
            pDrive = Value
            DrivesList1.Text = Value
        End Set
    End Property
    Public Property MODE() As eMODE
        Get
            Return pMode
        End Get
        Set(ByVal Value As eMODE)
            pMode = Value
            ChangeMode()
        End Set
    End Property
    Public Property AppPath() As String
        Get
            Return pAppPath
        End Get
        Set(ByVal value As String)
            pAppPath = value
        End Set
    End Property
    ReadOnly Property aRoot() As ArrayList
        Get
            Return aD
        End Get
    End Property
    ''' <summary>
    ''' Returns the text of s up to and including its last backslash, e.g. "C:\data\a.xml" gives
    ''' "C:\data\". Only "\" is looked for, so a string with none returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Root(ByVal s As String) As String
        Get
            Dim b As String
            Dim I As Integer
            For I = s.Length - 1 To 0 Step -1
                If s.Chars(I) = "\" Then
                    b = s.Substring(0, I + 1)
                    Exit For
                End If
            Next
            Return b
        End Get
    End Property
    ''' <summary>
    ''' The order of the two steps matters. In FTP mode AfterLoad first empties the drive list and
    ''' shows "/", then CLear leaves the tree and list empty for the host to fill. In local mode
    ''' CLear runs first so that AfterLoad can repopulate the tree from the current drive.
    ''' </summary>
    Private Sub ChangeMode()
        If pMode = eMODE.FTP Then
            controlVisible = True
            AfterLoad()
            CLear()
        ElseIf pMode = eMODE.local Then
            controlVisible = True
            CLear()
            AfterLoad()
        ElseIf pMode = eMODE.none Then
            controlVisible = False
        End If
    End Sub
    ''' <summary>
    ''' In local mode the tree and the file list are rebuilt from the drive root, and failures go
    ''' only to debug output. In FTP mode the selected item is passed as both the name and the path
    ''' of AfterSelect.
    ''' </summary>
    Private Sub DrivesList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If pMode = eMODE.local Then
            Try
                If DrivesList1.Text = "" Then Exit Sub
                ShowFoldersInDrive(DrivesList1.Text)
                ShowFiles(DrivesList1.Text)
            Catch
                Debug.WriteLine(Err.Description)
            End Try
        ElseIf pMode = eMODE.FTP Then
            Try
                RaiseEvent LORVATROBrowserAfterSelect(DrivesList1.SelectedItem, DrivesList1.SelectedItem)
            Catch
                Debug.WriteLine(Err.Description)
            End Try
        End If
    End Sub

    'Shows folders in the selected drive.
    Public Sub ShowFoldersInDrive(ByVal drive As String)

        Dim currentDir As String
        Dim subDirs As String()

        ' When the drive cannot be read, the user sees the message and the existing tree is left
        ' as it was.
        Try
            subDirs = IO.Directory.GetDirectories(drive)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            Exit Sub
        End Try
        'A three step process is required in order to add the nodes.


        'First clear all the existing nodes
        bScan = False
        Me.TreeView1.Nodes.Clear()
        bScan = True
        'Second get the directories into a string array and add them.
        Dim currentDirInfo As IO.DirectoryInfo


            'we'll need the full name for the sub scan


            Dim cur As String
        'Then rescan for all the child nodes, and add them.


        'Set the current directory, as it may have changed, add
        For Each currentDir In subDirs
            'MOD 0.67
            'Get the directory information object and the full name of it
            currentDirInfo = New IO.DirectoryInfo(currentDir)
            'we'll need the full name for the sub scan

            cur = currentDirInfo.FullName
            Dim newNode As New Windows.Forms.TreeNode()

            newNode.Tag = currentDirInfo.FullName
            newNode.Text = currentDirInfo.Name

            'set the name of the current dir
            newNode = TreeView1.Nodes.Add(currentDirInfo.Name)
            newNode.Tag = currentDirInfo.FullName
            newNode.Text = currentDirInfo.Name
            ' Each root folder gets at most a blank placeholder child so that it shows an expand
            ' box; its real subfolders are loaded by BeforeExpand.
            ScanFolderBlank(cur, newNode)

        Next

        'First.  We need to change the current directory so that if form is closed 
        'we won't have a directory lock preventing the delete of the drive.
        System.IO.Directory.SetCurrentDirectory(drive)

        ' The caption shows the working directory that was just set to the drive root.
        Me.Text = System.IO.Directory.GetCurrentDirectory
    End Sub

    Private Sub LORVATROBrowser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AfterLoad()
    End Sub


    ''' <summary>
    ''' Runs on Load and again on every change to MODE that goes through ChangeMode.
    ''' </summary>
    Public Sub AfterLoad()

        Me.Cursor = Cursors.WaitCursor
        Me.Cursor = Cursors.Default
        Me.TreeView1.FullRowSelect = True

        If pMode = eMODE.local Then
            ShowAllDrives()
            ' The root of the current directory, e.g. "C:\" or "/" (the system directory is empty
            ' under Mono). Setting SelectedIndex raises SelectedIndexChanged, which fills the tree
            ' and the file list.
            Dim currdrive As String = IO.Path.GetPathRoot(Environment.CurrentDirectory)
            DrivesList1.SelectedIndex = DrivesList1.Items.IndexOf(currdrive)
        ElseIf pMode = eMODE.FTP Then
            DrivesList1.Items.Clear()
            DrivesList1.Text = "/"
        End If
        ' The file name column is sized to the list width minus 95, leaving the rest of the row
        ' for the size column.
        FileColumn.Width = ListView1.Width - 95
    End Sub

    'Retrieves all the available drives on the system 
    Sub ShowAllDrives()

        ' GetLogicalDrives returns roots in the same form as Path.GetPathRoot, such as "C:\", so
        ' AfterLoad can find the current drive with Items.IndexOf. When nothing matches, IndexOf
        ' gives -1 and the combo is left with no selection.
        Dim currDrive As String
        Dim CBO As New ComboBox
        Dim sDrives As String() = System.IO.Directory.GetLogicalDrives()
        Me.DrivesList1.Items.Clear()

        For Each currDrive In sDrives
            Me.DrivesList1.Items.Add(currDrive)

        Next

    End Sub
    'MOD 1.1.7 Complete re-design
    'Generic function for Populating TreeNodes
    'Notes: Populates a node(folderSpec)  with subfolders if any
    Sub ScanFolder(ByVal folderSpec As String, ByRef currentNode As TreeNode)
        ' Builds the whole folder hierarchy under currentNode in a single depth-first pass, using
        ' the full path as each node's text and repainting after every folder. Errors are not
        ' caught here.
        Dim subFolderSpec As String
        Dim SubFolders As String() = System.IO.Directory.GetDirectories(folderSpec)

        For Each subFolderSpec In SubFolders
            Dim subNode As New TreeNode(subFolderSpec)
            currentNode.Nodes.Add(subNode)
            folderSpec = subFolderSpec 'Set the current directory
            ScanFolder(folderSpec, subNode)
            Me.Refresh()
        Next
    End Sub
    ''' <summary>
    ''' Collects every file under folderSpec as a myDir entry in array. The files of each subfolder
    ''' are read in the loop below and then read again by the recursive call on that subfolder, so
    ''' Exists, which compares FullPath, is what stops a file from being added twice. A failure
    ''' inside one subfolder skips that branch only; a failure on folderSpec itself goes to the
    ''' caller.
    ''' </summary>
    Sub ScanFolder(ByVal folderSpec As String, ByRef array As ArrayList)
        Dim subFolderSpec As String
        Dim dir As myDir
        Dim SubFolders As String() = System.IO.Directory.GetDirectories(folderSpec)
        For Each subFolderSpec In System.IO.Directory.GetFiles(folderSpec)

            If array.IndexOf(subFolderSpec) = -1 Then
                dir = New myDir
                dir.DirPath = IO.Path.GetFullPath(folderSpec)
                dir.FileName = subFolderSpec
                dir.FullPath = IO.Path.GetFullPath(subFolderSpec)
                dir.File = IO.Path.GetFileName(subFolderSpec)


                If Exists(dir.FullPath, array) = False Then array.Add(dir)
            End If

        Next
        If SubFolders.Length > 0 Then
            Dim myStr As String
            Dim mySubFolders As String()

            For Each myStr In SubFolders
                Try
                mySubFolders = System.IO.Directory.GetFiles(myStr)
                For Each subFolderSpec In mySubFolders
                    If array.IndexOf(subFolderSpec) = -1 Then
                        dir = New myDir
                        dir.DirPath = IO.Path.GetFullPath(myStr)
                        dir.FileName = subFolderSpec
                        dir.FullPath = IO.Path.GetFullPath(subFolderSpec)
                        dir.File = IO.Path.GetFileName(subFolderSpec)

                        If Exists(dir.FullPath, array) = False Then array.Add(dir)
                    End If
                Next
                ScanFolder(myStr, array)
                Catch
                    Debug.WriteLine(Err.Description)
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' A linear search on FullPath, so collecting n files costs on the order of n squared
    ''' comparisons.
    ''' </summary>
    Private Function Exists(ByVal str As String, ByVal a As ArrayList) As Boolean
        Dim i As Integer
        Dim d As myDir
        For i = 0 To a.Count - 1
            d = a.Item(i)
            If d.FullPath = str Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds only the direct subfolders of folderSpec, with full paths as text, and ignores any
    ''' error.
    ''' </summary>
    Sub ScanFolder1(ByVal folderSpec As String, ByRef currentNode As TreeNode)
        Try
            Dim subFolderSpec As String
            Dim SubFolders As String() = System.IO.Directory.GetDirectories(folderSpec)

            For Each subFolderSpec In SubFolders
                Dim subNode As New TreeNode(subFolderSpec)
                currentNode.Nodes.Add(subNode)
                folderSpec = subFolderSpec 'Set the current directory
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The blank child acts as a marker that makes the node expandable. If the folder cannot be
    ''' read, no marker is added and the node shows no expand box.
    ''' </summary>
    Sub ScanFolderBlank(ByVal folderSpec As String, ByRef currentNode As TreeNode)
        Try
            Dim SubFolders As String() = System.IO.Directory.GetDirectories(folderSpec)
            If SubFolders.Length > 0 Then
                Dim subNode As New TreeNode("")
                currentNode.Nodes.Add(subNode)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Reads SelectedNode rather than e, so Delete can call it with Nothing arguments to refresh
    ''' the file list. Local mode lists the files of the folder path held in Tag; FTP mode passes
    ''' the node's text and Tag on to the host.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If bScan = False Then Exit Sub

        Dim currentNode As TreeNode
        currentNode = TreeView1.SelectedNode

        If pMode = eMODE.local Then
            If Not currentNode Is Nothing Then
                Dim selFolder As String = currentNode.Tag
                ShowFiles(selFolder)
            End If
        Else
            If MODE = eMODE.FTP Then
                RaiseEvent LORVATROBrowserAfterSelect(currentNode.Text, currentNode.Tag)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any error, such as an unreadable folder, is swallowed, which leaves the list empty or partly
    ''' filled.
    ''' </summary>
    Sub ShowFiles(ByVal selFolder As String)

        Dim fileName As String
        Dim fileNames As String()
        Dim Files As IO.FileInfo
        ListView1.Items.Clear()

        Try
            fileNames = System.IO.Directory.GetFiles(selFolder)
            For Each fileName In fileNames
                Files = New IO.FileInfo(fileName)
                AddFile(ExtractFileName(fileName), Files.Length())
            Next
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' A name already in the list is skipped. Size is shown in KB to two decimals, so 1536 bytes
    ''' shows as 1.5. The colour test is case-insensitive and matches the extension anywhere in the
    ''' name, so "a.xml.bak" is coloured as XML, and ".HTM" also covers ".HTML".
    ''' </summary>
    Sub AddFile(ByVal name As String, ByVal size As Long)
        Dim Item As New ListViewItem
        Dim tmp As Integer
        For tmp = 0 To ListView1.Items.Count - 1
            If ListView1.Items.Item(tmp).Text = name Then Exit Sub
        Next
        Item.Text = name
        Item.SubItems.Add(Math.Round(size / 1024, 2).ToString())
        Dim strtmp As String = UCase(name)

        If strtmp.IndexOf(".XML") <> -1 Then
            Item.BackColor = EPOcolors.backColorControls
        ElseIf strtmp.IndexOf(".WSDL") <> -1 Or strtmp.IndexOf(".HTM") <> -1 Or strtmp.IndexOf(".HTML") <> -1 Then
            Item.BackColor = Color.FromArgb(255, 234, 0)
        Else
            Item.BackColor = Color.White
        End If
        ListView1.Items.Add(Item)
    End Sub
    ''' <summary>
    ''' Pass False to empty only the file list and keep the tree.
    ''' </summary>
    Sub CLear(Optional ByVal tree As Boolean = True)
        If tree Then TreeView1.Nodes.Clear()
        ListView1.Items.Clear()
    End Sub

    ''' <summary>
    ''' Public so the tree can be filled from outside. With myParent set, the node goes under the
    ''' selected node, and that node's blank placeholders are removed. Without it, the node becomes
    ''' a root. A count of 2 or more gives the new node its own placeholder so that it can be
    ''' expanded later.
    ''' </summary>
    Sub AddDir(ByVal name As String, ByVal fullname As String, ByVal count As Integer, Optional ByVal myParent As String = Nothing)

        Dim n As New TreeNode
        Dim i, c As Integer
        n.Tag = fullname
        n.Text = name
        If Not myParent Is Nothing Then
            n = TreeView1.SelectedNode.Nodes.Add(name)

            n.Tag = fullname
            c = TreeView1.SelectedNode.Nodes.Count
            For i = 0 To c - 1
                Try
                    If TreeView1.SelectedNode.Nodes.Item(i).Text = "" Then
                        TreeView1.SelectedNode.Nodes.RemoveAt(i)
                    End If
                Catch
                    Debug.WriteLine(Err.Description)
                End Try
            Next
        Else
            Try
                n = TreeView1.Nodes.Add(name)
                n.Tag = fullname
            Catch
                MsgBox(Err.Description, MsgBoxStyle.OkOnly)
            End Try
        End If
        If count >= 2 Then
            Dim New_Child As New Windows.Forms.TreeNode("")
            n.Nodes.Add(New_Child)
        End If
    End Sub
    Function ExtractFileName(ByVal path As String) As String
        Return IO.Path.GetFileName(path)
    End Function

    ''' <summary>
    ''' BeforeExpand works on SelectedNode, not on its argument, so the node being expanded has to
    ''' be selected first.
    ''' </summary>
    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        TreeView1.SelectedNode = e.Node
        BeforeExpand(e.Node)
    End Sub
    ''' <summary>
    ''' Local mode adds each subfolder that is not already a child, matching on folder name, so
    ''' expanding the same node twice adds no duplicates. A new child takes its parent's checked
    ''' state, holds its full path in Tag and gets a placeholder if it has subfolders. FTP mode
    ''' returns early if any child has text, meaning it is already loaded; otherwise it asks the
    ''' host for the listing.
    ''' </summary>
    Private Sub BeforeExpand(ByVal n As TreeNode)
        Dim node As TreeNode = TreeView1.SelectedNode
        For Each d As TreeNode In node.Nodes
            If d.Text = "" Or d.Text Is Nothing Then d.Remove()
        Next
        If node Is Nothing Then Exit Sub

        If pMode = eMODE.local Then
            Dim selectedFolder As String = node.Tag
            Dim subFolders As String()

            Try
                subFolders = System.IO.Directory.GetDirectories(selectedFolder)
            Catch
                Exit Sub
            End Try

            Dim sFolderSpec As String
            Dim subNode As TreeNode
            Dim iCnt, i As Integer
            For Each sFolderSpec In subFolders
                subNode = New TreeNode(sFolderSpec)
                subNode.Checked = node.Checked
                subNode.Text = System.IO.Path.GetFileName(sFolderSpec)
                subNode.Tag = IO.Path.GetFullPath(sFolderSpec)
                iCnt = TreeView1.SelectedNode.Nodes.Count

                For i = 0 To iCnt - 1
                    Try
                        If TreeView1.SelectedNode.Nodes.Item(i).Text = "" Then
                            TreeView1.SelectedNode.Nodes.RemoveAt(i)
                        ElseIf TreeView1.SelectedNode.Nodes.Item(i).Text = System.IO.Path.GetFileName(sFolderSpec) Then
                            ' Jumps to the Next below and skips this subfolder, because a child of
                            ' the same name already exists.
                            GoTo 2
                        End If
                    Catch
                        Debug.WriteLine(Err.Description)
                        Exit For
                    End Try
                Next

                TreeView1.SelectedNode.Nodes.Add(subNode)

                ScanFolderBlank(sFolderSpec, subNode)
2:          Next

        ElseIf MODE = eMODE.FTP Then
            Dim i, iCnt As Integer
            For i = 0 To TreeView1.SelectedNode.Nodes.Count - 1
                If TreeView1.SelectedNode.Nodes.Item(i).Text <> "" Then
                    Exit Sub
                End If
            Next
            Dim sNode As TreeNode = TreeView1.SelectedNode

            RaiseEvent LorvatroBrowserBeforeExpand(sNode.Text, sNode.Tag)
        End If
    End Sub

    ''' <summary>
    ''' A double click reports the full path that CurrentFile builds from the first selected item.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        RaiseEvent LORVATROBrowserFileClick(Me.CurrentFile)
    End Sub

    ''' <summary>
    ''' Calling Focus moves the focus to the file list, and the path is built only if that succeeds.
    ''' Folder "C:\data" and item "a.xml" give "C:\data\a.xml". With no folder node selected the
    ''' drive text is used, so "D:\" gives "D:\a.xml". With no item selected, or in any mode other
    ''' than local, the result is Nothing.
    ''' </summary>
    Public ReadOnly Property CurrentFile() As String
        Get
            Try
                If ListView1.Focus = True Then
                    If MODE = eMODE.local Then
                        Try
                            Return TreeView1.SelectedNode.Tag & "\" & ListView1.SelectedItems.Item(0).Text
                        Catch
                            Return DrivesList1.Text & ListView1.SelectedItems.Item(0).Text
                        End Try
                    End If
                Else
                    Return Nothing
                End If
            Catch
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Nothing when no tree node is selected.
    ''' </summary>
    Public ReadOnly Property CurrentDirectory() As String
        Get
            Try
                Return TreeView1.SelectedNode.Tag
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property
    ''' <summary>
    ''' File names only, without folders, in the list's selection order.
    ''' </summary>
    Public ReadOnly Property SelectedFilesSimple() As ArrayList
        Get
            Dim aList As New ArrayList
            Dim i As Integer
            For i = 0 To ListView1.SelectedItems.Count - 1
                aList.Add(ListView1.SelectedItems.Item(i).Text)
            Next
            Return aList
        End Get
    End Property
    ''' <summary>
    ''' With no checked nodes, returns a myDir for each selected file, with its folder taken from
    ''' the selected node or, failing that, from the drive text. With checked folders, returns every
    ''' file found recursively under them, and a file reached through overlapping checked folders
    ''' appears once. Reading CheckedNodes here also rebuilds aD. Any other error gives Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedFiles() As ArrayList
        Get
            Dim aListLocals As New ArrayList
            Dim aFileInfo As myDir
            Dim i As Integer
            Try
                If CheckedNodesCount = 0 Then
                    For i = 0 To ListView1.SelectedItems.Count - 1
                        aFileInfo = New myDir
                        Try
                            aFileInfo.DirPath = TreeView1.SelectedNode.Tag
                        Catch
                            aFileInfo.DirPath = DrivesList1.Text
                        End Try
                        aFileInfo.FileName = ListView1.SelectedItems.Item(i).Text
                        Try
                            aFileInfo.FullPath = TreeView1.SelectedNode.Tag & "\" & ListView1.SelectedItems.Item(i).Text
                        Catch
                            aFileInfo.FullPath = DrivesList1.Text & ListView1.SelectedItems.Item(i).Text
                        End Try
                        aListLocals.Add(aFileInfo)
                    Next
                    Return aListLocals
                Else
                    Dim aListRemots As New ArrayList
                    Dim aTemp As ArrayList = CheckedNodes
                    For i = 0 To aTemp.Count - 1
                        Try
                            ScanFolder(aTemp.Item(i), aListRemots)
                        Catch
                            Debug.WriteLine(Err.Description)
                        End Try
                    Next
                    Return aListRemots
                End If
            Catch
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Removes from the last child backwards so that the remaining indices stay valid while the
    ''' collection shrinks.
    ''' </summary>
    Function deleteSubNodes() As Boolean
        Dim n As TreeNode = TreeView1.SelectedNode
        Dim nn As TreeNode
        For i As Integer = n.Nodes.Count - 1 To 0 Step -1
            nn = n.Nodes.Item(i)
            nn.Remove()
        Next
    End Function

    ''' <summary>
    ''' The single-item fallback holds whatever CurrentDirectory returns, which can be Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedDirectories() As ArrayList
        Get
            If CheckedNodesCount > 0 Then
                Return CheckedNodes
            Else
                Dim sa As New ArrayList
                sa.Add(CurrentDirectory)
                Return sa
            End If
        End Get
    End Property

    ''' <summary>
    ''' Depth-first and pre-order; every checked node at any depth adds its Tag to a.
    ''' </summary>
    Private Sub findCheckedNodes(ByVal n As TreeNode, ByRef a As ArrayList)
        Dim node As TreeNode
        For Each node In n.Nodes
            If node.Checked = True Then
                a.Add(node.Tag)
                ' aD gets a checked path only when neither the path nor its parent's path is in it
                ' yet. CheckedNodes clears it first; it is exposed through aRoot.
                If aD.IndexOf(node.Parent.Tag) = -1 And aD.IndexOf(node.Tag) = -1 Then aD.Add(node.Tag)
            End If
            findCheckedNodes(node, a)
        Next
    End Sub
    Private Sub findExpandedNodes(ByVal n As TreeNode, ByRef a As ArrayList)
        Dim node As TreeNode
        For Each node In n.Nodes
            If node.IsExpanded = True Then
                a.Add(node.Tag)
            End If
            findExpandedNodes(node, a)
        Next
    End Sub
    ''' <summary>
    ''' Count is ByRef so one total accumulates across the whole recursion.
    ''' </summary>
    Private Sub countCheckedNodes(ByVal n As TreeNode, ByRef Count As Integer)
        Dim node As TreeNode
        For Each node In n.Nodes
            If node.Checked = True Then
                Count += 1
            End If
            countCheckedNodes(node, Count)
        Next
    End Sub
    ''' <summary>
    ''' Counts checked nodes at every depth, roots included.
    ''' </summary>
    Public ReadOnly Property CheckedNodesCount() As Integer
        Get
            Dim Count As Integer
            Dim node As TreeNode
            For Each node In TreeView1.Nodes
                If node.Checked = True Then
                    Count += 1
                End If
                countCheckedNodes(node, Count)
            Next
            Return Count
        End Get
    End Property
    ''' <summary>
    ''' Clearing aD here means aRoot reflects only the most recent read of this property.
    ''' </summary>
    Public ReadOnly Property CheckedNodes() As ArrayList
        Get
            Dim aList As New ArrayList
            Dim node As TreeNode
            aD.Clear()
            For Each node In TreeView1.Nodes
                If node.Checked = True Then
                    aList.Add(node.Tag)
                    If aD.IndexOf(node.Tag) = -1 Then aD.Add(node.Tag)
                End If
                findCheckedNodes(node, aList)
            Next
            Return aList
        End Get
    End Property
    ''' <summary>
    ''' Tags of all expanded nodes at every depth, in pre-order.
    ''' </summary>
    Public ReadOnly Property ExpandedNodes() As ArrayList
        Get
            Dim aList As New ArrayList
            Dim node As TreeNode
            For Each node In TreeView1.Nodes
                If node.IsExpanded = True Then
                    aList.Add(node.Tag)
                End If
                findExpandedNodes(node, aList)
            Next
            Return aList
        End Get
    End Property

    Private Sub btnCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TreeView1.CheckBoxes = True Then
            TreeView1.CheckBoxes = False
        Else
            TreeView1.CheckBoxes = True
        End If
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If MODE = eMODE.FTP Then
            RefreshServer()
        ElseIf MODE = eMODE.local Then
            RefreshLocal()
        End If
    End Sub
    ''' <summary>
    ''' The node is collapsed and given a fresh placeholder so that it can expand again. The host is
    ''' then asked to relist it and to refresh, and the node is expanded. Errors, including having
    ''' no selected node, go only to debug output.
    ''' </summary>
    Sub RefreshServer()
        Dim node As TreeNode = TreeView1.SelectedNode
        Try
            node.Collapse()
            node.Nodes.Add(New TreeNode(""))
            RaiseEvent LorvatroBrowserBeforeExpand(node.Text, node.Tag)
            RaiseEvent LORVATRORefresh()
            node.Expand()
        Catch
            Debug.WriteLine(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the tree state to pAppPath &amp; "config\" &amp; Name &amp; ".xml", rebuilds the root
    ''' folders, then reloads that state so the same nodes come back expanded, checked and selected.
    ''' AppPath must end with a separator, e.g. "C:\app\" with control name "B1" gives
    ''' "C:\app\config\B1.xml". DoEvents lets the form repaint between the steps.
    ''' </summary>
    Sub RefreshLocal()
        Try
            SaveTree(pAppPath & "config\" & Me.Name & ".xml")
            Application.DoEvents()
            ShowFoldersInDrive(DrivesList1.Text)
            Application.DoEvents()
            LoadTREE(pAppPath & "config\" & Me.Name & ".xml")
            Application.DoEvents()
        Catch
            Debug.WriteLine(Err.Description)
        End Try
    End Sub
    Property controlVisible() As Boolean
        Get
            Return bControlVisible
        End Get
        Set(ByVal Value As Boolean)
            bControlVisible = Value
            controlVisibleChange()
        End Set
    End Property
    ''' <summary>
    ''' Only the drive combo and the file list are switched; the tree stays enabled.
    ''' </summary>
    Private Sub controlVisibleChange()
        DrivesList1.Enabled = bControlVisible
        ListView1.Enabled = bControlVisible
        DrivesList1.Enabled = bControlVisible
    End Sub

    Private Sub btnCreateFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CreateFolder()
    End Sub
    ''' <summary>
    ''' In local mode the folder is created under the selected folder and the tree is refreshed
    ''' through save and reload, so the new folder appears without losing expansion. In FTP mode
    ''' only a bare node is added, with no Tag, and the host receives just the name.
    ''' </summary>
    Private Sub CreateFolder()
        Dim frm As New frmFolderCreate
        frm.ShowDialog()
        Dim folderName As String = frm.FolderName

        If MODE = eMODE.local Then
            controlVisible = True
            If Not folderName Is Nothing Then
                IO.Directory.CreateDirectory(CurrentDirectory & "\" & folderName)
                Try
                    btnRefresh_Click(Nothing, Nothing)
                Catch
                    Debug.WriteLine(Err.Description)
                End Try
            End If
        ElseIf MODE = eMODE.FTP Then
            controlVisible = True
            If Not folderName Is Nothing AndAlso folderName <> "" Then
                TreeView1.SelectedNode.Nodes.Add(folderName)
                RaiseEvent LORVATROBrowserCreateFolder(folderName)
            End If
        ElseIf MODE = eMODE.none Then
            controlVisible = False
        End If
    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CreateFolder()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Delete()
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Delete()
    End Sub
    ''' <summary>
    ''' Files selected in the list, or found under checked folders, are deleted; with none, the
    ''' selected folder is deleted instead. Only an explicit No in the dialog cancels. Local folder
    ''' deletion is recursive, and a file that fails to delete is skipped. In FTP mode file deletion
    ''' goes to the host without a confirmation, and AfterSelect is raised again so the host can
    ''' relist the folder.
    ''' </summary>
    Private Sub Delete()

        Dim aFolderOrFiles As New ArrayList
        Dim aDir As myDir
        If MODE = eMODE.local Then
            Try
                If SelectedFiles.Count = 0 Then
                    Dim d As New msgboxLORVATRO(msgboxLORVATRO.dlg.question, "Do You want really delete " + CurrentDirectory, "Browser") : d.ShowDialog()
                    If d.DialogResult = Windows.Forms.DialogResult.No Then Exit Sub
                    System.IO.Directory.Delete(CurrentDirectory, True)
                Else
                    Dim d As New msgboxLORVATRO(msgboxLORVATRO.dlg.question, "Do you want really delete selected files?", "Browser") : d.ShowDialog()
                    If d.DialogResult = Windows.Forms.DialogResult.No Then Exit Sub
                    aFolderOrFiles = SelectedFiles
                    Dim ii As Integer
                    For ii = 0 To aFolderOrFiles.Count - 1
                        aDir = aFolderOrFiles.Item(ii)
                        If IO.File.Exists(aDir.FullPath) Then
                            Try
                                IO.File.Delete(aDir.FullPath)
                            Catch
                                Debug.WriteLine(Err.Description)
                            End Try
                        End If

                    Next
                    TreeView1_AfterSelect(Nothing, Nothing)
                End If
            Catch
                Debug.WriteLine(Err.Description)
            End Try
        ElseIf MODE = eMODE.FTP Then
            aFolderOrFiles = SelectedFiles
            If aFolderOrFiles.Count = 0 Then
                Dim d As New msgboxLORVATRO(msgboxLORVATRO.dlg.question, "Do you want really delete " + CurrentDirectory, "Browser") : d.ShowDialog()
                If d.DialogResult = Windows.Forms.DialogResult.No Then Exit Sub
                RaiseEvent LORVATROBrowserDeleteFolder(CurrentDirectory)
            Else
                RaiseEvent LORVATROBrowserDeleteFiles()
                Try
                    RaiseEvent LORVATROBrowserAfterSelect(TreeView1.SelectedNode.Text, TreeView1.SelectedNode.Tag)
                Catch
                    Debug.WriteLine(Err.Description)
                End Try
            End If
        End If

        ' Deleted files leave their folder's node in the tree; only a deleted folder is removed.
        If aFolderOrFiles.Count > 0 Then Exit Sub
        ' Collapsing the parent before removing the node and expanding it afterwards redraws the
        ' parent's children without the deleted folder.
        Try
            Dim node As TreeNode = TreeView1.SelectedNode
            Dim parent As TreeNode = TreeView1.SelectedNode.Parent
            parent.Collapse()
            node.Remove()
            parent.Expand()

        Catch
            Debug.WriteLine(Err.Description)
        End Try
    End Sub

    Public Function SaveTree(ByVal fullPathFileName As String) As Boolean
        ' Create tables
        Dim gridDS As New DataSet()
        ' Writes a DataSet named Store with three tables: Configuration_TREE holds one row per
        ' non-blank node in pre-order, with Level 1 for roots; Selected_node holds the selected
        ' node's Tag, or "" when none is selected; Drive holds the combo text. Columns are added
        ' without a type, so they are strings and the booleans are written as "True" or "False".
        ' WriteXml replaces any existing file.
        Dim gridDT1 As New DataTable()
        Dim gridRow As DataRow
        Dim gridDT2 As New DataTable()
        Dim gridDT3 As New DataTable()

        gridDT1.TableName = "Configuration_TREE"
        gridDT2.TableName = "Selected_node"
        gridDT3.TableName = "Drive"
        gridDS.DataSetName = "Store"
        gridDS.Tables.Add(gridDT1)
        With gridDS.Tables.Item("Configuration_TREE")
            If Not .Columns.Contains("Name") Then .Columns.Add("Name")
            If Not .Columns.Contains("Path") Then .Columns.Add("Path")
            If Not .Columns.Contains("Checked") Then .Columns.Add("Checked")
            If Not .Columns.Contains("Expanded") Then .Columns.Add("Expanded")
            If Not .Columns.Contains("Selected") Then .Columns.Add("Selected")
            If Not .Columns.Contains("Level") Then .Columns.Add("Level")
            For Each myNode As TreeNode In TreeView1.Nodes
                gridRow = .NewRow()
                gridRow.Item("Name") = myNode.Text
                gridRow.Item("Path") = myNode.Tag
                gridRow.Item("Checked") = IIf(myNode.Checked = True, True, False)
                gridRow.Item("Expanded") = IIf(myNode.IsExpanded = True, True, False)
                gridRow.Item("Selected") = IIf(myNode.IsSelected = True, True, False)
                gridRow.Item("Level") = 1
                .Rows.Add(gridRow)
                FindNodes(myNode, gridDS, 1)
            Next
        End With
        gridDS.Tables.Add(gridDT2)
        With gridDS.Tables.Item("Selected_node")
            If Not .Columns.Contains("Folder") Then
                .Columns.Add("Folder")
                gridRow = .NewRow()
                .Rows.Add(gridRow)
                If Not TreeView1.SelectedNode Is Nothing Then
                    .Rows(0).Item("Folder") = TreeView1.SelectedNode.Tag
                Else
                    .Rows(0).Item("Folder") = ""
                End If
            End If
        End With
        gridDS.Tables.Add(gridDT3)
        With gridDS.Tables.Item("Drive")
            If Not .Columns.Contains("Current") Then
                .Columns.Add("Current")
                gridRow = .NewRow()
                .Rows.Add(gridRow)
                .Rows(0).Item("Current") = Me.DrivesList1.Text
            End If
        End With
        gridDS.WriteXml(fullPathFileName)
    End Function

    ''' <summary>
    ''' Blank placeholders and anything under them are not saved. Level rises by one on entry and
    ''' the caller takes one off after each child's recursion. Called with 1 for a root, its
    ''' children get 2; each child's own call raises level to 3 for the grandchildren, and the
    ''' decrement brings it back to 2 for the next sibling.
    ''' </summary>
    Private Sub FindNodes(ByVal n As TreeNode, ByRef ds As DataSet, ByRef level As Integer)
        level += 1
        Dim myRow As DataRow
        With ds.Tables.Item("Configuration_TREE")
            For Each n In n.Nodes
                If Not n.Text = "" Then

                    myRow = .NewRow()
                    myRow.Item("Name") = n.Text
                    myRow.Item("Path") = n.Tag
                    myRow.Item("Checked") = IIf(n.Checked = True, True, False)
                    myRow.Item("Expanded") = IIf(n.IsExpanded = True, True, False)
                    myRow.Item("Selected") = IIf(n.IsSelected = True, True, False)
                    myRow.Item("Level") = level
                    .Rows.Add(myRow)
                    FindNodes(n, ds, level)
                    level -= 1
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Reads the file written by SaveTree with DTDs prohibited and no external resolution. It
    ''' restores the drive and rebuilds the roots, loads every saved row into aEPOtreeConfig, then
    ''' walks the tree applying them, selecting the node saved as selected or else the top node. A
    ''' missing file or table throws to the caller. Values come back as strings and are converted on
    ''' assignment.
    ''' </summary>
    Public Function LoadTREE(ByVal fullPathFileName As String) As Boolean
        Dim iCountSlashes As Integer
        Dim ds As New DataSet()
        Dim i As Integer
        Dim rootNode As TreeNode
        Dim tNode As TreeNode = TreeView1.TopNode

        Dim readerSettings As New Xml.XmlReaderSettings()
        readerSettings.DtdProcessing = Xml.DtdProcessing.Prohibit
        readerSettings.XmlResolver = Nothing
        Using reader As Xml.XmlReader = Xml.XmlReader.Create(fullPathFileName, readerSettings)
            ds.ReadXml(reader)
        End Using

        For Each r As DataRow In ds.Tables.Item("Selected_node").Rows
            Dim s As String = r.Item("Folder")
            For i = 0 To s.Length - 1
                If s.Chars(i) = "\" Or s.Chars(i) = "/" Then iCountSlashes += 1
            Next
        Next
        ' Calling the handler directly rebuilds the roots and file list even when the combo's
        ' index has not changed.
        DrivesList1.Text = ds.Tables.Item("Drive").Rows(0).Item("Current")
        DrivesList_SelectedIndexChanged(Nothing, Nothing)
        aEPOtreeConfig.Clear()
        For Each drow As DataRow In ds.Tables.Item("Configuration_TREE").Rows
            Dim configuration As New LORVATROTreeConfig
            configuration.Checked = drow.Item("Checked")
            configuration.Expand = drow.Item("Expanded")
            configuration.Level = drow.Item("Level")
            configuration.Name = drow.Item("Name")
            configuration.Path = drow.Item("Path")
            configuration.Selected = drow.Item("Selected")
            aEPOtreeConfig.Add(configuration)
        Next
        For Each rootNode In TreeView1.Nodes
            scanLoadTree(rootNode, tNode)
        Next
        TreeView1.SelectedNode = tNode
        TreeView1.Focus()

    End Function
    ''' <summary>
    ''' Matches saved rows to nodes by path, scanning every row for each node. Expand raises
    ''' BeforeExpand, which loads the children, so the recursion below finds them and applies the
    ''' deeper saved state level by level. The direct BeforeExpand call finds each name already
    ''' present and adds nothing. nSel is ByRef so the saved selection is carried back to LoadTREE.
    ''' </summary>
    Private Sub scanLoadTree(ByRef myNode As TreeNode, ByRef nSel As TreeNode)
        Dim i As Integer
        For i = 0 To aEPOtreeConfig.Count - 1
            Dim config As LORVATROTreeConfig = aEPOtreeConfig.Item(i)
            If config.Path = myNode.Tag Then
                If config.Expand Then myNode.Expand() : TreeView1.SelectedNode = myNode : BeforeExpand(myNode)
                myNode.Checked = config.Checked
                If config.Selected Then nSel = myNode
            End If
        Next
        For Each n As TreeNode In myNode.Nodes
            scanLoadTree(n, nSel)
        Next
    End Sub
    ''' <summary>
    ''' The numeric keypad's plus and minus keys select or clear every file in the list.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Add Then
            SelectAllFiles()
        ElseIf e.KeyCode = Keys.Subtract Then
            UnSelectAllFiles()
        End If
    End Sub

    Public Sub SelectAllFiles()
        Dim I As Integer
        For I = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(I).Selected = True
        Next
    End Sub

    Public Sub UnSelectAllFiles()
        Dim I As Integer
        For I = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(I).Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Checks every node at every depth; the private overload does the recursion below each root.
    ''' </summary>
    Public Sub SelectAllTree()
        For Each rootNode As TreeNode In TreeView1.Nodes
            rootNode.Checked = True
            SelectAllTree(rootNode)
        Next
    End Sub
    Public Sub UnSelectAllTree()
        For Each rootNode As TreeNode In TreeView1.Nodes
            rootNode.Checked = False
            UnSelectAllTree(rootNode)
        Next
    End Sub
    Private Sub SelectAllTree(ByRef node As TreeNode)
        For Each n As TreeNode In node.Nodes
            n.Checked = True
            SelectAllTree(n)
        Next
    End Sub
    Private Sub UnSelectAllTree(ByRef node As TreeNode)
        For Each n As TreeNode In node.Nodes
            n.Checked = False
            UnSelectAllTree(n)
        Next
    End Sub
    ''' <summary>
    ''' The Static flag persists between calls on the same control, so the first click checks the
    ''' whole tree and the next unchecks it.
    ''' </summary>
    Private Sub btnCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Static myFlag As Boolean
        If myFlag = False Then
            SelectAllTree()
            myFlag = True
        Else
            UnSelectAllTree()
            myFlag = False
        End If
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MODE = eMODE.FTP Then
            RefreshServer()
        ElseIf MODE = eMODE.local Then
            RefreshLocal()
        End If
    End Sub

    ''' <summary>
    ''' The extension of the current file is uppercased and must contain "WSDL"; otherwise the user
    ''' is told to select one and nothing is raised.
    ''' </summary>
    Private Sub btnImportWSDL_myClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wsdl As String = System.IO.Path.GetExtension(Me.CurrentFile)
        wsdl = UCase(wsdl)
        If wsdl.IndexOf("WSDL") = -1 Then
            Dim ms As New msgboxLORVATRO(msgboxLORVATRO.dlg.exclamation, "Select wsdl file.", "") : ms.ShowDialog()
            Exit Sub
        Else
            RaiseEvent ImportWSDL(Me.CurrentFile, True)
        End If
    End Sub

    ''' <summary>
    ''' The combo's wired handler, which delegates to the routine that LoadTREE also calls directly.
    ''' </summary>
    Private Sub DrivesList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrivesList1.SelectedIndexChanged
        DrivesList_SelectedIndexChanged(sender, e)
    End Sub
End Class
