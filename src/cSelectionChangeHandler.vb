' Turns Outlook selection, inspector and folder-switch events into background folder-prediction
' runs, and writes their results into the ribbon's suggested-folder slots. Selection_Changed first
' drops empty or non-mail selections and repeated events for an unchanged selection. It then hands
' a snapshot of the selected items to the conversation and keyword prediction managers: it starts
' their workers or, when they are busy, parks the snapshot as the waiting job and cancels the
' running one. Both managers report back through ListLoaded, which merges each batch into one of
' three shared result lists chosen by ResultFor, ranks it and fills up to three ribbon slots. The
' Addin property must be set first, since every entry point does nothing while it is unset, and
' Folder_Switch separately keeps the stored folder records in step with new and renamed mail
' folders.
Imports System.Windows.Forms
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class cSelectionChangeHandler

    'Paramters for default case 
    Private Shared last_count As Integer = 0
    Private Shared current_count As Integer = 0

    ''' <summary>
    ''' EntryIDs of the previous and the current explorer folder, compared by SelectionHasChanged
    ''' after the counts.
    ''' </summary>
    Private Shared last_folder_id As String = ""
    Private Shared current_folder_id As String = ""

    Private Shared last_parent_entry_id As String = ""
    Private Shared current_parent_entry_id As String = ""

    ''' <summary>
    ''' EntryIDs of the selected items, capped by the LimitMailPredictionObjects setting; both lists
    ''' are sorted in place before comparison, and after each check the last list is set to the
    ''' current one.
    ''' </summary>
    Private Shared current_entry_ids As New List(Of String)
    Private Shared last_entry_ids As New List(Of String)

    ''' <summary>
    ''' One accumulating result list per target. Each is replaced by an empty list when a new run
    ''' starts for that target, and ListLoaded merges every batch from both prediction managers into
    ''' it, so the conversation and keyword counts for the same selection add up.
    ''' </summary>
    Private Shared ResultListForExplorer As New cPredictionResults(Nothing)
    Private Shared ResultListForInspectorRead As New cPredictionResults(Nothing)
    Private Shared ResultListForInspectorWrite As New cPredictionResults(Nothing)

    ''' <summary>
    ''' Default folders of the Outlook session, filled by the Addin setter; while it is Nothing the
    ''' standard-folder exclusion is skipped and IsExcludedStandardFolder returns False.
    ''' </summary>
    Private Shared ExcludeStandardFolderList As cPredictionResults

    Private Const MinCount As Integer = 2

    ''' <summary>
    ''' Store and entry IDs of the folder seen at the previous Folder_Switch call, so the folder
    ''' check only runs when the open folder actually changes.
    ''' </summary>
    Private Shared folder_switch_current_store_id As String = ""
    Private Shared folder_switch_last_store_id As String = ""
    Private Shared folder_switch_current_entry_id As String = ""
    Private Shared folder_switch_last_entry_id As String = ""

    ''' <summary>
    ''' Subscribes ListLoaded to both managers' load events once, the first time the class is used;
    ''' both events share one handler and are told apart only by its sender argument.
    ''' </summary>
    Shared Sub New()
        AddHandler cConversationPredictionManager.ConversationListLoaded, AddressOf ListLoaded
        AddHandler cSQLiteKeywordsPredictionManager.KeywordsPredictionListLoaded, AddressOf ListLoaded
    End Sub

    '########################################################################
    '#############   P R O P E R T I E S   Get and Set ######################
    '########################################################################
    Private Shared parentAddin As ThisAddIn
    ''' <summary>
    ''' Only the first assigned add-in is kept and later sets leave parentAddin unchanged, but every
    ''' set reloads the default-folder list from the kept add-in's Application.
    ''' </summary>
    Public Shared Property Addin() As ThisAddIn
        Set(ByVal value As ThisAddIn)
            If parentAddin Is Nothing Then
                parentAddin = value
            End If
            ExcludeStandardFolderList = cStandardFolders.GetAllDefaultFolders(parentAddin.Application)
        End Set
        Get
            Return parentAddin
        End Get
    End Property


    ''' <summary>
    ''' Returns True only when the active explorer shows a mail folder and has at least one selected
    ''' item; any COM error while reading these counts as nothing selected. It stores the selection
    ''' count in current_count, which SelectionHasChanged relies on, so it must run first.
    ''' </summary>
    Private Shared Function SomethingValidSelected() As Boolean
        ' This function checks if current selection is moved forward to selection changed handler. 
        ' This is the function which decides how many items are selected which has to be changed by your code 
        Dim theresult As Boolean = False
        Try
            ' Checked first, so selections in folders whose default item type is not mail, such as
            ' calendars, never reach prediction.
            If Not parentAddin.Application.ActiveExplorer.CurrentFolder.DefaultItemType = Outlook.OlItemType.olMailItem Then
                theresult = False
                Return theresult
            End If
        Catch ex As Exception
            cDebug.Debug("cSelectionChangeHandler.SomethingValidSelected: error getting DefaultMessageClass. Err: " & Err.Description)
            theresult = False
            Return theresult
        End Try
        Try
            current_count = parentAddin.Application.ActiveExplorer.Selection.Count
        Catch ex As Exception
            cDebug.Debug("cSelectionChangeHandler.SomethingValidSelected: error getting 'current_count'. Err: " & Err.Description)
            theresult = False
            Return theresult
        End Try
        ' Zeroing last_count forces the next non-empty selection through the count comparison as a
        ' change: select one item, clear the selection, select the same item again, and 1 differs
        ' from 0.
        If current_count = 0 Then 'needed to write "nothing selected"
            last_count = 0
            theresult = False
        Else
            theresult = True
        End If

        Return theresult
    End Function

    ''' <summary>
    ''' Runs three checks in order: the total selection count, then the current folder, then the
    ''' sorted EntryID lists. The first difference found marks a change.
    ''' </summary>
    Private Shared Function SelectionHasChanged() As Boolean
        ' This function checks if current selection is different from selection before
        ' If this is the case, the last selection is changed to the current selection automatically
        ' Therefore, any further check in the same selection changed event will result in a FALSE
        ' This is to ensure that several SelectionChange events are not triggered by the same user interaction
        Dim theresult As Boolean = True
        Try
            ' A failure here or while collecting the IDs returns False, which treats the selection
            ' as unchanged and leaves the last_* fields as they were.
            current_folder_id = parentAddin.Application.ActiveExplorer.CurrentFolder.EntryID
        Catch ex As Exception
            cDebug.Debug("cSelectionChangeHandler.SelectionHasChanged: error getting 'current_folder_id'. Err: " & Err.Description)
            theresult = False
            Return theresult
        End Try
        Dim collected_entry_count As Integer
        collected_entry_count = 0 'used for counter, because for-next return error
        Try
            ' A new list is created rather than the old one cleared, because after the previous
            ' check last_entry_ids refers to that same list object and would be emptied with it.
            current_entry_ids = New List(Of String)
            'no use of a selection.count loop, because only selection.item(i) raises a ComException if the number is greater the number of items selected
            For Each myItem In parentAddin.Application.ActiveExplorer.Selection
                ' The limit check comes before the add. With LimitMailPredictionObjectsCount = 20
                ' and 30 items selected, exactly 20 IDs are collected, while current_count still
                ' holds 30.
                If My.Settings.LimitMailPredictionObjects And collected_entry_count = My.Settings.LimitMailPredictionObjectsCount Then Exit For
                current_entry_ids.Add(cOutlookItemExtractor.GetEntryID(myItem))
                collected_entry_count += 1
            Next
        Catch ex As Exception
            cDebug.Debug("cSelectionChangeHandler.SelectionHasChanged: error getting 'entryid' of all items. Err: " & Err.Description)
            theresult = False
            Return theresult
        End Try

        'the check if current count is 0 is done in the first function
        If current_count <> last_count Then
            last_count = current_count
            last_folder_id = current_folder_id
            last_entry_ids = current_entry_ids
            theresult = True
        Else
            'from here on the count is the same!
            last_count = current_count
            If current_folder_id <> last_folder_id Then 'folder hast changed
                last_folder_id = current_folder_id
                last_entry_ids = current_entry_ids
                theresult = True
            Else
                last_folder_id = current_folder_id
                If current_entry_ids.Count <> last_entry_ids.Count Then
                    last_entry_ids = current_entry_ids ' we have new list count in same folder - should not happen, as count should match items 
                    cDebug.Debug("cSelectionChangeHandler.SelectionHasChanged: THIS SHOULD NOT HAPPEN - function result should have been returned earlier - Selection changed from " & last_entry_ids.Count & " item(s) to " & current_entry_ids.Count & " items")
                    theresult = True
                Else ' both folder and number of items are the same, now compare the entry ids
                    ' Sorting both lists makes the comparison independent of enumeration order:
                    ' selecting B and A after A and B gives equal lists and no change.
                    current_entry_ids.Sort()
                    last_entry_ids.Sort()
                    ' With the limit on, the upper bound is the smaller of the list size and the
                    ' limit, each minus one. The current list is already capped at the limit, so
                    ' 20 collected IDs give indexes 0 to 19.
                    For num As Integer = 0 To CInt(IIf(My.Settings.LimitMailPredictionObjects, Math.Min(current_entry_ids.Count - 1, My.Settings.LimitMailPredictionObjectsCount - 1), current_entry_ids.Count - 1))
                        If current_entry_ids.Item(num) <> last_entry_ids.Item(num) Then 'at least one different item detected, so that selection changed
                            last_entry_ids = current_entry_ids
                            theresult = True
                            Return theresult
                        End If
                    Next
                    ' All IDs matched: the current list still becomes the reference, and the
                    ' selection is reported as unchanged.
                    last_entry_ids = current_entry_ids
                    theresult = False
                End If
            End If
        End If
        Return theresult

    End Function

    ''' <summary>
    ''' Copies the items into a plain list so the background worker gets a fixed snapshot of the
    ''' selection as it is now. If enumeration fails part way, the items read before the error are
    ''' kept and that partial list is returned.
    ''' </summary>
    Private Shared Function SelectionToList(ByRef selection As Outlook.Selection) As List(Of Object)
        'Made to avoid using selection singleton
        Dim theList As New List(Of Object)

        Try
            For Each OutlookItem In selection
                theList.Add(OutlookItem)
            Next
        Catch
            cDebug.Debug("cConversationHandler.SelectionToList: Error getting selection")
        End Try

        Return theList
    End Function

    ''' <summary>
    ''' Entry point for explorer selection changes. It does nothing while ribbon suggestions are off
    ''' or the add-in is unset, and it keeps the order of the two checks because
    ''' SomethingValidSelected fills current_count for SelectionHasChanged. Each enabled predictor
    ''' gets its own snapshot from a separate SelectionToList call.
    ''' </summary>
    Public Shared Sub Selection_Changed()
        cDebug.Debug("cSelectionChangeHandler.Selection_Changed.Start")

        If My.Settings.ShowRibbonSuggestions AndAlso Not parentAddin Is Nothing Then
            If Not SomethingValidSelected() Then
                'In here only events that result in a DO NOT move the item
                cDebug.Debug("cConversationHandler.SelectionHasChanged:  Nothing selected")
                Return
            ElseIf Not SelectionHasChanged() Then
                cDebug.Debug("cConversationHandler.SelectionHasChanged: No change in selection")
                Return
            Else
                cDebug.Debug("cConversationHandler.SelectionHasChanged: Valid item selected")
                ' Replacing the explorer list starts a fresh accumulation, so only results for
                ' this selection add up in it through ListLoaded.
                ResultListForExplorer = New cPredictionResults(Nothing)
                If My.Settings.MoveMailPredictionWithConversation Then
                    ' The running flag is set before the work is handed over and is cleared again
                    ' by ListLoaded when a batch arrives.
                    parentAddin.MyRibbon.FolderSuggestionRunning = True
                    ' When the worker is busy, the new job goes into the waiting fields and the
                    ' running job is cancelled; this handler does not start the worker itself in
                    ' that case.
                    If cConversationPredictionManager.GetConversationThread.IsBusy Then
                        cDebug.Debug("cSelectionChangeHandler.Selection_Changed: ConversationThread is busy, will be stopped")
                        'we have to read the current selection BEFORE we stop the calculation, because of current one needs to be recalculated 
                        cConversationPredictionManager.Selection_waiting = SelectionToList(parentAddin.Application.ActiveExplorer.Selection)
                        cConversationPredictionManager.ResultFor_waiting = ResultFor.Explorer
                        cConversationPredictionManager.GetConversationThread.CancelAsync()
                    Else
                        cConversationPredictionManager.Selection = SelectionToList(parentAddin.Application.ActiveExplorer.Selection)
                        cConversationPredictionManager.ResultFor = ResultFor.Explorer
                        cConversationPredictionManager.GetConversationThread.RunWorkerAsync()
                    End If
                End If

                ' Keyword prediction is dispatched independently of the conversation branch; both
                ' may run for the same selection and feed the same result list.
                If My.Settings.MoveMailPredictionWithKeywords Then
                    parentAddin.MyRibbon.FolderSuggestionRunning = True
                    If cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.IsBusy Then
                        cDebug.Debug("cSelectionChangeHandler.Selection_Changed: GetKeywordsPredictionThread is busy, will be stopped")
                        'we have to read the current selection BEFORE we stop the calculation, because of current one needs to be recalculated 
                        cSQLiteKeywordsPredictionManager.Selection_waiting = SelectionToList(parentAddin.Application.ActiveExplorer.Selection)
                        cSQLiteKeywordsPredictionManager.ResultFor_waiting = ResultFor.Explorer
                        cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.CancelAsync()
                    Else
                        cSQLiteKeywordsPredictionManager.Selection = SelectionToList(parentAddin.Application.ActiveExplorer.Selection)
                        cSQLiteKeywordsPredictionManager.ResultFor = ResultFor.Explorer
                        cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.RunWorkerAsync()
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same dispatch as Selection_Changed, but for a single item opened for reading and without
    ''' change detection, so every call starts or queues a run. A Nothing item is ignored.
    ''' ResultFor.InspectorRead routes the results to the read-inspector list and slots.
    ''' </summary>
    Friend Shared Sub NewInspectorRead(ByVal item As Object)

        If My.Settings.ShowRibbonSuggestions AndAlso Not parentAddin Is Nothing AndAlso Not item Is Nothing Then
            Dim SelectionList As New List(Of Object)
            ' Both predictors receive this same list instance, unlike the explorer path, where
            ' each gets its own copy.
            SelectionList.Add(item)

            ResultListForInspectorRead = New cPredictionResults(Nothing)
            If My.Settings.MoveMailPredictionWithConversation Then
                parentAddin.MyRibbon.FolderSuggestionRunning = True
                If cConversationPredictionManager.GetConversationThread.IsBusy Then
                    cDebug.Debug("cSelectionChangeHandler.Selection_Changed: ConversationThread is busy, will be stopped")
                    'we have to read the current selection BEFORE we stop the calculation, because of current one needs to be recalculated 

                    cConversationPredictionManager.Selection_waiting = SelectionList
                    cConversationPredictionManager.ResultFor_waiting = ResultFor.InspectorRead
                    cConversationPredictionManager.GetConversationThread.CancelAsync()
                Else
                    cConversationPredictionManager.Selection = SelectionList
                    cConversationPredictionManager.ResultFor = ResultFor.InspectorRead
                    cConversationPredictionManager.GetConversationThread.RunWorkerAsync()
                End If
            End If

            If My.Settings.MoveMailPredictionWithKeywords Then
                parentAddin.MyRibbon.FolderSuggestionRunning = True
                If cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.IsBusy Then
                    cDebug.Debug("cSelectionChangeHandler.Selection_Changed: GetKeywordsPredictionThread is busy, will be stopped")
                    'we have to read the current selection BEFORE we stop the calculation, because of current one needs to be recalculated 

                    cSQLiteKeywordsPredictionManager.Selection_waiting = SelectionList
                    cSQLiteKeywordsPredictionManager.ResultFor_waiting = ResultFor.InspectorRead
                    cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.CancelAsync()
                Else
                    cSQLiteKeywordsPredictionManager.Selection = SelectionList
                    cSQLiteKeywordsPredictionManager.ResultFor = ResultFor.InspectorRead
                    cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.RunWorkerAsync()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of NewInspectorRead for an item opened for writing; its results go to the
    ''' write-inspector list and slots.
    ''' </summary>
    Friend Shared Sub NewInspectorWrite(ByVal item As Object)

        If My.Settings.ShowRibbonSuggestions AndAlso Not parentAddin Is Nothing AndAlso Not item Is Nothing Then
            Dim SelectionList As New List(Of Object)
            SelectionList.Add(item)

            ResultListForInspectorWrite = New cPredictionResults(Nothing)
            If My.Settings.MoveMailPredictionWithConversation Then
                parentAddin.MyRibbon.FolderSuggestionRunning = True
                If cConversationPredictionManager.GetConversationThread.IsBusy Then
                    cDebug.Debug("cSelectionChangeHandler.Selection_Changed: ConversationThread is busy, will be stopped")
                    'we have to read the current selection BEFORE we stop the calculation, because of current one needs to be recalculated 

                    cConversationPredictionManager.Selection_waiting = SelectionList
                    cConversationPredictionManager.ResultFor_waiting = ResultFor.InspectorWrite
                    cConversationPredictionManager.GetConversationThread.CancelAsync()
                Else
                    cConversationPredictionManager.Selection = SelectionList
                    cConversationPredictionManager.ResultFor = ResultFor.InspectorWrite
                    cConversationPredictionManager.GetConversationThread.RunWorkerAsync()
                End If
            End If

            If My.Settings.MoveMailPredictionWithKeywords Then
                parentAddin.MyRibbon.FolderSuggestionRunning = True
                If cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.IsBusy Then
                    cDebug.Debug("cSelectionChangeHandler.Selection_Changed: GetKeywordsPredictionThread is busy, will be stopped")
                    'we have to read the current selection BEFORE we stop the calculation, because of current one needs to be recalculated 

                    cSQLiteKeywordsPredictionManager.Selection_waiting = SelectionList
                    cSQLiteKeywordsPredictionManager.ResultFor_waiting = ResultFor.InspectorWrite
                    cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.CancelAsync()
                Else
                    cSQLiteKeywordsPredictionManager.Selection = SelectionList
                    cSQLiteKeywordsPredictionManager.ResultFor = ResultFor.InspectorWrite
                    cSQLiteKeywordsPredictionManager.GetKeywordsPredictionThread.RunWorkerAsync()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tells ListLoaded which of the three result lists and which set of ribbon slots a batch
    ''' belongs to; it travels with the job into each prediction manager and comes back with its
    ''' event.
    ''' </summary>
    Public Enum ResultFor
        Explorer = 0
        InspectorRead = 1
        InspectorWrite = 2
    End Enum

    ''' <summary>
    ''' Handles batches from both prediction managers. It merges the batch into the target's shared
    ''' list and drops excluded folders. For senders other than the conversation manager it keeps
    ''' only entries above average. It then sorts by count, writes the top three into the target's
    ''' ribbon slots and clears slots beyond the list size. The filtered and sorted lists live only
    ''' in the local variable, so the shared list keeps every merged entry for the next batch.
    ''' </summary>
    Private Shared Sub ListLoaded(ByVal list As cPredictionResults, ByVal sender As cPredictionResult.PredictionSender, ByVal resultTarget As ResultFor)

        Dim MyList As cPredictionResults

        ' Any value other than the two inspector targets falls back to the explorer list.
        If resultTarget = ResultFor.InspectorRead Then
            MyList = ResultListForInspectorRead
        ElseIf resultTarget = ResultFor.InspectorWrite Then
            MyList = ResultListForInspectorWrite
        Else
            MyList = ResultListForExplorer
        End If

        ' An empty batch leaves the ribbon slots as they were, but it ends the run as any batch
        ' does (else the suggestion buttons and shortcuts stay off after an item without any).
        If list.Count = 0 Then
            parentAddin.MyRibbon.FolderSuggestionRunning = False
            Exit Sub
        End If

        ' Entries are matched on the pair of EntryID and StoreID, and a match adds the batch count
        ' to the stored entry. A folder with count 3 from the conversation run and 2 from the
        ' keyword run ends at 5.
        For Each PredictionResult As cPredictionResult In list
            With PredictionResult
                .Sender = sender
            End With
            Dim tempPredictionResult As cPredictionResult = MyList.Find(Function(x) x.EntryID = PredictionResult.EntryID And x.StoreID = PredictionResult.StoreID)
            If Not tempPredictionResult Is Nothing Then
                tempPredictionResult.Count += PredictionResult.Count
            Else
                MyList.Add(PredictionResult, 1)
            End If
            ' The standard-folder exclusion applies only once the default-folder list exists; a
            ' hit removes the batch entry and skips the excluded-folder check for it.
            If My.Settings.MoveMailPredictionExcludeStandardFolders And Not ExcludeStandardFolderList Is Nothing Then
                tempPredictionResult = ExcludeStandardFolderList.Find(Function(x) x.EntryID = PredictionResult.EntryID And x.StoreID = PredictionResult.StoreID)
                If Not tempPredictionResult Is Nothing Then
                    MyList.Remove(PredictionResult)
                    Continue For
                End If
            End If
            If My.Settings.MoveMailPredictionExcludeExcludedFolders And cFolderHandler.IsFolderExcluded(PredictionResult.EntryID, PredictionResult.StoreID) Then
                MyList.Remove(PredictionResult)
            End If
        Next

        ' Conversation results are kept whole. Results from any other sender are cut by
        ' ReturnAllAboveAverage, and that result is assigned only to the local variable, leaving
        ' the shared list unchanged.
        If Not sender = cPredictionResult.PredictionSender.Conversation Then

            MyList = MyList.ReturnAllAboveAverage()

        End If

        ' Ordering by Count descending puts the most frequent folder at rank 1; wrapping the
        ' result in a new cPredictionResults gives the ranked list that ReturnResultNo reads.
        MyList = New cPredictionResults((From x In MyList Order By x.Count Descending).ToList())
        Dim ListCount As Integer = MyList.Count
        ' Two counts are kept, one for slot groups that may show the folder currently open and one
        ' for groups that may not. Each group is guarded by the count that matches the flag it
        ' passes to ReturnResultNo.
        Dim ListCountWithoutCurrentFolder As Integer = MyList.Count_WithoutCurrentFolder

        Dim PredictionResult1 As cPredictionResult

        ' Explorer fills two slot groups: the inline-write slots from the full ranking, and the
        ' explorer slots from the ranking without the current folder.
        If resultTarget = ResultFor.Explorer Then
            If ListCount >= 1 Then
                PredictionResult1 = MyList.ReturnResultNo(1, True)
                ' If ReturnResultNo gives Nothing, the slot keeps whatever it showed before.
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.WriteMessageInlineFolder1 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCount >= 2 Then
                PredictionResult1 = MyList.ReturnResultNo(2, True)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.WriteMessageInlineFolder2 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCount >= 3 Then
                PredictionResult1 = MyList.ReturnResultNo(3, True)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.WriteMessageInlineFolder3 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            ' Slots beyond the list size are cleared so older suggestions do not linger: ListCount
            ' = 2 fills slots 1 and 2 and empties slot 3.
            If ListCount = 0 Then
                parentAddin.MyRibbon.WriteMessageInlineFolder1 = Nothing
                parentAddin.MyRibbon.WriteMessageInlineFolder2 = Nothing
                parentAddin.MyRibbon.WriteMessageInlineFolder3 = Nothing
            ElseIf ListCount = 1 Then
                parentAddin.MyRibbon.WriteMessageInlineFolder2 = Nothing
                parentAddin.MyRibbon.WriteMessageInlineFolder3 = Nothing
            ElseIf ListCount = 2 Then
                parentAddin.MyRibbon.WriteMessageInlineFolder3 = Nothing
            End If

            ' Same pattern with the count that leaves out the current folder. If only the current
            ' folder was predicted, that count is 0 and all three explorer slots are cleared.
            If ListCountWithoutCurrentFolder >= 1 Then
                PredictionResult1 = MyList.ReturnResultNo(1, False)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.ExplorerFolder1 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCountWithoutCurrentFolder >= 2 Then
                PredictionResult1 = MyList.ReturnResultNo(2, False)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.ExplorerFolder2 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCountWithoutCurrentFolder >= 3 Then
                PredictionResult1 = MyList.ReturnResultNo(3, False)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.ExplorerFolder3 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCountWithoutCurrentFolder = 0 Then
                parentAddin.MyRibbon.ExplorerFolder1 = Nothing
                parentAddin.MyRibbon.ExplorerFolder2 = Nothing
                parentAddin.MyRibbon.ExplorerFolder3 = Nothing
            ElseIf ListCountWithoutCurrentFolder = 1 Then
                parentAddin.MyRibbon.ExplorerFolder2 = Nothing
                parentAddin.MyRibbon.ExplorerFolder3 = Nothing
            ElseIf ListCountWithoutCurrentFolder = 2 Then
                parentAddin.MyRibbon.ExplorerFolder3 = Nothing
            End If

        ElseIf resultTarget = ResultFor.InspectorRead Then
            ' A read inspector gets only suggestions other than the current folder.
            If ListCountWithoutCurrentFolder >= 1 Then
                PredictionResult1 = MyList.ReturnResultNo(1, False)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.ReadMessageFolder1 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCountWithoutCurrentFolder >= 2 Then
                PredictionResult1 = MyList.ReturnResultNo(2, False)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.ReadMessageFolder2 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCountWithoutCurrentFolder >= 3 Then
                PredictionResult1 = MyList.ReturnResultNo(3, False)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.ReadMessageFolder3 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCountWithoutCurrentFolder = 0 Then
                parentAddin.MyRibbon.ReadMessageFolder1 = Nothing
                parentAddin.MyRibbon.ReadMessageFolder2 = Nothing
                parentAddin.MyRibbon.ReadMessageFolder3 = Nothing
            ElseIf ListCountWithoutCurrentFolder = 1 Then
                parentAddin.MyRibbon.ReadMessageFolder2 = Nothing
                parentAddin.MyRibbon.ReadMessageFolder3 = Nothing
            ElseIf ListCountWithoutCurrentFolder = 2 Then
                parentAddin.MyRibbon.ReadMessageFolder3 = Nothing
            End If
        ElseIf resultTarget = ResultFor.InspectorWrite Then
            ' A write inspector uses the full ranking, current folder included.
            If ListCount >= 1 Then
                PredictionResult1 = MyList.ReturnResultNo(1, True)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.WriteMessageFolder1 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCount >= 2 Then
                PredictionResult1 = MyList.ReturnResultNo(2, True)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.WriteMessageFolder2 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCount >= 3 Then
                PredictionResult1 = MyList.ReturnResultNo(3, True)
                If Not PredictionResult1 Is Nothing Then
                    parentAddin.MyRibbon.WriteMessageFolder3 = cFolderHandler.GetFolderByID(PredictionResult1.EntryID, PredictionResult1.StoreID)
                End If
            End If
            If ListCount = 0 Then
                parentAddin.MyRibbon.WriteMessageFolder1 = Nothing
                parentAddin.MyRibbon.WriteMessageFolder2 = Nothing
                parentAddin.MyRibbon.WriteMessageFolder3 = Nothing
            ElseIf ListCount = 1 Then
                parentAddin.MyRibbon.WriteMessageFolder2 = Nothing
                parentAddin.MyRibbon.WriteMessageFolder3 = Nothing
            ElseIf ListCount = 2 Then
                parentAddin.MyRibbon.WriteMessageFolder3 = Nothing
            End If
        End If
        ' The flag is cleared and the ribbon reloaded once per non-empty batch. With both
        ' predictors on, the flag is already off after the first batch even while the other
        ' predictor runs, and the second batch can change the slots again.
        parentAddin.MyRibbon.FolderSuggestionRunning = False
        parentAddin.MyRibbon.Reload()

    End Sub

    ''' <summary>
    ''' Acts only when the store or entry ID differs from the previous call. A rename of the open
    ''' folder is therefore picked up the next time that folder is opened from another one.
    ''' </summary>
    Friend Shared Sub Folder_Switch()

        'Its neccessary to write a Folder_Switch-Event handler because it is impossible to reliably 
        'trace renaming of a folder with Outlook events. Even the Explorers.CurrentFolderSwitched is
        'not raised if the current folder is renamed. Therefore the folder switches are used as a 
        'point to trace those renaming actions. 
        If Not parentAddin Is Nothing Then
            Dim fld As Outlook.Folder = Nothing
            Dim tempname As String
            Dim tempfullpath As String

            ' If reading any folder property fails, the last-seen IDs are not updated and nothing
            ' is written.
            Try
                fld = parentAddin.Application.ActiveExplorer.CurrentFolder
                folder_switch_current_store_id = fld.StoreID
                folder_switch_current_entry_id = fld.EntryID
                tempname = fld.Name
                tempfullpath = fld.FolderPath
            Catch ex As Exception
                cDebug.Debug("cSelectionChangeHandler.Folder_Switch: error getting current folder. Err: " & Err.Description)
                Exit Sub
            End Try

            ' Either ID differing counts as a new folder. The last IDs are updated before the
            ' store check, so a folder in an excluded store is not examined again until another
            ' folder has been opened.
            If Not folder_switch_current_store_id = folder_switch_last_store_id Or Not folder_switch_current_entry_id = folder_switch_last_entry_id Then
                folder_switch_last_store_id = folder_switch_current_store_id
                folder_switch_last_entry_id = folder_switch_current_entry_id
                If Not cStoreHandler.StoreExcluded(folder_switch_current_store_id) Then
                    Dim new_folder As cFolder = cFolderHandler.GetFolderByID(folder_switch_current_entry_id, folder_switch_current_store_id)
                    'GetFolderByID returns Nothing for a folder not in the loaded list
                    If new_folder Is Nothing And Not (fld Is Nothing) Then
                        ' Only folders whose default item type is mail are recorded; other unknown
                        ' folders are passed over each time they are opened. A recorded folder is
                        ' added to the loaded list and written to SQLite, and then SaveLastScan is
                        ' called.
                        If fld.DefaultItemType = Outlook.OlItemType.olMailItem Then
                            cDebug.Debug("cSelectionChangeHandler.Folder_Switch: new folder detected, will be written to database: Name = " & fld.Name)
                            new_folder = New cFolder(fld, 0)
                            cFolderHandler.AddNewFolder(new_folder)
                            cSQLiteHandler.WriteFolder(new_folder, Nothing, False)
                            cFolderHandler.SaveLastScan()
                        End If
                    ElseIf Not new_folder Is Nothing And Not fld Is Nothing Then
                        ' test if the name has changed (the path is written with it)
                        If Not new_folder.Name = fld.Name Then
                            cDebug.Debug("cSelectionChangeHandler.Folder_Switch: folder name change detected, will be written to database: Name = " & fld.Name)
                            ' Name and path are taken from the values read at the start of the
                            ' method and written together, since the path includes the folder's
                            ' name.
                            new_folder.Name = tempname
                            new_folder.FolderPath = tempfullpath
                            cSQLiteHandler.WriteFolder(new_folder, Nothing, False)
                        End If
                    End If
                Else
                    cDebug.Debug("cSelectionChangeHandler.Folder_Switch: selected folder is in an excluded store. No action.")
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns True only when the default-folder list has been loaded and holds an entry with both
    ''' the given EntryID and StoreID; before the Addin setter has run it returns False.
    ''' </summary>
    Friend Shared Function IsExcludedStandardFolder(ByVal entryid As String, ByVal storeid As String) As Boolean
        Dim theresult As Boolean
        If ExcludeStandardFolderList Is Nothing Then
            theresult = False
        ElseIf ExcludeStandardFolderList.Find(Function(p) p.EntryID = entryid And p.StoreID = storeid) Is Nothing Then
            theresult = False
        Else
            theresult = True
        End If
        Return theresult
    End Function

End Class
