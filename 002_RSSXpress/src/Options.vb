Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Configuration.Install
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps to winmm PlaySoundA. SND_FILENAME makes the name a file path, and SND_ASYNC returns at
    ''' once instead of waiting for the sound to finish.
    ''' </summary>
    Private Declare Function PlaySoundA Lib "winmm.dll" Alias "PlaySoundA" (ByVal lpszName As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer
    ''' <summary>
    ''' Both flags are combined with Or in testSoundButton_Click, so the call passes &amp;H20001: a
    ''' file-name sound that plays without blocking.
    ''' </summary>
    Private Const SND_ASYNC = &H1
    Private Const SND_FILENAME = &H20000
    ''' <summary>
    ''' Field initializers run in declaration order, so this reader must stay above langueINI, which
    ''' reads its language key.
    ''' </summary>
    Dim INI As New INIReader(Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' The language file is chosen once, when the form is built. A "language" value of "English"
    ''' opens lang\English.lng. A language picked later in this dialog does not reload this reader.
    ''' </summary>
    Dim langueINI As New INIReader(Application.StartupPath & "\lang\" & INI.ReadString("Parameters", "language") & ".lng")
    ''' <summary>
    ''' Set only by UpdateLanguage, and only when the chosen language differs from the stored one.
    ''' Cleared at the end of init and read by updateOptions to decide whether to ask for a
    ''' relaunch.
    ''' </summary>
    Dim languageChanged As Boolean
    ''' <summary>
    ''' Set by UpdateFonts when either test label's font or colour differs from the main form's tree
    ''' view or list view. It shares languageChanged's lifecycle: cleared in init and checked in
    ''' updateOptions.
    ''' </summary>
    Dim TreeListviewfontChanged As Boolean

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Assigned only in the constructor. Through it this dialog reaches the main form's icon,
    ''' timer, tree view, list view, notifier and status bar, so most of init, updateOptions and the
    ''' test buttons need it to be set.
    ''' </summary>
    Private _callerForm As Form1
    ''' <summary>
    ''' Shared by both font buttons through chooseFont. InitializeComponent turns on ShowColor, so
    ''' the dialog returns a colour as well as a font.
    ''' </summary>
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog

    ''' <summary>
    ''' The dialog is minimised and closed only when no exception is thrown, or when Process.Start
    ''' raises a Win32Exception. Any other exception shows a localized message and leaves the dialog
    ''' open.
    ''' </summary>
    Public Sub VisitLink(ByVal url As Object)
        ' url is declared As Object. The call below is therefore late-bound, and both LinkClicked
        ' handlers pass it a concatenated string.
        Try
            ' Given a URL string, Process.Start hands it to the shell, which opens it with the
            ' program registered for that kind of link.
            System.Diagnostics.Process.Start(url)
            ' avant_masquer runs before the caller is minimised, in both this path and the
            ' Win32Exception path. Keep the two paths in the same order.
            callerForm.avant_masquer()
            Me.callerForm.WindowState = FormWindowState.Minimized
            ' This closes only the options dialog. The main form is left open and minimised.
            Me.Close()

        Catch win32ex As System.ComponentModel.Win32Exception
            ' A Win32Exception is handled the same as a successful launch, with no message shown.
            callerForm.avant_masquer()
            Me.callerForm.WindowState = FormWindowState.Minimized
            Me.Close()
        Catch ex As Exception
            ' The text comes from the MsgboxMessage section of the language file loaded at
            ' construction.
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "UnableToOpenTheLinkThatWasClicked"))
        End Try
    End Sub

    ''' <summary>
    ''' This is read-only, so the caller can be set only through the constructor.
    ''' </summary>
    Protected ReadOnly Property callerForm() As Form1
        Get
            Return _callerForm
        End Get
    End Property

    ''' <summary>
    ''' If callerForm is Nothing, VisitLink opens the link and then fails on avant_masquer. The
    ''' general handler then shows the error message.
    ''' </summary>
    Public Sub New(ByVal callerForm As Form1)

        ' In VB the field initializers run right after MyBase.New and before the rest of this
        ' body. options.ini and the language file are therefore already open before _callerForm is
        ' stored and the controls are built.
        MyBase.New()

        ' Store the callerForm object:
        _callerForm = callerForm

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose. When the finalizer runs,
        ' disposing is False and they are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                ' Frees the designer's component container, when one exists, along with the
                ' components it holds.
                components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base Form always releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Its Click is handled by apply_Click, which writes every setting and then closes the dialog.
    ''' </summary>
    Friend WithEvents apply As System.Windows.Forms.Button
    ''' <summary>
    ''' Its Click is handled by cancel_Click, which closes the dialog without writing anything.
    ''' </summary>
    Friend WithEvents cancel As System.Windows.Forms.Button
    ''' <summary>
    ''' Public and not created in InitializeComponent. TestNotifierButton_Click points it at the
    ''' caller's taskbarNotifier1 just before showing a test popup.
    ''' </summary>
    Public WithEvents taskbarNotifierTest As TaskBarNotifier

    Friend WithEvents FileLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Shows validation messages beside text boxes. Each Validating handler clears the message with
    ''' an empty string once the value is accepted.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents TabPageParameters As System.Windows.Forms.TabPage
    Friend WithEvents ActionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ConfirmExitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents minimizeOnClose As System.Windows.Forms.CheckBox
    Friend WithEvents NewsRemovalGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lastDays As System.Windows.Forms.Label
    ''' <summary>
    ''' MaxLength 3 allows at most 999, and nbDaysNewsArchived_Validating requires at least 1.
    ''' </summary>
    Friend WithEvents nbDaysNewsArchived As System.Windows.Forms.TextBox
    Friend WithEvents KeepAllNews As System.Windows.Forms.CheckBox
    Friend WithEvents KeepTheNewsOfTheLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshFrequencyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents testSoundButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the interval in minutes. MaxLength 3 together with the check for a minimum of 5 limits
    ''' accepted values to 5 through 999.
    ''' </summary>
    Friend WithEvents frequencyUpdates As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LanguageGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' DropDownList and Sorted. init fills it with one entry per language file, and the selected
    ''' text is written back as the "language" key.
    ''' </summary>
    Friend WithEvents LanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TabPageConnection As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ProxySettingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents proxyPortLabel As System.Windows.Forms.Label
    Friend WithEvents MoreNotifiersLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents proxyAdressLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' MaxLength 5 matches the five digits of the largest port, 65535. proxyPort_Validating checks
    ''' the range only while useProxy is ticked.
    ''' </summary>
    Friend WithEvents proxyPort As System.Windows.Forms.TextBox
    Friend WithEvents ChangeSoundButton As System.Windows.Forms.Button
    Friend WithEvents proxyAddress As System.Windows.Forms.TextBox
    Friend WithEvents useProxy As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageAppearance As System.Windows.Forms.TabPage
    Friend WithEvents ListviewFontGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ListviewFontButton As System.Windows.Forms.Button
    Friend WithEvents ListviewTestLabel As System.Windows.Forms.Label
    Friend WithEvents TreeviewFontGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TreeviewFontButton As System.Windows.Forms.Button
    Friend WithEvents TreeviewTestLabel As System.Windows.Forms.Label
    Friend WithEvents TabPageNotifier As System.Windows.Forms.TabPage
    Friend WithEvents SoundNotificationGroupBox As System.Windows.Forms.GroupBox

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TimeBeforeClosingLabel As System.Windows.Forms.Label
    Friend WithEvents popupNotification As System.Windows.Forms.CheckBox
    Friend WithEvents TestNotifierButton As System.Windows.Forms.Button
    Friend WithEvents DefaultNotifierButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the popup time in seconds. TestNotifierButton_Click multiplies it by 1000, so "5"
    ''' becomes 5000.
    ''' </summary>
    Friend WithEvents timePopup As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Sorted, so the localized Default entry sorts alphabetically among the "folder\basename" skin
    ''' entries rather than appearing last.
    ''' </summary>
    Friend WithEvents NotifierFile As System.Windows.Forms.ComboBox
    Friend WithEvents FileLabel2 As System.Windows.Forms.Label
    Friend WithEvents TabPageStartup As System.Windows.Forms.TabPage
    Friend WithEvents popupNotificationGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents StartupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents checkNewVersion As System.Windows.Forms.CheckBox
    Friend WithEvents expandAllNodes As System.Windows.Forms.CheckBox
    Friend WithEvents runOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents startMinimized As System.Windows.Forms.CheckBox
    Friend WithEvents checkMsgsOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents RefreshPriorityGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HighestPriorityLabel As System.Windows.Forms.Label
    Friend WithEvents LowestPriorityLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Maximum is 4 and Minimum keeps its default of 0, giving five positions from 0 to 4.
    ''' LargeChange 1 makes each page step move one position.
    ''' </summary>
    Friend WithEvents RefreshPriorityTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents AnonymousStatsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents playSound As System.Windows.Forms.CheckBox
    Friend WithEvents UserStatsHelpIcon As System.Windows.Forms.PictureBox
    Friend WithEvents EnableAnonymousStats As System.Windows.Forms.CheckBox
    Friend WithEvents TimeBeforeMarkingNewsReadGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents secondsLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' MaxLength 2 together with the check for a minimum of 0 limits accepted values to 0 through
    ''' 99 seconds.
    ''' </summary>
    Friend WithEvents TimeBeforeNewsReadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MouseClicksGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Characters As System.Windows.Forms.Label
    ''' <summary>
    ''' Enabled only while OpenFullNewsClicking is ticked. MaxLength 3 allows up to 999 characters.
    ''' </summary>
    Friend WithEvents DescriptionCharLimit As System.Windows.Forms.TextBox
    Friend WithEvents WhenDescriptionLessThan As System.Windows.Forms.Label
    Friend WithEvents OpenFullNewsClicking As System.Windows.Forms.CheckBox
    Friend WithEvents openInDefaultBrowser As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Disabled in the designer and never enabled by this code. Its text is set from the stored
    ''' value or from the ChangeSoundButton file dialog.
    ''' </summary>
    Friend WithEvents soundFile As System.Windows.Forms.TextBox
    Friend WithEvents ActivateTheNewTabCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteReadNewsWhenExitingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NewsPreviewGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Filled like NotifierFile, with "folder\basename" entries from news_preview plus the
    ''' localized Default entry. Because it is sorted, Default can appear anywhere in the list.
    ''' </summary>
    Friend WithEvents NewsPreviewFile As System.Windows.Forms.ComboBox
    Friend WithEvents NewsPreviewFileLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultNewsPreviewButton As System.Windows.Forms.Button
    Friend WithEvents MoreNewsPreviewLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ActivateAntipopup As System.Windows.Forms.CheckBox
    Friend WithEvents AntipopupGroupBox As System.Windows.Forms.GroupBox

#End Region


#Region " Windows Form Designer Stuff "

#End Region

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
        Me.TimeBeforeMarkingNewsReadGroupBox = New System.Windows.Forms.GroupBox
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
        Me.TimeBeforeMarkingNewsReadGroupBox.SuspendLayout()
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
        Me.TabPageAdvanced.Controls.Add(Me.TimeBeforeMarkingNewsReadGroupBox)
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
        'TimeBeforeMarkingNewsReadGroupBox
        '
        Me.TimeBeforeMarkingNewsReadGroupBox.Controls.Add(Me.secondsLabel)
        Me.TimeBeforeMarkingNewsReadGroupBox.Controls.Add(Me.TimeBeforeNewsReadTextBox)
        Me.TimeBeforeMarkingNewsReadGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TimeBeforeMarkingNewsReadGroupBox.Location = New System.Drawing.Point(8, 104)
        Me.TimeBeforeMarkingNewsReadGroupBox.Name = "TimeBeforeMarkingNewsReadGroupBox"
        Me.TimeBeforeMarkingNewsReadGroupBox.Size = New System.Drawing.Size(256, 48)
        Me.TimeBeforeMarkingNewsReadGroupBox.TabIndex = 19
        Me.TimeBeforeMarkingNewsReadGroupBox.TabStop = False
        Me.TimeBeforeMarkingNewsReadGroupBox.Text = "Time before marking a news as read"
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
        Me.TimeBeforeMarkingNewsReadGroupBox.ResumeLayout(False)
        Me.MouseClicksGroupBox.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


    ''' <summary>
    ''' Replaces the designer's English captions with text from the language file loaded at
    ''' construction. It reads the MainMenu, General and Options sections. It only sets Text and
    ''' Title properties and does not touch any stored setting.
    ''' </summary>
    Private Sub updateLanguageOptions()

        ' The window caption comes from the MainMenu section rather than the Options section.
        Me.Text = langueINI.ReadString("MainMenu", "Options")

        ' tab "action"
        ActionsGroupBox.Text = langueINI.ReadString("Options", "Actions")
        ' The Actions group box on the Parameters tab.
        minimizeOnClose.Text = langueINI.ReadString("Options", "MinimizedInSystrayOnClose")
        ActivateTheNewTabCheckBox.Text = langueINI.ReadString("Options", "ActivateTheNewTab")
        ConfirmExitCheckBox.Text = langueINI.ReadString("Options", "ConfirmWhenExiting")
        ' These three Startup tab check boxes are set in this block, not in the startup block
        ' further down.
        runOnStartup.Text = langueINI.ReadString("Options", "RunRSSXpressOnStartup")
        startMinimized.Text = langueINI.ReadString("Options", "StartMinimizedToTray")
        checkMsgsOnStartup.Text = langueINI.ReadString("Options", "CheckMessagesOnStartup")
        ' Apply and Cancel come from the General section. Every other control caption in this
        ' method comes from Options.
        apply.Text = langueINI.ReadString("General", "Apply")
        cancel.Text = langueINI.ReadString("General", "Cancel")
        popupNotificationGroupBox.Text = langueINI.ReadString("Options", "PopupNotifications")
        popupNotification.Text = langueINI.ReadString("Options", "Activate")
        SoundNotificationGroupBox.Text = langueINI.ReadString("Options", "SoundNotifications")
        RefreshFrequencyGroupBox.Text = langueINI.ReadString("Options", "RefreshFrequency")
        ' Label5 is the "minutes" caption next to frequencyUpdates in the refresh frequency group.
        Label5.Text = langueINI.ReadString("Options", "minutes")
        KeepTheNewsOfTheLabel.Text = langueINI.ReadString("Options", "KeepTheNewsOfThe")
        lastDays.Text = langueINI.ReadString("Options", "LastDays")
        DeleteReadNewsWhenExitingCheckBox.Text = langueINI.ReadString("Options", "DeleteReadNewsWhenExiting")
        TimeBeforeClosingLabel.Text = langueINI.ReadString("Options", "TimeBeforeClosing")
        ' Label9 and secondsLabel both use the same "seconds" key.
        Label9.Text = langueINI.ReadString("Options", "seconds")

        ' tab "appearance"
        TabPageAppearance.Text = langueINI.ReadString("Options", "Appearance")
        ' The sound button's caption uses the short "Change" key.
        ChangeSoundButton.Text = langueINI.ReadString("Options", "Change")
        testSoundButton.Text = langueINI.ReadString("Options", "Test")
        FileLabel.Text = langueINI.ReadString("Options", "File")
        ' FileLabel, FileLabel2 and NewsPreviewFileLabel all share the one "File" key.
        FileLabel2.Text = langueINI.ReadString("Options", "File")
        playSound.Text = langueINI.ReadString("Options", "PlayASoundWhenNewMessagesArrive")

        ' tab "connection"
        TabPageConnection.Text = langueINI.ReadString("Options", "Connection")
        ProxySettingGroupBox.Text = langueINI.ReadString("Options", "ProxySetting")
        proxyPortLabel.Text = langueINI.ReadString("Options", "Port")
        proxyAdressLabel.Text = langueINI.ReadString("Options", "Address")
        useProxy.Text = langueINI.ReadString("Options", "UseAProxyForMyConnection")

        ' tab "startup"
        TabPageStartup.Text = langueINI.ReadString("Options", "Startup")
        ' The Startup tab and its only group box use the same key, so they show the same caption.
        StartupGroupBox.Text = langueINI.ReadString("Options", "Startup")
        checkNewVersion.Text = langueINI.ReadString("Options", "CheckForNewVersionOfRSSXpress")
        expandAllNodes.Text = langueINI.ReadString("Options", "ExpandAllTheNodes")

        ' tab advanced
        TabPageAdvanced.Text = langueINI.ReadString("Options", "Advanced")
        OpenFullNewsClicking.Text = langueINI.ReadString("Options", "OpenFullNewsClicking")
        openInDefaultBrowser.Text = langueINI.ReadString("Options", "OpenInDefaultBrowserWhenDoubleClickingOnAnItem")
        secondsLabel.Text = langueINI.ReadString("Options", "seconds")
        TimeBeforeMarkingNewsReadGroupBox.Text = langueINI.ReadString("Options", "TimeBeforeMarkingANewsAsRead")

        ' tab parameters
        TabPageParameters.Text = langueINI.ReadString("Options", "Parameters")
        LanguageGroupBox.Text = langueINI.ReadString("Options", "Language")
        NewsRemovalGroupBox.Text = langueINI.ReadString("Options", "NewsRemoval")
        KeepAllNews.Text = langueINI.ReadString("Options", "KeepAllTheNewsInTheDatabase")

        ' Only SaveFileDialog's title is localized here. OpenFileDialog keeps the title set in
        ' InitializeComponent.
        SaveFileDialog.Title = langueINI.ReadString("Options", "ChooseAFileName")
        TreeviewFontGroupBox.Text = langueINI.ReadString("Options", "TreeviewFont")
        TreeviewFontButton.Text = langueINI.ReadString("Options", "ChangeTheFont")
        ListviewFontGroupBox.Text = langueINI.ReadString("Options", "ListviewFont")
        ListviewFontButton.Text = langueINI.ReadString("Options", "ChangeTheFont")


        ' tab news preview
        MoreNewsPreviewLabel.Text = langueINI.ReadString("Options", "MoreNewsPreview")
        NewsPreviewGroupBox.Text = langueINI.ReadString("Options", "NewsPreview")
        NewsPreviewFileLabel.Text = langueINI.ReadString("Options", "File")
        DefaultNewsPreviewButton.Text = langueINI.ReadString("Options", "Default")

        ' tab notifier
        TabPageNotifier.Text = langueINI.ReadString("Options", "Notifier")
        ' Both Test buttons, the sound one and the notifier one, share the "Test" key.
        TestNotifierButton.Text = langueINI.ReadString("Options", "Test")
        DefaultNotifierButton.Text = langueINI.ReadString("Options", "Default")
        MoreNotifiersLabel.Text = langueINI.ReadString("Options", "MoreNotifiers")

        ' tab advanced
        RefreshPriorityGroupBox.Text = langueINI.ReadString("Options", "RefreshPriority")
        LowestPriorityLabel.Text = langueINI.ReadString("Options", "Lowest")
        HighestPriorityLabel.Text = langueINI.ReadString("Options", "Highest")
        AnonymousStatsGroupBox.Text = langueINI.ReadString("Options", "AnonymousStats")
        ' The anonymous stats check box and the popup check box both use the "Activate" key.
        EnableAnonymousStats.Text = langueINI.ReadString("Options", "Activate")
        MouseClicksGroupBox.Text = langueINI.ReadString("Options", "MouseClicks")
        WhenDescriptionLessThan.Text = langueINI.ReadString("Options", "WhenDescriptionLessThan")
        Characters.Text = langueINI.ReadString("Options", "Characters")
        AntipopupGroupBox.Text = langueINI.ReadString("Options", "Antipopup")
        ActivateAntipopup.Text = langueINI.ReadString("Options", "AdviseMeWhenApopupIsTryingToOpen")

    End Sub

	''' <summary>
	''' Load only applies the translated texts. The stored settings are loaded by init, which the
	''' caller runs on its own.
	''' </summary>
	Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Load fires the first time the form is shown, after the constructor. The texts are
		' therefore translated before the dialog is visible.
		updateLanguageOptions()
	End Sub

    ''' <summary>
    ''' Copies every stored setting from options.ini into the controls. It then fills the language,
    ''' notifier and news preview combo boxes by scanning the lang, notifiers and news_preview
    ''' folders under the startup path. Next it rebuilds the two font preview labels. Last it clears
    ''' the change flags, so only edits made after this call count.
    ''' </summary>
    Public Sub init()
        ' callerForm must be set before init is called. Its icon, timer, tree view and list view
        ' are all used by this form.
        Me.Icon = callerForm.Icon

        ' APPEARANCE TAB
        minimizeOnClose.Checked = INI.ReadString("Appearance", "minimizeOnClose")
        ' Each Boolean key is read as a string and converted implicitly. "True" or "False" in any
        ' case, and numeric text such as "1" (True) or "0" (False), convert. Any other text,
        ' including empty text, throws InvalidCastException.
        ActivateTheNewTabCheckBox.Checked = INI.ReadString("Parameters", "DisplayTheOpenTab")
        ConfirmExitCheckBox.Checked = INI.ReadString("Parameters", "ConfirmExit")
        popupNotification.Checked = INI.ReadString("Appearance", "popupNotification")
        ' The popup time is copied as raw text. It is turned into a number only when the Test
        ' notifier button is clicked.
        timePopup.Text = INI.ReadString("Appearance", "timePopup")
        ' The dependent controls are only disabled here, never enabled. When popups are on they
        ' keep the state set in the designer.
        If popupNotification.Checked = False Then
            ' This covers an unticked box. If the assignment above changed its state,
            ' popupNotification_CheckStateChanged has already set these three controls in the same
            ' way.
            timePopup.Enabled = False
            DefaultNotifierButton.Enabled = False
            TestNotifierButton.Enabled = False
        End If

        ' Sound settings are loaded in the same way as the popup settings above, with the two
        ' sound buttons disabled when the box is unticked.
        playSound.Checked = INI.ReadString("Appearance", "playSound")
        soundFile.Text = INI.ReadString("Appearance", "soundFile")
        If playSound.Checked = False Then
            ChangeSoundButton.Enabled = False
            testSoundButton.Enabled = False
        End If

        ' STARTUP TAB
        runOnStartup.Checked = lancementAutoActif()
        ' The remaining Startup tab boxes come from the ini file. Run on startup comes from the
        ' registry instead.
        startMinimized.Checked = INI.ReadString("Startup", "startMinimized")
        checkMsgsOnStartup.Checked = INI.ReadString("Startup", "checkMsgsOnStartup")
        expandAllNodes.Checked = INI.ReadString("Startup", "expandAllNodes")
        checkNewVersion.Checked = INI.ReadString("Startup", "checkNewVersion")

        ' PARAMETERS TAB
        frequencyUpdates.Text = INI.ReadString("Parameters", "frequencyUpdates")
        ' Ticking the box from code raises KeepAllNews_CheckStateChanged. A stored True therefore
        ' disables the day count and shows the keep-all alert message while init runs.
        KeepAllNews.Checked = INI.ReadString("Parameters", "keepAllNews")
        ' The day count is loaded even when it is disabled, so unticking KeepAllNews later shows
        ' the stored number.
        nbDaysNewsArchived.Text = INI.ReadString("Parameters", "nbDaysNewsArchived")
        ' Read and written back under the same section and key by UpdateDeleteReadNewsWhenExiting.
        DeleteReadNewsWhenExitingCheckBox.Checked = INI.ReadString("Parameters", "DeleteReadNewsWhenExiting")

        ' CONNECTION TAB
        useProxy.Checked = INI.ReadString("Connection", "useProxy")
        ' The address and port are loaded before the enabled state is set, and are kept even while
        ' no proxy is used.
        proxyAddress.Text = INI.ReadString("Connection", "proxyAddress")
        proxyPort.Text = INI.ReadString("Connection", "proxyPort")
        ' useProxy_CheckStateChanged runs only when the state actually changes. This explicit If
        ' also sets the two boxes when the stored value matches the designer default of unticked.
        If useProxy.Checked Then
            proxyAddress.Enabled = True
            proxyPort.Enabled = True
        Else
            proxyAddress.Enabled = False
            proxyPort.Enabled = False
        End If

        ' TAB ADVANCED
        OpenFullNewsClicking.Checked = INI.ReadString("Advanced", "OpenFullNewsClicking")
        ' The same reasoning as for the proxy: the handler does not fire when the stored value
        ' leaves the box unticked, so the state is set here directly.
        If OpenFullNewsClicking.Checked Then
            DescriptionCharLimit.Enabled = True
        Else
            DescriptionCharLimit.Enabled = False
        End If
        ' The limit is loaded whatever its enabled state, so turning the option on later shows the
        ' saved value.
        DescriptionCharLimit.Text = INI.ReadString("Advanced", "OpenFullNewsClickingCharLimit")
        ' Reads the open-in-browser option, which is written back by UpdateOpenInDefaultBrowser.
        openInDefaultBrowser.Checked = INI.ReadString("Advanced", "openInDefaultBrowser")
        ' Raw text. Its 0 to 99 range is checked only when the box loses focus.
        TimeBeforeNewsReadTextBox.Text = INI.ReadString("Advanced", "timeBeforeNewsRead")
        ' The TrackBar throws if the stored value is outside its Minimum to Maximum range.
        RefreshPriorityTrackBar.Value = INI.ReadInteger("Advanced", "RefreshPriority")
        ' Loaded with the same implicit string-to-Boolean conversion as the other check boxes.
        ActivateAntipopup.Checked = INI.ReadString("Advanced", "activateAntipopup")
        EnableAnonymousStats.Checked = INI.ReadString("Advanced", "EnableAnonymousStats")

        ' select appearance tab by default
        TabControl.SelectedTab = TabControl.TabPages(0)

        '--- load the languages

        LanguageComboBox.Items.Clear()

        ' languages ComboBox
        Dim f As String
        ' Each language file adds the part of its name before the first dot, so "fr.ini" gives
        ' "fr" and "en.us.ini" gives "en". This folder must exist, or GetFiles throws.
        Dim Dirs() As String = Directory.GetFiles(Application.StartupPath & "\lang\")
        ' GetFiles returns full paths, so the name must be taken from the last path segment. For
        ' example, "...\lang\English.lng" adds "English", which matches the way langueINI builds
        ' lang\English.lng from the stored language.
        For Each f In Dirs
            ' Splitting on both separators makes the last element the file name, whichever
            ' separator the path uses.
            Dim fGroups() As String = f.Split("\"c, "/"c)
            ' Each file has its own Try, so one unusable name skips only that file and not the
            ' whole scan.
            Try
                ' A file name with no dot makes IndexOf return -1, and Substring then throws. The
                ' Catch below skips such files.
                LanguageComboBox.Items.Add(fGroups(fGroups.Length - 1).Substring(0, fGroups(fGroups.Length - 1).IndexOf(".")))
            Catch ex As Exception
				' there is an unknown file in the languages directory
				' that is not an ini file => nevermind
			End Try
		Next f

		' select the language in the combobox
		LanguageComboBox.SelectedItem = INI.ReadString("Parameters", "language")

        ' notifier files ComboBox
        NotifierFile.Items.Clear()

        ' Rep, B, C, A and a2 are reused by the news preview scan further down.
        Dim Rep, A As String
        Dim Rep2(), B(), a2() As String
        ' Only the direct subfolders of notifiers are scanned, one skin per folder. Loose files in
        ' notifiers itself are never listed. A missing notifiers folder makes GetDirectories throw
        ' out of init.
        Rep2 = Directory.GetDirectories(Application.StartupPath & "\notifiers\")
        ' C indexes B so that Exit For can stop at the first usable image in a folder.
        Dim C As Integer
        ' Each subfolder is handled the same way: list its files and take the first image whose
        ' base name is not "close".
        For Each Rep In Rep2
            ' Only files directly in the skin folder are seen, not files in its subfolders.
            B = Directory.GetFiles(Rep)
            For C = 0 To B.Length - 1
                ' The same split as in the language scan. The last element is the file name and
                ' the one before it is the skin folder.
                a2 = B(C).Split("\"c, "/"c)
                ' A is the full file name with its extension, for example "back.png".
                A = a2(a2.Length - 1)
                ' These locals have initializers, so they are reset to empty on each pass instead
                ' of keeping the previous file's values.
                Dim l1 As String = ""
                Dim l2 As String = ""
                Dim lImagePath As String = ""
                Try
                    ' A file name with no dot throws here, and a file name shorter than three
                    ' characters throws on the extension check. The Catch skips both.
                    l1 = a2(a2.Length - 1).Substring(0, a2(a2.Length - 1).IndexOf("."))
                    ' The parent folder name: for notifiers\Blue\back.png this is "Blue".
                    lImagePath = a2(a2.Length - 2)
                    ' The extension check uses the last three letters in lower case. ".png"
                    ' matches, but ".jpeg" ends in "peg" and is ignored.
                    l2 = A.ToLower.Substring(A.Length - 3, 3)
                    ' The comparison ignores case, so "Close.PNG" is skipped too. In a folder
                    ' holding close.bmp and skin.bmp, the entry is "folder\skin".
                    If l1.ToLower <> "close" Then
                        ' Only these four three-letter endings count. A file such as "readme.txt"
                        ' is passed over and the loop goes on to the next file.
                        If l2 = "bmp" OrElse l2 = "jpg" OrElse l2 = "png" OrElse l2 = "gif" Then
                            ' An entry is "folder\basename", such as "Blue\back" for
                            ' notifiers\Blue\back.png. Exit For keeps one entry per folder: the
                            ' first image file that is not named "close".
                            NotifierFile.Items.Add(lImagePath & "\" & l1)
                            ' This leaves only the inner loop over files. The outer loop moves on
                            ' to the next skin folder.
                            Exit For
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next C
        Next Rep

        ' default value
        NotifierFile.Items.Add(langueINI.ReadString("Options", "Default"))

        ' choose the notifier file in the combobox
        NotifierFile.SelectedItem = INI.ReadString("Notifier", "notifierFile")
        ' if selectedIndex=-1, then select the default item
        If NotifierFile.SelectedIndex = -1 Then
            ' This runs when the stored value is empty or names a folder that is gone. Both cases
            ' fall back to the default entry.
            NotifierFile.SelectedItem = langueINI.ReadString("Options", "Default")
        End If

        ' News Preview Displays
        NewsPreviewFile.Items.Clear()
        ' Holds the news_preview subfolders. Rep is reused as the loop variable.
        Dim Rep3() As String

        ' Must exist under the startup path, or GetDirectories throws and the rest of init,
        ' including the font labels, is not run.
        Rep3 = Directory.GetDirectories(Application.StartupPath & "\news_preview\")
        ' Each subfolder gives at most one entry, chosen by the checks below.
        For Each Rep In Rep3
            B = Directory.GetFiles(Rep)
            For C = 0 To B.Length - 1
                a2 = B(C).Split("\"c, "/"c)
                ' A is the whole file name, for example "layout.htm", and is used for the
                ' extension test.
                A = a2(a2.Length - 1)
                ' These files are not wrapped in a Try as in the notifier loop. Every file in a
                ' news_preview subfolder must therefore have a dot and a name of at least three
                ' characters, or init throws.
                Dim l1 As String = a2(a2.Length - 1).Substring(0, a2(a2.Length - 1).IndexOf("."))
                ' The folder name becomes the first half of the entry, as in "Dark\layout" for
                ' news_preview\Dark\layout.htm.
                Dim lImagePath As String = a2(a2.Length - 2)
                ' Only names ending in "htm" match, so ".html" files are not listed. As with
                ' notifiers, the first match per folder gives "folder\basename".
                If l1.ToLower <> "close" AndAlso A.ToLower.Substring(A.Length - 3, 3) = "htm" Then
                    ' The entry has the same "folder\basename" shape that UpdateNewsPreview writes
                    ' to the newsPreview key.
                    NewsPreviewFile.Items.Add(lImagePath & "\" & l1)
                    ' Stops at the first match in this folder. Other .htm files in the same folder
                    ' are never listed.
                    Exit For
                End If
            Next C
        Next Rep

        ' add the default list
        NewsPreviewFile.Items.Add(langueINI.ReadString("Options", "Default"))

        ' choose the list to display
        NewsPreviewFile.SelectedItem = INI.ReadString("Appearance", "newsPreview")
        ' if selectedIndex=-1, then select the default item
        If NewsPreviewFile.SelectedIndex = -1 Then
            ' A stored empty string matches no entry, so a saved Default, as well as a missing
            ' folder, falls back to the localized Default item here.
            NewsPreviewFile.SelectedItem = langueINI.ReadString("Options", "Default")
        End If


        'read the treeview font in the ini file
        'and set it to the label that displays the font
        'Update: now the treeview controls the font of the items
        'also the text colors(foreground)
        TreeviewTestLabel.Font = New System.Drawing.Font(INI.ReadString("Advanced", "treeviewFontName"), Single.Parse(INI.ReadString("Advanced", "treeviewFontSize")), FontStyle.Bold)
        ' Color.FromName does not throw on an unknown name. It returns a color with an all-zero
        ' ARGB value.
        TreeviewTestLabel.ForeColor = Color.FromName(INI.ReadString("Advanced", "treeviewFontColor"))
        'read the listview font in the ini file
        'and set it to the label that displays the font
        'Update: now the listview controls the font of the items
        'also the text colors(foreground)
        ListviewTestLabel.Font = New System.Drawing.Font(INI.ReadString("Advanced", "listviewFontName"), Single.Parse(INI.ReadString("Advanced", "listviewFontSize")), FontStyle.Bold)
        ' The stored name must be a colour name. chooseFont maps chosen colours to named colours
        ' so that the name read back here can be resolved.
        ListviewTestLabel.ForeColor = Color.FromName(INI.ReadString("Advanced", "listviewFontColor"))

        ' The flags are cleared after the controls are filled. Only changes made in this session
        ' then trigger the relaunch message.
        languageChanged = False
        ' From here on, only UpdateFonts sets this flag.
        TreeListviewfontChanged = False


    End Sub

    ''' <summary>
    ''' Apply writes every setting before closing. Cancel only closes, so nothing changed in the
    ''' form is saved.
    ''' </summary>
    Private Sub apply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles apply.Click
        ' Nothing else persists the form's state. If any step of updateOptions throws, the Close
        ' below does not run and the dialog stays open.
        updateOptions()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Public and called only when the run entry is absent or empty. It registers the running
    ''' executable to start with the current Windows user.
    ''' </summary>
    Public Sub lancementAuto()
        Dim Key As RegistryKey
        ' The check runs first, so an existing entry is never overwritten.
        If lancementAutoActif() = False Then
            ' The key is opened writable. The value name is the product name and its data is the
            ' executable path. An existing entry is left unchanged, even if its path differs.
            Key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' The value name is Application.ProductName and its data is the full path of the
            ' executable that is running now.
            Key.SetValue(Application.ProductName, Application.ExecutablePath)
            ' Closing the key releases its handle once the write is done.
            Key.Close()
        End If
    End Sub

    ''' <summary>
    ''' Removes the run entry. It is called by UpdateRunOnStart when the box is unticked.
    ''' </summary>
    Private Sub lancementPasAuto()
        Dim Key As RegistryKey
        If lancementAutoActif() = True Then
            ' Must be opened with write access, which the True argument requests, or DeleteValue
            ' would fail.
            Key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' DeleteValue is told to throw if the value is missing. The lancementAutoActif check
            ' above keeps that from happening.
            Key.DeleteValue(Application.ProductName, True)
            ' Releases the handle, as lancementAuto does.
            Key.Close()
        End If
    End Sub

    ''' <summary>
    ''' Startup is counted as on only when the Run key holds a non-empty value under
    ''' Application.ProductName.
    ''' </summary>
    Private Function lancementAutoActif() As Boolean
        ' Feeds runOnStartup in init and guards both registry writers, so the registry and not
        ' options.ini decides the box's initial state.
        Dim Key As RegistryKey
        ' CreateSubKey opens the key, making it first where it is missing (Mono's registry starts empty).
        Key = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        ' GetValue returns Nothing when the value is missing, and in VB Nothing = "" is True. A
        ' missing value and an empty value both count as off.
        If Key.GetValue(Application.ProductName) = "" Then
            ' VB returns a function's result by assigning to its name. Execution continues to the
            ' Close below.
            lancementAutoActif = False
        Else
            lancementAutoActif = True
        End If
        ' The key is closed on both branches before the function returns.
        Key.Close()
    End Function

    ''' <summary>
    ''' Writes every setting in a fixed order and then reacts to the change flags. No step has its
    ''' own Try, so an exception in one step leaves the later settings unwritten.
    ''' </summary>
    Private Sub updateOptions()
        updateMinimizeOnClose()
        updateDisplayTheOpenTab()
        updateConfirmExit()
        updatePopupNotification()
        updateTimePopup()
        updateSound()
        updateNotifierFile()
        ' This stores the box in options.ini. The registry entry itself is changed separately by
        ' UpdateRunOnStart further down.
        updateRunOnStartup()
        updateStartMinimized()
        updateCheckMsgsOnStartup()
        updateExpandAllNodes()
        updateCheckNewVersion()
        ' Must run before the flag check at the end of this method, because it is the only place
        ' languageChanged is set.
        UpdateLanguage()
        ' Also restarts the main form's refresh timer with the new interval.
        UpdateFrequencyUpdates()
        updateKeepAllNews()
        UpdateNbDaysNewsArchived()
        UpdateDeleteReadNewsWhenExiting()
        ' Adds or removes the run entry to match the box.
        UpdateRunOnStart()
        lancementAutoActif()
        UpdateProxy()
        UpdateOpenInDefaultBrowser()
        UpdateOpenFullNewsClicking()
        UpdateCharacters()
        UpdateRefreshPriority()
        UpdateActivateAntipopup()
        UpdateTimeBeforeNewsRead()
        UpdateEnableAnonymousStats()
        ' May set TreeListviewfontChanged. Like UpdateLanguage, it must come before the flag
        ' check.
        UpdateFonts()
        UpdateNewsPreview()

        ' Only the status bar text updates at once. A new language or font takes effect after a
        ' relaunch.
        If languageChanged OrElse TreeListviewfontChanged Then
            ' This runs whenever either flag is set, so a change made only to the fonts also
            ' rewrites the language panel with the selected language name.
            callerForm.StatusBarLanguagePanel.Text = LanguageComboBox.Text
            ' The message text comes from the language that was loaded when this dialog was
            ' opened, not from the newly selected one.
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "PleaseRelaunchTheApplication"), "RSS Xpress")
        End If

    End Sub

    ' SAVE THE SETTINGS MADE IN THE INTERFACE
    '==============================================
    Private Sub updateMinimizeOnClose()
        ' Each writer pairs one control with the section and key that init reads, so a renamed key
        ' must be changed in both places.
        INI.Write("Appearance", "minimizeOnClose", minimizeOnClose.Checked)
    End Sub
    Private Sub updateDisplayTheOpenTab()
        ' The ActivateTheNewTab box is stored under the key DisplayTheOpenTab in the Parameters
        ' section.
        INI.Write("Parameters", "DisplayTheOpenTab", ActivateTheNewTabCheckBox.Checked)
    End Sub
    Private Sub updateConfirmExit()
        ' Stored under Parameters, even though it is shown in the Actions group.
        INI.Write("Parameters", "ConfirmExit", ConfirmExitCheckBox.Checked)
    End Sub
    Private Sub updatePopupNotification()
        ' Read back in init, where an unticked value disables the popup controls.
        INI.Write("Appearance", "popupNotification", popupNotification.Checked)
    End Sub
    Private Sub updateTimePopup()
        ' Stored as typed. TestNotifierButton_Click converts the same text to milliseconds.
        INI.Write("Appearance", "timePopup", timePopup.Text)
    End Sub
    Private Sub updateSound()
        ' Both the flag and the path are written, so the path is kept even while sounds are turned
        ' off.
        INI.Write("Appearance", "playSound", playSound.Checked)
        INI.Write("Appearance", "soundFile", soundFile.Text)
    End Sub
    ''' <summary>
    ''' Storing an empty string for Default keeps the saved value independent of the current
    ''' language. Afterwards Init_Notifier rebuilds the main form's notifier from the new value, and
    ''' TestNotifierButton_Click relies on that.
    ''' </summary>
    Private Sub updateNotifierFile()
        ' translates localized "default string" into an empty string
        ' before writing the result in the ini file
        If NotifierFile.Text <> langueINI.ReadString("Options", "Default") Then
            ' A real skin is stored as "folder\basename", for example "Blue\back".
            INI.Write("Notifier", "notifierFile", NotifierFile.Text)
        Else
            ' In init an empty value matches no entry, so the localized Default item is selected
            ' again.
            INI.Write("Notifier", "notifierFile", "")
        End If

        ' update the form callerform handling of notifiers
        callerForm.Init_Notifier()
    End Sub
    ''' <summary>
    ''' Init does not read this key back: runOnStartup's state comes from the registry.
    ''' </summary>
    Private Sub updateRunOnStartup()
        INI.Write("Startup", "runOnStartup", runOnStartup.Checked)
    End Sub
    ''' <summary>
    ''' The remaining startup options are stored under the same keys that init reads.
    ''' </summary>
    Private Sub updateStartMinimized()
        INI.Write("Startup", "startMinimized", startMinimized.Checked)
    End Sub
    Private Sub updateCheckMsgsOnStartup()
        INI.Write("Startup", "checkMsgsOnStartup", checkMsgsOnStartup.Checked)
    End Sub
    Private Sub updateExpandAllNodes()
        INI.Write("Startup", "expandAllNodes", expandAllNodes.Checked)
    End Sub
    Private Sub updateCheckNewVersion()
        INI.Write("Startup", "checkNewVersion", checkNewVersion.Checked)
    End Sub
    ''' <summary>
    ''' Compares the chosen language with the stored one, raises languageChanged on a difference,
    ''' then stores the choice.
    ''' </summary>
    Private Sub UpdateLanguage()
        ' The old value is read before the write below. Writing first would make the two always
        ' equal, and the relaunch message would never show.
        If LanguageComboBox.Text <> INI.ReadString("Parameters", "language") Then
            ' Nothing here sets the flag back to False. Only init clears it.
            languageChanged = True
        End If
        ' The next time the form is built, langueINI opens lang\<this text>.lng.
        INI.Write("Parameters", "language", LanguageComboBox.Text)
    End Sub
    Private Sub UpdateFrequencyUpdates()
        ' The interval is read back from the file after being written. For example, "15" minutes
        ' gives 15 * 60000 = 900000 ms.
        INI.Write("Parameters", "frequencyUpdates", frequencyUpdates.Text)
        ' a minute = 60000 ms = 60 seconds * 1000 ms
        callerForm.Timer1.Interval = CDbl(INI.ReadString("Parameters", "frequencyUpdates")) * 60000
        ' Start makes the timer run with the new interval from now on.
        callerForm.Timer1.Start()
    End Sub
    Private Sub updateKeepAllNews()
        ' Only the flag is stored. Its enabled state is set by KeepAllNews_CheckStateChanged.
        INI.Write("Parameters", "keepAllNews", KeepAllNews.Checked)
    End Sub
    Private Sub UpdateNbDaysNewsArchived()
        ' The day count is saved even when KeepAllNews is ticked and the box is disabled.
        INI.Write("Parameters", "nbDaysNewsArchived", nbDaysNewsArchived.Text)
    End Sub
    Private Sub UpdateDeleteReadNewsWhenExiting()
        ' Stored under Parameters, next to the other news removal settings.
        INI.Write("Parameters", "DeleteReadNewsWhenExiting", DeleteReadNewsWhenExitingCheckBox.Checked)
    End Sub
    ''' <summary>
    ''' Turns the check box into a registry change. Both helpers check the current entry first, so
    ''' clicking Apply twice with the same choice changes nothing.
    ''' </summary>
    Private Sub UpdateRunOnStart()
        If runOnStartup.Checked = True Then
            ' Adds the entry only when it is absent.
            lancementAuto()
        Else
            ' Removes the entry only when it is present.
            lancementPasAuto()
        End If
    End Sub
    Private Sub UpdateProxy()
        ' All three values are written even when the proxy is off, so the address and port survive
        ' being switched off and on.
        INI.Write("Connection", "useProxy", useProxy.Checked)
        INI.Write("Connection", "proxyAddress", proxyAddress.Text)
        INI.Write("Connection", "proxyPort", proxyPort.Text)
    End Sub
    Private Sub UpdateOpenInDefaultBrowser()
        ' Written under the key OpenInDefaultBrowser. init reads the key openInDefaultBrowser from
        ' the same section.
        INI.Write("Advanced", "OpenInDefaultBrowser", openInDefaultBrowser.Checked)
    End Sub
    Private Sub UpdateOpenFullNewsClicking()
        ' Saved next to its character limit, which UpdateCharacters writes.
        INI.Write("Advanced", "OpenFullNewsClicking", OpenFullNewsClicking.Checked)
    End Sub
    Private Sub UpdateCharacters()
        ' The limit is written whatever the box's enabled state.
        INI.Write("Advanced", "OpenFullNewsClickingCharLimit", DescriptionCharLimit.Text)
    End Sub
    Private Sub UpdateRefreshPriority()
        ' Stores the track bar position, 0 to 4. init reads it back as an integer and the TrackBar
        ' accepts only that range.
        INI.Write("Advanced", "RefreshPriority", RefreshPriorityTrackBar.Value)
    End Sub
    Private Sub UpdateActivateAntipopup()
        ' Saved under the same key that init reads.
        INI.Write("Advanced", "activateAntipopup", ActivateAntipopup.Checked)
    End Sub
    Private Sub UpdateTimeBeforeNewsRead()
        ' Stored as typed. Its 0 to 99 range is enforced only by the Validating handler and
        ' MaxLength.
        INI.Write("Advanced", "timeBeforeNewsRead", TimeBeforeNewsReadTextBox.Text)
    End Sub
    Private Sub UpdateEnableAnonymousStats()
        ' Saved under the same key that init reads.
        INI.Write("Advanced", "EnableAnonymousStats", EnableAnonymousStats.Checked)
    End Sub

    ''' <summary>
    ''' Saves a font only when the test label differs from the main form's control in name, size or
    ''' colour name. Style is not compared, and init always loads the labels in bold. Sizes go
    ''' through ToString and Single.Parse, which both use the current culture. A colour with no
    ''' known name has a hex Name such as "ff123456".
    ''' </summary>
    Private Sub UpdateFonts()
        'first test to see if the font in the treeview is different from the default font
        'if it is, then it will save it to the ini. else it won't
        If callerForm.TreeView1.Font.Name = TreeviewTestLabel.Font.Name AndAlso callerForm.TreeView1.Font.Size = TreeviewTestLabel.Font.Size AndAlso callerForm.TreeView1.ForeColor.Name = TreeviewTestLabel.ForeColor.Name Then
        Else
            'save the treeview font name into the ini
            INI.Write("Advanced", "treeviewFontName", TreeviewTestLabel.Font.Name)
            'save the treeview font size into the ini
            INI.Write("Advanced", "treeviewFontSize", TreeviewTestLabel.Font.Size.ToString)

            'save the treeview font Color into the ini
            INI.Write("Advanced", "treeviewFontColor", TreeviewTestLabel.ForeColor.Name)

            'set the value to true(indicating that we have successfully changed the font
            TreeListviewfontChanged = True
        End If

        'now test to see if the font in the listview is different from the default font
        'if it is, then it will save it to the ini. else it won't
        If callerForm.ListView1.Font.Name = ListviewTestLabel.Font.Name AndAlso callerForm.ListView1.Font.Size = ListviewTestLabel.Font.Size AndAlso callerForm.ListView1.ForeColor.Name = ListviewTestLabel.ForeColor.Name Then
        Else
            'save the listview font name into the ini
            INI.Write("Advanced", "listviewFontName", ListviewTestLabel.Font.Name)
            'save the listview font size into the ini
            INI.Write("Advanced", "listviewFontSize", ListviewTestLabel.Font.Size.ToString)

            'save the listview font color into the ini
            INI.Write("Advanced", "listviewFontColor", ListviewTestLabel.ForeColor.Name)

            'set the value to true(indicating that we have successfully changed the font
            TreeListviewfontChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Mirrors updateNotifierFile: Default is stored as an empty string, then the main form reloads
    ''' its preview through Init_News_Preview.
    ''' </summary>
    Private Sub UpdateNewsPreview()
        ' translates localized "default string" into an empty string
        ' before writing the result in the ini file
        If NewsPreviewFile.Text <> langueINI.ReadString("Options", "Default") Then
            ' A "folder\basename" entry, such as "Dark\layout".
            INI.Write("Appearance", "newsPreview", NewsPreviewFile.Text)
        Else
            ' An empty value selects Default again the next time init runs.
            INI.Write("Appearance", "newsPreview", "")
        End If

        ' update the form callerform handling of news preview
        callerForm.Init_News_Preview()
    End Sub


    '=======================================================

    Private Sub cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cancel.Click
        ' Settings are written only by apply_Click. The control changes made here are lost when
        ' the form closes.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also fires when init sets the box from the ini file. Ticking it disables the day count and
    ''' shows an information box. Unticking it enables the day count again.
    ''' </summary>
    Private Sub KeepAllNews_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeepAllNews.CheckStateChanged
        If KeepAllNews.Checked Then
            nbDaysNewsArchived.Enabled = False
            ' Shown on every change to ticked, from the user or from init.
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "KeepAllNewsAlertMessage"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            nbDaysNewsArchived.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Keeps the address and port boxes usable only while the proxy is on. Their Validating
    ''' handlers also skip their checks while it is off.
    ''' </summary>
    Private Sub useProxy_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles useProxy.CheckStateChanged
        If useProxy.Checked Then
            proxyAddress.Enabled = True
            proxyPort.Enabled = True
        Else
            proxyAddress.Enabled = False
            proxyPort.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The character limit can be edited only when the full news opens on a click.
    ''' </summary>
    Private Sub OpenFullNewsClicking_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenFullNewsClicking.CheckStateChanged
        If OpenFullNewsClicking.Checked Then
            DescriptionCharLimit.Enabled = True
        Else
            DescriptionCharLimit.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' sender is late-bound, so .text resolves at run time against the TextBox. "12" is accepted;
    ''' "3", "abc" and an empty box all reach the FormatException branch.
    ''' </summary>
    Private Sub frequencyUpdates_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles frequencyUpdates.Validating
        Try
            ' This first parse only confirms the text is a number. Non-numeric text throws
            ' FormatException here.
            Integer.Parse(sender.text)

            ' Values below 5 throw the same exception as non-numeric text, so both show one error
            ' message.
            If Integer.Parse(sender.text) < 5 Then
                ' Throwing here lets a value below 5 share the Catch with non-numeric text.
                Throw New FormatException
            End If

            ' An empty string clears any error shown earlier.
            ErrorProvider1.SetError(sender, "")

        Catch ex As FormatException
            ' The message is the localized text followed by " 5", naming the minimum.
            ErrorProvider1.SetError(sender, langueINI.ReadString("Options", "YouHaveToTypeAnInteger>") & " " & 5.ToString)
            ' Cancelling keeps the focus in the box until a valid value is entered.
            e.Cancel = True
        End Try
    End Sub

