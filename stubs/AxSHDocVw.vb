' Stands in for the Internet Explorer WebBrowser ActiveX control (AxSHDocVw/SHDocVw interop). Not a renderer: it keeps
' the address, history, ready state and events, and shows the loaded page's text read-only.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Global.AxSHDocVw

    Public Class AxWebBrowser
        Inherits Control
        Implements ISupportInitialize

        Public Event BeforeNavigate2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_BeforeNavigate2Event)
        Public Event NavigateComplete2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NavigateComplete2Event)
        Public Event NewWindow2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NewWindow2Event)

        Public Property ContainingControl As ContainerControl
        Public ReadOnly Property LocationURL As String = ""
        Public ReadOnly Property ReadyState As SHDocVw.tagREADYSTATE = SHDocVw.tagREADYSTATE.READYSTATE_UNINITIALIZED

        Private history As New List(Of String)
        Private position As Integer = -1
        Private page As New TextBox
        Private WithEvents client As WebClient

        Public Sub New()
            page.Multiline = True
            page.ReadOnly = True
            page.BackColor = Color.White
            page.ScrollBars = ScrollBars.Vertical
            page.Dock = DockStyle.Fill
            Controls.Add(page)
        End Sub

        Public Sub Navigate(ByVal url As String)
            Dim e As New DWebBrowserEvents2_BeforeNavigate2Event(url)
            ' As through COM, a handler's exception goes back to the control as a failed call: the navigation goes on
            Try
                RaiseEvent BeforeNavigate2(Me, e)
            Catch ex As Exception
            End Try
            If e.cancel Then Return
            history.RemoveRange(position + 1, history.Count - position - 1)
            history.Add(url)
            position = history.Count - 1
            LoadPage()
        End Sub

        Public Sub GoBack()
            If position > 0 Then position -= 1 : LoadPage()
        End Sub

        Public Sub GoForward()
            If position < history.Count - 1 Then position += 1 : LoadPage()
        End Sub

        Public Sub CtlRefresh()
            If position >= 0 Then LoadPage()
        End Sub

        Private Sub LoadPage()
            _LocationURL = history(position)
            _ReadyState = SHDocVw.tagREADYSTATE.READYSTATE_LOADING
            Try
                If LocationURL.StartsWith("about:") Then
                    ShowPage("")
                ElseIf LocationURL.StartsWith("http:") OrElse LocationURL.StartsWith("https:") Then
                    ' A new client replaces the one still loading, whose result is then ignored
                    client = New WebClient
                    client.DownloadStringAsync(New Uri(LocationURL))
                Else
                    ShowPage(File.ReadAllText(LocationURL.Replace("\"c, Path.DirectorySeparatorChar)))
                End If
            Catch ex As Exception
                ShowPage(ex.Message)
            End Try
        End Sub

        Private Sub client_DownloadStringCompleted(ByVal sender As Object, ByVal e As DownloadStringCompletedEventArgs) Handles client.DownloadStringCompleted
            If e.Error IsNot Nothing Then ShowPage(e.Error.Message) Else ShowPage(e.Result)
        End Sub

        ' Shows the page as plain text: scripts, styles and tags removed, block ends as line breaks
        Private Sub ShowPage(ByVal html As String)
            Dim s As String = Regex.Replace(html, "<(script|style)\b.*?</\1\s*>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\s+", " ")
            s = Regex.Replace(s, "<(br|/?(p|div|h\d|li|tr|title|table))\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            s = WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]*>", ""))
            page.Text = Regex.Replace(s, "( *\r\n *)+", vbCrLf).Trim()
            _ReadyState = SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE
            Try
                RaiseEvent NavigateComplete2(Me, New DWebBrowserEvents2_NavigateComplete2Event(LocationURL))
            Catch ex As Exception
            End Try
        End Sub

        ' Lays the page out when shown: Mono skips it while the control sits in a hidden tab page.
        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            PerformLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class DWebBrowserEvents2_BeforeNavigate2Event
        Public uRL As Object
        Public cancel As Boolean

        Public Sub New(ByVal uRL As Object)
            Me.uRL = uRL
        End Sub
    End Class

    Public Class DWebBrowserEvents2_NavigateComplete2Event
        Public uRL As Object

        Public Sub New(ByVal uRL As Object)
            Me.uRL = uRL
        End Sub
    End Class

    Public Class DWebBrowserEvents2_NewWindow2Event
        Public cancel As Boolean
    End Class

End Namespace

Namespace Global.SHDocVw

    Public Enum tagREADYSTATE
        READYSTATE_UNINITIALIZED = 0
        READYSTATE_LOADING = 1
        READYSTATE_COMPLETE = 4
    End Enum

    ' Only imported by the program
    Public Enum ShellWindowTypeConstants
        SWC_EXPLORER = 0
    End Enum

End Namespace
