<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChooseFolderForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChooseFolderForm))
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.PanelOrganize = New System.Windows.Forms.Panel()
        Me.PanelOrganizeInternal = New System.Windows.Forms.Panel()
        Me.ButtonOrganizeUndoLastExclusion = New System.Windows.Forms.Button()
        Me.PanelOrganizeUndo = New System.Windows.Forms.Panel()
        Me.LabelOrganizeUndo = New System.Windows.Forms.Label()
        Me.ButtonOrganizeIncludeSubfolders = New System.Windows.Forms.Button()
        Me.ButtonOrganizeExcludeSubFolders = New System.Windows.Forms.Button()
        Me.PanelOrganizeSubfolder = New System.Windows.Forms.Panel()
        Me.LabelOrganizeSubfolder = New System.Windows.Forms.Label()
        Me.ButtonOrganizeInclude = New System.Windows.Forms.Button()
        Me.ButtonOrganizeExclude = New System.Windows.Forms.Button()
        Me.PanelOrganizeTop = New System.Windows.Forms.Panel()
        Me.LabelOrganize = New System.Windows.Forms.Label()
        Me.ButtonOrganize = New System.Windows.Forms.Button()
        Me.PanelShowHide = New System.Windows.Forms.Panel()
        Me.PanelShowHideInternal = New System.Windows.Forms.Panel()
        Me.ButtonShowHideFullPathNames = New System.Windows.Forms.Button()
        Me.ButtonShowHideShortcuts = New System.Windows.Forms.Button()
        Me.PanelShowHideTop = New System.Windows.Forms.Panel()
        Me.LabelShowColumns = New System.Windows.Forms.Label()
        Me.ButtonShowHide = New System.Windows.Forms.Button()
        Me.PanelRefresh = New System.Windows.Forms.Panel()
        Me.ButtonRefreshList = New System.Windows.Forms.Button()
        Me.PanelMove = New System.Windows.Forms.Panel()
        Me.PanelMoveInternal = New System.Windows.Forms.Panel()
        Me.CheckBoxGotoAfterMove = New System.Windows.Forms.CheckBox()
        Me.CheckBoxRead = New System.Windows.Forms.CheckBox()
        Me.PanelMoveTop = New System.Windows.Forms.Panel()
        Me.LabelMove = New System.Windows.Forms.Label()
        Me.ButtonMove = New System.Windows.Forms.Button()
        Me.PanelExclude = New System.Windows.Forms.Panel()
        Me.PanelExcludeInternal = New System.Windows.Forms.Panel()
        Me.ButtonUndoLastExclusion = New System.Windows.Forms.Button()
        Me.ButtonExcludeSelectedFolder = New System.Windows.Forms.Button()
        Me.PanelExcludeTop = New System.Windows.Forms.Panel()
        Me.LabelExclusion = New System.Windows.Forms.Label()
        Me.ButtonExclude = New System.Windows.Forms.Button()
        Me.PanelSearch = New System.Windows.Forms.Panel()
        Me.PanelSearchInternal = New System.Windows.Forms.Panel()
        Me.CheckBoxExact = New System.Windows.Forms.CheckBox()
        Me.CheckBoxFull = New System.Windows.Forms.CheckBox()
        Me.PanelSearchTop = New System.Windows.Forms.Panel()
        Me.LabelSearch = New System.Windows.Forms.Label()
        Me.ButtonSearch = New System.Windows.Forms.Button()
        Me.PanelFormTop = New System.Windows.Forms.Panel()
        Me.PanelTextBox = New System.Windows.Forms.Panel()
        Me.TextBoxChooseFolder = New System.Windows.Forms.TextBox()
        Me.ButtonMoreOptions = New System.Windows.Forms.Button()
        Me.PanelFormListView = New System.Windows.Forms.Panel()
        Me.CheckBoxFastShortcut = New System.Windows.Forms.CheckBox()
        Me.TextBoxShortcut = New System.Windows.Forms.TextBox()
        Me.ListViewFolders = New System.Windows.Forms.ListView()
        Me.ColumnHeaderFolder = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderShortcut = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PanelRight.SuspendLayout()
        Me.PanelOrganize.SuspendLayout()
        Me.PanelOrganizeInternal.SuspendLayout()
        Me.PanelOrganizeUndo.SuspendLayout()
        Me.PanelOrganizeSubfolder.SuspendLayout()
        Me.PanelOrganizeTop.SuspendLayout()
        Me.PanelShowHide.SuspendLayout()
        Me.PanelShowHideInternal.SuspendLayout()
        Me.PanelShowHideTop.SuspendLayout()
        Me.PanelRefresh.SuspendLayout()
        Me.PanelMove.SuspendLayout()
        Me.PanelMoveInternal.SuspendLayout()
        Me.PanelMoveTop.SuspendLayout()
        Me.PanelExclude.SuspendLayout()
        Me.PanelExcludeInternal.SuspendLayout()
        Me.PanelExcludeTop.SuspendLayout()
        Me.PanelSearch.SuspendLayout()
        Me.PanelSearchInternal.SuspendLayout()
        Me.PanelSearchTop.SuspendLayout()
        Me.PanelFormTop.SuspendLayout()
        Me.PanelTextBox.SuspendLayout()
        Me.PanelFormListView.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.PanelOrganize)
        Me.PanelRight.Controls.Add(Me.PanelShowHide)
        Me.PanelRight.Controls.Add(Me.PanelRefresh)
        Me.PanelRight.Controls.Add(Me.PanelMove)
        Me.PanelRight.Controls.Add(Me.PanelExclude)
        Me.PanelRight.Controls.Add(Me.PanelSearch)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRight.Location = New System.Drawing.Point(688, 45)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Padding = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.PanelRight.Size = New System.Drawing.Size(236, 843)
        Me.PanelRight.TabIndex = 2
        '
        'PanelOrganize
        '
        Me.PanelOrganize.AutoSize = True
        Me.PanelOrganize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelOrganize.Controls.Add(Me.PanelOrganizeInternal)
        Me.PanelOrganize.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOrganize.Location = New System.Drawing.Point(0, 388)
        Me.PanelOrganize.Name = "PanelOrganize"
        Me.PanelOrganize.Size = New System.Drawing.Size(223, 253)
        Me.PanelOrganize.TabIndex = 4
        '
        'PanelOrganizeInternal
        '
        Me.PanelOrganizeInternal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelOrganizeInternal.Controls.Add(Me.ButtonOrganizeUndoLastExclusion)
        Me.PanelOrganizeInternal.Controls.Add(Me.PanelOrganizeUndo)
        Me.PanelOrganizeInternal.Controls.Add(Me.ButtonOrganizeIncludeSubfolders)
        Me.PanelOrganizeInternal.Controls.Add(Me.ButtonOrganizeExcludeSubFolders)
        Me.PanelOrganizeInternal.Controls.Add(Me.PanelOrganizeSubfolder)
        Me.PanelOrganizeInternal.Controls.Add(Me.ButtonOrganizeInclude)
        Me.PanelOrganizeInternal.Controls.Add(Me.ButtonOrganizeExclude)
        Me.PanelOrganizeInternal.Controls.Add(Me.PanelOrganizeTop)
        Me.PanelOrganizeInternal.Location = New System.Drawing.Point(0, 0)
        Me.PanelOrganizeInternal.Name = "PanelOrganizeInternal"
        Me.PanelOrganizeInternal.Size = New System.Drawing.Size(223, 250)
        Me.PanelOrganizeInternal.TabIndex = 24
        '
        'ButtonOrganizeUndoLastExclusion
        '
        Me.ButtonOrganizeUndoLastExclusion.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonOrganizeUndoLastExclusion.Image = My.Resources.ResourcesIconFiles.trash_can_24
        Me.ButtonOrganizeUndoLastExclusion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeUndoLastExclusion.Location = New System.Drawing.Point(0, 209)
        Me.ButtonOrganizeUndoLastExclusion.Name = "ButtonOrganizeUndoLastExclusion"
        Me.ButtonOrganizeUndoLastExclusion.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonOrganizeUndoLastExclusion.Size = New System.Drawing.Size(223, 31)
        Me.ButtonOrganizeUndoLastExclusion.TabIndex = 4
        Me.ButtonOrganizeUndoLastExclusion.Text = "Undo"
        Me.ButtonOrganizeUndoLastExclusion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeUndoLastExclusion.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOrganizeUndoLastExclusion.UseVisualStyleBackColor = True
        '
        'PanelOrganizeUndo
        '
        Me.PanelOrganizeUndo.Controls.Add(Me.LabelOrganizeUndo)
        Me.PanelOrganizeUndo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOrganizeUndo.Location = New System.Drawing.Point(0, 182)
        Me.PanelOrganizeUndo.Name = "PanelOrganizeUndo"
        Me.PanelOrganizeUndo.Padding = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.PanelOrganizeUndo.Size = New System.Drawing.Size(223, 27)
        Me.PanelOrganizeUndo.TabIndex = 32
        '
        'LabelOrganizeUndo
        '
        Me.LabelOrganizeUndo.AutoSize = True
        Me.LabelOrganizeUndo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelOrganizeUndo.Location = New System.Drawing.Point(5, 7)
        Me.LabelOrganizeUndo.Name = "LabelOrganizeUndo"
        Me.LabelOrganizeUndo.Size = New System.Drawing.Size(106, 13)
        Me.LabelOrganizeUndo.TabIndex = 0
        Me.LabelOrganizeUndo.Text = "Last exclusion action"
        '
        'ButtonOrganizeIncludeSubfolders
        '
        Me.ButtonOrganizeIncludeSubfolders.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonOrganizeIncludeSubfolders.Image = My.Resources.ResourcesIconFiles.folders_add_24
        Me.ButtonOrganizeIncludeSubfolders.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeIncludeSubfolders.Location = New System.Drawing.Point(0, 151)
        Me.ButtonOrganizeIncludeSubfolders.Name = "ButtonOrganizeIncludeSubfolders"
        Me.ButtonOrganizeIncludeSubfolders.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonOrganizeIncludeSubfolders.Size = New System.Drawing.Size(223, 31)
        Me.ButtonOrganizeIncludeSubfolders.TabIndex = 3
        Me.ButtonOrganizeIncludeSubfolders.Text = "Include all subfolders"
        Me.ButtonOrganizeIncludeSubfolders.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeIncludeSubfolders.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOrganizeIncludeSubfolders.UseVisualStyleBackColor = True
        '
        'ButtonOrganizeExcludeSubFolders
        '
        Me.ButtonOrganizeExcludeSubFolders.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonOrganizeExcludeSubFolders.Image = My.Resources.ResourcesIconFiles.folders_remove_24
        Me.ButtonOrganizeExcludeSubFolders.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeExcludeSubFolders.Location = New System.Drawing.Point(0, 120)
        Me.ButtonOrganizeExcludeSubFolders.Name = "ButtonOrganizeExcludeSubFolders"
        Me.ButtonOrganizeExcludeSubFolders.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonOrganizeExcludeSubFolders.Size = New System.Drawing.Size(223, 31)
        Me.ButtonOrganizeExcludeSubFolders.TabIndex = 2
        Me.ButtonOrganizeExcludeSubFolders.Text = "Exclude all subfolders"
        Me.ButtonOrganizeExcludeSubFolders.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeExcludeSubFolders.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOrganizeExcludeSubFolders.UseVisualStyleBackColor = True
        '
        'PanelOrganizeSubfolder
        '
        Me.PanelOrganizeSubfolder.Controls.Add(Me.LabelOrganizeSubfolder)
        Me.PanelOrganizeSubfolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOrganizeSubfolder.Location = New System.Drawing.Point(0, 93)
        Me.PanelOrganizeSubfolder.Name = "PanelOrganizeSubfolder"
        Me.PanelOrganizeSubfolder.Padding = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.PanelOrganizeSubfolder.Size = New System.Drawing.Size(223, 27)
        Me.PanelOrganizeSubfolder.TabIndex = 29
        '
        'LabelOrganizeSubfolder
        '
        Me.LabelOrganizeSubfolder.AutoSize = True
        Me.LabelOrganizeSubfolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelOrganizeSubfolder.Location = New System.Drawing.Point(5, 7)
        Me.LabelOrganizeSubfolder.Name = "LabelOrganizeSubfolder"
        Me.LabelOrganizeSubfolder.Size = New System.Drawing.Size(57, 13)
        Me.LabelOrganizeSubfolder.TabIndex = 0
        Me.LabelOrganizeSubfolder.Text = "Subfolders"
        '
        'ButtonOrganizeInclude
        '
        Me.ButtonOrganizeInclude.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonOrganizeInclude.Image = My.Resources.ResourcesIconFiles.folder_add_24
        Me.ButtonOrganizeInclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeInclude.Location = New System.Drawing.Point(0, 62)
        Me.ButtonOrganizeInclude.Name = "ButtonOrganizeInclude"
        Me.ButtonOrganizeInclude.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonOrganizeInclude.Size = New System.Drawing.Size(223, 31)
        Me.ButtonOrganizeInclude.TabIndex = 1
        Me.ButtonOrganizeInclude.Text = "Include selected folder(s)"
        Me.ButtonOrganizeInclude.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeInclude.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOrganizeInclude.UseVisualStyleBackColor = True
        '
        'ButtonOrganizeExclude
        '
        Me.ButtonOrganizeExclude.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonOrganizeExclude.Image = My.Resources.ResourcesIconFiles.folder_remove_24
        Me.ButtonOrganizeExclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeExclude.Location = New System.Drawing.Point(0, 31)
        Me.ButtonOrganizeExclude.Name = "ButtonOrganizeExclude"
        Me.ButtonOrganizeExclude.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonOrganizeExclude.Size = New System.Drawing.Size(223, 31)
        Me.ButtonOrganizeExclude.TabIndex = 0
        Me.ButtonOrganizeExclude.Text = "Exclude selected folder(s)"
        Me.ButtonOrganizeExclude.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganizeExclude.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonOrganizeExclude.UseVisualStyleBackColor = True
        '
        'PanelOrganizeTop
        '
        Me.PanelOrganizeTop.Controls.Add(Me.LabelOrganize)
        Me.PanelOrganizeTop.Controls.Add(Me.ButtonOrganize)
        Me.PanelOrganizeTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOrganizeTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelOrganizeTop.Name = "PanelOrganizeTop"
        Me.PanelOrganizeTop.Size = New System.Drawing.Size(223, 31)
        Me.PanelOrganizeTop.TabIndex = 22
        '
        'LabelOrganize
        '
        Me.LabelOrganize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelOrganize.Location = New System.Drawing.Point(0, 0)
        Me.LabelOrganize.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelOrganize.Name = "LabelOrganize"
        Me.LabelOrganize.Padding = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.LabelOrganize.Size = New System.Drawing.Size(201, 31)
        Me.LabelOrganize.TabIndex = 27
        Me.LabelOrganize.Text = "Organize folders"
        Me.LabelOrganize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOrganize
        '
        Me.ButtonOrganize.AutoSize = True
        Me.ButtonOrganize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonOrganize.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonOrganize.FlatAppearance.BorderSize = 0
        Me.ButtonOrganize.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ButtonOrganize.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ButtonOrganize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOrganize.Image = CType(resources.GetObject("ButtonOrganize.Image"), System.Drawing.Image)
        Me.ButtonOrganize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOrganize.Location = New System.Drawing.Point(201, 0)
        Me.ButtonOrganize.Name = "ButtonOrganize"
        Me.ButtonOrganize.Size = New System.Drawing.Size(22, 31)
        Me.ButtonOrganize.TabIndex = 26
        Me.ButtonOrganize.TabStop = False
        Me.ButtonOrganize.UseVisualStyleBackColor = True
        '
        'PanelShowHide
        '
        Me.PanelShowHide.AutoSize = True
        Me.PanelShowHide.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelShowHide.Controls.Add(Me.PanelShowHideInternal)
        Me.PanelShowHide.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelShowHide.Location = New System.Drawing.Point(0, 291)
        Me.PanelShowHide.Name = "PanelShowHide"
        Me.PanelShowHide.Size = New System.Drawing.Size(223, 97)
        Me.PanelShowHide.TabIndex = 3
        '
        'PanelShowHideInternal
        '
        Me.PanelShowHideInternal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelShowHideInternal.Controls.Add(Me.ButtonShowHideFullPathNames)
        Me.PanelShowHideInternal.Controls.Add(Me.ButtonShowHideShortcuts)
        Me.PanelShowHideInternal.Controls.Add(Me.PanelShowHideTop)
        Me.PanelShowHideInternal.Location = New System.Drawing.Point(0, 0)
        Me.PanelShowHideInternal.Name = "PanelShowHideInternal"
        Me.PanelShowHideInternal.Size = New System.Drawing.Size(223, 94)
        Me.PanelShowHideInternal.TabIndex = 24
        '
        'ButtonShowHideFullPathNames
        '
        Me.ButtonShowHideFullPathNames.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonShowHideFullPathNames.Image = My.Resources.ResourcesIconFiles.folders_24
        Me.ButtonShowHideFullPathNames.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonShowHideFullPathNames.Location = New System.Drawing.Point(0, 62)
        Me.ButtonShowHideFullPathNames.Name = "ButtonShowHideFullPathNames"
        Me.ButtonShowHideFullPathNames.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonShowHideFullPathNames.Size = New System.Drawing.Size(223, 31)
        Me.ButtonShowHideFullPathNames.TabIndex = 26
        Me.ButtonShowHideFullPathNames.Text = "Full path names"
        Me.ButtonShowHideFullPathNames.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonShowHideFullPathNames.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonShowHideFullPathNames.UseVisualStyleBackColor = True
        '
        'ButtonShowHideShortcuts
        '
        Me.ButtonShowHideShortcuts.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonShowHideShortcuts.Image = My.Resources.ResourcesIconFiles.bookmark_24
        Me.ButtonShowHideShortcuts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonShowHideShortcuts.Location = New System.Drawing.Point(0, 31)
        Me.ButtonShowHideShortcuts.Name = "ButtonShowHideShortcuts"
        Me.ButtonShowHideShortcuts.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonShowHideShortcuts.Size = New System.Drawing.Size(223, 31)
        Me.ButtonShowHideShortcuts.TabIndex = 25
        Me.ButtonShowHideShortcuts.Text = "Shortcuts"
        Me.ButtonShowHideShortcuts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonShowHideShortcuts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonShowHideShortcuts.UseVisualStyleBackColor = True
        '
        'PanelShowHideTop
        '
        Me.PanelShowHideTop.Controls.Add(Me.LabelShowColumns)
        Me.PanelShowHideTop.Controls.Add(Me.ButtonShowHide)
        Me.PanelShowHideTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelShowHideTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelShowHideTop.Name = "PanelShowHideTop"
        Me.PanelShowHideTop.Size = New System.Drawing.Size(223, 31)
        Me.PanelShowHideTop.TabIndex = 22
        '
        'LabelShowColumns
        '
        Me.LabelShowColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelShowColumns.Location = New System.Drawing.Point(0, 0)
        Me.LabelShowColumns.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelShowColumns.Name = "LabelShowColumns"
        Me.LabelShowColumns.Padding = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.LabelShowColumns.Size = New System.Drawing.Size(201, 31)
        Me.LabelShowColumns.TabIndex = 27
        Me.LabelShowColumns.Text = "Show/Hide columns"
        Me.LabelShowColumns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonShowHide
        '
        Me.ButtonShowHide.AutoSize = True
        Me.ButtonShowHide.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonShowHide.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonShowHide.FlatAppearance.BorderSize = 0
        Me.ButtonShowHide.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ButtonShowHide.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ButtonShowHide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonShowHide.Image = CType(resources.GetObject("ButtonShowHide.Image"), System.Drawing.Image)
        Me.ButtonShowHide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonShowHide.Location = New System.Drawing.Point(201, 0)
        Me.ButtonShowHide.Name = "ButtonShowHide"
        Me.ButtonShowHide.Size = New System.Drawing.Size(22, 31)
        Me.ButtonShowHide.TabIndex = 26
        Me.ButtonShowHide.TabStop = False
        Me.ButtonShowHide.UseVisualStyleBackColor = True
        '
        'PanelRefresh
        '
        Me.PanelRefresh.Controls.Add(Me.ButtonRefreshList)
        Me.PanelRefresh.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelRefresh.Location = New System.Drawing.Point(0, 799)
        Me.PanelRefresh.Name = "PanelRefresh"
        Me.PanelRefresh.Padding = New System.Windows.Forms.Padding(0, 0, 0, 13)
        Me.PanelRefresh.Size = New System.Drawing.Size(223, 44)
        Me.PanelRefresh.TabIndex = 99
        '
        'ButtonRefreshList
        '
        Me.ButtonRefreshList.Image = My.Resources.ResourcesIconFiles.folders_24
        Me.ButtonRefreshList.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRefreshList.Location = New System.Drawing.Point(0, 0)
        Me.ButtonRefreshList.Name = "ButtonRefreshList"
        Me.ButtonRefreshList.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonRefreshList.Size = New System.Drawing.Size(223, 31)
        Me.ButtonRefreshList.TabIndex = 99
        Me.ButtonRefreshList.Text = "Refresh list"
        Me.ButtonRefreshList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRefreshList.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonRefreshList.UseVisualStyleBackColor = True
        '
        'PanelMove
        '
        Me.PanelMove.AutoSize = True
        Me.PanelMove.Controls.Add(Me.PanelMoveInternal)
        Me.PanelMove.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMove.Location = New System.Drawing.Point(0, 194)
        Me.PanelMove.Name = "PanelMove"
        Me.PanelMove.Size = New System.Drawing.Size(223, 97)
        Me.PanelMove.TabIndex = 2
        '
        'PanelMoveInternal
        '
        Me.PanelMoveInternal.Controls.Add(Me.CheckBoxGotoAfterMove)
        Me.PanelMoveInternal.Controls.Add(Me.CheckBoxRead)
        Me.PanelMoveInternal.Controls.Add(Me.PanelMoveTop)
        Me.PanelMoveInternal.Location = New System.Drawing.Point(0, 0)
        Me.PanelMoveInternal.Name = "PanelMoveInternal"
        Me.PanelMoveInternal.Size = New System.Drawing.Size(223, 94)
        Me.PanelMoveInternal.TabIndex = 22
        '
        'CheckBoxGotoAfterMove
        '
        Me.CheckBoxGotoAfterMove.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxGotoAfterMove.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBoxGotoAfterMove.Image = My.Resources.ResourcesIconFiles.folder_24
        Me.CheckBoxGotoAfterMove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxGotoAfterMove.Location = New System.Drawing.Point(0, 62)
        Me.CheckBoxGotoAfterMove.Name = "CheckBoxGotoAfterMove"
        Me.CheckBoxGotoAfterMove.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.CheckBoxGotoAfterMove.Size = New System.Drawing.Size(223, 31)
        Me.CheckBoxGotoAfterMove.TabIndex = 22
        Me.CheckBoxGotoAfterMove.Text = "Go to folder after move"
        Me.CheckBoxGotoAfterMove.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckBoxGotoAfterMove.UseVisualStyleBackColor = True
        '
        'CheckBoxRead
        '
        Me.CheckBoxRead.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxRead.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBoxRead.Image = My.Resources.ResourcesIconFiles.mail_envelope_open_24
        Me.CheckBoxRead.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxRead.Location = New System.Drawing.Point(0, 31)
        Me.CheckBoxRead.Name = "CheckBoxRead"
        Me.CheckBoxRead.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.CheckBoxRead.Size = New System.Drawing.Size(223, 31)
        Me.CheckBoxRead.TabIndex = 21
        Me.CheckBoxRead.Text = "Mark mails as read"
        Me.CheckBoxRead.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckBoxRead.UseVisualStyleBackColor = True
        '
        'PanelMoveTop
        '
        Me.PanelMoveTop.Controls.Add(Me.LabelMove)
        Me.PanelMoveTop.Controls.Add(Me.ButtonMove)
        Me.PanelMoveTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMoveTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelMoveTop.Name = "PanelMoveTop"
        Me.PanelMoveTop.Size = New System.Drawing.Size(223, 31)
        Me.PanelMoveTop.TabIndex = 20
        '
        'LabelMove
        '
        Me.LabelMove.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelMove.Location = New System.Drawing.Point(0, 0)
        Me.LabelMove.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelMove.Name = "LabelMove"
        Me.LabelMove.Padding = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.LabelMove.Size = New System.Drawing.Size(201, 31)
        Me.LabelMove.TabIndex = 24
        Me.LabelMove.Text = "Move mail(s):"
        Me.LabelMove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonMove
        '
        Me.ButtonMove.AutoSize = True
        Me.ButtonMove.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonMove.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonMove.FlatAppearance.BorderSize = 0
        Me.ButtonMove.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ButtonMove.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ButtonMove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMove.Image = CType(resources.GetObject("ButtonMove.Image"), System.Drawing.Image)
        Me.ButtonMove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonMove.Location = New System.Drawing.Point(201, 0)
        Me.ButtonMove.Name = "ButtonMove"
        Me.ButtonMove.Size = New System.Drawing.Size(22, 31)
        Me.ButtonMove.TabIndex = 23
        Me.ButtonMove.TabStop = False
        Me.ButtonMove.UseVisualStyleBackColor = True
        '
        'PanelExclude
        '
        Me.PanelExclude.AutoSize = True
        Me.PanelExclude.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelExclude.Controls.Add(Me.PanelExcludeInternal)
        Me.PanelExclude.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelExclude.Location = New System.Drawing.Point(0, 97)
        Me.PanelExclude.Name = "PanelExclude"
        Me.PanelExclude.Size = New System.Drawing.Size(223, 97)
        Me.PanelExclude.TabIndex = 1
        '
        'PanelExcludeInternal
        '
        Me.PanelExcludeInternal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelExcludeInternal.Controls.Add(Me.ButtonUndoLastExclusion)
        Me.PanelExcludeInternal.Controls.Add(Me.ButtonExcludeSelectedFolder)
        Me.PanelExcludeInternal.Controls.Add(Me.PanelExcludeTop)
        Me.PanelExcludeInternal.Location = New System.Drawing.Point(0, 0)
        Me.PanelExcludeInternal.Name = "PanelExcludeInternal"
        Me.PanelExcludeInternal.Size = New System.Drawing.Size(223, 94)
        Me.PanelExcludeInternal.TabIndex = 21
        '
        'ButtonUndoLastExclusion
        '
        Me.ButtonUndoLastExclusion.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonUndoLastExclusion.Image = My.Resources.ResourcesIconFiles.trash_can_24
        Me.ButtonUndoLastExclusion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonUndoLastExclusion.Location = New System.Drawing.Point(0, 62)
        Me.ButtonUndoLastExclusion.Name = "ButtonUndoLastExclusion"
        Me.ButtonUndoLastExclusion.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonUndoLastExclusion.Size = New System.Drawing.Size(223, 31)
        Me.ButtonUndoLastExclusion.TabIndex = 21
        Me.ButtonUndoLastExclusion.Text = "Undo last exclusion"
        Me.ButtonUndoLastExclusion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonUndoLastExclusion.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonUndoLastExclusion.UseVisualStyleBackColor = True
        '
        'ButtonExcludeSelectedFolder
        '
        Me.ButtonExcludeSelectedFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonExcludeSelectedFolder.Image = My.Resources.ResourcesIconFiles.folder_remove_24
        Me.ButtonExcludeSelectedFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonExcludeSelectedFolder.Location = New System.Drawing.Point(0, 31)
        Me.ButtonExcludeSelectedFolder.Name = "ButtonExcludeSelectedFolder"
        Me.ButtonExcludeSelectedFolder.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ButtonExcludeSelectedFolder.Size = New System.Drawing.Size(223, 31)
        Me.ButtonExcludeSelectedFolder.TabIndex = 20
        Me.ButtonExcludeSelectedFolder.Text = "Exclude from search"
        Me.ButtonExcludeSelectedFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonExcludeSelectedFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonExcludeSelectedFolder.UseVisualStyleBackColor = True
        '
        'PanelExcludeTop
        '
        Me.PanelExcludeTop.Controls.Add(Me.LabelExclusion)
        Me.PanelExcludeTop.Controls.Add(Me.ButtonExclude)
        Me.PanelExcludeTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelExcludeTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelExcludeTop.Name = "PanelExcludeTop"
        Me.PanelExcludeTop.Size = New System.Drawing.Size(223, 31)
        Me.PanelExcludeTop.TabIndex = 19
        '
        'LabelExclusion
        '
        Me.LabelExclusion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelExclusion.Location = New System.Drawing.Point(0, 0)
        Me.LabelExclusion.Name = "LabelExclusion"
        Me.LabelExclusion.Padding = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.LabelExclusion.Size = New System.Drawing.Size(201, 31)
        Me.LabelExclusion.TabIndex = 23
        Me.LabelExclusion.Text = "Exclude Folder:"
        Me.LabelExclusion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonExclude
        '
        Me.ButtonExclude.AutoSize = True
        Me.ButtonExclude.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonExclude.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonExclude.FlatAppearance.BorderSize = 0
        Me.ButtonExclude.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ButtonExclude.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ButtonExclude.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonExclude.Image = CType(resources.GetObject("ButtonExclude.Image"), System.Drawing.Image)
        Me.ButtonExclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonExclude.Location = New System.Drawing.Point(201, 0)
        Me.ButtonExclude.Name = "ButtonExclude"
        Me.ButtonExclude.Size = New System.Drawing.Size(22, 31)
        Me.ButtonExclude.TabIndex = 22
        Me.ButtonExclude.TabStop = False
        Me.ButtonExclude.UseVisualStyleBackColor = True
        '
        'PanelSearch
        '
        Me.PanelSearch.AutoSize = True
        Me.PanelSearch.Controls.Add(Me.PanelSearchInternal)
        Me.PanelSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSearch.Location = New System.Drawing.Point(0, 0)
        Me.PanelSearch.Name = "PanelSearch"
        Me.PanelSearch.Size = New System.Drawing.Size(223, 97)
        Me.PanelSearch.TabIndex = 0
        '
        'PanelSearchInternal
        '
        Me.PanelSearchInternal.Controls.Add(Me.CheckBoxExact)
        Me.PanelSearchInternal.Controls.Add(Me.CheckBoxFull)
        Me.PanelSearchInternal.Controls.Add(Me.PanelSearchTop)
        Me.PanelSearchInternal.Location = New System.Drawing.Point(0, 0)
        Me.PanelSearchInternal.Name = "PanelSearchInternal"
        Me.PanelSearchInternal.Size = New System.Drawing.Size(223, 94)
        Me.PanelSearchInternal.TabIndex = 21
        '
        'CheckBoxExact
        '
        Me.CheckBoxExact.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxExact.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBoxExact.Image = My.Resources.ResourcesIconFiles.target_arrow_24
        Me.CheckBoxExact.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxExact.Location = New System.Drawing.Point(0, 62)
        Me.CheckBoxExact.Name = "CheckBoxExact"
        Me.CheckBoxExact.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.CheckBoxExact.Size = New System.Drawing.Size(223, 31)
        Me.CheckBoxExact.TabIndex = 21
        Me.CheckBoxExact.Text = "Exact word match"
        Me.CheckBoxExact.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckBoxExact.UseVisualStyleBackColor = True
        '
        'CheckBoxFull
        '
        Me.CheckBoxFull.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxFull.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBoxFull.Image = My.Resources.ResourcesIconFiles.folder_search_24
        Me.CheckBoxFull.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxFull.Location = New System.Drawing.Point(0, 31)
        Me.CheckBoxFull.Name = "CheckBoxFull"
        Me.CheckBoxFull.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.CheckBoxFull.Size = New System.Drawing.Size(223, 31)
        Me.CheckBoxFull.TabIndex = 20
        Me.CheckBoxFull.Text = "Search full path name"
        Me.CheckBoxFull.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckBoxFull.UseVisualStyleBackColor = True
        '
        'PanelSearchTop
        '
        Me.PanelSearchTop.Controls.Add(Me.LabelSearch)
        Me.PanelSearchTop.Controls.Add(Me.ButtonSearch)
        Me.PanelSearchTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSearchTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelSearchTop.Name = "PanelSearchTop"
        Me.PanelSearchTop.Size = New System.Drawing.Size(223, 31)
        Me.PanelSearchTop.TabIndex = 2
        '
        'LabelSearch
        '
        Me.LabelSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelSearch.Location = New System.Drawing.Point(0, 0)
        Me.LabelSearch.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelSearch.Name = "LabelSearch"
        Me.LabelSearch.Padding = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.LabelSearch.Size = New System.Drawing.Size(201, 31)
        Me.LabelSearch.TabIndex = 20
        Me.LabelSearch.Text = "Search:"
        Me.LabelSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSearch
        '
        Me.ButtonSearch.AutoSize = True
        Me.ButtonSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonSearch.FlatAppearance.BorderSize = 0
        Me.ButtonSearch.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ButtonSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ButtonSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSearch.Image = CType(resources.GetObject("ButtonSearch.Image"), System.Drawing.Image)
        Me.ButtonSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSearch.Location = New System.Drawing.Point(201, 0)
        Me.ButtonSearch.Name = "ButtonSearch"
        Me.ButtonSearch.Size = New System.Drawing.Size(22, 31)
        Me.ButtonSearch.TabIndex = 19
        Me.ButtonSearch.TabStop = False
        Me.ButtonSearch.UseVisualStyleBackColor = True
        '
        'PanelFormTop
        '
        Me.PanelFormTop.Controls.Add(Me.PanelTextBox)
        Me.PanelFormTop.Controls.Add(Me.ButtonMoreOptions)
        Me.PanelFormTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFormTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormTop.Name = "PanelFormTop"
        Me.PanelFormTop.Size = New System.Drawing.Size(924, 45)
        Me.PanelFormTop.TabIndex = 4
        '
        'PanelTextBox
        '
        Me.PanelTextBox.Controls.Add(Me.TextBoxChooseFolder)
        Me.PanelTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTextBox.Location = New System.Drawing.Point(0, 0)
        Me.PanelTextBox.Name = "PanelTextBox"
        Me.PanelTextBox.Padding = New System.Windows.Forms.Padding(13)
        Me.PanelTextBox.Size = New System.Drawing.Size(881, 45)
        Me.PanelTextBox.TabIndex = 0
        '
        'TextBoxChooseFolder
        '
        Me.TextBoxChooseFolder.Location = New System.Drawing.Point(13, 13)
        Me.TextBoxChooseFolder.Name = "TextBoxChooseFolder"
        Me.TextBoxChooseFolder.Size = New System.Drawing.Size(265, 20)
        Me.TextBoxChooseFolder.TabIndex = 0
        '
        'ButtonMoreOptions
        '
        Me.ButtonMoreOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonMoreOptions.FlatAppearance.BorderSize = 0
        Me.ButtonMoreOptions.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ButtonMoreOptions.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ButtonMoreOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonMoreOptions.Image = My.Resources.ResourcesIconFiles.lock_24
        Me.ButtonMoreOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonMoreOptions.Location = New System.Drawing.Point(881, 0)
        Me.ButtonMoreOptions.Name = "ButtonMoreOptions"
        Me.ButtonMoreOptions.Padding = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.ButtonMoreOptions.Size = New System.Drawing.Size(43, 45)
        Me.ButtonMoreOptions.TabIndex = 4
        Me.ButtonMoreOptions.TabStop = False
        Me.ButtonMoreOptions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonMoreOptions.UseVisualStyleBackColor = True
        '
        'PanelFormListView
        '
        Me.PanelFormListView.Controls.Add(Me.CheckBoxFastShortcut)
        Me.PanelFormListView.Controls.Add(Me.TextBoxShortcut)
        Me.PanelFormListView.Controls.Add(Me.ListViewFolders)
        Me.PanelFormListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFormListView.Location = New System.Drawing.Point(0, 45)
        Me.PanelFormListView.Name = "PanelFormListView"
        Me.PanelFormListView.Padding = New System.Windows.Forms.Padding(13, 0, 13, 13)
        Me.PanelFormListView.Size = New System.Drawing.Size(688, 843)
        Me.PanelFormListView.TabIndex = 1
        '
        'CheckBoxFastShortcut
        '
        Me.CheckBoxFastShortcut.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxFastShortcut.AutoSize = True
        Me.CheckBoxFastShortcut.Location = New System.Drawing.Point(290, 329)
        Me.CheckBoxFastShortcut.Name = "CheckBoxFastShortcut"
        Me.CheckBoxFastShortcut.Size = New System.Drawing.Size(37, 23)
        Me.CheckBoxFastShortcut.TabIndex = 5
        Me.CheckBoxFastShortcut.Text = "Fast"
        Me.CheckBoxFastShortcut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBoxFastShortcut.UseVisualStyleBackColor = True
        Me.CheckBoxFastShortcut.Visible = False
        '
        'TextBoxShortcut
        '
        Me.TextBoxShortcut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxShortcut.Location = New System.Drawing.Point(215, 331)
        Me.TextBoxShortcut.Name = "TextBoxShortcut"
        Me.TextBoxShortcut.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxShortcut.TabIndex = 4
        Me.TextBoxShortcut.Visible = False
        '
        'ListViewFolders
        '
        Me.ListViewFolders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderFolder, Me.ColumnHeaderShortcut, Me.ColumnHeaderPath})
        Me.ListViewFolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewFolders.FullRowSelect = True
        Me.ListViewFolders.GridLines = True
        Me.ListViewFolders.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewFolders.Location = New System.Drawing.Point(13, 0)
        Me.ListViewFolders.MultiSelect = False
        Me.ListViewFolders.Name = "ListViewFolders"
        Me.ListViewFolders.Size = New System.Drawing.Size(662, 830)
        Me.ListViewFolders.TabIndex = 2
        Me.ListViewFolders.UseCompatibleStateImageBehavior = False
        Me.ListViewFolders.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderFolder
        '
        Me.ColumnHeaderFolder.Width = 200
        '
        'ColumnHeaderShortcut
        '
        Me.ColumnHeaderShortcut.Width = 111
        '
        'ColumnHeaderPath
        '
        Me.ColumnHeaderPath.Width = 271
        '
        'ChooseFolderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 888)
        Me.Controls.Add(Me.PanelFormListView)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.PanelFormTop)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 510)
        Me.Name = "ChooseFolderForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choose Folder"
        Me.PanelRight.ResumeLayout(False)
        Me.PanelRight.PerformLayout()
        Me.PanelOrganize.ResumeLayout(False)
        Me.PanelOrganizeInternal.ResumeLayout(False)
        Me.PanelOrganizeUndo.ResumeLayout(False)
        Me.PanelOrganizeUndo.PerformLayout()
        Me.PanelOrganizeSubfolder.ResumeLayout(False)
        Me.PanelOrganizeSubfolder.PerformLayout()
        Me.PanelOrganizeTop.ResumeLayout(False)
        Me.PanelOrganizeTop.PerformLayout()
        Me.PanelShowHide.ResumeLayout(False)
        Me.PanelShowHideInternal.ResumeLayout(False)
        Me.PanelShowHideTop.ResumeLayout(False)
        Me.PanelShowHideTop.PerformLayout()
        Me.PanelRefresh.ResumeLayout(False)
        Me.PanelMove.ResumeLayout(False)
        Me.PanelMoveInternal.ResumeLayout(False)
        Me.PanelMoveTop.ResumeLayout(False)
        Me.PanelMoveTop.PerformLayout()
        Me.PanelExclude.ResumeLayout(False)
        Me.PanelExcludeInternal.ResumeLayout(False)
        Me.PanelExcludeTop.ResumeLayout(False)
        Me.PanelExcludeTop.PerformLayout()
        Me.PanelSearch.ResumeLayout(False)
        Me.PanelSearchInternal.ResumeLayout(False)
        Me.PanelSearchTop.ResumeLayout(False)
        Me.PanelSearchTop.PerformLayout()
        Me.PanelFormTop.ResumeLayout(False)
        Me.PanelTextBox.ResumeLayout(False)
        Me.PanelTextBox.PerformLayout()
        Me.PanelFormListView.ResumeLayout(False)
        Me.PanelFormListView.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelRight As System.Windows.Forms.Panel
    Friend WithEvents PanelSearch As System.Windows.Forms.Panel
    Friend WithEvents PanelMove As System.Windows.Forms.Panel
    Friend WithEvents PanelExclude As System.Windows.Forms.Panel
    Friend WithEvents PanelFormTop As System.Windows.Forms.Panel
    Friend WithEvents ButtonMoreOptions As System.Windows.Forms.Button
    Friend WithEvents PanelFormListView As System.Windows.Forms.Panel
    Friend WithEvents ListViewFolders As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderShortcut As System.Windows.Forms.ColumnHeader
    Friend WithEvents PanelTextBox As System.Windows.Forms.Panel
    Friend WithEvents TextBoxChooseFolder As System.Windows.Forms.TextBox
    Friend WithEvents PanelRefresh As System.Windows.Forms.Panel
    Friend WithEvents ButtonRefreshList As System.Windows.Forms.Button
    Friend WithEvents PanelShowHide As System.Windows.Forms.Panel
    Friend WithEvents PanelShowHideInternal As System.Windows.Forms.Panel
    Friend WithEvents PanelShowHideTop As System.Windows.Forms.Panel
    Friend WithEvents ButtonShowHideFullPathNames As System.Windows.Forms.Button
    Friend WithEvents ButtonShowHideShortcuts As System.Windows.Forms.Button
    Friend WithEvents LabelShowColumns As System.Windows.Forms.Label
    Friend WithEvents ButtonShowHide As System.Windows.Forms.Button
    Friend WithEvents PanelMoveInternal As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxGotoAfterMove As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxRead As System.Windows.Forms.CheckBox
    Friend WithEvents PanelMoveTop As System.Windows.Forms.Panel
    Friend WithEvents LabelMove As System.Windows.Forms.Label
    Friend WithEvents ButtonMove As System.Windows.Forms.Button
    Friend WithEvents PanelExcludeInternal As System.Windows.Forms.Panel
    Friend WithEvents ButtonExcludeSelectedFolder As System.Windows.Forms.Button
    Friend WithEvents PanelExcludeTop As System.Windows.Forms.Panel
    Friend WithEvents LabelExclusion As System.Windows.Forms.Label
    Friend WithEvents ButtonExclude As System.Windows.Forms.Button
    Friend WithEvents PanelSearchInternal As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxExact As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxFull As System.Windows.Forms.CheckBox
    Friend WithEvents PanelSearchTop As System.Windows.Forms.Panel
    Friend WithEvents LabelSearch As System.Windows.Forms.Label
    Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents PanelOrganize As System.Windows.Forms.Panel
    Friend WithEvents PanelOrganizeInternal As System.Windows.Forms.Panel
    Friend WithEvents ButtonOrganizeUndoLastExclusion As System.Windows.Forms.Button
    Friend WithEvents PanelOrganizeUndo As System.Windows.Forms.Panel
    Friend WithEvents LabelOrganizeUndo As System.Windows.Forms.Label
    Friend WithEvents ButtonOrganizeIncludeSubfolders As System.Windows.Forms.Button
    Friend WithEvents ButtonOrganizeExcludeSubFolders As System.Windows.Forms.Button
    Friend WithEvents PanelOrganizeSubfolder As System.Windows.Forms.Panel
    Friend WithEvents LabelOrganizeSubfolder As System.Windows.Forms.Label
    Friend WithEvents ButtonOrganizeInclude As System.Windows.Forms.Button
    Friend WithEvents ButtonOrganizeExclude As System.Windows.Forms.Button
    Friend WithEvents PanelOrganizeTop As System.Windows.Forms.Panel
    Friend WithEvents LabelOrganize As System.Windows.Forms.Label
    Friend WithEvents ButtonOrganize As System.Windows.Forms.Button
    Friend WithEvents ButtonUndoLastExclusion As System.Windows.Forms.Button
    Friend WithEvents TextBoxShortcut As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxFastShortcut As System.Windows.Forms.CheckBox

End Class