#Region "Handlers of the appearance, notifier, news preview, connection and advanced tabs"
    ''' <summary>
    ''' A single assignment covers both directions, so unticking disables the three controls and
    ''' ticking enables them again.
    ''' </summary>
    Private Sub popupNotification_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupNotification.CheckStateChanged
        timePopup.Enabled = popupNotification.Checked
        DefaultNotifierButton.Enabled = popupNotification.Checked
        TestNotifierButton.Enabled = popupNotification.Checked
    End Sub

    ''' <summary>
    ''' Same pattern for sound: the two sound buttons follow the check box.
    ''' </summary>
    Private Sub playSound_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles playSound.CheckedChanged
        ChangeSoundButton.Enabled = playSound.Checked
        testSoundButton.Enabled = playSound.Checked
    End Sub

    ''' <summary>
    ''' Lets the user pick a .wav file. The chosen path goes into soundFile, which cannot be typed
    ''' in.
    ''' </summary>
    Private Sub ChangeSoundButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeSoundButton.Click
        ' The filter is set on each click because the OpenFileDialog is shared.
        OpenFileDialog.Filter = "Wave (*.wav)|*.wav"
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            ' On Cancel the text is left as it was.
            soundFile.Text = OpenFileDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Plays soundFile without waiting for it to finish. The return value is ignored and 0 is
    ''' passed as the module handle, since the name is a file path.
    ''' </summary>
    Private Sub testSoundButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles testSoundButton.Click
        PlaySoundA(soundFile.Text, 0, SND_FILENAME Or SND_ASYNC)
    End Sub

    Private Sub TreeviewFontButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeviewFontButton.Click
        ' Both font buttons share chooseFont and differ only in the label they pass.
        chooseFont(TreeviewTestLabel)
    End Sub

    Private Sub ListviewFontButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListviewFontButton.Click
        chooseFont(ListviewTestLabel)
    End Sub

    ''' <summary>
    ''' The chosen font and colour go to the test label, where UpdateFonts reads them back. The colour
    ''' is saved by name, so the named colour of the same value is used when there is one.
    ''' </summary>
    Private Sub chooseFont(ByVal testLabel As Label)
        ' The dialog opens on the label's current font and colour, so it starts from the stored
        ' choice.
        FontDialog1.Font = testLabel.Font
        FontDialog1.Color = testLabel.ForeColor
        ' On Cancel the label keeps its font and colour.
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            testLabel.Font = FontDialog1.Font
            testLabel.ForeColor = FontDialog1.Color
            ' Goes through KnownColor in enum order and keeps the first match. Pure red, ARGB
            ' FFFF0000, becomes Color.Red, whose Name "Red" can later be resolved by
            ' Color.FromName in init.
            For Each known As KnownColor In [Enum].GetValues(GetType(KnownColor))
                ' System colours are skipped even when their ARGB value matches. Without a match,
                ' ForeColor keeps the dialog colour and its hex Name.
                If Not Color.FromKnownColor(known).IsSystemColor AndAlso Color.FromKnownColor(known).ToArgb = FontDialog1.Color.ToArgb Then
                    testLabel.ForeColor = Color.FromKnownColor(known)
                    ' Stops at the first match, so a value shared by two names takes the one
                    ' earlier in the enum.
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Form1.Init_Notifier builds the notifier from the saved skin, so the chosen skin is saved
    ''' for the moment it takes to build the test notifier, then the saved one is put back.
    ''' </summary>
    Private Sub TestNotifierButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestNotifierButton.Click
        ' The stored value is kept so it can be put back after the test. The test reference is
        ' taken between the two Init_Notifier calls.
        Dim savedNotifier As String = INI.ReadString("Notifier", "notifierFile")
        updateNotifierFile()
        taskbarNotifierTest = callerForm.taskbarNotifier1
        INI.Write("Notifier", "notifierFile", savedNotifier)
        callerForm.Init_Notifier()
        ' The popup text comes from the Popup section. For timePopup "5", CDbl then CInt gives 5
        ' and the fourth argument is 5000.
        taskbarNotifierTest.Show("RSS Xpress", langueINI.ReadString("Popup", "YouHave1UnreadMessage"), 300, CInt(CDbl(timePopup.Text) * 1000), 300)
    End Sub

    Private Sub DefaultNotifierButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultNotifierButton.Click
        ' Selecting the localized Default entry makes the apply step store an empty notifierFile
        ' value.
        NotifierFile.SelectedItem = langueINI.ReadString("Options", "Default")
    End Sub

    Private Sub DefaultNewsPreviewButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultNewsPreviewButton.Click
        ' The same for the news preview. Default is saved as an empty newsPreview value.
        NewsPreviewFile.SelectedItem = langueINI.ReadString("Options", "Default")
    End Sub

    Private Sub MoreNotifiersLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles MoreNotifiersLabel.LinkClicked
        ' Builds the link from Form1's shared website member plus a page path. VisitLink then
        ' opens it and minimises the main form.
        VisitLink(Form1.RSSXPressWebsite & "/?page=notifierSkins/notifierSkins.php")
    End Sub

    Private Sub MoreNewsPreviewLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles MoreNewsPreviewLabel.LinkClicked
        ' The same as the notifier link, with the news preview page.
        VisitLink(Form1.RSSXPressWebsite & "/?page=newsPreview/newsPreview.php")
    End Sub

    Private Sub UserStatsHelpIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserStatsHelpIcon.Click
        ' Shows the localized help text for the anonymous stats option in an information box.
        MessageBox.Show(langueINI.ReadString("Options", "AnonymousStatsHelp"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub proxyAddress_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles proxyAddress.Validating
        ' The address is read back with Dns.GetHostByAddress, which takes an IP address, and only while the proxy is used.
        If Not useProxy.Checked OrElse System.Net.IPAddress.TryParse(proxyAddress.Text, Nothing) Then
            ' Clears any earlier error, for example after the proxy has been turned off.
            ErrorProvider1.SetError(sender, "")
        Else
            ErrorProvider1.SetError(sender, langueINI.ReadString("Options", "YouHaveToTypeAnIPAddress"))
            ' Cancelling keeps the focus in the address box until the text is accepted.
            e.Cancel = True
        End If
    End Sub

    Private Sub proxyPort_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles proxyPort.Validating
        ' With the proxy on, the port must be from 1 to 65535. With it off, any earlier error is
        ' cleared and anything is accepted.
        If useProxy.Checked Then validateInteger(sender, e, 1, System.Net.IPEndPoint.MaxPort) Else ErrorProvider1.SetError(sender, "")
    End Sub

    Private Sub nbDaysNewsArchived_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nbDaysNewsArchived.Validating
        ' At least one day must be kept, and MaxLength caps the count at 999.
        validateInteger(sender, e, 1, Integer.MaxValue)
    End Sub

    Private Sub DescriptionCharLimit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DescriptionCharLimit.Validating
        ' Zero is allowed for the character limit.
        validateInteger(sender, e, 0, Integer.MaxValue)
    End Sub

    Private Sub TimeBeforeNewsReadTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TimeBeforeNewsReadTextBox.Validating
        ' Zero is allowed, and MaxLength caps the value at 99.
        validateInteger(sender, e, 0, Integer.MaxValue)
    End Sub

    ''' <summary>
    ''' As frequencyUpdates_Validating: a number outside min..max is refused and the focus kept.
    ''' </summary>
    Private Sub validateInteger(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs, ByVal min As Integer, ByVal max As Integer)
        Dim value As Integer
        ' TryParse returns False on empty or non-numeric text and on overflow, without throwing.
        ' For example, "0" with min 1 fails and "1" passes.
        If Integer.TryParse(sender.text, value) AndAlso value >= min AndAlso value <= max Then
            ErrorProvider1.SetError(sender, "")
        Else
            ' The message ends with the minimum, so nbDaysNewsArchived shows the localized text
            ' followed by " 1".
            ErrorProvider1.SetError(sender, langueINI.ReadString("Options", "YouHaveToTypeAnInteger>") & " " & min.ToString)
            ' Cancelling keeps the focus in the failing box, as frequencyUpdates_Validating does.
            e.Cancel = True
        End If
    End Sub
#End Region

End Class
