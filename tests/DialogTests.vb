Imports Folders_V1
Imports System.Reflection

' The folder picker, Options, Stores and Log, each opened and used as a user does. Keys go
' through the control's message handling (key down, then the character Enter and Esc type); modal
' dialogs are answered from a timer.
<Collection("AddIn")>
Public Class DialogTests
    Implements IDisposable

    Private Shared ReadOnly AddIn As ThisAddIn = AddInSession.AddIn
    Private Shared ReadOnly Settings As Folders_V1.My.MySettings = Folders_V1.My.MySettings.Default
    Private ReadOnly mSaved As New Dictionary(Of String, Object)

    ' The forms save the settings, so each test puts back the values it found.
    Sub New()
        For Each p As Configuration.SettingsProperty In Settings.Properties
            mSaved(p.Name) = Settings(p.Name)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each s In mSaved
            Settings(s.Key) = s.Value
        Next
        Settings.Save()
        cLanguageManager.ReloadSetting()
        If Not Settings.SettingOptionRefreshMinutes Then cFolderHandler.StopTimerForRefreshFolders()
        AddInSession.ClearFolderMarks()
        AddInSession.Explorer.Ribbon.Reload()
    End Sub

#Region "Helpers"
    Private Shared Sub Press(c As Control, key As Keys)
        Dim wndProc = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim messages = New List(Of Message) From {Message.Create(c.Handle, &H100, New IntPtr(CInt(key)), IntPtr.Zero)}
        If key = Keys.Enter Or key = Keys.Escape Then messages.Add(Message.Create(c.Handle, &H102, New IntPtr(CInt(key)), IntPtr.Zero))
        For Each m In messages
            ' As the message loop does: the control is found from the window handle.
            Dim target = Control.FromHandle(m.HWnd)
            If Not target.PreProcessMessage(m) Then wndProc.Invoke(target, {m})
        Next
    End Sub

    ''' <summary>Raises a mouse event the way the list view raises it for a click or double click.</summary>
    Private Shared Sub Raise(c As Control, onEvent As String, e As EventArgs)
        c.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Function AnswerMsgBox(result As DialogResult) As Timer
        Return AddInSession.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = result)
    End Function

    ''' <summary>Opens the dialog through the ribbon, lets the user act on it, then closes it with Esc.</summary>
    Private Shared Sub OpenFromRibbon(Of T As Form)(tag As String, act As Action(Of T))
        Dim failure As Exception = Nothing
        AddInSession.AnswerDialog(Of T)(Sub(f)
                                            Try
                                                act(f)
                                            Catch ex As Exception
                                                failure = ex
                                            End Try
                                            If f.DialogResult = DialogResult.None Then Press(f, Keys.Escape)
                                        End Sub)
        Assert.True(AddInSession.Click(AddInSession.Explorer.Ribbon, tag))
        If failure IsNot Nothing Then Throw failure
    End Sub

    Private Shared Function Picker(Optional mode As Integer = ChooseFolderForm.ChooseFolderFormMode.ModeSelectFolder) As ChooseFolderForm
        Dim form As New ChooseFolderForm(mode, cFolderHandler.CurrentFolderList())
        form.Show()
        Return form
    End Function

    Private Shared Function Rows(form As ChooseFolderForm) As String()
        Return (From i As ListViewItem In form.ListViewFolders.Items Select i.Text).ToArray()
    End Function

    Private Shared Function Row(form As ChooseFolderForm, name As String) As ListViewItem
        Return form.ListViewFolders.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name)
    End Function

    Private Shared Function Chosen(form As ChooseFolderForm, act As Action) As cFolder
        Dim folder As cFolder = Nothing
        Dim handler As ChooseFolderForm.FolderChosenEventHandler = Sub(f) folder = f
        AddHandler form.FolderChosen, handler
        act()
        RemoveHandler form.FolderChosen, handler
        Assert.Equal(DialogResult.OK, form.DialogResult)
        form.DialogResult = DialogResult.None
        Return folder
    End Function

    ''' <summary>Clicks the row's shortcut cell, types the shortcut, ticks Fast and presses Enter.</summary>
    Private Shared Sub SetShortcut(form As ChooseFolderForm, name As String, shortcut As String, fast As Boolean)
        Dim cell = Row(form, name).SubItems(form.ColumnHeaderShortcut.Index).Bounds
        Raise(form.ListViewFolders, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, cell.Left + 5, cell.Top + 3, 0))
        Assert.True(form.TextBoxShortcut.Visible)
        form.TextBoxShortcut.Text = shortcut
        form.CheckBoxFastShortcut.Checked = fast
        Press(form.TextBoxShortcut, Keys.Enter)
    End Sub

    ''' <summary>As at the next start: the folder list is read back from the database.</summary>
    Private Shared Sub Restart()
        Assert.True(cFolderHandler.Initialize(AddIn))
    End Sub

    Private Shared Function Inbox() As Outlook.MAPIFolder
        Return AddIn.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function
