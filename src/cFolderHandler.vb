' Keeps a shared list of Outlook mail folders, merged with exclusions and shortcuts from the
' SQLite store, and refreshes it from Outlook in one of three ways: synchronously, on a
' BackgroundWorker, or after a delay timer. Initialize first tries the last scan saved on disk,
' and only when that yields nothing does it schedule a delayed background scan. Each refresh walks
' the non-excluded stores recursively through GetFolderProcedurev2, persists a non-empty result,
' swaps it in and raises FolderListChange. Counted refreshes feed a running average, and a
' separate periodic timer can trigger refreshes. Initialize must run first, because it sets
' parentAddin, which CurrentFolderList checks.
Imports System.Threading
Imports System.Timers
Imports System.ComponentModel
Imports stdole
Imports System.Xml.Serialization
Imports System.Security.Permissions
Imports Outlook = Microsoft.Office.Interop.Outlook


Partial Public Class cFolderHandler

    ''' <summary>
    ''' Gates most trace output only; failure messages and the foreground start message are written
    ''' regardless.
    ''' </summary>
    Private Shared Debug As Boolean = True
    ''' <summary>
    ''' Set only by the foreground update. CurrentFolderList then copies it into
    ''' ThreadedFolderListReady, the list every lookup reads.
    ''' </summary>
    Private Shared FolderListReady As cFolders                     'Non-threaded
    ''' <summary>
    ''' The list read by the lookups and by the parameterless save methods. Refreshes replace the
    ''' whole reference rather than editing it; AddNewFolder is the one exception.
    ''' </summary>
    Private Shared ThreadedFolderListReady As cFolders                     'Threaded
    ''' <summary>
    ''' Millisecond statistics, changed only through AddCounter and ResetCounter.
    ''' </summary>
    Private Shared mNumberOfUpdates As Long = 0
    Private Shared mAverageUpdateTime As Long = 0
    Private Shared mDurationOfLastUpdate As Long = 0
    ''' <summary>
    ''' Foreground and background runs use separate stopwatches, so one measurement cannot restart
    ''' the other.
    ''' </summary>
    Private Shared sw_notthreaded As New Diagnostics.Stopwatch
    Private Shared sw_threaded As New Diagnostics.Stopwatch

    ''' <summary>
    ''' eventno carries a cFolderHandlerEnum value: refresh started, list initialized, or list could
    ''' not be initialized.
    ''' </summary>
    Friend Shared Event FolderListChange(ByVal eventno As Integer)
    Friend Shared FolderListAvailable As Boolean = False
    Friend Shared LoadingFolderListFirstTime As Boolean = True
    ''' <summary>
    ''' Both refresh paths set this to True at their start and to False once their result, good or
    ''' empty, has been applied.
    ''' </summary>
    Friend Shared FolderRefreshRunning As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard for UpdateFolderInForeground only; the background path relies on the
    ''' worker's IsBusy instead.
    ''' </summary>
    Private Shared ForegroundUpdateRunning As Boolean = False
    Private Shared WithEvents ThreadedUpdateWorker As New BackgroundWorker
    ''' <summary>
    ''' Holds DontCount until RunWorkerCompleted, whose handler cannot see the argument passed to
    ''' ThreadedUpdateFolderList.
    ''' </summary>
    Private Shared ThreadedDontCount As Boolean = False
    ''' <summary>
    ''' Holds DontCount until the delay timer fires, for the same reason.
    ''' </summary>
    Private Shared DelayDontCount As Boolean = False

    Friend Shared ReadOnly Property NumberOfUpdates As Long
        Get
            Return (mNumberOfUpdates)
        End Get
    End Property
    Friend Shared ReadOnly Property DurationOfLastUpdate As Long
        Get
            Return (mDurationOfLastUpdate)
        End Get
    End Property
    Friend Shared ReadOnly Property AverageUpdateTime As Long
        Get
            Return (mAverageUpdateTime)
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when a saved scan with at least one folder was loaded. A missing addin, a
    ''' load exception or an empty scan all give False.
    ''' </summary>
    Friend Shared Function Initialize(ByVal addin As ThisAddIn) As Boolean
        parentAddin = addin
        LoadingFolderListFirstTime = True
        FolderListAvailable = False

        If parentAddin Is Nothing Then Return (False)
        Initialize = True

        Dim storedFolders As cFolders
        Try
            ' When a saved scan is used, no Outlook scan is started here, so lookups answer from
            ' disk data straight away.
            storedFolders = LoadFromDisk()
        Catch ex As Exception
            storedFolders = Nothing
            Initialize = False
        End Try

        If storedFolders IsNot Nothing AndAlso storedFolders.Count > 0 Then
            ThreadedFolderListReady = storedFolders
            FolderRefreshRunning = False
            LoadingFolderListFirstTime = False
            FolderListAvailable = True
            RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListInitialized)
        Else
            storedFolders = Nothing
            Initialize = False
            FolderListAvailable = False
            LoadingFolderListFirstTime = False
            FolderRefreshRunning = False

            ' Only this failure path informs the ribbon; the success path just raises the event.
            parentAddin.MyRibbon.FolderListAvailable = FolderListAvailable
            RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListCouldNotInitialized)
            ' Delayed, so the first Outlook scan waits TimeDelayAtStartInSeconds instead of
            ' running during startup; its time is counted.
            UpdateFolderListInBackground(True, False)
        End If
    End Function

    ''' <summary>
    ''' mDurationOfLastUpdate is deliberately left as it was.
    ''' </summary>
    Public Shared Sub ResetCounter()
        mNumberOfUpdates = 0
        mAverageUpdateTime = 0
    End Sub
    Private Shared Sub AddCounter(ByVal TimeInMilliseconds As Long)
        mNumberOfUpdates += 1
        ' Running mean without storing every sample. With two earlier updates averaging 100 ms and
        ' a new one of 161 ms, the result is (2*100 + 161) / 3 = 120.33, stored as 120
        ' because the Double is rounded into a Long.
        mAverageUpdateTime = ((mNumberOfUpdates - 1) * mAverageUpdateTime + TimeInMilliseconds) / mNumberOfUpdates
        mDurationOfLastUpdate = TimeInMilliseconds
    End Sub
    ''' <summary>
    ''' Replaces the list from the database for the given stores. It can then start an immediate
    ''' background scan, which overwrites that list once it succeeds.
    ''' </summary>
    Friend Shared Sub ReloadList(ByVal stores As List(Of cStore), Optional ByVal alsoReloadFromOutlook As Boolean = True)
        ThreadedFolderListReady = cSQLiteHandler.ReadFolders(stores, False)
        If alsoReloadFromOutlook Then UpdateFolderListInBackground(False, False)
    End Sub

    ''' <summary>
    ''' Returns the cached list unless a refresh is forced or nothing is cached; otherwise it scans
    ''' Outlook on the calling thread, which can take minutes.
    ''' </summary>
    Friend Shared Function CurrentFolderList(Optional ByVal UpdateForced As Boolean = False, Optional ByVal DontCount As Boolean = False) As cFolders
        If parentAddin Is Nothing Then
            cDebug.Debug("cFolderHandler.CurrentFolderList: ParentAddin not set, FATAL ERROR!")
            Return (Nothing)
        End If

        If UpdateForced = False And ThreadedFolderListReady IsNot Nothing Then
            If Debug = True Then cDebug.Debug("cFolderHandler.CurrentFolderList: no update of folder list required, last threaded update used from " & ThreadedFolderListReady.RefreshTime.ToString)
            Return (ThreadedFolderListReady)
        End If

        If Debug = True Then cDebug.Debug("cFolderHandler.CurrentFolderList: Non-threaded update of folder list required")
        ' If a foreground scan is already running or the scan fails, FolderListReady keeps its
        ' previous value, possibly Nothing, and that value is what gets saved and returned below.
        UpdateFolderInForeground(DontCount)

        ' A Nothing list is ignored by SaveEverthingToDisk.
        SaveEverthingToDisk(FolderListReady)
        ThreadedFolderListReady = FolderListReady
        Return (FolderListReady)
    End Function

    ''' <summary>
    ''' DelayedUpdate chooses the timer route, which merges bursts of requests; otherwise the worker
    ''' starts at once.
    ''' </summary>
    Friend Shared Sub UpdateFolderListInBackground(Optional ByVal DelayedUpdate As Boolean = False, Optional ByVal DontCount As Boolean = False)
        If DelayedUpdate = True Then
            'Timer starten, nach Ablauf des Timers neu geholte Folderliste verwenden
            StartDelayForFolderRefreshing(DontCount)
            Exit Sub
        End If

        'Neuen Thread starten und neue Folderliste holen
        ThreadedUpdateFolderList(DontCount)
    End Sub

    ''' <summary>
    ''' Folders are matched on both EntryID and StoreID, so the same EntryID in another store is no
    ''' match. Returns Nothing when no list exists or no entry matches.
    ''' </summary>
    Friend Shared Function GetFolderByID(ByVal entryid As String, ByVal storeid As String) As cFolder
        If ThreadedFolderListReady IsNot Nothing Then
            Return (ThreadedFolderListReady.Find(Function(p) p.EntryID = entryid And p.StoreID = storeid))
        End If
        Return (Nothing)
    End Function

    ''' <summary>
    ''' An unknown folder, or one looked up before any list exists, counts as not excluded.
    ''' </summary>
    Friend Shared Function IsFolderExcluded(ByVal entryid As String, ByVal storeid As String) As Boolean
        If ThreadedFolderListReady Is Nothing Then Return (False)
        Dim v As cFolder = ThreadedFolderListReady.Find(Function(x) x.EntryID = entryid And x.StoreID = storeid)
        If v Is Nothing Then Return (False)
        Return (v.Excluded)

    End Function
    Friend Shared Sub AddNewFolder(ByVal folder As cFolder)
        ' Appends without the duplicate check that AddFolder performs; the next successful refresh
        ' replaces the whole list anyway.
        If folder IsNot Nothing Then ThreadedFolderListReady.Add(folder)
    End Sub

    Friend Shared Sub UpdateFolderInForeground(Optional ByVal DontCount As Boolean = False)
        'Foldersliste wird nicht über einen parallelen Thread geholt.
        'Wenn diese Methode aufgerufen wird, wird sie bis zum Abschluss des Vorganges
        'ausgeführt, was mehrere Minuten in Anspruch nehmen kann (abhängig von Anzahl der Folder)

        'Verhindern, dass diese Methode mehrfach gleichzeitig aufgerufen wird
        If ForegroundUpdateRunning = True Then
            cDebug.Debug("cFolderHandler.UpdateFolderInForeground: Foreground update already running. Aborted.")
            Exit Sub
        End If
        ForegroundUpdateRunning = True

        'Start bestimmen, Folder-Listen initialisieren
        Dim foldersnew As cFolders

        cDebug.Debug("cFolderHandler.getCompleteThreadedList: Non-threaded update started")
        FolderRefreshRunning = True
        RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListRefreshStarted)

        ' With DontCount the stopwatch is not restarted, and lines further down skip the Stop and
        ' AddCounter calls.
        If DontCount = False Then sw_notthreaded.Restart()
        'Start mit Stoppuhr, damit die Statistiken gesammelt werden können.

        'Liste wird geholt
        Dim P As New GetFolderProcedurev2
        ' Returns Nothing when no stores are found; the Try below then handles a Nothing list.
        foldersnew = P.LoadAllFoldersFromOutlook
        Try
            cSQLiteHandler.LoadExclusionsAndShortcuts(foldersnew)
            ' Saved here as well; CurrentFolderList saves the same list a second time.
            If foldersnew IsNot Nothing AndAlso foldersnew.Count > 0 Then SaveEverthingToDisk(foldersnew)

            If DontCount = False Then sw_notthreaded.Stop()
            ' Timing is recorded only if no exception occurred earlier in the Try block. The
            ' measured time covers the Outlook load, the exclusions and the save.
            If DontCount = False Then AddCounter(sw_notthreaded.ElapsedMilliseconds)
            cLogManager.LogFolderRefreshedEntry(foldersnew, False)

        Catch
            cDebug.Debug("cFolderHandler.getCompleteThreadedList: error getting non-threaded list")
        End Try

        ' On failure FolderListReady is left untouched, so callers still see the previous
        ' foreground result.
        If foldersnew IsNot Nothing AndAlso foldersnew.Count > 0 Then
            FolderListReady = foldersnew
            FolderListAvailable = True
            FolderRefreshRunning = False
            RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListInitialized)
        Else
            foldersnew = Nothing
            FolderListAvailable = False
            FolderRefreshRunning = False

            parentAddin.MyRibbon.FolderListAvailable = FolderListAvailable
            RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListCouldNotInitialized)
        End If

        ForegroundUpdateRunning = False
    End Sub

    ''' <summary>
    ''' A call made while the worker is busy is dropped, together with its DontCount value.
    ''' </summary>
    Friend Shared Sub ThreadedUpdateFolderList(Optional ByVal DontCount As Boolean = False)
        If ThreadedUpdateWorker IsNot Nothing AndAlso ThreadedUpdateWorker.IsBusy = True Then
            If Debug = True Then cDebug.Debug("cFolderHandler.ThreadedUpdateFolderList: procedure was called, but worker is already executing")
            Exit Sub
        End If

        ThreadedDontCount = DontCount
        ' Started on the calling thread and stopped in RunWorkerCompleted, so the measured time
        ' includes the worker's scheduling and the save.
        If ThreadedDontCount = False Then sw_threaded.Restart()

        ThreadedUpdateWorker.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Runs on a BackgroundWorker thread, so the Outlook COM calls and the FolderListChange
    ''' handlers all run on that thread too.
    ''' </summary>
    Private Shared Sub getCompleteThreadedList(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles ThreadedUpdateWorker.DoWork
        ' Starts as an empty list; if the load throws before assigning, the count stays 0 and the
        ' failure branch runs.
        Dim foldersnew As New cFolders
        Dim P As New GetFolderProcedurev2

        If Debug = True Then cDebug.Debug("cFolderHandler.getCompleteThreadedList: Threaded update started")
        FolderRefreshRunning = True
        RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListRefreshStarted)
        Try

            'Liste wird geholt
            foldersnew = P.LoadAllFoldersFromOutlook

            cSQLiteHandler.LoadExclusionsAndShortcuts(foldersnew)

            cLogManager.LogFolderRefreshedEntry(foldersnew, True)
        Catch
            cDebug.Debug("cFolderHandler.getCompleteThreadedList: error getting threaded list")
        End Try

        'Dann übernehmen.

        If foldersnew IsNot Nothing AndAlso foldersnew.Count > 0 Then
            ' A single reference swap, so readers see either the old list or the complete new one.
            ThreadedFolderListReady = foldersnew
            SaveEverthingToDisk(ThreadedFolderListReady)
            FolderListAvailable = True
            FolderRefreshRunning = False
            RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListInitialized)
        Else
            foldersnew = Nothing
            ' Unlike the foreground path, the ribbon's FolderListAvailable is not updated here.
            FolderListAvailable = False
            FolderRefreshRunning = False
            RaiseEvent FolderListChange(cFolderHandlerEnum.FolderListCouldNotInitialized)
        End If
    End Sub
    ''' <summary>
    ''' Counts the run even when the scan failed, since it looks only at ThreadedDontCount.
    ''' </summary>
    Private Shared Sub RefreshThreadedFolderListDone(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles ThreadedUpdateWorker.RunWorkerCompleted
        If Debug = True Then cDebug.Debug("cFolderHandler.getCompleteThreadedList: Threaded update finished")
        If ThreadedDontCount = False Then sw_threaded.Stop()
        If ThreadedDontCount = False Then AddCounter(sw_threaded.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' While the timer is armed, further requests are absorbed and their DontCount is ignored. The
    ''' delay is not restarted, so it runs from the first request.
    ''' </summary>
    Private Shared Sub StartDelayForFolderRefreshing(Optional ByVal DontCount As Boolean = False)
        If TimerRefreshFolders.Enabled = False Then
            If Debug = True Then cDebug.Debug("cFolderHandler.StartDelayForFolderRefreshing: Start timer for " & My.Settings.TimeDelayAtStartInSeconds & " seconds")
            DelayDontCount = DontCount
            ' The setting is in seconds and Interval is in milliseconds; 30 seconds becomes 30000.
            TimerRefreshFolders.Interval = My.Settings.TimeDelayAtStartInSeconds * 1000
            TimerRefreshFolders.Enabled = True
        Else
            If Debug = True Then cDebug.Debug("cFolderHandler.StartDelayForFolderRefreshing: Timer already started")
        End If

    End Sub
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread. Disabling it first makes it fire
    ''' once and lets StartDelayForFolderRefreshing arm it again.
    ''' </summary>
    Private Shared Sub ElapsedTimerRefreshFolders(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerRefreshFolders.Elapsed
        If Debug = True Then cDebug.Debug("cFolderHandler.ElapsedTimerForRefreshFoldersOnFolderEvent: Stop Timer and refresh folder list")
        TimerRefreshFolders.Enabled = False
        ThreadedUpdateFolderList(DelayDontCount)

    End Sub
    ''' <summary>
    ''' Created when the class initializes, so StartDelayForFolderRefreshing can always use it
    ''' without a null check.
    ''' </summary>
    Private Shared WithEvents TimerRefreshFolders As New System.Timers.Timer

    ''' <summary>
    ''' Folder add, change and remove notifications all go through the delay timer, so a burst of
    ''' changes within the delay leads to one scan.
    ''' </summary>
    Private Shared Sub FolderAddDetected(ByVal Folder As Outlook.MAPIFolder)
        If Folder IsNot Nothing Then If Debug = True Then cDebug.Debug("cFolderHandler.FolderAddDetected: " & Folder.Name)
        UpdateFolderListInBackground(True)
    End Sub

    Private Shared Sub FolderChangeDetected(ByVal Folder As Outlook.MAPIFolder)
        If Folder IsNot Nothing Then If Debug = True Then cDebug.Debug("cFolderHandler.FolderChangeDetected: " & Folder.Name)
        UpdateFolderListInBackground(True)
    End Sub

    Private Shared Sub FolderRemoveDetected()
        If Debug = True Then cDebug.Debug("cFolderHandler.FolderRemoveDetected")
        UpdateFolderListInBackground(True)
    End Sub

    ''' <summary>
    ''' The periodic refresh timer, created on demand; it is Nothing while stopped.
    ''' </summary>
    Private Shared WithEvents TimerForRefreshFolders As System.Timers.Timer

    Friend Shared Sub StartTimerForRefreshFolders()
        If TimerForRefreshFolders Is Nothing Then TimerForRefreshFolders = New System.Timers.Timer

        ' The setting is in minutes; 15 minutes becomes 15 * 1000 * 60 = 900000 ms. Calling this
        ' while running only changes the interval.
        TimerForRefreshFolders.Interval = My.Settings.SettingOptionRefreshMinutesIntervall * 1000 * 60
        If Debug = True Then cDebug.Debug("cFolderHandler.StartTimerForRefreshFolders:  Start timer --> Interval for updating folder set to " & My.Settings.SettingOptionRefreshMinutesIntervall & " minutes")
        TimerForRefreshFolders.Enabled = True
    End Sub
    Friend Shared Sub StopTimerForRefreshFolders()
        If TimerForRefreshFolders IsNot Nothing Then
            If Debug = True Then cDebug.Debug("cFolderHandler.StopTimerForRefreshFolders: Stop timer")
            TimerForRefreshFolders.Enabled = False
            ' Disposed and cleared so the next start creates a fresh timer. Assigning a WithEvents
            ' field re-attaches the Elapsed handler.
            TimerForRefreshFolders.Dispose()
            TimerForRefreshFolders = Nothing
        End If
    End Sub
    Private Shared Sub ElapsedTimerForRefreshFolders(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerForRefreshFolders.Elapsed
        If Debug = True Then cDebug.Debug("cFolderHandler.ElapsedTimerForRefreshFolders: Refresh folder list")
        ' Immediate and counted; if the worker is still busy, this tick is simply skipped.
        UpdateFolderListInBackground()

    End Sub


    ''' <summary>
    ''' Writes only the last-scan record, not the individual folder rows.
    ''' </summary>
    Friend Shared Sub SaveLastScan()
        cSQLiteHandler.WriteLastFolderScan(ThreadedFolderListReady)
    End Sub
    Friend Shared Sub SaveEverthingToDisk()
        SaveEverthingToDisk(ThreadedFolderListReady)
    End Sub

    ''' <summary>
    ''' Writes both the folder rows and the last-scan record; LoadFromDisk reads the latter through
    ''' ReadLastFolderScan.
    ''' </summary>
    Friend Shared Sub SaveEverthingToDisk(ByVal folders As cFolders)
        If folders Is Nothing Then Exit Sub

        cSQLiteHandler.WriteFolders(folders, False)
        cSQLiteHandler.WriteLastFolderScan(folders)
    End Sub
    Friend Shared Sub SaveFolderToDisk(ByVal folder As cFolder)
        cSQLiteHandler.WriteFolder(folder, Nothing, False)
    End Sub
    Friend Shared Sub SaveFoldersToDisk(ByVal folders As cFolders)
        cSQLiteHandler.WriteFolders(folders, False)
    End Sub
    ''' <summary>
    ''' Wraps a plain list in a cFolders so the cFolders overload can write it; an empty list writes
    ''' nothing.
    ''' </summary>
    Friend Shared Sub SaveFoldersToDisk(ByVal folderlist As List(Of cFolder))
        If folderlist Is Nothing OrElse folderlist.Count = 0 Then Exit Sub
        Dim m As New cFolders
        m.AddRange(folderlist)
        SaveFoldersToDisk(m)
    End Sub

    Partial Private Class GetFolderProcedurev2
        ''' <summary>
        ''' Each LoadAllFoldersFromOutlook call creates a new list, and both callers use a new
        ''' GetFolderProcedurev2 for each scan.
        ''' </summary>
        Private cfolderstemp As cFolders

        ''' <summary>
        ''' Skips excluded stores and stores that cannot be resolved to an Outlook Store. An
        ''' exception stops the remaining stores, but the folders already collected are kept and
        ''' returned.
        ''' </summary>
        Public Function LoadAllFoldersFromOutlook() As cFolders
            Dim loadStopwatch As New System.Diagnostics.Stopwatch
            loadStopwatch.Start()

            Dim stores As List(Of cStore) = cStoreHandler.AllStores()
            If stores Is Nothing OrElse stores.Count = 0 Then
                cDebug.Debug("cFolderHandler.GetFolderProcedurev2.LoadAllFoldersFromOutlook: No valid stores found")
                Return (Nothing)
            End If

            cfolderstemp = New cFolders

            Try
                For Each mcs As cStore In stores
                    If mcs.Excluded = False Then
                        Dim s As Outlook.Store = cStoreHandler.GetStoreForStoreID(mcs.StoreID)
                        If s IsNot Nothing Then LoadFoldersFromStore(s, cfolderstemp)
                    End If
                Next
            Catch ex As Exception
                cDebug.Debug("cFolderHandler.GetFolderProcedurev2.LoadAllFoldersFromOutlook: Err = " & Err.Description)
            End Try

            loadStopwatch.Stop()
            cfolderstemp.TimeToLoad = loadStopwatch.ElapsedMilliseconds

            Return (cfolderstemp)

        End Function

        ''' <summary>
        ''' LoadFolders adds its start folder itself, so the root is always listed at level + 1.
        ''' With addrootfolder, the level-0 entry is then replaced by that one, because both share
        ''' the same IDs and overwrite is on.
        ''' </summary>
        Public Sub LoadFoldersFromStore(ByRef store As Outlook.Store, ByRef FolderList As cFolders, Optional ByRef level As Integer = 0, Optional ByVal addrootfolder As Boolean = False)
            If store Is Nothing Or FolderList Is Nothing Then Exit Sub

            Try
                Dim rootfolder As Outlook.Folder = store.GetRootFolder

                ' Listeners go on the root's Folders collection here and on each subfolder
                ' collection in LoadFolders.
                If My.Settings.SettingOptionRefreshAfterChangingFolders = True Then AddListeners(rootfolder.Folders)

                Dim f1 As New cFolder(rootfolder, level)

                If addrootfolder = True Then AddFolder(f1, FolderList, True)


                LoadFolders(rootfolder, FolderList, level + 1, True)

            Catch ex As Exception
                cDebug.Debug("GetFolderProcedurev2.LoadFoldersFromStore: Err = " & Err.Description)
            End Try

        End Sub
        ''' <summary>
        ''' Depth-first walk. The start folder is always added, but only subfolders whose
        ''' DefaultItemType is mail are descended into. From a store root at level 0, the root gets
        ''' level 1 and its mail subfolders level 2.
        ''' </summary>
        Public Sub LoadFolders(ByRef StartFolder As Outlook.Folder, ByRef FolderList As cFolders, Optional ByRef level As Integer = -1, Optional ByRef recursive As Boolean = True)
            If StartFolder Is Nothing Or FolderList Is Nothing Then Exit Sub

            Dim foldertoadd As cFolder
            Dim subfolders As Outlook.Folders
            Dim currentfolder As Outlook.Folder

            Dim stopWatch As New Stopwatch
            stopWatch.Start()

            foldertoadd = New cFolder(StartFolder, level)
            AddFolder(foldertoadd, FolderList, True)

            If recursive = True Then
                subfolders = StartFolder.Folders

                If My.Settings.SettingOptionRefreshAfterChangingFolders = True Then AddListeners(subfolders)


                For Each currentfolder In subfolders
                    ' Each subfolder has its own Try, so a failure inside one subtree is logged
                    ' and its siblings are still loaded; the message names the parent folder.
                    Try
                        If currentfolder.DefaultItemType = Outlook.OlItemType.olMailItem Then
                            LoadFolders(currentfolder, FolderList, level + 1, recursive)
                        End If
                    Catch ex As Exception
                        cDebug.Debug("GetFolderProcedurev2.LoadFolders: Error " & Err.Number & " " & Err.Description & " --- Folder: " & StartFolder.Name)
                    End Try

                Next

            End If

            stopWatch.Stop()

            ' The time includes the whole subtree: a folder taking 10 ms itself, with one child
            ' taking 40 ms, records about 50.
            If foldertoadd IsNot Nothing Then foldertoadd.TimeToLoad = stopWatch.ElapsedMilliseconds

        End Sub
        ''' <summary>
        ''' With overwrite, a match on EntryID and StoreID is removed and the new entry appended, so
        ''' a replaced folder moves to the end of the list.
        ''' </summary>
        Public Sub AddFolder(ByRef folder As cFolder, ByRef tofolderlist As cFolders, Optional ByRef overwrite As Boolean = True)
            If folder Is Nothing Or tofolderlist Is Nothing Then Exit Sub

            If overwrite = True Then
                Dim entryid As String = folder.EntryID
                Dim storeid As String = folder.StoreID
                Dim item As cFolder = tofolderlist.Find(Function(x) x.EntryID = entryid And x.StoreID = storeid)
                If item IsNot Nothing Then
                    tofolderlist.Remove(item)
                    tofolderlist.Add(folder)
                Else
                    tofolderlist.Add(folder)
                End If
            Else
                tofolderlist.Add(folder)
            End If
        End Sub
        ''' <summary>
        ''' Overload for a raw Outlook folder: wraps it in a cFolder at the given level, then
        ''' applies the same duplicate rule.
        ''' </summary>
        Public Sub AddFolder(ByRef folder As Outlook.Folder, ByRef tofolderlist As cFolders, Optional ByVal level As Integer = -1, Optional ByRef overwrite As Boolean = True)
            Dim foldern As New cFolder(folder, level)
            AddFolder(foldern, tofolderlist, overwrite)
        End Sub
    End Class

    ''' <summary>
    ''' Returns Nothing and writes an admin log entry when no scan could be read. An empty list is
    ''' returned as is; Initialize treats that case as failure.
    ''' </summary>
    Public Shared Function LoadFromDisk() As cFolders
        Dim f As cFolders
        f = cSQLiteHandler.ReadLastFolderScan(Nothing, False)
        If f Is Nothing Then
            If Debug = True Then cDebug.Debug("cFolderHandler.LoadFromDisk: Error while loading folders")
            cLogManager.LogAdminEntry("Loading folder list was not successful. Folder list is empty.")
            Return (Nothing)
        End If
        Return (f)
    End Function

End Class
