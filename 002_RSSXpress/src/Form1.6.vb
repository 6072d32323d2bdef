Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.Mail
Imports System.Security.Cryptography
Imports System.Threading
Imports System.ComponentModel
Imports Rss
Imports Atom.Core
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports Crazyht.Net

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim newFolder As newFolder
    Dim newFeed As newFeed
    Dim about
    Dim search As search

    Dim newsPreview As String

    ' THREADS

    Private Sub updateFeed(ByVal feedId As Integer, ByVal feedUrl As String)
        Dim SQLreader As OleDbDataReader
        Dim linkArticle As String
        Dim feedAtom As Atom.Core.AtomFeed
        Dim feedRss As Rss.RssFeed
        Dim updateOK As Boolean = False
        If feedId > 0 Then
            Dim SQLconnection As New OleDbConnection
            SQLconnection.ConnectionString = connectionString
            Dim SQLcommand As New OleDbCommand("SELECT * FROM feeds WHERE id=" & feedId.ToString, SQLconnection)
            Try
                SQLconnection.Open()
                SQLreader = SQLcommand.ExecuteReader
                SQLreader.Read()

                StatusBarPanel.Text = langueINI.ReadString("StatusBar", "Updating") & " " & SQLreader("title")
                If SQLreader("websiteUrl") = "#" Then updateOK = True
            Finally
                SQLconnection.Close()
                SQLreader.Close()
            End Try
        End If

        Try
            ' IS it a RSS feed ?
            If optionsINI.ReadString("Connection", "useProxy") Then ' With a proxy
                Dim proxyHost As System.Net.IPHostEntry = System.Net.Dns.GetHostByAddress(optionsINI.ReadString("Connection", "proxyAddress"))
                feedRss = Rss.RssFeed.Read(feedUrl, New System.Net.WebProxy(proxyHost.HostName, Int32.Parse(optionsINI.ReadString("Connection", "proxyPort"))))
            Else
                feedRss = Rss.RssFeed.Read(feedUrl)
            End If

            ' UPDATE DESCRIPTION AND URL OF THE FEED
            Dim feedDescription As String = feedRss.Channels(0).Description
            If updateOK Then
                Dim SQLconnection As New OleDbConnection
                SQLconnection.ConnectionString = connectionString
                Dim SQLcommand As OleDbCommand ' With image
                If feedRss.Channels(0).Image Is Nothing Then
                    SQLcommand = New OleDbCommand("UPDATE feeds SET description=@description, websiteUrl=@website, imageUrl='' WHERE id=" & feedId.ToString, SQLconnection)
                Else
                    SQLcommand = New OleDbCommand("UPDATE feeds SET description=@description, websiteUrl=@website, imageUrl=@image WHERE id=" & feedId.ToString, SQLconnection)
                End If
                SQLcommand.Parameters.Add("@description", System.Web.HttpUtility.HtmlDecode(feedRss.Channels(0).Description))
                SQLcommand.Parameters.Add("@website", feedRss.Channels(0).Link.ToString)
                If feedRss.Channels(0).Image IsNot Nothing Then SQLcommand.Parameters.Add("@image", feedRss.Channels(0).Image.Url.ToString)
                Try
                    SQLconnection.Open()
                    SQLcommand.ExecuteNonQuery()
                Finally
                    SQLconnection.Close()
                End Try

                ' UPDATE DESCRIPTION AND URL OF THE FEED IN RAM MEMORY
                TreeView1.findFeedByIdInTreeview(feedId).Tag.setDescription(System.Web.HttpUtility.HtmlDecode(feedRss.Channels(0).Description))
                TreeView1.findFeedByIdInTreeview(feedId).Tag.setWebsiteUrl(feedRss.Channels(0).Link.ToString)
                If feedRss.Channels(0).Image Is Nothing = False Then TreeView1.findFeedByIdInTreeview(feedId).Tag.setImageUrl(feedRss.Channels(0).Image.Url.ToString) Else TreeView1.findFeedByIdInTreeview(feedId).Tag.setImageUrl("")
            End If
            updateFeed_rss(feedId, feedUrl)

        Catch ex As Exception
            If updateOK Then
                ' IS it a ATOM feed ?
                Try
                    If optionsINI.ReadString("Connection", "useProxy") Then ' With a proxy
                        Dim RequestAtom As System.Net.WebRequest = System.Net.WebRequest.Create(feedUrl)
                        Dim gateway As System.Net.IPHostEntry = System.Net.Dns.GetHostByAddress(optionsINI.ReadString("Connection", "proxyAddress"))
                        RequestAtom.Proxy = New System.Net.WebProxy(gateway.HostName, Int32.Parse(optionsINI.ReadString("Connection", "proxyPort")))
                        feedAtom = AtomFeed.Load(RequestAtom)
                    Else
                        feedAtom = AtomFeed.Load(feedUrl)
                    End If
                Catch ex2 As Exception
                    updateError = updateError & langueINI.ReadString("MsgboxMessage", "TheUrl") & " " & feedUrl & " " & langueINI.ReadString("MsgboxMessage", "SeemsNotToBeAvailable") & vbCr
                    Exit Sub
                End Try


                ' GET THE ATOM LINK
                Dim link As Atom.Core.AtomLink
                For Each link In feedAtom.Links
                    If link.Rel = 0 Then
                        linkArticle = link.HRef.ToString
                    End If
                Next

                ' UPDATE DESCRIPTION AND URL OF THE FEED
                Dim SQLconnection As New OleDbConnection
                SQLconnection.ConnectionString = connectionString
                Dim SQLcommand As New OleDbCommand("UPDATE feeds SET description=@description, websiteUrl=@website, imageUrl='' WHERE id=" & feedId.ToString, SQLconnection)
                SQLcommand.Parameters.Add("@description", System.Web.HttpUtility.HtmlDecode(feedAtom.Tagline.Content))
                SQLcommand.Parameters.Add("@website", linkArticle)
                Try
                    SQLconnection.Open()
                    SQLcommand.ExecuteNonQuery()
                Finally
                    SQLconnection.Close()
                End Try

                ' UPDATE DESCRIPTION AND URL OF THE FEED IN RAM MEMORY
                TreeView1.findFeedByIdInTreeview(feedId).Tag.setDescription(System.Web.HttpUtility.HtmlDecode(feedAtom.Tagline.Content))
                TreeView1.findFeedByIdInTreeview(feedId).Tag.setWebsiteUrl(linkArticle)
            End If
            updateFeed_atom(feedId, feedUrl)
        End Try
    End Sub

    Public Sub updateOneFeed(ByVal feedId)
        Dim SQLconnection As New OleDbConnection
        SQLconnection.ConnectionString = connectionString
        Dim SQLreader As OleDbDataReader
        Dim SQLcommand As OleDbCommand
        Dim feedUrl As String
        updateError = ""
        newMsg = False

        SQLcommand = New OleDbCommand("SELECT * FROM feeds WHERE id=" & feedId.ToString, SQLconnection)
        Try
            SQLconnection.Open()
            SQLreader = SQLcommand.ExecuteReader
            SQLreader.Read()
            feedUrl = SQLreader("url")
        Finally
            SQLconnection.Close()
            SQLreader.Close()
        End Try

        updateFeed(feedId, feedUrl)
        StatusBarPanel.Text = langueINI.ReadString("StatusBar", "UpdatingFinished")


        updateListview()

        ' POPUP IF NEW MESSAGE
        Dim popupDelegate As New popupNotificationDelegate(AddressOf popupNotification)
        Me.Invoke(popupDelegate)
        ' --------------------

        If updateError <> "" AndAlso Me.Visible AndAlso Me.WindowState <> FormWindowState.Minimized Then
            updateError = updateError & vbCr & langueINI.ReadString("MsgboxMessage", "PossibleReasons") & vbCr & "1. " & langueINI.ReadString("MsgboxMessage", "YourProxyConfigInTheOptionsIsWrong") & vbCr & "2. " & langueINI.ReadString("MsgboxMessage", "TheRSSfeedsAreCurrentlyDown")
            MessageBox.Show(updateError, "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Public Sub updateFeedsFolder(ByVal folderId)


        Dim SQLconnection As New OleDbConnection
        SQLconnection.ConnectionString = connectionString
        Dim SQLreader As OleDbDataReader
        Dim SQLcommand As OleDbCommand
        updateError = ""
        newMsg = False

        SQLcommand = New OleDbCommand("SELECT count(*) as nb FROM feeds WHERE folder=" & folderId.ToString, SQLconnection)
        Try
            SQLconnection.Open()
            SQLreader = SQLcommand.ExecuteReader
            SQLreader.Read()
            ProgressBar1.Maximum = SQLreader("nb")
        Finally
            SQLreader.Close()
            SQLconnection.Close()
        End Try
        SQLcommand = New OleDbCommand("SELECT * FROM feeds WHERE folder=" & folderId.ToString, SQLconnection)

        Try
            SQLconnection.Open()
            SQLreader = SQLcommand.ExecuteReader
            Do While SQLreader.Read()
                updateFeed(SQLreader("id"), SQLreader("url"))
                ProgressBar1.PerformStep()

            Loop


        Finally
            SQLreader.Close()
            SQLconnection.Close()

        End Try
        ProgressBar1.PerformStep()
        ProgressBar1.Value = 0
        StatusBarPanel.Text = langueINI.ReadString("StatusBar", "UpdatingFinished")

        ' AFFICHAGE DES CHOSES
        updateListview()

        ' POPUP IF NEW MESSAGE
        Dim popupDelegate As New popupNotificationDelegate(AddressOf popupNotification)
        Me.Invoke(popupDelegate)
        ' --------------------

        If updateError <> "" AndAlso Me.Visible AndAlso Me.WindowState <> FormWindowState.Minimized Then
            updateError = updateError & vbCr & langueINI.ReadString("MsgboxMessage", "PossibleReasons") & vbCr & "1. " & langueINI.ReadString("MsgboxMessage", "YourProxyConfigInTheOptionsIsWrong") & vbCr & "2. " & langueINI.ReadString("MsgboxMessage", "TheRSSfeedsAreCurrentlyDown")
            MessageBox.Show(updateError, "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub


    Private Sub updateFeeds()

        sendIdUser()

        buttonRefresh.Pushed = True

        Dim SQLconnection As New OleDbConnection
        SQLconnection.ConnectionString = connectionString
        Dim SQLreader As OleDbDataReader
        Dim SQLcommand As OleDbCommand
        updateError = ""
        newMsg = False

        If UpdateOnlyAuto Then
            SQLcommand = New OleDbCommand("SELECT count(*) as nb FROM feeds WHERE autorefresh=True", SQLconnection)
        Else
            SQLcommand = New OleDbCommand("SELECT count(*) as nb FROM feeds", SQLconnection)
        End If

        Try
            SQLconnection.Open()
            SQLreader = SQLcommand.ExecuteReader
            SQLreader.Read()
            ProgressBar1.Maximum = SQLreader("nb") + 1
        Finally
            SQLreader.Close()
            SQLconnection.Close()
        End Try

        If UpdateOnlyAuto Then
            SQLcommand = New OleDbCommand("SELECT * FROM feeds WHERE autorefresh=True", SQLconnection)
        Else
            SQLcommand = New OleDbCommand("SELECT * FROM feeds", SQLconnection)
        End If

        Try
            SQLconnection.Open()
            SQLreader = SQLcommand.ExecuteReader
            Do While SQLreader.Read()
                updateFeed(SQLreader("id"), SQLreader("url"))
                ProgressBar1.PerformStep()

            Loop


        Finally
            SQLreader.Close()
            SQLconnection.Close()

        End Try
        ProgressBar1.PerformStep()

        If optionsINI.ReadString("Parameters", "language") = "Francais" Then
            updateFeed(-1, "http://news.example/rss/news_FR.xml")
        Else
            updateFeed(-1, "http://news.example/rss/news_EN.xml")
        End If

        ProgressBar1.Value = 0
        StatusBarPanel.Text = langueINI.ReadString("StatusBar", "UpdatingFinished")
        buttonRefresh.Pushed = False

        ' AFFICHAGE DES CHOSES
        updateListview()

        ' POPUP IF NEW MESSAGE
        Dim popupDelegate As New popupNotificationDelegate(AddressOf popupNotification)
        Me.Invoke(popupDelegate)
        ' --------------------

        If updateError <> "" AndAlso Me.Visible AndAlso Me.WindowState <> FormWindowState.Minimized Then
            updateError = updateError & vbCr & langueINI.ReadString("MsgboxMessage", "PossibleReasons") & vbCr & "1. " & langueINI.ReadString("MsgboxMessage", "YourProxyConfigInTheOptionsIsWrong") & vbCr & "2. " & langueINI.ReadString("MsgboxMessage", "TheRSSfeedsAreCurrentlyDown")
            MessageBox.Show(updateError, "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


    End Sub

    Public Sub updateFeeds_thread()
        If buttonRefresh.Pushed = True Then
            If thread_update Is Nothing = False Then thread_update.Abort()
            If thread_TreenodeUpdate Is Nothing = False Then thread_TreenodeUpdate.Abort()
            buttonRefresh.Pushed = False
            ProgressBar1.Value = 0
            StatusBarPanel.Text = langueINI.ReadString("StatusBar", "Ready")
        Else
            Dim PingThread As New Thread(AddressOf ping)
            PingThread.Start()
            PingThread.Join()
            If connected AndAlso updateInProgress() = False Then
                thread_update = New Thread(AddressOf updateFeeds)
                thread_update.Priority = optionsINI.ReadInteger("Advanced", "RefreshPriority")
                thread_update.Start()
            End If
        End If


    End Sub

    Public Sub updateFeedsFolder_thread(ByVal folderId As Integer)
        Dim PingThread As New Thread(AddressOf ping)
        PingThread.Start()
        PingThread.Join()
        If connected AndAlso updateInProgress() = False Then
            Dim UpdateTreenodeFolder As New UpdateTreenodeFeeds(Me, folderId)
            thread_TreenodeUpdate = New Thread(AddressOf UpdateTreenodeFolder.updateTreeviewFolder)
            thread_TreenodeUpdate.Priority = optionsINI.ReadInteger("Advanced", "RefreshPriority")
            thread_TreenodeUpdate.Start()
        End If

    End Sub

    Public Sub updateOneFeed_thread(ByVal feedId As Integer)
        Dim PingThread As New Thread(AddressOf ping)
        PingThread.Start()
        PingThread.Join()

        If connected AndAlso updateInProgress() = False Then
            Dim UpdateTreenodeFeed As New UpdateTreenodeFeeds(Me, feedId)
            thread_TreenodeUpdate = New Thread(AddressOf UpdateTreenodeFeed.updateTreeviewFeed)
            thread_TreenodeUpdate.Priority = optionsINI.ReadInteger("Advanced", "RefreshPriority")
            thread_TreenodeUpdate.Start()
        End If

    End Sub


    ' PING 
    Private Sub ping()


        If optionsINI.ReadString("Connection", "useProxy") Then
            pingAvecProxy()
            Return
        End If
        pingSansProxy()

    End Sub
    Private Sub pingSansProxy()

        If NetworkManagement.IsOnline Then
            connected = True
        Else
            StatusBarPanel.Text = langueINI.ReadString("StatusBar", "ConnectionFailure")
            connected = False
        End If

        Return

    End Sub
    Private Sub pingAvecProxy()

        Dim objPing As New Crazyht.Net.Ping()
        objPing.Host = optionsINI.ReadString("Connection", "proxyAddress")
        If objPing.Ping() = -1 Then
            StatusBarPanel.Text = langueINI.ReadString("StatusBar", "ConnectionFailureProxy")
            connected = False
            Return
        End If
        connected = True
        Return

    End Sub

    ' VIDER LE NAVIGATEUR
    Private Sub BlankPageBrowser()
        Browser.Navigate("about:blank")
        Do
            Application.DoEvents()
        Loop Until Browser.ReadyState = SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE
    End Sub

    Public Sub BrowserChangeBody(ByVal strNewBody As String)
        Dim strPath As String
        Dim stmStream As FileStream
        Dim stmWriter As StreamWriter
        Dim sw As IO.IOException

        If File.Exists(Application.StartupPath.ToString & "\temp.htm") = True Then
            Try
                File.Delete(Application.StartupPath.ToString & "\temp.htm")
            Catch sw
                Exit Sub
            End Try
        End If

        strPath = Application.StartupPath.ToString & "\temp.htm"

        stmStream = New FileStream(strPath, FileMode.OpenOrCreate, FileAccess.Write)

        stmWriter = New StreamWriter(stmStream, System.Text.Encoding.Unicode)
        stmWriter.WriteLine(strNewBody)
        stmWriter.Flush()
        stmWriter.Close()
        stmStream.Close()

        Browser.Navigate(Application.StartupPath.ToString & "\temp.htm")

    End Sub

    Private Sub Browser_NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles Browser.NewWindow2
        If optionsINI.ReadString("Advanced", "activateAntipopup") Then
            If MessageBox.Show(langueINI.ReadString("MsgboxMessage", "DoYouWantToAllowThisPopup"), langueINI.ReadString("MsgboxMessage", "PopupDetected"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                e.cancel = True
            End If
        End If
    End Sub
    Private Function createFeedsHTMLsource(ByVal feedTitle As String, ByVal itemTitle As String, ByVal imageUrl As String, ByVal websiteUrl As String, ByVal description As String, ByVal link As String) As String
        Dim temp As String
        temp = newsPreview
        temp = temp.Replace("#Feed#", langueINI.ReadString("BrowserPreview", "Feed"))
        temp = temp.Replace("#FeedTitle#", feedTitle)
        temp = temp.Replace("#Title#", langueINI.ReadString("BrowserPreview", "Title"))
        temp = temp.Replace("#ItemTitle#", itemTitle)
        temp = temp.Replace("#install#", "news_preview/")

        If imageUrl <> "" Then
            temp = temp.Replace("#WebsiteUrl#", websiteUrl)
            temp = temp.Replace("#ImageUrl#", imageUrl)
            temp = temp.Replace("#Start_Image#", "")
            temp = temp.Replace("#End_Image#", "")
        Else
            temp = temp.Remove(temp.IndexOf("#Start_Image#"), temp.IndexOf("#End_Image#") - temp.IndexOf("#Start_Image#") + 11)
        End If
        temp = temp.Replace("#Description#", description)
        temp = temp.Replace("#Link#", link)
        temp = temp.Replace("#AccessToTheFullNews#", langueINI.ReadString("BrowserPreview", "AccessToTheFullNews"))

        Return temp

    End Function

    Private Sub Browser_BeforeNavigate2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles Browser.BeforeNavigate2
        If e.uRL.ToString.Substring(0, 4) = "http" Then
            If optionsINI.ReadString("Advanced", "openInDefaultBrowser") Then openNewsURLDefaultBrowser(e.uRL) Else openNewsURLOnglet(e.uRL)
            e.cancel = True
        End If
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        If updateInProgress() = False Then
            UpdateOnlyAuto = True
            updateFeeds_thread()
        End If
    End Sub

    Private Sub TimerMarkRead_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerMarkRead.Tick
        MarkAsRead(ListView1.SelectedItems(0))
        TimerMarkRead.Stop()
    End Sub


    '
    ' Clic sur un bouton de la toolbar
    '
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "newFolder"
                toolbarNewFolder()
            Case "newFeed"
                toolbarNewFeed()
            Case "delete"
                toolbarDelete()
            Case "refresh"
                toolbarRefresh()
            Case "options"
                toolbarOptions()
            Case "search"
                toolbarSearch()
            Case "about"
                toolbarAbout()
        End Select
    End Sub
    Private Sub toolbarNewFolder()
        newFolder.FolderNameBox.Text = langueINI.ReadString("NewFolder", "NewFolderName")
        newFolder.ShowDialog()
    End Sub
    Private Sub toolbarNewFeed()
        newFeed.init()
        Try
            If Clipboard.GetDataObject.GetData(DataFormats.Text).ToString.Substring(0, 7) = "http://" Then
                newFeed.UrlBox.Text = Clipboard.GetDataObject.GetData(DataFormats.Text)

            Else
                newFeed.UrlBox.Text = ""

            End If
        Catch ex As NullReferenceException
            newFeed.UrlBox.Text = ""
        Catch ex As ArgumentOutOfRangeException
            newFeed.UrlBox.Text = ""
        End Try

        newFeed.ShowDialog()

    End Sub

End Class
