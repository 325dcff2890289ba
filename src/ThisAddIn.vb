' Connects Outlook events, global keyboard shortcuts and ribbon buttons to folder actions: jumping
' to a folder, moving selected or opened items, undoing the last move, and picking a folder where
' a mail being written is stored once it is sent. Startup builds six shortcuts from saved settings
' and hands the same instances to the ribbon. A background worker then waits a configured delay
' before it loads stores and folders and hooks the explorer and inspector events. Shortcuts and
' ribbon clicks end in modal forms guarded by the shared FormOpen flag, or in MovetoCFolder, which
' records an undo action. Move-after-sending choices are kept in a list keyed by mail EntryID and
' applied in ItemSend, and every change to ribbon state is followed by MyRibbon.Reload.
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Core

''' <summary>
''' Startup and Shutdown bracket the life of the keyboard hook that this class installs and
''' releases.
''' </summary>
Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.Outlook.OutlookAddInBase

    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    ''' <summary>
    ''' Every Outlook call in the class goes through this object, and its ItemSend event is handled
    ''' by Application_ItemSend further down.
    ''' </summary>
    Friend WithEvents Application As Microsoft.Office.Interop.Outlook.Application

    ''' <summary>
    ''' Created with the class, so CreateRibbonExtensibilityObject can return the same instance that
    ''' Startup later fills with shortcuts and event handlers.
    ''' </summary>
    Friend MyRibbon As New Ribbon
    ''' <summary>
    ''' Shared guard for every modal form opened here: it is set before ShowDialog and cleared
    ''' after, so a shortcut or ribbon click made while a dialog is open does nothing.
    ''' </summary>
    Dim FormOpen As Boolean = False
    ''' <summary>
    ''' Assigned in DoWork to the active explorer; its SelectionChange then runs both this class's
    ''' handler and cSelectionChangeHandler's handler.
    ''' </summary>
    Dim WithEvents CurrentExplorer As Explorer = Nothing
    Dim WithEvents Inspectors As Microsoft.Office.Interop.Outlook.Inspectors
    ''' <summary>
    ''' Replaced by a new collection in Startup before any shortcut is added to it.
    ''' </summary>
    Dim AppShortcutsV2 As New cAppShortcutsv2
    ''' <summary>
    ''' These six fields hold the instances that OnShortcutChosen compares by reference, so they
    ''' must be the same objects that are added to AppShortcutsV2 and handed to the ribbon and the
    ''' options form.
    ''' </summary>
    Dim ShortcutGoto As cAppShortcutv2
    Dim ShortcutMove As cAppShortcutv2
    Dim ShortcutUndo As cAppShortcutv2
    Dim ShortcutFolder1 As cAppShortcutv2
    Dim ShortcutFolder2 As cAppShortcutv2
    Dim ShortcutFolder3 As cAppShortcutv2
    ''' <summary>
    ''' Holds the options form only while it is shown; a forced license request made meanwhile
    ''' reuses it to switch tabs.
    ''' </summary>
    Dim opf As OptionsForm
    Dim mDebug As Boolean = True

    ''' <summary>
    ''' Created in DoWork and disposed by the first selection change that finds a valid item; until
    ''' then it re-runs the selection check every TimerForFirstItemSelected_Intervall milliseconds.
    ''' </summary>
    Dim TimerForFirstItemSelected As Timers.Timer
    Dim TimerForFirstItemSelected_Intervall = 2000
    Dim RefreshingFolders As Boolean = False
    Private WithEvents StartupBackGroundWorker As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Uses the default Timers.Timer interval of 100 ms; it is started for each mail window that
    ''' opens and stops itself when mailitems_in_inspectors is empty.
    ''' </summary>
    Dim WithEvents inspection_timer As New Timers.Timer
    ''' <summary>
    ''' Each mail opened in its own window is added here; the list count only decides whether the
    ''' inspection timer keeps running.
    ''' </summary>
    Dim mailitems_in_inspectors As New List(Of Microsoft.Office.Interop.Outlook.MailItem)
    ''' <summary>
    ''' Cleared and refilled by each OpenMoveForm call; ReadMessageMove builds its own local list
    ''' instead.
    ''' </summary>
    Dim objCol As New List(Of Object) '-> to get the selected mails from the current folder
    Dim Folders As List(Of cFolder)
    Dim FormToBeOpened As Integer
    ''' <summary>
    ''' Set by OnFolderChosen while the choose dialog is open, and read only after ShowDialog
    ''' returns OK.
    ''' </summary>
    Dim ChosenFolder As cFolder
    ''' <summary>
    ''' The last complete move, which undoLastAction reverses by moving its mails back to
    ''' FolderFrom.
    ''' </summary>
    Dim Undo As cUndoAction
    ''' <summary>
    ''' The inspector window that the timer last saw active, so that suggestions run once per switch
    ''' to a window rather than on every tick.
    ''' </summary>
    Dim current_inspector As Inspector

    'das Array definiert, welche Klassen (Objekte) in Outlook markiert sein dürfen, damit das VSO-Addin aufgerufen bleibt
    Shared validOutlookObjects() As Integer = {43, 53, 54, 55, 56, 57, 181, 46, 104}


    ''' <summary>
    ''' Runs on Outlook's thread: shortcuts and ribbon handlers are set up at once, while store and
    ''' folder loading happens in StartupBackGroundWorker after a delay.
    ''' </summary>
    Private Sub ThisAddIn_Startup() Handles Me.Startup
        FormToBeOpened = 0

        ' NumberOfTimesStarted is only incremented in DoWork after the delay, so on the first
        ' start with an English system language the Goto key defaults to Z and is saved before the
        ' shortcut is built from it below.
        If My.MySettings.Default.NumberOfTimesStarted = 0 Then 'only in the first start
            If cLanguageManager.SystemLanguage = "EN" Then
                My.MySettings.Default.ShortcutGotoKey = System.Windows.Forms.Keys.Z
                My.MySettings.Default.Save()
            End If
        End If

        ' Each shortcut takes its Ctrl, Alt and Shift flags, key and active flag from settings;
        ' the Undo shortcut reads ShortcutUndoKey2.
        ShortcutGoto = New cAppShortcutv2("", My.MySettings.Default.ShortcutGotoCtrl, My.MySettings.Default.ShortcutGotoAlt, My.MySettings.Default.ShortcutGotoShift, My.MySettings.Default.ShortcutGotoKey, My.MySettings.Default.ShortcutGotoActive)
        ShortcutMove = New cAppShortcutv2("", My.MySettings.Default.ShortcutMoveCtrl, My.MySettings.Default.ShortcutMoveAlt, My.MySettings.Default.ShortcutMoveShift, My.MySettings.Default.ShortcutMoveKey, My.MySettings.Default.ShortcutMoveActive)
        ShortcutUndo = New cAppShortcutv2("", My.MySettings.Default.ShortcutUndoCtrl, My.MySettings.Default.ShortcutUndoAlt, My.MySettings.Default.ShortcutUndoShift, My.MySettings.Default.ShortcutUndoKey2, My.MySettings.Default.ShortcutUndoActive)
        ShortcutFolder1 = New cAppShortcutv2("", My.MySettings.Default.ShortcutFolder1Ctrl, My.MySettings.Default.ShortcutFolder1Alt, My.MySettings.Default.ShortcutFolder1Shift, My.MySettings.Default.ShortcutFolder1Key, My.MySettings.Default.ShortcutFolder1Active)
        ShortcutFolder2 = New cAppShortcutv2("", My.MySettings.Default.ShortcutFolder2Ctrl, My.MySettings.Default.ShortcutFolder2Alt, My.MySettings.Default.ShortcutFolder2Shift, My.MySettings.Default.ShortcutFolder2Key, My.MySettings.Default.ShortcutFolder2Active)
        ShortcutFolder3 = New cAppShortcutv2("", My.MySettings.Default.ShortcutFolder3Ctrl, My.MySettings.Default.ShortcutFolder3Alt, My.MySettings.Default.ShortcutFolder3Shift, My.MySettings.Default.ShortcutFolder3Key, My.MySettings.Default.ShortcutFolder3Active)

        AppShortcutsV2 = New cAppShortcutsv2
        ' The ribbon gets these same instances below, so later calls to Change in OpenOptionsForm
        ' are seen by the collection and the ribbon without reassigning them.
        AppShortcutsV2.AddRange(New cAppShortcutv2() {ShortcutGoto, ShortcutMove, ShortcutUndo, ShortcutFolder1, ShortcutFolder2, ShortcutFolder3})
        AppShortcutsV2.SetHook(-1)
        AppShortcutsV2.CheckSimilarityAndInvalidate()
        ' OnShortcutChosen receives the pressed shortcut object and tells the six apart by
        ' reference.
        AddHandler AppShortcutsV2.ShortcutPressed, AddressOf OnShortcutChosen

        MyRibbon.ShortcutGoto = ShortcutGoto
        MyRibbon.ShortcutMove = ShortcutMove
        MyRibbon.ShortcutUndo = ShortcutUndo
        MyRibbon.ShortcutFolder1 = ShortcutFolder1
        MyRibbon.ShortcutFolder2 = ShortcutFolder2
        MyRibbon.ShortcutFolder3 = ShortcutFolder3

        ' The ribbon raises button ids that OnRibbonButtonClicked routes;
        ' FolderRequiredMailMoveAfterSending asks for the folder to show for the mail being
        ' written.
        AddHandler MyRibbon.RibbonButtonChosen, AddressOf OnRibbonButtonClicked
        AddHandler MyRibbon.FolderRequiredMailMoveAfterSending, AddressOf FolderRequested_MoveAfterSending

        cDebug.Debug("ThisAddIn_Startup.Start: 3")

        ' RunWorkerAsync returns at once, so the license check below runs while DoWork is still
        ' waiting, before stores and folders are loaded.
        StartupBackGroundWorker.RunWorkerAsync()

        ' The handler is attached before the check, so a license form request raised during the
        ' check opens the license tab.
        AddHandler cLicenseManager.OpenLicenseFormRequested, AddressOf OpenLicenseFormRequested
        cLicenseManager.CheckLicenseOnStartup(MyRibbon)
    End Sub

    ''' <summary>
    ''' Joins the add-in's parts once Outlook has had TimeDelayAtStartInSeconds to finish its own
    ''' start: the handlers get the add-in, the ribbon follows the store and folder-list events, the
    ''' explorer and inspector events are handled, and the store and folder lists are loaded.
    ''' </summary>
    Private Sub StartupBackGroundWorker_DoWork() Handles StartupBackGroundWorker.DoWork
        ' TimeDelayAtStartInSeconds is converted to milliseconds; a value of 0 means no wait.
        Threading.Thread.Sleep(My.MySettings.Default.TimeDelayAtStartInSeconds * 1000)
        My.MySettings.Default.NumberOfTimesStarted += 1
        My.MySettings.Default.Save()
        ' The helper classes get the add-in before any explorer event is hooked, because those
        ' events call into them.
        cSelectionChangeHandler.Addin = Me
        cConversationPredictionManager.Addin = Me
        cSQLiteKeywordsPredictionManager.Addin = Me
        ' Both handlers are attached before AllStores and Initialize, so list-change events raised
        ' during the first load already reach RibbonUpdate.
        AddHandler cStoreHandler.StoreListChange, AddressOf RibbonUpdate
        AddHandler cFolderHandler.FolderListChange, AddressOf RibbonUpdate
        cStoreHandler.AllStores()
        cFolderHandler.Initialize(Me)
        ' The refresh-minutes setting is used as a flag here; OpenOptionsForm starts or stops the
        ' same timer after the options dialog closes.
        If My.MySettings.Default.SettingOptionRefreshMinutes Then cFolderHandler.StartTimerForRefreshFolders()
        ' Storing the collection in the WithEvents field is what makes Inspectors_NewInspector
        ' fire.
        Inspectors = Application.Inspectors
        ' Assigning the WithEvents field activates this class's Handles clauses; the AddHandler
        ' lines add cSelectionChangeHandler's handlers to the same explorer events.
        CurrentExplorer = Application.ActiveExplorer
        AddHandler CurrentExplorer.SelectionChange, AddressOf cSelectionChangeHandler.Selection_Changed
        AddHandler CurrentExplorer.FolderSwitch, AddressOf cSelectionChangeHandler.Folder_Switch
        ' Timers.Timer repeats by default, so ElapsedTimerForFirstItemSelected fires every 2000 ms
        ' until CurrentExplorer_SelectionChange disposes the timer.
        TimerForFirstItemSelected = New Timers.Timer(TimerForFirstItemSelected_Intervall)
        AddHandler TimerForFirstItemSelected.Elapsed, AddressOf ElapsedTimerForFirstItemSelected
        TimerForFirstItemSelected.Start()
    End Sub

    ''' <summary>
    ''' A mail opened in its own window is tracked, and the inspection timer follows the active window.
    ''' </summary>
    Private Sub Inspectors_NewInspector(ByVal Inspector As Inspector) Handles Inspectors.NewInspector
        ' Items that are not mails, such as appointments, give Nothing here and are ignored.
        Dim mail = TryCast(Inspector.CurrentItem, Microsoft.Office.Interop.Outlook.MailItem)
        If mail Is Nothing Then Exit Sub
        mailitems_in_inspectors.Add(mail)
        inspection_timer.Start()
    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        ' Releases the keyboard hook installed by SetHook in Startup.
        AppShortcutsV2.ReleaseHook()
    End Sub
    ''' <summary>
    ''' Runs the selection check without an event, so the ribbon shows the count of items already
    ''' selected at startup before the user changes the selection.
    ''' </summary>
    Private Sub ElapsedTimerForFirstItemSelected()
        cDebug.Debug("ElapsedTimerForFirstItemSelected.Timer")
        CurrentExplorer_SelectionChange()
    End Sub

    ''' <summary>
    ''' Counts the selected items whose Class is in validOutlookObjects, gives that number to the
    ''' ribbon as numberOfMailToBeMoved and reloads it; for example, three selected items of which
    ''' two have a listed class give 2.
    ''' </summary>
    Private Sub CurrentExplorer_SelectionChange() Handles CurrentExplorer.SelectionChange

        cDebug.Debug("CurrentExplorer_SelectionChange.Start")
        Dim NumberOfMailsinSelection As Integer = 0
        ' Selection items are 1-based COM indices; an error while reading them is logged and the
        ' count stays at the value reached so far.
        Try
            If Application.ActiveExplorer.Selection.Count > 0 Then
                For i = 1 To Application.ActiveExplorer.Selection.Count
                    If validOutlookObjects.Contains(Application.ActiveExplorer.Selection(i).Class) Then
                        NumberOfMailsinSelection += 1
                    End If
                Next
            End If
        Catch ex As System.Exception
            cDebug.Debug(Err.Description)
        End Try
        If Not MyRibbon Is Nothing Then
            MyRibbon.numberOfMailToBeMoved = NumberOfMailsinSelection
            ' Only a selection with at least one valid item stops the startup timer for good;
            ' empty selections leave it running.
            If NumberOfMailsinSelection > 0 Then
                If Not TimerForFirstItemSelected Is Nothing AndAlso TimerForFirstItemSelected.Enabled Then
                    TimerForFirstItemSelected.Enabled = False
                    TimerForFirstItemSelected.Dispose()
                    TimerForFirstItemSelected = Nothing
                    cDebug.Debug("CurrentExplorer_SelectionChange: TimerForFirstItemSelected stopped")
                End If
            End If
            ' The ribbon is reloaded on every call, even when the count has not changed.
            MyRibbon.Reload()
        End If

    End Sub

    ''' <summary>
    ''' Polls which window is active; only a switch to a different inspector does any work, and it
    ''' runs the read or write suggestion for the mail shown there.
    ''' </summary>
    Private Sub inspection_timer_tick() Handles inspection_timer.Elapsed
        ' With no tracked mail windows the timer stops; the next NewInspector starts it again.
        If mailitems_in_inspectors.Count = 0 Then
            inspection_timer.Stop()
            cDebug.Debug("stop inspection timer")
            Exit Sub
        End If

        Try
            ' TypeName of the COM window gives the interface name, which tells inspectors apart
            ' from explorers.
            Select Case TypeName(Application.ActiveWindow)
                Case "Inspector"
                    ' The same inspector as on the last tick means its suggestion has already run.
                    If Application.ActiveWindow Is current_inspector Then
                        Exit Sub
                    Else
                        current_inspector = Application.ActiveWindow()
                        cDebug.Debug("Inspector-Fenster gewechselt")
                        Try
                            Dim mail As Microsoft.Office.Interop.Outlook.MailItem = TryCast(current_inspector.CurrentItem, Microsoft.Office.Interop.Outlook.MailItem)
                            If Not mail Is Nothing Then
                                ' OnShortcutChosen ignores the three folder shortcuts while this
                                ' flag is True.
                                MyRibbon.FolderSuggestionRunning = True
                                ' Sent tells a mail being read apart from a draft being written;
                                ' for drafts, the move-after-sending folder of this mail is looked
                                ' up before the ribbon reloads.
                                If mail.Sent Then
                                    cSelectionChangeHandler.NewInspectorRead(mail)
                                Else
                                    cSelectionChangeHandler.NewInspectorWrite(mail)
                                    FolderRequested_MoveAfterSending()
                                    MyRibbon.Reload()
                                End If
                            End If
                        Catch ex As System.Exception
                            cDebug.Debug("ThisAddin.inspection_timer_tick: Error internally. Err = " & Err.Description)
                        End Try
                    End If
                ' Switching to an explorer keeps current_inspector, so returning to the same
                ' inspector does not run its suggestion again.
                Case "Explorer"
                Case Else
                    ' Any other window clears the remembered inspector, so coming back to it runs
                    ' the suggestion again.
                    current_inspector = Nothing
            End Select
        Catch ex As System.Exception
            cDebug.Debug("ThisAddin.inspection_timer_tick: Error. Err = " & Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Classifies the focused window for the folder shortcuts: an explorer counts only when its
    ''' folder's default item type is mail, and an inspector is read or write by the mail's Sent
    ''' flag; everything else, non-mail items and errors give Unknown, for example an explorer
    ''' showing a calendar folder.
    ''' </summary>
    Private Function activeWindowInfo() As ActiveWindow
        Try
            If TypeName(Application.ActiveWindow) = "Explorer" Then
                Select Case Application.ActiveExplorer.CurrentFolder.DefaultItemType
                    Case OlItemType.olMailItem
                        Return ActiveWindow.ExporerMail
                End Select
            ElseIf TypeName(Application.ActiveWindow) = "Inspector" Then
                Dim itm = Application.ActiveInspector.CurrentItem
                If Not itm Is Nothing Then
                    Dim MailItem As Microsoft.Office.Interop.Outlook.MailItem = TryCast(itm, Microsoft.Office.Interop.Outlook.MailItem)
                    If Not MailItem Is Nothing Then
                        If MailItem.Sent Then
                            Return ActiveWindow.InspectorRead
                        Else
                            Return ActiveWindow.InspectorWrite
                        End If
                    End If
                End If
            End If
        Catch ex As System.Exception
            cDebug.Debug("ThisAddin.activeWindowInfo: Error = " & Err.Description)
            Return ActiveWindow.Unknown
        End Try
        Return ActiveWindow.Unknown
    End Function

    ''' <summary>
    ''' Folder shortcuts map to the ribbon slot of the current window kind and do nothing while a
    ''' suggestion runs or the slot is empty; for example, Folder2 pressed in a window showing a
    ''' sent mail with ReadMessageFolder2 set leads to ReadMessageMove with that folder.
    ''' </summary>
    Private Sub OnShortcutChosen(s As cAppShortcutv2)
        If s Is ShortcutGoto Then
            ' OpenChooseForm returns Nothing when the dialog is cancelled or another form is open,
            ' and OpenCFolder then only logs and returns.
            OpenCFolder(OpenChooseForm())
        ElseIf s Is ShortcutMove Then
            OpenMoveForm()
        ElseIf s Is ShortcutUndo Then
            undoLastAction()
        ElseIf s Is ShortcutFolder1 Then
            If MyRibbon.FolderSuggestionRunning Then Exit Sub
            Dim currentwindow = activeWindowInfo()
            If currentwindow = ActiveWindow.ExporerMail And Not MyRibbon.ExplorerFolder1 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.Folder1)
            ElseIf currentwindow = ActiveWindow.InspectorRead And Not MyRibbon.ReadMessageFolder1 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.ReadMessageFolder1)
            ElseIf currentwindow = ActiveWindow.InspectorWrite And Not MyRibbon.WriteMessageFolder1 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.WriteMessageFolder1)
            Else
                cDebug.Debug("ThisAddin.OnShortcutChosen: could not execute shortcut.")
            End If
        ElseIf s Is ShortcutFolder2 Then
            If MyRibbon.FolderSuggestionRunning Then Exit Sub
            Dim currentwindow = activeWindowInfo()
            If currentwindow = ActiveWindow.ExporerMail And Not MyRibbon.ExplorerFolder2 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.Folder2)
            ElseIf currentwindow = ActiveWindow.InspectorRead And Not MyRibbon.ReadMessageFolder2 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.ReadMessageFolder2)
            ElseIf currentwindow = ActiveWindow.InspectorWrite And Not MyRibbon.WriteMessageFolder2 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.WriteMessageFolder2)
            Else
                cDebug.Debug("ThisAddin.OnShortcutChosen: could not execute shortcut.")
            End If
        ElseIf s Is ShortcutFolder3 Then
            If MyRibbon.FolderSuggestionRunning Then Exit Sub
            Dim currentwindow = activeWindowInfo()
            If currentwindow = ActiveWindow.ExporerMail And Not MyRibbon.ExplorerFolder3 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.Folder3)
            ElseIf currentwindow = ActiveWindow.ExporerMailInline And Not MyRibbon.WriteMessageInlineFolder3 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.WriteMessageInlineFolder3)
            ElseIf currentwindow = ActiveWindow.InspectorRead And Not MyRibbon.ReadMessageFolder3 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.ReadMessageFolder3)
            ElseIf currentwindow = ActiveWindow.InspectorWrite And Not MyRibbon.WriteMessageFolder3 Is Nothing Then
                OnRibbonButtonClicked(Ribbon.RibbonButtonClicked.WriteMessageFolder3)
            Else
                cDebug.Debug("ThisAddin.OnShortcutChosen: could not execute shortcut.")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Office asks for the ribbon through this override; the field instance is returned so the
    ''' ribbon the user sees is the one configured in Startup.
    ''' </summary>
    Protected Overrides Function CreateRibbonExtensibilityObject() As IRibbonExtensibility
        cDebug.Debug("ThisAddin.CreateRibbonExtensibilityObject")
        Return MyRibbon
    End Function

    ''' <summary>
    ''' Handles ribbon clicks and the ids that OnShortcutChosen passes in. The explorer Folder1 to
    ''' Folder3 buttons pass True so the explorer stays in its current folder after the quick move.
    ''' </summary>
    Private Sub OnRibbonButtonClicked(button As Integer)

        Select Case button
            Case Ribbon.RibbonButtonClicked.FolderSwitch
                OpenCFolder(OpenChooseForm())
            Case Ribbon.RibbonButtonClicked.ElementMove
                OpenMoveForm()
            Case Ribbon.RibbonButtonClicked.Folder1
                OpenMoveForm(MyRibbon.ExplorerFolder1, True)
            Case Ribbon.RibbonButtonClicked.Folder2
                OpenMoveForm(MyRibbon.ExplorerFolder2, True)
            Case Ribbon.RibbonButtonClicked.Folder3
                OpenMoveForm(MyRibbon.ExplorerFolder3, True)
            Case Ribbon.RibbonButtonClicked.OrganizeFolders
                ' The returned folder is discarded; in this mode the form is used for organizing
                ' folders.
                OpenChooseForm(ChooseFolderForm.ChooseFolderFormMode.ModeOrganizeFolders)
            Case Ribbon.RibbonButtonClicked.RefreshFolders
                cFolderHandler.UpdateFolderListInBackground(True, False)
            Case Ribbon.RibbonButtonClicked.Undo
                undoLastAction()
            Case Ribbon.RibbonButtonClicked.Options
                OpenOptionsForm()
            Case Ribbon.RibbonButtonClicked.Stores
                OpenStoreForm()
            Case Ribbon.RibbonButtonClicked.Log
                OpenLogForm()
            Case Ribbon.RibbonButtonClicked.License
                OpenLicenseForm()
            Case Ribbon.RibbonButtonClicked.Update
                CheckForUpdates()
            Case Ribbon.RibbonButtonClicked.About
                OpenAboutForm()
            Case Ribbon.RibbonButtonClicked.MoveAfterSending
                MoveAfterSending_Clicked()
            Case Ribbon.RibbonButtonClicked.WriteMessageFolder1
                MoveAfterSending_Clicked(MyRibbon.WriteMessageFolder1)
            Case Ribbon.RibbonButtonClicked.WriteMessageFolder2
                MoveAfterSending_Clicked(MyRibbon.WriteMessageFolder2)
            Case Ribbon.RibbonButtonClicked.WriteMessageFolder3
                MoveAfterSending_Clicked(MyRibbon.WriteMessageFolder3)
            Case Ribbon.RibbonButtonClicked.WriteMessageInlineFolder1
                MoveAfterSending_Clicked(MyRibbon.WriteMessageInlineFolder1)
            Case Ribbon.RibbonButtonClicked.WriteMessageInlineFolder2
                MoveAfterSending_Clicked(MyRibbon.WriteMessageInlineFolder2)
            Case Ribbon.RibbonButtonClicked.WriteMessageInlineFolder3
                MoveAfterSending_Clicked(MyRibbon.WriteMessageInlineFolder3)
            Case Ribbon.RibbonButtonClicked.ReadMessageMove
                ReadMessageMove()
            Case Ribbon.RibbonButtonClicked.ReadMessageFolder1
                ' The first optional argument is left out, so ReadMessageMove works on the active
                ' inspector.
                ReadMessageMove(, MyRibbon.ReadMessageFolder1)
            Case Ribbon.RibbonButtonClicked.ReadMessageFolder2
                ReadMessageMove(, MyRibbon.ReadMessageFolder2)
            Case Ribbon.RibbonButtonClicked.ReadMessageFolder3
                ReadMessageMove(, MyRibbon.ReadMessageFolder3)
        End Select

    End Sub

    ''' <summary>
    ''' Event numbers from the store and folder handlers: 101 to 103 update the store button and 201
    ''' to 204 copy the folder handler's status flags; any other number is ignored.
    ''' </summary>
    Private Sub RibbonUpdate(eventno As Integer)
        Select Case eventno
            Case 101 To 103
                cDebug.Debug("ThisAddin.RibbonUpdate: StoreChangeEvent")
                ' The store button is shown only when there is more than one store, matching the
                ' check in OpenStoreForm.
                MyRibbon.showStoreButton = (cStoreHandler.StoreCount > 1)
                MyRibbon.enableStoreButton = cStoreHandler.StoreListAvailable
                MyRibbon.Reload()
            Case 201 To 204
                MyRibbon.FolderRefreshRunning = cFolderHandler.FolderRefreshRunning
                MyRibbon.LoadingFolderListFirstTime = cFolderHandler.LoadingFolderListFirstTime
                MyRibbon.FolderListAvailable = cFolderHandler.FolderListAvailable
                MyRibbon.Reload()
        End Select
    End Sub

    ''' <summary>
    ''' Only one modal form can be open at a time, and a second request returns Nothing. While
    ''' folders are being refreshed, the request is remembered in FormToBeOpened (1 for a count of
    ''' 0, 3 for any other count) and Nothing is returned. Callers pass 0 for go-to, the number of
    ''' items for a move, -1 for organizing folders and 9999999 for move-after-sending.
    ''' </summary>
    Private Function OpenChooseForm(Optional Count As Integer = 0) As cFolder
        If mDebug Then cDebug.Debug("OpenChooseForm.Start")
        If FormOpen Then
            Return Nothing
        ElseIf RefreshingFolders Then
            If Count = 0 Then
                FormToBeOpened = 1
            Else
                FormToBeOpened = 3
            End If
            Return Nothing
        Else
            ' FormOpen is set before the folder list loads, so a second request that arrives
            ' during loading returns Nothing.
            FormOpen = True
            Folders = cFolderHandler.CurrentFolderList(My.MySettings.Default.SettingOptionRefreshWhenLoadingForm, False)
            Dim FolderForm = New ChooseFolderForm(Count, Folders)
            ' FolderChosen sets ChosenFolder before the dialog closes; the value is taken only
            ' when ShowDialog returns OK.
            AddHandler FolderForm.FolderChosen, AddressOf OnFolderChosen
            Dim result As cFolder
            If FolderForm.ShowDialog() = DialogResult.OK Then
                result = ChosenFolder
            Else
                result = Nothing
            End If
            ' FormOpen is cleared before Dispose, so a failure in Dispose cannot leave it set.
            FormOpen = False
            FolderForm.Dispose()
            Return result
        End If
    End Function
    Private Sub OnFolderChosen(folder As cFolder)
        ChosenFolder = folder
    End Sub
    ''' <summary>
    ''' Collects the valid items in the explorer selection into objCol, then asks for a folder with
    ''' the item count or uses the folder given; for example, four selected items of which three are
    ''' valid open the form with Count 3, and an empty result only logs.
    ''' </summary>
    Private Sub OpenMoveForm(Optional ByVal MoveToFolder As cFolder = Nothing, Optional ByVal NotOpenFolderAfterMoving As Boolean = False)

        Dim i As Integer = 0
        objCol.Clear()
        If Application.ActiveExplorer.Selection.Count > 0 Then
            Dim NumberofMails = Application.ActiveExplorer.Selection.Count
            i = 1
            While i <= NumberofMails
                If validOutlookObjects.Contains(Application.ActiveExplorer.Selection.Item(i).class) Then
                    objCol.Add(Application.ActiveExplorer.Selection.Item(i))
                End If
                i += 1
            End While
        End If

        ' And evaluates both sides, which is harmless here because the checks have no side
        ' effects.
        If objCol.Count > 0 And MoveToFolder Is Nothing Then                                 'OpenMoveForm normal
            MovetoCFolder(OpenChooseForm(objCol.Count), objCol, NotOpenFolderAfterMoving)
        ElseIf objCol.Count > 0 And Not MoveToFolder Is Nothing Then                        'OpenMoveForm direct via ExplorerFolder 1-3
            MovetoCFolder(MoveToFolder, objCol, NotOpenFolderAfterMoving)
        Else
            If mDebug Then cDebug.Debug("OpenMoveForm: No items found to move")
        End If

    End Sub
    ''' <summary>
    ''' The form opens when no other form is open, or always when License_Forced is True; for
    ''' example, FormOpen True with License_Forced True still enters.
    ''' </summary>
    Private Sub OpenOptionsForm(Optional ByVal Tab As Integer = 0, Optional ByVal License_Forced As Boolean = False)
        If Not (FormOpen And Not License_Forced) Then
            FormOpen = True
            ' A forced request while the options form is already shown only switches that form to
            ' the license tab and returns, leaving the rest to the first call.
            If License_Forced And Not opf Is Nothing Then
                opf.TabControlOptions.SelectedIndex = OptionsForm.Tab.TabLicense
                Exit Sub
            End If
            opf = New OptionsForm(License_Forced)
            With opf
                ' A forced license form gets no statistics, shortcut objects or reset handlers.
                If Not License_Forced Then
                    .TabControlOptions.SelectedIndex = Tab
                    .RefreshIntervalls = cFolderHandler.NumberOfUpdates
                    .RefreshAvgTime = cFolderHandler.AverageUpdateTime
                    .RefreshLastTime = cFolderHandler.DurationOfLastUpdate

                    AddHandler .ResetStatistics, AddressOf ResetStatisticsForFolderLoading
                    .ShortcutColl = AppShortcutsV2
                    .ShortcutGotoV2 = ShortcutGoto
                    .ShortcutMoveV2 = ShortcutMove
                    .ShortcutUndoV2 = ShortcutUndo
                    .ShortcutFolder1 = ShortcutFolder1
                    .ShortcutFolder2 = ShortcutFolder2
                    .ShortcutFolder3 = ShortcutFolder3

                    AddHandler .ResetMailPredictions, AddressOf ResetMailPredictions
                End If

                ' The global shortcuts are off while the dialog is shown, so key presses made in
                ' the dialog do not run add-in actions.
                AppShortcutsV2.Disable()
                .ShowDialog()
                AppShortcutsV2.Enable()
                ' The refresh timer follows the setting as it stands after the dialog closes.
                If My.MySettings.Default.SettingOptionRefreshMinutes Then
                    cFolderHandler.StartTimerForRefreshFolders()
                Else
                    cFolderHandler.StopTimerForRefreshFolders()
                End If

                ' The shortcuts are re-read from settings after the dialog; Change updates the
                ' existing instances, so the hook collection and the ribbon keep working with the
                ' same objects.
                ShortcutGoto.Change(My.MySettings.Default.ShortcutGotoCtrl, My.MySettings.Default.ShortcutGotoAlt, My.MySettings.Default.ShortcutGotoShift, My.MySettings.Default.ShortcutGotoKey, My.MySettings.Default.ShortcutGotoActive)
                ShortcutMove.Change(My.MySettings.Default.ShortcutMoveCtrl, My.MySettings.Default.ShortcutMoveAlt, My.MySettings.Default.ShortcutMoveShift, My.MySettings.Default.ShortcutMoveKey, My.MySettings.Default.ShortcutMoveActive)
                ShortcutUndo.Change(My.MySettings.Default.ShortcutUndoCtrl, My.MySettings.Default.ShortcutUndoAlt, My.MySettings.Default.ShortcutUndoShift, My.MySettings.Default.ShortcutUndoKey2, My.MySettings.Default.ShortcutUndoActive)
                ShortcutFolder1.Change(My.MySettings.Default.ShortcutFolder1Ctrl, My.MySettings.Default.ShortcutFolder1Alt, My.MySettings.Default.ShortcutFolder1Shift, My.MySettings.Default.ShortcutFolder1Key, My.MySettings.Default.ShortcutFolder1Active)
                ShortcutFolder2.Change(My.MySettings.Default.ShortcutFolder2Ctrl, My.MySettings.Default.ShortcutFolder2Alt, My.MySettings.Default.ShortcutFolder2Shift, My.MySettings.Default.ShortcutFolder2Key, My.MySettings.Default.ShortcutFolder2Active)
                ShortcutFolder3.Change(My.MySettings.Default.ShortcutFolder3Ctrl, My.MySettings.Default.ShortcutFolder3Alt, My.MySettings.Default.ShortcutFolder3Shift, My.MySettings.Default.ShortcutFolder3Key, My.MySettings.Default.ShortcutFolder3Active)
                MyRibbon.Reload()
                ' After a language change the strings are reloaded and the ribbon is reloaded a
                ' second time to show them.
                If opf.LanguageChanged Then
                    cLanguageManager.ReloadSetting()
                    MyRibbon.Reload()
                End If
                My.MySettings.Default.Save()
            End With
            ' opf is cleared so that a later forced license request builds a new form instead of
            ' switching tabs on a disposed one.
            FormOpen = False
            opf.Dispose()
            opf = Nothing

        End If
    End Sub
    ''' <summary>
    ''' Raised by the options form: the counters are reset and the fresh values are written back
    ''' into that same form.
    ''' </summary>
    Private Sub ResetStatisticsForFolderLoading(ByVal opf As OptionsForm)
        cFolderHandler.ResetCounter()
        opf.RefreshIntervalls = cFolderHandler.NumberOfUpdates
        opf.RefreshAvgTime = cFolderHandler.AverageUpdateTime
        opf.RefreshReloadCounterLabel(True)
    End Sub
    Private Sub ResetMailPredictions()
        cSQLiteHandler.ResetPredictions()
    End Sub
    ''' <summary>
    ''' Does nothing while another form is open, and refuses with a message unless there are at
    ''' least two stores and the store list is available.
    ''' </summary>
    Private Sub OpenStoreForm(Optional ByVal FirstLoad As Boolean = False)
        If FormOpen Then
        ElseIf cStoreHandler.StoreCount < 2 Or Not cStoreHandler.StoreListAvailable Then
            MsgBox(cLanguageManager.getRMValue("Store_FormOpenNotPossible", ""), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, cLanguageManager.getRMValue("MsgBox_Title", ""))
        Else
            FormOpen = True
            Dim MyStores = cStoreHandler.AllStores()
            Dim storeform As New StoreForm(MyStores, FirstLoad)
            storeform.ShowDialog()
            FormOpen = False
            ' The folder list is reloaded only when the store form reports a change, and FormOpen
            ' is already cleared at that point.
            If storeform.SomethingChanged Then cFolderHandler.ReloadList(MyStores, True)
            storeform.Dispose()
        End If
    End Sub
    Private Sub OpenLogForm()
        If Not FormOpen Then
            FormOpen = True
            Dim LogForm As New LogForm
            LogForm.ShowDialog()
            FormOpen = False
            LogForm.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Requests from the license manager always open forced, so they go through even while another
    ''' form is open.
    ''' </summary>
    Private Sub OpenLicenseFormRequested()
        OpenLicenseForm(True)
    End Sub

    Private Sub OpenLicenseForm(Optional ByVal license_forced As Boolean = False)
        OpenOptionsForm(OptionsForm.Tab.TabLicense, license_forced)
    End Sub

    ''' <summary>
    ''' The finished-event handler is attached once on every call (a handler left by a check that
    ''' did not start is removed first), before the check starts so that a quick result is not
    ''' missed, and detached again in UpdateReturn.
    ''' </summary>
    Private Sub CheckForUpdates()
        ' The running version from resources is handed over before each check.
        cUpdateManager.current_version = My.Resources.General.StringAppVersion
        RemoveHandler cUpdateManager.UpdateCheckFinished, AddressOf UpdateReturn
        AddHandler cUpdateManager.UpdateCheckFinished, AddressOf UpdateReturn
        ' CheckingForUpdate is set only when the check actually starts; UpdateReturn clears it.
        If cUpdateManager.CheckForUpdates() Then MyRibbon.CheckingForUpdate = True
    End Sub

    ''' <summary>
    ''' The handler is detached first, so each check produces one answer; a result value other than
    ''' the three listed shows nothing.
    ''' </summary>
    Private Sub UpdateReturn(ByVal result As cUpdateManager.UpdateCheckResult)
        MyRibbon.CheckingForUpdate = False
        RemoveHandler cUpdateManager.UpdateCheckFinished, AddressOf UpdateReturn
        Select Case result
            Case cUpdateManager.UpdateCheckResult.NoUpdateAvailable
                MsgBox(cLanguageManager.getRMValue("Update_NotAvailable", ""), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cLanguageManager.getRMValue("Update_MsgBoxTitle", ""))
            Case cUpdateManager.UpdateCheckResult.UpdateAvailable
                ' On Yes the download link from the resource strings is opened through the shell
                ' with Process.Start.
                If MsgBox(cLanguageManager.getRMValue("Update_Found", ""), MsgBoxStyle.YesNo, cLanguageManager.getRMValue("Update_MsgBoxTitle", "")) = MsgBoxResult.Yes Then System.Diagnostics.Process.Start(cLanguageManager.getRMValue("Update_DownloadLink", ""))
            Case cUpdateManager.UpdateCheckResult.UpdateError
                MsgBox(cLanguageManager.getRMValue("Update_ErrorCheck", ""), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, cLanguageManager.getRMValue("Update_MsgBoxTitle", ""))
        End Select
    End Sub

    ''' <summary>
    ''' About is a tab of the options form, so it shares the FormOpen guard with options and
    ''' license.
    ''' </summary>
    Private Sub OpenAboutForm()
        OpenOptionsForm(OptionsForm.Tab.TabAbout)
    End Sub

    Private Sub CurrentExplorer_InlineResponse() Handles CurrentExplorer.InlineResponse
        cDebug.Debug("CurrentExplorer_InlineResponse.Start")
    End Sub

    ''' <summary>
    ''' Returns the EntryID of the item being edited, either the inspector's item or the explorer's
    ''' inline response, or an empty string when there is none or an error occurs. Outlook gives a
    ''' new item no EntryID until it is saved, so forcesave makes a fresh draft identifiable for the
    ''' move-after-sending list.
    ''' </summary>
    Private Function GetEntryIDEditItem(Optional ByVal forcesave As Boolean = False) As String
        Dim item As Object = Nothing
        Try
            If TypeName(Application.ActiveWindow) = "Inspector" Then
                item = Application.ActiveWindow.CurrentItem
            ElseIf Not (New cOfficeVersion(Me)).IsOutlook2010() AndAlso Not Application.ActiveExplorer.ActiveInlineResponse Is Nothing Then
                item = Application.ActiveExplorer.ActiveInlineResponse
            End If
        Catch ex As System.Exception
            cDebug.Debug("ThisAddin.GetEntryIDEditItem: Cannot get EntryID of current or inline item. Err = " & Err.Description)
            Return ""
        End Try
        Try
            If Not item Is Nothing Then
                If forcesave Then
                    ' Save and EntryID are late-bound calls on an object, so any item kind with
                    ' these members works here.
                    item.Save()
                    cDebug.Debug("ThisAddin.GetEntryIDEditItem: item " & item.entryid & " saved")
                End If
                Return item.EntryID
            End If
        Catch ex As System.Exception
            cDebug.Debug("ThisAddin.GetEntryIDEditItem: Error returning entryid of object. Err = " & Err.Description)
            Return ""
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' One pending move-after-sending choice: the mail's EntryID plus the target folder's EntryID
    ''' and StoreID, both of which GetFolderFromID needs.
    ''' </summary>
    Private Class cMoveAfterSendingItem
        Friend Sub New(mailentryid As String, folderentryid As String, folderstoreid As String)
            Me.EntryIDMail = mailentryid
            Me.EntryIDFolder = folderentryid
            Me.StoreIDFolder = folderstoreid
        End Sub
        ''' <summary>
        ''' The predicates are for List.Find; FindByFolder matches only when both folder EntryID and
        ''' StoreID are equal.
        ''' </summary>
        Friend Shared Function FindByFolder(folderentryid As String, folderstoreid As String) As Predicate(Of cMoveAfterSendingItem)
            Return Function(s As cMoveAfterSendingItem) folderentryid = s.EntryIDFolder And folderstoreid = s.StoreIDFolder
        End Function
        Friend Shared Function FindByEntryIDMail(mailentryid As String) As Predicate(Of cMoveAfterSendingItem)
            Return Function(s As cMoveAfterSendingItem) mailentryid = s.EntryIDMail
        End Function

        Friend EntryIDMail As String
        Friend EntryIDFolder As String
        Friend StoreIDFolder As String
    End Class

    ''' <summary>
    ''' Pending choices, with a Debug dump of mail and folder IDs.
    ''' </summary>
    Private Class cMoveAfterSendingList
        Inherits List(Of cMoveAfterSendingItem)

        Friend Sub Debug()
            cDebug.Debug("cMoveAfterSendingList.Debug:")
            For Each a As cMoveAfterSendingItem In Me
                cDebug.Debug(String.Format("cMoveAfterSendingList.Debug: MailID = {0} FolderID = {1}", a.EntryIDMail, a.EntryIDFolder))
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Entries are added or changed in MoveAfterSending_Clicked and removed when the mail is sent
    ''' or when the choice is cancelled.
    ''' </summary>
    Private MoveAfterSendingList As New cMoveAfterSendingList
    ''' <summary>
    ''' Cache for FolderRequested_MoveAfterSending: the last mail EntryID asked about and the folder
    ''' given for it, so repeated requests for the same mail skip the list lookup.
    ''' </summary>
    Private previousentryid As String = ""
    Private previousfolder As cFolder = Nothing

    ''' <summary>
    ''' Sets, changes or clears the folder for the mail being edited. For example, if mail X is
    ''' listed for folder A, choosing B updates the entry to B; cancelling the choose form yields
    ''' Nothing, removes the entry and the ribbon shows no folder.
    ''' </summary>
    Private Sub MoveAfterSending_Clicked(Optional ByVal folder As cFolder = Nothing)
        ' The forced save gives a new draft an EntryID, which ItemSend later matches against
        ' Item.EntryID.
        Dim entryidofmail = GetEntryIDEditItem(True)
        Dim selectedfolder As cFolder
        If folder Is Nothing Then
            selectedfolder = OpenChooseForm(ChooseFolderForm.ChooseFolderFormMode.ModeChooseFolderAfterSending) 'right folder to dispaly is not known is use only last folder slot
        Else
            selectedfolder = folder
        End If
        Dim foundinlist As Boolean = False

        ' Without an EntryID nothing changes, not even the ribbon.
        If entryidofmail <> "" Then
            If Not selectedfolder Is Nothing Then
                'mail set to move (or already was set in the list) -> check if already present
                For Each f As cMoveAfterSendingItem In MoveAfterSendingList
                    If f.EntryIDMail = entryidofmail Then
                        'then change folder
                        f.EntryIDFolder = selectedfolder.EntryID
                        f.StoreIDFolder = selectedfolder.StoreID
                        foundinlist = True
                        cDebug.Debug("ThisAddin.MoveAfterSending_Clicked: changed folder for " & f.StoreIDFolder)
                        Exit For
                    End If
                Next
            Else
                'remove mail from list
                Dim entry = MoveAfterSendingList.Find(Function(x As cMoveAfterSendingItem) x.EntryIDMail = entryidofmail)
                If Not (entry Is Nothing) Then
                    MoveAfterSendingList.Remove(entry)
                    cDebug.Debug("ThisAddin.MoveAfterSending_Clicked: removed from list " & entry.StoreIDFolder)
                    foundinlist = True
                End If
            End If

            ' A new entry is added only when no existing entry was updated and a folder was
            ' chosen.
            If Not foundinlist AndAlso Not selectedfolder Is Nothing Then
                'insert to list
                MoveAfterSendingList.Add(New cMoveAfterSendingItem(entryidofmail, selectedfolder.EntryID, selectedfolder.StoreID))
            End If
            MyRibbon.FolderToFileAfterSending = selectedfolder
            ' The cache is cleared so the next ribbon request reads the changed list.
            ResetPreviousFolderFor_MoveAfterSending()
            MyRibbon.Reload()
        End If
        selectedfolder = Nothing


    End Sub

    ''' <summary>
    ''' For a mail that has a pending entry, SaveSentMessageFolder is set before sending so Outlook
    ''' stores the sent copy in the chosen folder; the entry is removed and the move is logged from
    ''' the mail's current parent folder.
    ''' </summary>
    Private Sub Application_ItemSend(ByVal Item As Object, ByRef Cancel As Boolean) Handles Application.ItemSend
        If TypeName(Item) = "MailItem" Then
            Try
                ' Item is an Object, so entryid and the other members below are late-bound calls.
                Dim entry = MoveAfterSendingList.Find(Function(x As cMoveAfterSendingItem) x.EntryIDMail = Item.entryid)
                If Not (entry Is Nothing) Then

                    Dim outlook_ns As Microsoft.Office.Interop.Outlook.NameSpace = Me.Application.GetNamespace("MAPI")
                    ' GetFolderFromID uses the stored folder EntryID and StoreID.
                    Item.SaveSentMessageFolder = outlook_ns.GetFolderFromID(entry.EntryIDFolder, entry.StoreIDFolder)
                    MoveAfterSendingList.Remove(entry)

                    'Here the mail is assigned to a folder before it is actually sent
                    'in order to log this in the move log, we find and record the folder here 
                    '(it will not make it in the mail actions sent table, but it is probably not relevant there)
                    cLogManager.LogMoveObjectEntry(Item, New cFolder(Item.parent, 0), cFolderHandler.GetFolderByID(entry.EntryIDFolder, entry.StoreIDFolder))
                    cSQLiteHandler.writeMailMove(Item, Nothing, cFolderHandler.GetFolderByID(entry.EntryIDFolder, entry.StoreIDFolder), False, False)
                    cDebug.Debug("ThisAddin.Application_ItemSend: " & Item.Subject & " " & Item.EntryID)
                End If
            Catch
                ' Errors are only logged; Cancel is never set, so the mail is still sent.
                If mDebug Then cDebug.Debug("Application_ItemSend: cannot assign folder to sent mail. Error: " & Err.Number & " " & Err.Description)
            End Try
        End If

        ' After every send, whatever the item type, the ribbon's folder is cleared and the
        ' selection count refreshed.
        MyRibbon.FolderToFileAfterSending = Nothing
        CurrentExplorer_SelectionChange()
    End Sub

    Private Sub ResetPreviousFolderFor_MoveAfterSending()
        previousentryid = ""
        previousfolder = Nothing
    End Sub

    ''' <summary>
    ''' Answers the ribbon's request without saving the item, so a draft that has never been saved
    ''' gives an empty EntryID and the ribbon shows no folder.
    ''' </summary>
    Private Sub FolderRequested_MoveAfterSending()
        cDebug.Debug("ThisAddin.FolderRequested_MoveAfterSending: Folder requested")
        Dim entryidofmail = GetEntryIDEditItem()
        If entryidofmail = "" Then
            MyRibbon.FolderToFileAfterSending = Nothing
            cDebug.Debug("ThisAddin.FolderRequested_MoveAfterSending: item not identifiedable")
            Exit Sub
        End If

        ' A repeated request for the same mail reuses the cached answer, including a cached
        ' Nothing.
        If previousentryid = entryidofmail Then
            MyRibbon.FolderToFileAfterSending = previousfolder
            cDebug.Debug("ThisAddin.FolderRequested_MoveAfterSending: previous folder used")
            Exit Sub
        End If

        If entryidofmail <> "" Then
            'mail set to move -> check if already present
            Dim entry = MoveAfterSendingList.Find(Function(x As cMoveAfterSendingItem) x.EntryIDMail = entryidofmail)
            ' An entry whose folder is found in the folder handler's list is shown and cached.
            If Not (entry Is Nothing) Then
                Dim target_folder = cFolderHandler.GetFolderByID(entry.EntryIDFolder, entry.StoreIDFolder)
                If Not target_folder Is Nothing Then
                    previousfolder = target_folder
                    previousentryid = entryidofmail
                    MyRibbon.FolderToFileAfterSending = target_folder
                    cDebug.Debug("ThisAddin.FolderRequested_MoveAfterSending: specific folder found")
                    Exit Sub
                End If
            Else
                ' A mail with no entry is cached with no folder, so the next request for it
                ' returns at once.
                MyRibbon.FolderToFileAfterSending = Nothing
                previousfolder = Nothing
                previousentryid = entryidofmail
                cDebug.Debug("ThisAddin.FolderRequested_MoveAfterSending: no folder found")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves the item shown in an inspector, taking the active inspector when none is passed;
    ''' OpenChooseForm gets a count of 1 because only one item is moved.
    ''' </summary>
    Private Sub ReadMessageMove(Optional ByRef inspector As Inspector = Nothing, Optional ByRef folder As cFolder = Nothing)

        Dim insp As Inspector
        If inspector Is Nothing Then
            insp = Application.ActiveInspector()
        Else
            insp = inspector
        End If


        If Not insp Is Nothing Then
            Dim itm As Object = insp.CurrentItem

            If Not itm Is Nothing Then

                ' This local list hides the objCol field, so a read-window move does not disturb
                ' the explorer selection list.
                Dim objCol As New List(Of Object)
                objCol.Add(itm)

                If folder Is Nothing Then                                 'no folder given: pick one
                    ' False allows MovetoCFolder to open the target folder afterwards when
                    ' GotoFolderAfterMove is set.
                    MovetoCFolder(OpenChooseForm(1), objCol, False)
                Else                     'direct via ReadMessageFolder 1-3
                    MovetoCFolder(folder, objCol, False)
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Switches the active explorer to the folder, logs the switch and shows an error message when
    ''' the folder cannot be reached.
    ''' </summary>
    Private Sub OpenCFolder(ByVal f As cFolder)
        If f Is Nothing Then
            cDebug.Debug("OpenCFolder.ShowFolder: kein gültiger Ordner übergeben. Abbruch!")
            Exit Sub
        End If
        Dim explorer As Microsoft.Office.Interop.Outlook.Explorer
        Dim olns As Microsoft.Office.Interop.Outlook.NameSpace
        Dim olBox As Microsoft.Office.Interop.Outlook.Folder = Nothing

        explorer = Application.ActiveExplorer()
        olns = Application.GetNamespace("MAPI")
        Try
            olBox = olns.GetFolderFromID(f.EntryID, f.StoreID)
            If olBox Is Nothing Then
                MsgBox(String.Format(cLanguageManager.getRMValue("ERROR_FolderOpen", ""), f.Name))
            Else
                'force a check if folder is still valid
                Try
                    ' Reading Folders throws when the folder is no longer reachable, so the
                    ' explorer is never switched to such a folder.
                    Dim t = olBox.Folders
                Catch ex As System.Exception
                    MsgBox(String.Format(cLanguageManager.getRMValue("ERROR_FolderOpen", ""), f.Name))
                    Exit Sub
                End Try
                explorer.CurrentFolder = olBox
                cLogManager.LogOpenFolderEntry(f)

                ' When licensing is on, the ribbon features are disabled again after each folder
                ' opened.
                If My.MySettings.Default.LicenseEnabled Then
                    cLicenseManager.disableLicenseFeaturesInRibbon()
                End If
            End If
        Catch ex As System.Exception
            MsgBox(String.Format(cLanguageManager.getRMValue("ERROR_FolderOpen", ""), f.Name))
            cDebug.Debug("OpencFolder.ShowFolder: Ordner '" & f.EntryID & "' konnte nicht geöffnet werden!")
        End Try

        explorer = Nothing
        olns = Nothing

    End Sub
    ''' <summary>
    ''' Moves the items one at a time, since a list of items cannot be moved in one call. Each moved
    ''' item is logged, written to the SQLite store, optionally marked read and added to the undo
    ''' action; an item that is the open inline response is only counted. For example, three items
    ''' where one is the open inline reply give moved 2 and inline 1, followed by the single-item
    ''' message.
    ''' </summary>
    Private Sub MovetoCFolder(ByVal folder As cFolder, ByVal objectlist As List(Of Object), Optional ByVal NotOpenFolderAfterMoving As Boolean = False)
        If Not folder Is Nothing AndAlso Not objectlist Is Nothing Then
            Dim olBox As Microsoft.Office.Interop.Outlook.Folder = Nothing

            'Undo Info mail.moveto to a cFolder
            Dim MovedObj As New cUndoAction
            MovedObj.FolderTo = folder
            ' The undo action remembers the GotoFolderAfterMove value in effect when the move was
            ' made.
            MovedObj.MoveBackToOriginalFolder = My.MySettings.Default.GotoFolderAfterMove


            Dim inline As Integer = 0  'Variable to count the inline response emails
            Dim moved As Integer = 0  'Variable to count the mails really moved
            Dim movedItem As Object
            ' On Outlook 2010 the inline-response checks below are skipped, because
            ' ActiveInlineResponse is not read there.
            Dim old_style As Boolean = (New cOfficeVersion(Me)).IsOutlook2010()

            'load outlook.objects
            Try
                Dim olns As Microsoft.Office.Interop.Outlook.NameSpace = Application.GetNamespace("MAPI")
                ' A folder that cannot be resolved shows the disconnected message and moves
                ' nothing.
                olBox = olns.GetFolderFromID(folder.EntryID, folder.StoreID)
                'check if folder is available
                If olBox Is Nothing Then
                    MsgBox(cLanguageManager.getRMValue("MsgBox_Disconnected", ""), MsgBoxStyle.OkOnly, cLanguageManager.getRMValue("MsgBox_Title", ""))
                Else

                    'loop thru lists of objects and range.move is not possible
                    For Each obj In objectlist
                        'check if object is an item class we handle (see validOutlookObjects)
                        If validOutlookObjects.Contains(obj.class) Then
                            Try
                                'save the original folder as undo on movedobj
                                MovedObj.FolderFrom = New cFolder(TryCast(obj.Parent, Microsoft.Office.Interop.Outlook.Folder), 0)

                                ' The item is moved when the version is Outlook 2010 or no inline
                                ' response is open.
                                If old_style Or (Not old_style AndAlso Application.ActiveExplorer().ActiveInlineResponse Is Nothing) Then
                                    'Inline reply sind in Outlook 2007 und kleiner nicht verschiebbar
                                    'when an inline mails is about to be moved, a new regular mail item and window is opened and the ActiveInlineResponse item is not present or has another entryid.
                                    'by checking this condition when moving mails from a regular mail extracted from an inline local item (posteingang), the mail is again not moved
                                    movedItem = obj.move(olBox)
                                    moved += 1
                                    cLogManager.LogMoveObjectEntry(movedItem, MovedObj.FolderFrom, folder)
                                    cSQLiteHandler.writeMailMove(movedItem, MovedObj.FolderFrom, folder, False, False)
                                    ' When the setting is True, UnRead becomes Not True, so the
                                    ' moved item is marked read.
                                    If My.MySettings.Default.SettingMailMarkAsRead Then movedItem.UnRead = Not My.MySettings.Default.SettingMailMarkAsRead
                                    'record the moved item in the cUndoAction object
                                    MovedObj.AddMail(movedItem)
                                ElseIf Not Application.ActiveExplorer().ActiveInlineResponse.EntryId = obj.entryid Then
                                    movedItem = obj.move(olBox)
                                    moved += 1
                                    cLogManager.LogMoveObjectEntry(movedItem, MovedObj.FolderFrom, folder)
                                    cSQLiteHandler.writeMailMove(movedItem, MovedObj.FolderFrom, folder, False, False)
                                    If My.MySettings.Default.SettingMailMarkAsRead Then movedItem.UnRead = Not My.MySettings.Default.SettingMailMarkAsRead
                                    'record the moved item in the cUndoAction object
                                    MovedObj.AddMail(movedItem)
                                Else
                                    inline += 1
                                End If

                                If My.MySettings.Default.LicenseEnabled Then
                                    cLicenseManager.disableLicenseFeaturesInRibbon()
                                End If

                            Catch
                                ' A failure on one item is logged and the loop goes on with the
                                ' next.
                                If mDebug Then cDebug.Debug("MovetoCFolder: Move Error " & Err.Number & " " & Err.Description)
                            End Try
                        End If
                    Next



                End If

            Catch
                If mDebug Then cDebug.Debug("MovetoCFolder: Global Error " & Err.Number & " " & Err.Description)
            End Try

            If inline <> 0 Then
                If inline = 1 Then
                    MsgBox(cLanguageManager.getRMValue("MsgBox_MoveNotPossibleInlineOneItem", ""), MsgBoxStyle.OkOnly, cLanguageManager.getRMValue("MsgBox_Title", ""))
                Else
                    MsgBox(String.Format(cLanguageManager.getRMValue("MsgBox_MoveNotPossibleInlineMultipleItem", ""), inline), MsgBoxStyle.OkOnly, cLanguageManager.getRMValue("MsgBox_Title", ""))
                End If
            End If

            ' The target folder is opened only when at least one item moved, the setting is on and
            ' the caller did not suppress it.
            If moved > 0 And My.MySettings.Default.GotoFolderAfterMove And Not NotOpenFolderAfterMoving Then OpenCFolder(folder)

            ' Only a complete undo action replaces Undo; otherwise the ribbon's undo details are
            ' cleared.
            If MovedObj.isComplete Then
                Undo = MovedObj
                MyRibbon.undoActionDetails = Undo
            Else
                MyRibbon.undoActionDetails = Nothing
            End If
            MyRibbon.Reload()
        End If
    End Sub
    ''' <summary>
    ''' Moves the last recorded mails back to FolderFrom with the folder opening suppressed.
    ''' MovetoCFolder stores this reverse move as the new Undo, and the ribbon's undo details are
    ''' cleared afterwards.
    ''' </summary>
    Private Sub undoLastAction()
        If Not Undo Is Nothing Then
            If Undo.isComplete Then
                Dim GotoFolderAfterMove As Boolean = My.MySettings.Default.GotoFolderAfterMove
                Try
                    ' The saved setting is put in place during the move back, so the new undo
                    ' action records the same MoveBackToOriginalFolder value; the user's value is
                    ' restored after the move.
                    My.MySettings.Default.GotoFolderAfterMove = Undo.MoveBackToOriginalFolder
                    MovetoCFolder(Undo.FolderFrom, Undo.Mails, True)
                    MyRibbon.undoActionDetails = Nothing
                    MyRibbon.Reload()
                    My.MySettings.Default.GotoFolderAfterMove = GotoFolderAfterMove
                Catch ex As System.Exception
                    MsgBox(cLanguageManager.getRMValue("MsgBox_UndoNotPossible", ""), MsgBoxStyle.OkOnly, cLanguageManager.getRMValue("MsgBox_Title", ""))
                End Try
            End If

        End If
    End Sub


End Class

''' <summary>
''' The kind of window that has the focus, as activeWindowInfo finds it.
''' </summary>
Friend Enum ActiveWindow
    Unknown
    ExporerMail
    ExporerMailInline
    InspectorRead
    InspectorWrite
End Enum
