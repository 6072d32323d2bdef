Imports System.Net

''' <summary>
''' Looks for a newer version: website & "/version.txt" holds the newest version number, e.g. "1.2.0".
''' </summary>
Public Class update

    ''' <summary>
    ''' Returns True when the website offers a newer version than version; it then opens
    ''' DownloadNewVersion. When verbose, it also says when there is none or the site cannot be reached.
    ''' </summary>
    Public Function checkNewVersion(ByVal website As String, ByVal version As String, ByVal verbose As Boolean) As Boolean
        Dim optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
        Dim langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
        Dim found As Boolean = False
        Try
            Dim newest() As String = New WebClient().DownloadString(website & "/version.txt").Trim().Split("."c)
            Dim running() As String = version.Split("."c)
            ' Numbers are compared one by one; a missing one counts as 0, so "1.0" = "1.0.0".
            Dim i, a, b As Integer
            For i = 0 To Math.Max(newest.Length, running.Length) - 1
                a = 0
                b = 0
                If i < newest.Length Then a = Integer.Parse(newest(i))
                If i < running.Length Then b = Integer.Parse(running(i))
                If a <> b Then
                    found = a > b
                    Exit For
                End If
            Next
        Catch ex As Exception
            If verbose Then
                MessageBox.Show(langueINI.ReadString("Update", "CannotReachWebsite"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return False
        End Try

        If found Then
            Dim download As New DownloadNewVersion
            download.ShowDialog()
        ElseIf verbose Then
            MessageBox.Show(langueINI.ReadString("Update", "NoNewVersion"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return found
    End Function

End Class
