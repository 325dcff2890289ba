' Acts as the ribbon callback object for an Outlook add-in. GetCustomUI hands Office ribbon XML
' embedded in the assembly for the main window, the compose window and the read window. The Get*
' callbacks then answer per-control questions (visible, enabled, image, label, screentip,
' supertip) by switching on the control's Tag, and they read their answers from public and Friend
' fields that the rest of the add-in sets: selection count, suggested folders, loading and license
' flags, shortcuts and undo details. Reload invalidates the ribbon so Office asks again after
' those fields change, and it only works once Ribbon_Load has stored the IRibbonUI handle. Clicks
' come back through OnRibbonButtonClick, which turns the Tag into a RibbonButtonClicked value and
' raises RibbonButtonChosen, so the class moves no mail itself.
Imports Microsoft.Office.Core
Imports Office = Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' Office reaches IRibbonExtensibility and the named callbacks through COM, so the class and every
''' callback it should find must be COM-visible and Public.
''' </summary>
<ComVisible(True)> _
Public Class Ribbon
    Implements Office.IRibbonExtensibility

    ''' <summary>
    ''' Stays Nothing until Ribbon_Load runs. Until then Reload cannot invalidate anything and
    ''' returns False.
    ''' </summary>
    Private mRibbon As Office.IRibbonUI
    ''' <summary>
    ''' Overwritten on every GetCustomUI call, including calls for IDs that get no XML, so it holds
    ''' the last ID asked for rather than the IDs that were actually customised.
    ''' </summary>
    Private mRibbonID As String

    ''' <summary>
    ''' Count of the items the move buttons would act on. At 0, FolderMove and the explorer, write
    ''' and read suggestion buttons are disabled; the inline suggestion buttons ignore it. GetLabel
    ''' treats 0 and 1 as singular, while the screentip and supertip use singular only at exactly 1.
    ''' </summary>
    Public numberOfMailToBeMoved As Integer = 0
    ''' <summary>
    ''' Visibility and enabling of the Stores button are kept separate, so the button can be shown
    ''' greyed out (shown True, enabled False).
    ''' </summary>
    Friend showStoreButton As Boolean = False
    Friend enableStoreButton As Boolean = False
    ''' <summary>
    ''' False while the folder list is still loading. The go-to and move labels then show their
    ''' loading texts, and every button that needs the list is disabled. Changing it does not call
    ''' Reload; the caller must do that.
    ''' </summary>
    Friend FolderListAvailable As Boolean = False
    ''' <summary>
    ''' Starts True so Refresh stays disabled until the first folder list load clears it. Refresh is
    ''' enabled only when both this and FolderRefreshRunning are False.
    ''' </summary>
    Friend LoadingFolderListFirstTime As Boolean = True
    ''' <summary>
    ''' While True, Refresh is disabled and its label, screentip and supertip switch to their
    ''' refreshing texts.
    ''' </summary>
    Friend FolderRefreshRunning As Boolean = False
    ''' <summary>
    ''' Undo is offered only when this is set and its isComplete is True, as checked by
    ''' undoAvailable. The Undo screentip and supertip also read its FolderFrom, count() and Mails.
    ''' </summary>
    Public undoActionDetails As cUndoAction
    ''' <summary>
    ''' Backing field for FolderSuggestionRunning. While True, every suggestion button is disabled,
    ''' so a half-computed set of suggested folders cannot be clicked.
    ''' </summary>
    Private mFolderSuggestionRunning As Boolean = False

    ''' <summary>
    ''' Shown in supertips through AddShortcut, and only when the shortcut is set, Active and Valid.
    ''' ShortcutFolder1 to 3 are shared by the explorer, write and read suggestion buttons with the
    ''' same number, and ShortcutGoto is also shown on ReadMessageMove.
    ''' </summary>
    Friend ShortcutGoto As cAppShortcutv2
    Friend ShortcutMove As cAppShortcutv2
    Friend ShortcutUndo As cAppShortcutv2
    Friend ShortcutFolder1 As cAppShortcutv2
    Friend ShortcutFolder2 As cAppShortcutv2
    Friend ShortcutFolder3 As cAppShortcutv2
    ''' <summary>
    ''' Folder chosen for filing a mail after it is sent. Nothing gives the generic after-sending
    ''' label and tips; a folder puts its name into the label and screentip.
    ''' </summary>
    Friend FolderToFileAfterSending As cFolder
    ''' <summary>
    ''' Controls only the visibility of the License button. GetEnabled returns True for that button
    ''' no matter what.
    ''' </summary>
    Friend showRibbonButtonLicensing As Boolean = True
    ''' <summary>
    ''' When False, the folder switch, move, suggestion and after-sending buttons are disabled, and
    ''' their screentips and supertips are replaced by the limitation texts.
    ''' </summary>
    Friend enableLicenseFeatures As Boolean = True
    ''' <summary>
    ''' Number put into the limitation screentip. getLicenseLimitationScreentip picks singular or
    ''' plural text from it.
    ''' </summary>
    Friend enableLicenseFeaturesIntervall As Integer = 0
    ''' <summary>
    ''' Backing field for CheckingForUpdate. While True, the Update button is disabled and shows its
    ''' checking label.
    ''' </summary>
    Private mCheckingForUpdate As Boolean = False

    ''' <summary>
    ''' Office calls this with each ribbon ID it is about to show, and the returned XML defines that
    ''' ribbon's controls and the callbacks below. Any ID not listed here gets an empty string,
    ''' which means no customisation for that window.
    ''' </summary>
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Office.IRibbonExtensibility.GetCustomUI
        Dim CustomUI As String = String.Empty

        If ribbonID = "Microsoft.Outlook.Explorer" Then
            CustomUI = GetResourceText("Folders_V1.Ribbon.xml")
        ElseIf ribbonID = "Microsoft.Outlook.Mail.Compose" And My.Settings.SettingRibbonMailSend Then
            CustomUI = GetResourceText("Folders_V1.RibbonCompose.xml")
        ElseIf ribbonID = "Microsoft.Outlook.Mail.Read" Then
            CustomUI = GetResourceText("Folders_V1.RibbonRead.xml")
        End If

        ' Stored after the branches, so it is recorded even when CustomUI stays empty.
        mRibbonID = ribbonID

        ' Can also be Nothing, not just empty, if GetResourceText finds no embedded resource with
        ' the requested name.
        Return CustomUI
    End Function

    ''' <summary>
    ''' Invalidate makes Office drop its cached answers and call every Get* callback again when the
    ''' controls are next shown. This is how changes to the fields reach the screen. Returns False,
    ''' and changes nothing, if no ribbon handle has been stored yet.
    ''' </summary>
    Public Function Reload() As Boolean
        If Not mRibbon Is Nothing Then
            mRibbon.Invalidate()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Keeps the IRibbonUI handle that Reload needs. Until this runs, field changes cannot refresh
    ''' the ribbon.
    ''' </summary>
    Public Sub Ribbon_Load(ByVal ribbonUI As Microsoft.Office.Core.IRibbonUI)
        mRibbon = ribbonUI
    End Sub

    ''' <summary>
    ''' Raised by GetLabel just before it reads FolderToFileAfterSending. VB events run their
    ''' handlers synchronously, so a handler can set that field and the label built in the same call
    ''' already shows it.
    ''' </summary>
    Friend Event FolderRequiredMailMoveAfterSending()

    ''' <summary>
    ''' Unlike the plain flag fields, this setter calls Reload itself, so the Update button's
    ''' enabled state and label follow the value right away.
    ''' </summary>
    Friend Property CheckingForUpdate() As Boolean
        Get
            Return mCheckingForUpdate
        End Get
        Set(ByVal value As Boolean)
            mCheckingForUpdate = value
            Reload()
        End Set
    End Property
    ''' <summary>
    ''' Setting this calls Reload, so all suggestion buttons become disabled or enabled together as
    ''' soon as a suggestion run starts or ends.
    ''' </summary>
    Friend Property FolderSuggestionRunning() As Boolean
        Get
            Return mFolderSuggestionRunning
        End Get
        Set(ByVal value As Boolean)
            mFolderSuggestionRunning = value
            Reload()
        End Set
    End Property

    ''' <summary>
    ''' Returns a boxed Boolean typed as Object. Callers rely on implicit conversion when using it
    ''' in If conditions and when returning it as GetEnabled's Boolean.
    ''' </summary>
    Private Function undoAvailable() As Object
        If Not undoActionDetails Is Nothing Then
            If undoActionDetails.isComplete = True Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Adds two line breaks, the localized shortcut prefix and the shortcut's ToString to str. If
    ''' the shortcut is Nothing, inactive or invalid, str comes back unchanged, so tips never show
    ''' an unusable shortcut. With an empty str the result starts with the two line breaks.
    ''' </summary>
    Private Function AddShortcut(ByVal str As String, ByVal shortcut As cAppShortcutv2) As String
        If Not shortcut Is Nothing Then
            If shortcut.Active And shortcut.Valid Then
                Return str + vbCrLf + vbCrLf + cLanguageManager.getRMValue("Ribbon_Shortcut", "") + shortcut.ToString
            End If
        End If
        Return str
    End Function

    ''' <summary>
    ''' Answers Office's visibility question by Tag. Main-window buttons and the read-window group
    ''' stay visible; suggestion buttons and the after-sending group depend on settings and on which
    ''' suggested folders are set.
    ''' </summary>
    Public Function GetVisible(ByVal control As IRibbonControl) As Boolean
        Select Case control.Tag
            Case "FolderSwitch"
                Return True
            Case "FolderMove"
                Return True
            ' Slot 1 stays visible whenever suggestions are on, even with no folder; GetLabel then
            ' shows the no-suggestion text. Slots 2 and 3 are hidden when their folder is Nothing.
            ' The write and read slots follow the same pattern.
            Case "Folder1"
                Return My.Settings.ShowRibbonSuggestions
            Case "Folder2"
                Return My.Settings.ShowRibbonSuggestions And Not ExplorerFolder2 Is Nothing
            Case "Folder3"
                Return My.Settings.ShowRibbonSuggestions And Not ExplorerFolder3 Is Nothing
            Case "OrganizeFolders"
                Return True
            Case "Undo"
                Return True
            Case "MenuOptions"
                Return True
            Case "Refresh"
                Return True
            Case "Stores"
                Return showStoreButton
            Case "Options"
                Return True
            Case "Log"
                Return True
            Case "License"
                Return showRibbonButtonLicensing
            Case "Update"
                Return True
            Case "About"
                Return True
            Case "GroupFolderAfterSending"
                Return My.Settings.SettingRibbonMailSend
            Case "FolderMoveAfterSending"
                Return My.Settings.SettingRibbonMailSend
            ' Always hidden. GetEnabled, GetImage, GetScreentip and GetSupertip still answer for
            ' this tag, but OnRibbonButtonClick raises nothing for it.
            Case "FolderMoveAfterSendingToThisFolder"
                Return False
            Case "WriteMessageFolder1"
                Return My.Settings.ShowRibbonSuggestions
            Case "WriteMessageFolder2"
                Return My.Settings.ShowRibbonSuggestions And Not WriteMessageFolder2 Is Nothing
            Case "WriteMessageFolder3"
                Return My.Settings.ShowRibbonSuggestions And Not WriteMessageFolder3 Is Nothing
            Case "WriteMessageInlineFolder1"
                Return My.Settings.ShowRibbonSuggestions
            Case "WriteMessageInlineFolder2"
                Return My.Settings.ShowRibbonSuggestions And Not WriteMessageInlineFolder2 Is Nothing
            Case "WriteMessageInlineFolder3"
                Return My.Settings.ShowRibbonSuggestions And Not WriteMessageInlineFolder3 Is Nothing
            Case "GroupFolderReadMessage"
                Return True
            Case "ReadMessageMove"
                Return True
            Case "ReadMessageFolder1"
                Return My.Settings.ShowRibbonSuggestions
            Case "ReadMessageFolder2"
                Return My.Settings.ShowRibbonSuggestions And Not ReadMessageFolder2 Is Nothing
            Case "ReadMessageFolder3"
                Return My.Settings.ShowRibbonSuggestions And Not ReadMessageFolder3 Is Nothing
            ' Any unmatched tag, including controls with no tag, is visible. Both branches of the
            ' Id check return True, so Separator3 gets the same answer as any other unmatched
            ' control.
            Case Else
                Select Case control.Id
                    Case "Separator3" 'dürfte eigentlich nicht verwendet werden, muss aber weiter oben mit true enabled sein
                        Return True
                    Case Else
                        Return True
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Every condition is joined with And, which in VB evaluates all operands without
    ''' short-circuiting. That is harmless here because no operand dereferences anything that might
    ''' be Nothing.
    ''' </summary>
    Public Function GetEnabled(ByVal control As IRibbonControl) As Boolean
        Select Case control.Tag
            Case "FolderSwitch"
                Return FolderListAvailable And enableLicenseFeatures
            Case "FolderMove"
                Return FolderListAvailable And enableLicenseFeatures And numberOfMailToBeMoved > 0
            Case "Folder1"
                ' All six must hold. For example, with ExplorerFolder1 set, 2 mails selected, the
                ' list loaded, suggestions on, no suggestion run active and licensing on, the
                ' button is enabled. Dropping the selection to 0 disables it.
                Return Not ExplorerFolder1 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                    My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "Folder2"
                Return Not ExplorerFolder2 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "Folder3"
                Return Not ExplorerFolder3 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            ' Needs only the folder list, not the license flag, so organizing folders stays
            ' available under the licensing limitation.
            Case "OrganizeFolders"
                Return FolderListAvailable
            Case "Undo"
                ' Enabled only while a completed undo record exists.
                Return undoAvailable()
            Case "MenuOptions"
                Return True
            Case "Refresh"
                ' Blocked both during a refresh and before the first folder list load has
                ' finished. This prevents a second refresh from overlapping a running one.
                Return Not FolderRefreshRunning And Not LoadingFolderListFirstTime 'im hauptthread sollte dann nur vereinzelt der Fall auftreten
            Case "Stores"
                Return enableStoreButton
            Case "Options"
                Return True
            Case "Log"
                Return True
            Case "License"
                Return True
            Case "Update"
                ' Disabled while an update check runs, so a second check cannot start. The
                ' CheckingForUpdate setter refreshes the ribbon when this changes.
                Return Not mCheckingForUpdate
            Case "About"
                Return True
            Case "FolderMoveAfterSending"
                ' The after-sending button depends only on the license flag and not on the folder
                ' list.
                Return enableLicenseFeatures
            Case "FolderMoveAfterSendingToThisFolder"
                Return True
            Case "WriteMessageFolder1"
                Return Not WriteMessageFolder1 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                    My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "WriteMessageFolder2"
                Return Not WriteMessageFolder2 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "WriteMessageFolder3"
                Return Not WriteMessageFolder3 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            ' Inline suggestion buttons omit the numberOfMailToBeMoved check. They can be enabled
            ' with nothing selected, as long as their folder, the list, the setting, the idle
            ' suggestion state and the license flag allow it.
            Case "WriteMessageInlineFolder1"
                Return Not WriteMessageInlineFolder1 Is Nothing And FolderListAvailable And
                    My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "WriteMessageInlineFolder2"
                Return Not WriteMessageInlineFolder2 Is Nothing And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "WriteMessageInlineFolder3"
                Return Not WriteMessageInlineFolder3 Is Nothing And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "GroupFolderReadMessage"
                Return True
            Case "ReadMessageMove"
                ' The read-window move button needs only the license flag, not the folder list or
                ' the selection count.
                Return enableLicenseFeatures
            Case "ReadMessageFolder1"
                Return Not ReadMessageFolder1 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                    My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "ReadMessageFolder2"
                Return Not ReadMessageFolder2 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            Case "ReadMessageFolder3"
                Return Not ReadMessageFolder3 Is Nothing And numberOfMailToBeMoved > 0 And FolderListAvailable And
                        My.Settings.ShowRibbonSuggestions And Not mFolderSuggestionRunning And enableLicenseFeatures
            ' Unmatched tags are enabled, mirroring the GetVisible fallback.
            Case Else
                Select Case control.Id
                    Case "Separator3" 'dürfte eigentlich nicht verwendet werden, muss aber weiter oben mit true enabled sein
                        Return True
                    Case Else
                        Return True
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Main-window suggestion slots. A slot is Nothing when there is no suggestion for it, which
    ''' GetVisible, GetEnabled, GetLabel and the tips all check before reading Name or FolderPath.
    ''' </summary>
    Public ExplorerFolder1 As cFolder
    Public ExplorerFolder2 As cFolder
    Public ExplorerFolder3 As cFolder
    ''' <summary>
    ''' Threshold and suffix used by every suggestion label and by the after-sending label.
    ''' Screentips and supertips show the full name or FolderPath, so they are not shortened.
    ''' </summary>
    Private MaxCharsForFolderSuggestion As Integer = 12
    Private MaxCharsForFolderSuggestionExtension As String = "... "

    ''' <summary>
    ''' Builds a new Bitmap from the icon resource on each call, so every refresh allocates a fresh
    ''' image for the ribbon.
    ''' </summary>
    Public Function GetImage(ByVal control As IRibbonControl) As System.Drawing.Bitmap

        Select Case control.Tag
            Case "FolderSwitch"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderNormal.ToBitmap)
            Case "FolderMove"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
            Case "Folder1"
                ' With suggestions off, the suggestion slots get no image. These buttons are also
                ' hidden in that case, so the Nothing is never drawn.
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "Folder2"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "Folder3"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "OrganizeFolders"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.Options.ToBitmap)
            Case "Undo"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderUndo.ToBitmap)
            Case "MenuOptions"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.Info.ToBitmap)
            Case "Refresh"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.Folders.ToBitmap)
            Case "Stores"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.BoxFilled.ToBitmap)
            Case "Options"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.Shortcuts.ToBitmap)
            Case "Log"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.Note.ToBitmap)
            Case "License"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.ClipboardChecked.ToBitmap)
            Case "Update"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.CloudDownload.ToBitmap)
            Case "About"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.Star.ToBitmap)
            Case "FolderMoveAfterSending"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
            Case "FolderMoveAfterSendingToThisFolder"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
            Case "WriteMessageFolder1"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "WriteMessageFolder2"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "WriteMessageFolder3"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "WriteMessageInlineFolder1"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "WriteMessageInlineFolder2"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "WriteMessageInlineFolder3"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "ReadMessageMove"
                Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
            Case "ReadMessageFolder1"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "ReadMessageFolder2"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            Case "ReadMessageFolder3"
                If My.Settings.ShowRibbonSuggestions Then
                    Return New System.Drawing.Bitmap(My.Resources.ResourcesIconFiles.FolderMove.ToBitmap)
                Else
                    Return Nothing
                End If
            ' Tags without an image, such as the group tags, return Nothing.
            Case Else
                Return Nothing

        End Select
    End Function

    ''' <summary>
    ''' Localized labels by Tag. Several cases use IIf, which evaluates both result arguments before
    ''' choosing one, so both language lookups run on every call. Any branch placed inside IIf must
    ''' be safe to evaluate even when the condition does not select it.
    ''' </summary>
    Public Function GetLabel(ByVal control As IRibbonControl) As String
        Select Case control.Tag
            Case "GroupFolder"
                Return My.Resources.General.StringRibbonGroupFolder
            Case "FolderSwitch"
                ' Shows the loading text until FolderListAvailable turns True. A Reload is needed
                ' after that for the real label to appear.
                Return IIf(FolderListAvailable, cLanguageManager.getRMValue("Ribbon_GoToFolder", ""), cLanguageManager.getRMValue("Ribbon_GoToFolder_Loading", ""))
            Case "FolderMove"
                ' Uses singular text below 2: 0 and 1 give "Ribbon_MoveMail" and 2 or more give
                ' the plural. The screentip and supertip, by contrast, use singular only at
                ' exactly 1.
                Return IIf(FolderListAvailable, IIf(numberOfMailToBeMoved < 2, cLanguageManager.getRMValue("Ribbon_MoveMail", ""), cLanguageManager.getRMValue("Ribbon_MoveMail_Plural", "")), _
                    cLanguageManager.getRMValue("Ribbon_MoveMail_Loading", ""))
            Case "Folder1"
                If (Not ExplorerFolder1 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    ' Names longer than MaxCharsForFolderSuggestion (12) are cut to their
                    ' first 10 characters plus "... ". A 16-character name such as
                    ' "ProjectsArchive2" becomes "ProjectsAr... ". A 12-character name is
                    ' shown whole, and a 13-character one is cut to 10. The 10 is written here
                    ' and not taken from MaxCharsForFolderSuggestion, so changing that alone moves
                    ' only the threshold. Every suggestion label below uses the same rule.
                    Return IIf(Len(ExplorerFolder1.Name) > MaxCharsForFolderSuggestion, Left(ExplorerFolder1.Name, 10) & MaxCharsForFolderSuggestionExtension, ExplorerFolder1.Name)
                Else
                    ' A visible slot 1 without a folder lands here, which is why GetVisible keeps
                    ' slot 1 shown.
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "Folder2"
                If (Not ExplorerFolder2 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(ExplorerFolder2.Name) > MaxCharsForFolderSuggestion, Left(ExplorerFolder2.Name, 10) & MaxCharsForFolderSuggestionExtension, ExplorerFolder2.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "Folder3"
                If (Not ExplorerFolder3 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(ExplorerFolder3.Name) > MaxCharsForFolderSuggestion, Left(ExplorerFolder3.Name, 10) & MaxCharsForFolderSuggestionExtension, ExplorerFolder3.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "OrganizeFolders"
                Return cLanguageManager.getRMValue("Ribbon_OrganizeFolders", "")
            Case "Undo"
                Return cLanguageManager.getRMValue("Ribbon_Undo", "")
            Case "MenuOptions"
                Return cLanguageManager.getRMValue("Ribbon_More", "")
            Case "Refresh"
                ' Switches to the refreshing label while FolderRefreshRunning is True.
                Return IIf(Not FolderRefreshRunning, cLanguageManager.getRMValue("Ribbon_Refresh", ""), cLanguageManager.getRMValue("Ribbon_Refreshing", ""))
            Case "Stores"
                Return cLanguageManager.getRMValue("Ribbon_Stores", "")
            Case "Options"
                Return cLanguageManager.getRMValue("Ribbon_Options", "")
            Case "Log"
                Return cLanguageManager.getRMValue("Ribbon_Log", "")
            Case "License"
                Return cLanguageManager.getRMValue("Ribbon_License", "")
            Case "Update"
                ' Shows the check-for-update text while a check is running, and the plain update
                ' text otherwise.
                Return IIf(mCheckingForUpdate, cLanguageManager.getRMValue("Ribbon_UpdateCheckForUpdate", ""), cLanguageManager.getRMValue("Ribbon_Update", ""))
            Case "About"
                Return cLanguageManager.getRMValue("Ribbon_About", "")
            Case "GroupFolderAfterSending"
                Return My.Resources.General.StringRibbonGroupFolder
            Case "FolderMoveAfterSending"
                ' Raised on every label request for this button, which gives handlers a chance to
                ' fill FolderToFileAfterSending before it is read below.
                RaiseEvent FolderRequiredMailMoveAfterSending()
                If FolderToFileAfterSending Is Nothing Then
                    Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending", "")
                Else
                    ' The localized format fills its placeholder with the folder name, shortened
                    ' by the same 12/10 rule as the suggestion labels. For example, a 15-character
                    ' name becomes its first 10 characters plus "... ". IIf evaluates both forms,
                    ' which is safe because this branch runs only when the folder is set.
                    Return String.Format(cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Selected", ""), _
                                         IIf(Len(FolderToFileAfterSending.Name) > MaxCharsForFolderSuggestion, _
                                             Left(FolderToFileAfterSending.Name, 10) & MaxCharsForFolderSuggestionExtension, _
                                             FolderToFileAfterSending.Name))
                End If
            Case "WriteMessageFolder1"
                If (Not WriteMessageFolder1 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(WriteMessageFolder1.Name) > MaxCharsForFolderSuggestion, Left(WriteMessageFolder1.Name, 10) & MaxCharsForFolderSuggestionExtension, WriteMessageFolder1.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "WriteMessageFolder2"
                If (Not WriteMessageFolder2 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(WriteMessageFolder2.Name) > MaxCharsForFolderSuggestion, Left(WriteMessageFolder2.Name, 10) & MaxCharsForFolderSuggestionExtension, WriteMessageFolder2.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "WriteMessageFolder3"
                If (Not WriteMessageFolder3 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(WriteMessageFolder3.Name) > MaxCharsForFolderSuggestion, Left(WriteMessageFolder3.Name, 10) & MaxCharsForFolderSuggestionExtension, WriteMessageFolder3.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "WriteMessageInlineFolder1"
                If (Not WriteMessageInlineFolder1 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(WriteMessageInlineFolder1.Name) > MaxCharsForFolderSuggestion, Left(WriteMessageInlineFolder1.Name, 10) & MaxCharsForFolderSuggestionExtension, WriteMessageInlineFolder1.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "WriteMessageInlineFolder2"
                If (Not WriteMessageInlineFolder2 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(WriteMessageInlineFolder2.Name) > MaxCharsForFolderSuggestion, Left(WriteMessageInlineFolder2.Name, 10) & MaxCharsForFolderSuggestionExtension, WriteMessageInlineFolder2.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "WriteMessageInlineFolder3"
                If (Not WriteMessageInlineFolder3 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(WriteMessageInlineFolder3.Name) > MaxCharsForFolderSuggestion, Left(WriteMessageInlineFolder3.Name, 10) & MaxCharsForFolderSuggestionExtension, WriteMessageInlineFolder3.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "GroupFolderReadMessage"
                Return My.Resources.General.StringRibbonGroupFolder
            Case "ReadMessageMove"
                ' The read-window move label also falls back to the shared loading text while the
                ' folder list is not yet available.
                Return IIf(FolderListAvailable, cLanguageManager.getRMValue("Ribbon_ReadMessage_MoveMail", ""), cLanguageManager.getRMValue("Ribbon_MoveMail_Loading", ""))
            Case "ReadMessageFolder1"
                If (Not ReadMessageFolder1 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(ReadMessageFolder1.Name) > MaxCharsForFolderSuggestion, Left(ReadMessageFolder1.Name, 10) & MaxCharsForFolderSuggestionExtension, ReadMessageFolder1.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "ReadMessageFolder2"
                If (Not ReadMessageFolder2 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(ReadMessageFolder2.Name) > MaxCharsForFolderSuggestion, Left(ReadMessageFolder2.Name, 10) & MaxCharsForFolderSuggestionExtension, ReadMessageFolder2.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case "ReadMessageFolder3"
                If (Not ReadMessageFolder3 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                    Return IIf(Len(ReadMessageFolder3.Name) > MaxCharsForFolderSuggestion, Left(ReadMessageFolder3.Name, 10) & MaxCharsForFolderSuggestionExtension, ReadMessageFolder3.Name)
                Else
                    Return cLanguageManager.getRMValue("Ribbon_NoSuggestionAvailable", "")
                End If
            Case Else
                ' Unmatched tags get an empty label.
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' The text for screentips. enableLicenseFeaturesIntervall fills
    ''' the placeholder. Exactly 1 picks the singular text, and every other value, including 0,
    ''' the plural.
    ''' </summary>
    Private Function getLicenseLimitationScreentip() As String
        If enableLicenseFeaturesIntervall = 1 Then
            Return String.Format(cLanguageManager.getRMValue("Ribbon_Limitation_Screentip", ""), enableLicenseFeaturesIntervall)
        Else
            Return String.Format(cLanguageManager.getRMValue("Ribbon_Limitation_Screentip_Plural", ""), enableLicenseFeaturesIntervall)
        End If
    End Function

    ''' <summary>
    ''' Screentip text by Tag. For licensed buttons the license check comes first, so a disabled
    ''' license always shows the limitation screentip, even for suggestion slots that are empty.
    ''' </summary>
    Public Function GetScreentip(ByVal control As IRibbonControl) As String
        Select Case control.Tag
            Case "FolderSwitch"
                If enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_GoToFolder_Screentip", "")
                Else
                    Return getLicenseLimitationScreentip()
                End If

            Case "FolderMove"
                If enableLicenseFeatures Then
                    ' Singular only at exactly 1. A selection of 0 gets the plural screentip,
                    ' while GetLabel shows the singular label in that case.
                    If numberOfMailToBeMoved = 1 Then
                        Return cLanguageManager.getRMValue("Ribbon_MoveMail_Screentip", "")
                    Else
                        Return cLanguageManager.getRMValue("Ribbon_MoveMail_Screentip_Plural", "")
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "Folder1"
                If enableLicenseFeatures Then
                    If Not ExplorerFolder1 Is Nothing And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_MoveToFolder", "")
                    Else
                        ' An empty slot under a valid license gets no screentip.
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "Folder2"
                If enableLicenseFeatures Then
                    If Not ExplorerFolder2 Is Nothing And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_MoveToFolder", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "Folder3"
                If enableLicenseFeatures Then
                    If Not ExplorerFolder3 Is Nothing And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_MoveToFolder", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "OrganizeFolders"
                Return cLanguageManager.getRMValue("Ribbon_OrganizeFolders_Screentip", "")

            Case "Undo"
                If undoAvailable() Then
                    ' Both texts take FolderFrom.Name as their placeholder, and count() only picks
                    ' between singular and plural. undoAvailable has already ensured
                    ' undoActionDetails is set.
                    If undoActionDetails.count() = 1 Then
                        Return String.Format(cLanguageManager.getRMValue("Ribbon_Undo_Screentip", ""), undoActionDetails.FolderFrom.Name)
                    Else
                        Return String.Format(cLanguageManager.getRMValue("Ribbon_Undo_Screentip_Plural", ""), undoActionDetails.FolderFrom.Name)
                    End If
                Else
                    Return cLanguageManager.getRMValue("Ribbon_Undo_Screentip_NoUndo", "")
                End If
            Case "MenuOptions"
                Return cLanguageManager.getRMValue("Ribbon_More_Screentip", "")
            Case "Refresh"
                ' Same switch as the Refresh label: the refreshing text while a refresh runs.
                Return IIf(Not FolderRefreshRunning, cLanguageManager.getRMValue("Ribbon_Refresh_Screentip", ""), cLanguageManager.getRMValue("Ribbon_Refreshing_Screentip", ""))
            Case "Stores"
                Return cLanguageManager.getRMValue("Ribbon_StoresScreentip", "")
            Case "Options"
                Return cLanguageManager.getRMValue("Ribbon_Options_Screentip", "")
            Case "Log"
                Return cLanguageManager.getRMValue("Ribbon_Log_Screentip", "")
            Case "License"
                Return cLanguageManager.getRMValue("Ribbon_License_Screentip", "")
            Case "Update"
                Return cLanguageManager.getRMValue("Ribbon_UpdateScreentip", "")
            Case "About"
                Return cLanguageManager.getRMValue("Ribbon_About_Screentip", "")
            Case "FolderMoveAfterSending"
                ' Checked in this order: licensed with no folder gives the generic text;
                ' unlicensed gives the limitation text, whether or not a folder is set; licensed
                ' with a folder gives the selected text. Only the last branch reads
                ' FolderToFileAfterSending.Name.
                If enableLicenseFeatures And FolderToFileAfterSending Is Nothing Then
                    Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Screentip", "")
                ElseIf Not enableLicenseFeatures Then
                    Return getLicenseLimitationScreentip()
                Else
                    ' Uses the full folder name here, while the label shortens it.
                    Return String.Format(cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Selected_Screentip", ""), FolderToFileAfterSending.Name)
                End If
            Case "FolderMoveAfterSendingToThisFolder"
                Return cLanguageManager.getRMValue("NotImplementedYet", "")
            Case "WriteMessageFolder1"
                If enableLicenseFeatures Then
                    ' Write-window slots use the after-sending folder-choice text instead of the
                    ' move-to-folder text that the explorer and read slots use.
                    If (Not WriteMessageFolder1 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Screentip_FolderChoose", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If

            Case "WriteMessageFolder2"
                If enableLicenseFeatures Then
                    If (Not WriteMessageFolder2 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Screentip_FolderChoose", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If

            Case "WriteMessageFolder3"
                If enableLicenseFeatures Then
                    If (Not WriteMessageFolder3 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Screentip_FolderChoose", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "WriteMessageInlineFolder1"
                If enableLicenseFeatures Then
                    If (Not WriteMessageInlineFolder1 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Screentip_FolderChoose", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If

            Case "WriteMessageInlineFolder2"
                If enableLicenseFeatures Then
                    If (Not WriteMessageInlineFolder2 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Screentip_FolderChoose", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If

            Case "WriteMessageInlineFolder3"
                If enableLicenseFeatures Then
                    If (Not WriteMessageInlineFolder3 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Screentip_FolderChoose", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If

            Case "ReadMessageMove"
                If enableLicenseFeatures Then
                    ' Read-window move has its own screentip key, separate from the explorer move
                    ' button.
                    Return cLanguageManager.getRMValue("Ribbon_MoveMail_Screentip_Read_Inspector", "")
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "ReadMessageFolder1"
                If enableLicenseFeatures Then
                    If (Not ReadMessageFolder1 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_MoveToFolder", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "ReadMessageFolder2"
                If enableLicenseFeatures Then
                    If (Not ReadMessageFolder2 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_MoveToFolder", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case "ReadMessageFolder3"
                If enableLicenseFeatures Then
                    If (Not ReadMessageFolder3 Is Nothing) And My.Settings.ShowRibbonSuggestions Then
                        Return cLanguageManager.getRMValue("Ribbon_MoveToFolder", "")
                    Else
                        Return ""
                    End If
                Else
                    Return getLicenseLimitationScreentip()
                End If
            Case Else
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Suggestion slots for the read window, the compose window and inline responses. They follow
    ''' the same Nothing-means-empty-slot rule as the explorer slots and share ShortcutFolder1 to 3
    ''' in supertips.
    ''' </summary>
    Public ReadMessageFolder1 As cFolder
    Public ReadMessageFolder2 As cFolder
    Public ReadMessageFolder3 As cFolder
    Public WriteMessageFolder1 As cFolder
    Public WriteMessageFolder2 As cFolder
    Public WriteMessageFolder3 As cFolder
    Public WriteMessageInlineFolder1 As cFolder
    Public WriteMessageInlineFolder2 As cFolder
    Public WriteMessageInlineFolder3 As cFolder


    ''' <summary>
    ''' Supertip text by Tag. Suggestion slots show the folder's FolderPath plus any usable
    ''' shortcut. Unlike the screentips, these check the folder, the setting and the license
    ''' together first, and fall back to the limitation text only when the license flag is off.
    ''' </summary>
    Public Function GetSupertip(ByVal control As IRibbonControl) As String
        Select Case control.Tag
            Case "FolderSwitch"
                ' IIf builds the AddShortcut text even when the license is off and the limitation
                ' text is returned, so AddShortcut must tolerate being called in that state.
                Return IIf(enableLicenseFeatures, AddShortcut(cLanguageManager.getRMValue("Ribbon_GoToFolder_Supertip", ""), ShortcutGoto), _
                           cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", ""))
            Case "FolderMove"
                Return IIf(enableLicenseFeatures, AddShortcut(IIf(numberOfMailToBeMoved = 1, cLanguageManager.getRMValue("Ribbon_MoveMail_Supertip", ""), _
                                               cLanguageManager.getRMValue("Ribbon_MoveMail_Supertip_Plural", "")), ShortcutMove), _
                                               cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", ""))
            Case "Folder1"
                If Not ExplorerFolder1 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    ' Shows the full FolderPath, not the shortened name, so the supertip tells
                    ' apart folders whose labels look the same after shortening.
                    Return AddShortcut(ExplorerFolder1.FolderPath, ShortcutFolder1)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "Folder2"
                If Not ExplorerFolder2 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return AddShortcut(ExplorerFolder2.FolderPath, ShortcutFolder2)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "Folder3"

                If Not ExplorerFolder3 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return AddShortcut(ExplorerFolder3.FolderPath, ShortcutFolder3)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "OrganizeFolders"
                Return cLanguageManager.getRMValue("Ribbon_OrganizeFolders_Supertip", "")
            Case "Undo"
                ' c counts subjects already added, so a line break goes only between subjects and
                ' never before the first one.
                Dim c As Integer = 0
                Dim str As String = ""
                If undoAvailable() Then
                    ' Reads subject through late binding on each element of Mails.
                    For Each obj In undoActionDetails.Mails
                        Try
                            If c <> 0 Then
                                str = str & vbCrLf
                            End If
                            str = str & obj.subject
                            c += 1
                        Catch ex As Exception

                        End Try
                    Next
                Else
                    str = cLanguageManager.getRMValue("Ribbon_Undo_Supertip_NoUndo", "")
                End If
                ' The shortcut is appended in both the undo and the no-undo case. An empty Mails
                ' list leaves str empty, so the supertip then holds only the line breaks and the
                ' shortcut, if one is usable.
                Return AddShortcut(str, ShortcutUndo)
            Case "MenuOptions"
                Return cLanguageManager.getRMValue("Ribbon_More_Supertip", "")
            Case "Refresh"
                ' Also shows the refreshing text while the folder list is unavailable, not only
                ' during a refresh. This differs from the Refresh label and screentip, which check
                ' FolderRefreshRunning alone.
                Return IIf(FolderListAvailable And Not FolderRefreshRunning, cLanguageManager.getRMValue("Ribbon_Refresh_Supertip", ""), cLanguageManager.getRMValue("Ribbon_Refreshing_Supertip", ""))
            Case "Stores"
                Return cLanguageManager.getRMValue("Ribbon_StoresSupertip", "")
            Case "Options"
                Return cLanguageManager.getRMValue("Ribbon_Options_Supertip", "")
            Case "Log"
                Return cLanguageManager.getRMValue("Ribbon_Log_Screentip", "")
            Case "License"
                Return cLanguageManager.getRMValue("Ribbon_License_Supertip", "")
            Case "Update"
                Return cLanguageManager.getRMValue("Ribbon_UpdateSupertip", "")
            Case "About"
                Return cLanguageManager.getRMValue("Ribbon_About_Supertip", "")
            Case "FolderMoveAfterSending"
                ' Unlike the after-sending screentip, this ignores the license flag and chooses
                ' only by whether a folder is set.
                If FolderToFileAfterSending Is Nothing Then
                    Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Supertip", "")
                Else
                    Return cLanguageManager.getRMValue("Ribbon_FolderToFileAfterSending_Selected_Supertip", "")
                End If
            Case "FolderMoveAfterSendingToThisFolder"
                Return ""
            Case "WriteMessageFolder1"
                If Not WriteMessageFolder1 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    ' Write-window slots reuse the explorer shortcuts of the same slot number, so
                    ' slot 1's shortcut is advertised in both places.
                    Return AddShortcut(WriteMessageFolder1.FolderPath, ShortcutFolder1)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "WriteMessageFolder2"
                If Not WriteMessageFolder2 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return AddShortcut(WriteMessageFolder2.FolderPath, ShortcutFolder2)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "WriteMessageFolder3"
                If Not WriteMessageFolder3 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return AddShortcut(WriteMessageFolder3.FolderPath, ShortcutFolder3)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "WriteMessageInlineFolder1"
                If Not WriteMessageInlineFolder1 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    ' Inline slots show a fixed localized text with no folder path and no
                    ' shortcut.
                    Return cLanguageManager.getRMValue("Ribbon_InlineResponse_Supertip", "")
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "WriteMessageInlineFolder2"
                If Not WriteMessageInlineFolder2 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_InlineResponse_Supertip", "")
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "WriteMessageInlineFolder3"
                If Not WriteMessageInlineFolder3 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_InlineResponse_Supertip", "")
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "ReadMessageMove"
                ' The read-window move button advertises ShortcutGoto, not ShortcutMove.
                Return IIf(enableLicenseFeatures, AddShortcut(cLanguageManager.getRMValue("Ribbon_MoveMail_Supertip_Read_Inspector", ""), ShortcutGoto), _
                    cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", ""))
            Case "ReadMessageFolder1"
                If Not ReadMessageFolder1 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return AddShortcut(ReadMessageFolder1.FolderPath, ShortcutFolder1)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "ReadMessageFolder2"
                If Not ReadMessageFolder2 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return AddShortcut(ReadMessageFolder2.FolderPath, ShortcutFolder2)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case "ReadMessageFolder3"
                If Not ReadMessageFolder3 Is Nothing And My.Settings.ShowRibbonSuggestions And enableLicenseFeatures Then
                    Return AddShortcut(ReadMessageFolder3.FolderPath, ShortcutFolder3)
                ElseIf Not enableLicenseFeatures Then
                    Return cLanguageManager.getRMValue("Ribbon_Limitation_Supertip", "")
                Else
                    Return ""
                End If
            Case Else
                ' Unmatched tags get an empty supertip.
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' The only way clicks leave this class: handlers get the RibbonButtonClicked value and do the
    ''' actual work.
    ''' </summary>
    Friend Event RibbonButtonChosen(ByVal button As RibbonButtonClicked)
    ''' <summary>
    ''' Maps each clickable Tag to one enum value and raises RibbonButtonChosen synchronously. Tags
    ''' without a case, such as MenuOptions, FolderMoveAfterSendingToThisFolder and the group tags,
    ''' raise nothing.
    ''' </summary>
    Public Sub OnRibbonButtonClick(ByVal control As Office.IRibbonControl)
        Select Case control.Tag
            Case "FolderSwitch"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.FolderSwitch)
            Case "FolderMove"
                ' The FolderMove tag maps to ElementMove, Refresh to RefreshFolders and
                ' FolderMoveAfterSending to MoveAfterSending; the other tags map to the enum
                ' member of the same name.
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.ElementMove)
            Case "Folder1"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Folder1)
            Case "Folder2"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Folder2)
            Case "Folder3"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Folder3)
            Case "OrganizeFolders"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.OrganizeFolders)
            Case "Undo"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Undo)
            Case "Refresh"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.RefreshFolders)
            Case "Stores"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Stores)
            Case "Options"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Options)
            Case "Log"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Log)
            Case "License"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.License)
            Case "Update"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.Update)
            Case "About"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.About)
            Case "FolderMoveAfterSending"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.MoveAfterSending)
            Case "WriteMessageFolder1"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.WriteMessageFolder1)
            Case "WriteMessageFolder2"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.WriteMessageFolder2)
            Case "WriteMessageFolder3"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.WriteMessageFolder3)
            Case "WriteMessageInlineFolder1"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.WriteMessageInlineFolder1)
            Case "WriteMessageInlineFolder2"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.WriteMessageInlineFolder2)
            Case "WriteMessageInlineFolder3"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.WriteMessageInlineFolder3)
            Case "ReadMessageMove"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.ReadMessageMove)
            Case "ReadMessageFolder1"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.ReadMessageFolder1)
            Case "ReadMessageFolder2"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.ReadMessageFolder2)
            Case "ReadMessageFolder3"
                RaiseEvent RibbonButtonChosen(RibbonButtonClicked.ReadMessageFolder3)
        End Select
    End Sub

    ''' <summary>
    ''' Looks up an embedded manifest resource by name and returns its whole text. Returns Nothing
    ''' when no resource name matches, and GetCustomUI then passes that Nothing on to Office.
    ''' </summary>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            ' Compares ordinally and ignores case, so "folders_v1.ribbon.xml" also matches. The
            ' first match in the manifest order is the one read.
            If [String].Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                ' Using disposes the reader, and with it the resource stream, even though the
                ' Return exits from inside the block.
                Using resourceReader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Every member has an explicit number, so each value stays the same even if members are
    ''' reordered. New members need numbers not yet taken, 25 onward, so the existing values do not
    ''' collide.
    ''' </summary>
    Public Enum RibbonButtonClicked As Integer
        FolderSwitch = 0
        ElementMove = 1
        Folder1 = 2
        Folder2 = 3
        Folder3 = 4
        OrganizeFolders = 5
        Undo = 6
        RefreshFolders = 7
        Stores = 8
        Options = 9
        Log = 10
        License = 11
        Update = 12
        About = 13
        MoveAfterSending = 14
        WriteMessageFolder1 = 15
        WriteMessageFolder2 = 16
        WriteMessageFolder3 = 17
        WriteMessageInlineFolder1 = 18
        WriteMessageInlineFolder2 = 19
        WriteMessageInlineFolder3 = 20
        ReadMessageMove = 21
        ReadMessageFolder1 = 22
        ReadMessageFolder2 = 23
        ReadMessageFolder3 = 24
    End Enum

End Class
