Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class English

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Folders_V1.English", GetType(English).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Admin_Message() As String
            Get
                Return ResourceManager.GetString("Admin_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Admin_Off() As String
            Get
                Return ResourceManager.GetString("Admin_Off", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Admin_On() As String
            Get
                Return ResourceManager.GetString("Admin_On", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Admin_Switched() As String
            Get
                Return ResourceManager.GetString("Admin_Switched", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Choose_FolderToMove() As String
            Get
                Return ResourceManager.GetString("Choose_FolderToMove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Choose_FolderToMove_Plural() As String
            Get
                Return ResourceManager.GetString("Choose_FolderToMove_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonExact() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonExact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonExclude() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonExclude", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonExclude_Undo() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonExclude_Undo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonFullPath() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonFullPath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeExclude() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeExclude", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeExclude_Plural() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeExclude_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeExcludeSubfolders() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeExcludeSubfolders", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeExcludeSubfolders_Plural() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeExcludeSubfolders_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeInclude() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeInclude", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeInclude_Plural() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeInclude_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeIncludeSubfolders() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeIncludeSubfolders", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeIncludeSubfolders_Plural() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeIncludeSubfolders_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonOrganizeUndoLastExclusion() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonOrganizeUndoLastExclusion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonRefresh() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonRefresh", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonRefreshing() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonRefreshing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonShowHideFullPathNames() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonShowHideFullPathNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonShowHideShortcuts() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonShowHideShortcuts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonUnread() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonUnread", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ButtonUnread_Plural() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ButtonUnread_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_CheckBoxFastShortcutText() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_CheckBoxFastShortcutText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_GotoFolderAfterMove() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_GotoFolderAfterMove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_Header_Folder() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_Header_Folder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_Header_Path() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_Header_Path", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_Header_Shortcut() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_Header_Shortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelExclusion() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelExclusion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelMove() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelMove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelMove_Plural() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelMove_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelOrganize() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelOrganize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelOrganizeSubfolder() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelOrganizeSubfolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelOrganizeUndo() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelOrganizeUndo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelSearch() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelSearch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_LabelShowColumns() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_LabelShowColumns", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ToGoTo() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ToGoTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChooseFolder_ToMoveMailAfterSending() As String
            Get
                Return ResourceManager.GetString("ChooseFolder_ToMoveMailAfterSending", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DB_create_error() As String
            Get
                Return ResourceManager.GetString("DB_create_error", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DB_recreate_error() As String
            Get
                Return ResourceManager.GetString("DB_recreate_error", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DB_recreate_ok() As String
            Get
                Return ResourceManager.GetString("DB_recreate_ok", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ERROR_FolderOpen() As String
            Get
                Return ResourceManager.GetString("ERROR_FolderOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ERROR_LoadExclusionsShortcuts() As String
            Get
                Return ResourceManager.GetString("ERROR_LoadExclusionsShortcuts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ERROR_LoadingFolderProperties() As String
            Get
                Return ResourceManager.GetString("ERROR_LoadingFolderProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property License_LicenseKeyNotValid() As String
            Get
                Return ResourceManager.GetString("License_LicenseKeyNotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property License_LicenseKeyValid() As String
            Get
                Return ResourceManager.GetString("License_LicenseKeyValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Admin_Origin() As String
            Get
                Return ResourceManager.GetString("Log_Admin_Origin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Error() As String
            Get
                Return ResourceManager.GetString("Log_Error", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_FormTitle() As String
            Get
                Return ResourceManager.GetString("Log_FormTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Header_DateTime() As String
            Get
                Return ResourceManager.GetString("Log_Header_DateTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Header_Log() As String
            Get
                Return ResourceManager.GetString("Log_Header_Log", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Item_Debug_Origin() As String
            Get
                Return ResourceManager.GetString("Log_Item_Debug_Origin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Item_Debug_Type() As String
            Get
                Return ResourceManager.GetString("Log_Item_Debug_Type", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_MoveObject_Origin() As String
            Get
                Return ResourceManager.GetString("Log_MoveObject_Origin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_MoveObject_Text() As String
            Get
                Return ResourceManager.GetString("Log_MoveObject_Text", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_MsgBox_ErrorSaving() As String
            Get
                Return ResourceManager.GetString("Log_MsgBox_ErrorSaving", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_OpenFolder_Origin() As String
            Get
                Return ResourceManager.GetString("Log_OpenFolder_Origin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_OpenFolder_Text() As String
            Get
                Return ResourceManager.GetString("Log_OpenFolder_Text", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Refresh_Background() As String
            Get
                Return ResourceManager.GetString("Log_Refresh_Background", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Refresh_Origin() As String
            Get
                Return ResourceManager.GetString("Log_Refresh_Origin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Refresh_Text() As String
            Get
                Return ResourceManager.GetString("Log_Refresh_Text", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Log_Save() As String
            Get
                Return ResourceManager.GetString("Log_Save", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_Disconnected() As String
            Get
                Return ResourceManager.GetString("MsgBox_Disconnected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_MoveNotPossibleInlineMultipleItem() As String
            Get
                Return ResourceManager.GetString("MsgBox_MoveNotPossibleInlineMultipleItem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_MoveNotPossibleInlineOneItem() As String
            Get
                Return ResourceManager.GetString("MsgBox_MoveNotPossibleInlineOneItem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_Title() As String
            Get
                Return ResourceManager.GetString("MsgBox_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_UndoNotPossible() As String
            Get
                Return ResourceManager.GetString("MsgBox_UndoNotPossible", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_Upgrade() As String
            Get
                Return ResourceManager.GetString("MsgBox_Upgrade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_Upgrade_Error() As String
            Get
                Return ResourceManager.GetString("MsgBox_Upgrade_Error", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_Upgrade_Finished() As String
            Get
                Return ResourceManager.GetString("MsgBox_Upgrade_Finished", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgBox_Upgrade_Necessary() As String
            Get
                Return ResourceManager.GetString("MsgBox_Upgrade_Necessary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotImplementedYet() As String
            Get
                Return ResourceManager.GetString("NotImplementedYet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_AboutPayPalButtonDonation() As String
            Get
                Return ResourceManager.GetString("Options_AboutPayPalButtonDonation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_ButtonResetPredictions() As String
            Get
                Return ResourceManager.GetString("Options_ButtonResetPredictions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_ButtonResetPredictionsMsgBox() As String
            Get
                Return ResourceManager.GetString("Options_ButtonResetPredictionsMsgBox", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxChange() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxChange", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxCompletePath() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxCompletePath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxEnableFastShortcuts() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxEnableFastShortcuts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxExcludeStandardFolders() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxExcludeStandardFolders", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxMailMoveUnread() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxMailMoveUnread", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxMailPrediction() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxMailPrediction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxMailSent() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxMailSent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxMailSentExplanation() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxMailSentExplanation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxMinutes() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxMinutes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxMinutes_Plural() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxMinutes_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxSearchExact() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxSearchExact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CheckBoxSearchFastShortcutForAll() As String
            Get
                Return ResourceManager.GetString("Options_CheckBoxSearchFastShortcutForAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CurrentLicenseLabel() As String
            Get
                Return ResourceManager.GetString("Options_CurrentLicenseLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CurrentLicenseLabel_NotValid() As String
            Get
                Return ResourceManager.GetString("Options_CurrentLicenseLabel_NotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_CurrentLicenseLabel_Valid() As String
            Get
                Return ResourceManager.GetString("Options_CurrentLicenseLabel_Valid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_FormName() As String
            Get
                Return ResourceManager.GetString("Options_FormName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelEnableFastShortcuts() As String
            Get
                Return ResourceManager.GetString("Options_LabelEnableFastShortcuts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelFastShortcutForAll() As String
            Get
                Return ResourceManager.GetString("Options_LabelFastShortcutForAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelFolder1Shortcut() As String
            Get
                Return ResourceManager.GetString("Options_LabelFolder1Shortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelFolder2Shortcut() As String
            Get
                Return ResourceManager.GetString("Options_LabelFolder2Shortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelFolder3Shortcut() As String
            Get
                Return ResourceManager.GetString("Options_LabelFolder3Shortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelGotoShortcut() As String
            Get
                Return ResourceManager.GetString("Options_LabelGotoShortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelLanguage() As String
            Get
                Return ResourceManager.GetString("Options_LabelLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelLicense() As String
            Get
                Return ResourceManager.GetString("Options_LabelLicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelMail() As String
            Get
                Return ResourceManager.GetString("Options_LabelMail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelMoveShortcut() As String
            Get
                Return ResourceManager.GetString("Options_LabelMoveShortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelSearch() As String
            Get
                Return ResourceManager.GetString("Options_LabelSearch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelShortcuts() As String
            Get
                Return ResourceManager.GetString("Options_LabelShortcuts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LabelUndoShortcut() As String
            Get
                Return ResourceManager.GetString("Options_LabelUndoShortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LanguageTab() As String
            Get
                Return ResourceManager.GetString("Options_LanguageTab", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_ButtonEnterNewLicense() As String
            Get
                Return ResourceManager.GetString("Options_License_ButtonEnterNewLicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_ButtonGetALicense() As String
            Get
                Return ResourceManager.GetString("Options_License_ButtonGetALicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_ButtonRemoveLicense() As String
            Get
                Return ResourceManager.GetString("Options_License_ButtonRemoveLicense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_KeyNotValid() As String
            Get
                Return ResourceManager.GetString("Options_License_KeyNotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_LinkToLicenseShop() As String
            Get
                Return ResourceManager.GetString("Options_License_LinkToLicenseShop", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_MsgBoxTitleEnterKey() As String
            Get
                Return ResourceManager.GetString("Options_License_MsgBoxTitleEnterKey", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_NotValid() As String
            Get
                Return ResourceManager.GetString("Options_License_NotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_PleaseEnterKey() As String
            Get
                Return ResourceManager.GetString("Options_License_PleaseEnterKey", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_ProductID() As String
            Get
                Return ResourceManager.GetString("Options_License_ProductID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_ProductIDNotValid() As String
            Get
                Return ResourceManager.GetString("Options_License_ProductIDNotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_ReallyRemoveKey() As String
            Get
                Return ResourceManager.GetString("Options_License_ReallyRemoveKey", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_SerialNo() As String
            Get
                Return ResourceManager.GetString("Options_License_SerialNo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_License_SerialNoNotValid() As String
            Get
                Return ResourceManager.GetString("Options_License_SerialNoNotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LicenseTab() As String
            Get
                Return ResourceManager.GetString("Options_LicenseTab", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_LinkPayPal() As String
            Get
                Return ResourceManager.GetString("Options_LinkPayPal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_PayPalButtonBuy() As String
            Get
                Return ResourceManager.GetString("Options_PayPalButtonBuy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshCount_1() As String
            Get
                Return ResourceManager.GetString("Options_RefreshCount_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshCount_1_Plural() As String
            Get
                Return ResourceManager.GetString("Options_RefreshCount_1_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshCount_2() As String
            Get
                Return ResourceManager.GetString("Options_RefreshCount_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshCount_2_Plural() As String
            Get
                Return ResourceManager.GetString("Options_RefreshCount_2_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshCount_3() As String
            Get
                Return ResourceManager.GetString("Options_RefreshCount_3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshCount_3_Plural() As String
            Get
                Return ResourceManager.GetString("Options_RefreshCount_3_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshCountResetted() As String
            Get
                Return ResourceManager.GetString("Options_RefreshCountResetted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshLabel() As String
            Get
                Return ResourceManager.GetString("Options_RefreshLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_RefreshResetStatistics() As String
            Get
                Return ResourceManager.GetString("Options_RefreshResetStatistics", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_TabPageAbout_Title() As String
            Get
                Return ResourceManager.GetString("Options_TabPageAbout_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_TabPageMail_Title() As String
            Get
                Return ResourceManager.GetString("Options_TabPageMail_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_TabPageRefresh_Title() As String
            Get
                Return ResourceManager.GetString("Options_TabPageRefresh_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_TabPageSearch_Title() As String
            Get
                Return ResourceManager.GetString("Options_TabPageSearch_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Options_TabPageShortcuts_Title() As String
            Get
                Return ResourceManager.GetString("Options_TabPageShortcuts_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OrganizeFolders_FormName() As String
            Get
                Return ResourceManager.GetString("OrganizeFolders_FormName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_About() As String
            Get
                Return ResourceManager.GetString("Ribbon_About", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_About_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_About_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_About_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_About_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_FolderToFileAfterSending() As String
            Get
                Return ResourceManager.GetString("Ribbon_FolderToFileAfterSending", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_FolderToFileAfterSending_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_FolderToFileAfterSending_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_FolderToFileAfterSending_Screentip_FolderChoose() As String
            Get
                Return ResourceManager.GetString("Ribbon_FolderToFileAfterSending_Screentip_FolderChoose", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_FolderToFileAfterSending_Selected() As String
            Get
                Return ResourceManager.GetString("Ribbon_FolderToFileAfterSending_Selected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_FolderToFileAfterSending_Selected_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_FolderToFileAfterSending_Selected_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_FolderToFileAfterSending_Selected_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_FolderToFileAfterSending_Selected_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_FolderToFileAfterSending_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_FolderToFileAfterSending_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_GoToFolder() As String
            Get
                Return ResourceManager.GetString("Ribbon_GoToFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_GoToFolder_Loading() As String
            Get
                Return ResourceManager.GetString("Ribbon_GoToFolder_Loading", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_GoToFolder_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_GoToFolder_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_GoToFolder_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_GoToFolder_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_InlineResponse_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_InlineResponse_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_License() As String
            Get
                Return ResourceManager.GetString("Ribbon_License", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_License_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_License_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_License_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_License_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Limitation_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Limitation_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Limitation_Screentip_Plural() As String
            Get
                Return ResourceManager.GetString("Ribbon_Limitation_Screentip_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Limitation_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Limitation_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Log() As String
            Get
                Return ResourceManager.GetString("Ribbon_Log", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Log_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Log_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Log_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Log_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_More() As String
            Get
                Return ResourceManager.GetString("Ribbon_More", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_More_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_More_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_More_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_More_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Loading() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Loading", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Plural() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Screentip_Plural() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Screentip_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Screentip_Read_Inspector() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Screentip_Read_Inspector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Supertip_Plural() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Supertip_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveMail_Supertip_Read_Inspector() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveMail_Supertip_Read_Inspector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_MoveToFolder() As String
            Get
                Return ResourceManager.GetString("Ribbon_MoveToFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_NoSuggestionAvailable() As String
            Get
                Return ResourceManager.GetString("Ribbon_NoSuggestionAvailable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Options() As String
            Get
                Return ResourceManager.GetString("Ribbon_Options", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Options_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Options_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Options_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Options_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_OrganizeFolders() As String
            Get
                Return ResourceManager.GetString("Ribbon_OrganizeFolders", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_OrganizeFolders_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_OrganizeFolders_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_OrganizeFolders_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_OrganizeFolders_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_ReadMessage_MoveMail() As String
            Get
                Return ResourceManager.GetString("Ribbon_ReadMessage_MoveMail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Refresh() As String
            Get
                Return ResourceManager.GetString("Ribbon_Refresh", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Refresh_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Refresh_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Refresh_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Refresh_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Refreshing() As String
            Get
                Return ResourceManager.GetString("Ribbon_Refreshing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Refreshing_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Refreshing_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Refreshing_Supertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Refreshing_Supertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Shortcut() As String
            Get
                Return ResourceManager.GetString("Ribbon_Shortcut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Stores() As String
            Get
                Return ResourceManager.GetString("Ribbon_Stores", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_StoresScreentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_StoresScreentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_StoresSupertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_StoresSupertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Undo() As String
            Get
                Return ResourceManager.GetString("Ribbon_Undo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Undo_Screentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_Undo_Screentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Undo_Screentip_NoUndo() As String
            Get
                Return ResourceManager.GetString("Ribbon_Undo_Screentip_NoUndo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Undo_Screentip_Plural() As String
            Get
                Return ResourceManager.GetString("Ribbon_Undo_Screentip_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Undo_Supertip_NoUndo() As String
            Get
                Return ResourceManager.GetString("Ribbon_Undo_Supertip_NoUndo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_Update() As String
            Get
                Return ResourceManager.GetString("Ribbon_Update", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_UpdateCheckForUpdate() As String
            Get
                Return ResourceManager.GetString("Ribbon_UpdateCheckForUpdate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_UpdateScreentip() As String
            Get
                Return ResourceManager.GetString("Ribbon_UpdateScreentip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ribbon_UpdateSupertip() As String
            Get
                Return ResourceManager.GetString("Ribbon_UpdateSupertip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Shortcut_Alt() As String
            Get
                Return ResourceManager.GetString("Shortcut_Alt", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Shortcut_Connector() As String
            Get
                Return ResourceManager.GetString("Shortcut_Connector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Shortcut_Ctrl() As String
            Get
                Return ResourceManager.GetString("Shortcut_Ctrl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Shortcut_Shift() As String
            Get
                Return ResourceManager.GetString("Shortcut_Shift", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_ColumnHeaderLocalFileName() As String
            Get
                Return ResourceManager.GetString("Store_ColumnHeaderLocalFileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_ColumnHeaderStoreName() As String
            Get
                Return ResourceManager.GetString("Store_ColumnHeaderStoreName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_Error_Loading() As String
            Get
                Return ResourceManager.GetString("Store_Error_Loading", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_FormMainText() As String
            Get
                Return ResourceManager.GetString("Store_FormMainText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_FormOpenNotPossible() As String
            Get
                Return ResourceManager.GetString("Store_FormOpenNotPossible", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_FormStartText() As String
            Get
                Return ResourceManager.GetString("Store_FormStartText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_LoadingWarning() As String
            Get
                Return ResourceManager.GetString("Store_LoadingWarning", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_OneMailboxSelect() As String
            Get
                Return ResourceManager.GetString("Store_OneMailboxSelect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_StorePathNone() As String
            Get
                Return ResourceManager.GetString("Store_StorePathNone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Store_Title() As String
            Get
                Return ResourceManager.GetString("Store_Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartup1() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartup1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartup1_Plural() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartup1_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartup2() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartup2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartup2_Plural() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartup2_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartupDisableFeaturesActive1() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartupDisableFeaturesActive1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartupDisableFeaturesActive1_Plural() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartupDisableFeaturesActive1_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartupDisableFeaturesActive2() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartupDisableFeaturesActive2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartupDisableFeaturesActive2_Plural() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartupDisableFeaturesActive2_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartupDisableFeaturesNotice() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartupDisableFeaturesNotice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_LicenseStartupDisableFeaturesNotice_Plural() As String
            Get
                Return ResourceManager.GetString("ThisAddin_LicenseStartupDisableFeaturesNotice_Plural", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_StartupMessage() As String
            Get
                Return ResourceManager.GetString("ThisAddin_StartupMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisAddin_StartupMessage_old() As String
            Get
                Return ResourceManager.GetString("ThisAddin_StartupMessage_old", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_DownloadLink() As String
            Get
                Return ResourceManager.GetString("Update_DownloadLink", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_ErrorCheck() As String
            Get
                Return ResourceManager.GetString("Update_ErrorCheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_Found() As String
            Get
                Return ResourceManager.GetString("Update_Found", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_MsgBoxTitle() As String
            Get
                Return ResourceManager.GetString("Update_MsgBoxTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_NotAvailable() As String
            Get
                Return ResourceManager.GetString("Update_NotAvailable", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
