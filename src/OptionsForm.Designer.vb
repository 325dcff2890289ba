<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm))
        Me.TabControlOptions = New System.Windows.Forms.TabControl()
        Me.TabPageRefresh = New System.Windows.Forms.TabPage()
        Me.ButtonResetStatistics = New System.Windows.Forms.Button()
        Me.LabelFolderRefreshTime = New System.Windows.Forms.Label()
        Me.CheckBoxRefreshChangeFolder = New System.Windows.Forms.CheckBox()
        Me.ComboBoxRefreshMinutesChooser = New System.Windows.Forms.ComboBox()
        Me.CheckBoxRefreshMinutes = New System.Windows.Forms.CheckBox()
        Me.LabelRefresh = New System.Windows.Forms.Label()
        Me.TabPageShortcuts = New System.Windows.Forms.TabPage()
        Me.CheckBoxShortcutFolder3 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShortcutFolder2 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShortcutFolder1 = New System.Windows.Forms.CheckBox()
        Me.LabelTabShortcuts = New System.Windows.Forms.Label()
        Me.CheckBoxShortcutUndo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShortcutMove = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShortcutGoto = New System.Windows.Forms.CheckBox()
        Me.TabPageSearch = New System.Windows.Forms.TabPage()
        Me.LabelFastShortcutForAll = New System.Windows.Forms.Label()
        Me.LabelEnableFastShortcuts = New System.Windows.Forms.Label()
        Me.CheckBoxEnableFastShortcuts = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSearchFastShortcutForAll = New System.Windows.Forms.CheckBox()
        Me.LabelTabSearch = New System.Windows.Forms.Label()
        Me.CheckBoxSearchExact = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCompletePath = New System.Windows.Forms.CheckBox()
        Me.TabPageMail = New System.Windows.Forms.TabPage()
        Me.ButtonResetPredictions = New System.Windows.Forms.Button()
        Me.CheckBoxExcludeStandardFolders = New System.Windows.Forms.CheckBox()
        Me.CheckBoxMailPrediction = New System.Windows.Forms.CheckBox()
        Me.LabelSendExplanation = New System.Windows.Forms.Label()
        Me.CheckBoxMailUnread = New System.Windows.Forms.CheckBox()
        Me.LabelMail = New System.Windows.Forms.Label()
        Me.CheckBoxMailSent = New System.Windows.Forms.CheckBox()
        Me.TabPageLanguage = New System.Windows.Forms.TabPage()
        Me.ComboBoxLanguage = New System.Windows.Forms.ComboBox()
        Me.LabelLanguage = New System.Windows.Forms.Label()
        Me.TabPageLicense = New System.Windows.Forms.TabPage()
        Me.PanelCurrentLisence = New System.Windows.Forms.Panel()
        Me.TextBoxLicenseSerialID = New System.Windows.Forms.TextBox()
        Me.TextBoxLicenseProductID = New System.Windows.Forms.TextBox()
        Me.TextBoxLicenseValid = New System.Windows.Forms.TextBox()
        Me.LabelLicenseSerialNo = New System.Windows.Forms.Label()
        Me.LabelLicenseProductID = New System.Windows.Forms.Label()
        Me.LabelLicenseValid = New System.Windows.Forms.Label()
        Me.PanelLicenseButtons = New System.Windows.Forms.Panel()
        Me.ButtonLicenseEnterRemove = New System.Windows.Forms.Button()
        Me.ButtonLicenseGet = New System.Windows.Forms.Button()
        Me.PanelLicenseTop = New System.Windows.Forms.Panel()
        Me.LabelLicense = New System.Windows.Forms.Label()
        Me.TabPageAbout = New System.Windows.Forms.TabPage()
        Me.RichTextBoxAbout = New System.Windows.Forms.RichTextBox()
        Me.ButtonSupport = New System.Windows.Forms.Button()
        Me.TabControlOptions.SuspendLayout()
        Me.TabPageRefresh.SuspendLayout()
        Me.TabPageShortcuts.SuspendLayout()
        Me.TabPageSearch.SuspendLayout()
        Me.TabPageMail.SuspendLayout()
        Me.TabPageLanguage.SuspendLayout()
        Me.TabPageLicense.SuspendLayout()
        Me.PanelCurrentLisence.SuspendLayout()
        Me.PanelLicenseButtons.SuspendLayout()
        Me.PanelLicenseTop.SuspendLayout()
        Me.TabPageAbout.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlOptions
        '
        Me.TabControlOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControlOptions.Controls.Add(Me.TabPageRefresh)
        Me.TabControlOptions.Controls.Add(Me.TabPageShortcuts)
        Me.TabControlOptions.Controls.Add(Me.TabPageSearch)
        Me.TabControlOptions.Controls.Add(Me.TabPageMail)
        Me.TabControlOptions.Controls.Add(Me.TabPageLanguage)
        Me.TabControlOptions.Controls.Add(Me.TabPageLicense)
        Me.TabControlOptions.Controls.Add(Me.TabPageAbout)
        Me.TabControlOptions.Location = New System.Drawing.Point(12, 12)
        Me.TabControlOptions.Name = "TabControlOptions"
        Me.TabControlOptions.Padding = New System.Drawing.Point(15, 3)
        Me.TabControlOptions.SelectedIndex = 0
        Me.TabControlOptions.Size = New System.Drawing.Size(674, 328)
        Me.TabControlOptions.TabIndex = 0
        '
        'TabPageRefresh
        '
        Me.TabPageRefresh.Controls.Add(Me.ButtonResetStatistics)
        Me.TabPageRefresh.Controls.Add(Me.LabelFolderRefreshTime)
        Me.TabPageRefresh.Controls.Add(Me.CheckBoxRefreshChangeFolder)
        Me.TabPageRefresh.Controls.Add(Me.ComboBoxRefreshMinutesChooser)
        Me.TabPageRefresh.Controls.Add(Me.CheckBoxRefreshMinutes)
        Me.TabPageRefresh.Controls.Add(Me.LabelRefresh)
        Me.TabPageRefresh.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRefresh.Name = "TabPageRefresh"
        Me.TabPageRefresh.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRefresh.Size = New System.Drawing.Size(666, 302)
        Me.TabPageRefresh.TabIndex = 0
        Me.TabPageRefresh.Text = "Automated refreshing"
        Me.TabPageRefresh.UseVisualStyleBackColor = True
        '
        'ButtonResetStatistics
        '
        Me.ButtonResetStatistics.Location = New System.Drawing.Point(539, 252)
        Me.ButtonResetStatistics.Name = "ButtonResetStatistics"
        Me.ButtonResetStatistics.Size = New System.Drawing.Size(121, 42)
        Me.ButtonResetStatistics.TabIndex = 6
        Me.ButtonResetStatistics.Text = "ButtonReset"
        Me.ButtonResetStatistics.UseVisualStyleBackColor = True
        '
        'LabelFolderRefreshTime
        '
        Me.LabelFolderRefreshTime.Location = New System.Drawing.Point(6, 252)
        Me.LabelFolderRefreshTime.Name = "LabelFolderRefreshTime"
        Me.LabelFolderRefreshTime.Size = New System.Drawing.Size(518, 44)
        Me.LabelFolderRefreshTime.TabIndex = 5
        Me.LabelFolderRefreshTime.Text = "During this session, the folder list has been refreshed {0} time(s), the average " & _
            "time for refreshing is {1} milliseconds." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CheckBoxRefreshChangeFolder
        '
        Me.CheckBoxRefreshChangeFolder.AutoSize = True
        Me.CheckBoxRefreshChangeFolder.Location = New System.Drawing.Point(3, 117)
        Me.CheckBoxRefreshChangeFolder.Name = "CheckBoxRefreshChangeFolder"
        Me.CheckBoxRefreshChangeFolder.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.CheckBoxRefreshChangeFolder.Size = New System.Drawing.Size(346, 37)
        Me.CheckBoxRefreshChangeFolder.TabIndex = 3
        Me.CheckBoxRefreshChangeFolder.Text = "Refresh after every change of folders (add, rename, move, delete)"
        Me.CheckBoxRefreshChangeFolder.UseVisualStyleBackColor = True
        '
        'ComboBoxRefreshMinutesChooser
        '
        Me.ComboBoxRefreshMinutesChooser.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxRefreshMinutesChooser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRefreshMinutesChooser.FormattingEnabled = True
        Me.ComboBoxRefreshMinutesChooser.Location = New System.Drawing.Point(318, 82)
        Me.ComboBoxRefreshMinutesChooser.Name = "ComboBoxRefreshMinutesChooser"
        Me.ComboBoxRefreshMinutesChooser.Size = New System.Drawing.Size(47, 21)
        Me.ComboBoxRefreshMinutesChooser.TabIndex = 2
        '
        'CheckBoxRefreshMinutes
        '
        Me.CheckBoxRefreshMinutes.AutoSize = True
        Me.CheckBoxRefreshMinutes.Location = New System.Drawing.Point(3, 74)
        Me.CheckBoxRefreshMinutes.Name = "CheckBoxRefreshMinutes"
        Me.CheckBoxRefreshMinutes.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.CheckBoxRefreshMinutes.Size = New System.Drawing.Size(158, 37)
        Me.CheckBoxRefreshMinutes.TabIndex = 1
        Me.CheckBoxRefreshMinutes.Text = "Refresh every {0} minutes"
        Me.CheckBoxRefreshMinutes.UseVisualStyleBackColor = True
        '
        'LabelRefresh
        '
        Me.LabelRefresh.Location = New System.Drawing.Point(6, 13)
        Me.LabelRefresh.Name = "LabelRefresh"
        Me.LabelRefresh.Size = New System.Drawing.Size(654, 43)
        Me.LabelRefresh.TabIndex = 0
        Me.LabelRefresh.Text = resources.GetString("LabelRefresh.Text")
        '
        'TabPageShortcuts
        '
        Me.TabPageShortcuts.Controls.Add(Me.CheckBoxShortcutFolder3)
        Me.TabPageShortcuts.Controls.Add(Me.CheckBoxShortcutFolder2)
        Me.TabPageShortcuts.Controls.Add(Me.CheckBoxShortcutFolder1)
        Me.TabPageShortcuts.Controls.Add(Me.LabelTabShortcuts)
        Me.TabPageShortcuts.Controls.Add(Me.CheckBoxShortcutUndo)
        Me.TabPageShortcuts.Controls.Add(Me.CheckBoxShortcutMove)
        Me.TabPageShortcuts.Controls.Add(Me.CheckBoxShortcutGoto)
        Me.TabPageShortcuts.Location = New System.Drawing.Point(4, 22)
        Me.TabPageShortcuts.Name = "TabPageShortcuts"
        Me.TabPageShortcuts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageShortcuts.Size = New System.Drawing.Size(666, 302)
        Me.TabPageShortcuts.TabIndex = 2
        Me.TabPageShortcuts.Text = "Shortcuts"
        Me.TabPageShortcuts.UseVisualStyleBackColor = True
        '
        'CheckBoxShortcutFolder3
        '
        Me.CheckBoxShortcutFolder3.AutoSize = True
        Me.CheckBoxShortcutFolder3.Location = New System.Drawing.Point(3, 238)
        Me.CheckBoxShortcutFolder3.Name = "CheckBoxShortcutFolder3"
        Me.CheckBoxShortcutFolder3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 8)
        Me.CheckBoxShortcutFolder3.Size = New System.Drawing.Size(128, 25)
        Me.CheckBoxShortcutFolder3.TabIndex = 17
        Me.CheckBoxShortcutFolder3.Text = "Suggested Folder 3"
        Me.CheckBoxShortcutFolder3.UseVisualStyleBackColor = True
        '
        'CheckBoxShortcutFolder2
        '
        Me.CheckBoxShortcutFolder2.AutoSize = True
        Me.CheckBoxShortcutFolder2.Location = New System.Drawing.Point(3, 207)
        Me.CheckBoxShortcutFolder2.Name = "CheckBoxShortcutFolder2"
        Me.CheckBoxShortcutFolder2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 8)
        Me.CheckBoxShortcutFolder2.Size = New System.Drawing.Size(128, 25)
        Me.CheckBoxShortcutFolder2.TabIndex = 16
        Me.CheckBoxShortcutFolder2.Text = "Suggested Folder 2"
        Me.CheckBoxShortcutFolder2.UseVisualStyleBackColor = True
        '
        'CheckBoxShortcutFolder1
        '
        Me.CheckBoxShortcutFolder1.AutoSize = True
        Me.CheckBoxShortcutFolder1.Location = New System.Drawing.Point(3, 176)
        Me.CheckBoxShortcutFolder1.Name = "CheckBoxShortcutFolder1"
        Me.CheckBoxShortcutFolder1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 8)
        Me.CheckBoxShortcutFolder1.Size = New System.Drawing.Size(128, 25)
        Me.CheckBoxShortcutFolder1.TabIndex = 15
        Me.CheckBoxShortcutFolder1.Text = "Suggested Folder 1"
        Me.CheckBoxShortcutFolder1.UseVisualStyleBackColor = True
        '
        'LabelTabShortcuts
        '
        Me.LabelTabShortcuts.Location = New System.Drawing.Point(6, 14)
        Me.LabelTabShortcuts.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelTabShortcuts.Name = "LabelTabShortcuts"
        Me.LabelTabShortcuts.Size = New System.Drawing.Size(655, 58)
        Me.LabelTabShortcuts.TabIndex = 14
        Me.LabelTabShortcuts.Text = "Text"
        '
        'CheckBoxShortcutUndo
        '
        Me.CheckBoxShortcutUndo.AutoSize = True
        Me.CheckBoxShortcutUndo.Location = New System.Drawing.Point(3, 145)
        Me.CheckBoxShortcutUndo.Name = "CheckBoxShortcutUndo"
        Me.CheckBoxShortcutUndo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 8)
        Me.CheckBoxShortcutUndo.Size = New System.Drawing.Size(62, 25)
        Me.CheckBoxShortcutUndo.TabIndex = 10
        Me.CheckBoxShortcutUndo.Text = "Undo"
        Me.CheckBoxShortcutUndo.UseVisualStyleBackColor = True
        '
        'CheckBoxShortcutMove
        '
        Me.CheckBoxShortcutMove.AutoSize = True
        Me.CheckBoxShortcutMove.Location = New System.Drawing.Point(3, 114)
        Me.CheckBoxShortcutMove.Name = "CheckBoxShortcutMove"
        Me.CheckBoxShortcutMove.Padding = New System.Windows.Forms.Padding(10, 0, 0, 8)
        Me.CheckBoxShortcutMove.Size = New System.Drawing.Size(139, 25)
        Me.CheckBoxShortcutMove.TabIndex = 5
        Me.CheckBoxShortcutMove.Text = "Move selected Mail(s)"
        Me.CheckBoxShortcutMove.UseVisualStyleBackColor = True
        '
        'CheckBoxShortcutGoto
        '
        Me.CheckBoxShortcutGoto.AutoSize = True
        Me.CheckBoxShortcutGoto.Location = New System.Drawing.Point(3, 83)
        Me.CheckBoxShortcutGoto.Name = "CheckBoxShortcutGoto"
        Me.CheckBoxShortcutGoto.Padding = New System.Windows.Forms.Padding(10, 0, 0, 8)
        Me.CheckBoxShortcutGoto.Size = New System.Drawing.Size(94, 25)
        Me.CheckBoxShortcutGoto.TabIndex = 0
        Me.CheckBoxShortcutGoto.Text = "Go to Folder"
        Me.CheckBoxShortcutGoto.UseVisualStyleBackColor = True
        '
        'TabPageSearch
        '
        Me.TabPageSearch.Controls.Add(Me.LabelFastShortcutForAll)
        Me.TabPageSearch.Controls.Add(Me.LabelEnableFastShortcuts)
        Me.TabPageSearch.Controls.Add(Me.CheckBoxEnableFastShortcuts)
        Me.TabPageSearch.Controls.Add(Me.CheckBoxSearchFastShortcutForAll)
        Me.TabPageSearch.Controls.Add(Me.LabelTabSearch)
        Me.TabPageSearch.Controls.Add(Me.CheckBoxSearchExact)
        Me.TabPageSearch.Controls.Add(Me.CheckBoxCompletePath)
        Me.TabPageSearch.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSearch.Name = "TabPageSearch"
        Me.TabPageSearch.Size = New System.Drawing.Size(666, 302)
        Me.TabPageSearch.TabIndex = 3
        Me.TabPageSearch.Text = "TabPageSearch"
        Me.TabPageSearch.UseVisualStyleBackColor = True
        '
        'LabelFastShortcutForAll
        '
        Me.LabelFastShortcutForAll.Location = New System.Drawing.Point(41, 217)
        Me.LabelFastShortcutForAll.Name = "LabelFastShortcutForAll"
        Me.LabelFastShortcutForAll.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.LabelFastShortcutForAll.Size = New System.Drawing.Size(622, 49)
        Me.LabelFastShortcutForAll.TabIndex = 21
        Me.LabelFastShortcutForAll.Text = "LabelFastShortcutForAll LabelFastShortcutForAll LabelFastShortcutForAll LabelFast" & _
            "ShortcutForAll "
        '
        'LabelEnableFastShortcuts
        '
        Me.LabelEnableFastShortcuts.Location = New System.Drawing.Point(19, 149)
        Me.LabelEnableFastShortcuts.Name = "LabelEnableFastShortcuts"
        Me.LabelEnableFastShortcuts.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.LabelEnableFastShortcuts.Size = New System.Drawing.Size(644, 43)
        Me.LabelEnableFastShortcuts.TabIndex = 20
        Me.LabelEnableFastShortcuts.Text = "LabelEnableFastShortcuts LabelEnableFastShortcuts LabelEnableFastShortcuts LabelE" & _
            "nableFastShortcuts LabelEnableFastShortcuts "
        '
        'CheckBoxEnableFastShortcuts
        '
        Me.CheckBoxEnableFastShortcuts.AutoSize = True
        Me.CheckBoxEnableFastShortcuts.Location = New System.Drawing.Point(3, 127)
        Me.CheckBoxEnableFastShortcuts.Name = "CheckBoxEnableFastShortcuts"
        Me.CheckBoxEnableFastShortcuts.Padding = New System.Windows.Forms.Padding(10, 5, 0, 5)
        Me.CheckBoxEnableFastShortcuts.Size = New System.Drawing.Size(183, 27)
        Me.CheckBoxEnableFastShortcuts.TabIndex = 17
        Me.CheckBoxEnableFastShortcuts.Text = "CheckBoxEnableFastShortcuts"
        Me.CheckBoxEnableFastShortcuts.UseVisualStyleBackColor = True
        '
        'CheckBoxSearchFastShortcutForAll
        '
        Me.CheckBoxSearchFastShortcutForAll.AutoSize = True
        Me.CheckBoxSearchFastShortcutForAll.Location = New System.Drawing.Point(25, 195)
        Me.CheckBoxSearchFastShortcutForAll.Name = "CheckBoxSearchFastShortcutForAll"
        Me.CheckBoxSearchFastShortcutForAll.Padding = New System.Windows.Forms.Padding(10, 5, 0, 5)
        Me.CheckBoxSearchFastShortcutForAll.Size = New System.Drawing.Size(205, 27)
        Me.CheckBoxSearchFastShortcutForAll.TabIndex = 16
        Me.CheckBoxSearchFastShortcutForAll.Text = "CheckBoxSearchFastShortcutForAll"
        Me.CheckBoxSearchFastShortcutForAll.UseVisualStyleBackColor = True
        '
        'LabelTabSearch
        '
        Me.LabelTabSearch.Location = New System.Drawing.Point(6, 14)
        Me.LabelTabSearch.Name = "LabelTabSearch"
        Me.LabelTabSearch.Size = New System.Drawing.Size(657, 31)
        Me.LabelTabSearch.TabIndex = 15
        Me.LabelTabSearch.Text = "Text"
        '
        'CheckBoxSearchExact
        '
        Me.CheckBoxSearchExact.AutoSize = True
        Me.CheckBoxSearchExact.Location = New System.Drawing.Point(3, 94)
        Me.CheckBoxSearchExact.Name = "CheckBoxSearchExact"
        Me.CheckBoxSearchExact.Padding = New System.Windows.Forms.Padding(10, 5, 0, 5)
        Me.CheckBoxSearchExact.Size = New System.Drawing.Size(187, 27)
        Me.CheckBoxSearchExact.TabIndex = 1
        Me.CheckBoxSearchExact.Text = "Search only the exact keywords"
        Me.CheckBoxSearchExact.UseVisualStyleBackColor = True
        '
        'CheckBoxCompletePath
        '
        Me.CheckBoxCompletePath.AutoSize = True
        Me.CheckBoxCompletePath.Location = New System.Drawing.Point(3, 61)
        Me.CheckBoxCompletePath.Name = "CheckBoxCompletePath"
        Me.CheckBoxCompletePath.Padding = New System.Windows.Forms.Padding(10, 5, 0, 5)
        Me.CheckBoxCompletePath.Size = New System.Drawing.Size(216, 27)
        Me.CheckBoxCompletePath.TabIndex = 0
        Me.CheckBoxCompletePath.Text = "Include complete folder path in search"
        Me.CheckBoxCompletePath.UseVisualStyleBackColor = True
        '
        'TabPageMail
        '
        Me.TabPageMail.Controls.Add(Me.ButtonResetPredictions)
        Me.TabPageMail.Controls.Add(Me.CheckBoxExcludeStandardFolders)
        Me.TabPageMail.Controls.Add(Me.CheckBoxMailPrediction)
        Me.TabPageMail.Controls.Add(Me.LabelSendExplanation)
        Me.TabPageMail.Controls.Add(Me.CheckBoxMailUnread)
        Me.TabPageMail.Controls.Add(Me.LabelMail)
        Me.TabPageMail.Controls.Add(Me.CheckBoxMailSent)
        Me.TabPageMail.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMail.Name = "TabPageMail"
        Me.TabPageMail.Size = New System.Drawing.Size(666, 302)
        Me.TabPageMail.TabIndex = 4
        Me.TabPageMail.Text = "TabPageMail"
        Me.TabPageMail.UseVisualStyleBackColor = True
        '
        'ButtonResetPredictions
        '
        Me.ButtonResetPredictions.Location = New System.Drawing.Point(435, 140)
        Me.ButtonResetPredictions.Name = "ButtonResetPredictions"
        Me.ButtonResetPredictions.Size = New System.Drawing.Size(218, 42)
        Me.ButtonResetPredictions.TabIndex = 22
        Me.ButtonResetPredictions.Text = "Reset Mail Prediction"
        Me.ButtonResetPredictions.UseVisualStyleBackColor = True
        '
        'CheckBoxExcludeStandardFolders
        '
        Me.CheckBoxExcludeStandardFolders.AutoSize = True
        Me.CheckBoxExcludeStandardFolders.Location = New System.Drawing.Point(32, 185)
        Me.CheckBoxExcludeStandardFolders.Name = "CheckBoxExcludeStandardFolders"
        Me.CheckBoxExcludeStandardFolders.Padding = New System.Windows.Forms.Padding(10, 5, 0, 5)
        Me.CheckBoxExcludeStandardFolders.Size = New System.Drawing.Size(200, 27)
        Me.CheckBoxExcludeStandardFolders.TabIndex = 21
        Me.CheckBoxExcludeStandardFolders.Text = "CheckBoxExcludeStandardFolders"
        Me.CheckBoxExcludeStandardFolders.UseVisualStyleBackColor = True
        '
        'CheckBoxMailPrediction
        '
        Me.CheckBoxMailPrediction.AutoSize = True
        Me.CheckBoxMailPrediction.Location = New System.Drawing.Point(3, 142)
        Me.CheckBoxMailPrediction.Name = "CheckBoxMailPrediction"
        Me.CheckBoxMailPrediction.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.CheckBoxMailPrediction.Size = New System.Drawing.Size(151, 37)
        Me.CheckBoxMailPrediction.TabIndex = 20
        Me.CheckBoxMailPrediction.Text = "CheckBoxMailPrediction"
        Me.CheckBoxMailPrediction.UseVisualStyleBackColor = True
        '
        'LabelSendExplanation
        '
        Me.LabelSendExplanation.AutoSize = True
        Me.LabelSendExplanation.Location = New System.Drawing.Point(29, 83)
        Me.LabelSendExplanation.Name = "LabelSendExplanation"
        Me.LabelSendExplanation.Size = New System.Drawing.Size(113, 13)
        Me.LabelSendExplanation.TabIndex = 19
        Me.LabelSendExplanation.Text = "LabelSendExplanation"
        '
        'CheckBoxMailUnread
        '
        Me.CheckBoxMailUnread.AutoSize = True
        Me.CheckBoxMailUnread.Location = New System.Drawing.Point(3, 99)
        Me.CheckBoxMailUnread.Name = "CheckBoxMailUnread"
        Me.CheckBoxMailUnread.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.CheckBoxMailUnread.Size = New System.Drawing.Size(139, 37)
        Me.CheckBoxMailUnread.TabIndex = 1
        Me.CheckBoxMailUnread.Text = "CheckBoxMailUnread"
        Me.CheckBoxMailUnread.UseVisualStyleBackColor = True
        '
        'LabelMail
        '
        Me.LabelMail.Location = New System.Drawing.Point(6, 14)
        Me.LabelMail.Name = "LabelMail"
        Me.LabelMail.Size = New System.Drawing.Size(647, 39)
        Me.LabelMail.TabIndex = 17
        Me.LabelMail.Text = "Text"
        '
        'CheckBoxMailSent
        '
        Me.CheckBoxMailSent.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxMailSent.Location = New System.Drawing.Point(3, 56)
        Me.CheckBoxMailSent.Name = "CheckBoxMailSent"
        Me.CheckBoxMailSent.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.CheckBoxMailSent.Size = New System.Drawing.Size(650, 37)
        Me.CheckBoxMailSent.TabIndex = 0
        Me.CheckBoxMailSent.Text = "When writing a new mail, you can choose the folder to file the mail."
        Me.CheckBoxMailSent.UseVisualStyleBackColor = False
        '
        'TabPageLanguage
        '
        Me.TabPageLanguage.Controls.Add(Me.ComboBoxLanguage)
        Me.TabPageLanguage.Controls.Add(Me.LabelLanguage)
        Me.TabPageLanguage.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLanguage.Name = "TabPageLanguage"
        Me.TabPageLanguage.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageLanguage.Size = New System.Drawing.Size(666, 302)
        Me.TabPageLanguage.TabIndex = 5
        Me.TabPageLanguage.Text = "Language"
        Me.TabPageLanguage.UseVisualStyleBackColor = True
        '
        'ComboBoxLanguage
        '
        Me.ComboBoxLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLanguage.FormattingEnabled = True
        Me.ComboBoxLanguage.Location = New System.Drawing.Point(9, 59)
        Me.ComboBoxLanguage.Name = "ComboBoxLanguage"
        Me.ComboBoxLanguage.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxLanguage.TabIndex = 19
        '
        'LabelLanguage
        '
        Me.LabelLanguage.Location = New System.Drawing.Point(6, 14)
        Me.LabelLanguage.Name = "LabelLanguage"
        Me.LabelLanguage.Size = New System.Drawing.Size(654, 42)
        Me.LabelLanguage.TabIndex = 18
        Me.LabelLanguage.Text = "Text"
        '
        'TabPageLicense
        '
        Me.TabPageLicense.Controls.Add(Me.PanelCurrentLisence)
        Me.TabPageLicense.Controls.Add(Me.PanelLicenseButtons)
        Me.TabPageLicense.Controls.Add(Me.PanelLicenseTop)
        Me.TabPageLicense.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLicense.Margin = New System.Windows.Forms.Padding(10)
        Me.TabPageLicense.Name = "TabPageLicense"
        Me.TabPageLicense.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageLicense.Size = New System.Drawing.Size(666, 302)
        Me.TabPageLicense.TabIndex = 6
        Me.TabPageLicense.Text = "License"
        Me.TabPageLicense.UseVisualStyleBackColor = True
        '
        'PanelCurrentLisence
        '
        Me.PanelCurrentLisence.AutoSize = True
        Me.PanelCurrentLisence.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelCurrentLisence.Controls.Add(Me.TextBoxLicenseSerialID)
        Me.PanelCurrentLisence.Controls.Add(Me.TextBoxLicenseProductID)
        Me.PanelCurrentLisence.Controls.Add(Me.TextBoxLicenseValid)
        Me.PanelCurrentLisence.Controls.Add(Me.LabelLicenseSerialNo)
        Me.PanelCurrentLisence.Controls.Add(Me.LabelLicenseProductID)
        Me.PanelCurrentLisence.Controls.Add(Me.LabelLicenseValid)
        Me.PanelCurrentLisence.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCurrentLisence.Location = New System.Drawing.Point(3, 36)
        Me.PanelCurrentLisence.Margin = New System.Windows.Forms.Padding(10)
        Me.PanelCurrentLisence.Name = "PanelCurrentLisence"
        Me.PanelCurrentLisence.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelCurrentLisence.Size = New System.Drawing.Size(660, 201)
        Me.PanelCurrentLisence.TabIndex = 1
        '
        'TextBoxLicenseSerialID
        '
        Me.TextBoxLicenseSerialID.Location = New System.Drawing.Point(171, 95)
        Me.TextBoxLicenseSerialID.Name = "TextBoxLicenseSerialID"
        Me.TextBoxLicenseSerialID.ReadOnly = True
        Me.TextBoxLicenseSerialID.Size = New System.Drawing.Size(58, 20)
        Me.TextBoxLicenseSerialID.TabIndex = 8
        Me.TextBoxLicenseSerialID.Text = "00"
        Me.TextBoxLicenseSerialID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxLicenseProductID
        '
        Me.TextBoxLicenseProductID.Location = New System.Drawing.Point(171, 57)
        Me.TextBoxLicenseProductID.Name = "TextBoxLicenseProductID"
        Me.TextBoxLicenseProductID.ReadOnly = True
        Me.TextBoxLicenseProductID.Size = New System.Drawing.Size(58, 20)
        Me.TextBoxLicenseProductID.TabIndex = 7
        Me.TextBoxLicenseProductID.Text = "00"
        Me.TextBoxLicenseProductID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxLicenseValid
        '
        Me.TextBoxLicenseValid.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxLicenseValid.Location = New System.Drawing.Point(171, 14)
        Me.TextBoxLicenseValid.Name = "TextBoxLicenseValid"
        Me.TextBoxLicenseValid.ReadOnly = True
        Me.TextBoxLicenseValid.Size = New System.Drawing.Size(479, 24)
        Me.TextBoxLicenseValid.TabIndex = 6
        Me.TextBoxLicenseValid.Text = "TextBoxLicenseValid"
        Me.TextBoxLicenseValid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelLicenseSerialNo
        '
        Me.LabelLicenseSerialNo.AutoSize = True
        Me.LabelLicenseSerialNo.Location = New System.Drawing.Point(13, 98)
        Me.LabelLicenseSerialNo.Name = "LabelLicenseSerialNo"
        Me.LabelLicenseSerialNo.Size = New System.Drawing.Size(62, 13)
        Me.LabelLicenseSerialNo.TabIndex = 5
        Me.LabelLicenseSerialNo.Text = "LabelSerial:"
        '
        'LabelLicenseProductID
        '
        Me.LabelLicenseProductID.AutoSize = True
        Me.LabelLicenseProductID.Location = New System.Drawing.Point(13, 60)
        Me.LabelLicenseProductID.Name = "LabelLicenseProductID"
        Me.LabelLicenseProductID.Size = New System.Drawing.Size(84, 13)
        Me.LabelLicenseProductID.TabIndex = 3
        Me.LabelLicenseProductID.Text = "LabelProductID:"
        '
        'LabelLicenseValid
        '
        Me.LabelLicenseValid.AutoSize = True
        Me.LabelLicenseValid.Location = New System.Drawing.Point(13, 19)
        Me.LabelLicenseValid.Name = "LabelLicenseValid"
        Me.LabelLicenseValid.Size = New System.Drawing.Size(107, 13)
        Me.LabelLicenseValid.TabIndex = 1
        Me.LabelLicenseValid.Text = "LabelCurrentLicense:"
        '
        'PanelLicenseButtons
        '
        Me.PanelLicenseButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelLicenseButtons.Controls.Add(Me.ButtonLicenseEnterRemove)
        Me.PanelLicenseButtons.Controls.Add(Me.ButtonLicenseGet)
        Me.PanelLicenseButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelLicenseButtons.Location = New System.Drawing.Point(3, 237)
        Me.PanelLicenseButtons.Margin = New System.Windows.Forms.Padding(10)
        Me.PanelLicenseButtons.Name = "PanelLicenseButtons"
        Me.PanelLicenseButtons.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelLicenseButtons.Size = New System.Drawing.Size(660, 62)
        Me.PanelLicenseButtons.TabIndex = 2
        '
        'ButtonLicenseEnterRemove
        '
        Me.ButtonLicenseEnterRemove.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonLicenseEnterRemove.Dock = System.Windows.Forms.DockStyle.Left
        Me.ButtonLicenseEnterRemove.Location = New System.Drawing.Point(10, 10)
        Me.ButtonLicenseEnterRemove.Name = "ButtonLicenseEnterRemove"
        Me.ButtonLicenseEnterRemove.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.ButtonLicenseEnterRemove.Size = New System.Drawing.Size(200, 42)
        Me.ButtonLicenseEnterRemove.TabIndex = 9
        Me.ButtonLicenseEnterRemove.Text = "ButtonLicenseEnterRemove"
        Me.ButtonLicenseEnterRemove.UseVisualStyleBackColor = True
        '
        'ButtonLicenseGet
        '
        Me.ButtonLicenseGet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonLicenseGet.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonLicenseGet.Location = New System.Drawing.Point(450, 10)
        Me.ButtonLicenseGet.Name = "ButtonLicenseGet"
        Me.ButtonLicenseGet.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.ButtonLicenseGet.Size = New System.Drawing.Size(200, 42)
        Me.ButtonLicenseGet.TabIndex = 4
        Me.ButtonLicenseGet.Text = "ButtonLicenseGet"
        Me.ButtonLicenseGet.UseVisualStyleBackColor = True
        '
        'PanelLicenseTop
        '
        Me.PanelLicenseTop.AutoSize = True
        Me.PanelLicenseTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelLicenseTop.Controls.Add(Me.LabelLicense)
        Me.PanelLicenseTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLicenseTop.Location = New System.Drawing.Point(3, 3)
        Me.PanelLicenseTop.Margin = New System.Windows.Forms.Padding(10)
        Me.PanelLicenseTop.Name = "PanelLicenseTop"
        Me.PanelLicenseTop.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelLicenseTop.Size = New System.Drawing.Size(660, 33)
        Me.PanelLicenseTop.TabIndex = 0
        '
        'LabelLicense
        '
        Me.LabelLicense.AutoSize = True
        Me.LabelLicense.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelLicense.Location = New System.Drawing.Point(10, 10)
        Me.LabelLicense.Name = "LabelLicense"
        Me.LabelLicense.Size = New System.Drawing.Size(70, 13)
        Me.LabelLicense.TabIndex = 0
        Me.LabelLicense.Text = "LabelLicense"
        '
        'TabPageAbout
        '
        Me.TabPageAbout.Controls.Add(Me.RichTextBoxAbout)
        Me.TabPageAbout.Controls.Add(Me.ButtonSupport)
        Me.TabPageAbout.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAbout.Name = "TabPageAbout"
        Me.TabPageAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAbout.Size = New System.Drawing.Size(666, 302)
        Me.TabPageAbout.TabIndex = 1
        Me.TabPageAbout.Text = "About"
        Me.TabPageAbout.UseVisualStyleBackColor = True
        '
        'RichTextBoxAbout
        '
        Me.RichTextBoxAbout.Location = New System.Drawing.Point(6, 6)
        Me.RichTextBoxAbout.Name = "RichTextBoxAbout"
        Me.RichTextBoxAbout.Size = New System.Drawing.Size(654, 242)
        Me.RichTextBoxAbout.TabIndex = 2
        Me.RichTextBoxAbout.Text = ""
        '
        'ButtonSupport
        '
        Me.ButtonSupport.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonSupport.Location = New System.Drawing.Point(432, 254)
        Me.ButtonSupport.Name = "ButtonSupport"
        Me.ButtonSupport.Size = New System.Drawing.Size(228, 42)
        Me.ButtonSupport.TabIndex = 0
        Me.ButtonSupport.Text = "PayPal"
        Me.ButtonSupport.UseVisualStyleBackColor = True
        '
        'OptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(698, 352)
        Me.Controls.Add(Me.TabControlOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OptionsForm"
        Me.TabControlOptions.ResumeLayout(False)
        Me.TabPageRefresh.ResumeLayout(False)
        Me.TabPageRefresh.PerformLayout()
        Me.TabPageShortcuts.ResumeLayout(False)
        Me.TabPageShortcuts.PerformLayout()
        Me.TabPageSearch.ResumeLayout(False)
        Me.TabPageSearch.PerformLayout()
        Me.TabPageMail.ResumeLayout(False)
        Me.TabPageMail.PerformLayout()
        Me.TabPageLanguage.ResumeLayout(False)
        Me.TabPageLicense.ResumeLayout(False)
        Me.TabPageLicense.PerformLayout()
        Me.PanelCurrentLisence.ResumeLayout(False)
        Me.PanelCurrentLisence.PerformLayout()
        Me.PanelLicenseButtons.ResumeLayout(False)
        Me.PanelLicenseTop.ResumeLayout(False)
        Me.PanelLicenseTop.PerformLayout()
        Me.TabPageAbout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlOptions As System.Windows.Forms.TabControl
    Friend WithEvents TabPageRefresh As System.Windows.Forms.TabPage
    Friend WithEvents LabelRefresh As System.Windows.Forms.Label
    Friend WithEvents TabPageAbout As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxRefreshChangeFolder As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxRefreshMinutesChooser As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxRefreshMinutes As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonSupport As System.Windows.Forms.Button
    Friend WithEvents RichTextBoxAbout As System.Windows.Forms.RichTextBox
    Friend WithEvents LabelFolderRefreshTime As System.Windows.Forms.Label
    Friend WithEvents ButtonResetStatistics As System.Windows.Forms.Button
    Friend WithEvents TabPageShortcuts As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSearch As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxShortcutGoto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShortcutMove As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShortcutUndo As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTabShortcuts As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSearchExact As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCompletePath As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTabSearch As System.Windows.Forms.Label
    Friend WithEvents TabPageMail As System.Windows.Forms.TabPage
    Friend WithEvents LabelMail As System.Windows.Forms.Label
    Friend WithEvents CheckBoxMailSent As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMailUnread As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSendExplanation As System.Windows.Forms.Label
    Friend WithEvents CheckBoxShortcutFolder1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShortcutFolder3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShortcutFolder2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSearchFastShortcutForAll As CheckBox
    Friend WithEvents CheckBoxEnableFastShortcuts As CheckBox
    Friend WithEvents LabelFastShortcutForAll As Label
    Friend WithEvents LabelEnableFastShortcuts As Label
    Friend WithEvents CheckBoxMailPrediction As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxExcludeStandardFolders As CheckBox
    Friend WithEvents ButtonResetPredictions As System.Windows.Forms.Button
    Friend WithEvents TabPageLanguage As System.Windows.Forms.TabPage
    Friend WithEvents ComboBoxLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents LabelLanguage As System.Windows.Forms.Label
    Friend WithEvents TabPageLicense As System.Windows.Forms.TabPage
    Friend WithEvents PanelLicenseTop As System.Windows.Forms.Panel
    Friend WithEvents LabelLicense As System.Windows.Forms.Label
    Friend WithEvents PanelCurrentLisence As System.Windows.Forms.Panel
    Friend WithEvents PanelLicenseButtons As System.Windows.Forms.Panel
    Friend WithEvents ButtonLicenseGet As System.Windows.Forms.Button
    Friend WithEvents TextBoxLicenseSerialID As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLicenseProductID As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLicenseValid As System.Windows.Forms.TextBox
    Friend WithEvents LabelLicenseSerialNo As System.Windows.Forms.Label
    Friend WithEvents LabelLicenseProductID As System.Windows.Forms.Label
    Friend WithEvents LabelLicenseValid As System.Windows.Forms.Label
    Friend WithEvents ButtonLicenseEnterRemove As System.Windows.Forms.Button
End Class
