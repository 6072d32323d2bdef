' Starts the program by making sure options.ini names a language whose .lng file exists, asking
' through SelectLanguage if not, and then runs Form1 as the main window.
Option Explicit On 

Module launch
    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <System.STAThread()> _
    Public Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.DoEvents()
        Dim optionsINI As New INIReader(System.Windows.Forms.Application.StartupPath & "\config\options.ini")
        ' OrElse skips the file check when no language is set.
        If optionsINI.ReadString("Parameters", "language") = "" OrElse Not System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng") Then
            Dim frmSelectLanguage As New SelectLanguage()
            frmSelectLanguage.ShowDialog()
            ' Cancel leaves no language file chosen and ends the program (its Application.Exit finds no message loop yet).
            If Not System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng") Then Exit Sub
        End If
        System.Windows.Forms.Application.Run(New Form1())
    End Sub
End Module
