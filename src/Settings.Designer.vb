Namespace My
<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "14.0.0.0"),  _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
    
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
    
    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
            Return defaultInstance
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-1000, -1000, -1000, -1000")>  _
    Public Property ChooseFolderFormBounds() As Global.System.Drawing.Rectangle
        Get
            Return CType(Me("ChooseFolderFormBounds"),Global.System.Drawing.Rectangle)
        End Get
        Set
            Me("ChooseFolderFormBounds") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-1000")>  _
    Public Property ChooseFolderColumnFolderWidth() As Integer
        Get
            Return CType(Me("ChooseFolderColumnFolderWidth"),Integer)
        End Get
        Set
            Me("ChooseFolderColumnFolderWidth") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-1000")>  _
    Public Property ChooseFolderColumnPathWidth() As Integer
        Get
            Return CType(Me("ChooseFolderColumnPathWidth"),Integer)
        End Get
        Set
            Me("ChooseFolderColumnPathWidth") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property SettingOptionRefreshAfterChangingFolders() As Boolean
        Get
            Return CType(Me("SettingOptionRefreshAfterChangingFolders"),Boolean)
        End Get
        Set
            Me("SettingOptionRefreshAfterChangingFolders") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property SettingOptionRefreshMinutes() As Boolean
        Get
            Return CType(Me("SettingOptionRefreshMinutes"),Boolean)
        End Get
        Set
            Me("SettingOptionRefreshMinutes") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
    Public Property SettingOptionRefreshMinutesIntervall() As Integer
        Get
            Return CType(Me("SettingOptionRefreshMinutesIntervall"),Integer)
        End Get
        Set
            Me("SettingOptionRefreshMinutesIntervall") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property SettingOptionRefreshWhenLoadingForm() As Boolean
        Get
            Return CType(Me("SettingOptionRefreshWhenLoadingForm"),Boolean)
        End Get
        Set
            Me("SettingOptionRefreshWhenLoadingForm") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-1000")>  _
    Public Property SettingInvalidInteger() As Integer
        Get
            Return CType(Me("SettingInvalidInteger"),Integer)
        End Get
        Set
            Me("SettingInvalidInteger") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property SettingSearchAlsoFullPathNames() As Boolean
        Get
            Return CType(Me("SettingSearchAlsoFullPathNames"),Boolean)
        End Get
        Set
            Me("SettingSearchAlsoFullPathNames") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property SettingSearchExactString() As Boolean
        Get
            Return CType(Me("SettingSearchExactString"),Boolean)
        End Get
        Set
            Me("SettingSearchExactString") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property SettingSearchSort() As Boolean
        Get
            Return CType(Me("SettingSearchSort"),Boolean)
        End Get
        Set
            Me("SettingSearchSort") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutGotoCtrl() As Boolean
        Get
            Return CType(Me("ShortcutGotoCtrl"),Boolean)
        End Get
        Set
            Me("ShortcutGotoCtrl") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property ShortcutGotoAlt() As Boolean
        Get
            Return CType(Me("ShortcutGotoAlt"),Boolean)
        End Get
        Set
            Me("ShortcutGotoAlt") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutGotoShift() As Boolean
        Get
            Return CType(Me("ShortcutGotoShift"),Boolean)
        End Get
        Set
            Me("ShortcutGotoShift") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("A")>  _
    Public Property ShortcutGotoKey() As Global.System.Windows.Forms.Keys
        Get
            Return CType(Me("ShortcutGotoKey"),Global.System.Windows.Forms.Keys)
        End Get
        Set
            Me("ShortcutGotoKey") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutGotoActive() As Boolean
        Get
            Return CType(Me("ShortcutGotoActive"),Boolean)
        End Get
        Set
            Me("ShortcutGotoActive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutMoveCtrl() As Boolean
        Get
            Return CType(Me("ShortcutMoveCtrl"),Boolean)
        End Get
        Set
            Me("ShortcutMoveCtrl") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property ShortcutMoveAlt() As Boolean
        Get
            Return CType(Me("ShortcutMoveAlt"),Boolean)
        End Get
        Set
            Me("ShortcutMoveAlt") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutMoveShift() As Boolean
        Get
            Return CType(Me("ShortcutMoveShift"),Boolean)
        End Get
        Set
            Me("ShortcutMoveShift") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("S")>  _
    Public Property ShortcutMoveKey() As Global.System.Windows.Forms.Keys
        Get
            Return CType(Me("ShortcutMoveKey"),Global.System.Windows.Forms.Keys)
        End Get
        Set
            Me("ShortcutMoveKey") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutMoveActive() As Boolean
        Get
            Return CType(Me("ShortcutMoveActive"),Boolean)
        End Get
        Set
            Me("ShortcutMoveActive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutUndoCtrl() As Boolean
        Get
            Return CType(Me("ShortcutUndoCtrl"),Boolean)
        End Get
        Set
            Me("ShortcutUndoCtrl") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property ShortcutUndoAlt() As Boolean
        Get
            Return CType(Me("ShortcutUndoAlt"),Boolean)
        End Get
        Set
            Me("ShortcutUndoAlt") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutUndoShift() As Boolean
        Get
            Return CType(Me("ShortcutUndoShift"),Boolean)
        End Get
        Set
            Me("ShortcutUndoShift") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ShortcutUndoActive() As Boolean
        Get
            Return CType(Me("ShortcutUndoActive"),Boolean)
        End Get
        Set
            Me("ShortcutUndoActive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("U")>  _
    Public Property ShortcutUndoKey2() As Global.System.Windows.Forms.Keys
        Get
            Return CType(Me("ShortcutUndoKey2"),Global.System.Windows.Forms.Keys)
        End Get
        Set
            Me("ShortcutUndoKey2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property SettingRibbonMailSend() As Boolean
        Get
            Return CType(Me("SettingRibbonMailSend"),Boolean)
        End Get
        Set
            Me("SettingRibbonMailSend") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property SettingMailMarkAsRead() As Boolean
        Get
            Return CType(Me("SettingMailMarkAsRead"),Boolean)
        End Get
        Set
            Me("SettingMailMarkAsRead") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property [ChooseFolderShowOptions]() As Boolean
        Get
            Return CType(Me("ChooseFolderShowOptions"),Boolean)
        End Get
        Set
            Me("ChooseFolderShowOptions") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
    Public Property [TimeDelayAtStartInSeconds]() As Integer
        Get
            Return CType(Me("TimeDelayAtStartInSeconds"),Integer)
        End Get
        Set
            Me("TimeDelayAtStartInSeconds") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderFormShowShortcuts]() As Boolean
        Get
            Return CType(Me("ChooseFolderFormShowShortcuts"),Boolean)
        End Get
        Set
            Me("ChooseFolderFormShowShortcuts") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property [GotoFolderAfterMove]() As Boolean
        Get
            Return CType(Me("GotoFolderAfterMove"),Boolean)
        End Get
        Set
            Me("GotoFolderAfterMove") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property [NumberOfTimesStarted]() As Integer
        Get
            Return CType(Me("NumberOfTimesStarted"),Integer)
        End Get
        Set
            Me("NumberOfTimesStarted") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property [AdminMode]() As Boolean
        Get
            Return CType(Me("AdminMode"),Boolean)
        End Get
        Set
            Me("AdminMode") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderShowSearchPanel]() As Boolean
        Get
            Return CType(Me("ChooseFolderShowSearchPanel"),Boolean)
        End Get
        Set
            Me("ChooseFolderShowSearchPanel") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderShowShortcutPanel]() As Boolean
        Get
            Return CType(Me("ChooseFolderShowShortcutPanel"),Boolean)
        End Get
        Set
            Me("ChooseFolderShowShortcutPanel") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderShowExcludePanel]() As Boolean
        Get
            Return CType(Me("ChooseFolderShowExcludePanel"),Boolean)
        End Get
        Set
            Me("ChooseFolderShowExcludePanel") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderShowMovePanel]() As Boolean
        Get
            Return CType(Me("ChooseFolderShowMovePanel"),Boolean)
        End Get
        Set
            Me("ChooseFolderShowMovePanel") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderFormShowFullPath]() As Boolean
        Get
            Return CType(Me("ChooseFolderFormShowFullPath"),Boolean)
        End Get
        Set
            Me("ChooseFolderFormShowFullPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("80")>  _
    Public Property [ChooseFolderColumnShortcutWidth]() As String
        Get
            Return CType(Me("ChooseFolderColumnShortcutWidth"),String)
        End Get
        Set
            Me("ChooseFolderColumnShortcutWidth") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderShowShowHidePanel]() As Boolean
        Get
            Return CType(Me("ChooseFolderShowShowHidePanel"),Boolean)
        End Get
        Set
            Me("ChooseFolderShowShowHidePanel") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ChooseFolderShowOrganizePanel]() As Boolean
        Get
            Return CType(Me("ChooseFolderShowOrganizePanel"),Boolean)
        End Get
        Set
            Me("ChooseFolderShowOrganizePanel") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("YOUR_SECRET_KEY")>  _
    Public Property [SK]() As String
        Get
            Return CType(Me("SK"),String)
        End Get
        Set
            Me("SK") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Bullshit")>  _
    Public Property [CurrentLicenseKey]() As String
        Get
            Return CType(Me("CurrentLicenseKey"),String)
        End Get
        Set
            Me("CurrentLicenseKey") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("97")>  _
    Public Property [LicenseTestProductID]() As String
        Get
            Return CType(Me("LicenseTestProductID"),String)
        End Get
        Set
            Me("LicenseTestProductID") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property [LicenseTestSerialNo]() As String
        Get
            Return CType(Me("LicenseTestSerialNo"),String)
        End Get
        Set
            Me("LicenseTestSerialNo") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("2000-01-01")>  _
    Public Property [LicenseEvaluationStart]() As Date
        Get
            Return CType(Me("LicenseEvaluationStart"),Date)
        End Get
        Set
            Me("LicenseEvaluationStart") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [LicenseEnabled]() As Boolean
        Get
            Return CType(Me("LicenseEnabled"),Boolean)
        End Get
        Set
            Me("LicenseEnabled") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property [NumberOfOpendFolders]() As Integer
        Get
            Return CType(Me("NumberOfOpendFolders"),Integer)
        End Get
        Set
            Me("NumberOfOpendFolders") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property [NumberOfMovedItems]() As Integer
        Get
            Return CType(Me("NumberOfMovedItems"),Integer)
        End Get
        Set
            Me("NumberOfMovedItems") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder1Ctrl]() As Boolean
        Get
            Return CType(Me("ShortcutFolder1Ctrl"),Boolean)
        End Get
        Set
            Me("ShortcutFolder1Ctrl") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property [ShortcutFolder1Alt]() As Boolean
        Get
            Return CType(Me("ShortcutFolder1Alt"),Boolean)
        End Get
        Set
            Me("ShortcutFolder1Alt") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder1Shift]() As Boolean
        Get
            Return CType(Me("ShortcutFolder1Shift"),Boolean)
        End Get
        Set
            Me("ShortcutFolder1Shift") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder1Active]() As Boolean
        Get
            Return CType(Me("ShortcutFolder1Active"),Boolean)
        End Get
        Set
            Me("ShortcutFolder1Active") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Y")>  _
    Public Property [ShortcutFolder1Key]() As Global.System.Windows.Forms.Keys
        Get
            Return CType(Me("ShortcutFolder1Key"),Global.System.Windows.Forms.Keys)
        End Get
        Set
            Me("ShortcutFolder1Key") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder2Ctrl]() As Boolean
        Get
            Return CType(Me("ShortcutFolder2Ctrl"),Boolean)
        End Get
        Set
            Me("ShortcutFolder2Ctrl") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property [ShortcutFolder2Alt]() As Boolean
        Get
            Return CType(Me("ShortcutFolder2Alt"),Boolean)
        End Get
        Set
            Me("ShortcutFolder2Alt") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder2Shift]() As Boolean
        Get
            Return CType(Me("ShortcutFolder2Shift"),Boolean)
        End Get
        Set
            Me("ShortcutFolder2Shift") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("X")>  _
    Public Property [ShortcutFolder2Key]() As Global.System.Windows.Forms.Keys
        Get
            Return CType(Me("ShortcutFolder2Key"),Global.System.Windows.Forms.Keys)
        End Get
        Set
            Me("ShortcutFolder2Key") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder2Active]() As Boolean
        Get
            Return CType(Me("ShortcutFolder2Active"),Boolean)
        End Get
        Set
            Me("ShortcutFolder2Active") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder3Ctrl]() As Boolean
        Get
            Return CType(Me("ShortcutFolder3Ctrl"),Boolean)
        End Get
        Set
            Me("ShortcutFolder3Ctrl") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property [ShortcutFolder3Alt]() As Boolean
        Get
            Return CType(Me("ShortcutFolder3Alt"),Boolean)
        End Get
        Set
            Me("ShortcutFolder3Alt") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder3Shift]() As Boolean
        Get
            Return CType(Me("ShortcutFolder3Shift"),Boolean)
        End Get
        Set
            Me("ShortcutFolder3Shift") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("C")>  _
    Public Property [ShortcutFolder3Key]() As Global.System.Windows.Forms.Keys
        Get
            Return CType(Me("ShortcutFolder3Key"),Global.System.Windows.Forms.Keys)
        End Get
        Set
            Me("ShortcutFolder3Key") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShortcutFolder3Active]() As Boolean
        Get
            Return CType(Me("ShortcutFolder3Active"),Boolean)
        End Get
        Set
            Me("ShortcutFolder3Active") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [EnableFastShortcut]() As Boolean
        Get
            Return CType(Me("EnableFastShortcut"),Boolean)
        End Get
        Set
            Me("EnableFastShortcut") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property [EnableFastShortcutForAllShortcuts]() As Boolean
        Get
            Return CType(Me("EnableFastShortcutForAllShortcuts"),Boolean)
        End Get
        Set
            Me("EnableFastShortcutForAllShortcuts") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [ShowRibbonSuggestions]() As Boolean
        Get
            Return CType(Me("ShowRibbonSuggestions"),Boolean)
        End Get
        Set
            Me("ShowRibbonSuggestions") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [MoveMailPredictionWithConversation]() As Boolean
        Get
            Return CType(Me("MoveMailPredictionWithConversation"),Boolean)
        End Get
        Set
            Me("MoveMailPredictionWithConversation") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [MoveMailPredictionWithKeywords]() As Boolean
        Get
            Return CType(Me("MoveMailPredictionWithKeywords"),Boolean)
        End Get
        Set
            Me("MoveMailPredictionWithKeywords") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [MoveMailPredictionExcludeStandardFolders]() As Boolean
        Get
            Return CType(Me("MoveMailPredictionExcludeStandardFolders"),Boolean)
        End Get
        Set
            Me("MoveMailPredictionExcludeStandardFolders") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [MoveMailPredictionExcludeExcludedFolders]() As Boolean
        Get
            Return CType(Me("MoveMailPredictionExcludeExcludedFolders"),Boolean)
        End Get
        Set
            Me("MoveMailPredictionExcludeExcludedFolders") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property [LimitMailPredictionObjects]() As Boolean
        Get
            Return CType(Me("LimitMailPredictionObjects"),Boolean)
        End Get
        Set
            Me("LimitMailPredictionObjects") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
    Public Property [LimitMailPredictionObjectsCount]() As Integer
        Get
            Return CType(Me("LimitMailPredictionObjectsCount"),Integer)
        End Get
        Set
            Me("LimitMailPredictionObjectsCount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
    Public Property [ConversationPredictionFactor]() As Integer
        Get
            Return CType(Me("ConversationPredictionFactor"),Integer)
        End Get
        Set
            Me("ConversationPredictionFactor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("SYSTEM")>  _
    Public Property [Language]() As String
        Get
            Return CType(Me("Language"),String)
        End Get
        Set
            Me("Language") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
    Public Property [LicenseMessageDelayInSeconds]() As Integer
        Get
            Return CType(Me("LicenseMessageDelayInSeconds"),Integer)
        End Get
        Set
            Me("LicenseMessageDelayInSeconds") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
    Public Property [LicenseEnableLicenseFeaturesIntervallInMinutes]() As Integer
        Get
            Return CType(Me("LicenseEnableLicenseFeaturesIntervallInMinutes"),Integer)
        End Get
        Set
            Me("LicenseEnableLicenseFeaturesIntervallInMinutes") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("14")>  _
    Public Property [LicenseEnableLicenseFeaturesMaxDays]() As Integer
        Get
            Return CType(Me("LicenseEnableLicenseFeaturesMaxDays"),Integer)
        End Get
        Set
            Me("LicenseEnableLicenseFeaturesMaxDays") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
    Public Property [SQLiteSubjectKeywordsPredictionFactor]() As Integer
        Get
            Return CType(Me("SQLiteSubjectKeywordsPredictionFactor"),Integer)
        End Get
        Set
            Me("SQLiteSubjectKeywordsPredictionFactor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property [SQLiteSenderKeywordsPredictionFactor]() As Integer
        Get
            Return CType(Me("SQLiteSenderKeywordsPredictionFactor"),Integer)
        End Get
        Set
            Me("SQLiteSenderKeywordsPredictionFactor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property [SQLiteRecipientKeywordsPredictionFactor]() As Integer
        Get
            Return CType(Me("SQLiteRecipientKeywordsPredictionFactor"),Integer)
        End Get
        Set
            Me("SQLiteRecipientKeywordsPredictionFactor") = value
        End Set
    End Property
End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Folders_V1.My.MySettings
            Get
                Return Global.Folders_V1.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