#End Region

#Region "Folder picker"
    <Fact>
    Public Sub SearchFindsExactWordsOrFuzzyMatchesInNamesOrFullPaths()
        Using form = Picker()
            form.CheckBoxExact.Checked = True
            form.CheckBoxFull.Checked = False
            form.TextBoxChooseFolder.Text = "pro ap"
            Assert.Empty(Rows(form))
            form.CheckBoxFull.Checked = True
            Assert.Equal({"Apollo"}, Rows(form))
            form.CheckBoxExact.Checked = False
            form.TextBoxChooseFolder.Text = "invoces"
            Assert.Equal("Invoices", Rows(form)(0))
            form.TextBoxChooseFolder.Text = "archive  2025"
            Assert.Equal({"Archive 2025"}, Rows(form))
            ' An empty search lists every folder again.
            form.TextBoxChooseFolder.Text = ""
            Assert.Equal(21, Rows(form).Length)
        End Using
    End Sub

    <Fact>
    Public Sub EnterOrDoubleClickChoosesTheFolder()
        Using form = Picker()
            form.TextBoxChooseFolder.Text = "budget"
            Assert.Equal("Budget", Chosen(form, Sub() Press(form.TextBoxChooseFolder, Keys.Enter)).Name)
            form.TextBoxChooseFolder.Text = "invoices"
            Press(form.TextBoxChooseFolder, Keys.Down)
            Assert.Equal("Invoices", Chosen(form, Sub() Press(form.ListViewFolders, Keys.Enter)).Name)
            form.TextBoxChooseFolder.Text = ""
            Row(form, "Zeus").Selected = True
            Assert.Equal("Zeus", Chosen(form, Sub() Raise(form.ListViewFolders, "OnDoubleClick", EventArgs.Empty)).Name)
        End Using
    End Sub

    <Fact>
    Public Sub ListKeepsTheSelectedRowInViewWhenTheDownKeyEntersIt()
        Using form = Picker()
            form.TextBoxChooseFolder.Focus()
            form.ListViewFolders.Items(5).Selected = True
            Press(form.TextBoxChooseFolder, Keys.Down)
            Assert.True(form.ListViewFolders.Focused)
            Assert.InRange(form.ListViewFolders.TopItem.Index, 0, 5)
        End Using
    End Sub

    <Fact>
    Public Sub ShortcutSetInTheListIsKeptAfterRestartAndAFastOneChoosesAtOnce()
        Using form = Picker()
            SetShortcut(form, "Budget", "bu", True)
            Assert.Equal("bu (" & cLanguageManager.getRMValue("ChooseFolder_CheckBoxFastShortcutText") & ")", Row(form, "Budget").SubItems(1).Text)
        End Using
        Restart()
        Using form = Picker()
            Assert.Equal("Budget", Chosen(form, Sub() form.TextBoxChooseFolder.Text = "bu").Name)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshInsideThePickerKeepsTheShortcuts()
        Using form = Picker()
            SetShortcut(form, "Invoices", "in", False)
            ' The picker asks first when the last refresh took long or was not timed.
            Dim question = AnswerMsgBox(DialogResult.OK)
            form.ButtonRefreshList.PerformClick()
            question.Stop()
            form.TextBoxChooseFolder.Text = "in"
            Assert.Equal("in", Row(form, "Invoices").SubItems(1).Text)
        End Using
        Assert.Equal("in", cFolderHandler.LoadFromDisk().Find(Function(f) f.Name = "Invoices").Shortcut)
    End Sub

    <Fact>
    Public Sub ExcludedFolderStaysOutOfThePickerAfterRestartUntilUndone()
        Using form = Picker()
            form.TextBoxChooseFolder.Text = "zeus"
            form.ButtonExcludeSelectedFolder.PerformClick()
            Assert.Empty(Rows(form))
            form.ButtonUndoLastExclusion.PerformClick()
            Assert.Equal({"Zeus"}, Rows(form))
            form.ButtonExcludeSelectedFolder.PerformClick()
        End Using
        Restart()
        Using form = Picker()
            Assert.DoesNotContain("Zeus", Rows(form))
        End Using
    End Sub

    <Fact>
    Public Sub OrganizeExcludesFoldersAndSubfoldersKeptAfterRestart()
        Using form = Picker(ChooseFolderForm.ChooseFolderFormMode.ModeOrganizeFolders)
            form.TextBoxChooseFolder.Text = "projects"
            form.ListViewFolders.SelectedItems.Clear()
            Row(form, "Projects").Selected = True
            form.ButtonOrganizeExcludeSubFolders.PerformClick()
            ' Space on a row clears its check box.
            form.TextBoxChooseFolder.Text = "invoices"
            form.ListViewFolders.Focus()
            Row(form, "Invoices").Focused = True
            Press(form.ListViewFolders, Keys.Space)
            form.TextBoxChooseFolder.Text = ""
            Assert.Equal({"Apollo", "Archive 2025", "Invoices", "Zeus"}, From i As ListViewItem In form.ListViewFolders.Items Where Not i.Checked Select i.Text Order By Text)
        End Using
        Restart()
        Using form = Picker()
            Assert.Equal(17, Rows(form).Length)
            Assert.Empty(Rows(form).Intersect({"Apollo", "Archive 2025", "Invoices", "Zeus"}))
        End Using
        Using form = Picker(ChooseFolderForm.ChooseFolderFormMode.ModeOrganizeFolders)
            form.ListViewFolders.SelectedItems.Clear()
            Row(form, "Projects").Selected = True
            form.ButtonOrganizeIncludeSubfolders.PerformClick()
            Assert.Equal({"Invoices"}, From i As ListViewItem In form.ListViewFolders.Items Where Not i.Checked Select i.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PanelsColumnsAndSizeAreKeptInTheSettings()
        Dim size As Drawing.Size
        Using form = Picker(1)
            form.ButtonMoreOptions.PerformClick()
            form.ButtonSearch.PerformClick()
            form.Width += 100
            form.ColumnHeaderFolder.Width = 300
            size = form.Size
            form.Close()
        End Using
        Settings.Reload()
        Using form = Picker(1)
            Assert.Equal(size, form.Size)
            Assert.Equal(300, form.ColumnHeaderFolder.Width)
            Assert.True(form.PanelRight.Width > 100)
            Assert.Equal(form.PanelSearchTop.Height, form.PanelSearchInternal.Height)
        End Using
    End Sub

    <Fact>
    Public Sub MovePanelMarksTheMailReadAndGoesToTheFolder()
        Dim mail = Inbox().Items.Cast(Of Object).First(Function(m) m.Subject = "Team lunch on Friday")
        Dim explorer = AddIn.Application.ActiveExplorer
        explorer.SelectItems({mail})
        cSelectionChangeHandler.Selection_Changed()
        OpenFromRibbon(Of ChooseFolderForm)("FolderMove", Sub(f)
                                                               f.CheckBoxRead.Checked = True
                                                               f.CheckBoxGotoAfterMove.Checked = True
                                                               f.TextBoxChooseFolder.Text = "invoices"
                                                               Press(f.TextBoxChooseFolder, Keys.Enter)
                                                           End Sub)
        Dim invoices = Inbox().Folders("Invoices")
        Dim moved = invoices.Items.Cast(Of Object).FirstOrDefault(Function(m) m.Subject = "Team lunch on Friday")
        Try
            Assert.NotNull(moved)
            Assert.False(moved.UnRead)
            Assert.Equal("Invoices", explorer.CurrentFolder.Name)
            Assert.Contains(String.Format(cLanguageManager.getRMValue("Log_MoveObject_Text"), "Team lunch on Friday", "Inbox", "Invoices"), From e In cLogManager.Log Select e.Text)
            ' Undo takes the mail back and leaves the choice to go to the folder as it was.
            Assert.True(AddInSession.Click(AddInSession.Explorer.Ribbon, "Undo"))
            Assert.Same(Inbox(), moved.Parent)
            Assert.True(Settings.GotoFolderAfterMove)
        Finally
            If moved IsNot Nothing Then moved.UnRead = True : moved.Move(Inbox())
            explorer.CurrentFolder = Inbox()
        End Try
    End Sub

    <Fact>
    Public Sub AdminEntryStringAsksThePasswordAndTogglesAdminMode()
        Dim inputBox = Function(f As Form) f.GetType() Is GetType(Form) AndAlso f.Modal
        Dim typePassword = Function(password As String) AddInSession.Answer(inputBox, Sub(f)
                                                                             AllControls(f).OfType(Of TextBox).First().Text = password
                                                                             AllControls(f).OfType(Of Button).First().PerformClick()
                                                                         End Sub)
        Using form = Picker()
            ' A wrong password changes nothing.
            typePassword("wrong")
            form.TextBoxChooseFolder.Text = Folders_V1.My.Resources.General.Admin_EntryString
            Assert.False(Settings.AdminMode)
            typePassword(Folders_V1.My.Resources.General.Admin_Password)
            Dim message = AnswerMsgBox(DialogResult.OK)
            form.TextBoxChooseFolder.Text = Folders_V1.My.Resources.General.Admin_EntryString
            Assert.False(message.Enabled)
            Assert.True(Settings.AdminMode)
            Assert.Equal("", form.TextBoxChooseFolder.Text)
        End Using
    End Sub
#End Region

#Region "Options"
    <Fact>
    Public Sub RefreshTabSetsTheTimerResetsStatisticsAndRefreshesAfterFolderChanges()
        cFolderHandler.UpdateFolderListInBackground()
        AddInSession.WaitFor(Function() cFolderHandler.NumberOfUpdates > 0)
        Dim label As String = Nothing
        OpenFromRibbon(Of OptionsForm)("Options", Sub(f)
                                                      f.CheckBoxRefreshMinutes.Checked = True
                                                      f.ComboBoxRefreshMinutesChooser.SelectedIndex = 3
                                                      f.CheckBoxRefreshChangeFolder.Checked = True
                                                      f.ButtonResetStatistics.PerformClick()
                                                      label = f.LabelFolderRefreshTime.Text
                                                  End Sub)
        Assert.Equal(cLanguageManager.getRMValue("Options_RefreshCountResetted"), label)
        Assert.Equal(0, cFolderHandler.NumberOfUpdates)
        Dim timer = CType(GetType(cFolderHandler).GetProperty("TimerForRefreshFolders", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), System.Timers.Timer)
        Assert.True(timer.Enabled)
        Assert.Equal(10 * 60 * 1000, timer.Interval)

        ' The next scan listens to the folders; a folder made in Outlook is listed after the delay.
        cFolderHandler.CurrentFolderList(True)
        Dim finance = AddInSession.Folder("0001", "Finance")
        finance.Folders.Add("Taxes")
        Try
            AddInSession.WaitFor(Function() cFolderHandler.CurrentFolderList().Exists(Function(f) f.Name = "Taxes"))
        Finally
            finance.Folders("Taxes").Delete()
        End Try
        AddInSession.WaitFor(Function() Not cFolderHandler.CurrentFolderList().Exists(Function(f) f.Name = "Taxes"))
    End Sub

    <Fact>
    Public Sub SearchTabMakesEveryShortcutFastOnlyWhileFastShortcutsAreOn()
        Dim forAllEnabledWhenOff As Boolean
        OpenFromRibbon(Of OptionsForm)("Options", Sub(f)
                                                      f.TabControlOptions.SelectedTab = f.TabPageSearch
                                                      f.CheckBoxEnableFastShortcuts.Checked = False
                                                      forAllEnabledWhenOff = f.CheckBoxSearchFastShortcutForAll.Enabled
                                                      f.CheckBoxEnableFastShortcuts.Checked = True
                                                      f.CheckBoxSearchFastShortcutForAll.Checked = True
                                                  End Sub)
        Assert.False(forAllEnabledWhenOff)
        Using form = Picker()
            SetShortcut(form, "Invoices", "iv", False)
            Assert.Equal("Invoices", Chosen(form, Sub() form.TextBoxChooseFolder.Text = "iv").Name)
        End Using
    End Sub

    <Fact>
    Public Sub MailTabSwitchesTheComposeRibbonAndTheSuggestions()
        Dim ribbon = AddInSession.Explorer.Ribbon
        Dim standardFoldersEnabledWithoutSuggestions As Boolean
        OpenFromRibbon(Of OptionsForm)("Options", Sub(f)
                                                      f.TabControlOptions.SelectedTab = f.TabPageMail
                                                      f.CheckBoxMailSent.Checked = False
                                                      f.CheckBoxMailPrediction.Checked = False
                                                      standardFoldersEnabledWithoutSuggestions = f.CheckBoxExcludeStandardFolders.Enabled
                                                  End Sub)
        Assert.False(standardFoldersEnabledWithoutSuggestions)
        Assert.Equal("", AddIn.MyRibbon.GetCustomUI("Microsoft.Outlook.Mail.Compose"))
        ribbon.Reload()
        Assert.False(ribbon.VisibleOf("Folder1"))
    End Sub

    <Fact>
    Public Sub LanguageTabTurnsTheRibbonGerman()
        OpenFromRibbon(Of OptionsForm)("Options", Sub(f) f.ComboBoxLanguage.SelectedIndex = Array.IndexOf(cLanguageManager.validLanguages, "DE"))
        AddInSession.Explorer.Ribbon.Reload()
        Assert.Equal(Folders_V1.My.Resources.Deutsch.ResourceManager.GetString("Ribbon_GoToFolder"), AddInSession.Explorer.Ribbon.LabelOf("FolderSwitch"))
    End Sub

    <Fact>
    Public Sub AboutOpensOptionsOnTheAboutTabWithEveryTextFound()
        Dim onAbout As Boolean
        Dim about As String = Nothing
        Dim notFound As String() = Nothing
        OpenFromRibbon(Of OptionsForm)("About", Sub(f)
                                                    onAbout = f.TabControlOptions.SelectedTab Is f.TabPageAbout
                                                    about = f.RichTextBoxAbout.Text
                                                    notFound = (From c In AllControls(f) Where c.Text.Contains("STRING NOT FOUND") Select c.Name).ToArray()
                                                End Sub)
        Assert.True(onAbout)
        Assert.StartsWith(Folders_V1.My.Resources.General.StringAppName, about)
        Assert.Empty(notFound)
    End Sub
#End Region

#Region "Licence reminder"
    ''' <summary>The trial's reminder, as the start sets it but after a second, is answered OK; the licence
    ''' dialog it asks for must open, and is handed to act before Esc closes it.</summary>
    Private Shared Sub ReminderOpensTheLicenceDialog(act As Action(Of OptionsForm))
        Dim opened As Boolean
        Settings.LicenseMessageDelayInSeconds = 1
        cLicenseManager.CheckLicenseOnStartup(AddIn.MyRibbon)
        Dim reminder = AnswerMsgBox(DialogResult.OK)
        Dim dialog = AddInSession.Answer(Function(f) TypeOf f Is OptionsForm, Sub(f)
                                                                                  opened = True
                                                                                  act(CType(f, OptionsForm))
                                                                                  Press(f, Keys.Escape)
                                                                              End Sub)
        Try
            AddInSession.WaitFor(Function() Not reminder.Enabled)
            AddInSession.WaitFor(Function() opened AndAlso Not Application.OpenForms.OfType(Of OptionsForm).Any(), 5)
        Finally
            dialog.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ReminderOpensTheLicencePageWithItsFields()
        Dim fieldsShown As Boolean
        ReminderOpensTheLicenceDialog(Sub(f) fieldsShown = f.TextBoxLicenseValid.Visible And f.ButtonLicenseEnterRemove.Visible)
        Assert.True(fieldsShown)
    End Sub

    <Fact>
    Public Sub ReminderOpensTheLicenceDialogAfterOptionsWasClosed()
        OpenFromRibbon(Of OptionsForm)("Options", Sub(f) Return)
        ReminderOpensTheLicenceDialog(Sub(f) Return)
    End Sub
#End Region

#Region "Stores"
    <Fact>
    Public Sub StoreUncheckedInTheStoreFormLeavesThePickerAtOnceButTheLastOneStays()
        Dim lastOneStays As Boolean
        OpenFromRibbon(Of StoreForm)("Stores", Sub(f)
                                                   f.ListViewStores.Items(1).Checked = False
                                                   ' Unchecking the last one is refused with a message.
                                                   Dim refusal = AnswerMsgBox(DialogResult.OK)
                                                   f.ListViewStores.Items(0).Checked = False
                                                   lastOneStays = f.ListViewStores.Items(0).Checked And Not refusal.Enabled
                                               End Sub)
        Try
            Assert.True(lastOneStays)
            Using form = Picker()
                Assert.Equal(14, Rows(form).Length)
                Assert.DoesNotContain("Hermes", Rows(form))
            End Using
        Finally
            Dim stores = cStoreHandler.AllStores()
            Using form As New StoreForm(stores)
                form.Show()
                form.ListViewStores.Items(1).Checked = True
            End Using
            AddInSession.WaitFor(Function() Not cFolderHandler.FolderRefreshRunning)
            cFolderHandler.CurrentFolderList(True)
        End Try
    End Sub
#End Region

#Region "Log"
    <Fact>
    Public Sub LogListsThisRunsEntriesAndSaveWritesThemToTheDesktop()
        Settings.AdminMode = True
        OpenFromRibbon(Of ChooseFolderForm)("FolderSwitch", Sub(f)
                                                                f.TextBoxChooseFolder.Text = "invoices"
                                                                Press(f.TextBoxChooseFolder, Keys.Enter)
                                                            End Sub)
        AddIn.Application.ActiveExplorer.CurrentFolder = Inbox()
        Dim entries As String() = Nothing
        Dim savedWithoutError As Boolean
        OpenFromRibbon(Of LogForm)("Log", Sub(f)
                                              entries = (From i As ListViewItem In f.ListViewLog.Items Select i.SubItems(1).Text).ToArray()
                                              Dim errorMessage = AnswerMsgBox(DialogResult.OK)
                                              f.ButtonSave.PerformClick()
                                              savedWithoutError = errorMessage.Enabled
                                              errorMessage.Stop()
                                          End Sub)
        Assert.True(savedWithoutError)
        Dim opened = String.Format(cLanguageManager.getRMValue("Log_OpenFolder_Text"), "Invoices")
        Assert.Contains(opened, entries)
        ' Refreshes are shown in admin mode.
        Assert.Contains(entries, Function(e) e.StartsWith(cLanguageManager.getRMValue("Log_Refresh_Text").Split("{"c)(0)))
        Dim desktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim saved = New IO.DirectoryInfo(desktop).GetFiles("*.txt").OrderBy(Function(f) f.LastWriteTime).Last()
        Try
            Assert.Contains(opened, IO.File.ReadAllText(saved.FullName))
        Finally
            saved.Delete()
        End Try
    End Sub
#End Region
End Class
