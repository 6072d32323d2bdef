''' <summary>
''' Shows an About dialog with the version number, localized labels and links to the website, forums
''' and change log. The constructor keeps the caller form, and VisitLink uses it to call
''' avant_masquer and minimize it before this dialog closes. Label texts come from the language file
''' named in options.ini. They are applied only when init is called after construction. Button1 runs
''' an update check, and a left-button drag on the form moves the window.
''' </summary>
Public Class About
    Private optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' Field initializers run in declaration order, so optionsINI must stay above this line. A
    ''' language value of "Francais" loads lang\Francais.lng.
    ''' </summary>
    Private langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
    Private _callerForm As Form1
    ''' <summary>
    ''' Written by About_MouseDown and added to the screen cursor position in About_MouseMove.
    ''' </summary>
    Dim mouse_offset As Point

    ''' <summary>
    ''' The url parameter is untyped, so any value is passed straight to Process.Start.
    ''' </summary>
    Public Sub VisitLink(ByVal url)
        Try
            System.Diagnostics.Process.Start(url)
            callerForm.avant_masquer()
            callerForm.WindowState = FormWindowState.Minimized
            Me.Close()
        Catch NoBrowser As System.ComponentModel.Win32Exception
            callerForm.avant_masquer()
            callerForm.WindowState = FormWindowState.Minimized
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "UnableToOpenTheLinkThatWasClicked"))
        End Try
    End Sub

    Protected ReadOnly Property callerForm() As Form1
        Get
            Return _callerForm
        End Get
    End Property

    ''' <summary>
    ''' Field initializers have already read both INI files before this body runs, so the language
    ''' is fixed for the lifetime of each dialog instance.
    ''' </summary>
    Public Sub New(ByVal callerForm As Form1)
        _callerForm = callerForm

        InitializeComponent()

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        VisitLink(Form1.RSSXPressWebsite)
    End Sub
    Private Sub updateLanguage()
        Button1.Text = langueINI.ReadString("About", "CheckForNewVersion")
        Label1.Text = langueINI.ReadString("About", "Version")
        LinkLabel2.Text = langueINI.ReadString("About", "OfficialForums")
        LinkLabel1.Text = langueINI.ReadString("About", "OfficialWebsite")
        Ok.Text = langueINI.ReadString("General", "Ok")
        IntroLabel.Text = langueINI.ReadString("About", "IntroText")
        ChangeLogLinkLabel.Text = langueINI.ReadString("About", "ChangeLog")
        CodingLabel.Text = langueINI.ReadString("About", "Coding")
        DesigningLabel.Text = langueINI.ReadString("About", "Designing")
        BetaTestersLabel.Text = langueINI.ReadString("About", "BetaTesters")
        TranslationLabel.Text = langueINI.ReadString("About", "Translation")
        TranslationAuthorsLabel.Text = langueINI.ReadString("About", "TranslationAuthors")

        Me.Text = langueINI.ReadString("About", "AboutRSSXpress")
    End Sub
    ''' <summary>
    ''' Labels keep their designer texts until this runs, because updateLanguage is only called
    ''' here.
    ''' </summary>
    Public Sub init()
        VersionNumber.Text = Form1.version
        ' This re-enables the button that a False result in Button1_Click disables, so each call
        ' to init allows one more check.
        Button1.Enabled = True
        updateLanguage()
    End Sub

    ''' <summary>
    ''' A new update object is created on every click, so no state carries over between checks.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim update As New update
        Dim result As Boolean
        result = update.checkNewVersion(Form1.RSSXPressWebsite, Form1.version, True)
        ' Only a False result changes this dialog: the button stays disabled until init runs
        ' again.
        If Not result Then
            Button1.Enabled = False
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        VisitLink("http://feedreader.example/forum/")
    End Sub

    Private Sub Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ok.Click
        Me.Close()
    End Sub

    Private Sub ChangeLogLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ChangeLogLinkLabel.LinkClicked
        ' Only the exact value "Francais" gets the French change log; every other language gets
        ' the English one.
        If optionsINI.ReadString("Parameters", "language") = "Francais" Then
            VisitLink("http://feedreader.example/fr/?page=versionsHistory/versionsHistory.php")
        Else
            VisitLink("http://feedreader.example/en/?page=versionsHistory/versionsHistory.php")
        End If
    End Sub

    Private Sub About_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' This stores the negated client-area press point. For example, pressing at (10,5) with
        ' the cursor at screen (300,200) moves Location to (290,195).
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub About_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Only a left-button drag moves the window.
        If e.Button = MouseButtons.Left Then
            ' MousePosition is in screen coordinates, while mouse_offset came from client
            ' coordinates. Adding them keeps the pressed point under the cursor as it moves.
            Dim mousePos As Point = MousePosition
            mousePos.Offset(mouse_offset.X, mouse_offset.Y)
            Location = mousePos
        End If
    End Sub
End Class
