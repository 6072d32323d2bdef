' Lets the user choose an interface language from the files in the lang folder next to the
' executable, and saves the choice to config\options.ini. On load, the combo box lists each file's
' name up to its first dot, with English preselected. OK writes the choice and closes the form;
' Cancel ends the whole application.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class SelectLanguage

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Dim optionsINI As INIReader = New INIReader(System.Windows.Forms.Application.StartupPath & "\config\options.ini")

    Private Sub SelectLanguage_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        LanguageComboBox.Items.Clear()

        Dim langueDIR As String
        Dim lang() As String = Directory.GetFiles(System.Windows.Forms.Application.StartupPath & "\lang\")
        Dim nomdufichier() As String
        For Each langueDIR In lang
            nomdufichier = langueDIR.Split("\"c, "/"c)
            ' Takes the last path segment and cuts it at its first dot, so "English.lng" gives
            ' "English"; a file name without a dot makes IndexOf return -1 and Substring throw.
            LanguageComboBox.Items.Add(nomdufichier(nomdufichier.Length - 1).Substring(0, nomdufichier(nomdufichier.Length - 1).IndexOf(".")))
        Next langueDIR

        LanguageComboBox.SelectedItem = "English"
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' The saved text is what the browser tab later uses to build the path lang\<language>.lng.
        optionsINI.Write("Parameters", "language", LanguageComboBox.Text)
        Me.Dispose()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Application.Exit()
    End Sub

End Class
