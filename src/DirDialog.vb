Option Explicit On 
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.IO


Public Class DirDialog

    ''' <summary>
    ''' Holds the folder that SelectedDir returns; NavigateToDir and each tree selection overwrite
    ''' it, and it becomes Nothing when the AfterSelect handler catches ObjectDisposedException.
    ''' </summary>
    Private dirCurrent As DirectoryInfo

    Friend ReadOnly Property SelectedDir() As DirectoryInfo
        Get
            Return dirCurrent
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        'Der Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        InitTree()

        'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() ein
    End Sub

    ''' <summary>
    ''' InitTree must run before NavigateToDir, because FindDir walks down from the root node that
    ''' InitTree creates.
    ''' </summary>
    Public Sub New(ByVal strPath As String)
        MyBase.New()
        InitializeComponent()
        InitTree()
        NavigateToDir(strPath)

    End Sub

#Region " Tree anzeigen "

    Private Sub InitTree()
        treeView1.Nodes.Clear()
        Dim rootNode As New DirNode
        With rootNode
            .Text = "\"
            ' ListDirs clears this placeholder the first time the node expands and replaces it
            ' with the real subfolders.
            .Nodes.Add("dummy") 'Dummy node gewährleistet, daß root node ein +-zeichen hat
        End With
        treeView1.Nodes.Add(rootNode)
        ' Expanding raises BeforeExpand, so ListDirs loads the root's subfolders before the dialog
        ' is shown.
        treeView1.Nodes(0).Expand()

    End Sub

    Private Sub NavigateToDir(ByVal strPath As String)
        Dim sep As String = System.IO.Path.DirectorySeparatorChar
        strPath = strPath.Replace("\", sep)
        ' A trailing separator is removed so that Split yields no empty last element, while the
        ' Length check keeps a lone "\" intact.
        If strPath.EndsWith(sep) And strPath.Length > 1 Then
            strPath = strPath.Remove(strPath.Length - 1, 1)
        End If
        Try
            dirCurrent = New DirectoryInfo(strPath)
        Catch e As ArgumentException
            treeView1.SelectedNode = treeView1.Nodes(0)
            Exit Sub
        End Try

        ' A path that does not exist, or the root itself, falls back to selecting the root node.
        If dirCurrent.Exists = False Or dirCurrent.FullName = "\" Then
            treeView1.SelectedNode = treeView1.Nodes(0)
        Else
            ' For example, "\Daten\Backup" splits into "", "Daten" and "Backup"; the empty first
            ' element from the leading separator is why FindDir starts at depth 1.
            Dim arrFolders() As String = strPath.Split(sep.ToCharArray())
            Dim rootNode As DirNode = CType(treeView1.Nodes(0), DirNode)
            FindDir(rootNode, 1, arrFolders)
            rootNode = Nothing


        End If
    End Sub

    Private Sub FindDir(ByVal node As DirNode, ByVal intDepth As Short, ByVal arrFolders() As String)
        ' The method recurses while folder names remain and selects the node once the depth
        ' reaches the array length; names match ignoring case, as the device's file system does,
        ' and at a level where no child's text matches, nothing further is selected.
        If intDepth < arrFolders.Length Then
            ' Expanding first makes BeforeExpand fill node.Nodes through ListDirs, so the loop
            ' sees real folders instead of the dummy.
            node.Expand()
            Dim subNode As DirNode
            For Each subNode In node.Nodes
                If String.Equals(subNode.Text, arrFolders(intDepth), StringComparison.OrdinalIgnoreCase) Then
                    FindDir(subNode, CType(intDepth + 1, Int16), arrFolders)
                End If
            Next
            subNode = Nothing
        Else
            treeView1.SelectedNode = node
        End If
    End Sub

    Private Sub ListDirs(ByVal fromNode As DirNode)
        ' The Visited flag makes each node read the file system only once, and later expansions
        ' reuse the loaded children.
        If fromNode.Visited = False Then
            ' The root's text "\" joined with a child by the tree's separator gives "\\Daten",
            ' which is why ValidatePath is applied here.
            Dim thisDir As New DirectoryInfo(ValidatePath(fromNode.FullPath))
            fromNode.Nodes.Clear()
            Dim subD As DirectoryInfo
            For Each subD In thisDir.GetDirectories

                Dim newNode As New DirNode
                With newNode
                    .Text = subD.Name
                    ' Each child's own folder list is read here, so only folders that contain
                    ' subfolders get a plus sign.
                    If HasSubDirs(subD) Then .Nodes.Add("dummy")
                    'Dummy für +-Zeichen

                End With
                fromNode.Nodes.Add(newNode)
            Next
            fromNode.Visited = True
        End If

    End Sub

    Private Function HasSubDirs(ByVal dir As DirectoryInfo) As Boolean

        Dim subD() As DirectoryInfo = dir.GetDirectories()
        Return subD.Length > 0

    End Function

    Private Function ValidatePath(ByVal strPath As String) As String
        'strPath auf korrekte Pfade überprüfen und ggf. Fehler beseitigen

        If strPath.StartsWith("\\") Then
            ' Removing the character at index 1 turns "\\Daten\Backup" into "\Daten\Backup".
            Return strPath.Remove(1, 1)
        Else
            Return strPath
        End If
    End Function

#End Region

#Region " Treeview event handlers "


    Private Sub treeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles treeView1.BeforeExpand
        ListDirs(CType(e.Node, DirNode))
    End Sub

    Private Sub treeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeView1.AfterSelect
        Try
            ' The text box and dirCurrent are updated on every selection, so the last selected
            ' node is what the caller receives.
            textBox1.Text = ValidatePath(e.Node.FullPath)
            dirCurrent = New DirectoryInfo(ValidatePath(e.Node.FullPath))
        Catch e1 As ObjectDisposedException
            dirCurrent = Nothing
            Exit Sub
        End Try
    End Sub

#End Region

#Region " Button eventhandlers "

    Private Sub cancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelBtn.Click
        ' DialogResult is set before Close so the caller can tell cancelling from confirming,
        ' because SelectedDir is not cleared on cancel.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub selectBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectBtn.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class

''' <summary>
''' A TreeNode that records whether its subfolders have already been loaded.
''' </summary>
Public Class DirNode
    Inherits TreeNode

    Private blnIsVisited As Boolean = False

    Public Property Visited() As Boolean
        Get
            Return blnIsVisited
        End Get
        Set(ByVal Value As Boolean)
            blnIsVisited = Value
        End Set
    End Property

End Class
