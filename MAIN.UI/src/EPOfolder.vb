' Shows a folder tree for picking and managing directories, either from the local disk or, in FTP
' mode, from nodes that outside code supplies. A drive combo box picks the root. Nodes are filled
' lazily: a folder with subfolders gets one blank-text child so the expand glyph shows. On expand,
' that blank child is swapped for real children, read from disk in local mode or supplied by a
' handler of the shared events (through AddDir) in FTP mode. Checked, expanded and selected state
' plus the current drive can be written to XML by SaveTree and restored by LoadTREE, and
' RefreshLocal uses that pair around a full rebuild.
Imports System.IO

Public Class EPOfolder

#Region "Const"
    ''' <summary>
    ''' While False, TreeView1_AfterSelect returns at once. ShowFoldersInDrive lowers it around
    ''' Nodes.Clear so that clearing the tree does not run the selection logic.
    ''' </summary>
    Private bScan As Boolean = True
    Private bResize As Boolean = False
    ''' <summary>
    ''' Holds one LORVATROTreeConfig per saved tree row. LoadTREE fills it, and scanLoadTree matches
    ''' its entries to live nodes by Path.
    ''' </summary>
    Public aEPOtreeConfig As New ArrayList
    ''' <summary>
    ''' Only FTP and local are tested anywhere below, so in POST mode every mode branch is skipped.
    ''' </summary>
    Public Enum eMODE
        FTP
        POST
        local
    End Enum
#End Region

#Region "Declaration Properties"

    ''' <summary>
    ''' Starts as local, so the first AfterLoad lists the machine's drives.
    ''' </summary>
    Dim pMode As eMODE = eMODE.local
    Dim pDrive As String
    Dim pAppPath As String
