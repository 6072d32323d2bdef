Public Class ExitApplication
    Inherits System.Windows.Forms.Form

    Private optionsINI As INIReader = New INIReader(Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' Relies on optionsINI being declared above it, since field initializers run in declaration
    ''' order. A language value of English gives lang\English.lng under the startup folder.
    ''' </summary>
    Private langueINI As INIReader = New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
    Private _callerForm As Form1
    Protected ReadOnly Property callerForm() As Form1
        Get
            Return _callerForm
        End Get
    End Property

    Public Sub New(ByVal callerForm As Form1)
        MyBase.New()

        '
        'On récupére le form à fermer pour qu'une fois que l'on aura appuyé sur Yes,
        'il puisse appeller la fonction ExitApplication2
        '

        _callerForm = callerForm

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Replaces the designer's English texts with those from the language file each time the dialog
    ''' loads.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        AreYouSureYouWantToQuit.Text = langueINI.ReadString("ExitApplication", "AreYouSureYouWantToQuit")
        Me.Text = langueINI.ReadString("ExitApplication", "ExitRSSXpress")
        ButtonYes.Text = langueINI.ReadString("General", "Yes")
        ButtonNo.Text = langueINI.ReadString("General", "No")
        DoNotAskAgainThisQuestion.Text = langueINI.ReadString("ExitApplication", "DoNotAskAgainThisQuestion")
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Closes the dialog only; the checkbox is ignored here, so nothing is written.
    ''' </summary>
    Private Sub ButtonNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNo.Click
        Me.Close()
    End Sub

    Private Sub ButtonYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonYes.Click

        '
        'Ne plus jamais afficher cette question (changement dans le fichier options.ini)
        '
        If DoNotAskAgainThisQuestion.Checked Then
            ' Only a checked box writes; leaving it unchecked keeps the stored setting.
            optionsINI.Write("Parameters", "ConfirmExit", "False")
        End If

        '
        'Commande appellée depuis cette boite de dialogue
        '
        callerForm.ExitApplication2()

        Me.Close()

    End Sub
End Class
