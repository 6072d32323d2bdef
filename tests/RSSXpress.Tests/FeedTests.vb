Imports System.IO
Imports System.Net
Imports System.Threading

''' <summary>
''' Subscribing and refreshing, with an RSS 2.0 and an Atom 1.0 file (and a favicon) served from 127.0.0.1 by the test.
''' </summary>
Public Class FeedTests
    Implements IDisposable

    ''' <summary>
    ''' Serves the entries of files by path on a free loopback port, so the program reads feeds and
    ''' icons over real HTTP.
    ''' </summary>
    Private ReadOnly server As New HttpListener
    Private ReadOnly files As New Dictionary(Of String, Byte())
    Private ReadOnly base As String
    ' The status bar text each time a feed is requested (the update thread waits for the answer meanwhile)
    Private ReadOnly statusSeen As New List(Of String)
    ''' <summary>
    ''' Set only by the refresh test. While it is Nothing, no status text is recorded.
    ''' </summary>
    Private watched As RSSXpress.Form1
    Private Shared ReadOnly IconsDir As String = Path.Combine(Application.StartupPath, "temp", "feedsIcons")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own server, port and icon
    ''' folder.
    ''' </summary>
    Public Sub New()
        Reset()
        ' Emptied first, so a test's icon asserts only see files that this test made.
        If Directory.Exists(IconsDir) Then Directory.Delete(IconsDir, True)
        Directory.CreateDirectory(IconsDir)
        ' Binding to port 0 lets the system pick a free port. The probe is stopped so the
        ' HttpListener can take that port for base.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        base = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        server.Prefixes.Add(base)
        server.Start()
        ' A background thread does not keep the test process alive after the run.
        Call New Thread(AddressOf Serve) With {.IsBackground = True}.Start()
        files("favicon.ico") = Convert.FromBase64String("AAABAAEAAQEAAAEAIAAwAAAAFgAAACgAAAABAAAAAgAAAAEAIAAAAAAACAAAAAAAAAAAAAAAAAAAAAAAAAAAAP//AAAAAA==")
        ' Two items, First and Second. Later tests expect "R (2)" from this file.
        files("rss.xml") = Rss("First", "Second")
        files("atom.xml") = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><feed xmlns=""http://www.w3.org/2005/Atom""><title>Local Atom</title><subtitle>Atom tagline</subtitle>" &
            "<link rel=""self"" href=""" & base & "atom.xml""/><link href=""" & base & "blog/""/>" &
            "<entry><title>Entry A</title><summary>a</summary><link href=""" & base & "a""/></entry></feed>")
    End Sub

    ''' <summary>
    ''' Each title gives one item, whose link is base &amp; title and whose description is title
    ''' &amp; " text". "&amp;amp;amp;" is decoded by the XML parser to "News &amp;amp; notes", and
    ''' the tests expect "News &amp; notes" to be stored, so a second decoding is needed on the way.
    ''' </summary>
    Private Function Rss(ByVal ParamArray titles() As String) As Byte()
        Dim items As String = ""
        For Each title As String In titles
            items &= "<item><title>" & title & "</title><description>" & title & " text</description><link>" & base & title & "</link><category>Cat</category></item>"
        Next
        Return Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><rss version=""2.0""><channel><title>Local RSS</title><description>News &amp;amp; notes</description><link>" & base & "site/</link>" & items & "</channel></rss>")
    End Function

    ''' <summary>
    ''' Handles one request at a time and answers 404, with an empty body, for any path not in
    ''' files. Close in Dispose makes GetContext throw, and the empty Catch then ends the thread.
    ''' </summary>
    Private Sub Serve()
        Try
            Do
                Dim context As HttpListenerContext = server.GetContext()
                Dim name As String = context.Request.Url.AbsolutePath.TrimStart("/"c)
                Dim bytes() As Byte = Nothing
                ' Only feed requests (.xml) are recorded, not favicon requests. The lock guards
                ' the list, which the test thread reads after the refresh.
                If watched IsNot Nothing AndAlso name.EndsWith(".xml") Then SyncLock statusSeen : statusSeen.Add(watched.StatusBarPanel.Text) : End SyncLock
                If files.TryGetValue(name, bytes) Then
                    context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                Else
                    context.Response.StatusCode = 404
                End If
                ' The response is only sent when it is closed. Without Close, the program's
                ' request would hang.
                context.Response.Close()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Close()
    End Sub

    ''' <summary>Waits, pumping the window's messages, until the refresh threads and then the news list's have ended.</summary>
    Private Shared Sub WaitForRefresh(ByVal window As RSSXpress.Form1)
        For Each name As String In {"thread_update", "thread_TreenodeUpdate", "thread_displayNewsInListview"}
            Dim worker As Thread = FieldOf(window, name)
            While worker IsNot Nothing AndAlso worker.IsAlive
                Application.DoEvents()
                Thread.Sleep(10)
            End While
        Next
        ' One more pass handles messages that were queued just as the last thread ended.
        Application.DoEvents()
    End Sub

    ''' <summary>The New feed dialog as its handlers drive it (init, URL page, Next); Done is left to the caller.</summary>
    Private Shared Function NewFeedDialog(ByVal window As RSSXpress.Form1, ByVal url As String) As RSSXpress.newFeed
        Dim dialog As New RSSXpress.newFeed(window)
        dialog.init()
        ' Shown modeless, so that its pages' visibility can be read; the program shows it with ShowDialog
        dialog.Show()
        dialog.UrlBox.Text = url
        CallPrivate(dialog, "NextButton_Click", Nothing, EventArgs.Empty)
        Return dialog
    End Function

    ''' <summary>
    ''' Calls the private handler by name with no sender and empty event arguments, as its control's
    ''' event would.
    ''' </summary>
    Private Shared Sub Click(ByVal target As Object, ByVal handler As String)
        CallPrivate(target, handler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Gives one string of all feeds in id order, with title|description|websiteUrl|folder per
    ''' feed, joined by ";". For example, "Local RSS|News &amp; notes|&lt;base&gt;site/|0;Local
    ''' Atom|Atom tagline|&lt;base&gt;blog/|1". The inner ORDER BY sets the order in which the rows
    ''' reach group_concat.
    ''' </summary>
    Private Const FeedsSql As String = "SELECT group_concat(title || '|' || description || '|' || websiteUrl || '|' || folder, ';') FROM (SELECT * FROM feeds ORDER BY id)"

    <Fact>
    Public Sub SubscribingStoresTheFeedShowsItWithItsIconAndReadsItsNews()
        Using window As RSSXpress.Form1 = StartMainWindow()
            Dim dialog As RSSXpress.newFeed = NewFeedDialog(window, base & "rss.xml")
            Assert.Equal("Local RSS|News & notes|True", dialog.TitleBox.Text & "|" & dialog.DescriptionBox.Text & "|" & dialog.PageDescription.Visible)
            Click(dialog, "DoneButton_Click")
            WaitForRefresh(window)
            dialog = NewFeedDialog(window, base & "atom.xml")
            dialog.NewFolderRadio.Checked = True
            dialog.NewFolderTextBox.Text = "Blogs"
            Click(dialog, "DoneButton_Click")
            WaitForRefresh(window)
            ' Folder 0 is the top level. The Atom feed went into the new folder, which got id 1.
            Assert.Equal("Local RSS|News & notes|" & base & "site/|0;Local Atom|Atom tagline|" & base & "blog/|1", Sql(FeedsSql))
            Assert.Equal("Blogs", Sql("SELECT folderName FROM folders WHERE id=1"))
            Dim tree As RSSXpress.RSStreeview = window.TreeView1
            ' Each node is shown as its text, with its children in braces. The count in
            ' parentheses is the unread items: 2 for the RSS file and 1 for the Atom entry. The
            ' folder shows the sum of its feeds.
            Assert.Equal("My feeds{Blogs (1){Local Atom (1)}, Local RSS (2)}, RSS Xpress news", NodeTexts(tree.Nodes))
            Assert.Equal("Entry A|a|" & base & "a;First|First text|" & base & "First;Second|Second text|" & base & "Second",
                         Sql("SELECT group_concat(title || '|' || description || '|' || link, ';') FROM (SELECT * FROM items ORDER BY title)"))
            ' The favicon is fetched from the site (here from the server's root, as site/favicon.ico is not found) and shown
            For Each id As Integer In {1, 2}
                Assert.True(File.Exists(Path.Combine(IconsDir, id & ".ico")))
                ' An index above 1 shows that the feed's own icon was added past the list's first
                ' two images.
                Assert.True(tree.findFeedByIdInTreeview(id).ImageIndex > 1)
            Next
            ' With the options' proxy (this server), an RSS address is read as well
            Dim ini As New RSSXpress.INIReader(OptionsFile)
            ini.Write("Connection", "useProxy", "True")
            ini.Write("Connection", "proxyAddress", "127.0.0.1")
            ' A proxied request still reaches this server's host and port, and the server serves
            ' by path, so the same rss.xml comes back.
            ini.Write("Connection", "proxyPort", New Uri(base).Port)
            dialog = NewFeedDialog(window, base & "rss.xml")
            Assert.Equal("Local RSS|True", dialog.TitleBox.Text & "|" & dialog.PageDescription.Visible)
            ' The proxy step must pass without any message box.
            Assert.Empty(Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub StoredFaviconIsShownAtStart()
        File.WriteAllBytes(Path.Combine(IconsDir, "1.ico"), files("favicon.ico"))
        ' Port 1 has nothing to serve, so only the stored icon can give this feed its image.
        Sql("INSERT INTO feeds (id, folder, title, url, websiteUrl, autorefresh) VALUES (1, 0, 'R', 'http://127.0.0.1:1/r.xml', '', 1)")
        Using window As RSSXpress.Form1 = StartMainWindow()
            Dim index As Integer = window.TreeView1.findFeedByIdInTreeview(1).ImageIndex
            Assert.True(index > 1)
            ' The image list still holds the icon once the file's image is disposed
            Assert.True(CType(window.arborescence.Images(index), Bitmap).GetPixel(8, 8).R > 200)
        End Using
    End Sub

    <Fact>
    Public Sub NewFeedRefusesWhatCannotBeStored()
        ' Feed 1 already holds rss.xml in Blogs. Feed 2 takes the title "Local Atom" under another
        ' address, so subscribing atom.xml clashes on the name.
        Sql("INSERT INTO folders (id, folderName) VALUES (1, 'Blogs');" &
            "INSERT INTO feeds (id, folder, title, url, websiteUrl, autorefresh) VALUES (1, 1, 'Mine', '" & base & "rss.xml', '', 1), (2, 0, 'Local Atom', 'http://127.0.0.1:1/other.xml', '', 1)")
        Using window As RSSXpress.Form1 = StartMainWindow()
            ' The unreachable address gives the first message and leaves the dialog on the URL
            ' page.
            Dim dialog As RSSXpress.newFeed = NewFeedDialog(window, "http://127.0.0.1:1/gone.xml")
            Assert.True(dialog.PageURL.Visible)
            ' Done with an empty URL gives "Please fill in all the fields."
            dialog.UrlBox.Text = ""
            Click(dialog, "DoneButton_Click")
            dialog = NewFeedDialog(window, base & "rss.xml")
            Click(dialog, "DoneButton_Click")
            ' The first Done gives the name clash. The second asks for folder "blogs", which
            ' differs from "Blogs" only in case, and is still refused.
            dialog = NewFeedDialog(window, base & "atom.xml")
            Click(dialog, "DoneButton_Click")
            dialog.NewFolderRadio.Checked = True
            dialog.NewFolderTextBox.Text = "blogs"
            Click(dialog, "DoneButton_Click")
            Assert.Equal({"The feed could not be read: check the URL, your connection and your proxy settings.",
                          "Please fill in all the fields.",
                          "You already have this feed in the folder Blogs",
                          "This name already exists, please choose another one.",
                          "You already have a folder with this name."}, Dialogs)
            ' Neither feeds nor folders changed: 2 feeds and 1 folder, as inserted.
            Assert.Equal(2L, Sql("SELECT count(*) FROM feeds"))
            Assert.Equal(1L, Sql("SELECT count(*) FROM folders"))
        End Using
    End Sub

    <Fact>
    Public Sub RefreshAllStoresEachNewItemOnceAndUpdatesCountsStatusAndPopup()
        ' Feeds imported without their details (site "#") get them at their first refresh.
        Sql("INSERT INTO folders (id, folderName) VALUES (1, 'Blogs');" &
            "INSERT INTO feeds (id, folder, title, url, description, websiteUrl, autorefresh) VALUES (1, 0, 'R', '" & base & "rss.xml', '', '#', 1), (2, 1, 'A', '" & base & "atom.xml', '', '#', 0)")
        ' The sound plays through the winmm stand-in (which checks the WAV header only) on a thread of its own
        Dim wav As String = Path.Combine(ConfigDir, "new.wav")
        File.WriteAllText(wav, "RIFF    WAVEfmt ")
        Dim ini As New RSSXpress.INIReader(OptionsFile)
        ini.Write("Appearance", "playSound", "True")
        ini.Write("Appearance", "soundFile", wav)
        Using window As RSSXpress.Form1 = StartMainWindow()
            ' From now on, the server records the status bar text at each feed request.
            watched = window
            Click(window, "MainMenuRefresh_Click")
            WaitForRefresh(window)
            ' A is refreshed too, although its autorefresh is 0. A manual refresh of everything
            ' reads every feed.
            Assert.Equal("My feeds{Blogs (1){A (1)}, R (2)}, RSS Xpress news", NodeTexts(window.TreeView1.Nodes))
            ' The "#" sites and empty descriptions are replaced by what the feeds give. The
            ' Replace drops the title column from FeedsSql.
            Assert.Equal("News & notes|" & base & "site/|0;Atom tagline|" & base & "blog/|1", Sql(FeedsSql.Replace("title || '|' || ", "")))
            Assert.Contains("Updating R", statusSeen)
            Assert.Contains("Updating A", statusSeen)
            Assert.Equal("Update finished", window.StatusBarPanel.Text)
            Assert.Equal(3, window.ProgressBar1.Maximum)
            Assert.Equal(0, window.ProgressBar1.Value)
            ' 3 unread is the 2 RSS items plus the 1 Atom entry.
            Assert.Equal("RSS Xpress - You have 3 unread messages", window.NotifyIcon1.Text)
            Assert.True(window.taskbarNotifier1.Visible)
            Assert.Equal("You have 3 unread messages", FieldOf(window.taskbarNotifier1, "contentText"))
            ' Only the built-in news feed (not served here) is listed as unavailable
            Assert.Single(Dialogs)
            Assert.DoesNotContain(base, Dialogs(0))

            ' Read news stay read; only the one new item is added
            window.TreeView1.MarkAllNewsAsRead(window.TreeView1.findFeedByIdInTreeview(1))
            ' After feed 1 is marked read, the file gains a third item. The count then drops from
            ' 2 to 1 for R, while A keeps its 1, so the total is 2 and the item count goes from 3
            ' to 4.
            files("rss.xml") = Rss("First", "Second", "Third")
            ' The popup is hidden first, so that Visible afterwards reflects only this refresh.
            window.taskbarNotifier1.Hide()
            Click(window, "TrayiconMenuRefresh_Click")
            WaitForRefresh(window)
            Assert.Equal("My feeds{Blogs (1){A (1)}, R (1)}, RSS Xpress news", NodeTexts(window.TreeView1.Nodes))
            Assert.Equal(2, window.TreeView1.getAllNbUnread)
            Assert.Equal(4L, Sql("SELECT count(*) FROM items"))
            Assert.Equal(1L, Sql("SELECT count(*) FROM items WHERE itemRead=0 AND feed=1"))
            Assert.Equal("RSS Xpress - You have 2 unread messages", window.NotifyIcon1.Text)

            ' Nothing new: no item added, no popup
            window.taskbarNotifier1.Hide()
            Click(window, "MainMenuRefresh_Click")
            WaitForRefresh(window)
            Assert.Equal(4L, Sql("SELECT count(*) FROM items"))
            Assert.False(window.taskbarNotifier1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AutomaticRefreshAtStartReadsOnlyTheAutorefreshFeeds()
        Call New RSSXpress.INIReader(OptionsFile).Write("Startup", "checkMsgsOnStartup", "True")
        Call New RSSXpress.INIReader(OptionsFile).Write("Appearance", "popupNotification", "False")
        Sql("INSERT INTO feeds (id, folder, title, url, websiteUrl, autorefresh) VALUES (1, 0, 'R', '" & base & "rss.xml', '', 0), (2, 0, 'A', '" & base & "atom.xml', '', 1)")
        Using window As RSSXpress.Form1 = StartMainWindow()
            WaitForRefresh(window)
            ' Only A (autorefresh 1) was read. R shows no count because it has no items.
            Assert.Equal("My feeds{A (1), R}, RSS Xpress news", NodeTexts(window.TreeView1.Nodes))
            Assert.False(window.taskbarNotifier1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshOfOneFolderOrOneFeedReadsOnlyThose()
        Sql("INSERT INTO folders (id, folderName) VALUES (1, 'Blogs');" &
            "INSERT INTO feeds (id, folder, title, url, websiteUrl, autorefresh) VALUES (1, 0, 'R', '" & base & "rss.xml', '', 1), (2, 1, 'A', '" & base & "atom.xml', '', 1)")
        Using window As RSSXpress.Form1 = StartMainWindow()
            Dim tree As RSSXpress.RSStreeview = window.TreeView1
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            Click(window, "UpdateTheseFeedsItem_Click")
            WaitForRefresh(window)
            ' Refreshing the folder reads only A, so R still has no count.
            Assert.Equal("My feeds{Blogs (1){A (1)}, R}, RSS Xpress news", NodeTexts(tree.Nodes))
            tree.SelectedNode = tree.findFeedByIdInTreeview(1)
            Click(window, "MenuItem4_Click")
            WaitForRefresh(window)
            Assert.Equal("My feeds{Blogs (1){A (1)}, R (2)}, RSS Xpress news", NodeTexts(tree.Nodes))
            ' 1 Atom entry plus 2 RSS items.
            Assert.Equal(3L, Sql("SELECT count(*) FROM items"))
            ' The selected feed's news are listed
            Assert.Equal(2, window.ListView1.Items.Count)
            Assert.Empty(Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub UnreachableFeedEndsInTheWarning()
        Sql("INSERT INTO feeds (id, folder, title, url, websiteUrl, autorefresh) VALUES (1, 0, 'Gone', 'http://127.0.0.1:1/gone.xml', '', 1)")
        Using window As RSSXpress.Form1 = StartMainWindow()
            window.TreeView1.SelectedNode = window.TreeView1.findFeedByIdInTreeview(1)
            Click(window, "MenuItem4_Click")
            WaitForRefresh(window)
            ' The lines of the warning are separated by vbCr alone.
            Assert.Equal({"The URL http://127.0.0.1:1/gone.xml seems not to be available." & vbCr & vbCr & "Possible reasons:" & vbCr &
                          "1. Your proxy settings in the options are wrong." & vbCr & "2. The RSS feeds are currently down."}, Dialogs)
            ' A feed that fails still lets the update end normally, and no item is stored.
            Assert.Equal("Update finished", window.StatusBarPanel.Text)
            Assert.Equal(0L, Sql("SELECT count(*) FROM items"))
        End Using
    End Sub
End Class
