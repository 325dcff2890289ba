Imports Folders_V1

' The SQLite data layer, through the folder handler and the keyword suggestions.
<Collection("AddIn")>
Public Class SQLiteTests
    Implements IDisposable

    ' The add-in as the host started it.
    Private Shared ReadOnly AddIn As ThisAddIn = AddInSession.AddIn

    Private Shared ReadOnly Settings As Folders_V1.My.MySettings = Folders_V1.My.MySettings.Default

    ' Only the keyword worker runs, and each test starts with nothing learned.
    Sub New()
        Settings.MoveMailPredictionWithConversation = False
        Settings.MoveMailPredictionWithKeywords = True
        Settings.MoveMailPredictionExcludeStandardFolders = True
        cSQLiteHandler.ResetPredictions()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Settings.Reload()
    End Sub

    Private Shared Function Inbox() As Outlook.MAPIFolder
        Return AddIn.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
    End Function

    Private Shared Function Mail(folder As Outlook.MAPIFolder, subject As String) As Object
        Return folder.Items.Cast(Of Object).First(Function(m) m.Subject = subject)
    End Function

    ''' <summary>Opens the folder and selects the mails as the user does; returns the keyword
    ''' suggestions the worker reports.</summary>
    Private Shared Function SelectAndWaitForKeywords(folder As Outlook.MAPIFolder, ParamArray mails() As Object) As cPredictionResults
        Dim result As cPredictionResults = Nothing
        Dim done As New Threading.ManualResetEventSlim
        Dim handler As cSQLiteKeywordsPredictionManager.KeywordsPredictionListLoadedEventHandler = Sub(list, sender, resultfor)
                                                                                                      result = list
                                                                                                      done.Set()
                                                                                                  End Sub
        AddHandler cSQLiteKeywordsPredictionManager.KeywordsPredictionListLoaded, handler
        Try
            AddIn.Application.ActiveExplorer.CurrentFolder = folder
            AddIn.Application.ActiveExplorer.SelectItems(mails)
            cSelectionChangeHandler.Selection_Changed()
            AddInSession.WaitFor(Function() done.IsSet, 10)
        Finally
            RemoveHandler cSQLiteKeywordsPredictionManager.KeywordsPredictionListLoaded, handler
            AddIn.Application.ActiveExplorer.CurrentFolder = Inbox()
        End Try
        Return result
    End Function

    <Fact>
    Public Sub FolderListComesBackAfterRestartWithShortcutsAndExclusions()
        Dim folders = cFolderHandler.CurrentFolderList(True)
        Dim invoices = folders.Find(Function(f) f.Name = "Invoices")
        Dim zeus = folders.Find(Function(f) f.Name = "Zeus")
        Dim check = Sub()
                        Dim inv = cFolderHandler.GetFolderByID(invoices.EntryID, invoices.StoreID)
                        Assert.NotSame(invoices, inv)
                        Assert.Equal("inv", inv.Shortcut)
                        Assert.True(inv.FastShortcut)
                        Assert.True(cFolderHandler.IsFolderExcluded(zeus.EntryID, zeus.StoreID))
                    End Sub
        Dim done As New Threading.ManualResetEventSlim
        Dim handler As cFolderHandler.FolderListChangeEventHandler = Sub(n) If n = cFolderHandlerEnum.FolderListInitialized Then done.Set()
        Try
            ' As the folder picker keeps a shortcut and, when organizing folders, an exclusion.
            invoices.Shortcut = "inv"
            invoices.FastShortcut = True
            cFolderHandler.SaveFolderToDisk(invoices)
            zeus.Excluded = True
            cFolderHandler.SaveFoldersToDisk(folders)

            ' Restart: the list is read from the database.
            Assert.True(cFolderHandler.Initialize(AddIn))
            check()

            ' The scan that follows puts them back onto the folders read from Outlook.
            AddHandler cFolderHandler.FolderListChange, handler
            cFolderHandler.UpdateFolderListInBackground()
            AddInSession.WaitFor(Function() done.IsSet, 10)
            check()
        Finally
            RemoveHandler cFolderHandler.FolderListChange, handler
            AddInSession.ClearFolderMarks()
        End Try
    End Sub

    <Fact>
    Public Sub KeywordsLearnedInTwoFoldersRankThemForNewMails()
        Dim invoices = Inbox().Folders("Invoices")
        Dim budget = Inbox().Store.GetRootFolder().Folders("Finance").Folders("Budget")
        ' Reading a mail in a folder keeps its keywords with that folder.
        SelectAndWaitForKeywords(invoices, Mail(invoices, "Invoice 4710 for server hosting"))
        SelectAndWaitForKeywords(budget, Mail(budget, "RE: Budget planning 2027"))

        ' Invoice, server, hosting (subject x3) and the sender (x1); Budget, planning, 2027 and anna,
        ' a recipient of both (x1). The user's own address counts for nothing.
        Dim list = SelectAndWaitForKeywords(Inbox(), Mail(Inbox(), "Invoice 4712 for server hosting"), Mail(Inbox(), "RE: Budget planning 2027"))
        Assert.Equal({"Budget 10 False", "Invoices 10 False"},
                     From r In list Order By r.Name Select r.Name & " " & r.Count & " " & r.IsCurrentFolder)
    End Sub

    <Fact>
    Public Sub ResetPredictionsEmptiesSuggestionsButKeepsFolders()
        Dim count = cFolderHandler.CurrentFolderList(True).Count
        Dim invoices = Inbox().Folders("Invoices")
        SelectAndWaitForKeywords(invoices, Mail(invoices, "Invoice 4710 for server hosting"))
        Assert.Equal("Invoices", SelectAndWaitForKeywords(Inbox(), Mail(Inbox(), "Invoice 4712 for server hosting")).Single().Name)

        ' Options, Mail tab, Reset predictions.
        cSQLiteHandler.ResetPredictions()

        Assert.Empty(SelectAndWaitForKeywords(Inbox(), Mail(Inbox(), "Invoice 4711 for server hosting")))
        Assert.Equal(count, cFolderHandler.LoadFromDisk().Count)
    End Sub

    <Fact>
    Public Sub UnreadableDatabaseGivesNoFolderList()
        Dim db = cDataPath.getFullDataPath("FoldersV1.sqlite")
        Dim saved = IO.File.ReadAllBytes(db)
        Try
            IO.File.WriteAllText(db, New String("x"c, 4096))
            Assert.Null(cFolderHandler.LoadFromDisk())
        Finally
            IO.File.WriteAllBytes(db, saved)
        End Try
    End Sub
End Class
