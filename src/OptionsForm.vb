''' <summary>
''' Builds a tabbed settings dialog. Its Load handler fills each tab with localized texts from
''' cLanguageManager and current values from My.Settings, and its control handlers write each change
''' straight back to My.Settings as it happens. The constructor flag decides the path: when set,
''' only the license tab is prepared and every other tab page is removed; otherwise each Initiate
''' method runs in turn. Callers must fill the public refresh counters and the Friend shortcut
''' objects before the form loads, because the refresh and shortcut tabs read them during Load. Work
''' that belongs to the caller, such as resetting statistics or mail predictions, is raised as
''' events, and LanguageChanged reports after closing whether a different language was picked.
''' </summary>
Public Class OptionsForm

    ''' <summary>
    ''' Default refresh interval in minutes; it is also the fallback written to settings when the
    ''' chooser has no usable selection.
    ''' </summary>
    Public Shared StandardMinutesIntervall As Integer = 5
    ''' <summary>
    ''' Shared initializers run in declaration order, so this array is {1, 3, 5, 10, 15, 30}; a
    ''' later change to StandardMinutesIntervall does not alter the element already copied in. The
    ''' chooser offers only these values.
    ''' </summary>
    Public Shared validIntervalls() As Integer = {1, 3, StandardMinutesIntervall, 10, 15, 30}
    ''' <summary>
    ''' Set once by the constructor and read only in Load to choose between the license-only layout
    ''' and the full dialog.
    ''' </summary>
    Dim mlicense_forced As Boolean

    Public Sub New(Optional ByVal license_forced As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mlicense_forced = license_forced
    End Sub

    ''' <summary>
    ''' Every text comes from a resource key with an empty fallback argument; which tabs are
    ''' initialized depends on mlicense_forced.
    ''' </summary>
    Private Sub OptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = cLanguageManager.getRMValue("Options_FormName", "")
        Me.Icon = My.Resources.ResourcesIconFiles.Shortcuts

        ' License-only path: the other Initiate methods are skipped, so the refresh counters and
        ' shortcut objects are never read on this path.
        If mlicense_forced Then
            InitiateTabLicense()

            'remove all other tabs to force a license; License is selected first, as Mono shows no page
            'in place of a removed selected one
            TabControlOptions.SelectedTab = TabPageLicense
            TabControlOptions.TabPages.Remove(TabPageRefresh)
            TabControlOptions.TabPages.Remove(TabPageShortcuts)
            TabControlOptions.TabPages.Remove(TabPageSearch)
            TabControlOptions.TabPages.Remove(TabPageMail)
            TabControlOptions.TabPages.Remove(TabPageLanguage)
            TabControlOptions.TabPages.Remove(TabPageAbout)
            Me.StartPosition = FormStartPosition.CenterParent

        Else
            ' The full path prepares every tab; InitiateTabShortcuts needs ShortcutColl and the
            ' six shortcut objects to be assigned beforehand.
            InitiateTabRefresh()
            InitiateTabShortcuts()
            InitiateTabSearch()
            InitiateTabMail()
            InitiateTabLanguange()
            InitiateTabLicense()
            InitiateTabAbout()
        End If

    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                       Close form - Esc                          *
    '*                                                                 *
    '*******************************************************************

    Private Sub OptionsForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape ends the dialog with DialogResult OK; for a modally shown form, setting
        ' DialogResult closes it, and Handled keeps the key from further processing.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                       Tab  Refresh                              *
    '*                                                                 *
    '*******************************************************************


    Public RefreshIntervalls As Long
    ''' <summary>
    ''' Together with RefreshIntervalls, these are filled by the caller before the form loads; the
    ''' two times are divided by 1000 and rounded when shown, and a zero count hides the reset
    ''' button and blanks the label.
    ''' </summary>
    Public RefreshAvgTime As Long
    Public RefreshLastTime As Long
    ''' <summary>
    ''' Passes the form itself so the subscriber can act on it, for instance by calling
    ''' RefreshReloadCounterLabel once the counters are cleared.
    ''' </summary>
    Public Event ResetStatistics(ByVal opf As OptionsForm)
    ''' <summary>
    ''' Control values are assigned first and the two handlers are then called by hand, because
    ''' CheckedChanged and SelectedIndexChanged do not fire when an assignment leaves the value
    ''' unchanged.
    ''' </summary>
    Private Sub InitiateTabRefresh()
        Me.TabPageRefresh.Text = cLanguageManager.getRMValue("Options_TabPageRefresh_Title", "")
        Me.LabelRefresh.Text = cLanguageManager.getRMValue("Options_RefreshLabel", "")
        Me.CheckBoxRefreshChangeFolder.Text = cLanguageManager.getRMValue("Options_CheckBoxChange", "")

        RefreshReloadCounterLabel()
        ' With no refresh recorded there is nothing to reset, so the button stays hidden.
        If RefreshIntervalls = 0 Then Me.ButtonResetStatistics.Visible = False
        Me.ButtonResetStatistics.Text = cLanguageManager.getRMValue("Options_RefreshResetStatistics", "")

        Me.CheckBoxRefreshChangeFolder.Checked = My.Settings.SettingOptionRefreshAfterChangingFolders

        Me.CheckBoxRefreshMinutes.Checked = My.Settings.SettingOptionRefreshMinutes

        ' Items are rebuilt from validIntervalls; the entry equal to the stored interval becomes
        ' selected, which raises SelectedIndexChanged and rewrites the same value to settings.
        Me.ComboBoxRefreshMinutesChooser.Items.Clear()
        For i As Integer = 0 To validIntervalls.Count - 1
            Me.ComboBoxRefreshMinutesChooser.Items.Add(validIntervalls(i))
            If validIntervalls(i) = My.Settings.SettingOptionRefreshMinutesIntervall Then
                Me.ComboBoxRefreshMinutesChooser.SelectedIndex = i
            End If
        Next

        ' Stored interval not in the list: the first entry is selected instead. Example: a stored
        ' 7 matches nothing, index 0 is chosen, and the handler then saves 1 as the new interval.
        If Me.ComboBoxRefreshMinutesChooser.SelectedItem Is Nothing And Me.ComboBoxRefreshMinutesChooser.Items.Count > 1 Then
            Me.ComboBoxRefreshMinutesChooser.SelectedIndex = 0
        End If

        ' Runs the handler even when no index change happened, so the checkbox caption, combo
        ' position and stored interval are brought in line.
        Call ComboBoxMinutes_SelectedIndexChanged(Nothing, Nothing)
        Me.ComboBoxRefreshMinutesChooser.Left = Me.CheckBoxRefreshMinutes.Left + Me.CheckBoxRefreshMinutes.Width + 10


        ' Syncs the chooser's Enabled state with the checkbox, which an unchanged Checked
        ' assignment would not do.
        Call CheckBoxMinutes_CheckedChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Friend so code outside the form can refresh the label; reset=True shows the reset message
    ''' without reading the counters, otherwise a zero count blanks the label.
    ''' </summary>
    Friend Sub RefreshReloadCounterLabel(Optional reset As Boolean = False)
        If reset Then
            Me.LabelFolderRefreshTime.Text = cLanguageManager.getRMValue("Options_RefreshCountResetted", "")
        Else
            If Me.RefreshIntervalls = 0 Then
                Me.LabelFolderRefreshTime.Text = ""
            Else
                ' The value divided by 1000 is rounded with banker's rounding, raised to at least
                ' 1 and converted to text: 2600 gives "3", 2500 gives "2", and 400 rounds to 0 and
                ' becomes "1".
                Dim avg As String = Math.Max(Math.Round(RefreshAvgTime / 1000), 1)
                Dim last As String = Math.Max(Math.Round(RefreshLastTime / 1000), 1)

                ' Three lines joined by CRLF, each picking the singular resource when its number
                ' is 1 and the plural one otherwise; IIf evaluates both String.Format calls every
                ' time, and only the choice differs. avg and last are compared as strings, which
                ' works because a whole Double 1 converts to "1".
                Me.LabelFolderRefreshTime.Text = _
                    IIf(Me.RefreshIntervalls = 1, _
                        String.Format(cLanguageManager.getRMValue("Options_RefreshCount_1", ""), Me.RefreshIntervalls), _
                        String.Format(cLanguageManager.getRMValue("Options_RefreshCount_1_Plural", ""), Me.RefreshIntervalls)) & vbCrLf & _
                    IIf(avg = "1", _
                        String.Format(cLanguageManager.getRMValue("Options_RefreshCount_2", ""), avg), _
                        String.Format(cLanguageManager.getRMValue("Options_RefreshCount_2_Plural", ""), avg)) & vbCrLf & _
                    IIf(last = "1", _
                        String.Format(cLanguageManager.getRMValue("Options_RefreshCount_3", ""), last), _
                        String.Format(cLanguageManager.getRMValue("Options_RefreshCount_3_Plural", ""), last))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The interval chooser is usable only while timed refresh is on; the flag is saved
    ''' immediately.
    ''' </summary>
    Private Sub CheckBoxMinutes_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRefreshMinutes.CheckedChanged
        Me.ComboBoxRefreshMinutesChooser.Enabled = Me.CheckBoxRefreshMinutes.Checked
        My.Settings.SettingOptionRefreshMinutes = Me.CheckBoxRefreshMinutes.Checked
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments from InitiateTabRefresh, so it must not rely on
    ''' sender or e.
    ''' </summary>
    Private Sub ComboBoxMinutes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxRefreshMinutesChooser.SelectedIndexChanged
        ' The caption uses the singular text without a number when the combo shows "1", else the
        ' plural format filled with the shown number, e.g. "10".
        Me.CheckBoxRefreshMinutes.Text = IIf( _
            Me.ComboBoxRefreshMinutesChooser.Text = "1", _
            cLanguageManager.getRMValue("Options_CheckBoxMinutes", ""), _
            String.Format(cLanguageManager.getRMValue("Options_CheckBoxMinutes_Plural", ""), Me.ComboBoxRefreshMinutesChooser.Text))
        ' The caption can change the checkbox width, so the combo is moved to sit 10 pixels right
        ' of the checkbox again.
        Me.ComboBoxRefreshMinutesChooser.Left = Me.CheckBoxRefreshMinutes.Left + Me.CheckBoxRefreshMinutes.Width + 10

        Dim minutes As Integer
        ' Parses the selected item; with no selection, for example an empty list, the standard 5
        ' minutes is saved instead.
        If Not Me.ComboBoxRefreshMinutesChooser.SelectedItem Is Nothing AndAlso Integer.TryParse(Me.ComboBoxRefreshMinutesChooser.SelectedItem.ToString, minutes) Then
            cDebug.Debug("OptionsForm: OptionRefreshMinutesIntervall is = " & minutes)
            My.Settings.SettingOptionRefreshMinutesIntervall = minutes
        Else
            cDebug.Debug("OptionsForm: OptionRefreshMinutesIntervall is = StandardMinutesIntervall = " & StandardMinutesIntervall)
            My.Settings.SettingOptionRefreshMinutesIntervall = OptionsForm.StandardMinutesIntervall
        End If
    End Sub

    Private Sub CheckBoxRefreshChangeFolder_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRefreshChangeFolder.CheckedChanged
        My.Settings.SettingOptionRefreshAfterChangingFolders = Me.CheckBoxRefreshChangeFolder.Checked
    End Sub

    Private Sub ButtonResetStatistics_Click(sender As Object, e As EventArgs) Handles ButtonResetStatistics.Click
        ' The form only signals; clearing the counters is left to the subscriber, which receives
        ' this form.
        RaiseEvent ResetStatistics(Me)
    End Sub

    ''' <summary>
    ''' Swallows typed characters, so the interval can only be picked from the list and never typed.
    ''' </summary>
    Private Sub ComboBoxRefreshMinutesChooser_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBoxRefreshMinutesChooser.KeyPress
        e.Handled = True
    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                       Tab  Shortcut                             *
    '*                                                                 *
    '*******************************************************************
    Friend ShortcutColl As cAppShortcutsv2
    ''' <summary>
    ''' Supplied by the caller before Load together with ShortcutColl: the collection is checked
    ''' after every shortcut change, and each shortcut object is wrapped by its own
    ''' cAppShortcutTextBox in InitiateTabShortcuts.
    ''' </summary>
    Friend ShortcutGotoV2 As cAppShortcutv2
    Friend ShortcutMoveV2 As cAppShortcutv2
    Friend ShortcutUndoV2 As cAppShortcutv2
    Friend ShortcutFolder1 As cAppShortcutv2
    Friend ShortcutFolder2 As cAppShortcutv2
    Friend ShortcutFolder3 As cAppShortcutv2

    ''' <summary>
    ''' For each of the six shortcuts this creates the textbox around the caller's object, places it
    ''' beside its checkbox, hooks the change and remove events, loads the active flag and syncs
    ''' through CheckBoxShortcut_CheckedChanged; the textboxes are added to the tab page only at the
    ''' end.
    ''' </summary>
    Private Sub InitiateTabShortcuts()
        Me.TabPageShortcuts.Text = cLanguageManager.getRMValue("Options_TabPageShortcuts_Title", "")
        Me.LabelTabShortcuts.Text = cLanguageManager.getRMValue("Options_LabelShortcuts", "")

        'Goto
        Me.TextboxShortcutGoto = New cAppShortcutTextBox(ShortcutGotoV2)
        With TextboxShortcutGoto
            ' Fixed column at x 265 with width 150, vertically aligned with its checkbox; the zero
            ' height is passed as is.
            .SetBounds(265, Me.CheckBoxShortcutGoto.Top, 150, 0)
            .NoValidText = ""
            ' The events from all six textboxes go to one shared handler each, which tells the
            ' actions apart by comparing sender.
            AddHandler .ShortcutChanged, AddressOf ShortcutChanged
            AddHandler .ShortcutRemoved, AddressOf ShortcutRemoved
        End With
        Me.CheckBoxShortcutGoto.Text = cLanguageManager.getRMValue("Options_LabelGotoShortcut", "")
        Me.CheckBoxShortcutGoto.Checked = My.Settings.ShortcutGotoActive
        ' Called directly so the textbox and the shortcut's Active flag follow the loaded state
        ' even when Checked did not change.
        CheckBoxShortcut_CheckedChanged(Me.CheckBoxShortcutGoto, Nothing)

        'Move
        Me.TextboxShortcutMove = New cAppShortcutTextBox(ShortcutMoveV2)
        With Me.TextboxShortcutMove
            .SetBounds(265, Me.CheckBoxShortcutMove.Top, 150, 0)
            .NoValidText = ""
            AddHandler .ShortcutChanged, AddressOf ShortcutChanged
            AddHandler .ShortcutRemoved, AddressOf ShortcutRemoved
        End With
        Me.CheckBoxShortcutMove.Text = cLanguageManager.getRMValue("Options_LabelMoveShortcut", "")
        Me.CheckBoxShortcutMove.Checked = My.Settings.ShortcutMoveActive
        CheckBoxShortcut_CheckedChanged(Me.CheckBoxShortcutMove, Nothing)

        'Undo
        Me.TextboxShortcutUndo = New cAppShortcutTextBox(ShortcutUndoV2)
        With Me.TextboxShortcutUndo
            .SetBounds(265, Me.CheckBoxShortcutUndo.Top, 150, 0)
            .NoValidText = ""
            AddHandler .ShortcutChanged, AddressOf ShortcutChanged
            AddHandler .ShortcutRemoved, AddressOf ShortcutRemoved
        End With
        Me.CheckBoxShortcutUndo.Text = cLanguageManager.getRMValue("Options_LabelUndoShortcut", "")
        Me.CheckBoxShortcutUndo.Checked = My.Settings.ShortcutUndoActive
        CheckBoxShortcut_CheckedChanged(Me.CheckBoxShortcutUndo, Nothing)

        'Folder1
        Me.TextboxShortcutFolder1 = New cAppShortcutTextBox(ShortcutFolder1)
        With Me.TextboxShortcutFolder1
            .SetBounds(265, Me.CheckBoxShortcutFolder1.Top, 150, 0)
            .NoValidText = ""
            AddHandler .ShortcutChanged, AddressOf ShortcutChanged
            AddHandler .ShortcutRemoved, AddressOf ShortcutRemoved
        End With
        Me.CheckBoxShortcutFolder1.Text = cLanguageManager.getRMValue("Options_LabelFolder1Shortcut", "")
        Me.CheckBoxShortcutFolder1.Checked = My.Settings.ShortcutFolder1Active
        CheckBoxShortcut_CheckedChanged(Me.CheckBoxShortcutFolder1, Nothing)

        'Folder2
        Me.TextboxShortcutFolder2 = New cAppShortcutTextBox(ShortcutFolder2)
        With Me.TextboxShortcutFolder2
            .SetBounds(265, Me.CheckBoxShortcutFolder2.Top, 150, 0)
            .NoValidText = ""
            AddHandler .ShortcutChanged, AddressOf ShortcutChanged
            AddHandler .ShortcutRemoved, AddressOf ShortcutRemoved
        End With
        Me.CheckBoxShortcutFolder2.Text = cLanguageManager.getRMValue("Options_LabelFolder2Shortcut", "")
        Me.CheckBoxShortcutFolder2.Checked = My.Settings.ShortcutFolder2Active
        CheckBoxShortcut_CheckedChanged(Me.CheckBoxShortcutFolder2, Nothing)

        'Folder3
        Me.TextboxShortcutFolder3 = New cAppShortcutTextBox(ShortcutFolder3)
        With Me.TextboxShortcutFolder3
            .SetBounds(265, Me.CheckBoxShortcutFolder3.Top, 150, 0)
            .NoValidText = ""
            AddHandler .ShortcutChanged, AddressOf ShortcutChanged
            AddHandler .ShortcutRemoved, AddressOf ShortcutRemoved
        End With
        Me.CheckBoxShortcutFolder3.Text = cLanguageManager.getRMValue("Options_LabelFolder3Shortcut", "")
        Me.CheckBoxShortcutFolder3.Checked = My.Settings.ShortcutFolder3Active
        CheckBoxShortcut_CheckedChanged(Me.CheckBoxShortcutFolder3, Nothing)

        ' Textboxes created at runtime appear only after they are added to the page.
        Me.TabPageShortcuts.Controls.AddRange(New System.Windows.Forms.Control() _
            {Me.TextboxShortcutGoto, Me.TextboxShortcutMove, Me.TextboxShortcutUndo, _
            Me.TextboxShortcutFolder1, Me.TextboxShortcutFolder2, Me.TextboxShortcutFolder3})

        ' One check after all six are set up, in addition to the ones triggered by each sync call
        ' above.
        Me.ShortcutColl.CheckSimilarityAndInvalidate()
    End Sub

    ''' <summary>
    ''' Created in InitiateTabShortcuts and left Nothing on the license-only path; the handlers
    ''' compare sender against these references.
    ''' </summary>
    Private TextboxShortcutGoto As cAppShortcutTextBox
    Private TextboxShortcutMove As cAppShortcutTextBox
    Private TextboxShortcutUndo As cAppShortcutTextBox
    Private TextboxShortcutFolder1 As cAppShortcutTextBox
    Private TextboxShortcutFolder2 As cAppShortcutTextBox
    Private TextboxShortcutFolder3 As cAppShortcutTextBox

    Private Sub ComboBoxShortcut_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' One handler for six checkboxes: sender picks the matching textbox and settings flag. It is
    ''' also called directly during setup, so sender must be one of these checkboxes for anything to
    ''' happen.
    ''' </summary>
    Private Sub CheckBoxShortcut_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxShortcutGoto.CheckedChanged, CheckBoxShortcutMove.CheckedChanged, CheckBoxShortcutUndo.CheckedChanged, CheckBoxShortcutFolder1.CheckedChanged, CheckBoxShortcutFolder2.CheckedChanged, CheckBoxShortcutFolder3.CheckedChanged
        Dim Textbox As cAppShortcutTextBox = Nothing
        Dim Checkbox As CheckBox = Nothing

        If sender Is Me.CheckBoxShortcutGoto Then
            Textbox = Me.TextboxShortcutGoto
            Checkbox = Me.CheckBoxShortcutGoto
            My.Settings.ShortcutGotoActive = Checkbox.Checked
        ElseIf sender Is Me.CheckBoxShortcutMove Then
            Textbox = Me.TextboxShortcutMove
            Checkbox = Me.CheckBoxShortcutMove
            My.Settings.ShortcutMoveActive = Checkbox.Checked
        ElseIf sender Is Me.CheckBoxShortcutUndo Then
            Textbox = Me.TextboxShortcutUndo
            Checkbox = Me.CheckBoxShortcutUndo
            My.Settings.ShortcutUndoActive = Checkbox.Checked
        ElseIf sender Is Me.CheckBoxShortcutFolder1 Then
            Textbox = Me.TextboxShortcutFolder1
            Checkbox = Me.CheckBoxShortcutFolder1
            My.Settings.ShortcutFolder1Active = Checkbox.Checked
        ElseIf sender Is Me.CheckBoxShortcutFolder2 Then
            Textbox = Me.TextboxShortcutFolder2
            Checkbox = Me.CheckBoxShortcutFolder2
            My.Settings.ShortcutFolder2Active = Checkbox.Checked
        ElseIf sender Is Me.CheckBoxShortcutFolder3 Then
            Textbox = Me.TextboxShortcutFolder3
            Checkbox = Me.CheckBoxShortcutFolder3
            My.Settings.ShortcutFolder3Active = Checkbox.Checked
        End If

        ' Skips the update when the textbox does not exist yet, such as when the handler fires
        ' before InitiateTabShortcuts built it, or when sender matched none of the checkboxes.
        If Not (Textbox Is Nothing Or Checkbox Is Nothing) Then
            Textbox.Enabled = Checkbox.Checked
            ' Both the textbox and the shared shortcut object follow the checkbox, so the
            ' collection check below sees the new active state.
            Textbox.Shortcut.Active = Checkbox.Checked
            Textbox = Nothing
            Checkbox = Nothing
            Me.ShortcutColl.CheckSimilarityAndInvalidate()
        End If
    End Sub

    ''' <summary>
    ''' Raised by a textbox after the user records a new combination; that textbox's modifiers, key
    ''' and active flag are copied into the five settings of its action.
    ''' </summary>
    Public Sub ShortcutChanged(ByVal sender As Object, ByVal shortcut As cAppShortcutv2)
        If sender Is Me.TextboxShortcutGoto Then
            My.Settings.ShortcutGotoCtrl = Me.TextboxShortcutGoto.Shortcut.Ctrl
            My.Settings.ShortcutGotoAlt = Me.TextboxShortcutGoto.Shortcut.Alt
            My.Settings.ShortcutGotoShift = Me.TextboxShortcutGoto.Shortcut.Shift
            My.Settings.ShortcutGotoKey = Me.TextboxShortcutGoto.Shortcut.Key
            My.Settings.ShortcutGotoActive = Me.TextboxShortcutGoto.Shortcut.Active
        ElseIf sender Is Me.TextboxShortcutMove Then
            My.Settings.ShortcutMoveCtrl = Me.TextboxShortcutMove.Shortcut.Ctrl
            My.Settings.ShortcutMoveAlt = Me.TextboxShortcutMove.Shortcut.Alt
            My.Settings.ShortcutMoveShift = Me.TextboxShortcutMove.Shortcut.Shift
            My.Settings.ShortcutMoveKey = Me.TextboxShortcutMove.Shortcut.Key
            My.Settings.ShortcutMoveActive = Me.TextboxShortcutMove.Shortcut.Active
        ElseIf sender Is Me.TextboxShortcutUndo Then
            My.Settings.ShortcutUndoCtrl = Me.TextboxShortcutUndo.Shortcut.Ctrl
            My.Settings.ShortcutUndoAlt = Me.TextboxShortcutUndo.Shortcut.Alt
            My.Settings.ShortcutUndoShift = Me.TextboxShortcutUndo.Shortcut.Shift
            ' The undo key is kept in ShortcutUndoKey2, unlike the ...Key settings of the other
            ' actions; persistence for undo must use this name.
            My.Settings.ShortcutUndoKey2 = Me.TextboxShortcutUndo.Shortcut.Key
            My.Settings.ShortcutUndoActive = Me.TextboxShortcutUndo.Shortcut.Active
        ElseIf sender Is Me.TextboxShortcutFolder1 Then
            My.Settings.ShortcutFolder1Ctrl = Me.TextboxShortcutFolder1.Shortcut.Ctrl
            My.Settings.ShortcutFolder1Alt = Me.TextboxShortcutFolder1.Shortcut.Alt
            My.Settings.ShortcutFolder1Shift = Me.TextboxShortcutFolder1.Shortcut.Shift
            My.Settings.ShortcutFolder1Key = Me.TextboxShortcutFolder1.Shortcut.Key
            My.Settings.ShortcutFolder1Active = Me.TextboxShortcutFolder1.Shortcut.Active
        ElseIf sender Is Me.TextboxShortcutFolder2 Then
            My.Settings.ShortcutFolder2Ctrl = Me.TextboxShortcutFolder2.Shortcut.Ctrl
            My.Settings.ShortcutFolder2Alt = Me.TextboxShortcutFolder2.Shortcut.Alt
            My.Settings.ShortcutFolder2Shift = Me.TextboxShortcutFolder2.Shortcut.Shift
            My.Settings.ShortcutFolder2Key = Me.TextboxShortcutFolder2.Shortcut.Key
            My.Settings.ShortcutFolder2Active = Me.TextboxShortcutFolder2.Shortcut.Active
        ElseIf sender Is Me.TextboxShortcutFolder3 Then
            My.Settings.ShortcutFolder3Ctrl = Me.TextboxShortcutFolder3.Shortcut.Ctrl
            My.Settings.ShortcutFolder3Alt = Me.TextboxShortcutFolder3.Shortcut.Alt
            My.Settings.ShortcutFolder3Shift = Me.TextboxShortcutFolder3.Shortcut.Shift
            My.Settings.ShortcutFolder3Key = Me.TextboxShortcutFolder3.Shortcut.Key
            My.Settings.ShortcutFolder3Active = Me.TextboxShortcutFolder3.Shortcut.Active
        End If
        ' Rerun after any change so the collection re-evaluates all shortcuts together.
        Me.ShortcutColl.CheckSimilarityAndInvalidate()
    End Sub

    ''' <summary>
    ''' Removal only clears the stored active flag; the stored modifier and key settings stay as
    ''' they were.
    ''' </summary>
    Public Sub ShortcutRemoved(ByVal sender As Object)
        If sender Is Me.TextboxShortcutGoto Then
            My.Settings.ShortcutGotoActive = False
        ElseIf sender Is Me.TextboxShortcutMove Then
            My.Settings.ShortcutMoveActive = False
        ElseIf sender Is Me.TextboxShortcutUndo Then
            My.Settings.ShortcutUndoActive = False
        ElseIf sender Is Me.TextboxShortcutFolder1 Then
            My.Settings.ShortcutFolder1Active = False
        ElseIf sender Is Me.TextboxShortcutFolder2 Then
            My.Settings.ShortcutFolder2Active = False
        ElseIf sender Is Me.TextboxShortcutFolder3 Then
            My.Settings.ShortcutFolder3Active = False
        End If
        Me.ShortcutColl.CheckSimilarityAndInvalidate()
    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                       Tab  Search                               *
    '*                                                                 *
    '*******************************************************************
    Private Sub InitiateTabSearch()
        Me.TabPageSearch.Text = cLanguageManager.getRMValue("Options_TabPageSearch_Title", "")
        Me.LabelTabSearch.Text = cLanguageManager.getRMValue("Options_LabelSearch", "")
        Me.CheckBoxSearchExact.Text = cLanguageManager.getRMValue("Options_CheckBoxSearchExact", "")
        Me.CheckBoxCompletePath.Text = cLanguageManager.getRMValue("Options_CheckBoxCompletePath", "")

        Me.CheckBoxEnableFastShortcuts.Text = cLanguageManager.getRMValue("Options_CheckBoxEnableFastShortcuts", "")
        Me.LabelEnableFastShortcuts.Text = cLanguageManager.getRMValue("Options_LabelEnableFastShortcuts", "")

        Me.CheckBoxSearchFastShortcutForAll.Text = cLanguageManager.getRMValue("Options_CheckBoxSearchFastShortcutForAll", "")
        Me.LabelFastShortcutForAll.Text = cLanguageManager.getRMValue("Options_LabelFastShortcutForAll", "")

        Me.CheckBoxCompletePath.Checked = My.Settings.SettingSearchAlsoFullPathNames
        Me.CheckBoxSearchExact.Checked = My.Settings.SettingSearchExactString

        Me.CheckBoxEnableFastShortcuts.Checked = My.Settings.EnableFastShortcut

        Me.CheckBoxSearchFastShortcutForAll.Checked = My.Settings.EnableFastShortcutForAllShortcuts
        ' The for-all option and its label are usable only while fast shortcuts are enabled; this
        ' is set directly because the Checked assignment above may not raise the handler.
        Me.CheckBoxSearchFastShortcutForAll.Enabled = Me.CheckBoxEnableFastShortcuts.Checked
        Me.LabelFastShortcutForAll.Enabled = Me.CheckBoxEnableFastShortcuts.Checked

    End Sub

    Private Sub CheckBoxCompletePath_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxCompletePath.CheckedChanged
        My.Settings.SettingSearchAlsoFullPathNames = Me.CheckBoxCompletePath.Checked
    End Sub
    Private Sub CheckBoxSearchExact_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSearchExact.CheckedChanged
        My.Settings.SettingSearchExactString = Me.CheckBoxSearchExact.Checked
    End Sub
    ''' <summary>
    ''' Keeps the dependent option and its label enabled in step with this checkbox whenever the
    ''' user toggles it.
    ''' </summary>
    Private Sub CheckBoxEnableFastShortcuts_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxEnableFastShortcuts.CheckedChanged
        My.Settings.EnableFastShortcut = Me.CheckBoxEnableFastShortcuts.Checked
        Me.CheckBoxSearchFastShortcutForAll.Enabled = Me.CheckBoxEnableFastShortcuts.Checked
        Me.LabelFastShortcutForAll.Enabled = Me.CheckBoxEnableFastShortcuts.Checked
    End Sub
    Private Sub CheckBoxSearchFastShortcut_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSearchFastShortcutForAll.CheckedChanged
        My.Settings.EnableFastShortcutForAllShortcuts = Me.CheckBoxSearchFastShortcutForAll.Checked
    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                       Tab  Mail                                 *
    '*                                                                 *
    '*******************************************************************
    Public Event ResetMailPredictions()
    ''' <summary>
    ''' Each mail option is read from its setting; the exclude option and the reset button are
    ''' enabled only while predictions are shown.
    ''' </summary>
    Private Sub InitiateTabMail()
        Me.TabPageMail.Text = cLanguageManager.getRMValue("Options_TabPageMail_Title", "")
        Me.LabelMail.Text = cLanguageManager.getRMValue("Options_LabelMail", "")

        Me.LabelSendExplanation.Text = cLanguageManager.getRMValue("Options_CheckBoxMailSentExplanation", "")

        With Me.CheckBoxMailSent
            .Text = cLanguageManager.getRMValue("Options_CheckBoxMailSent", "")
            .Checked = My.Settings.SettingRibbonMailSend
        End With
        With Me.CheckBoxMailUnread
            .Text = cLanguageManager.getRMValue("Options_CheckBoxMailMoveUnread", "")
            .Checked = My.Settings.SettingMailMarkAsRead
        End With
        With Me.CheckBoxMailPrediction
            .Text = cLanguageManager.getRMValue("Options_CheckBoxMailPrediction", "")
            .Checked = My.Settings.ShowRibbonSuggestions
        End With
        With Me.CheckBoxExcludeStandardFolders
            .Text = cLanguageManager.getRMValue("Options_CheckBoxExcludeStandardFolders", "")
            .Checked = My.Settings.MoveMailPredictionExcludeStandardFolders
            .Enabled = My.Settings.ShowRibbonSuggestions
        End With
        With Me.ButtonResetPredictions
            .Text = cLanguageManager.getRMValue("Options_ButtonResetPredictions", "")
            .Enabled = My.Settings.ShowRibbonSuggestions
        End With

    End Sub

    ''' <summary>
    ''' Shared handler for four checkboxes; sender.checked is read late-bound through Object, and
    ''' only the predictions box also toggles dependent controls.
    ''' </summary>
    Private Sub CheckBoxMail_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxMailSent.CheckedChanged, CheckBoxMailUnread.CheckedChanged, CheckBoxMailPrediction.CheckedChanged, CheckBoxExcludeStandardFolders.CheckedChanged
        If sender Is Me.CheckBoxMailSent Then
            My.Settings.SettingRibbonMailSend = sender.checked
        ElseIf sender Is Me.CheckBoxMailUnread Then
            My.Settings.SettingMailMarkAsRead = sender.checked
        ElseIf sender Is Me.CheckBoxMailPrediction Then
            My.Settings.ShowRibbonSuggestions = sender.checked
            Me.CheckBoxExcludeStandardFolders.Enabled = sender.checked
            Me.ButtonResetPredictions.Enabled = sender.checked
        ElseIf sender Is Me.CheckBoxExcludeStandardFolders Then
            My.Settings.MoveMailPredictionExcludeStandardFolders = sender.checked
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation first; only a Yes raises ResetMailPredictions, and the form itself
    ''' clears nothing.
    ''' </summary>
    Private Sub ButtonResetPredictions_Click(sender As Object, e As EventArgs) Handles ButtonResetPredictions.Click
        If MsgBox(cLanguageManager.getRMValue("Options_ButtonResetPredictionsMsgBox", ""), vbYesNo, cLanguageManager.getRMValue("Options_ButtonResetPredictions", "")) = vbYes Then
            RaiseEvent ResetMailPredictions()
        End If
    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                       Tab  Language                             *
    '*                                                                 *
    '*******************************************************************
    Private mLanguageChanged As Boolean = False
    ''' <summary>
    ''' True once the user picked a language whose code differs from the stored one; meant to be
    ''' read after the dialog closes.
    ''' </summary>
    Public ReadOnly Property LanguageChanged() As Boolean
        Get
            Return mLanguageChanged
        End Get
    End Property
    ''' <summary>
    ''' validLanguagesFull holds display names and validLanguages the matching codes at the same
    ''' index; the entry whose code equals the current language is selected, which already raises
    ''' SelectedIndexChanged.
    ''' </summary>
    Private Sub InitiateTabLanguange()
        Me.TabPageLanguage.Text = cLanguageManager.getRMValue("Options_LanguageTab", "")
        Me.LabelLanguage.Text = cLanguageManager.getRMValue("Options_LabelLanguage", "")

        For q As Integer = 0 To cLanguageManager.validLanguagesFull.Count - 1
            Me.ComboBoxLanguage.Items.Add(cLanguageManager.validLanguagesFull(q))
            If cLanguageManager.validLanguages(q) = cLanguageManager.GetSetLanguage Then
                Me.ComboBoxLanguage.SelectedIndex = q
            End If
        Next

    End Sub
    Private Sub ComboBoxLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxLanguage.SelectedIndexChanged
        ' Maps the combo index back to a code through the parallel list; the flag is raised only
        ' when the code differs from the stored one, so reselecting the current language changes
        ' nothing.
        Dim selectedLanguage As String = cLanguageManager.validLanguages(Me.ComboBoxLanguage.SelectedIndex)
        If My.Settings.Language <> selectedLanguage Then
            My.Settings.Language = cLanguageManager.validLanguages(Me.ComboBoxLanguage.SelectedIndex)
            mLanguageChanged = True
        End If
    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                       Tab  License                              *
    '*                                                                 *
    '*******************************************************************
    Private Sub InitiateTabLicense()
        ' Used on both paths of Load; the label texts are set here and the current license state
        ' by UpdateLicenseKeyInfo.
        Me.TabPageLicense.Text = cLanguageManager.getRMValue("Options_LicenseTab", "")
        Me.LabelLicense.Text = cLanguageManager.getRMValue("Options_LabelLicense", "")

        Me.ButtonLicenseGet.Text = cLanguageManager.getRMValue("Options_License_ButtonGetALicense", "")

        UpdateLicenseKeyInfo()

    End Sub

    ''' <summary>
    ''' Refreshes the status boxes and flips the single button between its remove and enter
    ''' captions, so it has to run after every key change.
    ''' </summary>
    Private Sub UpdateLicenseKeyInfo()
        Me.LabelLicenseValid.Text = cLanguageManager.getRMValue("Options_CurrentLicenseLabel", "")
        Me.LabelLicenseProductID.Text = cLanguageManager.getRMValue("Options_License_ProductID", "")
        Me.LabelLicenseSerialNo.Text = cLanguageManager.getRMValue("Options_License_SerialNo", "")

        If cLicenseManager.LicenseValid() Then
            Me.TextBoxLicenseValid.Text = cLanguageManager.getRMValue("Options_CurrentLicenseLabel_Valid", "")
            Me.TextBoxLicenseProductID.Text = cLicenseManager.ProductID.ToString()
            Me.TextBoxLicenseSerialID.Text = cLicenseManager.SerialNo.ToString()
            Me.ButtonLicenseEnterRemove.Text = cLanguageManager.getRMValue("Options_License_ButtonRemoveLicense", "")
        Else
            ' The not-valid text is a format string filled with the remaining evaluation days.
            Me.TextBoxLicenseValid.Text = String.Format(cLanguageManager.getRMValue("Options_CurrentLicenseLabel_NotValid", ""), cLicenseManager.DaysLeftForEvaluation())
            Me.TextBoxLicenseProductID.Text = cLanguageManager.getRMValue("Options_License_SerialNoNotValid", "")
            Me.TextBoxLicenseSerialID.Text = cLanguageManager.getRMValue("Options_License_ProductIDNotValid", "")
            Me.ButtonLicenseEnterRemove.Text = cLanguageManager.getRMValue("Options_License_ButtonEnterNewLicense", "")
        End If
    End Sub

    ''' <summary>
    ''' One button with two roles, chosen by the current license state: remove the key after a Yes,
    ''' or prompt for a new one.
    ''' </summary>
    Private Sub ButtonLicenseEnterRemove_Click(sender As Object, e As EventArgs) Handles ButtonLicenseEnterRemove.Click
        If cLicenseManager.LicenseValid() Then
            If MsgBox(cLanguageManager.getRMValue("Options_License_ReallyRemoveKey", ""), vbYesNo, cLanguageManager.getRMValue("Options_License_MsgBoxTitleEnterKey", "")) = MsgBoxResult.Yes Then
                cLicenseManager.RemoveLicenseKey()
                UpdateLicenseKeyInfo()
            End If
        Else
            Dim resp As String
            ' Prompts until a valid key is entered or the result is empty; InputBox returns an
            ' empty string on Cancel. An invalid key asks whether to retry, and No clears resp so
            ' the loop ends.
            Do
                resp = InputBox(cLanguageManager.getRMValue("Options_License_PleaseEnterKey", ""), _
                                cLanguageManager.getRMValue("Options_License_MsgBoxTitleEnterKey", ""))
                If Not cLicenseManager.IsLicenseValid(resp) And resp <> String.Empty Then
                    If MsgBox(cLanguageManager.getRMValue("Options_License_KeyNotValid", ""), vbYesNo, cLanguageManager.getRMValue("Options_License_MsgBoxTitleEnterKey", "")) = vbNo Then
                        resp = String.Empty
                    End If
                End If
            Loop Until cLicenseManager.IsLicenseValid(resp) Or resp = String.Empty

            ' Only a key that passed IsLicenseValid reaches ChangeLicenseKey, because otherwise
            ' the loop exits only on an empty string.
            If resp <> String.Empty Then
                cLicenseManager.ChangeLicenseKey(resp)
                UpdateLicenseKeyInfo()
            End If
        End If
    End Sub

    Private Sub ButtonLicenseGet_Click(sender As Object, e As EventArgs) Handles ButtonLicenseGet.Click
        ' The target comes from a localized resource, so each language can point somewhere else;
        ' Process.Start hands it to the shell's default handler.
        Process.Start(cLanguageManager.getRMValue("Options_License_LinkToLicenseShop", ""))
    End Sub

    '*******************************************************************
    '*                                                                 *
    '*                            About                                *
    '*                                                                 *
    '*******************************************************************
    Private Sub InitiateTabAbout()
        ' The support button text and the about content are loaded here; a failure while loading
        ' the about text is swallowed and leaves the box unchanged.
        Me.TabPageAbout.Text = cLanguageManager.getRMValue("Options_TabPageAbout_Title", "")
        Me.ButtonSupport.Text = cLanguageManager.getRMValue("Options_PayPalButtonBuy", "")

        Try
            Using Stream As New System.IO.MemoryStream
                ' The about resource is a string holding rich text. It is encoded as UTF-8 bytes,
                ' written to a memory stream and rewound to the start, because LoadFile reads from
                ' the stream's current position.
                Dim buffer As Byte() = System.Text.Encoding.UTF8.GetBytes(My.Resources.ResourcesIconFiles.About)
                Stream.Write(buffer, 0, buffer.Length)
                Stream.Seek(0, System.IO.SeekOrigin.Begin)
                Me.RichTextBoxAbout.LoadFile(Stream, System.Windows.Forms.RichTextBoxStreamType.RichText)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes the dialog, then opens the clicked link with the shell, and sets DialogResult OK for
    ''' the caller.
    ''' </summary>
    Private Sub RichTextBoxAbout_LinkClicked(sender As Object, e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBoxAbout.LinkClicked
        Me.Close()
        Process.Start(e.LinkText)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ButtonSupport_Click(sender As Object, e As EventArgs) Handles ButtonSupport.Click
        Try
            ' Any failure while starting the link is ignored, and the form stays open.
            Process.Start(cLanguageManager.getRMValue("Options_LinkPayPal", ""))
        Catch

        End Try
    End Sub

    Public Enum Tab
        TabOptions = 0
        TabLicense = 5
        TabAbout = 6
    End Enum

End Class
