Imports System.IO
Imports System.Collections.Generic

' Reads and writes an INI file as Windows does: section and key names without case, the value
' after the first "=", trimmed. The file is read again on every call.
Public Class INIReader
    Private path As String

    Public Sub New(ByVal path As String)
        If System.IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\", "/")
        Me.path = path
    End Sub

    ' Gives the index of the key's line (-1 when missing) and, in sectionEnd, the line after the
    ' section's last entry (-1 when the section is missing).
    Private Function Find(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Compare(line.Substring(1, line.Length - 2).Trim(), section, True) = 0
                If inSection AndAlso sectionEnd = -1 Then sectionEnd = i + 1
            ElseIf inSection AndAlso line <> "" Then
                sectionEnd = i + 1
                If line.IndexOf("=") > 0 AndAlso String.Compare(line.Substring(0, line.IndexOf("=")).Trim(), key, True) = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    Private Function ReadLines() As List(Of String)
        If File.Exists(path) Then Return New List(Of String)(File.ReadAllLines(path))
        Return New List(Of String)
    End Function

    ' defaultValue is given back when the key is missing, as GetPrivateProfileString does.
    Public Function ReadString(ByVal section As String, ByVal key As String, Optional ByVal defaultValue As String = "") As String
        Dim lines As List(Of String) = ReadLines()
        Dim i As Integer = Find(lines, section, key, 0)
        If i = -1 Then Return defaultValue
        Return lines(i).Substring(lines(i).IndexOf("=") + 1).Trim()
    End Function

    Public Function ReadInteger(ByVal section As String, ByVal key As String) As Integer
        Dim value As Integer
        Integer.TryParse(ReadString(section, key), value)
        Return value
    End Function

    Public Sub Write(ByVal section As String, ByVal key As String, ByVal value As Object)
        Dim lines As List(Of String) = ReadLines()
        Dim sectionEnd As Integer
        Dim i As Integer = Find(lines, section, key, sectionEnd)
        If i <> -1 Then
            lines(i) = lines(i).Substring(0, lines(i).IndexOf("=") + 1) & CStr(value)
        ElseIf sectionEnd <> -1 Then
            lines.Insert(sectionEnd, key & "=" & CStr(value))
        Else
            lines.Add("[" & section & "]")
            lines.Add(key & "=" & CStr(value))
        End If
        File.WriteAllLines(path, lines.ToArray())
    End Sub
End Class