#End Region
#Region "Events Declaration"
    Public Delegate Sub LorvatroBrowserBeforeExpandEventHandler(ByVal dirName As String, ByVal path As String)

    ''' <summary>
    ''' The events are Shared, so a handler attached to one of them hears raises from every
    ''' EPOfolder instance. This one is raised in FTP mode when a node holding only placeholders is
    ''' about to expand, and by RefreshServer; the handler is expected to answer with AddDir calls.
    ''' </summary>
    Public Shared Event LorvatroBrowserBeforeExpand As LorvatroBrowserBeforeExpandEventHandler

    Public Delegate Sub LORVATROBrowserAfterSelectEventHandler(ByVal dirName As String, ByVal path As String)

    ''' <summary>
    ''' Raised in FTP mode on a drive change (both arguments are the combo's selected item) and on a
    ''' tree selection (the node's Text and Tag).
    ''' </summary>
    Public Shared Event LORVATROBrowserAfterSelect As LORVATROBrowserAfterSelectEventHandler

    Public Delegate Sub LORVATROBrowserCreateFolderEventHandler(ByVal dirName As String)

    ''' <summary>
    ''' Raised in FTP mode after the new name has already been added under the selected node.
    ''' </summary>
    Public Shared Event LORVATROBrowserCreateFolder As LORVATROBrowserCreateFolderEventHandler

    Public Delegate Sub LORVATROBrowserDeleteFolderEventHandler(ByVal dirName As String)

    ''' <summary>
    ''' Raised in FTP mode with CurrentDirectory, after the user has confirmed the deletion.
    ''' </summary>
    Public Shared Event LORVATROBrowserDeleteFolder As LORVATROBrowserDeleteFolderEventHandler

    Public Delegate Sub LORVATROBrowserDeleteFilesEventHandler()

    Public Shared Event LORVATROBrowserDeleteFiles As LORVATROBrowserDeleteFilesEventHandler
    Public Delegate Sub LORVATRORefreshEventHandler()
    Public Delegate Sub ImportWSDLEventHandler(ByVal fileNAme As String)

    Public Shared Event LORVATRORefresh As LORVATRORefreshEventHandler
    Public Shared Event ImportWSDL As ImportWSDLEventHandler
#End Region
#Region "ComponentControl"
    ''' <summary>
    ''' Paths of checked folders, rebuilt by CheckedNodes and exposed through aRoot. A checked child
    ''' is added only when its parent's path is not already in the list, so a checked folder
    ''' directly under a recorded one is left out.
    ''' </summary>
    Private aD As ArrayList = New ArrayList
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The getter always reads the combo's text, so a value given to the setter is returned only
    ''' while the combo shows it.
    ''' </summary>
    Public Property Drive() As String
        Get
            pDrive = DriveList1.Text
            Return pDrive
        End Get
        Set(ByVal Value As String)
            pDrive = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the mode reloads the combo and tree through ChangeMode.
    ''' </summary>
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
        Set(ByVal Value As String)
            pAppPath = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the live aD list, which changes only when CheckedNodes (or SelectedDirectories,
    ''' which may call it) runs.
    ''' </summary>
    Public ReadOnly Property aRoot() As ArrayList
        Get
            Return aD
        End Get
    End Property
    ''' <summary>
    ''' Returns the prefix up to and including the last backslash, e.g. "C:\a\b.txt" gives "C:\a\".
    ''' An empty string or one without any backslash gives Nothing, and forward slashes are not
    ''' treated as separators.
    ''' </summary>
    Default Public ReadOnly Property Root(ByVal s As String) As String
        Get
            Dim i As Integer
            Dim s1 As String
            Dim str As String = Nothing
            s1 = s
            For i = s1.Length - 1 To 0 Step -1
                If s1(i) = "\" Then
                    str = s1.Substring(0, i + 1)
                    Exit For
                End If
            Next
            Return str
        End Get
    End Property
    ''' <summary>
    ''' The order differs by mode. In local mode the tree must be cleared before AfterLoad, because
    ''' AfterLoad selects a drive and that fills the tree. In FTP mode AfterLoad only resets the
    ''' combo to "/", and the tree is then left empty for AddDir.
    ''' </summary>
    Private Sub ChangeMode()
        If pMode = eMODE.FTP Then
            AfterLoad()
            CLear()
        ElseIf pMode = eMODE.local Then
            CLear()
            AfterLoad()
        End If
    End Sub
    ''' <summary>
    ''' Also called directly by LoadTREE after it sets the combo text. The early Exit Sub on empty
    ''' text leaves lblDirPath unchanged.
    ''' </summary>
    Private Sub DrivesList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DriveList1.SelectedIndexChanged

        If pMode = eMODE.local Then
            Try
                If DriveList1.Text = "" Then Exit Sub
                ShowFoldersInDrive(DriveList1.Text)
            Catch
                Debug.WriteLine(Err.Description)
            End Try
        ElseIf pMode = eMODE.FTP Then

            Try
                RaiseEvent LORVATROBrowserAfterSelect(CStr(Me.DriveList1.SelectedItem), CStr(DriveList1.SelectedItem))
            Catch
                Debug.WriteLine(Err.Description)
            End Try

        End If
        Me.lblDirPath.Text = DriveList1.Text
    End Sub
    ''' <summary>
    ''' Replaces the tree with one root node per top-level folder of the drive, each with its full
    ''' path as Tag and a placeholder if it has subfolders. If listing fails, a message is shown and
    ''' the old tree stays.
    ''' </summary>
    Sub ShowFoldersInDrive(ByVal drive As String)
        Dim dirs As String()
        Dim path As String
        Dim subdir As System.IO.DirectoryInfo
        Dim currenNODE As TreeNode
        Dim currentPath As String
        Try
            dirs = Directory.GetDirectories(drive)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        bScan = False
        Me.TreeView1.Nodes.Clear()
        bScan = True
        For Each path In dirs
            subdir = New DirectoryInfo(path)
            currentPath = subdir.FullName

            currenNODE = New TreeNode

            currenNODE.Tag = subdir.FullName
            currenNODE.Text = subdir.Name

            currenNODE = TreeView1.Nodes.Add(subdir.Name)
            currenNODE.Tag = subdir.FullName
            currenNODE.Text = subdir.Name
            ScanFolderBlank(currentPath, currenNODE)

        Next
        ' Changes the working directory of the whole process. AfterLoad picks its drive from this
        ' directory, so the next AfterLoad reselects this drive.
        Directory.SetCurrentDirectory(drive)
        Me.Text = Directory.GetCurrentDirectory
    End Sub

    Private Sub EPOfolder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        AfterLoad()

    End Sub

    ''' <summary>
    ''' In local mode, if the current root is not in the list, IndexOf returns -1 and the combo gets
    ''' no selection, so the tree is not refilled. DoEvents lets pending messages, including the
    ''' fill caused by the selection, run before returning.
    ''' </summary>
    Public Sub AfterLoad()
        Dim driv As String
        Me.Cursor = Cursors.WaitCursor

        Me.Cursor = Cursors.Default

        TreeView1.FullRowSelect = True

        If pMode = eMODE.local Then
            ShowAllDrives()
            ' The root of the current directory, shaped like the items ("C:\", "/"); the system
            ' directory is empty under Mono. Selecting it fills the tree.
            driv = Path.GetPathRoot(System.Environment.CurrentDirectory)
            DriveList1.SelectedIndex = DriveList1.Items.IndexOf(driv)
        ElseIf pMode = eMODE.FTP Then
            DriveList1.Items.Clear()
            DriveList1.Text = "/"

        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Refills the combo with GetLogicalDrives, which yields entries like "C:\" that AfterLoad's
    ''' GetPathRoot result is matched against.
    ''' </summary>
    Sub ShowAllDrives()
        Dim dirs As String()
        Dim dir As String
        Dim drives As New ComboBox


        dirs = Directory.GetLogicalDrives
        Me.DriveList1.Items.Clear()
        For Each dir In dirs
            Me.DriveList1.Items.Add(dir)
        Next

    End Sub

    ''' <summary>
    ''' Builds the whole subtree eagerly and recursively, using full paths as node text and setting
    ''' no Tag. Errors from unreadable folders are not caught here.
    ''' </summary>
    Sub ScanFolder(ByVal folderSpec As String, ByRef currentNode As TreeNode)

        Dim dirs As String() = Directory.GetDirectories(folderSpec)
        Dim dir As String
        Dim subNode As TreeNode

        For Each dir In dirs
            subNode = New TreeNode(dir)
            currentNode.Nodes.Add(subNode)
            folderSpec = dir
            ScanFolder(folderSpec, subNode)
            Me.Refresh()
        Next
    End Sub
    ''' <summary>
    ''' Collects a myDir for every file below folderSpec, at any depth. Each subfolder's files are
    ''' visited here and again inside the recursive call, and the Exists check on FullPath keeps
    ''' each file once. Because Exists scans the whole list, the cost grows with the square of the
    ''' file count.
    ''' </summary>
    Sub ScanFolder(ByVal folderSpec As String, ByRef array As ArrayList)

        Dim dirs As String() = Directory.GetDirectories(folderSpec)
        Dim subPath As String
        Dim [file] As String
        Dim files As String() = Directory.GetFiles(folderSpec)
        Dim oDir As myDir

        For Each [file] In files
            If array.IndexOf([file]) = -1 Then
                oDir = New myDir
                oDir.DirPath = Path.GetFullPath(folderSpec)
                oDir.FileName = [file]
                oDir.FullPath = Path.GetFullPath([file])
                oDir.File = Path.GetFileName([file])
                If Not Me.Exists(oDir.FullPath, array) Then array.Add(oDir)
            End If
        Next
        If dirs.Length > 0 Then
            For Each subPath In dirs

                files = Directory.GetFiles(subPath)
                For Each [file] In files
                    If array.IndexOf([file]) = -1 Then
                        oDir = New myDir
                        oDir.DirPath = Path.GetFullPath(subPath)
                        oDir.FileName = [file]
                        oDir.FullPath = Path.GetFullPath([file])
                        oDir.File = Path.GetFileName([file])
                        If Not Me.Exists(oDir.FullPath, array) Then array.Add(oDir)
                    End If
                Next

                ScanFolder(subPath, array)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Compares FullPath with each element in turn. Every element must be a myDir, or CType throws.
    ''' </summary>
    Private Function Exists(ByVal str As String, ByVal a As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim oDir As myDir
        For i = 0 To a.Count - 1
            oDir = CType(a(i), myDir)
            If oDir.FullPath = str Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Adds only the direct subfolders, with full paths as text, no Tag and no placeholders. Any
    ''' error is swallowed and leaves the node as far as it got.
    ''' </summary>
    Sub ScanFolder1(ByVal folderSpec As String, ByRef currentNode As TreeNode)
        Try
            Dim dirs As String() = Directory.GetDirectories(folderSpec)
            Dim dir As String
            Dim subNode As TreeNode

            For Each dir In dirs
                subNode = New TreeNode(dir)
                currentNode.Nodes.Add(subNode)
                folderSpec = dir
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Adds a single blank-text child when the folder has any subfolder, so the expand glyph shows.
    ''' BeforeExpand and AddDir later remove blank-text children. If listing fails (for example,
    ''' access denied), the node simply gets no glyph.
    ''' </summary>
    Sub ScanFolderBlank(ByVal folderSpec As String, ByRef currentNode As TreeNode)
        Try
            Dim dirs As String() = Directory.GetDirectories(folderSpec)
            Dim subNode As TreeNode

            If dirs.Length > 0 Then

                subNode = New TreeNode("")
                currentNode.Nodes.Add(subNode)
            End If
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' In local mode only the label changes. In FTP mode the host is told which node was picked, so
    ''' it can list that path.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        If Not bScan Then Exit Sub

        Dim tn As TreeNode = TreeView1.SelectedNode
        Dim path As String
        Me.lblDirPath.Text = tn.Tag

        If pMode = eMODE.local Then
            If Not tn Is Nothing Then path = tn.Tag
        ElseIf MODE = eMODE.FTP Then
            RaiseEvent LORVATROBrowserAfterSelect(tn.Text, tn.Tag)
        End If


    End Sub
    ''' <summary>
    ''' With tree = False nothing happens.
    ''' </summary>
    Public Sub CLear(Optional ByVal tree As Boolean = True)
        If tree Then
            Me.TreeView1.Nodes.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Lets FTP handlers add entries. Only whether myParent is Nothing matters: if it is given, the
    ''' node goes under the current selection; otherwise it becomes a root. A count of 2 or more
    ''' gives the new node a placeholder, so it can be expanded and loaded later.
    ''' </summary>
    Public Sub AddDir(ByVal name As String, ByVal fullname As String, ByVal count As Integer, Optional ByVal myParent As String = Nothing)

        Dim tn As New TreeNode
        Dim i As Integer
        Dim ss As Integer


        tn.Tag = fullname
        tn.Text = name
        If Not myParent Is Nothing Then
            tn = Me.TreeView1.SelectedNode.Nodes.Add(name)
            tn.Tag = fullname
            ss = Me.TreeView1.SelectedNode.Nodes.Count

            ' ss stays fixed while RemoveAt shifts the later nodes down. For example, with
            ' children "" and "a", i=0 removes the blank, and i=1 then runs past the end; the
            ' Catch only logs that.
            For i = 0 To ss - 1
                Try
                    If Me.TreeView1.SelectedNode.Nodes(i).Text = "" Then
                        Me.TreeView1.SelectedNode.Nodes.RemoveAt(i)
                    End If
                Catch
                    Debug.WriteLine(Err.Description)

                End Try
            Next
        Else
            Try
                tn = Me.TreeView1.Nodes.Add(name)
                tn.Tag = fullname

            Catch
                MsgBox(Err.Description)
            End Try

        End If
        If count >= 2 Then
            Dim tnn As New TreeNode("")
            tn.Nodes.Add(tnn)
        End If
    End Sub
    ''' <summary>
    ''' Returns the last path part, e.g. "C:\a\b.txt" gives "b.txt"; a path ending in a separator
    ''' gives "".
    ''' </summary>
    Public Function ExtractFileName(ByVal path As String) As String
        Return System.IO.Path.GetFileName(path)
    End Function
    ''' <summary>
    ''' Selects the node first because BeforeExpand works on SelectedNode rather than on its
    ''' argument. The selection change can also fire TreeView1_AfterSelect.
    ''' </summary>
    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        TreeView1.SelectedNode = e.Node
        BeforeExpand(e.Node)
    End Sub
    ''' <summary>
    ''' Removes placeholders and then loads children. In local mode, each subfolder whose name is
    ''' not already a child is added with the parent's Checked state and its own placeholder.
    ''' Existing names jump to label 2, so expanding again does not duplicate nodes. In FTP mode the
    ''' host is asked only when no real child remains.
    ''' </summary>
    Private Sub BeforeExpand(ByVal n As TreeNode)
        Dim cn As TreeNode
        Dim tn As TreeNode = TreeView1.SelectedNode
        For Each cn In tn.Nodes
            If cn.Text = "" Or cn.Text Is Nothing Then
                cn.Remove()
            End If
        Next
        Dim directs() As String
        Dim direct As String
        Dim d As String
        Dim node As TreeNode
        Dim i As Integer
        Dim s As Integer
        If tn Is Nothing Then Exit Sub
        If pMode = eMODE.local Then
            d = CStr(tn.Tag)
            Try
                ' If the folder cannot be listed, the node keeps no children, since its
                ' placeholder was already removed above.
                directs = Directory.GetDirectories(d)

            Catch
                Exit Sub

            End Try
            For Each direct In directs
                node = New TreeNode(direct)
                node.Checked = tn.Checked
                node.Text = Path.GetFileName(direct)
                node.Tag = Path.GetFullPath(direct)
                s = Me.TreeView1.SelectedNode.Nodes.Count
                For i = 0 To s - 1
                    Try
                        If Me.TreeView1.SelectedNode.Nodes(i).Text = "" Then
                            Me.TreeView1.SelectedNode.Nodes.RemoveAt(i)
                        ElseIf Me.TreeView1.SelectedNode.Nodes(i).Text = Path.GetFileName(direct) Then
                            GoTo 2
                        End If
                    Catch
                        Debug.WriteLine(Err.Description)
                        Exit For
                    End Try
                Next
                Me.TreeView1.SelectedNode.Nodes.Add(node)
                ScanFolderBlank(direct, node)
