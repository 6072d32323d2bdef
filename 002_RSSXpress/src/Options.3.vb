Imports System.Windows.Forms

Partial Public Class Options
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Options))
        Me.apply = New System.Windows.Forms.Button
        Me.cancel = New System.Windows.Forms.Button
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.nbDaysNewsArchived = New System.Windows.Forms.TextBox
        Me.frequencyUpdates = New System.Windows.Forms.TextBox
        Me.timePopup = New System.Windows.Forms.TextBox
        Me.TimeBeforeNewsReadTextBox = New System.Windows.Forms.TextBox
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.TabPageParameters = New System.Windows.Forms.TabPage
        Me.ActionsGroupBox = New System.Windows.Forms.GroupBox
        Me.ActivateTheNewTabCheckBox = New System.Windows.Forms.CheckBox
        Me.ConfirmExitCheckBox = New System.Windows.Forms.CheckBox
        Me.minimizeOnClose = New System.Windows.Forms.CheckBox
        Me.NewsRemovalGroupBox = New System.Windows.Forms.GroupBox
        Me.DeleteReadNewsWhenExitingCheckBox = New System.Windows.Forms.CheckBox
        Me.lastDays = New System.Windows.Forms.Label
        Me.KeepAllNews = New System.Windows.Forms.CheckBox
        Me.KeepTheNewsOfTheLabel = New System.Windows.Forms.Label
        Me.RefreshFrequencyGroupBox = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.LanguageGroupBox = New System.Windows.Forms.GroupBox
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox
        Me.TabPageConnection = New System.Windows.Forms.TabPage
        Me.ProxySettingGroupBox = New System.Windows.Forms.GroupBox
        Me.proxyPortLabel = New System.Windows.Forms.Label
        Me.proxyAdressLabel = New System.Windows.Forms.Label
        Me.proxyPort = New System.Windows.Forms.TextBox
        Me.proxyAddress = New System.Windows.Forms.TextBox
        Me.useProxy = New System.Windows.Forms.CheckBox
        Me.TabPageAppearance = New System.Windows.Forms.TabPage
        Me.NewsPreviewGroupBox = New System.Windows.Forms.GroupBox
        Me.MoreNewsPreviewLabel = New System.Windows.Forms.LinkLabel
        Me.DefaultNewsPreviewButton = New System.Windows.Forms.Button
        Me.NewsPreviewFileLabel = New System.Windows.Forms.Label
        Me.NewsPreviewFile = New System.Windows.Forms.ComboBox
        Me.ListviewFontGroupBox = New System.Windows.Forms.GroupBox
        Me.ListviewFontButton = New System.Windows.Forms.Button
        Me.ListviewTestLabel = New System.Windows.Forms.Label
        Me.TreeviewFontGroupBox = New System.Windows.Forms.GroupBox
        Me.TreeviewFontButton = New System.Windows.Forms.Button
        Me.TreeviewTestLabel = New System.Windows.Forms.Label
        Me.TabPageNotifier = New System.Windows.Forms.TabPage
        Me.SoundNotificationGroupBox = New System.Windows.Forms.GroupBox
        Me.ChangeSoundButton = New System.Windows.Forms.Button
        Me.testSoundButton = New System.Windows.Forms.Button
        Me.FileLabel = New System.Windows.Forms.Label
        Me.soundFile = New System.Windows.Forms.TextBox
        Me.playSound = New System.Windows.Forms.CheckBox
        Me.popupNotificationGroupBox = New System.Windows.Forms.GroupBox
        Me.popupNotification = New System.Windows.Forms.CheckBox
        Me.TimeBeforeClosingLabel = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.MoreNotifiersLabel = New System.Windows.Forms.LinkLabel
        Me.TestNotifierButton = New System.Windows.Forms.Button
        Me.DefaultNotifierButton = New System.Windows.Forms.Button
        Me.NotifierFile = New System.Windows.Forms.ComboBox
        Me.FileLabel2 = New System.Windows.Forms.Label
        Me.TabPageStartup = New System.Windows.Forms.TabPage
        Me.StartupGroupBox = New System.Windows.Forms.GroupBox
        Me.checkNewVersion = New System.Windows.Forms.CheckBox
        Me.expandAllNodes = New System.Windows.Forms.CheckBox
        Me.runOnStartup = New System.Windows.Forms.CheckBox
        Me.startMinimized = New System.Windows.Forms.CheckBox
        Me.checkMsgsOnStartup = New System.Windows.Forms.CheckBox
        Me.TabPageAdvanced = New System.Windows.Forms.TabPage
        Me.AntipopupGroupBox = New System.Windows.Forms.GroupBox
        Me.ActivateAntipopup = New System.Windows.Forms.CheckBox
        Me.RefreshPriorityGroupBox = New System.Windows.Forms.GroupBox
        Me.HighestPriorityLabel = New System.Windows.Forms.Label
        Me.LowestPriorityLabel = New System.Windows.Forms.Label
        Me.RefreshPriorityTrackBar = New System.Windows.Forms.TrackBar
        Me.AnonymousStatsGroupBox = New System.Windows.Forms.GroupBox
        Me.UserStatsHelpIcon = New System.Windows.Forms.PictureBox
        Me.EnableAnonymousStats = New System.Windows.Forms.CheckBox
        Me.TimeBeforeBarkingNewsReadGroupBox = New System.Windows.Forms.GroupBox
        Me.secondsLabel = New System.Windows.Forms.Label
        Me.MouseClicksGroupBox = New System.Windows.Forms.GroupBox
        Me.Characters = New System.Windows.Forms.Label
        Me.DescriptionCharLimit = New System.Windows.Forms.TextBox
        Me.WhenDescriptionLessThan = New System.Windows.Forms.Label
        Me.OpenFullNewsClicking = New System.Windows.Forms.CheckBox
        Me.openInDefaultBrowser = New System.Windows.Forms.CheckBox
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TabPageParameters.SuspendLayout()
        Me.ActionsGroupBox.SuspendLayout()
        Me.NewsRemovalGroupBox.SuspendLayout()
        Me.RefreshFrequencyGroupBox.SuspendLayout()
        Me.LanguageGroupBox.SuspendLayout()
        Me.TabPageConnection.SuspendLayout()
        Me.ProxySettingGroupBox.SuspendLayout()
        Me.TabPageAppearance.SuspendLayout()
        Me.NewsPreviewGroupBox.SuspendLayout()
        Me.ListviewFontGroupBox.SuspendLayout()
        Me.TreeviewFontGroupBox.SuspendLayout()
        Me.TabPageNotifier.SuspendLayout()
        Me.SoundNotificationGroupBox.SuspendLayout()
        Me.popupNotificationGroupBox.SuspendLayout()
        Me.TabPageStartup.SuspendLayout()
        Me.StartupGroupBox.SuspendLayout()
        Me.TabPageAdvanced.SuspendLayout()
        Me.AntipopupGroupBox.SuspendLayout()
        Me.RefreshPriorityGroupBox.SuspendLayout()
        CType(Me.RefreshPriorityTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AnonymousStatsGroupBox.SuspendLayout()
        Me.TimeBeforeBarkingNewsReadGroupBox.SuspendLayout()
        Me.MouseClicksGroupBox.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'apply
        '
        Me.apply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.apply.Location = New System.Drawing.Point(280, 352)
        Me.apply.Name = "apply"
        Me.apply.Size = New System.Drawing.Size(64, 24)
        Me.apply.TabIndex = 6
        Me.apply.Text = "Apply"
        '
        'cancel
        '
        Me.cancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cancel.Location = New System.Drawing.Point(368, 352)
        Me.cancel.Name = "cancel"
        Me.cancel.Size = New System.Drawing.Size(64, 24)
        Me.cancel.TabIndex = 7
        Me.cancel.Text = "Cancel"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.SetIconAlignment(Me.nbDaysNewsArchived, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        '
        'nbDaysNewsArchived
        '
        Me.nbDaysNewsArchived.Location = New System.Drawing.Point(200, 56)
        Me.nbDaysNewsArchived.MaxLength = 3
        Me.nbDaysNewsArchived.Name = "nbDaysNewsArchived"
        Me.nbDaysNewsArchived.Size = New System.Drawing.Size(32, 20)
        Me.nbDaysNewsArchived.TabIndex = 14
        Me.nbDaysNewsArchived.Text = ""
        '
        'frequencyUpdates
        '
        Me.ErrorProvider1.SetIconAlignment(Me.frequencyUpdates, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.frequencyUpdates.Location = New System.Drawing.Point(24, 16)
        Me.frequencyUpdates.MaxLength = 3
        Me.frequencyUpdates.Name = "frequencyUpdates"
        Me.frequencyUpdates.Size = New System.Drawing.Size(32, 20)
        Me.frequencyUpdates.TabIndex = 11
        Me.frequencyUpdates.Text = ""
        '
        'timePopup
        '
        Me.ErrorProvider1.SetIconAlignment(Me.timePopup, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.timePopup.Location = New System.Drawing.Point(160, 44)
        Me.timePopup.MaxLength = 3
        Me.timePopup.Name = "timePopup"
        Me.timePopup.Size = New System.Drawing.Size(32, 20)
        Me.timePopup.TabIndex = 26
        Me.timePopup.Text = ""
        '
        'TimeBeforeNewsReadTextBox
        '
        Me.ErrorProvider1.SetIconAlignment(Me.TimeBeforeNewsReadTextBox, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.TimeBeforeNewsReadTextBox.Location = New System.Drawing.Point(32, 21)
        Me.TimeBeforeNewsReadTextBox.MaxLength = 2
        Me.TimeBeforeNewsReadTextBox.Name = "TimeBeforeNewsReadTextBox"
        Me.TimeBeforeNewsReadTextBox.Size = New System.Drawing.Size(24, 20)
        Me.TimeBeforeNewsReadTextBox.TabIndex = 1
        Me.TimeBeforeNewsReadTextBox.Text = ""
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Title = "Choose a sound file"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.Title = "Choose a file name"
        '
        'FontDialog1
        '
        Me.FontDialog1.AllowSimulations = False
        Me.FontDialog1.FontMustExist = True
        Me.FontDialog1.ScriptsOnly = True
        Me.FontDialog1.ShowColor = True
        '
        'TabPageParameters
        '
        Me.TabPageParameters.Controls.Add(Me.ActionsGroupBox)
        Me.TabPageParameters.Controls.Add(Me.NewsRemovalGroupBox)
        Me.TabPageParameters.Controls.Add(Me.RefreshFrequencyGroupBox)
        Me.TabPageParameters.Controls.Add(Me.LanguageGroupBox)
        Me.TabPageParameters.Location = New System.Drawing.Point(4, 22)
        Me.TabPageParameters.Name = "TabPageParameters"
        Me.TabPageParameters.Size = New System.Drawing.Size(426, 299)
        Me.TabPageParameters.TabIndex = 2
        Me.TabPageParameters.Text = "Parameters"
        '
        'ActionsGroupBox
        '
        Me.ActionsGroupBox.Controls.Add(Me.ActivateTheNewTabCheckBox)
        Me.ActionsGroupBox.Controls.Add(Me.ConfirmExitCheckBox)
        Me.ActionsGroupBox.Controls.Add(Me.minimizeOnClose)
        Me.ActionsGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ActionsGroupBox.Location = New System.Drawing.Point(8, 176)
        Me.ActionsGroupBox.Name = "ActionsGroupBox"
        Me.ActionsGroupBox.Size = New System.Drawing.Size(408, 96)
        Me.ActionsGroupBox.TabIndex = 23
        Me.ActionsGroupBox.TabStop = False
        Me.ActionsGroupBox.Text = "Actions"
        '
        'ActivateTheNewTabCheckBox
        '
        Me.ActivateTheNewTabCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ActivateTheNewTabCheckBox.Location = New System.Drawing.Point(24, 40)
        Me.ActivateTheNewTabCheckBox.Name = "ActivateTheNewTabCheckBox"
        Me.ActivateTheNewTabCheckBox.Size = New System.Drawing.Size(288, 24)
        Me.ActivateTheNewTabCheckBox.TabIndex = 2
        Me.ActivateTheNewTabCheckBox.Text = "Activate the new tab"
        '
        'ConfirmExitCheckBox
        '
        Me.ConfirmExitCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ConfirmExitCheckBox.Location = New System.Drawing.Point(24, 64)
        Me.ConfirmExitCheckBox.Name = "ConfirmExitCheckBox"
        Me.ConfirmExitCheckBox.Size = New System.Drawing.Size(288, 24)
        Me.ConfirmExitCheckBox.TabIndex = 1
        Me.ConfirmExitCheckBox.Text = "Confirm when exiting"
        '
        'minimizeOnClose
        '
        Me.minimizeOnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.minimizeOnClose.Location = New System.Drawing.Point(24, 16)
        Me.minimizeOnClose.Name = "minimizeOnClose"
        Me.minimizeOnClose.Size = New System.Drawing.Size(288, 24)
        Me.minimizeOnClose.TabIndex = 0
        Me.minimizeOnClose.Text = "Minimized in systray on close"
        '
        'NewsRemovalGroupBox
        '
        Me.NewsRemovalGroupBox.Controls.Add(Me.DeleteReadNewsWhenExitingCheckBox)
        Me.NewsRemovalGroupBox.Controls.Add(Me.lastDays)
        Me.NewsRemovalGroupBox.Controls.Add(Me.nbDaysNewsArchived)
        Me.NewsRemovalGroupBox.Controls.Add(Me.KeepAllNews)
        Me.NewsRemovalGroupBox.Controls.Add(Me.KeepTheNewsOfTheLabel)
        Me.NewsRemovalGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NewsRemovalGroupBox.Location = New System.Drawing.Point(8, 56)
        Me.NewsRemovalGroupBox.Name = "NewsRemovalGroupBox"
        Me.NewsRemovalGroupBox.Size = New System.Drawing.Size(408, 120)
        Me.NewsRemovalGroupBox.TabIndex = 22
        Me.NewsRemovalGroupBox.TabStop = False
        Me.NewsRemovalGroupBox.Text = "News removal"
        '
        'DeleteReadNewsWhenExitingCheckBox
        '
        Me.DeleteReadNewsWhenExitingCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DeleteReadNewsWhenExitingCheckBox.Location = New System.Drawing.Point(24, 80)
        Me.DeleteReadNewsWhenExitingCheckBox.Name = "DeleteReadNewsWhenExitingCheckBox"
        Me.DeleteReadNewsWhenExitingCheckBox.Size = New System.Drawing.Size(320, 24)
        Me.DeleteReadNewsWhenExitingCheckBox.TabIndex = 17
        Me.DeleteReadNewsWhenExitingCheckBox.Text = "Delete read news when exiting"
        '
        'lastDays
        '
        Me.lastDays.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lastDays.Location = New System.Drawing.Point(248, 56)
        Me.lastDays.Name = "lastDays"
        Me.lastDays.Size = New System.Drawing.Size(152, 24)
        Me.lastDays.TabIndex = 15
        Me.lastDays.Text = "last days"
        '
        'KeepAllNews
        '
        Me.KeepAllNews.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.KeepAllNews.Location = New System.Drawing.Point(24, 24)
        Me.KeepAllNews.Name = "KeepAllNews"
        Me.KeepAllNews.Size = New System.Drawing.Size(328, 24)
        Me.KeepAllNews.TabIndex = 16
        Me.KeepAllNews.Text = "Keep all the news in the database"
        '
        'KeepTheNewsOfTheLabel
        '
        Me.KeepTheNewsOfTheLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.KeepTheNewsOfTheLabel.Location = New System.Drawing.Point(16, 56)
        Me.KeepTheNewsOfTheLabel.Name = "KeepTheNewsOfTheLabel"
        Me.KeepTheNewsOfTheLabel.Size = New System.Drawing.Size(176, 24)
        Me.KeepTheNewsOfTheLabel.TabIndex = 13
        Me.KeepTheNewsOfTheLabel.Text = "Keep the news of the"
        Me.KeepTheNewsOfTheLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RefreshFrequencyGroupBox
        '
        Me.RefreshFrequencyGroupBox.Controls.Add(Me.frequencyUpdates)
        Me.RefreshFrequencyGroupBox.Controls.Add(Me.Label5)
        Me.RefreshFrequencyGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RefreshFrequencyGroupBox.Location = New System.Drawing.Point(224, 8)
        Me.RefreshFrequencyGroupBox.Name = "RefreshFrequencyGroupBox"
        Me.RefreshFrequencyGroupBox.Size = New System.Drawing.Size(192, 48)
        Me.RefreshFrequencyGroupBox.TabIndex = 21
        Me.RefreshFrequencyGroupBox.TabStop = False
        Me.RefreshFrequencyGroupBox.Text = "Refresh frequency"
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(64, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "minutes"
        '
        'LanguageGroupBox
        '
        Me.LanguageGroupBox.Controls.Add(Me.LanguageComboBox)
        Me.LanguageGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LanguageGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.LanguageGroupBox.Name = "LanguageGroupBox"
        Me.LanguageGroupBox.Size = New System.Drawing.Size(200, 48)
        Me.LanguageGroupBox.TabIndex = 20
        Me.LanguageGroupBox.TabStop = False
        Me.LanguageGroupBox.Text = "Language"
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.AllowDrop = True
        Me.LanguageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageComboBox.ItemHeight = 13
        Me.LanguageComboBox.Location = New System.Drawing.Point(40, 16)
        Me.LanguageComboBox.Name = "LanguageComboBox"
        Me.LanguageComboBox.Size = New System.Drawing.Size(121, 21)
        Me.LanguageComboBox.Sorted = True
        Me.LanguageComboBox.TabIndex = 19
        '
        'TabPageConnection
        '
        Me.TabPageConnection.Controls.Add(Me.ProxySettingGroupBox)
        Me.TabPageConnection.Location = New System.Drawing.Point(4, 22)
        Me.TabPageConnection.Name = "TabPageConnection"
        Me.TabPageConnection.Size = New System.Drawing.Size(426, 299)
        Me.TabPageConnection.TabIndex = 4
        Me.TabPageConnection.Text = "Connection"
        '
        'ProxySettingGroupBox
        '
        Me.ProxySettingGroupBox.Controls.Add(Me.proxyPortLabel)
        Me.ProxySettingGroupBox.Controls.Add(Me.proxyAdressLabel)
        Me.ProxySettingGroupBox.Controls.Add(Me.proxyPort)
        Me.ProxySettingGroupBox.Controls.Add(Me.proxyAddress)
        Me.ProxySettingGroupBox.Controls.Add(Me.useProxy)
        Me.ProxySettingGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ProxySettingGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.ProxySettingGroupBox.Name = "ProxySettingGroupBox"
        Me.ProxySettingGroupBox.Size = New System.Drawing.Size(408, 112)
        Me.ProxySettingGroupBox.TabIndex = 5
        Me.ProxySettingGroupBox.TabStop = False
        Me.ProxySettingGroupBox.Text = "Proxy setting"
        '
        'proxyPortLabel
        '
        Me.proxyPortLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.proxyPortLabel.Location = New System.Drawing.Point(56, 83)
        Me.proxyPortLabel.Name = "proxyPortLabel"
        Me.proxyPortLabel.Size = New System.Drawing.Size(64, 16)
        Me.proxyPortLabel.TabIndex = 4
        Me.proxyPortLabel.Text = "Port"
        Me.proxyPortLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'proxyAdressLabel
        '
        Me.proxyAdressLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.proxyAdressLabel.Location = New System.Drawing.Point(56, 59)
        Me.proxyAdressLabel.Name = "proxyAdressLabel"
        Me.proxyAdressLabel.Size = New System.Drawing.Size(64, 16)
        Me.proxyAdressLabel.TabIndex = 3
        Me.proxyAdressLabel.Text = "Address"
        Me.proxyAdressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'proxyPort
        '
        Me.proxyPort.Location = New System.Drawing.Point(136, 80)
        Me.proxyPort.MaxLength = 5
        Me.proxyPort.Name = "proxyPort"
        Me.proxyPort.Size = New System.Drawing.Size(48, 20)
        Me.proxyPort.TabIndex = 2
        Me.proxyPort.Text = ""
        '
        'proxyAddress
        '
        Me.proxyAddress.Location = New System.Drawing.Point(136, 56)
        Me.proxyAddress.MaxLength = 15
        Me.proxyAddress.Name = "proxyAddress"
        Me.proxyAddress.TabIndex = 1
        Me.proxyAddress.Text = ""
        '
        'useProxy
        '
        Me.useProxy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.useProxy.Location = New System.Drawing.Point(32, 24)
        Me.useProxy.Name = "useProxy"
        Me.useProxy.Size = New System.Drawing.Size(296, 24)
        Me.useProxy.TabIndex = 0
        Me.useProxy.Text = "Use a proxy for my connection"
        '
        'TabPageAppearance
        '
        Me.TabPageAppearance.Controls.Add(Me.NewsPreviewGroupBox)
        Me.TabPageAppearance.Controls.Add(Me.ListviewFontGroupBox)
        Me.TabPageAppearance.Controls.Add(Me.TreeviewFontGroupBox)
        Me.TabPageAppearance.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAppearance.Name = "TabPageAppearance"
        Me.TabPageAppearance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabPageAppearance.Size = New System.Drawing.Size(426, 299)
        Me.TabPageAppearance.TabIndex = 0
        Me.TabPageAppearance.Text = "Appearance"
        '
        'NewsPreviewGroupBox
        '
        Me.NewsPreviewGroupBox.Controls.Add(Me.MoreNewsPreviewLabel)
        Me.NewsPreviewGroupBox.Controls.Add(Me.DefaultNewsPreviewButton)
        Me.NewsPreviewGroupBox.Controls.Add(Me.NewsPreviewFileLabel)
        Me.NewsPreviewGroupBox.Controls.Add(Me.NewsPreviewFile)
        Me.NewsPreviewGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NewsPreviewGroupBox.Location = New System.Drawing.Point(8, 120)
        Me.NewsPreviewGroupBox.Name = "NewsPreviewGroupBox"
        Me.NewsPreviewGroupBox.Size = New System.Drawing.Size(408, 88)
        Me.NewsPreviewGroupBox.TabIndex = 18
        Me.NewsPreviewGroupBox.TabStop = False
        Me.NewsPreviewGroupBox.Text = "News preview"
        '
        'MoreNewsPreviewLabel
        '
        Me.MoreNewsPreviewLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MoreNewsPreviewLabel.Location = New System.Drawing.Point(120, 64)
        Me.MoreNewsPreviewLabel.Name = "MoreNewsPreviewLabel"
        Me.MoreNewsPreviewLabel.Size = New System.Drawing.Size(272, 16)
        Me.MoreNewsPreviewLabel.TabIndex = 39
        Me.MoreNewsPreviewLabel.TabStop = True
        Me.MoreNewsPreviewLabel.Text = "More news preview"
        Me.MoreNewsPreviewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DefaultNewsPreviewButton
        '
        Me.DefaultNewsPreviewButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DefaultNewsPreviewButton.Location = New System.Drawing.Point(304, 24)
        Me.DefaultNewsPreviewButton.Name = "DefaultNewsPreviewButton"
        Me.DefaultNewsPreviewButton.Size = New System.Drawing.Size(88, 23)
        Me.DefaultNewsPreviewButton.TabIndex = 38
        Me.DefaultNewsPreviewButton.Text = "Default"
        '
        'NewsPreviewFileLabel
        '
        Me.NewsPreviewFileLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NewsPreviewFileLabel.Location = New System.Drawing.Point(16, 27)
        Me.NewsPreviewFileLabel.Name = "NewsPreviewFileLabel"
        Me.NewsPreviewFileLabel.Size = New System.Drawing.Size(56, 16)
        Me.NewsPreviewFileLabel.TabIndex = 37
        Me.NewsPreviewFileLabel.Text = "File:"
        '
        'NewsPreviewFile
        '
        Me.NewsPreviewFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NewsPreviewFile.Location = New System.Drawing.Point(80, 24)
        Me.NewsPreviewFile.Name = "NewsPreviewFile"
        Me.NewsPreviewFile.Size = New System.Drawing.Size(208, 21)
        Me.NewsPreviewFile.Sorted = True
        Me.NewsPreviewFile.TabIndex = 36
        '
        'ListviewFontGroupBox
        '
        Me.ListviewFontGroupBox.Controls.Add(Me.ListviewFontButton)
        Me.ListviewFontGroupBox.Controls.Add(Me.ListviewTestLabel)
        Me.ListviewFontGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ListviewFontGroupBox.Location = New System.Drawing.Point(216, 8)
        Me.ListviewFontGroupBox.Name = "ListviewFontGroupBox"
        Me.ListviewFontGroupBox.Size = New System.Drawing.Size(200, 96)
        Me.ListviewFontGroupBox.TabIndex = 17
        Me.ListviewFontGroupBox.TabStop = False
        Me.ListviewFontGroupBox.Text = "Listview Font"
        '
        'ListviewFontButton
        '
        Me.ListviewFontButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ListviewFontButton.Location = New System.Drawing.Point(24, 24)
        Me.ListviewFontButton.Name = "ListviewFontButton"
        Me.ListviewFontButton.Size = New System.Drawing.Size(152, 23)
        Me.ListviewFontButton.TabIndex = 12
        Me.ListviewFontButton.Text = "Change the listview font"
        '
        'ListviewTestLabel
        '
        Me.ListviewTestLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ListviewTestLabel.Location = New System.Drawing.Point(40, 56)
        Me.ListviewTestLabel.Name = "ListviewTestLabel"
        Me.ListviewTestLabel.Size = New System.Drawing.Size(120, 32)
        Me.ListviewTestLabel.TabIndex = 13
        Me.ListviewTestLabel.Text = "AaBbYyZz"
        Me.ListviewTestLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TreeviewFontGroupBox
        '
        Me.TreeviewFontGroupBox.Controls.Add(Me.TreeviewFontButton)
        Me.TreeviewFontGroupBox.Controls.Add(Me.TreeviewTestLabel)
        Me.TreeviewFontGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TreeviewFontGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.TreeviewFontGroupBox.Name = "TreeviewFontGroupBox"
        Me.TreeviewFontGroupBox.Size = New System.Drawing.Size(200, 96)
        Me.TreeviewFontGroupBox.TabIndex = 16
        Me.TreeviewFontGroupBox.TabStop = False
        Me.TreeviewFontGroupBox.Text = "Treeview Font"
        '
        'TreeviewFontButton
        '
        Me.TreeviewFontButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TreeviewFontButton.Location = New System.Drawing.Point(24, 24)
        Me.TreeviewFontButton.Name = "TreeviewFontButton"
        Me.TreeviewFontButton.Size = New System.Drawing.Size(152, 23)
        Me.TreeviewFontButton.TabIndex = 12
        Me.TreeviewFontButton.Text = "Change the treeview font"
        '
        'TreeviewTestLabel
        '
        Me.TreeviewTestLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TreeviewTestLabel.Location = New System.Drawing.Point(40, 56)
        Me.TreeviewTestLabel.Name = "TreeviewTestLabel"
        Me.TreeviewTestLabel.Size = New System.Drawing.Size(120, 32)
        Me.TreeviewTestLabel.TabIndex = 13
        Me.TreeviewTestLabel.Text = "AaBbYyZz"
        Me.TreeviewTestLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPageNotifier
        '
        Me.TabPageNotifier.Controls.Add(Me.SoundNotificationGroupBox)
        Me.TabPageNotifier.Controls.Add(Me.popupNotificationGroupBox)
        Me.TabPageNotifier.Location = New System.Drawing.Point(4, 22)
        Me.TabPageNotifier.Name = "TabPageNotifier"
        Me.TabPageNotifier.Size = New System.Drawing.Size(426, 299)
        Me.TabPageNotifier.TabIndex = 5
        Me.TabPageNotifier.Text = "Notifier"
        '
        'SoundNotificationGroupBox
        '
        Me.SoundNotificationGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SoundNotificationGroupBox.Controls.Add(Me.ChangeSoundButton)
        Me.SoundNotificationGroupBox.Controls.Add(Me.testSoundButton)
        Me.SoundNotificationGroupBox.Controls.Add(Me.FileLabel)
        Me.SoundNotificationGroupBox.Controls.Add(Me.soundFile)
        Me.SoundNotificationGroupBox.Controls.Add(Me.playSound)
        Me.SoundNotificationGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SoundNotificationGroupBox.Location = New System.Drawing.Point(8, 144)
        Me.SoundNotificationGroupBox.Name = "SoundNotificationGroupBox"
        Me.SoundNotificationGroupBox.Size = New System.Drawing.Size(408, 80)
        Me.SoundNotificationGroupBox.TabIndex = 40
        Me.SoundNotificationGroupBox.TabStop = False
        Me.SoundNotificationGroupBox.Text = "Sound notifications"
        '
        'ChangeSoundButton
        '
        Me.ChangeSoundButton.Enabled = False
        Me.ChangeSoundButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChangeSoundButton.Location = New System.Drawing.Point(312, 44)
        Me.ChangeSoundButton.Name = "ChangeSoundButton"
        Me.ChangeSoundButton.Size = New System.Drawing.Size(88, 23)
        Me.ChangeSoundButton.TabIndex = 32
        Me.ChangeSoundButton.Text = "Change sound"
        '
        'testSoundButton
        '
        Me.testSoundButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.testSoundButton.Location = New System.Drawing.Point(312, 16)
        Me.testSoundButton.Name = "testSoundButton"
        Me.testSoundButton.Size = New System.Drawing.Size(88, 23)
        Me.testSoundButton.TabIndex = 31
        Me.testSoundButton.Text = "Test"
        '
        'FileLabel
        '
        Me.FileLabel.Location = New System.Drawing.Point(29, 47)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(57, 16)
        Me.FileLabel.TabIndex = 30
        Me.FileLabel.Text = "File:"
        '
        'soundFile
        '
        Me.soundFile.Enabled = False
        Me.soundFile.Location = New System.Drawing.Point(96, 46)
        Me.soundFile.Name = "soundFile"
        Me.soundFile.Size = New System.Drawing.Size(208, 20)
        Me.soundFile.TabIndex = 29
        Me.soundFile.Text = ""
        '
        'playSound
        '
        Me.playSound.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.playSound.Location = New System.Drawing.Point(16, 16)
        Me.playSound.Name = "playSound"
        Me.playSound.Size = New System.Drawing.Size(288, 24)
        Me.playSound.TabIndex = 28
        Me.playSound.Text = "Play a sound when new messages arrive"
        '
        'popupNotificationGroupBox
        '
        Me.popupNotificationGroupBox.Controls.Add(Me.timePopup)
        Me.popupNotificationGroupBox.Controls.Add(Me.popupNotification)
        Me.popupNotificationGroupBox.Controls.Add(Me.TimeBeforeClosingLabel)
        Me.popupNotificationGroupBox.Controls.Add(Me.Label9)
        Me.popupNotificationGroupBox.Controls.Add(Me.MoreNotifiersLabel)
        Me.popupNotificationGroupBox.Controls.Add(Me.TestNotifierButton)
        Me.popupNotificationGroupBox.Controls.Add(Me.DefaultNotifierButton)
        Me.popupNotificationGroupBox.Controls.Add(Me.NotifierFile)
        Me.popupNotificationGroupBox.Controls.Add(Me.FileLabel2)
        Me.popupNotificationGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.popupNotificationGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.popupNotificationGroupBox.Name = "popupNotificationGroupBox"
        Me.popupNotificationGroupBox.Size = New System.Drawing.Size(408, 128)
        Me.popupNotificationGroupBox.TabIndex = 39
        Me.popupNotificationGroupBox.TabStop = False
        Me.popupNotificationGroupBox.Text = "Popup notifications"
        '
        'popupNotification
        '
        Me.popupNotification.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.popupNotification.Location = New System.Drawing.Point(16, 16)
        Me.popupNotification.Name = "popupNotification"
        Me.popupNotification.Size = New System.Drawing.Size(88, 24)
        Me.popupNotification.TabIndex = 24
        Me.popupNotification.Text = "Activate"
        '
        'TimeBeforeClosingLabel
        '
        Me.TimeBeforeClosingLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TimeBeforeClosingLabel.Location = New System.Drawing.Point(16, 48)
        Me.TimeBeforeClosingLabel.Name = "TimeBeforeClosingLabel"
        Me.TimeBeforeClosingLabel.Size = New System.Drawing.Size(136, 16)
        Me.TimeBeforeClosingLabel.TabIndex = 25
        Me.TimeBeforeClosingLabel.Text = "Time before closing"
        '
        'Label9
        '
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Location = New System.Drawing.Point(200, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "secondes"
        '
        'MoreNotifiersLabel
        '
        Me.MoreNotifiersLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MoreNotifiersLabel.Location = New System.Drawing.Point(208, 104)
        Me.MoreNotifiersLabel.Name = "MoreNotifiersLabel"
        Me.MoreNotifiersLabel.Size = New System.Drawing.Size(192, 16)
        Me.MoreNotifiersLabel.TabIndex = 38
        Me.MoreNotifiersLabel.TabStop = True
        Me.MoreNotifiersLabel.Text = "More notifiers"
        Me.MoreNotifiersLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TestNotifierButton
        '
        Me.TestNotifierButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TestNotifierButton.Location = New System.Drawing.Point(312, 72)
        Me.TestNotifierButton.Name = "TestNotifierButton"
        Me.TestNotifierButton.Size = New System.Drawing.Size(88, 23)
        Me.TestNotifierButton.TabIndex = 37
        Me.TestNotifierButton.Text = "Test"
        '
        'DefaultNotifierButton
        '
        Me.DefaultNotifierButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DefaultNotifierButton.Location = New System.Drawing.Point(312, 40)
        Me.DefaultNotifierButton.Name = "DefaultNotifierButton"
        Me.DefaultNotifierButton.Size = New System.Drawing.Size(88, 23)
        Me.DefaultNotifierButton.TabIndex = 36
        Me.DefaultNotifierButton.Text = "Default"
        '
        'NotifierFile
        '
        Me.NotifierFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NotifierFile.Location = New System.Drawing.Point(80, 72)
        Me.NotifierFile.Name = "NotifierFile"
        Me.NotifierFile.Size = New System.Drawing.Size(208, 21)
        Me.NotifierFile.Sorted = True
        Me.NotifierFile.TabIndex = 35
        '
        'FileLabel2
        '
        Me.FileLabel2.Location = New System.Drawing.Point(24, 74)
        Me.FileLabel2.Name = "FileLabel2"
        Me.FileLabel2.Size = New System.Drawing.Size(56, 16)
        Me.FileLabel2.TabIndex = 34
        Me.FileLabel2.Text = "File:"
        '
        'TabPageStartup
        '
        Me.TabPageStartup.Controls.Add(Me.StartupGroupBox)
        Me.TabPageStartup.Location = New System.Drawing.Point(4, 22)
        Me.TabPageStartup.Name = "TabPageStartup"
        Me.TabPageStartup.Size = New System.Drawing.Size(426, 299)
        Me.TabPageStartup.TabIndex = 1
        Me.TabPageStartup.Text = "Startup"
        '
        'StartupGroupBox
        '
        Me.StartupGroupBox.Controls.Add(Me.checkNewVersion)
        Me.StartupGroupBox.Controls.Add(Me.expandAllNodes)
        Me.StartupGroupBox.Controls.Add(Me.runOnStartup)
        Me.StartupGroupBox.Controls.Add(Me.startMinimized)
        Me.StartupGroupBox.Controls.Add(Me.checkMsgsOnStartup)
        Me.StartupGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StartupGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.StartupGroupBox.Name = "StartupGroupBox"
        Me.StartupGroupBox.Size = New System.Drawing.Size(408, 168)
        Me.StartupGroupBox.TabIndex = 8
        Me.StartupGroupBox.TabStop = False
        Me.StartupGroupBox.Text = "Startup"
        '
        'checkNewVersion
        '
        Me.checkNewVersion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkNewVersion.Location = New System.Drawing.Point(32, 136)
        Me.checkNewVersion.Name = "checkNewVersion"
        Me.checkNewVersion.Size = New System.Drawing.Size(320, 24)
        Me.checkNewVersion.TabIndex = 7
        Me.checkNewVersion.Text = "Check for new version of RSS Xpress"
        '
        'expandAllNodes
        '
        Me.expandAllNodes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.expandAllNodes.Location = New System.Drawing.Point(32, 96)
        Me.expandAllNodes.Name = "expandAllNodes"
        Me.expandAllNodes.Size = New System.Drawing.Size(320, 24)
        Me.expandAllNodes.TabIndex = 6
        Me.expandAllNodes.Text = "Expand all the nodes"
        '
        'runOnStartup
        '
        Me.runOnStartup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.runOnStartup.Location = New System.Drawing.Point(32, 24)
        Me.runOnStartup.Name = "runOnStartup"
        Me.runOnStartup.Size = New System.Drawing.Size(320, 24)
        Me.runOnStartup.TabIndex = 3
        Me.runOnStartup.Text = "Run RSS Xpress on startup"
        '
        'startMinimized
        '
        Me.startMinimized.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.startMinimized.Location = New System.Drawing.Point(32, 48)
        Me.startMinimized.Name = "startMinimized"
        Me.startMinimized.Size = New System.Drawing.Size(320, 24)
        Me.startMinimized.TabIndex = 4
        Me.startMinimized.Text = "Start minimized to tray"
        '
        'checkMsgsOnStartup
        '
        Me.checkMsgsOnStartup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkMsgsOnStartup.Location = New System.Drawing.Point(32, 72)
        Me.checkMsgsOnStartup.Name = "checkMsgsOnStartup"
        Me.checkMsgsOnStartup.Size = New System.Drawing.Size(320, 24)
        Me.checkMsgsOnStartup.TabIndex = 5
        Me.checkMsgsOnStartup.Text = "Check messages on startup"
        '
        'TabPageAdvanced
        '
        Me.TabPageAdvanced.Controls.Add(Me.AntipopupGroupBox)
        Me.TabPageAdvanced.Controls.Add(Me.RefreshPriorityGroupBox)
        Me.TabPageAdvanced.Controls.Add(Me.AnonymousStatsGroupBox)
        Me.TabPageAdvanced.Controls.Add(Me.TimeBeforeBarkingNewsReadGroupBox)
        Me.TabPageAdvanced.Controls.Add(Me.MouseClicksGroupBox)
        Me.TabPageAdvanced.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAdvanced.Name = "TabPageAdvanced"
        Me.TabPageAdvanced.Size = New System.Drawing.Size(426, 299)
        Me.TabPageAdvanced.TabIndex = 3
        Me.TabPageAdvanced.Text = "Advanced"
        '
        'AntipopupGroupBox
        '
        Me.AntipopupGroupBox.Controls.Add(Me.ActivateAntipopup)
        Me.AntipopupGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AntipopupGroupBox.Location = New System.Drawing.Point(8, 240)
        Me.AntipopupGroupBox.Name = "AntipopupGroupBox"
        Me.AntipopupGroupBox.Size = New System.Drawing.Size(408, 48)
        Me.AntipopupGroupBox.TabIndex = 22
        Me.AntipopupGroupBox.TabStop = False
        Me.AntipopupGroupBox.Text = "Anti-popup"
        '
        'ActivateAntipopup
        '
        Me.ActivateAntipopup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ActivateAntipopup.Location = New System.Drawing.Point(24, 16)
        Me.ActivateAntipopup.Name = "ActivateAntipopup"
        Me.ActivateAntipopup.Size = New System.Drawing.Size(352, 24)
        Me.ActivateAntipopup.TabIndex = 0
        Me.ActivateAntipopup.Text = "Advise me when a popup is opening"
        '
        'RefreshPriorityGroupBox
        '
        Me.RefreshPriorityGroupBox.Controls.Add(Me.HighestPriorityLabel)
        Me.RefreshPriorityGroupBox.Controls.Add(Me.LowestPriorityLabel)
        Me.RefreshPriorityGroupBox.Controls.Add(Me.RefreshPriorityTrackBar)
        Me.RefreshPriorityGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RefreshPriorityGroupBox.Location = New System.Drawing.Point(8, 160)
        Me.RefreshPriorityGroupBox.Name = "RefreshPriorityGroupBox"
        Me.RefreshPriorityGroupBox.Size = New System.Drawing.Size(408, 72)
        Me.RefreshPriorityGroupBox.TabIndex = 21
        Me.RefreshPriorityGroupBox.TabStop = False
        Me.RefreshPriorityGroupBox.Text = "Refresh priority"
        '
        'HighestPriorityLabel
        '
        Me.HighestPriorityLabel.Location = New System.Drawing.Point(256, 32)
        Me.HighestPriorityLabel.Name = "HighestPriorityLabel"
        Me.HighestPriorityLabel.TabIndex = 16
        Me.HighestPriorityLabel.Text = "Highest"
        Me.HighestPriorityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LowestPriorityLabel
        '
        Me.LowestPriorityLabel.Location = New System.Drawing.Point(32, 32)
        Me.LowestPriorityLabel.Name = "LowestPriorityLabel"
        Me.LowestPriorityLabel.Size = New System.Drawing.Size(96, 24)
        Me.LowestPriorityLabel.TabIndex = 15
        Me.LowestPriorityLabel.Text = "Lowest"
        Me.LowestPriorityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RefreshPriorityTrackBar
        '
        Me.RefreshPriorityTrackBar.LargeChange = 1
        Me.RefreshPriorityTrackBar.Location = New System.Drawing.Point(144, 24)
        Me.RefreshPriorityTrackBar.Maximum = 4
        Me.RefreshPriorityTrackBar.Name = "RefreshPriorityTrackBar"
        Me.RefreshPriorityTrackBar.Size = New System.Drawing.Size(104, 45)
        Me.RefreshPriorityTrackBar.TabIndex = 13
        '
        'AnonymousStatsGroupBox
        '
        Me.AnonymousStatsGroupBox.Controls.Add(Me.UserStatsHelpIcon)
        Me.AnonymousStatsGroupBox.Controls.Add(Me.EnableAnonymousStats)
        Me.AnonymousStatsGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AnonymousStatsGroupBox.Location = New System.Drawing.Point(272, 104)
        Me.AnonymousStatsGroupBox.Name = "AnonymousStatsGroupBox"
        Me.AnonymousStatsGroupBox.Size = New System.Drawing.Size(144, 48)
        Me.AnonymousStatsGroupBox.TabIndex = 20
        Me.AnonymousStatsGroupBox.TabStop = False
        Me.AnonymousStatsGroupBox.Text = "Anonymous stats"
        '
        'UserStatsHelpIcon
        '
        Me.UserStatsHelpIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UserStatsHelpIcon.Image = CType(resources.GetObject("UserStatsHelpIcon.Image"), System.Drawing.Image)
        Me.UserStatsHelpIcon.Location = New System.Drawing.Point(124, 8)
        Me.UserStatsHelpIcon.Name = "UserStatsHelpIcon"
        Me.UserStatsHelpIcon.Size = New System.Drawing.Size(16, 16)
        Me.UserStatsHelpIcon.TabIndex = 18
        Me.UserStatsHelpIcon.TabStop = False
        '
        'EnableAnonymousStats
        '
        Me.EnableAnonymousStats.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EnableAnonymousStats.Location = New System.Drawing.Point(24, 16)
        Me.EnableAnonymousStats.Name = "EnableAnonymousStats"
        Me.EnableAnonymousStats.Size = New System.Drawing.Size(96, 24)
        Me.EnableAnonymousStats.TabIndex = 17
        Me.EnableAnonymousStats.Text = "Activate"
        '
        'TimeBeforeBarkingNewsReadGroupBox
        '
        Me.TimeBeforeBarkingNewsReadGroupBox.Controls.Add(Me.secondsLabel)
        Me.TimeBeforeBarkingNewsReadGroupBox.Controls.Add(Me.TimeBeforeNewsReadTextBox)
        Me.TimeBeforeBarkingNewsReadGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TimeBeforeBarkingNewsReadGroupBox.Location = New System.Drawing.Point(8, 104)
        Me.TimeBeforeBarkingNewsReadGroupBox.Name = "TimeBeforeBarkingNewsReadGroupBox"
        Me.TimeBeforeBarkingNewsReadGroupBox.Size = New System.Drawing.Size(256, 48)
        Me.TimeBeforeBarkingNewsReadGroupBox.TabIndex = 19
        Me.TimeBeforeBarkingNewsReadGroupBox.TabStop = False
        Me.TimeBeforeBarkingNewsReadGroupBox.Text = "Time before marking a news as read"
        '
        'secondsLabel
        '
        Me.secondsLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.secondsLabel.Location = New System.Drawing.Point(64, 24)
        Me.secondsLabel.Name = "secondsLabel"
        Me.secondsLabel.Size = New System.Drawing.Size(56, 16)
        Me.secondsLabel.TabIndex = 2
        Me.secondsLabel.Text = "seconds"
        '
        'MouseClicksGroupBox
        '
        Me.MouseClicksGroupBox.Controls.Add(Me.Characters)
        Me.MouseClicksGroupBox.Controls.Add(Me.DescriptionCharLimit)
        Me.MouseClicksGroupBox.Controls.Add(Me.WhenDescriptionLessThan)
        Me.MouseClicksGroupBox.Controls.Add(Me.OpenFullNewsClicking)
        Me.MouseClicksGroupBox.Controls.Add(Me.openInDefaultBrowser)
        Me.MouseClicksGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MouseClicksGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.MouseClicksGroupBox.Name = "MouseClicksGroupBox"
        Me.MouseClicksGroupBox.Size = New System.Drawing.Size(408, 88)
        Me.MouseClicksGroupBox.TabIndex = 18
        Me.MouseClicksGroupBox.TabStop = False
        Me.MouseClicksGroupBox.Text = "Mouse clicks"
        '
        'Characters
        '
        Me.Characters.Location = New System.Drawing.Point(288, 40)
        Me.Characters.Name = "Characters"
        Me.Characters.Size = New System.Drawing.Size(100, 16)
        Me.Characters.TabIndex = 15
        Me.Characters.Text = "characters"
        '
        'DescriptionCharLimit
        '
        Me.DescriptionCharLimit.Location = New System.Drawing.Point(243, 36)
        Me.DescriptionCharLimit.MaxLength = 3
        Me.DescriptionCharLimit.Name = "DescriptionCharLimit"
        Me.DescriptionCharLimit.Size = New System.Drawing.Size(38, 20)
        Me.DescriptionCharLimit.TabIndex = 14
        Me.DescriptionCharLimit.Text = ""
        '
        'WhenDescriptionLessThan
        '
        Me.WhenDescriptionLessThan.Location = New System.Drawing.Point(40, 40)
        Me.WhenDescriptionLessThan.Name = "WhenDescriptionLessThan"
        Me.WhenDescriptionLessThan.Size = New System.Drawing.Size(192, 16)
        Me.WhenDescriptionLessThan.TabIndex = 13
        Me.WhenDescriptionLessThan.Text = "when description is less than"
        Me.WhenDescriptionLessThan.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OpenFullNewsClicking
        '
        Me.OpenFullNewsClicking.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OpenFullNewsClicking.Location = New System.Drawing.Point(24, 16)
        Me.OpenFullNewsClicking.Name = "OpenFullNewsClicking"
        Me.OpenFullNewsClicking.Size = New System.Drawing.Size(336, 24)
        Me.OpenFullNewsClicking.TabIndex = 12
        Me.OpenFullNewsClicking.Text = "Open directly the full news when clicking"
        '
        'openInDefaultBrowser
        '
        Me.openInDefaultBrowser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.openInDefaultBrowser.Location = New System.Drawing.Point(24, 56)
        Me.openInDefaultBrowser.Name = "openInDefaultBrowser"
        Me.openInDefaultBrowser.Size = New System.Drawing.Size(336, 24)
        Me.openInDefaultBrowser.TabIndex = 11
        Me.openInDefaultBrowser.Text = "Open in default browser when double clicking on an item"
        '
        'TabControl
        '
        Me.TabControl.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TabControl.Controls.Add(Me.TabPageParameters)
        Me.TabControl.Controls.Add(Me.TabPageStartup)
        Me.TabControl.Controls.Add(Me.TabPageConnection)
        Me.TabControl.Controls.Add(Me.TabPageNotifier)
        Me.TabControl.Controls.Add(Me.TabPageAppearance)
        Me.TabControl.Controls.Add(Me.TabPageAdvanced)
        Me.TabControl.ItemSize = New System.Drawing.Size(65, 18)
        Me.TabControl.Location = New System.Drawing.Point(8, 8)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(434, 325)
        Me.TabControl.TabIndex = 19
        '
        'Options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(450, 392)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.cancel)
        Me.Controls.Add(Me.apply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RSS Xpress options"
        Me.TabPageParameters.ResumeLayout(False)
        Me.ActionsGroupBox.ResumeLayout(False)
        Me.NewsRemovalGroupBox.ResumeLayout(False)
        Me.RefreshFrequencyGroupBox.ResumeLayout(False)
        Me.LanguageGroupBox.ResumeLayout(False)
        Me.TabPageConnection.ResumeLayout(False)
        Me.ProxySettingGroupBox.ResumeLayout(False)
        Me.TabPageAppearance.ResumeLayout(False)
        Me.NewsPreviewGroupBox.ResumeLayout(False)
        Me.ListviewFontGroupBox.ResumeLayout(False)
        Me.TreeviewFontGroupBox.ResumeLayout(False)
        Me.TabPageNotifier.ResumeLayout(False)
        Me.SoundNotificationGroupBox.ResumeLayout(False)
        Me.popupNotificationGroupBox.ResumeLayout(False)
        Me.TabPageStartup.ResumeLayout(False)
        Me.StartupGroupBox.ResumeLayout(False)
        Me.TabPageAdvanced.ResumeLayout(False)
        Me.AntipopupGroupBox.ResumeLayout(False)
        Me.RefreshPriorityGroupBox.ResumeLayout(False)
        CType(Me.RefreshPriorityTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AnonymousStatsGroupBox.ResumeLayout(False)
        Me.TimeBeforeBarkingNewsReadGroupBox.ResumeLayout(False)
        Me.MouseClicksGroupBox.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
