Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Configuration.Install
Partial Public Class Options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps to winmm PlaySoundA. SND_FILENAME makes the name a file path, and SND_ASYNC returns at
    ''' once instead of waiting for the sound to finish.
    ''' </summary>
    Private Declare Function HeardSound Lib "winmm.dll" Alias "PlaySoundA" (ByVal lpszName As String, ByVal hModule As Long, ByVal dwFlags As Long) As Long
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
    Dim languageChanged As Boolean
    Dim TreeListviewfontChanged As Boolean

#Region " Windows Form Designer generated code "

    Private _callerForm As Form1
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog

    ''' <summary>
    ''' The dialog is minimised and closed only when no exception is thrown, or when Process.Start
    ''' raises a Win32Exception. Any other exception shows a localized message and leaves the dialog
    ''' open.
    ''' </summary>
    Public Sub VisitLink(ByVal url As Object)
        Try
            System.Diagnostics.Process.Start(url)
            ' avant_masquer runs before the caller is minimised, in both this path and the
            ' Win32Exception path. Keep the two paths in the same order.
            callerForm.avant_masquer()
            Me.callerForm.WindowState = FormWindowState.Minimized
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
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents apply As System.Windows.Forms.Button
    Friend WithEvents cancel As System.Windows.Forms.Button
    Public WithEvents taskbarNotifierTest As TaskBarNotifier

    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents TabPageParameters As System.Windows.Forms.TabPage
    Friend WithEvents ActionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ConfirmExitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents minimizeOnClose As System.Windows.Forms.CheckBox
    Friend WithEvents NewsRemovalGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lastDays As System.Windows.Forms.Label
    Friend WithEvents nbDaysNewsArchived As System.Windows.Forms.TextBox
    Friend WithEvents KeepAllNews As System.Windows.Forms.CheckBox
    Friend WithEvents KeepTheNewsOfTheLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshFrequencyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents testSoundButton As System.Windows.Forms.Button
    Friend WithEvents frequencyUpdates As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LanguageGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TabPageConnection As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ProxySettingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents proxyPortLabel As System.Windows.Forms.Label
    Friend WithEvents MoreNotifiersLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents proxyAdressLabel As System.Windows.Forms.Label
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
    Friend WithEvents timePopup As System.Windows.Forms.TextBox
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
    Friend WithEvents RefreshPriorityTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents AnonymousStatsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents playSound As System.Windows.Forms.CheckBox
    Friend WithEvents UserStatsHelpIcon As System.Windows.Forms.PictureBox
    Friend WithEvents EnableAnonymousStats As System.Windows.Forms.CheckBox
    Friend WithEvents TimeBeforeBarkingNewsReadGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents secondsLabel As System.Windows.Forms.Label
    Friend WithEvents TimeBeforeNewsReadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MouseClicksGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Characters As System.Windows.Forms.Label
    Friend WithEvents DescriptionCharLimit As System.Windows.Forms.TextBox
    Friend WithEvents WhenDescriptionLessThan As System.Windows.Forms.Label
    Friend WithEvents OpenFullNewsClicking As System.Windows.Forms.CheckBox
    Friend WithEvents openInDefaultBrowser As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents soundFile As System.Windows.Forms.TextBox
    Friend WithEvents ActivateTheNewTabCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteReadNewsWhenExitingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NewsPreviewGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NewsPreviewFile As System.Windows.Forms.ComboBox
    Friend WithEvents NewsPreviewFileLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultNewsPreviewButton As System.Windows.Forms.Button
    Friend WithEvents MoreNewsPreviewLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ActivateAntipopup As System.Windows.Forms.CheckBox
    Friend WithEvents AntipopupGroupBox As System.Windows.Forms.GroupBox

#End Region

End Class
