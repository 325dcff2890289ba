Imports Folders_V1

' The stores, the folder scan over them, and the suggestions by conversation.
<Collection("AddIn")>
Public Class StoreTests
    Implements IDisposable

    ' The add-in as the host started it.
    Private Shared ReadOnly AddIn As ThisAddIn = AddInSession.AddIn

    Private Shared ReadOnly Settings As Folders_V1.My.MySettings = Folders_V1.My.MySettings.Default

    ' Only the conversation worker runs, so the ribbon shows its suggestions alone.
    Sub New()
        Settings.MoveMailPredictionWithKeywords = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Settings.Reload()
    End Sub

    ''' <summary>Unchecks (or checks) the store's row in the store form, as the user does.</summary>
    Private Shared Sub SetStoreIncluded(storeID As String, included As Boolean)
        Dim stores = cStoreHandler.AllStores()
        Using form As New StoreForm(stores)
            form.Show()
            form.ListViewStores.Items(stores.FindIndex(Function(s) s.StoreID = storeID)).Checked = included
            Assert.True(form.SomethingChanged)
        End Using
    End Sub

    <Fact>
    Public Sub ScanListsEveryFolderOfIncludedStoresAndNoneOfAnExcludedOne()
        SetStoreIncluded("0002", False)
        Try
            Dim folders = cFolderHandler.CurrentFolderList(True)
            Assert.DoesNotContain(folders, Function(f) f.StoreID = "0002")
            Assert.Equal({"Apollo", "Archive 2025", "Budget", "Deleted Items", "Drafts", "Finance", "Inbox", "Invoices", "Junk Email", "Mailbox", "Outbox", "Projects", "Sent Items", "Zeus"},
                         From f In folders Where f.StoreID = "0001" Select f.Name Order By Name)
        Finally
            SetStoreIncluded("0002", True)
        End Try
        Assert.Equal(7, cFolderHandler.CurrentFolderList(True).Where(Function(f) f.StoreID = "0002").Count())
    End Sub

    <Fact>
    Public Sub RefreshThatFindsNoFolderKeepsTheListInMemoryAndOnDisk()
        Dim stores = cStoreHandler.AllStores()
        Dim done As New Threading.ManualResetEventSlim
        Dim handler As cFolderHandler.FolderListChangeEventHandler = Sub(n) If n = cFolderHandlerEnum.FolderListCouldNotInitialized Then done.Set()
        AddHandler cFolderHandler.FolderListChange, handler
        Try
            ' Every store excluded, saved as the store form saves it: the background scan finds no folder.
            For Each s In stores
                s.Excluded = True
                cSQLiteHandler.WriteStore(s, Nothing, False)
            Next
            cFolderHandler.UpdateFolderListInBackground()
            AddInSession.WaitFor(Function() done.IsSet, 10)
        Finally
            RemoveHandler cFolderHandler.FolderListChange, handler
            For Each s In stores
                s.Excluded = False
                cSQLiteHandler.WriteStore(s, Nothing, False)
            Next
        End Try
        Assert.Equal(21, cFolderHandler.CurrentFolderList().Count)
        Assert.Equal(21, cFolderHandler.LoadFromDisk().Count)
        Assert.Equal(21, cFolderHandler.CurrentFolderList(True).Count)
    End Sub

    <Fact>
    Public Sub StoreExcludedInStoreFormStaysExcludedAfterReload()
        SetStoreIncluded("0002", False)
        Try
            ' A new read of the stores, with new cStore objects, as at the next scan or start.
            Assert.True(cStoreHandler.AllStores().Find(Function(s) s.StoreID = "0002").Excluded)
            Assert.True(cStoreHandler.StoreExcluded("0002"))
            Assert.False(cStoreHandler.StoreExcluded("0001"))
        Finally
            SetStoreIncluded("0002", True)
        End Try
        Assert.False(cStoreHandler.AllStores().Find(Function(s) s.StoreID = "0002").Excluded)
    End Sub

    ''' <summary>Selects the mail in the explorer as the user does and waits until the conversation
    ''' worker has reported (after cSelectionChangeHandler filled the ribbon with it).</summary>
    Private Shared Function SelectAndWaitForConversation(mail As Object) As cPredictionResults
        Dim result As cPredictionResults = Nothing
        Dim done As New Threading.ManualResetEventSlim
        Dim handler As cConversationPredictionManager.ConversationListLoadedEventHandler = Sub(list, sender, resultfor)
                                                                                                result = list
                                                                                                done.Set()
                                                                                            End Sub
        AddHandler cConversationPredictionManager.ConversationListLoaded, handler
        Try
            AddIn.Application.ActiveExplorer.SelectItems({mail})
            cSelectionChangeHandler.Selection_Changed()
            AddInSession.WaitFor(Function() done.IsSet, 10)
        Finally
            RemoveHandler cConversationPredictionManager.ConversationListLoaded, handler
        End Try
        Return result
    End Function

    Private Shared Function Mail(folder As Outlook.MAPIFolder, subject As String) As Object
        Return folder.Items.Cast(Of Object).First(Function(m) m.Subject = subject)
    End Function

    <Fact>
    Public Sub ConversationSuggestionsCountTheFoldersOfTheConversation()
        Dim inbox = AddIn.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ' The mail and one reply are in the Inbox, another reply is in Finance\Budget.
        Dim list = SelectAndWaitForConversation(Mail(inbox, "Budget planning 2027"))
        Dim factor = Settings.ConversationPredictionFactor
        Assert.Equal({"Inbox " & 2 * factor & " True", "Budget " & factor & " False"},
                     From r In list Order By r.Count Descending Select r.Name & " " & r.Count & " " & r.IsCurrentFolder)
        ' A conversation with two first mails, both in the Inbox: each is counted once.
        Dim second = Mail(inbox, "Invoice 4712 for server hosting")
        second.SetConversation("c3", Nothing)
        Try
            list = SelectAndWaitForConversation(Mail(inbox, "Invoice 4711 for server hosting"))
        Finally
            second.SetConversation("c5", Nothing)
        End Try
        Assert.Equal({"Inbox " & 2 * factor}, From r In list Select r.Name & " " & r.Count)
    End Sub

    <Fact>
    Public Sub StandardFoldersAreLeftOutOfSuggestionsWhenSoSet()
        Settings.MoveMailPredictionExcludeStandardFolders = True
        cFolderHandler.CurrentFolderList()
        Dim explorer = AddIn.Application.ActiveExplorer
        Dim budget = explorer.CurrentFolder.Store.GetRootFolder().Folders("Finance").Folders("Budget")
        explorer.CurrentFolder = budget
        Try
            ' The same conversation, seen from the reply in Budget: the Inbox would come first.
            SelectAndWaitForConversation(Mail(budget, "RE: Budget planning 2027"))
            Assert.Equal("Budget", AddIn.MyRibbon.WriteMessageInlineFolder1?.Name)
            Assert.Null(AddIn.MyRibbon.WriteMessageInlineFolder2)
        Finally
            explorer.CurrentFolder = AddIn.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        End Try
    End Sub
End Class
