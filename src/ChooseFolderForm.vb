''' <summary>
''' Shows a searchable list of folders from a cFolders collection and raises FolderChosen when the
''' user picks one; in organize mode it instead lets the user include and exclude folders by
''' checking rows. Typing in the search box runs filterList, which applies the filter to Folders,
''' rebuilds the rows through populateList, and may return a folder whose shortcut matches; that
''' folder is chosen and the dialog closes at once. Every handler turns a list row back into a
''' folder with Folders.GetItemAtIndex, using the ExclusionApplied value the constructor picks from
''' the mode. Shortcuts are edited in place by laying TextBoxShortcut, and sometimes
''' CheckBoxFastShortcut, over the clicked cell; TextBoxShortcut_LostFocus commits or cancels that
''' edit and is called from every event that should end it. Collapsible option panels are animated
''' by cPanelResizeTimer objects, and form bounds, column widths and option choices are kept in
''' My.Settings.
''' </summary>
Public Class ChooseFolderForm

    'folder chosen
    Friend Event FolderChosen(ByVal folderchosen As cFolder)

#Region "Variables Lists and enums"

    ''' <summary>
    ''' The folder collection shown in the list. Row indexes are turned back into its folders
    ''' through GetItemAtIndex, so the list is rebuilt whenever this collection or its filter
    ''' changes. ButtonRefreshList_Click replaces it with a new collection.
    ''' </summary>
    Private Folders As cFolders
    ''' <summary>
    ''' Folders changed by the latest exclude action, which ButtonUndoLastExclusion_Click includes
    ''' again. Each new exclude clears or replaces this list first, so only one step can be undone.
    ''' </summary>
    Private LastExcludedFolders As New List(Of cFolder)

    ''' <summary>
    ''' Folders changed by the latest include action in organize mode. Undo excludes them again only
    ''' when LastExcludedFolders is empty, which is why each include clears that list and each
    ''' exclude clears this one.
    ''' </summary>
    Private LastIncludedFolders As New List(Of cFolder)
    ''' <summary>
    ''' The mode passed to New. 0 selects a folder, -1 organizes, and ModeChooseFolderAfterSending
    ''' has its own title. Any other positive value is the format argument of the plural title.
    ''' </summary>
    Private mMode As Integer
    ''' <summary>
    ''' Width the right options panel slides out to. It is taken from the designer width in New
    ''' before the panel may be collapsed to 0.
    ''' </summary>
    Private PanelRightStandardWidth = 184
    ''' <summary>
    ''' Share of the list's client width given to the shortcut column when it is shown again or in
    ''' organize mode; for a 600-pixel list that is 60.
    ''' </summary>
    Private Const ColumnShortcutWidthFactor As Single = 0.1
    ''' <summary>
    ''' Half of the list client width.
    ''' </summary>
    Private Const ColumnPathWidthFactor As Single = 0.5
    ''' <summary>
    ''' Passed to every GetItemAtIndex call. It is NotExcluded in the picking modes and
    ''' IgoreExcluded in organize mode, matching populateList: the picking modes skip excluded
    ''' folders, while organize mode keeps them as unchecked rows.
    ''' </summary>
    Private ExclusionApplied As cFolders.ExclusionApplied

#End Region

#Region "Enums"
    ''' <summary>
    ''' Organize mode is negative so that the many mMode &gt;= ModeSelectFolder tests select every
    ''' other mode. The after-sending value is positive, which is why several tests exclude it by
    ''' name.
    ''' </summary>
    Public Enum ChooseFolderFormMode
        ModeSelectFolder = 0
        ModeOrganizeFolders = -1
        ModeChooseFolderAfterSending = 9999999
    End Enum

