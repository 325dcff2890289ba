' Stand-in for Outlook's explorer window: the folder tree of all stores, the item list of the current folder,
' the explorer ribbon, New mail and Reply buttons. Selecting a folder sets CurrentFolder (FolderSwitch), selecting
' items raises SelectionChange, double click or Enter opens an item in a read window, Reply opens a reply to the
' selected mail inline below the list. The tree's context menu adds a subfolder or renames the folder.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class ExplorerForm
    Inherits Form

    Private mHost As AddInHost
    Private WithEvents mExplorer As Outlook.Explorer
    Private WithEvents mTree As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False}
    Private WithEvents mList As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = True, .HideSelection = False}
    Private WithEvents mNewMail As New ToolStripButton("New mail")
    Private WithEvents mReply As New ToolStripButton("Reply")
    Private WithEvents mInline As ComposeForm
    Private WithEvents mNewFolder As New ToolStripMenuItem("New folder")
    Private WithEvents mRenameFolder As New ToolStripMenuItem("Rename folder")
    Private WithEvents mRibbon As RibbonBar
    Private WithEvents mTimer As New Timer With {.Interval = 1000}
    Private mTreeShape As String = ""
    Private mUpdating As Boolean
    Private mSelectionPending As Boolean

    Public Sub New(ByVal host As AddInHost)
        mHost = host
        mExplorer = host.Application.ActiveExplorer()
        Text = "Outlook stand-in - " & host.Application.Session.CurrentUser.Address
        Size = New Size(1100, 650)
        ' In the middle of the screen, so that dialogs centred on it (the picker is 956 px tall) fit on the screen.
        StartPosition = FormStartPosition.CenterScreen
        mRibbon = host.CreateRibbonBar("Microsoft.Outlook.Explorer")
        mList.Columns.Add("Subject", 400)
        mList.Columns.Add("From", 200)
        mList.Columns.Add("To", 200)
        Dim split As New SplitContainer With {.Dock = DockStyle.Fill}
        split.Panel1.Controls.Add(mTree)
        mTree.ContextMenuStrip = New ContextMenuStrip
        mTree.ContextMenuStrip.Items.AddRange({mNewFolder, mRenameFolder})
        split.Panel2.Controls.Add(mList)
        Controls.Add(split)
        Controls.Add(mRibbon)
        Dim hostBar As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden}
        hostBar.Items.Add(mNewMail)
        hostBar.Items.Add(mReply)
        Controls.Add(hostBar)
        split.SplitterDistance = 250
        RefreshView()
        mTimer.Start()
    End Sub

    Public ReadOnly Property Ribbon As RibbonBar
        Get
            Return mRibbon
        End Get
    End Property

    ''' <summary>Opens the item in a read window, as a double click does.</summary>
    Public Function OpenItem(ByVal item As Object) As ReadForm
        Dim f As New ReadForm(mHost, mHost.Application.Inspectors.Add(item))
        f.Show()
        Return f
    End Function

    ''' <summary>Opens a compose window on a new mail, as the New mail button does.</summary>
    Public Function NewMail() As ComposeForm
        Dim f As New ComposeForm(mHost)
        f.Show()
        Return f
    End Function

    ''' <summary>Opens a reply to the first selected mail inline, as the Reply button does: below the item list, as
    ''' the explorer's inline response, with the ribbon's Compose Tools tab set shown while it is open. Nothing when
    ''' no mail is selected or a reply is open already.</summary>
    Public Function ReplyInline() As ComposeForm
        Dim mail = TryCast(mExplorer.Selection.Cast(Of Object)().FirstOrDefault(), Outlook.MailItem)
        If mail Is Nothing OrElse mInline IsNot Nothing Then Return Nothing
        mInline = New ComposeForm(mHost, mail.Reply(), True)
        mList.Parent.Controls.Add(mInline)
        mInline.Show()
        mExplorer.SetInlineResponse(mInline.Mail)
        mRibbon.ShowTabSet("TabComposeTools", True)
        Return mInline
    End Function

    Private Sub mInline_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles mInline.FormClosed
        mInline = Nothing
        mExplorer.SetInlineResponse(Nothing)
        mRibbon.ShowTabSet("TabComposeTools", False)
    End Sub

    ''' <summary>Shows the mailbox as it is now: the folder tree, the current folder and its items, keeping the
    ''' explorer's selection to the items still in the folder.</summary>
    Public Sub RefreshView()
        If mUpdating OrElse mSelectionPending Then Return
        mUpdating = True
        Try
            Dim shape = String.Join("|", AllFolders().Select(Function(f) f.EntryID & f.FolderPath))
            If shape <> mTreeShape Then
                mTreeShape = shape
                mTree.Nodes.Clear()
                For Each s As Outlook.Store In mHost.Application.Session.Stores
                    mTree.Nodes.Add(FolderNode(s.GetRootFolder()))
                Next
                mTree.ExpandAll()
            End If
            mTree.SelectedNode = FindNode(mTree.Nodes, mExplorer.CurrentFolder)

            Dim items = mExplorer.CurrentFolder.Items.Cast(Of Object)().ToList()
            If Not items.SequenceEqual(mList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Tag)) Then
                mList.BeginUpdate()
                mList.Items.Clear()
                For Each it In items
                    Dim recipients = String.Join("; ", CType(it.Recipients(), IEnumerable).Cast(Of Object)().Select(Function(r) CStr(r.Address)))
                    mList.Items.Add(New ListViewItem(New String() {CStr(it.Subject), CStr(it.SenderEmailAddress), recipients}) With {.Tag = it})
                Next
                mList.EndUpdate()
            End If
            Dim selected = mExplorer.Selection.Cast(Of Object)().ToList()
            For Each li As ListViewItem In mList.Items
                li.Selected = selected.Contains(li.Tag)
            Next
            Dim shown = SelectedItems()
            If shown.Count <> selected.Count OrElse Not shown.All(AddressOf selected.Contains) Then mExplorer.SelectItems(shown)
        Finally
            mUpdating = False
        End Try
    End Sub

    Private Function AllFolders() As List(Of Outlook.MAPIFolder)
        Dim all As New List(Of Outlook.MAPIFolder)
        For Each s As Outlook.Store In mHost.Application.Session.Stores
            AddFolders(s.GetRootFolder(), all)
        Next
        Return all
    End Function

    Private Sub AddFolders(ByVal f As Outlook.MAPIFolder, ByVal all As List(Of Outlook.MAPIFolder))
        all.Add(f)
        For Each c As Outlook.MAPIFolder In f.Folders
            AddFolders(c, all)
        Next
    End Sub

    Private Function FolderNode(ByVal f As Outlook.MAPIFolder) As TreeNode
        Dim n As New TreeNode(f.Name) With {.Tag = f}
        For Each c As Outlook.MAPIFolder In f.Folders
            n.Nodes.Add(FolderNode(c))
        Next
        Return n
    End Function

    Private Function FindNode(ByVal nodes As TreeNodeCollection, ByVal f As Object) As TreeNode
        For Each n As TreeNode In nodes
            If n.Tag Is f Then Return n
            Dim r = FindNode(n.Nodes, f)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    Private Function SelectedItems() As List(Of Object)
        Return mList.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) i.Tag).ToList()
    End Function

    Private Sub mTree_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles mTree.AfterSelect
        If mUpdating OrElse e.Node.Tag Is mExplorer.CurrentFolder Then Return
        mExplorer.CurrentFolder = CType(e.Node.Tag, Outlook.MAPIFolder)
    End Sub

    ''' <summary>Several changes of a selection by the user give one SelectionChange.</summary>
    Private Sub mList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mList.SelectedIndexChanged
        If mUpdating OrElse mSelectionPending Then Return
        mSelectionPending = True
        BeginInvoke(New MethodInvoker(Sub()
                                          mSelectionPending = False
                                          mExplorer.SelectItems(SelectedItems())
                                      End Sub))
    End Sub

    Private Sub mList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles mList.DoubleClick
        For Each it In SelectedItems()
            OpenItem(it)
        Next
    End Sub

    Private Sub mList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mList.KeyDown
        If e.KeyCode = Keys.Enter Then mList_DoubleClick(sender, e)
    End Sub

    Private Sub mNewMail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mNewMail.Click
        NewMail()
    End Sub

    Private Sub mReply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mReply.Click
        ReplyInline()
    End Sub

    ''' <summary>A right click selects the folder, so the context menu acts on it.</summary>
    Private Sub mTree_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles mTree.NodeMouseClick
        If e.Button = MouseButtons.Right Then mTree.SelectedNode = e.Node
    End Sub

    ''' <summary>Adds a subfolder to the selected folder: its Folders raise FolderAdd.</summary>
    Private Sub mNewFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mNewFolder.Click
        Dim name = InputBox("Name of the new folder", "New folder")
        If name <> "" Then CType(mTree.SelectedNode.Tag, Outlook.MAPIFolder).Folders.Add(name)
    End Sub

    ''' <summary>Renames the selected folder: its parent's Folders raise FolderChange.</summary>
    Private Sub mRenameFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mRenameFolder.Click
        Dim folder = CType(mTree.SelectedNode.Tag, Outlook.MAPIFolder)
        Dim name = InputBox("New name of the folder", "Rename folder", folder.Name)
        If name <> "" Then folder.Name = name
    End Sub

    Private Sub OnMailboxChanged() Handles mExplorer.FolderSwitch, mExplorer.SelectionChange, mRibbon.ControlClicked, mTimer.Tick
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf RefreshView))
        Else
            RefreshView()
        End If
    End Sub

    Private Sub ExplorerForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        mTimer.Stop()
    End Sub

    Private Sub ExplorerForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        mHost.Application.Activate(mExplorer)
    End Sub
End Class
