Option Strict On
Option Explicit On 
Imports System.Net
Imports System.IO

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Net.Mail


''' <summary>
''' Updating happens in two steps. The first click of Button1 streams the setup file from the update
''' server into the application folder and advances a progress bar as it goes. It then relabels the
''' button so the next click starts the downloaded setup and closes the form. buttonAction holds the
''' current step and decides what Button1_Click does. All visible texts come from the language file
''' named in options.ini, which the constructor reads.
''' </summary>
Public Class DownloadNewVersion
    ''' <summary>
    ''' Holds "Download" until the file is saved, then "Install". Button1_Click compares against
    ''' these exact strings.
    ''' </summary>
    Private buttonAction As String
    Private optionsINI As INIReader
    Private langueINI As INIReader

    Private _callerForm As Form1
    Protected ReadOnly Property callerForm() As Form1
        Get
            Return Me._callerForm
        End Get
    End Property

    Private Sub language()
        Me.NewVersionAvailableLabel.Text = Me.langueINI.ReadString("Update", "ANewVersionOfRSSXpressIsAvailable")
        Me.Button1.Text = Me.langueINI.ReadString("Update", "Download")
        Me.StateLabel.Text = Me.langueINI.ReadString("Update", "ReadyToDownload")
        Me.Button2.Text = Me.langueINI.ReadString("Update", "Later")
    End Sub

    Public Sub New()
        ' options.ini is read first because its Parameters/language value picks the .lng file
        ' loaded next; a value of "english" opens lang\english.lng.
        Me.optionsINI = New INIReader(Application.StartupPath + "\config\options.ini")
        Me.langueINI = New INIReader(Application.StartupPath + "\lang\" + Me.optionsINI.ReadString("Parameters", "language") + ".lng")
        Me._callerForm = callerForm

        InitializeComponent()

        buttonAction = "Download"

        ' Runs after InitializeComponent because it writes into controls that the designer code
        ' creates.
        language()
    End Sub

    Private Sub downloadInstallFile()
        Dim fr As FileStream
        Dim a() As Byte
        Dim dlCount, read As Int32
        Dim repeatDL As Boolean
        Dim comm As Object

        Me.StateLabel.Text = Me.langueINI.ReadString("Update", "Downloading") + "..." 'user know that he must wait 
        Me.Button1.Enabled = False 'disable the button to avoid user to press it while downloading
        Me.Button2.Visible = False


        'ask for the download url
        Dim wReq As WebRequest = WebRequest.Create("http://updates.example/download.php?action=update")
        Dim wResp As WebResponse

        wResp = wReq.GetResponse()

        comm = New System.IO.StreamReader(wResp.GetResponseStream())

        Me.ProgressBar1.Visible = True
        Me.ProgressBar1.Minimum = 1
        Me.ProgressBar1.Value = 1
        ' Each loop pass adds 1023 to the bar, the most bytes one read can return, so the bar
        ' roughly tracks bytes written against ContentLength.
        Me.ProgressBar1.Step = 1023

        Dim request As WebRequest
        Dim response As WebResponse


        fr = New FileStream(Application.StartupPath + "\" + "RSS Xpress setup.exe", FileMode.Create, FileAccess.Write)
        request = WebRequest.Create("http://updates.example/" + "RSS Xpress setup.exe")

        response = request.GetResponse()
        Me.ProgressBar1.Maximum = Convert.ToInt32(response.ContentLength)

        Dim ReceiveStream As Stream
        ReceiveStream = response.GetResponseStream()


        ReDim a(1023)

        read = 0
        dlCount = 0
        repeatDL = True

        Do While (repeatDL) 'boucle que si vrai
            ' Asks for at most a.Length - 1 = 1023 bytes, so read never exceeds 1023 and the
            ' branch below always sets writeCount to read.
            read = ReceiveStream.Read(a, 0, a.Length - 1) 'lecture du flux
            If (read <= 0) Then 'ca devient égal à 0 lorsque c'est fini on quite
                Exit Do
            End If

            Dim writeCount As Int32

            If (read < a.Length - 1) Then
                writeCount = read
            Else
                writeCount = a.Length - 1
            End If

            fr.Write(a, 0, writeCount) 'écrit le contenu de l buffer

            dlCount = dlCount + read 'on continu à écrire le fichier

            Me.ProgressBar1.PerformStep() 'increase the progress bar
        Loop

        ReceiveStream.Close()
        fr.Close()
        response.Close()
        wResp.Close()

        buttonAction = "Install"
        Me.Button1.Text = Me.langueINI.ReadString("Update", "Install")
        Me.StateLabel.Text = Me.langueINI.ReadString("Update", "DownloadFinishedClickOnInstallButton")
        Me.Button1.Enabled = True
    End Sub

    Private Sub installFile()
        Me.Button1.Enabled = False

        ' The path is quoted because the file name contains spaces. Wait is False, so the form
        ' closes without waiting for the setup to finish.
        Shell("""" + Application.StartupPath + "\" + "RSS Xpress setup.exe""", AppWinStyle.NormalFocus, False, -1)

        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A click during the download can't reach here, since Button1 is disabled until the file
        ' is written.
        If Me.buttonAction = "Download" Then
            downloadInstallFile()
        ElseIf Me.buttonAction = "Install" Then
            installFile()
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
