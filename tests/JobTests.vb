Imports System.Reflection
Imports Folders_V1
Imports HostStandIn.Host

' The add-in's jobs, each started as the host starts it: a ribbon click with the control's tag or a shortcut's key press.
' The picker is answered as the user does: part of a folder name typed into its search box, then Enter.
<Collection("AddIn")>
Public Class JobTests
    Implements IDisposable

    Private Shared ReadOnly App As Outlook.Application = AddInSession.App
    Private Shared ReadOnly Explorer As ExplorerForm = AddInSession.Explorer
    Private Shared ReadOnly MyRibbon As Ribbon = AddInSession.AddIn.MyRibbon
    Private Shared ReadOnly OnKeyDown As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)

    ' What a test changed, put back in Dispose: mails and their home folders, windows, answer timers.
    Private ReadOnly mHomes As New List(Of Tuple(Of Object, Outlook.MAPIFolder))
    Private ReadOnly mWindows As New List(Of Form)
    Private ReadOnly mTimers As New List(Of Timer)
    Private ReadOnly mReplies As New List(Of Outlook.MailItem)

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimers.ForEach(Sub(t) t.Dispose())
        mWindows.ForEach(Sub(w) w.Close())
        mReplies.ForEach(Sub(m) m.SetConversation(Nothing, Nothing))
        For Each h In mHomes
            If h.Item1.Parent IsNot h.Item2 Then h.Item1.Move(h.Item2)
        Next
        App.Activate(App.ActiveExplorer())
        App.ActiveExplorer().CurrentFolder = Folder("Inbox")
        AddInSession.Settings.Reload()
        Dim settings = AddInSession.Settings
        MyRibbon.ShortcutGoto.Change(settings.ShortcutGotoCtrl, settings.ShortcutGotoAlt, settings.ShortcutGotoShift, settings.ShortcutGotoKey, settings.ShortcutGotoActive)
        AddInSession.WaitFor(Function() Not MyRibbon.FolderSuggestionRunning)
    End Sub

    Private Shared Function Folder(ParamArray path As String()) As Outlook.Folder
        Return AddInSession.Folder("0001", path)
    End Function

    ''' <summary>The mail with this subject in the folder at this path; Dispose moves it back there.</summary>
    Private Function MailIn(subject As String, ParamArray path As String()) As Object
        Dim home = Folder(path)
        Dim m = home.Items.Cast(Of Object).First(Function(i) i.Subject = subject)
        mHomes.Add(Tuple.Create(m, CType(home, Outlook.MAPIFolder)))
        Return m
    End Function

    ''' <summary>Once a form of this kind is open, answers it (from a timer, so inside a modal loop); if the
    ''' answer leaves it open, it is closed so that the test goes on.</summary>
    Private Sub Answer(isIt As Func(Of Form, Boolean), answerIt As Action(Of Form))
        mTimers.Add(AddInSession.Answer(isIt, Sub(f)
                                                  If f.InvokeRequired Then
                                                      f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                                      Return
                                                  End If
                                                  answerIt(f)
                                                  If f.DialogResult = DialogResult.None Then f.Close()
                                              End Sub))
    End Sub

    ''' <summary>Types the name into the picker's search box and presses Enter there.</summary>
    Private Sub ChooseInPicker(name As String)
        Answer(Function(f) TypeOf f Is ChooseFolderForm,
               Sub(f)
                   Dim box = CType(f, ChooseFolderForm).TextBoxChooseFolder
                   box.Text = name
                   OnKeyDown.Invoke(box, {New KeyEventArgs(Keys.Enter)})
               End Sub)
    End Sub

    ''' <summary>The user selects these mails in the explorer; the suggestions for them are awaited.</summary>
    Private Shared Sub SelectMails(ParamArray mails As Object())
        App.ActiveExplorer().SelectItems(mails)
        AddInSession.WaitFor(Function() Not MyRibbon.FolderSuggestionRunning)
    End Sub

    Private Sub MoveInPicker(target As String, ParamArray mails As Object())
        SelectMails(mails)
        ChooseInPicker(target)
        Assert.True(AddInSession.Click(Explorer.Ribbon, "FolderMove"))
    End Sub

    ''' <summary>A new mail with a recipient and subject; Dispose moves the sent copy to Deleted Items.</summary>
    Private Function NewMail(subject As String) As ComposeForm
        Dim compose = Explorer.NewMail()
        mWindows.Add(compose)
        mHomes.Add(Tuple.Create(CObj(compose.Mail), CType(Folder("Deleted Items"), Outlook.MAPIFolder)))
        compose.ToBox.Text = "anna@example.org"
        compose.SubjectBox.Text = subject
        Return compose
    End Function

    <Fact>
    Public Sub StartedByTheHostTheFolderListIsLoadedAndGoToIsEnabled()
        Dim ribbon = AddInSession.Explorer.Ribbon
        ribbon.Reload()
        Assert.True(cFolderHandler.FolderListAvailable)
        Assert.True(ribbon.EnabledOf("FolderSwitch"))
        Assert.False(ribbon.EnabledOf("FolderMove"))
    End Sub

    ''' <summary>The add-in's next start, in a domain of its own (Globals.ThisAddIn is set once a domain), on the
    ''' data this run left: the folder list is read from the database.</summary>
    Public Class NextStart
        Inherits MarshalByRefObject

        Public Function StoresButtonShown() As Boolean
            Dim host As New AddInHost(HostStandIn.Mailbox.Load("sample-mailbox.xml"))
            host.Start()
            cLicenseManager.LicenseMessageTimer.Stop()
            Dim ribbon = host.CreateRibbonBar("Microsoft.Outlook.Explorer")
            AddInSession.WaitFor(Function() cFolderHandler.FolderListAvailable)
            ribbon.Reload()
            AddInSession.StopTimers(CType(host.AddIn, ThisAddIn))
            Return ribbon.VisibleOf("Stores")
        End Function
    End Class

    <Fact>
    Public Sub NextStartShowsTheStoresButtonForTwoStores()
        Assert.True(cFolderHandler.FolderListAvailable)
        Dim domain = AppDomain.CreateDomain("NextStart", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim start = CType(domain.CreateInstanceAndUnwrap(GetType(NextStart).Assembly.FullName, GetType(NextStart).FullName), NextStart)
            Assert.True(start.StoresButtonShown())
        Finally
            AppDomain.Unload(domain)
        End Try
    End Sub

    <Fact>
    Public Sub GoToShowsTheFolderChosenInThePicker()
        ChooseInPicker("Apoll")
        Assert.True(AddInSession.Click(Explorer.Ribbon, "FolderSwitch"))
        Assert.Same(Folder("Inbox", "Projects", "Apollo"), App.ActiveExplorer().CurrentFolder)
    End Sub

    <Fact>
    Public Sub MoveTakesBothSelectedMailsToTheChosenFolder()
        Dim lunch = MailIn("Team lunch on Friday", "Inbox")
        Dim report = MailIn("Delivery report", "Inbox")
        MoveInPicker("Zeus", lunch, report)
        Assert.Same(Folder("Inbox", "Projects", "Zeus"), lunch.Parent)
        Assert.Same(Folder("Inbox", "Projects", "Zeus"), report.Parent)
    End Sub

    <Fact>
    Public Sub SuggestedFolderTakesAMailLikeOnesMovedThere()
        Dim taught = MailIn("Invoice 4711 for server hosting", "Inbox")
        Dim mail = MailIn("Invoice 4712 for server hosting", "Inbox")
        MoveInPicker("Invoices", taught)
        SelectMails(mail)
        Explorer.Ribbon.Reload()
        Assert.Equal("Invoices", Explorer.Ribbon.LabelOf("Folder1"))
        Assert.True(AddInSession.Click(Explorer.Ribbon, "Folder1"))
        Assert.Same(Folder("Inbox", "Invoices"), mail.Parent)
    End Sub

    <Fact>
    Public Sub SuggestedFolderStaysAvailableAfterADraftWithoutSuggestions()
        SelectMails(MailIn("Budget planning 2027", "Inbox"))
        Dim batches As Integer = 0
        Dim handler As cConversationPredictionManager.ConversationListLoadedEventHandler = Sub(list, sender, target) If target = cSelectionChangeHandler.ResultFor.InspectorWrite Then batches += 1
        AddHandler cConversationPredictionManager.ConversationListLoaded, handler
        Try
            ' A new mail, with neither a conversation nor keywords yet, is opened and closed again.
            mWindows.Add(Explorer.NewMail())
            AddInSession.WaitFor(Function() batches > 0)
            mWindows(0).Close()
        Finally
            RemoveHandler cConversationPredictionManager.ConversationListLoaded, handler
        End Try
        Explorer.Ribbon.Reload()
        Assert.Equal("Budget", Explorer.Ribbon.LabelOf("Folder1"))
        Assert.True(Explorer.Ribbon.EnabledOf("Folder1"))
    End Sub

    <Fact>
    Public Sub ReadWindowMovesItsMailToTheChosenFolder()
        Dim mail = MailIn("Team lunch on Friday", "Inbox")
        Dim read = Explorer.OpenItem(mail)
        mWindows.Add(read)
        ChooseInPicker("Apoll")
        Assert.True(AddInSession.Click(read.Ribbon, "ReadMessageMove"))
        Assert.Same(Folder("Inbox", "Projects", "Apollo"), mail.Parent)
    End Sub

    <Fact>
    Public Sub UndoTakesTheMovedMailsBack()
        Dim lunch = MailIn("Team lunch on Friday", "Inbox")
        Dim meeting = MailIn("Meeting: project kickoff", "Inbox")
        MoveInPicker("Zeus", lunch, meeting)
        Assert.True(AddInSession.Click(Explorer.Ribbon, "Undo"))
        Assert.Same(Folder("Inbox"), lunch.Parent)
        Assert.Same(Folder("Inbox"), meeting.Parent)
    End Sub

    <Fact>
    Public Sub DraftSentAfterChoosingAFolderIsFiledThere()
        Dim compose = NewMail("Budget figures")
        ChooseInPicker("Budget")
        Assert.True(AddInSession.Click(compose.Ribbon, "FolderMoveAfterSending"))
        Assert.True(compose.Send())
        Assert.Same(Folder("Finance", "Budget"), compose.Mail.Parent)
    End Sub

    ''' <summary>Waits until the ribbon shows this folder on the control, once the suggestions are done.</summary>
    Private Shared Sub WaitForSuggestion(ribbon As RibbonBar, tag As String, folder As String)
        AddInSession.WaitFor(Function()
                                 ribbon.Reload()
                                 Return Not MyRibbon.FolderSuggestionRunning AndAlso ribbon.LabelOf(tag) = folder
                             End Function)
    End Sub

    ''' <summary>A reply window; Dispose closes it and moves the sent copy to Deleted Items, out of the conversation.</summary>
    Private Function Replied(reply As ComposeForm) As ComposeForm
        mWindows.Add(reply)
        mReplies.Add(reply.Mail)
        mHomes.Add(Tuple.Create(CObj(reply.Mail), CType(Folder("Deleted Items"), Outlook.MAPIFolder)))
        Return reply
    End Function

    <Fact>
    Public Sub ReplysSuggestedFolderReceivesTheSentCopy()
        Dim mail = MailIn("Budget planning 2027", "Inbox")
        SelectMails(mail)
        Dim read = Explorer.OpenItem(mail)
        mWindows.Add(read)
        Dim reply = Replied(read.Reply())
        WaitForSuggestion(reply.Ribbon, "WriteMessageFolder1", "Budget")
        Assert.True(AddInSession.Click(reply.Ribbon, "WriteMessageFolder1"))
        Assert.True(reply.Send())
        Assert.Same(Folder("Finance", "Budget"), reply.Mail.Parent)
    End Sub

    <Fact>
    Public Sub InlineReplysSuggestedFolderReceivesTheSentCopy()
        SelectMails(MailIn("Budget planning 2027", "Inbox"))
        Dim reply = Replied(Explorer.ReplyInline())
        WaitForSuggestion(Explorer.Ribbon, "WriteMessageInlineFolder1", "Budget")
        Assert.True(AddInSession.Click(Explorer.Ribbon, "WriteMessageInlineFolder1"))
        Assert.True(reply.Send())
        Assert.Same(Folder("Finance", "Budget"), reply.Mail.Parent)
        Assert.False(Explorer.Ribbon.VisibleOf("WriteMessageInlineFolder1"))
    End Sub

    <Fact>
    Public Sub FolderRenamedInOutlookShowsItsNewNameInThePickerAfterTheSwitchToIt()
        Dim zeus = Folder("Inbox", "Projects", "Zeus")
        App.ActiveExplorer().CurrentFolder = Folder("Inbox")
        zeus.Name = "Zeus 2027"
        Try
            App.ActiveExplorer().CurrentFolder = zeus
            Dim names As String() = Nothing
            Answer(Function(f) TypeOf f Is ChooseFolderForm, Sub(f) names = (From i As ListViewItem In CType(f, ChooseFolderForm).ListViewFolders.Items Select i.Text).ToArray())
            Assert.True(AddInSession.Click(Explorer.Ribbon, "FolderSwitch"))
            Assert.Contains("Zeus 2027", names)
        Finally
            zeus.Name = "Zeus"
            App.ActiveExplorer().CurrentFolder = Folder("Inbox")
            App.ActiveExplorer().CurrentFolder = zeus
        End Try
    End Sub

    ''' <summary>Clicks Refresh in the More menu and waits until the new list is in place.</summary>
    Private Shared Sub Refresh()
        Dim done As Boolean = False
        Dim handler As cFolderHandler.FolderListChangeEventHandler = Sub(e) done = done Or e = cFolderHandlerEnum.FolderListInitialized
        AddHandler cFolderHandler.FolderListChange, handler
        Try
            Assert.True(AddInSession.Click(Explorer.Ribbon, "Refresh"))
            AddInSession.WaitFor(Function() done, 30)
        Finally
            RemoveHandler cFolderHandler.FolderListChange, handler
        End Try
    End Sub

    <Fact>
    Public Sub RefreshBringsANewFolderIntoThePicker()
        Dim added = Folder("Finance").Folders.Add("Taxes 2026")
        Try
            Refresh()
            ChooseInPicker("Taxes 2026")
            Assert.True(AddInSession.Click(Explorer.Ribbon, "FolderSwitch"))
            Assert.Same(added, App.ActiveExplorer().CurrentFolder)
        Finally
            App.ActiveExplorer().CurrentFolder = Folder("Inbox")
            added.Delete()
            Refresh()
        End Try
    End Sub

    <Fact>
    Public Sub GoToShortcutKeyOpensThePickerAndShowsTheChosenFolder()
        ' No modifier is held under the test display, so the go-to shortcut gets keys without one, as
        ' the Options form would change it.
        MyRibbon.ShortcutGoto.Change(False, False, False, Keys.F6, True)
        Dim shortcuts = CType(GetType(ThisAddIn).GetField("AppShortcutsV2", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(AddInSession.AddIn), IMessageFilter)
        ChooseInPicker("Zeus")
        Assert.True(shortcuts.PreFilterMessage(Message.Create(Explorer.Handle, &H100, New IntPtr(Keys.F6), IntPtr.Zero)))
        Assert.Same(Folder("Inbox", "Projects", "Zeus"), App.ActiveExplorer().CurrentFolder)
    End Sub

    ' The dialogs of the explorer ribbon open (Options, License and About on their own tab); the update
    ' check without a server ends in a message box.
    <Theory>
    <InlineData("OrganizeFolders", "ChooseFolderForm", -1)>
    <InlineData("Stores", "StoreForm", -1)>
    <InlineData("Options", "OptionsForm", CInt(OptionsForm.Tab.TabOptions))>
    <InlineData("Log", "LogForm", -1)>
    <InlineData("License", "OptionsForm", CInt(OptionsForm.Tab.TabLicense))>
    <InlineData("About", "OptionsForm", CInt(OptionsForm.Tab.TabAbout))>
    <InlineData("Update", "MessageBoxForm", -1)>
    Public Sub DialogButtonOpensItsDialog(tag As String, form As String, tab As Integer)
        Dim opened As Form = Nothing
        Dim shownTab As Integer = -1
        Answer(Function(f)
                   If f.GetType().Name <> form Then Return False
                   opened = f
                   Return True
               End Function,
               Sub(f) If TypeOf f Is OptionsForm Then shownTab = CType(f, OptionsForm).TabControlOptions.SelectedIndex)
        Assert.True(AddInSession.Click(Explorer.Ribbon, tag))
        AddInSession.WaitFor(Function() opened IsNot Nothing AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = form))
        Assert.Equal(tab, shownTab)
    End Sub

    ' The suggestion buttons of each window move its mail (the explorer's selection, the read window's
    ' mail, the draft once sent) to the folder in their own slot.
    <Theory>
    <InlineData("Folder2", "ExplorerFolder", 2)>
    <InlineData("Folder3", "ExplorerFolder", 3)>
    <InlineData("ReadMessageFolder1", "ReadMessageFolder", 1)>
    <InlineData("ReadMessageFolder2", "ReadMessageFolder", 2)>
    <InlineData("ReadMessageFolder3", "ReadMessageFolder", 3)>
    <InlineData("WriteMessageFolder1", "WriteMessageFolder", 1)>
    <InlineData("WriteMessageFolder2", "WriteMessageFolder", 2)>
    <InlineData("WriteMessageFolder3", "WriteMessageFolder", 3)>
    Public Sub SuggestionButtonMovesToTheFolderInItsSlot(tag As String, slot As String, n As Integer)
        Dim targets = {Folder("Inbox", "Projects", "Apollo"), Folder("Inbox", "Projects", "Zeus"), Folder("Inbox", "Invoices")}
        Dim mail = MailIn("Team lunch on Friday", "Inbox")
        SelectMails(mail)
        Dim ribbon = Explorer.Ribbon
        If slot = "ReadMessageFolder" Then
            Dim read = Explorer.OpenItem(mail)
            mWindows.Add(read)
            ribbon = read.Ribbon
        ElseIf slot = "WriteMessageFolder" Then
            Dim compose = NewMail("Lunch menu")
            ribbon = compose.Ribbon
            mail = compose.Mail
        End If
        ' The window's own suggestions are done before the slots are set.
        Threading.Thread.Sleep(300)
        AddInSession.WaitFor(Function() Not MyRibbon.FolderSuggestionRunning)
        For i = 1 To 3
            GetType(Ribbon).GetField(slot & i).SetValue(MyRibbon, New cFolder(targets(i - 1)))
        Next
        Assert.True(AddInSession.Click(ribbon, tag))
        If TypeOf ribbon.Parent Is ComposeForm Then Assert.True(CType(ribbon.Parent, ComposeForm).Send())
        Assert.Same(targets(n - 1), mail.Parent)
    End Sub
End Class