#End Region

    ''' <summary>
    ''' Builds the form for one mode. It restores saved bounds, sets the title, icon and list
    ''' behavior for the mode, and fills the list from folders if given. It then sets the texts and
    ''' the open or collapsed height of each option panel from My.Settings.
    ''' </summary>
    Public Sub New(Optional ByVal mode As Integer = 0, Optional ByVal folders As cFolders = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        If My.Settings.ChooseFolderFormBounds.X <> My.Settings.SettingInvalidInteger Then
            ' Saved bounds are applied only when the handler reports the rectangle visible on
            ' screen; otherwise the designer's start position stays.
            Dim handler As New cFormVisibilityHandler

            If handler.RectangleVisibleOnScreen(My.Settings.ChooseFolderFormBounds) = True Then
                ' StartPosition has to be Manual, or the form's default start position overrides
                ' these bounds when it is shown.
                Me.StartPosition = FormStartPosition.Manual
                Me.Bounds = My.Settings.ChooseFolderFormBounds
            End If

        End If

        mMode = mode

        ' Captured before the panel may be collapsed to width 0 below, so ButtonMoreOptions_Click
        ' can later slide it back to the designer width.
        PanelRightStandardWidth = PanelRight.Width

        ' ModeChooseFolderAfterSending is listed before Case Is > 0 because it is also positive
        ' and Select Case takes the first matching case.
        Select Case mMode
            Case ChooseFolderFormMode.ModeSelectFolder
                Me.Icon = My.Resources.ResourcesIconFiles.FolderNormal
                Me.Text = cLanguageManager.getRMValue("ChooseFolder_ToGoTo")

                ExclusionApplied = cFolders.ExclusionApplied.NotExcluded
            Case ChooseFolderFormMode.ModeChooseFolderAfterSending
                Me.Icon = My.Resources.ResourcesIconFiles.FolderMove
                Me.Text = cLanguageManager.getRMValue("ChooseFolder_ToMoveMailAfterSending")

                ExclusionApplied = cFolders.ExclusionApplied.NotExcluded

            ' Any other positive mode: mode 3 gives the Choose_FolderToMove_Plural text formatted
            ' with 3, while mode 1 uses the singular text. IIf evaluates both branches, so the
            ' plural string is formatted even for mode 1.
            Case Is > 0
                Me.Icon = My.Resources.ResourcesIconFiles.FolderMove
                Me.Text = IIf(mode = 1, cLanguageManager.getRMValue("Choose_FolderToMove"), String.Format(cLanguageManager.getRMValue("Choose_FolderToMove_Plural"), mode))
                ExclusionApplied = cFolders.ExclusionApplied.NotExcluded
            ' Organize mode turns the list into a multi-select check list in which a checked row
            ' means the folder is included. It also hides the options toggle and the
            ' show/hide-columns panel.
            Case ChooseFolderFormMode.ModeOrganizeFolders
                Me.Icon = My.Resources.ResourcesIconFiles.Options
                Me.Text = cLanguageManager.getRMValue("OrganizeFolders_FormName")
                Me.ListViewFolders.MultiSelect = True
                Me.ListViewFolders.CheckBoxes = True
                Me.ButtonMoreOptions.Visible = False
                Me.PanelShowHide.Visible = False


                ExclusionApplied = cFolders.ExclusionApplied.IgoreExcluded

        End Select


        ' In every mode except organize and after-sending, the list is single-select without
        ' checkboxes, and the right panel starts open or collapsed according to
        ' ChooseFolderShowOptions. In after-sending mode none of these properties is set here.
        If mMode >= ChooseFolderFormMode.ModeSelectFolder _
            And mMode <> ChooseFolderFormMode.ModeChooseFolderAfterSending Then

            Me.ListViewFolders.MultiSelect = False
            Me.ListViewFolders.CheckBoxes = False
            Me.PanelShowHide.Visible = True

            Me.ButtonMoreOptions.Visible = True
            Me.ButtonMoreOptions.Image = IIf(My.Settings.ChooseFolderShowOptions, My.Resources.ResourcesIconFiles.lock_open_24, My.Resources.ResourcesIconFiles.lock_24)
            If My.Settings.ChooseFolderShowOptions = False Then
                Me.PanelRight.Width = 0
            End If

            ' Fits the path column into the space the other columns leave at the starting size.
            ' widthstart is still 0, so the non-proportional branch runs.
            ResizeColumnWidthsAfterResizingForm(Nothing, Nothing)

        End If

        Me.ColumnHeaderFolder.Text = cLanguageManager.getRMValue("ChooseFolder_Header_Folder")
        Me.ColumnHeaderPath.Text = cLanguageManager.getRMValue("ChooseFolder_Header_Path")
        Me.ColumnHeaderShortcut.Text = cLanguageManager.getRMValue("ChooseFolder_Header_Shortcut")

        ' Without a folder collection the list stays empty. ClearFilter drops any filter left on
        ' the collection, and the first row is preselected so Enter works right away.
        If folders IsNot Nothing Then
            Me.Folders = folders
            Me.Folders.ClearFilter()
            Me.populateList(Me.Folders)
            If Me.ListViewFolders.Items.Count > 0 Then
                Me.ListViewFolders.Items(0).Selected = True
            End If

        End If

        ' Keeps the selected row highlighted while focus is in the search box.
        Me.ListViewFolders.HideSelection = False

        Me.CheckBoxFastShortcut.Text = cLanguageManager.getRMValue("ChooseFolder_CheckBoxFastShortcutText")
        Me.TextBoxShortcut.Text = ""
        Me.CancelEdit = False
        Me.inEditMode = False

        ' populateList has already attached ItemChecked, so it is removed here and attached again
        ' below, leaving exactly one subscription. In VB, removing a handler that is not attached
        ' does nothing.
        Try
            RemoveHandler ListViewFolders.ItemChecked, AddressOf ListViewFolders_ItemChecked
        Catch ex As Exception
            cDebug.Debug("ChooseFolderForm.New: could not remove handler 'ItemChecked'")
        End Try


        ' Reading the list's Handle creates the window if needed, so the listener can subclass it.
        ' Mono's Control.FromHandle fails on a subclassed handle (the message loop then ends), and its
        ' list view scrolls without WM_HSCROLL/WM_VSCROLL, so there is no listener under Mono.
        If Type.GetType("Mono.Runtime") Is Nothing Then scrollListener = New MyScrollListener(Me.ListViewFolders)
        AddHandler ListViewFolders.ItemChecked, AddressOf ListViewFolders_ItemChecked
        ' Creates the animation timers the panel toggle buttons use; they exist before any of
        ' those buttons can be clicked.
        InitiateResizeTimers()

        Me.LabelSearch.Text = cLanguageManager.getRMValue("ChooseFolder_LabelSearch")
        Me.CheckBoxFull.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonFullPath")
        Me.CheckBoxFull.Checked = My.Settings.SettingSearchAlsoFullPathNames
        Me.CheckBoxExact.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonExact")
        Me.CheckBoxExact.Checked = My.Settings.SettingSearchExactString
        ' Each collapsible panel either opens to the full height cPanelResizeTimer computes or
        ' shrinks to its header strip, leaving only the toggle button visible. The arrow image
        ' shows which state it is in.
        If My.Settings.ChooseFolderShowSearchPanel = True Then
            Me.ButtonSearch.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            Me.PanelSearchInternal.Height = cPanelResizeTimer.GetMaxHeigthForPanel(Me.PanelSearchInternal)
        Else
            Me.ButtonSearch.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            Me.PanelSearchInternal.Height = Me.PanelSearchTop.Height
        End If

        ' The exclude panel shows in every mode except organize, after-sending included.
        Me.PanelExclude.Visible = mMode >= ChooseFolderFormMode.ModeSelectFolder

        Me.LabelExclusion.Text = cLanguageManager.getRMValue("ChooseFolder_LabelExclusion")
        Me.ButtonExcludeSelectedFolder.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonExclude")

        Me.ButtonUndoLastExclusion.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonExclude_Undo")
        Me.ButtonUndoLastExclusion.Visible = False

        ' The undo button was just hidden, so the open height is the header plus the exclude
        ' button only.
        If My.Settings.ChooseFolderShowExcludePanel = True Then
            Me.ButtonExclude.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            Me.PanelExcludeInternal.Height = Me.PanelExcludeTop.Height + Me.ButtonExcludeSelectedFolder.Height + IIf(Me.ButtonUndoLastExclusion.Visible, Me.ButtonUndoLastExclusion.Height, 0)
        Else
            Me.ButtonExclude.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            Me.PanelExcludeInternal.Height = Me.PanelExcludeTop.Height
        End If

        ' The move panel appears only for positive modes other than after-sending. With And, both
        ' comparisons are always evaluated.
        Me.PanelMove.Visible = mMode > 0 And mMode <> ChooseFolderFormMode.ModeChooseFolderAfterSending

        ' mode = 1 picks the singular wording. Any other value, 0 and -1 included, gets the plural
        ' text, although the panel is hidden in those modes.
        Me.LabelMove.Text = IIf(mode = 1, cLanguageManager.getRMValue("ChooseFolder_LabelMove"), cLanguageManager.getRMValue("ChooseFolder_LabelMove_Plural"))
        Me.CheckBoxRead.Text = IIf(mode = 1, cLanguageManager.getRMValue("ChooseFolder_ButtonUnread"), cLanguageManager.getRMValue("ChooseFolder_ButtonUnread_Plural"))
        Me.CheckBoxRead.Checked = My.Settings.SettingMailMarkAsRead

        ' GotoFolderAfterMove is reset on every open, so the checkbox starts unchecked whatever
        ' was chosen last time.
        My.Settings.GotoFolderAfterMove = False
        Me.CheckBoxGotoAfterMove.Text = cLanguageManager.getRMValue("ChooseFolder_GotoFolderAfterMove")
        Me.CheckBoxGotoAfterMove.Checked = My.Settings.GotoFolderAfterMove
        If My.Settings.ChooseFolderShowMovePanel = True Then
            Me.ButtonMove.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            Me.PanelMoveInternal.Height = cPanelResizeTimer.GetMaxHeigthForPanel(Me.PanelMoveInternal)
        Else
            Me.ButtonMove.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            Me.PanelMoveInternal.Height = Me.PanelMoveTop.Height
        End If

        Me.LabelShowColumns.Text = cLanguageManager.getRMValue("ChooseFolder_LabelShowColumns")
        Me.ButtonShowHideShortcuts.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonShowHideShortcuts")
        Me.ButtonShowHideFullPathNames.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonShowHideFullPathNames")
        If My.Settings.ChooseFolderShowShowHidePanel = True Then
            Me.ButtonShowHide.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            Me.PanelShowHideInternal.Height = cPanelResizeTimer.GetMaxHeigthForPanel(Me.PanelShowHideInternal)
        Else
            Me.ButtonShowHide.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            Me.PanelShowHideInternal.Height = Me.PanelShowHideTop.Height
        End If


        Me.PanelOrganize.Visible = mMode = ChooseFolderFormMode.ModeOrganizeFolders
        Me.LabelOrganize.Text = cLanguageManager.getRMValue("ChooseFolder_LabelOrganize")
        Me.LabelOrganizeSubfolder.Text = cLanguageManager.getRMValue("ChooseFolder_LabelOrganizeSubfolder")
        Me.LabelOrganizeUndo.Text = cLanguageManager.getRMValue("ChooseFolder_LabelOrganizeUndo")
        Me.ButtonOrganizeUndoLastExclusion.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeUndoLastExclusion")
        If My.Settings.ChooseFolderShowOrganizePanel = True Then
            Me.ButtonOrganize.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            Me.PanelOrganizeInternal.Height = cPanelResizeTimer.GetMaxHeigthForPanel(Me.PanelOrganizeInternal)
        Else
            Me.ButtonOrganize.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            Me.PanelOrganizeInternal.Height = Me.PanelOrganizeTop.Height
        End If
        ' Nothing has been changed yet in this session, so organize undo starts disabled.
        Me.ButtonOrganizeUndoLastExclusion.Enabled = False

        ' Sets the organize buttons' enabled state and texts for the preselected row; in other
        ' modes it only clears the shortcut highlight.
        Me.ListViewFolders_SelectedIndexChanged(Nothing, Nothing)

        Me.ButtonRefreshList.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonRefresh")

    End Sub


    ''' <summary>
    ''' Moves focus to the search box each time the form is activated, so typing filters at once.
    ''' </summary>
    Private Sub ChooseFolderForm_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        Me.TextBoxChooseFolder.Focus()
    End Sub


    ''' <summary>
    ''' Saved column widths apply in the picking modes. Organize mode splits the client width 0.4,
    ''' 0.1 and 0.5, so 600 pixels give 240, 60 and 300. ColumnWidthChangingAllowed is off
    ''' meanwhile, because each width change raises the column-width events, which would refit the
    ''' columns between the three assignments. Nothing is restored while the saved folder width
    ''' equals SettingInvalidInteger.
    ''' </summary>
    Private Sub ChooseFolderForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Settings.ChooseFolderColumnFolderWidth <> My.Settings.SettingInvalidInteger Then
            ColumnWidthChangingAllowed = False
            Me.ColumnHeaderFolder.Width = IIf(Me.mMode >= ChooseFolderFormMode.ModeSelectFolder, My.Settings.ChooseFolderColumnFolderWidth, Me.ListViewFolders.ClientSize.Width * 0.4F)
            Me.ColumnHeaderShortcut.Width = IIf(Me.mMode >= ChooseFolderFormMode.ModeSelectFolder, My.Settings.ChooseFolderColumnShortcutWidth, Me.ListViewFolders.ClientSize.Width * ColumnShortcutWidthFactor)
            Me.ColumnHeaderPath.Width = IIf(Me.mMode >= ChooseFolderFormMode.ModeSelectFolder, My.Settings.ChooseFolderColumnPathWidth, Me.ListViewFolders.ClientSize.Width * ColumnPathWidthFactor)
            ColumnWidthChangingAllowed = True

        End If
        ' Refits the path column to the current client width after the widths above are set.
        Me.ResizeColumnWidthsAfterResizingForm(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Bounds are saved in every mode. Column widths are saved only in the picking modes, so the
    ''' proportional organize layout never overwrites the user's widths. Save writes the settings at
    ''' once.
    ''' </summary>
    Private Sub ChooseFolderForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.ChooseFolderFormBounds = Me.Bounds

        If mMode >= ChooseFolderFormMode.ModeSelectFolder Then
            My.Settings.ChooseFolderColumnFolderWidth = Me.ColumnHeaderFolder.Width
            My.Settings.ChooseFolderColumnPathWidth = Me.ColumnHeaderPath.Width
            My.Settings.ChooseFolderColumnShortcutWidth = Me.ColumnHeaderShortcut.Width
        End If

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Watches the list view's native window for scroll messages, so an open shortcut editor is
    ''' committed before the row moves out from under it. It stays Nothing under Mono.
    ''' </summary>
    Private WithEvents scrollListener As MyScrollListener
    ''' <summary>
    ''' Ends the in-place shortcut edit. It is called on real focus loss and directly from Enter,
    ''' Escape, scrolling, resizing, column dragging and clicks elsewhere. The change is written
    ''' only while inEditMode is set and CancelEdit is clear; both flags are then reset, so a second
    ''' call does nothing.
    ''' </summary>
    Private Sub TextBoxShortcut_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxShortcut.LostFocus, CheckBoxFastShortcut.LostFocus
        Dim folder As cFolder

        cDebug.Debug("TextBoxShortcut_LostFocus.Start:  in Edit Mode = " & inEditMode & " Cancel Edit = " & CancelEdit)

        ' Focus moved between the text box and its checkbox, so the edit is still in progress.
        If sender Is TextBoxShortcut And CheckBoxFastShortcut.Focused Then
            Exit Sub
        End If

        If sender Is CheckBoxFastShortcut And TextBoxShortcut.Focused Then
            Exit Sub
        End If

        Me.TextBoxShortcut.Hide()
        Me.CheckBoxFastShortcut.Hide()

        ' An empty trimmed text clears the folder's shortcut.
        Dim txt As String = Trim(TextBoxShortcut.Text)

        If inEditMode And CancelEdit = False Then
            ' The cell uses the same fast-shortcut suffix as populateList, so the row looks the
            ' same after the next rebuild. With fast shortcuts disabled the plain text is shown
            ' even if the checkbox is ticked.
            If txt <> "" And My.Settings.EnableFastShortcut = True And CheckBoxFastShortcut.Checked = True Then
                ListViewFolders.Items(iRow).SubItems(iCol).Text = txt & " (" & cLanguageManager.getRMValue("ChooseFolder_CheckBoxFastShortcutText") & ")"
            Else
                ListViewFolders.Items(iRow).SubItems(iCol).Text = txt
            End If
            ' iRow was stored when the editor opened. The folder is looked up through the same
            ' index mapping the list was built with, then saved to disk at once.
            folder = Me.Folders.GetItemAtIndex(iRow, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)
            If folder Is Nothing = False Then
                folder.Shortcut() = txt
                ' The fast flag is written only while the feature is enabled, so with it disabled
                ' a folder keeps its earlier flag.
                If My.Settings.EnableFastShortcut Then folder.FastShortcut() = CheckBoxFastShortcut.Checked
                cDebug.Debug("ChooseFolderForm.TextBoxShortcut_LostFocus: assign this shortcut to '" & folder.Name & "' FastShortcut = " & folder.FastShortcut)
                cFolderHandler.SaveFolderToDisk(folder)
            End If


        End If
        CancelEdit = False
        inEditMode = False


    End Sub

    ''' <summary>
    ''' Attaches Control_MouseDown to every control below parentCtr, descending recursively through
    ''' containers, so a mouse press anywhere on the form can end a shortcut edit.
    ''' </summary>
    Private Sub MouseDownSetting(ByVal parentCtr As Control)
        Dim ctr As Control
        For Each ctr In parentCtr.Controls
            AddHandler ctr.MouseDown, AddressOf Control_MouseDown
            MouseDownSetting(ctr)
        Next
    End Sub

    ''' <summary>
    ''' Scrolling would leave the editor over the wrong row, so the edit is committed first.
    ''' </summary>
    Private Sub ScrollListener_Scrolled(sender As Object, e As System.EventArgs) Handles scrollListener.Scrolled


        If inEditMode Then TextBoxShortcut_LostFocus(sender, e)

    End Sub

    ''' <summary>
    ''' Presses on the list or on the editor controls are ignored, because they either open a new
    ''' edit or belong to the current one.
    ''' </summary>
    Private Sub Control_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If inEditMode = True And sender IsNot ListViewFolders And sender IsNot TextBoxShortcut And sender IsNot CheckBoxFastShortcut Then TextBoxShortcut_LostFocus(sender, e)

    End Sub


    ''' <summary>
    ''' Row and column of the cell being edited, and the width given to the editor. They are kept
    ''' from the click that opens the editor until TextBoxShortcut_LostFocus commits it.
    ''' </summary>
    Dim iRow As Integer
    Dim iCol As Integer
    Dim iWidth As Integer

    ''' <summary>
    ''' Escape sets CancelEdit so the next commit discards the text. inEditMode is True only while
    ''' the editor is shown.
    ''' </summary>
    Dim CancelEdit As Boolean
    Dim inEditMode As Boolean = False
    Dim setfocus As Boolean = True

    ''' <summary>
    ''' Opens the in-place editor when a click lands in the shortcut column; a click anywhere else
    ''' ends any open edit. The loop finds the clicked column by comparing the click x with each
    ''' sub-item's bounds. If no column matches, iCol ends one past the last sub-item, which is
    ''' never the shortcut column.
    ''' </summary>
    Private Sub ListViewFolder_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListViewFolders.MouseClick

        Dim info As ListViewHitTestInfo = Me.ListViewFolders.HitTest(e.X, e.Y)
        If info Is Nothing = False AndAlso info.Item IsNot Nothing AndAlso info.Item.SubItems IsNot Nothing Then

            With Me
                inEditMode = False
                CancelEdit = False

                For iCol = 0 To info.Item.SubItems.Count - 1
                    If info.Item.SubItems(iCol).Bounds.Left <= e.X Then
                        ' Column 0's Bounds cover the whole row, so its right edge is taken from
                        ' the left edge of sub-item 1, which is also the editor width.
                        If iCol = 0 And info.Item.SubItems.Count > 1 Then
                            If e.X <= info.Item.SubItems(1).Bounds.Left Then
                                iWidth = info.Item.SubItems(1).Bounds.Left
                                Exit For
                            End If
                        ElseIf e.X <= info.Item.SubItems(iCol).Bounds.Right Then
                            iWidth = info.Item.SubItems(iCol).Bounds.Width
                            Exit For
                        End If
                    End If
                    inEditMode = False
                    ListViewFolders.Focus()
                Next
                ' A click in any other column goes through the commit path instead of opening a
                ' new edit.
                If iCol <> ColumnHeaderShortcut.Index Then
                    TextBoxShortcut_LostFocus(sender, Nothing)
                    Exit Sub
                End If
                iRow = info.Item.Index

                ' The fast checkbox sits beside the text box only if the feature is on and the
                ' cell is at least 1.5 checkbox widths wide; with an 80-pixel checkbox the cell
                ' needs 120 pixels.
                Dim fullWidth As Boolean = My.Settings.EnableFastShortcut And iWidth >= 1.5 * CheckBoxFastShortcut.Width
                Dim ctl As TextBox = TextBoxShortcut


                ' a row partly below the visible area is scrolled into view
                If Me.ListViewFolders.Top + info.SubItem.Bounds.Top + info.Item.Bounds.Height > ListViewFolders.Top + ListViewFolders.ClientSize.Height Then
                    Try
                        ' Scrolls down by one row. Any exception here is ignored and the editor is
                        ' placed anyway.
                        ListViewFolders.TopItem = ListViewFolders.Items(ListViewFolders.TopItem.Index + 1)
                    Catch ex As Exception

                    End Try


                End If

                ' Editor coordinates are form-relative: the list's own position plus the sub-item
                ' bounds, inset by 3 pixels.
                If Not fullWidth Then
                    ctl.Left = Me.ListViewFolders.Left + info.SubItem.Bounds.Left + 3
                    ctl.Top = Me.ListViewFolders.Top + info.SubItem.Bounds.Top
                    ctl.Width = iWidth
                    ctl.Height = info.Item.Bounds.Height
                    ' A cell scrolled partly off the left edge has a negative Left. The editor is
                    ' pinned to the list's left edge and narrowed by that amount, so Left -30 and
                    ' width 100 give a 72-pixel editor.
                    If ctl.Left < Me.ListViewFolders.Left Then
                        ctl.Left = Me.ListViewFolders.Left + 1
                        ctl.Width = iWidth + info.SubItem.Bounds.Left + 2
                    End If
                    ' A cell cut off at the right is shortened so the editor ends at the list's
                    ' client edge plus 3 pixels.
                    If ctl.Left + ctl.Width > Me.ListViewFolders.Left + Me.ListViewFolders.ClientSize.Width Then
                        ctl.Width = Me.ListViewFolders.Left + Me.ListViewFolders.ClientSize.Width - ctl.Left + 3
                    End If
                Else
                    ' Same placement with room for the checkbox. The text box gets the cell width
                    ' minus the checkbox width, and the checkbox is centered vertically on the row
                    ' right after the text box; the left and right clamps below move it along.
                    ctl.Left = Me.ListViewFolders.Left + info.SubItem.Bounds.Left + 3
                    ctl.Top = Me.ListViewFolders.Top + info.SubItem.Bounds.Top
                    ctl.Width = iWidth - CheckBoxFastShortcut.Width
                    ctl.Height = info.Item.Bounds.Height
                    CheckBoxFastShortcut.Top = ctl.Top + ctl.Height / 2 - CheckBoxFastShortcut.Height / 2
                    CheckBoxFastShortcut.Left = ctl.Left + ctl.Width
                    If ctl.Left < Me.ListViewFolders.Left Then
                        ctl.Left = Me.ListViewFolders.Left + 1
                        ctl.Width = iWidth + info.SubItem.Bounds.Left + 2 - CheckBoxFastShortcut.Width
                        CheckBoxFastShortcut.Left = ctl.Left + ctl.Width
                    End If
                    If ctl.Left + ctl.Width > Me.ListViewFolders.Left + Me.ListViewFolders.ClientSize.Width Then
                        ctl.Width = Me.ListViewFolders.Left + Me.ListViewFolders.ClientSize.Width - ctl.Left - CheckBoxFastShortcut.Width + 3
                        CheckBoxFastShortcut.Left = ctl.Left + ctl.Width
                    End If
                End If
                Dim fol As cFolder
                fol = Me.Folders.GetItemAtIndex(iRow, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)
                ' The editor starts with the raw shortcut, without the fast suffix shown in the
                ' cell.
                ctl.Text = fol.Shortcut()

                ctl.BringToFront()
                If fullWidth Then
                    CheckBoxFastShortcut.Checked = fol.FastShortcut
                    CheckBoxFastShortcut.BringToFront()
                    CheckBoxFastShortcut.Show()
                End If
                ctl.Show()
                ctl.Focus()
                ' Selecting all lets typing replace the old shortcut.
                ctl.SelectAll()
                ctl = Nothing
                CancelEdit = False
                ' inEditMode is set only after the editor has focus, so LostFocus calls raised
                ' while setting it up find no edit to commit.
                inEditMode = True
            End With

        End If

    End Sub

    ''' <summary>
    ''' Enter commits and Escape cancels the edit; both are marked handled so the text box does not
    ''' process the key itself. The form's KeyDown ignores Escape while inEditMode is True, so
    ''' Escape closes only the editor.
    ''' </summary>
    Private Sub TextBoxShortcut_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxShortcut.KeyPress

        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                CancelEdit = False
                e.Handled = True
                TextBoxShortcut_LostFocus(sender, e)
            Case ChrW(Keys.Escape)
                CancelEdit = True
                e.Handled = True
                TextBoxShortcut_LostFocus(sender, e)
        End Select

    End Sub

    ''' <summary>
    ''' Column widths and list client width captured at ResizeBegin. widthstart 0 means no drag
    ''' resize is in progress.
    ''' </summary>
    Private columnWidthsAtResizeStart(2) As Integer
    Dim widthstart As Integer
    Dim widthRatio As Double

