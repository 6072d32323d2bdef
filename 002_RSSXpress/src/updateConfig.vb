' Brings config\options.ini up to the running version: every key of the shipped options.ini
' (embedded as RSSXpress.options.ini) that the file lacks is added with its default value.
Public Class updateConfig

    Public Sub update(ByVal version As String)
        Dim optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
        If optionsINI.ReadString("Parameters", "version") = version Then Exit Sub

        Dim reader As New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("RSSXpress.options.ini"))
        Dim line As String = reader.ReadLine
        Dim section As String = ""
        Do While Not line Is Nothing
            line = line.Trim()
            If line.StartsWith("[") Then
                section = line.Trim("["c, "]"c)
            ElseIf line.IndexOf("=") > 0 Then
                Dim key As String = line.Substring(0, line.IndexOf("=")).Trim()
                If optionsINI.ReadString(section, key, Nothing) Is Nothing Then
                    optionsINI.Write(section, key, line.Substring(line.IndexOf("=") + 1).Trim())
                End If
            End If
            line = reader.ReadLine
        Loop
        reader.Close()

        optionsINI.Write("Parameters", "version", version)
    End Sub

End Class
