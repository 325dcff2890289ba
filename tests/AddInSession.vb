Imports Folders_V1
Imports HostStandIn.Host

' The add-in started once for the whole run, as the stand-in Outlook starts it (Globals.ThisAddIn can be
' set only once in a process), with the sample mailbox and its explorer window. Tests that use it are in
' the collection "AddIn" and run one after another.
<CollectionDefinition("AddIn", DisableParallelization:=True)>
Public Class AddInCollection
    Implements ICollectionFixture(Of AddInSessionEnd)
End Class

''' <summary>Once the collection has run, stops the started add-in's timers (see AddInSession.StopTimers).</summary>
Public Class AddInSessionEnd
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        If AddInSession.Started Then AddInSession.StopTimers(AddInSession.AddIn)
    End Sub
End Class

Friend NotInheritable Class AddInSession
    Private Shared mHost As AddInHost
    Private Shared mExplorer As ExplorerForm

    Friend Shared ReadOnly Property Settings As Folders_V1.My.MySettings
        Get
            Return Folders_V1.My.MySettings.Default
        End Get
    End Property

    Friend Shared ReadOnly Property Started As Boolean
        Get
            Return mHost IsNot Nothing
        End Get
    End Property

    ''' <summary>Stops the add-in's repeating timers: the inspection timer, every 100 ms once a mail was opened
    ''' (the add-in keeps the mails it tracks), and the start-up timer, every 2 s until a mail is selected. Mono
    ''' aborts the timers' thread when a domain is unloaded or the run ends, and an abort that meets a tick being
    ''' scheduled ends the run in an error and a hang instead of the results. The start-up timer is made at the
    ''' end of the add-in's start, so a start that has just loaded its folder list is waited for.</summary>
    Friend Shared Sub StopTimers(ByVal addIn As ThisAddIn)
        Const NonPublicInstance = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim start = CType(GetType(ThisAddIn).GetProperty("StartupBackGroundWorker", NonPublicInstance).GetValue(addIn), ComponentModel.BackgroundWorker)
        WaitFor(Function() Not start.IsBusy)
        CType(GetType(ThisAddIn).GetProperty("inspection_timer", NonPublicInstance).GetValue(addIn), Timers.Timer).Stop()
        CType(GetType(ThisAddIn).GetField("TimerForFirstItemSelected", NonPublicInstance).GetValue(addIn), Timers.Timer)?.Stop()
    End Sub

    ''' <summary>Mono's timers' thread sorts its list when it wakes after a timer was stopped or has run out, and an
    ''' abort that meets this sort hangs the domain's unload (see StopTimers). At the unload a timer due at once,
    ''' then two due after the unload and before the others, wake the thread three times; the last two wakes
    ''' find nothing stopped, so the list is already sorted when the thread is aborted.</summary>
    Shared Sub New()
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(sender, e)
                                                             For Each due In {0, 5000, 4000}
                                                                 mSettled.Add(New Threading.Timer(Sub(state) Return, Nothing, due, Threading.Timeout.Infinite))
                                                                 Threading.Thread.Sleep(50)
                                                             Next
                                                         End Sub
    End Sub
    Private Shared ReadOnly mSettled As New List(Of Threading.Timer)

    ''' <summary>The host with the add-in started and its folder list loaded.</summary>
    Public Shared ReadOnly Property Host As AddInHost
        Get
            If mHost Is Nothing Then
                mHost = New AddInHost(HostStandIn.Mailbox.Load("sample-mailbox.xml"))
                mHost.Start()
                mExplorer = New ExplorerForm(mHost)
                mExplorer.Show()
                WaitFor(Function() cFolderHandler.FolderListAvailable AndAlso Not cFolderHandler.FolderRefreshRunning, 60)
                ' The licence reminder of the fresh trial would open over whichever test runs 30 s later.
                cLicenseManager.LicenseMessageTimer.Stop()
            End If
            Return mHost
        End Get
    End Property

    Public Shared ReadOnly Property App As Outlook.Application
        Get
            Return Host.Application
        End Get
    End Property

    Public Shared ReadOnly Property Explorer As ExplorerForm
        Get
            If Host Is Nothing Then Return Nothing
            Return mExplorer
        End Get
    End Property

    Friend Shared ReadOnly Property AddIn As ThisAddIn
        Get
            Return CType(Host.AddIn, ThisAddIn)
        End Get
    End Property

    ''' <summary>The folder at this path below the store's root, e.g. Folder("0001", "Inbox", "Projects").</summary>
    Public Shared Function Folder(ByVal storeID As String, ParamArray path As String()) As Outlook.Folder
        Dim f As Outlook.MAPIFolder = Nothing
        For Each s As Outlook.Store In App.Session.Stores
            If s.StoreID = storeID Then f = s.GetRootFolder()
        Next
        For Each name In path
            f = f.Folders(name)
        Next
        Return CType(f, Outlook.Folder)
    End Function

    ''' <summary>Takes the shortcuts and exclusions that a test set off all folders, in the list and on disk.</summary>
    Friend Shared Sub ClearFolderMarks()
        Dim folders = cFolderHandler.CurrentFolderList()
        folders.removeAllShortcuts()
        folders.removeAllExclusions()
        folders.ForEach(Sub(f) f.FastShortcut = False)
        cFolderHandler.SaveFoldersToDisk(folders)
    End Sub

    ''' <summary>Waits, keeping the windows' messages flowing, until the condition holds.</summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > until Then Throw New TimeoutException("The add-in did not get there in " & seconds & " s.")
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Once a visible form matches (a modal one included), runs the answer on it, as the user
    ''' would; the timer ticks inside the modal dialog's message loop. The timer returned is Enabled until it
    ''' has answered.</summary>
    Public Shared Function Answer(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible AndAlso match(f) Then
                                           timer.Stop()
                                           timer.Dispose()
                                           act(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>Answer, for the first open form of this type.</summary>
    Public Shared Sub AnswerDialog(Of T As Form)(ByVal answer As Action(Of T))
        AddInSession.Answer(Function(f) TypeOf f Is T, Sub(f) answer(CType(f, T)))
    End Sub

    ''' <summary>Clicks the ribbon control with this tag as a user does, after the ribbon has asked its callbacks again.</summary>
    Public Shared Function Click(ByVal ribbon As RibbonBar, ByVal tag As String) As Boolean
        ribbon.Reload()
        Return ribbon.ClickControl(tag)
    End Function
End Class
