''' <summary>
''' Returns prediction objects based on sql lites words list
''' </summary>
''' <remarks></remarks>
Public Class cSQLiteKeywordsPredictionManager

    ''' <summary>
    ''' Shared reference to the add-in. It is set through the Addin property and must be set before
    ''' the worker runs, because DoWork reads the active explorer's folder through it.
    ''' </summary>
    Private Shared parentAddin As ThisAddIn
    ''' <summary>
    ''' One background worker is shared by every caller. Its DoWork and RunWorkerCompleted handlers
    ''' below do the keyword work, and the shared constructor turns on cancellation support.
    ''' </summary>
    Public Shared WithEvents GetKeywordsPredictionThread As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Items that DoWork processes. The caller must assign them before calling RunWorkerAsync.
    ''' </summary>
    Public Shared Selection As List(Of Object)
    ''' <summary>
    ''' A selection that arrived while a run was busy. After a cancelled run, the completion handler
    ''' starts a new run with it.
    ''' </summary>
    Public Shared Selection_waiting As List(Of Object)
    ''' <summary>
    ''' Passed unchanged to KeywordsPredictionListLoaded so receivers know which view the results
    ''' belong to.
    ''' </summary>
    Public Shared ResultFor As cSelectionChangeHandler.ResultFor
    Public Shared ResultFor_waiting As cSelectionChangeHandler.ResultFor

    Public Delegate Sub KeywordsPredictionListLoadedEventHandler(list As cPredictionResults, sender As cPredictionResult.PredictionSender, resultfor As cSelectionChangeHandler.ResultFor)
    Public Shared Event KeywordsPredictionListLoaded As KeywordsPredictionListLoadedEventHandler
    ''' <summary>
    ''' Results accumulated by DoWork and read by the completion handler, rather than passed through
    ''' e.Result. DoWork replaces it before counting, and the completion handler replaces it with a
    ''' sorted copy.
    ''' </summary>
    Private Shared CountKeywordsPredictionList As New cPredictionResults(Nothing)
    ''' <summary>
    ''' Stays Nothing until Addin is given a non-null value. After that it holds the current user's
    ''' own addresses, which are kept out of both writing and counting.
    ''' </summary>
    Private Shared ExcludedKeywords As cSQLiteKeywords = Nothing
    ''' <summary>
    ''' Set to the selection size in DoWork.
    ''' </summary>
    Private Shared current_count As Integer = 0
    ''' <summary>
    ''' Reused in DoWork: first it holds the active folder for the standard-folder test, then each
    ''' item's own parent folder during counting.
    ''' </summary>
    Private Shared current_folder_id As String = ""
    Private Shared current_store_id As String = ""

    ''' <summary>
    ''' Enables cancellation so that CancelAsync sets CancellationPending, which DoWork checks at
    ''' its start, in both loops and at its end.
    ''' </summary>
    Shared Sub New()
        GetKeywordsPredictionThread.WorkerSupportsCancellation = True
    End Sub
    Public Shared Property Addin As ThisAddIn
        Set(value As ThisAddIn)
            ' Setting a non-null add-in rebuilds ExcludedKeywords from the session's current user.
            ' Any exception, such as a failed Exchange user lookup, is swallowed, and addresses
            ' added before the failure are kept.
            parentAddin = value
            If Not parentAddin Is Nothing Then
                ExcludedKeywords = New cSQLiteKeywords
                Try
                    ExcludedKeywords.Add(parentAddin.Application.Session.CurrentUser.Address)
                    ExcludedKeywords.Add(parentAddin.Application.Session.CurrentUser.AddressEntry.GetExchangeUser.PrimarySmtpAddress)
                Catch ex As Exception
                End Try
            End If
        End Set
        Get
            Return parentAddin
        End Get
    End Property

    ''' <summary>
    ''' Works in two phases over Selection. It first writes each item's keywords to the SQLite
    ''' store, then reads predictions for each item's keywords and merges them into
    ''' CountKeywordsPredictionList. A pending cancellation ends the run with e.Cancel set, which
    ''' the completion handler uses to restart with a waiting selection.
    ''' </summary>
    Private Shared Sub GetKeywordsPredictionThread_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles GetKeywordsPredictionThread.DoWork
        If GetKeywordsPredictionThread.CancellationPending Then
            e.Cancel = True
            cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_DoWork 1: Stop requested")
            Exit Sub
        End If

        ' The active folder decides whether the write phase runs. The phase is skipped only when
        ' the exclude-standard-folders setting is on and this folder counts as a standard folder.
        current_folder_id = parentAddin.Application.ActiveExplorer.CurrentFolder.EntryID
        current_store_id = parentAddin.Application.ActiveExplorer.CurrentFolder.StoreID

        ' Counts processed items so that each phase can stop at LimitMailPredictionObjectsCount
        ' when the limit setting is on.
        Dim count_current = 0

        '*********************** EXTRACT THE KEYWORDS AND WRITE THEM TO THE SQLITE DB UNLESS IT IS AN EXCLUDED STANDARD FOLDER ************************
        If Not My.Settings.MoveMailPredictionExcludeStandardFolders Or (My.Settings.MoveMailPredictionExcludeStandardFolders And Not cSelectionChangeHandler.IsExcludedStandardFolder(current_folder_id, current_store_id)) Then
            For Each item As Object In Selection
                If GetKeywordsPredictionThread.CancellationPending Then
                    e.Cancel = True
                    cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_DoWork 4: Stop requested")
                    Exit Sub
                End If
                ' The check comes before processing, so a limit of 3 writes items 0 to 2 and
                ' leaves the loop at the fourth item. A limit of 0 writes nothing.
                If My.Settings.LimitMailPredictionObjects And (count_current = My.Settings.LimitMailPredictionObjectsCount) Then
                    Exit For
                End If
                ' Stores the keywords of one item and passes ExcludedKeywords along.
                cSQLiteHandler.WriteKeywordsFromOutlookObject(item, True, True, True, ExcludedKeywords, False)
                count_current = count_current + 1
            Next
        End If
        '*********************** EXTRACT THE KEYWORDS AND WRITE THEM TO THE SQLITE DB UNLESS IT IS AN EXCLUDED STANDARD FOLDER FINISHED ************************

        '*********************** COUNT THE KEYWORDS FROM ALL SELECTED OBJECTS ************************
        CountKeywordsPredictionList = New cPredictionResults(Nothing)
        ' If reading Count fails, the sub exits without setting e.Cancel. The completion handler
        ' then treats the run as finished and raises the event with the empty list created just
        ' above.
        Try
            current_count = Selection.Count
        Catch ex As Exception
            cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_DoWork: error getting selection")
            Exit Sub
        End Try

        Dim KeywordsPredictionCurrent As cSQLiteKeywords

        ' Reset so that the counting phase gets its own limit, independent of the write phase.
        count_current = 0
        For Each s As Object In Selection 'Read the keywords of all mark objects
            If GetKeywordsPredictionThread.CancellationPending Then
                e.Cancel = True
                cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_DoWork 2: Stop requested")
                Exit Sub
            End If
            ' The check after each item at the end of the loop already stops at the limit, so this
            ' one only takes effect when the limit is 0.
            If My.Settings.LimitMailPredictionObjects And (count_current = My.Settings.LimitMailPredictionObjectsCount) Then
                Exit For
            End If
            ' Returns Nothing when the item yields no keywords or extraction fails, and the
            ' Nothing check below skips such items.
            KeywordsPredictionCurrent = cOutlookItemExtractor.ExtractOutlookItem(s)
            Try
                ' Predictions are read in the context of the item's own parent folder and store.
                ' The members are reached late-bound on Object, so any failure blanks both ids
                ' instead of ending the run.
                current_folder_id = s.parent.EntryID
                current_store_id = s.parent.StoreID
            Catch ex As Exception
                current_folder_id = ""
                current_store_id = ""
            End Try

            If Not KeywordsPredictionCurrent Is Nothing Then
                ' Removes the user's own addresses first, so an item whose only keywords were
                ' those addresses adds nothing.
                KeywordsPredictionCurrent.RemoveKeywords(ExcludedKeywords)
                If KeywordsPredictionCurrent.Count > 0 Then 'Keyword founds
                    If KeywordsPredictionCurrent.HasSubjectKeywords Then
                        ' Each category (subject, sender, recipient) is read with its own
                        ' weighting factor from settings. The rows returned are merged into the
                        ' shared list with AddRange.
                        CountKeywordsPredictionList.AddRange(cSQLiteHandler.ReadKeywords(KeywordsPredictionCurrent.SubjectKeywords, "", "", My.Settings.SQLiteSubjectKeywordsPredictionFactor, ExcludedKeywords, False, current_folder_id, current_store_id), 1)
                    End If
                    If KeywordsPredictionCurrent.HasSenderKeywords Then
                        CountKeywordsPredictionList.AddRange(cSQLiteHandler.ReadKeywords(KeywordsPredictionCurrent.SenderKeywords, "", "", My.Settings.SQLiteSenderKeywordsPredictionFactor, ExcludedKeywords, False, current_folder_id, current_store_id), 1)
                    End If
                    If KeywordsPredictionCurrent.HasRepicipentKeywords Then
                        CountKeywordsPredictionList.AddRange(cSQLiteHandler.ReadKeywords(KeywordsPredictionCurrent.RecipientKeywords, "", "", My.Settings.SQLiteRecipientKeywordsPredictionFactor, ExcludedKeywords, False, current_folder_id, current_store_id), 1)
                    End If
                End If
            End If
            count_current = count_current + 1
            ' Stops right after the item that reaches the limit: with a limit of 2, the loop exits
            ' once count_current becomes 2, after the second item.
            If My.Settings.LimitMailPredictionObjects And (count_current >= My.Settings.LimitMailPredictionObjectsCount) Then
                cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_DoWork: max. count reached")
                Exit For
            End If
        Next
        '*********************** COUNT THE KEYWORDS FROM ALL SELECTED OBJECTS FINISHED ************************

        If GetKeywordsPredictionThread.CancellationPending Then
            e.Cancel = True
            cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_DoWork 3: Stop requested")
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Runs when DoWork ends. A cancelled run restarts with a waiting selection if there is one;
    ''' otherwise nothing is raised. A run that was not cancelled publishes its results.
    ''' </summary>
    Private Shared Sub GetKeywordsPredictionThread_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles GetKeywordsPredictionThread.RunWorkerCompleted
        If e.Cancelled Then
            If Not Selection_waiting Is Nothing Then 'One ore more objects with other selection have been waiting
                ' The restart is attempted only when the worker reports it is not busy. Otherwise
                ' the waiting selection is left in place and only a debug message is written.
                If Not GetKeywordsPredictionThread.IsBusy Then
                    Selection = Selection_waiting
                    ResultFor = ResultFor_waiting
                    Selection_waiting = Nothing
                    ' Once the waiting selection has been taken, the waiting target goes back to
                    ' Explorer, ready for the next queued request.
                    ResultFor_waiting = cSelectionChangeHandler.ResultFor.Explorer
                    ' Clears results from the cancelled run so they are not mixed into the new
                    ' run.
                    CountKeywordsPredictionList = New cPredictionResults(Nothing)
                    GetKeywordsPredictionThread.RunWorkerAsync()
                    Exit Sub
                Else
                    cDebug.Debug("cSelectionChangeHandler.GetKeywordsPredictionThread_RunWorkerCompleted: FATAL ERROR: COULD NOT restart with new selection")
                End If
            End If
        Else
            ' Sorts the merged results by Count, highest first, before handing them to subscribers
            ' with SQLite as the sender.
            CountKeywordsPredictionList = New cPredictionResults(CountKeywordsPredictionList.OrderByDescending(Function(x) x.Count).ToList())
            RaiseEvent KeywordsPredictionListLoaded(CountKeywordsPredictionList, cPredictionResult.PredictionSender.SQLite, ResultFor)
        End If
    End Sub



End Class

''' <summary>
''' Turns Outlook mail, meeting, sharing and report items into keyword sets built from sender,
''' recipients and subject words. It also reads an item's own EntryID or its parent folder's
''' EntryID.
''' </summary>
Public Class cOutlookItemExtractor
    'mail items
    Private Const MinKeywordLength = 4

    ''' <summary>
    ''' A Nothing argument returns an empty collection. An unsupported type, an item with no
    ''' keywords, or any exception returns Nothing, so callers must handle both results. Every
    ''' keyword is tagged with the item's parent folder and store ids.
    ''' </summary>
    Friend Shared Function ExtractOutlookItem(o As Object, Optional ExtractSender As Boolean = True, Optional ExtractRecipients As Boolean = True, Optional ExtractSubject As Boolean = True) As cSQLiteKeywords
        Dim Keywords As New cSQLiteKeywords
        Dim ParentEntryID As String = ""
        Dim StoreEntryID As String = ""
        If o Is Nothing Then Return Keywords


        Try
            ' Mail, meeting and sharing items follow the same steps: record the parent folder,
            ' then add the sender, each recipient address and the long subject words, each step
            ' controlled by its Extract flag.
            If TypeOf o Is Microsoft.Office.Interop.Outlook.MailItem Then 'Process a mail item
                Dim oMail As Microsoft.Office.Interop.Outlook.MailItem = TryCast(o, Microsoft.Office.Interop.Outlook.MailItem)
                If oMail Is Nothing Then Return Nothing

                ' Reading the parent can throw on COM access. The outer Catch then makes the whole
                ' call return Nothing.
                ParentEntryID = oMail.Parent.EntryID
                StoreEntryID = oMail.Parent.StoreID

                If ExtractSender And Not oMail.SenderEmailAddress Is Nothing Then
                    Keywords.Add(oMail.SenderEmailAddress, cSQLiteKeyword.SQLKeywordType.sender, ParentEntryID, StoreEntryID, 0)
                End If

                If ExtractRecipients Then
                    For Each r As Microsoft.Office.Interop.Outlook.Recipient In oMail.Recipients()
                        Keywords.Add(r.Address, cSQLiteKeyword.SQLKeywordType.recipient, ParentEntryID, StoreEntryID, 0)
                    Next
                End If

                If ExtractSubject And Not oMail.Subject Is Nothing Then
                    ' Split with no arguments breaks the subject on whitespace. Runs of spaces
                    ' give empty strings that the length test drops. For example, "Re: Project
                    ' update" keeps "Project" and "update" and drops "Re:" (3 characters) and the
                    ' empty piece, because only words of at least MinKeywordLength (4) characters
                    ' are kept.
                    Dim s() As String = oMail.Subject.Split
                    For Each k In s
                        If k.Length >= MinKeywordLength Then
                            Keywords.Add(k, cSQLiteKeyword.SQLKeywordType.subject, ParentEntryID, StoreEntryID, 0)
                        End If
                    Next
                End If

            ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.MeetingItem Then 'Process a meeting item
                Dim oMeet As Microsoft.Office.Interop.Outlook.MeetingItem = TryCast(o, Microsoft.Office.Interop.Outlook.MeetingItem)
                If oMeet Is Nothing Then Return Nothing

                ParentEntryID = oMeet.Parent.EntryID
                StoreEntryID = oMeet.Parent.StoreID

                If ExtractSender And Not oMeet.SenderEmailAddress Is Nothing Then
                    Keywords.Add(oMeet.SenderEmailAddress, cSQLiteKeyword.SQLKeywordType.sender, ParentEntryID, StoreEntryID, 0)
                End If

                If ExtractRecipients Then
                    For Each r As Microsoft.Office.Interop.Outlook.Recipient In oMeet.Recipients()
                        Keywords.Add(r.Address, cSQLiteKeyword.SQLKeywordType.recipient, ParentEntryID, StoreEntryID, 0)
                    Next
                End If

                If ExtractSubject And Not oMeet.Subject Is Nothing Then
                    Dim s() As String = oMeet.Subject.Split
                    For Each k In s
                        If k.Length >= MinKeywordLength Then
                            Keywords.Add(k, cSQLiteKeyword.SQLKeywordType.subject, ParentEntryID, StoreEntryID, 0)
                        End If
                    Next
                End If

            ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.SharingItem Then 'Process a sharing item
                Dim oShare As Microsoft.Office.Interop.Outlook.SharingItem = TryCast(o, Microsoft.Office.Interop.Outlook.SharingItem)

                If oShare Is Nothing Then Return Nothing
                ParentEntryID = oShare.Parent.EntryID
                StoreEntryID = oShare.Parent.StoreID

                If ExtractSender And Not oShare.SenderEmailAddress Is Nothing Then
                    ' The null test uses SenderEmailAddress, but the value stored is read
                    ' late-bound from Sender.Address.
                    Keywords.Add(CObj(oShare).Sender.Address, cSQLiteKeyword.SQLKeywordType.sender, ParentEntryID, StoreEntryID, 0)
                End If

                If ExtractRecipients Then
                    For Each r As Microsoft.Office.Interop.Outlook.Recipient In oShare.Recipients()
                        Keywords.Add(r.Address, cSQLiteKeyword.SQLKeywordType.recipient, ParentEntryID, StoreEntryID, 0)
                    Next
                End If

                If ExtractSubject And Not oShare.Subject Is Nothing Then
                    Dim s() As String = oShare.Subject.Split
                    For Each k In s
                        If k.Length >= MinKeywordLength Then
                            Keywords.Add(k, cSQLiteKeyword.SQLKeywordType.subject, ParentEntryID, StoreEntryID, 0)
                        End If
                    Next
                End If
            ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.ReportItem And ExtractSubject Then
                ' Report items are only handled when ExtractSubject is set, and they contribute
                ' subject words only. Any other report item falls through and returns Nothing.
                Dim oRep As Microsoft.Office.Interop.Outlook.ReportItem = TryCast(o, Microsoft.Office.Interop.Outlook.ReportItem)
                If oRep Is Nothing Then Return Nothing
                ParentEntryID = oRep.Parent.EntryID
                StoreEntryID = oRep.Parent.StoreID

                If Not oRep.Subject Is Nothing Then
                    Dim s() As String = oRep.Subject.Split
                    For Each k In s
                        If k.Length >= MinKeywordLength Then
                            Keywords.Add(k, cSQLiteKeyword.SQLKeywordType.subject, ParentEntryID, StoreEntryID, 0)
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Any exception during extraction is logged, and Nothing is returned instead of a
            ' partial keyword set.
            cDebug.Debug("cOutlookItemExtractor.ExtractOutlookItem: Error while extracting an object. Err = " & Err.Description)
            Return Nothing
        End Try

        ' An empty set becomes Nothing, which is what DoWork's Nothing check relies on.
        If Keywords.Count = 0 Then
            Return Nothing
        Else
            Return Keywords
        End If

    End Function

    ''' <summary>
    ''' Returns the EntryID of the parent folder for the four supported item types. Other types, or
    ''' a failed late-bound read, give an empty string.
    ''' </summary>
    Public Shared Function GetParentEntryID(o As Object) As String
        If TypeOf o Is Microsoft.Office.Interop.Outlook.MailItem Then
            Try
                Return o.Parent.EntryID

            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from mail item")
            End Try
        ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.MeetingItem Then
            Try
                Return o.Parent.EntryID
            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from meeting item")
            End Try
        ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.SharingItem Then
            Try
                Return o.Parent.EntryID
            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from sharing item")
            End Try
        ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.ReportItem Then
            Try
                Return o.Parent.EntryID
            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from report item")
            End Try
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Returns the item's own EntryID for the same four types, with the same empty-string fallback
    ''' for other types or a failed read.
    ''' </summary>
    Public Shared Function GetEntryID(o As Object) As String
        If TypeOf o Is Microsoft.Office.Interop.Outlook.MailItem Then
            Try
                Return o.EntryID

            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from mail item")
            End Try
        ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.MeetingItem Then
            Try
                Return o.EntryID

            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from meeting item")
            End Try
        ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.SharingItem Then
            Try
                Return o.EntryID

            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from sharing item")
            End Try
        ElseIf TypeOf o Is Microsoft.Office.Interop.Outlook.ReportItem Then
            Try
                Return o.EntryID
            Catch ex As Exception
                cDebug.Debug("cMailExtractor.GetParentEntryID: Could not extract entryID from report item")
            End Try
        End If
        Return ""
    End Function

End Class
