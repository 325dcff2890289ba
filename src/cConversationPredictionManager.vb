' Collects, on a background worker, the Outlook folders that hold the messages of the
' conversations behind the selected items, as folder prediction candidates. For each selected item
' the worker reads the conversation's root items and walks down through their children
' recursively, adding each item's folder to the shared CountConversationList and marking the
' folder that matches the selected item's own parent. When the run ends normally, the list is
' sorted by count and published through ConversationListLoaded. When it was cancelled and a
' waiting selection exists, that selection is swapped in and the worker restarts. The worker reads
' Selection and ResultFor, so both must be set before RunWorkerAsync.
Imports Microsoft.Office.Interop

Partial Public Class cConversationPredictionManager
    Private Shared parentAddin As ThisAddIn
    Public Shared Selection, Selection_waiting As List(Of Object)
    Public Shared ResultFor, ResultFor_waiting As cSelectionChangeHandler.ResultFor
    ''' <summary>
    ''' Single shared worker for all selections; its shared constructor turns on cancellation
    ''' support, which the CancellationPending checks in the worker and GetConversationDetails rely
    ''' on.
    ''' </summary>
    Public Shared WithEvents GetConversationThread As New ComponentModel.BackgroundWorker


    Shared Sub New()
        GetConversationThread.WorkerSupportsCancellation = True
    End Sub

    Public Shared Property Addin() As ThisAddIn
        Set(value As ThisAddIn)
            parentAddin = value
        End Set
        Get
            Return parentAddin
        End Get
    End Property

    ''' <summary>
    ''' Checks for cancellation before any work, so a stop requested just before the run begins
    ''' leaves the list untouched and reports a cancelled run.
    ''' </summary>
    Private Shared Sub GetConversationThreadWorker(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles GetConversationThread.DoWork
        If GetConversationThread.CancellationPending Then
            e.Cancel = True
            cDebug.Debug("cConversationPredictionManager.GetConversationThreadWorker 1: Stop requested")
            Exit Sub
        End If

        ' A fresh list per run, filled here and in GetConversationDetails and read by the
        ' completed handler.
        CountConversationList = New cPredictionResults

        Dim counter As Integer = 0

        For Each objselection In Selection
            ' With the limit on, this catches a limit of zero before any item is read (counter 0 =
            ' 0), while the check after the increment stops at the limit. For example, a limit of
            ' 3 processes selected items 0, 1 and 2.
            If My.Settings.LimitMailPredictionObjects And counter = My.Settings.LimitMailPredictionObjectsCount Then
                Exit For
            End If
            Dim objconv As cConversationExtract = New cConversationExtract(objselection)
            If Not objconv Is Nothing _
                    AndAlso Not objconv.ExtractError _
                    AndAlso (Not objconv.Parent Is Nothing _
                    And Not objconv.Conversation Is Nothing) Then

                ' Reset for each selected item; addCountConversation compares every found folder
                ' against it to flag the selected item's own folder.
                ParentFolder = New cFolder
                ParentFolder.StoreID = objconv.Parent.StoreID
                ParentFolder.EntryID = objconv.Parent.EntryID

                Dim items As Outlook.SimpleItems = Nothing
                Try
                    ' GetRootItems can throw; the error is only logged, and items stays Nothing so
                    ' the item is skipped below.
                    items = objconv.Conversation.GetRootItems
                Catch ex As Exception
                    cDebug.Debug("cConversationPredictionManager.GetConversationThreadWorker: Error getting conversation root items. Err: " + Err.Description)
                End Try
                If Not items Is Nothing Then
                    For Each objitem In items

                        If GetConversationThread.CancellationPending Then
                            e.Cancel = True
                            cDebug.Debug("cConversationPredictionManager.GetConversationThreadWorker 2: Stop requested")
                            Exit Sub
                        End If

                        Dim conv As cConversationExtract = New cConversationExtract(objitem)

                        If Not conv Is Nothing _
                                AndAlso Not conv.ExtractError _
                                AndAlso Not conv.Parent Is Nothing Then
                            ' Each root item's folder is counted first, then
                            ' GetConversationDetails counts every descendant below it.
                            addCountConversation(CountConversationList, conv.Parent)
                            GetConversationDetails(objitem, conv.Conversation, CountConversationList, e)
                        End If
                    Next
                Else
                    ' Continue For skips the counter increment, so a selected item whose
                    ' conversation yields no root items does not use up the limit.
                    Continue For
                End If
            End If
            counter += 1
            If My.Settings.LimitMailPredictionObjects And counter >= My.Settings.LimitMailPredictionObjectsCount Then
                'stop due to max. counter exceeded
                cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_DoWork: max. count reached")
                Exit For
            End If
        Next
        ' Marks the run as cancelled even after the loop has finished, so the completed handler
        ' takes the restart path with the waiting selection.
        If GetConversationThread.CancellationPending Then
            e.Cancel = True
            cDebug.Debug("cConversationPredictionManager.GetConversationThreadWorker XXX: Stop requested")
        End If
    End Sub

    Private Shared Sub GetConversationThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles GetConversationThread.RunWorkerCompleted
        If e.Cancelled Then
            If Not Selection_waiting Is Nothing Then
                If Not GetConversationThread.IsBusy Then
                    'restart with new selection
                    Selection = Selection_waiting
                    ResultFor = ResultFor_waiting
                    Selection_waiting = Nothing
                    ' The waiting slot goes back to Explorer once its selection has been taken
                    ' over.
                    ResultFor_waiting = cSelectionChangeHandler.ResultFor.Explorer

                    CountConversationList = New cPredictionResults
                    GetConversationThread.RunWorkerAsync()
                Else
                    cDebug.Debug("cConversationPredictionManager.GetConversationThread_RunWorkerCompleted: FATAL ERROR: COULD NOT restart with new selection")
                End If
            End If
        Else
            'finished
            'raise an event to update UI

            CountConversationList = New cPredictionResults(CountConversationList.OrderByDescending(Function(x) x.Count).ToList())

            ' The list is replaced by a copy sorted by Count in descending order, so subscribers
            ' get the folders with the most conversation items first.
            RaiseEvent ConversationListLoaded(CountConversationList, cPredictionResult.PredictionSender.Conversation, ResultFor)
        End If
    End Sub

    'recursive
    Private Shared Sub GetConversationDetails(ByRef o As Object, ByRef conv As Outlook.Conversation, ByRef li As cPredictionResults, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Recurses through GetChildren depth first. Each child's folder is counted, and then the
        ' child is walked with its own Conversation. Cancellation is checked on entry and before
        ' each child, so a deep tree stops quickly.
        If GetConversationThread.CancellationPending Then
            e.Cancel = True
            cDebug.Debug("cConversationPredictionManager.GetConversationDetails 3: Stop requested")
            Exit Sub
        End If
        Try
            Dim items As Outlook.SimpleItems = conv.GetChildren(o)
            If Not items Is Nothing Then
                If items.Count > 0 Then
                    For Each ch In items


                        If GetConversationThread.CancellationPending Then
                            e.Cancel = True
                            cDebug.Debug("cConversationPredictionManager.GetConversationDetails 4: Stop requested")
                            Exit Sub
                        End If
                        Dim child As cConversationExtract = New cConversationExtract(ch)

                        If Not child Is Nothing _
                            AndAlso Not child.ExtractError _
                            AndAlso Not child.Parent Is Nothing Then
                            addCountConversation(CountConversationList, child.Parent)

                            GetConversationDetails(ch, child.Conversation, CountConversationList, e)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' The Try wraps the whole loop, so an exception drops the remaining siblings of that
            ' branch, but the worker itself keeps running.
            cDebug.Debug("cConversationPredictionManager.GetConversationDetails: FATAL ERROR with getting conversation details of an object")
        End Try
    End Sub

    Private Shared Sub addCountConversation(ByRef l As cPredictionResults, ByRef folder As Outlook.Folder)
        If folder Is Nothing Or l Is Nothing Then Exit Sub
        ' Nothing arguments are ignored. The third argument is True only when both the EntryID and
        ' the StoreID match the current selected item's parent, and the weight comes from
        ' ConversationPredictionFactor.
        l.Add(folder, My.Settings.ConversationPredictionFactor, (folder.EntryID = ParentFolder.EntryID And folder.StoreID = ParentFolder.StoreID))
    End Sub

    ''' <summary>
    ''' Set per selected item in the worker; it must be assigned before addCountConversation runs,
    ''' because its IDs are read there.
    ''' </summary>
    Private Shared ParentFolder As cFolder
    Private Shared CountConversationList As New cPredictionResults

    Public Shared Event ConversationListLoaded(ByVal list As cPredictionResults, ByVal sender As cPredictionResult.PredictionSender, ByVal resultfor As cSelectionChangeHandler.ResultFor)

End Class