2:
            Next
        ElseIf MODE = eMODE.FTP Then
            ' The blank children were removed above, so a node that had only its placeholder
            ' reaches the event, while a node that was already loaded returns here.
            For s = 0 To TreeView1.SelectedNode.Nodes.Count - 1
                If Not TreeView1.SelectedNode.Nodes(s).Text = "" Then
                    Return
                End If
            Next
            Dim selNode As TreeNode = TreeView1.SelectedNode
            RaiseEvent LorvatroBrowserBeforeExpand(selNode.Text, selNode.Tag)

        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing when nothing is selected, because the null access throws and is caught. In
    ''' FTP mode it is whatever Tag the host gave the node.
    ''' </summary>
    Public ReadOnly Property CurrentDirectory() As String
        Get
            Try
                Return CStr(Me.TreeView1.SelectedNode.Tag)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Function deleteSubNodes() As Boolean
        Dim SubNode As TreeNode
        Dim nd As TreeNode = Me.TreeView1.SelectedNode
        ' Copies the children into an ArrayList first, so that removing nodes does not disturb the
        ' enumeration.
        For Each SubNode In New ArrayList(nd.Nodes)
            SubNode.Remove()
        Next
    End Function
    ''' <summary>
    ''' Returns the checked paths if there are any; otherwise it returns a one-item list holding
    ''' CurrentDirectory, which can be Nothing. Only the checked branch rebuilds aD.
    ''' </summary>
    Public ReadOnly Property SelectedDirectories() As ArrayList
        Get
            If Me.CheckedNodesCount > 0 Then Return Me.CheckedNodes
            Dim a As New ArrayList
            a.Add(Me.CurrentDirectory)
            Return a
        End Get
    End Property
    ''' <summary>
    ''' Depth-first. It adds the Tag of every checked descendant whether or not its parent is
    ''' checked, and it applies the aD rule to each one.
    ''' </summary>
    Private Sub findCheckedNodes(ByVal n As TreeNode, ByRef a As ArrayList)
        Dim CNode As TreeNode
        For Each CNode In n.Nodes
            If CNode.Checked Then
                a.Add(CNode.Tag)
                If aD.IndexOf(CNode.Parent.Tag) = -1 And aD.IndexOf(CNode.Tag) = -1 Then aD.Add(CNode.Tag)

            End If
            findCheckedNodes(CNode, a)
        Next
    End Sub
    ''' <summary>
    ''' Each node's own IsExpanded is tested, and the recursion continues below collapsed nodes as
    ''' well.
    ''' </summary>
    Private Sub findExpandedNodes(ByVal n As TreeNode, ByRef a As ArrayList)
        Dim CNode As TreeNode
        For Each CNode In n.Nodes
            If CNode.IsExpanded Then
                a.Add(CNode.Tag)
            End If
            findExpandedNodes(CNode, a)
        Next
    End Sub
    ''' <summary>
    ''' Count is ByRef, so every level adds to the same total.
    ''' </summary>
    Private Sub countCheckedNodes(ByVal n As TreeNode, ByRef Count As Integer)
        Dim CNode As TreeNode
        For Each CNode In n.Nodes
            If CNode.Checked Then
                Count += 1
            End If
            countCheckedNodes(CNode, Count)
        Next
    End Sub
    ''' <summary>
    ''' Gives the same number as the item count of CheckedNodes: the checked roots plus all checked
    ''' descendants.
    ''' </summary>
    Public ReadOnly Property CheckedNodesCount() As Integer
        Get
            Dim cnt As Integer
            Dim n As TreeNode
            For Each n In TreeView1.Nodes
                If n.Checked Then cnt = cnt + 1
                countCheckedNodes(n, cnt)
            Next
            Return cnt
        End Get
    End Property
    ''' <summary>
    ''' Pre-order: a checked root's path comes before the paths of its checked descendants. For
    ''' example, checked R and R\A give {R, R\A}, and aD gets only R.
    ''' </summary>
    Public ReadOnly Property CheckedNodes() As ArrayList
        Get
            Dim a As New ArrayList
            Dim n As TreeNode
            ' aD is rebuilt on each call, so aRoot holds only the folders checked now.
            aD.Clear()
            For Each n In TreeView1.Nodes
                If n.Checked Then
                    a.Add(n.Tag)
                    aD.Add(n.Tag)
                End If
                findCheckedNodes(n, a)
            Next
            Return a
        End Get
    End Property


    ''' <summary>
    ''' Lists the Tags of expanded nodes in pre-order, so that state can be read without walking the
    ''' tree.
    ''' </summary>
    Public ReadOnly Property ExpandedNodes() As ArrayList
        Get
            Dim a As New ArrayList
            Dim n As TreeNode
            For Each n In TreeView1.Nodes
                If n.IsExpanded Then
                    a.Add(n.Tag)
                End If
                findExpandedNodes(n, a)
            Next
            Return a
        End Get
    End Property
    ''' <summary>
    ''' Turns the tree's checkboxes on or off; node Checked values are kept either way.
    ''' </summary>
    Private Sub btnCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TreeView1.CheckBoxes Then
            TreeView1.CheckBoxes = False
        Else
            TreeView1.CheckBoxes = True
        End If
    End Sub


    ''' <summary>
    ''' Also called directly by CreateFolder after a local folder is made.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.MODE = eMODE.FTP Then
            RefreshServer()
        ElseIf MODE = eMODE.local Then
            RefreshLocal()
        End If
    End Sub
    ''' <summary>
    ''' Collapses the selected node, then asks the host to reload it and raises LORVATRORefresh.
    ''' Expanding again fires BeforeExpand, which asks the host once more if no real child is
    ''' present. Any error, including having no selection, is only logged.
    ''' </summary>
    Public Sub RefreshServer()
        Dim sn As TreeNode = Me.TreeView1.SelectedNode
        Try
            sn.Collapse()
            'Refrescando datos
            ScanFolderBlank(CStr(sn.Tag), sn)
            'Hacer un activar ftp
            RaiseEvent LorvatroBrowserBeforeExpand(sn.Text, sn.Tag)

            RaiseEvent LORVATRORefresh()

            sn.Expand()
        Catch
            Debug.WriteLine(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the tree state, rebuilds the tree from disk and reloads the state, so that checked,
    ''' expanded and selected folders survive the refresh. AppPath must end with a separator: with
    ''' "C:\app\" and Name "Browser", the file is "C:\app\config\Browser.xml". If the config folder
    ''' is missing, WriteXml throws, the Catch logs it, and no rebuild happens.
    ''' </summary>
    Public Sub RefreshLocal()
        Try
            SaveTree(pAppPath & "config\" & Me.Name & ".xml")
            Application.DoEvents()
            Me.ShowFoldersInDrive(Me.DriveList1.Text)
            Application.DoEvents()
            ' LoadTREE calls the drive handler itself, so in local mode the tree is rebuilt once
            ' more inside it.
            Me.LoadTREE(pAppPath & "config\" & Me.Name & ".xml")
            Application.DoEvents()
        Catch
            Debug.WriteLine(Err.Description)
        End Try
    End Sub
    Private Sub btnCreateFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EpObutton2.myClick
        CreateFolder()
    End Sub
    ''' <summary>
    ''' The dialog is modal, so FolderName is read only after it closes. In local mode the folder is
    ''' created under the selection and the tree is refreshed. In FTP mode a non-empty name is shown
    ''' under the selected node, and creating it on the server is left to the event handler.
    ''' </summary>
    Private Sub CreateFolder()
        Dim c As New frmFolderCreate
        c.ShowDialog()
        Dim folderName As String = c.FolderName
        If MODE = eMODE.local Then
            If Not folderName Is Nothing Then
                Directory.CreateDirectory(Me.CurrentDirectory & "\" & folderName)
                Try
                    btnRefresh_Click(Nothing, Nothing)
                Catch
                    Debug.WriteLine(Err.Description)
                End Try

            End If
        ElseIf Me.MODE = eMODE.FTP Then
            If (Not folderName Is Nothing) AndAlso folderName <> "" Then
                Me.TreeView1.SelectedNode.Nodes.Add(folderName)
                RaiseEvent LORVATROBrowserCreateFolder(folderName)

            End If
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        CreateFolder()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Delete()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EpObutton1.myClick
        Delete()
    End Sub
    ''' <summary>
    ''' Only an explicit No cancels. In local mode the folder is deleted together with all its
    ''' contents, while in FTP mode the deletion is left to the handler. A failed deletion is only
    ''' logged, and the node below is still removed.
    ''' </summary>
    Private Sub Delete()
        If MODE = eMODE.local Then
            Try
                Dim c As New msgboxLORVATRO(msgboxLORVATRO.dlg.question, "Do You want really delete " & Me.CurrentDirectory, "Browser") : c.ShowDialog()
                If c.DialogResult = Windows.Forms.DialogResult.No Then Exit Sub
                Directory.Delete(Me.CurrentDirectory, True)
                TreeView1_AfterSelect(Nothing, Nothing)
            Catch
                Debug.WriteLine(Err.Description)
            End Try

        ElseIf Me.MODE = eMODE.FTP Then
            Try
                Dim c As New msgboxLORVATRO(msgboxLORVATRO.dlg.question, "Do you want really delete " & Me.CurrentDirectory, "Browser") : c.ShowDialog()
                If c.DialogResult = Windows.Forms.DialogResult.No Then Exit Sub
                RaiseEvent LORVATROBrowserDeleteFolder(Me.CurrentDirectory)
            Catch
                Debug.WriteLine(Err.Description)
            End Try
        End If
        ' Collapsing and expanding the parent redraws it without the removed node. A root node has
        ' no Parent, so this throws, the error is logged, and the node stays.
        Try
            Dim sel As TreeNode = Me.TreeView1.SelectedNode
            Dim t As TreeNode = Me.TreeView1.SelectedNode.Parent
            t.Collapse()
            sel.Remove()
            t.Expand()

        Catch
            Debug.WriteLine(Err.Description)
        End Try



    End Sub
    ''' <summary>
    ''' Writes a DataSet named Store with three tables: one row per non-placeholder node in
    ''' pre-order (roots at Level 1), one row with the selected node's Tag (or "" when none), and
    ''' one row with the combo text. The columns are untyped, so the flags are stored as
    ''' "True"/"False" text.
    ''' </summary>
    Public Function SaveTree(ByVal fullPathFileName As String) As Boolean
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim n As TreeNode
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable


        dt.TableName = "Configuration_TREE"
        dt1.TableName = "Selected_node"
        dt2.TableName = "Drive"
        ds.DataSetName = "Store"

        ds.Tables.Add(dt)


        With ds.Tables("Configuration_TREE")
            If Not .Columns.Contains("Name") Then .Columns.Add("Name")
            If Not .Columns.Contains("Path") Then .Columns.Add("Path")
            If Not .Columns.Contains("Checked") Then .Columns.Add("Checked")
            If Not .Columns.Contains("Expanded") Then .Columns.Add("Expanded")
            If Not .Columns.Contains("Selected") Then .Columns.Add("Selected")
            If Not .Columns.Contains("Level") Then .Columns.Add("Level")
            For Each n In Me.TreeView1.Nodes
                dr = .NewRow
                dr("Name") = n.Text
                dr("Path") = n.Tag
                dr("Checked") = IIf(n.Checked, True, False)
                dr("Expanded") = IIf(n.IsExpanded, True, False)
                dr("Selected") = IIf(n.IsSelected, True, False)
                dr("Level") = 1
                .Rows.Add(dr)
                Me.FindNodes(n, ds, 1)
            Next
        End With
        ds.Tables.Add(dt1)
        With ds.Tables("Selected_node")
            If Not .Columns.Contains("Folder") Then
                .Columns.Add("Folder")
                dr = .NewRow
                .Rows.Add(dr)
                If Not Me.TreeView1.SelectedNode Is Nothing Then
                    .Rows(0).Item("Folder") = Me.TreeView1.SelectedNode.Tag
                Else
                    .Rows(0).Item("Folder") = ""
                End If
            End If
        End With

        ds.Tables.Add(dt2)
        With ds.Tables("Drive")
            If Not .Columns.Contains("Current") Then
                .Columns.Add("Current")
                dr = .NewRow
                .Rows.Add(dr)
                .Rows(0).Item("Current") = Me.DriveList1.Text
            End If
        End With


        ds.WriteXml(fullPathFileName)


    End Function
    ''' <summary>
    ''' level is ByRef. Each call adds one, and after a child's subtree is written the caller takes
    ''' one away again. Trace: root R is written at 1; its child A gets 2, A's child G gets 3, and
    ''' A's sibling B gets 2 again. Blank placeholders are skipped along with anything under them.
    ''' </summary>
    Private Sub FindNodes(ByVal n As TreeNode, ByRef ds As DataSet, ByRef level As Integer)
        Dim n2 As TreeNode
        level += 1
        Dim dr As DataRow
        With ds.Tables("Configuration_TREE")
            For Each n2 In n.Nodes
                If Not n2.Text = "" Then
                    dr = .NewRow
                    dr("Name") = n2.Text
                    dr("Path") = n2.Tag
                    dr("Checked") = IIf(n2.Checked, True, False)
                    dr("Expanded") = IIf(n2.IsExpanded, True, False)
                    dr("Selected") = IIf(n2.IsSelected, True, False)
                    dr("Level") = level
                    .Rows.Add(dr)
                    Me.FindNodes(n2, ds, level)
                    level -= 1
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the roots for the saved drive first, so the saved paths have nodes to match
    ''' against. aEPOtreeConfig is cleared and then holds the config rows of this load.
    ''' </summary>
    Public Function LoadTREE(ByVal fullPathFileName As String) As Boolean
        Dim ds As New DataSet
        Dim tb As DataTable
        Dim tbSelectedNode As DataTable
        Dim dr As DataRow
        Dim s As String
        Dim i As Integer
        Dim sections As Integer
        Dim n As TreeNode
        Dim oEPOTREEconfig As LORVATROTreeConfig
        Dim n2 As TreeNode = Me.TreeView1.TopNode
        ' A missing or unreadable file throws here without being caught, and a missing
        ' Selected_node or Drive table makes the lines below throw.
        ds.ReadXml(fullPathFileName)

        With ds
            tbSelectedNode = .Tables("Selected_node")
            ' Counts backslashes and forward slashes in the saved selected path.
            For Each dr In tbSelectedNode.Rows
                s = CStr(dr("Folder"))
                For i = 0 To s.Length - 1
                    If s(i) = "\" Or s(i) = "/" Then
                        sections += 1
                    End If
                Next
            Next
            ' Calls the handler directly after setting the text, so the tree is rebuilt for the
            ' saved drive whether or not the assignment raised a selection change.
            Me.DriveList1.Text = .Tables("Drive").Rows(0).Item("Current")
            Me.DrivesList_SelectedIndexChanged(Nothing, Nothing)
            aEPOtreeConfig.Clear()
            tb = ds.Tables("Configuration_TREE")
            For Each dr In tb.Rows
                oEPOTREEconfig = New LORVATROTreeConfig
                ' CBool parses the "True"/"False" text that SaveTree stored.
                oEPOTREEconfig.Checked = CBool(dr("Checked"))
                oEPOTREEconfig.Expand = CBool(dr("Expanded"))
                oEPOTREEconfig.Level = CInt(dr("Level"))
                oEPOTREEconfig.Name = CStr(dr("Name"))
                oEPOTREEconfig.Path = CStr(dr("Path"))
                oEPOTREEconfig.Selected = CBool(dr("Selected"))
                aEPOtreeConfig.Add(oEPOTREEconfig)
            Next

        End With

        ' Each root is matched against the saved rows. n2 is replaced by the node saved as
        ' Selected, then that node is selected and given focus.
        For Each n In Me.TreeView1.Nodes
            Me.scanLoadTree(n, n2)
        Next
        Me.TreeView1.SelectedNode = n2
        Me.TreeView1.Focus()
    End Function
    ''' <summary>
    ''' Compares every saved row with this node's Tag, so the cost is the node count times the row
    ''' count. For an expanded row, Expand already loads the children through the BeforeExpand
    ''' handler; the explicit BeforeExpand call then finds each name present and adds nothing. The
    ''' recursion then visits those new children, so nested expanded folders come back level by
    ''' level.
    ''' </summary>
    Private Sub scanLoadTree(ByRef myNode As TreeNode, ByRef nSel As TreeNode)
        Dim node As TreeNode
        Dim nod As LORVATROTreeConfig
        Dim i As Integer
        For i = 0 To aEPOtreeConfig.Count - 1
            nod = CType(aEPOtreeConfig(i), LORVATROTreeConfig)
            If nod.Path = myNode.Tag Then
                If nod.Expand Then
                    myNode.Expand()
                    Me.TreeView1.SelectedNode = myNode
                    BeforeExpand(myNode)
                End If
                myNode.Checked = nod.Checked
                If nod.Selected Then nSel = myNode
            End If
        Next

        For Each node In myNode.Nodes
            scanLoadTree(node, nSel)
        Next
    End Sub

    ''' <summary>
    ''' Reaches only nodes already loaded. Children loaded later by BeforeExpand take the parent's
    ''' Checked state, so they arrive checked too.
    ''' </summary>
    Public Sub SelectAllTree()
        Dim n As TreeNode
        For Each n In Me.TreeView1.Nodes
            n.Checked = True
            SelectAllTree(n)
        Next
    End Sub
    ''' <summary>
    ''' Mirrors SelectAllTree: it clears every loaded node, and children loaded later arrive
    ''' unchecked.
    ''' </summary>
    Public Sub UnSelectAllTree()
        Dim n As TreeNode
        For Each n In Me.TreeView1.Nodes
            n.Checked = False
            UnSelectAllTree(n)
        Next
    End Sub
    Private Sub SelectAllTree(ByRef node As TreeNode)
        Dim n2 As TreeNode
        For Each n2 In node.Nodes
            n2.Checked = True
            SelectAllTree(n2)
        Next
    End Sub
    Private Sub UnSelectAllTree(ByRef node As TreeNode)
        Dim n2 As TreeNode
        For Each n2 In node.Nodes
            n2.Checked = False
            UnSelectAllTree(n2)

        Next
    End Sub

    ''' <summary>
    ''' Context-menu refresh, with the same mode dispatch as btnRefresh_Click.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If Me.MODE = eMODE.FTP Then
            RefreshServer()
            Exit Sub
        ElseIf MODE = eMODE.local Then
            RefreshLocal()
        End If
    End Sub
End Class
