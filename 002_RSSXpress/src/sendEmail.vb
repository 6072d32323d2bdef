Option Strict Off
Option Explicit On

Module sendEmail

    Public Function OpenEmail(ByVal EmailAddress As String, Optional ByVal Subject As String = "", Optional ByVal Body As String = "") As Boolean
        Dim result As Boolean = True
        Dim mailUrl As String = EmailAddress

        ' The prefix check ignores case, so an address that already starts with "MailTo:" is not
        ' prefixed a second time.
        If LCase(Left(mailUrl, 7)) <> "mailto:" Then
            mailUrl = "mailto:" & mailUrl
        End If
        If Subject <> "" Then
            ' Escaping stops spaces, "&" or "?" in the text from splitting the query string.
            mailUrl = mailUrl & "?subject=" & Uri.EscapeDataString(Subject)
        End If
        If Body <> "" Then
            ' The first parameter needs "?" and later ones need "&". With subject "Hi" and body
            ' "Yo", the result is mailto:a?subject=Hi&body=Yo.
            mailUrl = mailUrl & IIf(Subject = "", "?", "&")
            mailUrl = mailUrl & "body=" & Uri.EscapeDataString(Body)
        End If

        ' Any failure to launch the mail handler returns False rather than throwing.
        Try
            Process.Start(mailUrl)
        Catch ex As Exception
            result = False
        End Try

        Return result
    End Function

End Module