#Region "Change Resize"
    ''' <summary>
    ''' The search box follows the list width but never exceeds the inner width of its panel.
    ''' </summary>
    Private Sub ListViewFolders_Resize(sender As Object, e As System.EventArgs) Handles ListViewFolders.Resize
        TextBoxChooseFolder.Width = Math.Min(Me.ListViewFolders.Width, PanelTextBox.ClientSize.Width - PanelTextBox.Padding.Right - PanelTextBox.Padding.Left)
    End Sub

    ''' <summary>
    ''' At the start of a drag resize, any open edit is committed and the widths are snapshotted.
    ''' Each Resize event then scales from the same base, so rounding does not compound.
    ''' </summary>
    Private Sub BeginResizingForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        TextBoxShortcut_LostFocus(sender, e)
        widthstart = Me.ListViewFolders.ClientSize.Width
        For ix As Integer = 0 To 2
            columnWidthsAtResizeStart(ix) = Me.ListViewFolders.Columns(ix).Width
        Next

    End Sub
    ''' <summary>
    ''' widthstart is cleared first so the final call takes the fill branch, which absorbs rounding
    ''' left by the proportional scaling.
    ''' </summary>
    Private Sub EndResizingForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        widthstart = 0
        ResizeColumnWidthsAfterResizingForm(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Off while this code sets column widths itself, so the ColumnWidthChanged and
    ''' ColumnWidthChanging handlers do not call back into the resize logic.
    ''' </summary>
    Private ColumnWidthChangingAllowed As Boolean = True


    ''' <summary>
    ''' Uses one of two layouts. During a drag resize every column scales by the ratio of client
    ''' widths. Otherwise folder and shortcut keep their widths and the path column takes what is
    ''' left, with shortcut and then folder shrinking if the list is too narrow.
    ''' </summary>
    Private Sub ResizeColumnWidthsAfterResizingForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ColumnWidthChangingAllowed = False

        If widthstart > 0 Then

            ' For a start width of 600 and a current width of 900 the ratio is 1.5, so widths 200,
            ' 60 and 340 become 300, 90 and 510.
            widthRatio = Me.ListViewFolders.ClientSize.Width / widthstart
            cDebug.Debug(widthRatio)

            For ix As Integer = 0 To 2
                Me.ListViewFolders.Columns(ix).Width = columnWidthsAtResizeStart(ix) * widthRatio
            Next

        Else

            ' With client width 500, folder 200 and shortcut 60, the path column gets 240. At 220
            ' the path gets 0 and the shortcut 20; at 150 the shortcut drops to 0 and the folder
            ' to 150.
            Me.ColumnHeaderPath.Width = Math.Max(Me.ListViewFolders.ClientSize.Width - Me.ColumnHeaderFolder.Width - Me.ColumnHeaderShortcut.Width, 0)
            If Me.ListViewFolders.ClientSize.Width < Me.ColumnHeaderFolder.Width + Me.ColumnHeaderShortcut.Width Then
                Me.ColumnHeaderShortcut.Width = Math.Max(Me.ListViewFolders.ClientSize.Width - Me.ColumnHeaderFolder.Width, 0)
            End If
            If Me.ListViewFolders.ClientSize.Width < Me.ColumnHeaderFolder.Width Then
                Me.ColumnHeaderFolder.Width = Me.ListViewFolders.ClientSize.Width
            End If
        End If

        ColumnWidthChangingAllowed = True

    End Sub

    ''' <summary>
    ''' A user's column drag refits the other columns; this is skipped while the form itself sets
    ''' widths.
    ''' </summary>
    Private Sub ListViewFolders_ColumnWidthChanged(sender As System.Object, e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles ListViewFolders.ColumnWidthChanged

        If ColumnWidthChangingAllowed Then ResizeColumnWidthsAfterResizingForm(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Dragging a column border ends an open edit, because the editor would no longer line up with
    ''' its cell.
    ''' </summary>
    Private Sub ListViewFolders_ColumnWidthChanging(sender As System.Object, e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles ListViewFolders.ColumnWidthChanging
        If inEditMode Then
            TextBoxShortcut_LostFocus(sender, e)
            cDebug.Debug("ListViewFolders_ColumnWidthChanging: Shortcut edit mode stopped")
        End If

        If ColumnWidthChangingAllowed Then ResizeColumnWidthsAfterResizingForm(Nothing, Nothing)

    End Sub
#End Region

#Region "populate and filter listbox"
    ''' <summary>
    ''' Rebuilds all rows from fo. Picking modes show only folders that are neither filtered nor
    ''' excluded; organize mode keeps excluded folders too and checks the rows of included ones.
    ''' Each row holds name, shortcut with optional fast suffix, folder path and EntryID. All rows
    ''' are added with one AddRange.
    ''' </summary>
    Private Sub populateList(fo As cFolders)

        Dim folder As cFolder
        Dim fo_array() As ListViewItem  ' Rows to add; trimmed to the number added after the loop

        Dim folderitem As ListViewItem
        Dim i As Integer


        Try
            ' Detached while rows are rebuilt, so check states set on new items are not written
            ' back as exclusions by ListViewFolders_ItemChecked. It is attached again after
            ' AddRange.
            RemoveHandler ListViewFolders.ItemChecked, AddressOf ListViewFolders_ItemChecked
        Catch ex As Exception
            cDebug.Debug("ChooseFolderForm.populateList: could not remove handler 'ItemChecked'")
        End Try

        Me.ListViewFolders.Items.Clear()

        If fo Is Nothing Then
            cDebug.Debug("ChooseFolderForm.populateList: no folders to populate list available")
            Exit Sub
        End If

        If fo.Count = 0 Then
            cDebug.Debug("ChooseFolderForm.populateList: no folders to populate list available")
            Exit Sub
        End If

        ' Sized for every folder; ReDim Preserve below trims it to the rows actually built.
        ReDim fo_array(0 To fo.Count - 1)
        i = 0
        For Each folder In fo

            If mMode >= ChooseFolderFormMode.ModeSelectFolder Then
                If folder.Filtered = False And folder.Excluded = False Then
                    folderitem = New ListViewItem(folder.Name.ToString)
                    folderitem.SubItems.Add(IIf(folder.Shortcut <> "", folder.Shortcut & IIf(My.Settings.EnableFastShortcut And folder.FastShortcut, " (" & cLanguageManager.getRMValue("ChooseFolder_CheckBoxFastShortcutText") & ")", ""), ""))
                    folderitem.SubItems.Add(folder.FolderPath.ToString)
                    folderitem.SubItems.Add(folder.EntryID.ToString)
                    fo_array(i) = folderitem
                    i += 1
                End If
            Else
                If folder.Filtered = False Then

                    folderitem = New ListViewItem(folder.Name.ToString)
                    folderitem.SubItems.Add(IIf(folder.Shortcut <> "", folder.Shortcut & IIf(My.Settings.EnableFastShortcut And folder.FastShortcut, " (" & cLanguageManager.getRMValue("ChooseFolder_CheckBoxFastShortcutText") & ")", ""), ""))
                    folderitem.SubItems.Add(folder.FolderPath.ToString)
                    folderitem.SubItems.Add(folder.EntryID.ToString)
                    ' Checked means included, the inverse of Excluded.
                    folderitem.Checked = folder.Excluded = False
                    fo_array(i) = folderitem
                    i += 1
                End If

            End If
        Next

        ' When no row is built, 0 To -1 gives an empty array and AddRange adds nothing.
        ReDim Preserve fo_array(0 To i - 1)

        Me.ListViewFolders.Items.AddRange(fo_array)
        AddHandler ListViewFolders.ItemChecked, AddressOf ListViewFolders_ItemChecked
    End Sub

    ''' <summary>
    ''' Applies the search text to Folders, rebuilds the list, restores the previous selection by
    ''' folder identity, and looks for a folder whose shortcut equals the text. It returns that
    ''' folder when it may be chosen at once; otherwise it highlights the match and returns Nothing.
    ''' The caller closes the dialog on a non-Nothing result.
    ''' </summary>
    Private Function filterList(ByVal s As String) As cFolder
        Dim rowFolder As cFolder
        Dim ix As Integer

        ' Selection is remembered as folder objects rather than indexes, because the rebuild
        ' changes which row each folder lands in.
        Dim selecteditems As List(Of cFolder) = New List(Of cFolder)
        If Me.ListViewFolders.SelectedItems.Count > 0 Then
            For Each lvi As ListViewItem In Me.ListViewFolders.SelectedItems
                Dim sel As cFolder = Me.Folders.GetItemAtIndex(lvi.Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)
                If sel IsNot Nothing Then selecteditems.Add(sel)
            Next
        End If

        ' setFilter marks folders as Filtered, and populateList then leaves those rows out.
        Me.Folders.setFilter(s)

        populateList(Me.Folders)

        If Me.Folders Is Nothing Then Return Nothing
        For ix = 0 To Me.ListViewFolders.Items.Count - 1
            rowFolder = Me.Folders.GetItemAtIndex(ix, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)

            If selecteditems.Count > 0 Then
                For Each selectedFolder As cFolder In selecteditems
                    If rowFolder Is selectedFolder Then
                        Me.ListViewFolders.Items(ix).Selected = True
                    End If
                Next
            End If

            ' The shortcut has to equal the whole search text, so "ab" finds a folder with
            ' shortcut "ab" but not one with "abc".
            If s <> "" And rowFolder IsNot Nothing Then
                If rowFolder.Shortcut() = s Then


                    ' And binds tighter than Or, so the condition reads: the folder's fast flag
                    ' with fast shortcuts enabled, or fast handling for all shortcuts, and in
                    ' either case not organize mode.
                    If (rowFolder.FastShortcut And My.Settings.EnableFastShortcut Or My.Settings.EnableFastShortcutForAllShortcuts) And mMode <> ChooseFolderFormMode.ModeOrganizeFolders Then
                        ' using fast Shortcut or search in AppOptions

                        Return rowFolder
                    Else
                        ' A match that is not chosen at once is only marked: it is selected and
                        ' painted in highlight colors. HideSelection is turned on so the manual
                        ' colors are what shows, and ListViewFolders_SelectedIndexChanged removes
                        ' the paint on the next selection change.
                        Me.ListViewFolders.Items(ix).Selected = True
                        Me.ListViewFolders.Items(ix).BackColor = System.Drawing.SystemColors.Highlight
                        Me.ListViewFolders.Items(ix).ForeColor = System.Drawing.SystemColors.HighlightText
                        If My.Settings.SettingSearchExactString Then
                            ' With exact search the matched row is scrolled to the top.
                            Me.ListViewFolders.TopItem = Me.ListViewFolders.Items(ix)
                        End If
                        ShortcutChosen = ix
                        Me.ListViewFolders.HideSelection = True
                        Exit For
                    End If
                End If
            End If
            ' Reset for every row that does not end the loop, so ShortcutChosen keeps an index
            ' only when a match leaves through Exit For.
            ShortcutChosen = -1

        Next
        ' Ensures a row is selected whenever rows exist, so Enter always has a folder to pick.
        If Me.ListViewFolders.SelectedItems.Count = 0 And Me.ListViewFolders.Items.Count > 0 Then
            Me.ListViewFolders.Items(0).Selected = True
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Row painted by filterList for a shortcut match, or -1 for none.
    ''' </summary>
    Private ShortcutChosen As Integer = -1
    ''' <summary>
    ''' First removes the shortcut highlight; exceptions are ignored in case that row is gone after
    ''' a rebuild. In organize mode it counts, over the selected rows, checked rows that can be
    ''' excluded, unchecked rows that can be included, and excluded and included descendants. It
    ''' sets the four organize buttons from those counts: two checked rows and one unchecked give
    ''' Exclude in plural and Include in singular wording.
    ''' </summary>
    Private Sub ListViewFolders_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListViewFolders.SelectedIndexChanged

        If ShortcutChosen <> -1 Then
            Try
                Me.ListViewFolders.Items(ShortcutChosen).BackColor = System.Drawing.SystemColors.Window
                Me.ListViewFolders.Items(ShortcutChosen).ForeColor = System.Drawing.SystemColors.WindowText
            Catch ex As Exception

            End Try
            Me.ListViewFolders.HideSelection = False
            ShortcutChosen = -1
        End If

        If Me.mMode = ChooseFolderFormMode.ModeOrganizeFolders Then
            Dim checks As Integer = 0
            Dim unchecks As Integer = 0

            Dim excludedChildren As Integer = 0
            Dim includedChildren As Integer = 0

            For Each lvi As ListViewItem In Me.ListViewFolders.SelectedItems
                If lvi.Checked Then
                    unchecks += 1
                Else
                    checks += 1
                End If
                Dim folder As cFolder = Me.Folders.GetItemAtIndex(lvi.Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)
                Dim allchildren As List(Of cFolder)
                allchildren = Me.Folders.GetAllChildFolders(folder)
                For Each child As cFolder In allchildren
                    If child.Excluded = True Then
                        excludedChildren += 1
                    Else
                        includedChildren += 1
                    End If
                Next

            Next

            ButtonOrganizeInclude.Enabled = checks > 0
            ButtonOrganizeInclude.Text = IIf(checks = 1, cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeInclude"), cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeInclude_Plural"))

            ButtonOrganizeExclude.Enabled = unchecks > 0
            ButtonOrganizeExclude.Text = IIf(unchecks = 1, cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeExclude"), cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeExclude_Plural"))

            ButtonOrganizeIncludeSubfolders.Enabled = excludedChildren > 0
            ButtonOrganizeIncludeSubfolders.Text = IIf(excludedChildren = 1, cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeIncludeSubfolders"), cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeIncludeSubfolders_Plural"))

            ButtonOrganizeExcludeSubFolders.Enabled = includedChildren > 0
            ButtonOrganizeExcludeSubFolders.Text = IIf(includedChildren = 1, cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeExcludeSubfolders"), cLanguageManager.getRMValue("ChooseFolder_ButtonOrganizeExcludeSubfolders_Plural"))

        End If


    End Sub

    ''' <summary>
    ''' When focus enters the list, the selected row gets the focus rectangle and, if it lies below
    ''' the visible page, is scrolled to the bottom of the page. With 10 visible rows, top row 0 and
    ''' selected row 25, TopItem becomes row 16, so row 25 is the last row shown.
    ''' </summary>
    Private Sub ListViewFolders_Enter(sender As System.Object, e As System.EventArgs) Handles ListViewFolders.Enter

        Dim visibleRows As Integer = ListView_GetVisibleCount(Me.ListViewFolders.Handle)

        If mMode >= ChooseFolderFormMode.ModeSelectFolder Then

            For Each lvi As ListViewItem In Me.ListViewFolders.Items

                If lvi.Selected Then
                    Me.ListViewFolders.Items(lvi.Index).Focused = True

                    Try
                        If lvi.Index > Me.ListViewFolders.TopItem.Index + visibleRows Then
                            Me.ListViewFolders.TopItem = Me.ListViewFolders.Items(Math.Max(0, lvi.Index - visibleRows + 1))
                        End If
                    Catch ex As Exception

                    End Try

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' LVM_GETCOUNTPERPAGE asks a list view how many rows fit on one page.
    ''' </summary>
    Private Const LVM_FIRST As Integer = &H1000
    Private Const LVM_GETCOUNTPERPAGE As Long = LVM_FIRST + 40
    ''' <summary>
    ''' Win32 SendMessage in its ANSI form, used here only for the LVM_GETCOUNTPERPAGE query.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", EntryPoint:="SendMessageA", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    SetLastError:=True, ExactSpelling:=True)> _
Private Shared Function SendMessage(ByVal hwnd As IntPtr, _
ByVal wMsg As Integer, ByVal wParam As Integer, _
ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Asks the list view for its row count per page. With a 300-pixel client, top row at 0 and
    ''' rows 20 pixels high, the fallback gives 15.
    ''' </summary>
    Private Function ListView_GetVisibleCount(ByVal hwndlv As IntPtr) As Integer
        Dim nVisible As Integer = SendMessage(hwndlv, LVM_GETCOUNTPERPAGE, 0, 0)
        ' Mono's list view answers no LVM_ message (0), so the rows below the top one are counted.
        If nVisible = 0 AndAlso Me.ListViewFolders.TopItem IsNot Nothing Then nVisible = (Me.ListViewFolders.ClientSize.Height - Me.ListViewFolders.TopItem.Bounds.Top) \ Me.ListViewFolders.TopItem.Bounds.Height
        Return nVisible
    End Function

    ''' <summary>
    ''' Saves the option and re-runs the filter for a non-empty search, so the list reflects the new
    ''' option at once.
    ''' </summary>
    Private Sub CheckBoxFull_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxFull.CheckedChanged

        My.Settings.SettingSearchAlsoFullPathNames = CheckBoxFull.Checked

        If Me.TextBoxChooseFolder.Text <> "" Then filterList(Me.TextBoxChooseFolder.Text)

    End Sub
    ''' <summary>
    ''' Enter on the checkbox picks the current folder, as Enter in the search box does.
    ''' </summary>
    Private Sub CheckBoxFull_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CheckBoxFull.KeyDown
        e.Handled = CheckForReturn(e.KeyCode)
    End Sub

    Private Sub CheckBoxExact_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxExact.CheckedChanged

        My.Settings.SettingSearchExactString = CheckBoxExact.Checked

        If Me.TextBoxChooseFolder.Text <> "" Then filterList(Me.TextBoxChooseFolder.Text)

    End Sub
    Private Sub CheckBoxExact_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CheckBoxExact.KeyDown
        e.Handled = CheckForReturn(e.KeyCode)
    End Sub
#End Region

#Region "Exclude when pressing button"

    ''' <summary>
    ''' Shared by the picking modes' exclude button and ButtonOrganizeExclude, which it tells apart
    ''' by sender. Each selected folder not yet excluded is marked and recorded for undo. In picking
    ''' modes the batch is saved and the list refiltered so those folders disappear; in organize
    ''' mode unchecking the row raises ListViewFolders_ItemChecked, which saves each folder.
    ''' </summary>
    Private Sub ButtonExcludeSelectedFolder_Click(sender As System.Object, e As System.EventArgs) Handles ButtonExcludeSelectedFolder.Click
        Dim oneDone As Boolean = False


        If Me.ListViewFolders.SelectedItems.Count < 0 Then Exit Sub

        ' Cleared before the loop, so the undo record holds only this batch.
        Me.LastExcludedFolders.Clear()

        For Each lvi As ListViewItem In Me.ListViewFolders.SelectedItems

            Dim folder As cFolder = Me.Folders.GetItemAtIndex(lvi.Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)

            If folder Is Nothing = False AndAlso folder.Excluded = False Then
                folder.Excluded = True
                Me.LastExcludedFolders.Add(folder)
                If sender Is Me.ButtonOrganizeExclude Then
                    lvi.Checked = False
                End If
                oneDone = True
            End If
        Next

        If oneDone = False Then Exit Sub

        ' An exclude replaces any include record, so undo refers to this step.
        Me.LastIncludedFolders.Clear()

        If sender Is Me.ButtonExcludeSelectedFolder Then

            cFolderHandler.SaveFoldersToDisk(Me.LastExcludedFolders)
            Me.ButtonUndoLastExclusion.Visible = True
            ' The panel grows to make room for the now visible undo button.
            Me.PanelExclude_ResizeTimer.SetTargetHeigth(Me.PanelExcludeTop.Height + Me.ButtonExcludeSelectedFolder.Height + Me.ButtonUndoLastExclusion.Height)
            Me.PanelExclude_ResizeTimer.Start()

            ' Re-running the search rebuilds the list without the newly excluded folders.
            Me.TextBoxChooseFolder_TextChanged(Nothing, Nothing)


        ElseIf sender Is Me.ButtonOrganizeExclude Then

            Me.ListViewFolders_SelectedIndexChanged(sender, e)
            Me.ButtonOrganizeUndoLastExclusion.Enabled = True

            Exit Sub

        End If

    End Sub

#End Region

#Region "UndoLastExclusion"
    ''' <summary>
    ''' Reverts the latest recorded step: exclusions if any are recorded, otherwise inclusions, and
    ''' saves the affected folders. It is shared with ButtonOrganizeUndoLastExclusion. The records
    ''' are not cleared, but the button used is hidden or disabled afterwards.
    ''' </summary>
    Private Sub ButtonUndoLastExclusion_Click(sender As System.Object, e As System.EventArgs) Handles ButtonUndoLastExclusion.Click

        Dim oneDone As Boolean = False

        If Me.LastExcludedFolders.Count > 0 Then

            For Each folder As cFolder In Me.LastExcludedFolders
                folder.Excluded = False
                oneDone = True
            Next
            cFolderHandler.SaveFoldersToDisk(Me.LastExcludedFolders)

        ElseIf Me.LastIncludedFolders.Count > 0 Then

            For Each folder As cFolder In Me.LastIncludedFolders
                folder.Excluded = True
                oneDone = True
            Next
            cFolderHandler.SaveFoldersToDisk(Me.LastIncludedFolders)
        Else
            cLogManager.LogAdminEntry("Undo could not be performed, no entries available")
        End If

        If oneDone = True Then

            ' The standard undo button is hidden and the exclude panel shrinks back.
            If sender Is Me.ButtonUndoLastExclusion Then
                Me.ButtonUndoLastExclusion.Visible = False
                Me.PanelExclude_ResizeTimer.SetTargetHeigth(Me.PanelExcludeTop.Height + Me.ButtonExcludeSelectedFolder.Height + IIf(Me.ButtonUndoLastExclusion.Visible, Me.ButtonUndoLastExclusion.Height, 0))

                Me.PanelExclude_ResizeTimer.Start()
                Me.TextBoxChooseFolder_TextChanged(Nothing, Nothing)

            ElseIf sender Is Me.ButtonOrganizeUndoLastExclusion Then
                ' The search handler rebuilds the rows so their check marks show the restored
                ' state.
                Me.ButtonOrganizeUndoLastExclusion.Enabled = False
                Me.ListViewFolders_SelectedIndexChanged(Nothing, Nothing)
                Me.TextBoxChooseFolder_TextChanged(Nothing, Nothing)

            End If

        End If

        ' Refreshes the organize buttons again for the new state.
        If mMode = ChooseFolderFormMode.ModeOrganizeFolders Then
            Me.ListViewFolders_SelectedIndexChanged(sender, e)
        End If

    End Sub
#End Region

#Region "CheckBoxRead"
    ''' <summary>
    ''' Persists the choice at once in My.Settings.
    ''' </summary>
    Private Sub CheckBoxRead_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxRead.CheckedChanged
        My.Settings.SettingMailMarkAsRead = CheckBoxRead.Checked
    End Sub
    Private Sub CheckBoxRead_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CheckBoxRead.KeyDown
        e.Handled = CheckForReturn(e.KeyCode)
    End Sub
#End Region

#Region "CheckBoxGotoAfterMove"
    ''' <summary>
    ''' Persists the choice at once; New resets it to False on every open.
    ''' </summary>
    Private Sub CheckBoxGotoAfterMove_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxGotoAfterMove.CheckedChanged
        My.Settings.GotoFolderAfterMove = CheckBoxGotoAfterMove.Checked
    End Sub
    Private Sub CheckBoxGotoAfterMove_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CheckBoxGotoAfterMove.KeyDown
        e.Handled = CheckForReturn(e.KeyCode)
    End Sub


#End Region

#Region "Show/Hide columns"
    ''' <summary>
    ''' Toggles the shortcut column. Showing it gives it 10 percent of the client width, taken from
    ''' the folder column: at 600 pixels it gets 60 and the folder column loses 60. Hiding hands its
    ''' width back to the folder column, and the final refit adjusts the path column.
    ''' </summary>
    Private Sub ButtonShowHideShortcuts_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShowHideShortcuts.Click

        ColumnWidthChangingAllowed = False

        With Me
            If .ColumnHeaderShortcut.Width = 0 Then
                My.Settings.ChooseFolderFormShowShortcuts = False
                ' shortcuts enable            
                .ColumnHeaderShortcut.Width = ColumnShortcutWidthFactor * .ListViewFolders.ClientSize.Width
                .ColumnHeaderFolder.Width -= ColumnShortcutWidthFactor * .ListViewFolders.ClientSize.Width
            Else
                ' hide the column
                My.Settings.ChooseFolderFormShowShortcuts = True
                .ColumnHeaderFolder.Width += .ColumnHeaderShortcut.Width
                .ColumnHeaderShortcut.Width = 0
            End If

        End With
        ColumnWidthChangingAllowed = True

        Me.ResizeColumnWidthsAfterResizingForm(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Same toggle for the path column at half the client width: at 600 pixels it gets 300, taken
    ''' from the folder column.
    ''' </summary>
    Private Sub ButtonShowHideFullPathNames_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShowHideFullPathNames.Click

        ColumnWidthChangingAllowed = False
        With Me
            If .ColumnHeaderPath.Width = 0 Then
                My.Settings.ChooseFolderFormShowFullPath = False
                'full path enable
                .ColumnHeaderPath.Width = ColumnPathWidthFactor * .ListViewFolders.ClientSize.Width
                .ColumnHeaderFolder.Width -= ColumnPathWidthFactor * .ListViewFolders.ClientSize.Width
            Else
                ' hide the column
                My.Settings.ChooseFolderFormShowFullPath = True
                .ColumnHeaderFolder.Width += .ColumnHeaderPath.Width
                .ColumnHeaderPath.Width = 0
            End If
        End With

        ColumnWidthChangingAllowed = True

        Me.ResizeColumnWidthsAfterResizingForm(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Enter is declared an input key for these buttons, and CheckForReturn runs so Enter picks the
    ''' selected folder as it does elsewhere; its result is not used.
    ''' </summary>
    Private Sub ButtonShowHideShortcuts_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles ButtonShowHideFullPathNames.PreviewKeyDown, ButtonShowHideShortcuts.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            e.IsInputKey = True
            CheckForReturn(e.KeyCode)
        End If
    End Sub
#End Region

#Region "Buttons Organize"

    ''' <summary>
    ''' Delegates so that exclusion and its undo record share one path; the sender tells the shared
    ''' handler it runs in organize mode.
    ''' </summary>
    Private Sub ButtonOrganizeExclude_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOrganizeExclude.Click
        Me.ButtonExcludeSelectedFolder_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Includes each selected excluded folder again. Setting the row checked raises
    ''' ListViewFolders_ItemChecked, which clears the exclusion through Folders.excludeFolder and
    ''' saves the folder, so no explicit save is done here.
    ''' </summary>
    Private Sub ButtonOrganizeInclude_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOrganizeInclude.Click
        Dim oneDone As Boolean = False

        If Me.ListViewFolders.SelectedItems.Count < 0 Then Exit Sub

        Me.LastIncludedFolders.Clear()

        For Each lvi As ListViewItem In Me.ListViewFolders.SelectedItems
            Dim folder As cFolder = Me.Folders.GetItemAtIndex(lvi.Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)

            If folder Is Nothing = False AndAlso folder.Excluded Then
                folder.Excluded = False
                Me.LastIncludedFolders.Add(folder)
                lvi.Checked = True
                oneDone = True
            End If
        Next

        If oneDone = False Then Exit Sub

        Me.ButtonOrganizeUndoLastExclusion.Enabled = True
        Me.LastExcludedFolders.Clear()
        Me.ListViewFolders_SelectedIndexChanged(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Excludes every not yet excluded descendant of each selected folder, saves them as one undo
    ''' batch, and rebuilds the list so their rows show unchecked.
    ''' </summary>
    Private Sub ButtonOrganizeExcludeSubFolders_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOrganizeExcludeSubFolders.Click
        Dim temp As New List(Of cFolder)
        If Me.ListViewFolders.SelectedItems.Count < 0 Then Exit Sub
        For Each lvi As ListViewItem In Me.ListViewFolders.SelectedItems
            Dim folder As cFolder = Me.Folders.GetItemAtIndex(lvi.Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)
            If folder Is Nothing = False Then
                Dim children As List(Of cFolder) = Me.Folders.GetAllChildFolders(folder)
                If children Is Nothing = False AndAlso children.Count > 0 Then
                    For Each todo As cFolder In children
                        If todo.Excluded = False Then
                            todo.Excluded = True
                            temp.Add(todo)

                        End If
                    Next
                End If
            End If
        Next
        ' Nothing changed, so the current undo records stay as they were.
        If temp.Count <= 0 Then Exit Sub

        ' The new list replaces the record, so undo reverts exactly this batch.
        Me.LastExcludedFolders = temp
        cFolderHandler.SaveFoldersToDisk(Me.LastExcludedFolders)

        Me.LastIncludedFolders.Clear()

        Me.ButtonOrganizeUndoLastExclusion.Enabled = True
        Me.TextBoxChooseFolder_TextChanged(Nothing, Nothing)
        Me.ListViewFolders_SelectedIndexChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Mirror of the exclude action: includes excluded descendants again and records them in
    ''' LastIncludedFolders.
    ''' </summary>
    Private Sub ButtonOrganizeIncludeSubfolders_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOrganizeIncludeSubfolders.Click
        Dim temp As New List(Of cFolder)
        If Me.ListViewFolders.SelectedItems.Count < 0 Then Exit Sub
        For Each lvi As ListViewItem In Me.ListViewFolders.SelectedItems
            Dim folder As cFolder = Me.Folders.GetItemAtIndex(lvi.Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)
            If folder Is Nothing = False Then
                Dim children As List(Of cFolder) = Me.Folders.GetAllChildFolders(folder)
                If children Is Nothing = False AndAlso children.Count > 0 Then
                    For Each todo As cFolder In children
                        If todo.Excluded = True Then
                            todo.Excluded = False
                            temp.Add(todo)

                        End If
                    Next
                End If
            End If
        Next
        If temp.Count <= 0 Then Exit Sub

        Me.LastIncludedFolders = temp

        cFolderHandler.SaveFoldersToDisk(Me.LastIncludedFolders)

        Me.LastExcludedFolders.Clear()
        Me.ButtonOrganizeUndoLastExclusion.Enabled = True
        Me.TextBoxChooseFolder_TextChanged(Nothing, Nothing)
        Me.ListViewFolders_SelectedIndexChanged(Nothing, Nothing)
    End Sub
    Private Sub ButtonOrganizeUndoLastExclusion_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOrganizeUndoLastExclusion.Click
        Me.ButtonUndoLastExclusion_Click(sender, e)
    End Sub
#End Region

#Region "Refresh List"

    ''' <summary>
    ''' Rebuilds the folder collection through cFolderHandler. If the last update took at least 5000
    ''' ms, or the duration is zero, the user is asked first; a 12345 ms duration is shown as around
    ''' 12 seconds.
    ''' </summary>
    Private Sub ButtonRefreshList_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRefreshList.Click
        Dim newfolders As cFolders
        Me.ButtonRefreshList.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonRefreshing")

        If cFolderHandler.DurationOfLastUpdate >= 5000 Or cFolderHandler.DurationOfLastUpdate = 0 Then
            If MsgBox("Please be aware, that a refreshing may take some time." _
                      & IIf(cFolderHandler.DurationOfLastUpdate >= 5000, " I think it will take around " & Math.Truncate(cFolderHandler.DurationOfLastUpdate / 1000) & " seconds.", ""), MsgBoxStyle.OkCancel) = _
                MsgBoxResult.Cancel Then
                Me.ButtonRefreshList.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonRefresh")
                Exit Sub
            End If

        End If

        ' The new collection is then shown by the search handler call below.
        newfolders = cFolderHandler.CurrentFolderList(True, False)

        Me.ButtonUndoLastExclusion.Visible = False
        ' The undo records refer to folder objects that the new list replaces.
        Me.LastExcludedFolders.Clear()
        Me.LastIncludedFolders.Clear()

        Me.ButtonRefreshList.Text = cLanguageManager.getRMValue("ChooseFolder_ButtonRefresh")

        Me.Folders = newfolders

        Me.TextBoxChooseFolder_TextChanged(Nothing, Nothing)

    End Sub

#End Region

    ''' <summary>
    ''' Handles Enter in the picking modes. It raises FolderChosen with the first selected row's
    ''' folder, or with row 0 if nothing is selected, and sets DialogResult to OK, which closes a
    ''' form shown as a dialog. It returns True only when a folder was chosen; for other keys,
    ''' organize mode or an empty list it returns False, so the caller leaves the key unhandled.
    ''' </summary>
    Private Function CheckForReturn(ByVal e As System.Windows.Forms.Keys) As Boolean
        If e = Keys.Enter And mMode <> ChooseFolderFormMode.ModeOrganizeFolders Then
            If Me.ListViewFolders.SelectedItems.Count > 0 Then
                RaiseEvent FolderChosen(Me.Folders.GetItemAtIndex(Me.ListViewFolders.SelectedItems(0).Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied))
                CheckForReturn = True
                Me.DialogResult = DialogResult.OK
            ElseIf Me.ListViewFolders.SelectedItems.Count = 0 And Me.ListViewFolders.Items.Count >= 1 Then
                RaiseEvent FolderChosen(Me.Folders.GetItemAtIndex(0, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied))
                CheckForReturn = True
                Me.DialogResult = DialogResult.OK
            End If
            Return CheckForReturn

        End If
    End Function


    ''' <summary>
    ''' Each change of the search text refilters, and a match returned by filterList is chosen and
    ''' closes the dialog. Other handlers call this with Nothing arguments just to rebuild the list.
    ''' </summary>
    Private Sub TextBoxChooseFolder_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxChooseFolder.TextChanged

        Dim exactMatch As cFolder = filterList(Me.TextBoxChooseFolder.Text)

        If exactMatch IsNot Nothing Then
            RaiseEvent FolderChosen(exactMatch)
            Me.DialogResult = DialogResult.OK
        End If


        ' Typing the Admin_EntryString resource clears the box. If the input box answer equals the
        ' Admin_Password resource, AdminMode is toggled and the settings are saved at once.
        If Me.TextBoxChooseFolder.Text = My.Resources.General.Admin_EntryString Then
            Me.TextBoxChooseFolder.Text = ""
            If InputBox(cLanguageManager.getRMValue("Admin_Message"), My.Resources.General.StringAppName) = My.Resources.General.Admin_Password Then
                My.Settings.AdminMode = Not My.Settings.AdminMode
                My.Settings.Save()
                MsgBox(String.Format(cLanguageManager.getRMValue("Admin_Switched"), IIf(My.Settings.AdminMode, cLanguageManager.getRMValue("Admin_On"), cLanguageManager.getRMValue("Admin_Off"))), MsgBoxStyle.OkOnly, My.Resources.General.StringAppName)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Escape closes the form with Cancel unless a shortcut edit is open; during an edit the
    ''' editor's KeyPress handles it.
    ''' </summary>
    Private Sub ChooseFolderForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape And inEditMode = False Then
            e.Handled = True
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If


        ' Backspace pressed outside the search box and the shortcut editor is redirected: focus
        ' moves to the search box and a Backspace is sent there, so one character is deleted from
        ' the search.
        If Me.TextBoxChooseFolder.Focused = False And e.KeyCode = Keys.Back And TextBoxShortcut.Focused = False Then
            Me.TextBoxChooseFolder.Focus()
            SendKeys.Send("{BACKSPACE}")
        End If

    End Sub

    ''' <summary>
    ''' Enter picks a folder, and Down moves focus into the list so the arrow keys browse rows. For
    ''' Down, Handled is set to True after CheckForReturn.
    ''' </summary>
    Private Sub TextBoxChooseFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxChooseFolder.KeyDown
        e.Handled = CheckForReturn(e.KeyCode)

        If e.KeyCode = Keys.Down Then
            e.Handled = True
            Me.ListViewFolders.Focus()

        End If


    End Sub


    ''' <summary>
    ''' Enter in the list picks the selected folder.
    ''' </summary>
    Private Sub ListViewFolders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListViewFolders.KeyDown
        e.Handled = CheckForReturn(e.KeyCode)

    End Sub

    ''' <summary>
    ''' Double-click picks the selected folder in the picking modes and does nothing in organize
    ''' mode.
    ''' </summary>
    Private Sub ListViewFolders_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListViewFolders.DoubleClick
        If Me.ListViewFolders.SelectedItems.Count > 0 And mMode >= ChooseFolderFormMode.ModeSelectFolder Then
            RaiseEvent FolderChosen(Me.Folders.GetItemAtIndex(Me.ListViewFolders.SelectedItems(0).Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied))
            Me.DialogResult = DialogResult.OK
        End If
    End Sub


    ''' <summary>
    ''' In organize mode, inclusion is stored here: an unchecked row means excluded. The folder is
    ''' updated through Folders.excludeFolder and saved, errors are only logged, and the organize
    ''' buttons are refreshed afterwards. The handler is attached and detached by hand around list
    ''' rebuilds instead of through Handles.
    ''' </summary>
    Private Sub ListViewFolders_ItemChecked(sender As System.Object, e As System.Windows.Forms.ItemCheckedEventArgs)
        Dim fol As cFolder = Nothing

        Try
            fol = Me.Folders.GetItemAtIndex(e.Item.Index, cFolders.FilterApplied.NotFiltered, Me.ExclusionApplied)
            If fol IsNot Nothing Then
                Me.Folders.excludeFolder(fol, Not e.Item.Checked)
                cFolderHandler.SaveFolderToDisk(fol)
            End If

        Catch ex As Exception
            cDebug.Debug("ChooseFolderForm.ListViewFolders_ItemChecked: Error while setting/saving exclusion")
        End Try

        ListViewFolders_SelectedIndexChanged(sender, e)

    End Sub

#Region "setting left and RightSide of form"

    ''' <summary>
    ''' One animation timer per collapsible panel, created and hooked by InitiateResizeTimers.
    ''' </summary>
    Private PanelRight_ResizeTimer As cPanelResizeTimer
    Private PanelSearch_ResizeTimer As cPanelResizeTimer
    Private PanelExclude_ResizeTimer As cPanelResizeTimer
    Private PanelMove_ResizeTimer As cPanelResizeTimer
    Private PanelShowHide_ResizeTimer As cPanelResizeTimer
    Private Organize_ResizeTimer As cPanelResizeTimer

    ''' <summary>
    ''' Creates one cPanelResizeTimer per panel, hooks it to that panel and subscribes to
    ''' ResizeFinished; the organize panel animates at the fast speed.
    ''' </summary>
    Private Sub InitiateResizeTimers()


        Me.PanelRight_ResizeTimer = New cPanelResizeTimer
        Me.PanelRight_ResizeTimer.hookPanel(Me.PanelRight)

        AddHandler Me.PanelRight_ResizeTimer.ResizeFinished, AddressOf PanelRight_ResizeTimerFinished


        Me.PanelSearch_ResizeTimer = New cPanelResizeTimer
        Me.PanelSearch_ResizeTimer.hookPanel(Me.PanelSearchInternal)

        AddHandler Me.PanelSearch_ResizeTimer.ResizeFinished, AddressOf PanelSearch_ResizeTimerFinished

        Me.PanelExclude_ResizeTimer = New cPanelResizeTimer
        Me.PanelExclude_ResizeTimer.hookPanel(Me.PanelExcludeInternal)

        AddHandler Me.PanelExclude_ResizeTimer.ResizeFinished, AddressOf PanelExclude_ResizeTimerFinished

        Me.PanelMove_ResizeTimer = New cPanelResizeTimer
        Me.PanelMove_ResizeTimer.hookPanel(Me.PanelMoveInternal)

        AddHandler Me.PanelMove_ResizeTimer.ResizeFinished, AddressOf PanelMove_ResizeTimerFinished

        Me.PanelShowHide_ResizeTimer = New cPanelResizeTimer
        Me.PanelShowHide_ResizeTimer.hookPanel(Me.PanelShowHideInternal)

        AddHandler Me.PanelShowHide_ResizeTimer.ResizeFinished, AddressOf PanelShowHide_ResizeTimerFinished


        Me.Organize_ResizeTimer = New cPanelResizeTimer
        With Me.Organize_ResizeTimer
            .ResizeSpeed = cPanelResizeTimer.Speed.Fast
            .hookPanel(Me.PanelOrganizeInternal)
        End With
        AddHandler Me.Organize_ResizeTimer.ResizeFinished, AddressOf Organize_ResizeTimerFinished


    End Sub

    ''' <summary>
    ''' Toggles the right options panel, sliding it to PanelRightStandardWidth or to 0, then returns
    ''' focus to the search box so typing keeps filtering.
    ''' </summary>
    Private Sub ButtonMoreOptions_Click(sender As System.Object, e As System.EventArgs) Handles ButtonMoreOptions.Click
        My.Settings.ChooseFolderShowOptions = Not My.Settings.ChooseFolderShowOptions
        ButtonMoreOptions.Image = IIf(My.Settings.ChooseFolderShowOptions, My.Resources.ResourcesIconFiles.lock_open_24, My.Resources.ResourcesIconFiles.lock_24)

        If My.Settings.ChooseFolderShowOptions = True Then
            PanelRight_ResizeTimer.SetTargetWidth(PanelRightStandardWidth)
            PanelRight_ResizeTimer.Start()
        Else
            PanelRight_ResizeTimer.SetTargetWidth(0)
            PanelRight_ResizeTimer.Start()
        End If

        Me.TextBoxChooseFolder.Focus()


    End Sub

    ''' <summary>
    ''' Nothing needs to happen when the animation ends; the handler only fills the ResizeFinished
    ''' subscription, like the other empty finished handlers below.
    ''' </summary>
    Private Sub PanelRight_ResizeTimerFinished()

    End Sub

    ''' <summary>
    ''' Toggles the search options panel between header height and header plus both checkboxes.
    ''' </summary>
    Private Sub ButtonSearch_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSearch.Click
        My.Settings.ChooseFolderShowSearchPanel = Not My.Settings.ChooseFolderShowSearchPanel
        If My.Settings.ChooseFolderShowSearchPanel = True Then
            Me.ButtonSearch.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            PanelSearch_ResizeTimer.SetTargetHeigth(Me.PanelSearchTop.Height + Me.CheckBoxFull.Height + Me.CheckBoxExact.Height)

            PanelSearch_ResizeTimer.Start()

        Else
            Me.ButtonSearch.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            PanelSearch_ResizeTimer.SetTargetHeigth(Me.PanelSearchTop.Height)

            PanelSearch_ResizeTimer.Start()
        End If

        Me.TextBoxChooseFolder.Focus()

    End Sub

    Private Sub PanelSearch_ResizeTimerFinished()

    End Sub

    ''' <summary>
    ''' The open height counts the undo button only while it is visible.
    ''' </summary>
    Private Sub ButtonExclude_Click(sender As System.Object, e As System.EventArgs) Handles ButtonExclude.Click
        My.Settings.ChooseFolderShowExcludePanel = Not My.Settings.ChooseFolderShowExcludePanel
        If My.Settings.ChooseFolderShowExcludePanel = True Then
            Me.ButtonExclude.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            PanelExclude_ResizeTimer.SetTargetHeigth(Me.PanelExcludeTop.Height + Me.ButtonExcludeSelectedFolder.Height + IIf(Me.ButtonUndoLastExclusion.Visible, Me.ButtonUndoLastExclusion.Height, 0))

            PanelExclude_ResizeTimer.Start()

        Else
            Me.ButtonExclude.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            PanelExclude_ResizeTimer.SetTargetHeigth(Me.PanelExcludeTop.Height)

            PanelExclude_ResizeTimer.Start()
        End If

        Me.TextBoxChooseFolder.Focus()

    End Sub

    Private Sub PanelExclude_ResizeTimerFinished()

    End Sub

    ''' <summary>
    ''' Toggles the move panel between header height and header plus both checkboxes.
    ''' </summary>
    Private Sub ButtonMove_Click(sender As System.Object, e As System.EventArgs) Handles ButtonMove.Click
        My.Settings.ChooseFolderShowMovePanel = Not My.Settings.ChooseFolderShowMovePanel
        If My.Settings.ChooseFolderShowMovePanel Then
            Me.ButtonMove.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            PanelMove_ResizeTimer.SetTargetHeigth(Me.PanelMoveTop.Height + Me.CheckBoxRead.Height + Me.CheckBoxGotoAfterMove.Height)

            PanelMove_ResizeTimer.Start()

        Else
            Me.ButtonMove.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            PanelMove_ResizeTimer.SetTargetHeigth(Me.PanelMoveTop.Height)

            PanelMove_ResizeTimer.Start()
        End If
        Me.TextBoxChooseFolder.Focus()

    End Sub

    Private Sub PanelMove_ResizeTimerFinished()

    End Sub

    ''' <summary>
    ''' Toggles the column panel between header height and header plus both buttons.
    ''' </summary>
    Private Sub ButtonShowHide_Click(sender As System.Object, e As System.EventArgs) Handles ButtonShowHide.Click
        My.Settings.ChooseFolderShowShowHidePanel = Not My.Settings.ChooseFolderShowShowHidePanel
        If My.Settings.ChooseFolderShowShowHidePanel Then
            Me.ButtonShowHide.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            PanelShowHide_ResizeTimer.SetTargetHeigth(Me.PanelShowHideTop.Height + Me.ButtonShowHideShortcuts.Height + Me.ButtonShowHideFullPathNames.Height)

            PanelShowHide_ResizeTimer.Start()

        Else
            Me.ButtonShowHide.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            PanelShowHide_ResizeTimer.SetTargetHeigth(Me.PanelShowHideTop.Height)

            PanelShowHide_ResizeTimer.Start()
        End If
        Me.TextBoxChooseFolder.Focus()
    End Sub

    Private Sub PanelShowHide_ResizeTimerFinished()

    End Sub

    ''' <summary>
    ''' Opens the organize panel to the full height cPanelResizeTimer computes, or shrinks it to its
    ''' header.
    ''' </summary>
    Private Sub ButtonOrganize_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOrganize.Click
        My.Settings.ChooseFolderShowOrganizePanel = Not My.Settings.ChooseFolderShowOrganizePanel
        If My.Settings.ChooseFolderShowOrganizePanel Then
            Me.ButtonOrganize.Image = My.Resources.ResourcesIconFiles.icon_arrow_up_b
            Organize_ResizeTimer.SetTargetHeigth(cPanelResizeTimer.GetMaxHeigthForPanel(Me.PanelOrganizeInternal))

            Organize_ResizeTimer.Start()

        Else
            Me.ButtonOrganize.Image = My.Resources.ResourcesIconFiles.icon_arrow_down_b
            Organize_ResizeTimer.SetTargetHeigth(Me.PanelOrganizeTop.Height)

            Organize_ResizeTimer.Start()
        End If

        Me.TextBoxChooseFolder.Focus()

    End Sub

    Private Sub Organize_ResizeTimerFinished()

    End Sub

#End Region

    ''' <summary>
    ''' Subclasses the list view's native window and raises Scrolled for the two message codes it
    ''' checks.
    ''' </summary>
    Private Class MyScrollListener
        Inherits NativeWindow

        Public Event Scrolled(sender As Object, e As EventArgs)
        Const WM_MOUSEACTIVATE As Int32 = &H21
        Const WM_MOUSEMOVE As Int32 = &H200

        Private ctrl As Control
        ''' <summary>
        ''' AssignHandle reads ctrl.Handle, which creates the window if needed, and routes its
        ''' messages through WndProc below.
        ''' </summary>
        Public Sub New(ctrl As Control)
            Me.AssignHandle(ctrl.Handle)

        End Sub

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

            ' MyBase.WndProc runs for every message afterwards, so the list keeps its normal
            ' handling and still scrolls.
            If m.Msg = &H114 Or m.Msg = &H115 Then
                RaiseEvent Scrolled(ctrl, New EventArgs)
            End If

            MyBase.WndProc(m)
        End Sub
    End Class


End Class
