Imports System.Data.OleDb
Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Variables declaration "

    'Version
    Public Const version As String = "1.0"
    Public Const RSSXPressWebsite As String = "http://feedsite.example"

    'Options
    Private options As Options
    Private exitWindows As ExitApplication

    'INI files
    Private optionsINI As INIReader
    Private langueINI As INIReader

    '-------------------- VARIABLES ----------------------
    'New Messages
    Private newMsg As Boolean

    'Error when updating
    Private updateError As String

    'Check for updates
    Private UpdateOnlyAuto As Boolean

    'Connected
    Private connected As Boolean

    'Windows maximized
    Private winMaximized As Boolean

    'Application loaded
    Private applicationLoaded As Boolean

    'Drag&Drop
    Private folder As Folder

    'Progressbar
    Private sbcProgressBar As StatusBarChild

    'ConnectionString
    Public connectionString As String

    'User's ID
    Private idUser As Integer

    'Threads
    Private thread_update As Thread
    Private thread_TreenodeUpdate As Thread

    'Controls

#End Region

#Region " On Loading "

    ''' <summary>
    ''' Restores the layout from the options file, fills the feed tree and starts the optional
    ''' startup checks. The tree is filled before its first node is selected and the notifier is
    ''' initialised.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Checking if the application is not already running
        ProcessExist()

        'Loading of the treeview
        InitTreeview()

        'Form icon
        Me.Icon = New System.Drawing.Icon(MyBase.GetType(), "notifyIcon.ico")


        'Updating the configuration files
        Dim updateConfig As New updateConfig
        updateConfig.update(version)

        'Setting the variable idUser
        SetIdUser()

        'Updating the progressBar
        sbcProgressBar = New StatusBarChild(ProgressBar1, StatusBar1, 2, StatusBarChild.PaneIndex.Pane2)

        'Updating the statusbar
        StatusBarLanguagePanel.Text = optionsINI.ReadString("Parameters", "language")

        'Updating the tray icon
        NotifyIcon1.Icon = New System.Drawing.Icon(MyBase.GetType(), "notifyIcon.ico")

        'Updating the "My feeds' label
        If optionsINI.ReadString("Appearance", "myFeeds") <> "" Then
            onglets.TabPages(0).Text = optionsINI.ReadString("Appearance", "myFeeds")
        End If

        'Updating the languages
        updateTextLang()

        'Updating the connections
        connection.ConnectionString = connectionString
        connection2.ConnectionString = connectionString

        ''Configuring the Windows's size, position and state
        Me.Width = optionsINI.ReadString("Appearance", "windowsWidth")
        Me.Height = optionsINI.ReadString("Appearance", "windowsHeight")
        Dim pointSize As Point = New Point(optionsINI.ReadString("Appearance", "windowsX"), optionsINI.ReadString("Appearance", "windowsY"))
        Me.Location = pointSize
        If CBool(optionsINI.ReadString("Appearance", "windowsFullScreen")) Then
            winMaximized = True
            Me.WindowState = FormWindowState.Maximized
        End If
        If CBool(optionsINI.ReadString("Startup", "startMinimized")) Then
            Me.WindowState = FormWindowState.Normal
            Me.WindowState = FormWindowState.Minimized
        End If

        'Configuring the size of the treeview (vertical)
        TreeView1.Size = New Size(optionsINI.ReadString("Appearance", "spliterVert"), 58)

        'Configuring the size of the listview (height)
        ListView1.Size = New Size(100, optionsINI.ReadString("Appearance", "spliterHori"))

        'Configuring the columns' size of the listview
        ListView1.Columns(1).Width = optionsINI.ReadString("Appearance", "colonneDate")
        ' Column 0 keeps its designer width. Only columns 1 to 3 are saved and restored.
        ListView1.Columns(2).Width = optionsINI.ReadString("Appearance", "colonneTitre")
        ListView1.Columns(3).Width = optionsINI.ReadString("Appearance", "colonneCategory")

        'Configuring the update's frequency
        If optionsINI.ReadInteger("Parameters", "frequencyUpdates") < 5 Then
            ' Updates run no more often than every five minutes (300000 ms). Otherwise the setting
            ' is in minutes, for example 15 gives 900000 ms.
            Timer1.Interval = 300000
        Else
            Timer1.Interval = CDbl(optionsINI.ReadString("Parameters", "frequencyUpdates")) * 60000
        End If

        'Configuring the font of the listview
        ListView1.Font = New Font(optionsINI.ReadString("Advanced", "listviewFontName").tostring, Single.Parse(optionsINI.ReadString("Advanced", "listviewFontSize").tostring), Drawing.FontStyle.Regular)
        ListView1.ForeColor = Color.FromName(optionsINI.ReadString("Advanced", "listviewFontColor"))

        'Filling the Treeview
        TreeView1.Init()
        TreeView1.DBToTreeview()
        TreeView1.setAllfavicons(TreeView1.Nodes.Item(0))

        'Adding the Protected News
        If nbProtectedNews() > 0 Then
            TreeView1.addProtectedNode()
        End If

        'Expanding all nodes
        If CBool(optionsINI.ReadString("Startup", "expandAllNodes")) Then
            TreeView1.ExpandAll()
        End If

        'Selecting the first element (my feeds)
        TreeView1.SelectedNode = TreeView1.Nodes(0)

        'Adding the contextmenu
        TreeView1.ContextMenu = MyFeedsContextMenu

        'Loading the NotifyIcon
        Init_Notifier()

        'Check for new msg
        If CBool(optionsINI.ReadString("Startup", "checkMsgsOnStartup")) Then
            UpdateOnlyAuto = True
            updateFeeds_thread()
        End If

        'Updating the tray icon's title
        updateNotifyIconTitle()

        'Run on startup
        If CBool(optionsINI.ReadString("Startup", "runOnStartup")) Then
            options.lancementAuto()
        End If

        'Connection ?
        ping()

        'Loading the welcome page
        If connected Then
            ' The welcome page is requested only when ping found a connection. Otherwise a blank
            ' page is shown.
            Browser.Navigate("http://feedsite.example/welcome.php?lang=" & optionsINI.ReadString("Parameters", "language") & "&idUser=" & idUser)
        Else
            BlankPageBrowser()
        End If

        'Initializing the news' preview
        Init_News_Preview()

        'Focus on treeview
        TreeView1.Focus()

        'Initializing the tray icon
        NotifyIcon1.Visible = True

        'The application is loaded
        applicationLoaded = True

        'Looking for a new version of the software
        If CBool(optionsINI.ReadString("Startup", "checkNewVersion")) Then
            Dim update As New update
            update.checkNewVersion(RSSXPressWebsite, version, False)
        End If

    End Sub

#End Region

#Region " On closing "

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The form is never closed through this event. Leaving the application always goes through
        ' ExitApplication2, which ends the process itself.
        e.Cancel = True

        ' Only the exact string "False" closes the application. Any other value minimizes it.
        If optionsINI.ReadString("Appearance", "minimizeOnClose") = "False" Then
            Me.ExitApplication(False)
        Else
            If Me.WindowState = FormWindowState.Maximized Then
                ' The maximized state is recorded before the window is restored and minimized,
                ' because the window state alone no longer shows it.
                winMaximized = True
                Me.WindowState = FormWindowState.Normal
            Else
                winMaximized = False
            End If

            Me.WindowState = FormWindowState.Minimized
            TrayiconMenuMaximize.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the layout, purges news, compacts the database and rotates the backups, then ends the
    ''' process with End. The steps touch the database in order, so compaction must stay after every
    ''' delete.
    ''' </summary>
    Public Sub ExitApplication2()
        ' The layout below is read from the live controls, so the window is shown first.
        If Me.Visible = False Then afficher()

        'Saving positions and sizes
        optionsINI.Write("Appearance", "spliterVert", TreeView1.Size.Width)
        optionsINI.Write("Appearance", "spliterHori", ListView1.Size.Height)
        optionsINI.Write("Appearance", "colonneDate", ListView1.Columns(1).Width)
        optionsINI.Write("Appearance", "colonneTitre", ListView1.Columns(2).Width)
        optionsINI.Write("Appearance", "colonneCategory", ListView1.Columns(3).Width)

        'Saving the windows's position and size.
        If Me.WindowState = FormWindowState.Maximized Then
            optionsINI.Write("Appearance", "windowsFullScreen", True)
            ' Switching to Normal makes the saved position and size the restored bounds, not the
            ' maximized ones.
            Me.WindowState = FormWindowState.Normal
        Else
            optionsINI.Write("Appearance", "windowsFullScreen", False)
        End If

        ' A minimized window reports a negative position. Only positive coordinates are saved, so
        ' the last good bounds are kept.
        If (Me.Location.X > 0) AndAlso Me.Location.Y > 0 Then
            optionsINI.Write("Appearance", "windowsX", Me.Location.X)
            optionsINI.Write("Appearance", "windowsY", Me.Location.Y)
            optionsINI.Write("Appearance", "windowsHeight", Me.Height)
            optionsINI.Write("Appearance", "windowsWidth", Me.Width)
        End If

        'Deleting old news
        If optionsINI.ReadString("Parameters", "keepAllNews") = "False" Then
            deleteArchived()
        End If

        'Deleting read news if they are configured to be deleted
        If optionsINI.ReadString("Parameters", "DeleteReadNewsWhenExiting") = "True" Then
            deleteReadNews()
        End If

        'Deleting deleted news. We do this in an unactivated thread.
        Dim thread_deleleNews As New System.Threading.Thread(AddressOf deleteDeletedNews)
        thread_deleleNews.Start()
        thread_deleleNews.Join()

        'We abort the various threads if they exist.
        If thread_update IsNot Nothing Then thread_update.Abort()
        If thread_TreenodeUpdate IsNot Nothing Then thread_TreenodeUpdate.Abort()

        Dim jro As New JRO.JetEngine

        'Deleting the temp. database if it exists. We don't have to stop the application if there is an error.
        If File.Exists(Application.StartupPath + "\config\RSSXPress_temp.mdb") Then
            Try
                File.Delete(Application.StartupPath & "\config\RSSXPress_temp.mdb")
            Catch ex As Exception
                MessageBox.Show("Error when deleting the temp. database:" & ex.Message & " - Error type: " & ex.GetType.ToString, "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        'If an upate is in progress we don't launch the compact procedure
        If Not updateInProgress() Then
            'Compacting the database in a temp. database.
            connected = True
            ' connected is set to True just before compacting. The compacted copy then replaces
            ' the live database file.
            jro.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\config\RSSXPress.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\config\RSSXPress_temp.mdb")

            'Overwriting the database with the temp. database
            Try
                File.Copy(Application.StartupPath & "\config\RSSXPress_temp.mdb", Application.StartupPath & "\config\RSSXPress.mdb", True)
            Catch ex As Exception
                MessageBox.Show("Error when copying the temp. database: " & ex.Message & " - Error type: " & ex.GetType.ToString, "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            'Suppression du fichier temporaire
            Try
                File.Delete(Application.StartupPath & "\config\RSSXPress_temp.mdb")
            Catch ex As Exception
                MessageBox.Show("Error when deleting the temp. database: " & ex.Message & " - Error type: " & ex.GetType.ToString, "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        'Configuration of the variables used for the database backups.
        Dim day As String
        Dim month As String
        Dim year As String
        If DateTime.Now.Year.ToString.Length = 2 Then
            year = "20" + DateTime.Now.Year.ToString
        Else
            year = DateTime.Now.Year.ToString
        End If

        ' The month and day are padded to two digits so that the backup names sort in date order
        ' as plain strings.
        If DateTime.Now.Month.ToString.Length = 1 Then
            month = "0" + DateTime.Now.Month.ToString
        Else
            month = DateTime.Now.Month.ToString
        End If
        If DateTime.Now.Day.ToString.Length = 1 Then
            day = "0" + DateTime.Now.Day.ToString
        Else
            day = DateTime.Now.Day.ToString
        End If

        'Creating a database backup.
        File.Copy(Application.StartupPath & "\config\RSSXPress.mdb", Application.StartupPath & "\config\backups\RSSXPress " & year & "_" & month & "_" & day & ".mdb", True)

        'Deleting the old database backups.
        Dim Fichiers() As String = Directory.GetFiles(Application.StartupPath + "\config\backups\")
        Dim arrSorted(10) As String
        Dim i As Integer = 0
        Dim fic As String

        For Each fic In Fichiers
            Dim mots() As String = fic.Split("\")
            Try
                Dim NOM As String = mots(mots.Length - 1)
                ' A backup name has the form "RSSXPress YYYY_MM_DD.mdb": 9 characters of prefix,
                ' then a space, a ten-character date and a dot, so the extension starts at index
                ' 21. Shorter names throw in Substring and are reported by the Catch.
                If NOM.Substring(0, 9) = "RSSXPress" AndAlso NOM.Substring(21, 3) = "mdb" Then
                    arrSorted(i) = NOM
                    i += 1
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next

        Array.Sort(arrSorted)

        ' Array.Sort puts the empty slots first, and the zero-padded names sort by date. Deleting
        ' indices 0 to Length - 3 (0 to 8 of 11) therefore keeps only the last two entries, the
        ' two newest backups.
        For i = 0 To arrSorted.Length - 3
            If Not arrSorted(i) Is Nothing Then
                Try
                    File.Delete(Application.StartupPath + "\config\backups\" + arrSorted(i))
                Catch ex As Exception
                    MessageBox.Show("Error when deleting a database backup file: " + ex.Message + " - Error type: " + ex.GetType.ToString, "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Next

        'Closing the application
        Me.NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub ExitApplication(ByVal forcer As Boolean)
        ' A forced exit, or ConfirmExit turned off, skips the confirmation dialog.
        If Forcer = True Or Not CBool(optionsINI.ReadString("Parameters", "ConfirmExit")) Then
            'Just close the application
            ExitApplication2()
        Else
            'Confirmation
            exitWindows.ShowDialog()
        End If
    End Sub

#End Region

#Region " Delete news in the database "

    Private Sub deleteDeletedNews()
        'Deleting 50 deleted news / feed
        Dim commande1 As New OleDbCommand("SELECT id FROM feeds", connection)
        Dim dataSet As OleDbDataReader
        Try
            connection.Open()
            dataSet = commande1.ExecuteReader
            While dataSet.Read
                ' Rows flagged itemDeleted are removed for good here, except each feed's 50 newest
                ' rows by id. The duplicate check in the feed updates counts rows whether or not
                ' they are flagged, so a deleted item the feed still publishes must keep its row
                ' or it would come back as new.
                Dim deletecommand As New OleDbCommand("DELETE FROM items WHERE itemDeleted = True AND feed = " & dataSet.Item("id").ToString & " AND id NOT IN (SELECT TOP " & 50.ToString & " id FROM items WHERE feed = " & dataSet.Item("id").ToString & " ORDER BY id DESC)", connection2)
                Try
                    connection2.Open()
                    deleteCommand.ExecuteNonQuery()
                Finally
                    connection2.Close()
                End Try
            End While
        Finally
            dataSet.Close()
            connection.Close()
        End Try
    End Sub

#End Region

#Region " Delete the news "

    Private Sub deleteReadNews()
        'Deleting read news
        ' 30/08/2005 : Do not delete the protected news
        Dim commande As New OleDbCommand("UPDATE items SET itemDeleted=1 WHERE itemRead=True AND protected=False", connection)
        Try
            connection.Open()
            commande.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try
    End Sub

    Private Sub deleteReadNewsFolder(ByVal idFolder As Integer)
        'Deleting the folder's read news
        ' 30/08/2005 : Do not delete the protected news
        Dim commande As New OleDbCommand("UPDATE items,feeds SET items.itemDeleted=1 WHERE items.itemRead=True AND items.protected=False AND items.feed=feeds.id AND feeds.folder=" & idFolder.ToString, connection)
        Try
            connection.Open()
            commande.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try

        'Refreshing the listview
        updateListview()
    End Sub

    Private Sub deleteReadNewsFeed(ByVal idFeed As Integer)
        'Deleting the feed's read news
        ' 30/08/2005 : Do not delete the protected news
        Dim commande As New OleDbCommand("UPDATE items SET itemDeleted=1 WHERE itemRead=True AND protected = False AND feed=" & idFeed.ToString, connection)
        Try
            connection.Open()
            commande.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try

        'Refreshing the listview
        updateListview()
    End Sub

    Private Sub deleteArchived()
        'Deleting archived news
        Dim commande As New OleDbCommand("UPDATE items SET itemDeleted=1 WHERE datePub<NOW()-" & CInt(optionsINI.ReadString("Parameters", "nbDaysNewsArchived")).ToString, connection)
        Try
            connection.Open()
            commande.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try
    End Sub

#End Region

#Region " Check if an update is in progress "

    Private Function updateInProgress() As Boolean
        ' The status bar text decides this. Only the four idle messages in the current language
        ' count as "no update running", so any new status text shown while idle must be added here
        ' or the compaction will never run.
        If StatusBarPanel.Text = langueINI.ReadString("StatusBar", "UpdatingFinished") OrElse StatusBarPanel.Text = langueINI.ReadString("StatusBar", "Ready") OrElse StatusBarPanel.Text = langueINI.ReadString("StatusBar", "ConnectionFailure") OrElse StatusBarPanel.Text = langueINI.ReadString("StatusBar", "ConnectionFailureProxy") Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region " Used to update the listview regularly "

    Private Sub updateListview()
        Dim node As Object = TreeView1.SelectedNode
        ' Clearing the selection and selecting the same node again makes the tree raise its
        ' selection events, which reloads the list.
        TreeView1.SelectedNode = Nothing
        TreeView1.SelectedNode = node
        ListView1.Refresh()
    End Sub

#End Region

#Region " Update the feeds "

    Private Sub updateFeedInfo(ByVal node As TreeNode)
        If Not node.Tag.isUpdated Then
            searchFavicon(node)
        End If
    End Sub

    Private Sub updateFeed_rss(ByVal feedId As Integer, ByVal feedUrl As String)
        'Favicon and node name
        updateFeedInfo(TreeView1.findFeedByIdInTreeview(feedId))

        'Variable
        Dim commande As OleDbCommand
        ' A local connection that hides the form's field of the same name, so each feed update
        ' opens and closes its own connection.
        Dim connection2 As New OleDbConnection
        connection2.ConnectionString = connectionString

        'RSS
        Dim feed As Rss.RssFeed
        Dim item As Rss.RssItem
        Dim itemBase As Rss.RssItemCollection

        'Descriptions
        Dim descriptionFeed As String
        Dim titleFeed As String
        Dim compteDescription As Integer

        'Loading the RSS feed
        Try
            ' The option string is converted to Boolean, so it must read "True" or "False". The
            ' proxy address is resolved to a host name before the WebProxy is built.
            If optionsINI.ReadString("Connection", "useProxy") Then
                Dim myproxy As Net.IPHostEntry = Net.Dns.GetHostByAddress(optionsINI.ReadString("Connection", "proxyAddress"))
                feed = Rss.RssFeed.Read(feedUrl, New Net.WebProxy(myproxy.HostName, Integer.Parse(optionsINI.ReadString("Connection", "proxyPort"))))
            Else
                feed = Rss.RssFeed.Read(feedUrl)
            End If
            titleFeed = System.Web.HttpUtility.HtmlDecode(feed.Channels(0).Title)
            descriptionFeed = System.Web.HttpUtility.HtmlDecode(feed.Channels(0).Description)
        Catch ex As Exception
            ' A failed download or parse is added to updateError and skips only this feed. The
            ' other feeds still update.
            updateError = updateError + langueINI.ReadString("MsgboxMessage", "TheUrl") + " " + feedUrl + " " + langueINI.ReadString("MsgboxMessage", "SeemsNotToBeAvailable") + vbCr
            Exit Sub
        End Try

        'Retrieving the feed's items
        itemBase = feed.Channels(0).Items

        'Retrieving informations from each item. If the informations do not alreaday exist in the database. We save this item
        ' in the database
        Dim dataReader As OleDbDataReader
        For Each item In itemBase
            'Checking if the items does not exist in the database
            commande = New OleDbCommand("SELECT count(*) as nb FROM items WHERE feed=" & feedId.ToString & " AND title=@itemTitle AND description=@itemDescription AND link=@itemLink", connection2)
            commande.Parameters.Add("@itemTitle", System.Web.HttpUtility.HtmlDecode(item.Title))
            commande.Parameters.Add("@itemDescription", System.Web.HttpUtility.HtmlDecode(item.Description))
            commande.Parameters.Add("@itemlink", item.Link.ToString)
            Try
                connection2.Open()
                dataReader = commande.ExecuteReader
                dataReader.Read()
                compteDescription = dataReader.Item("nb")
            Finally
                connection2.Close()
                dataReader.Close()
            End Try

            ' An item counts as new only when no row of this feed has the same title, description
            ' and link. A change to any one of them stores a second row. The check and the insert
            ' decode the values the same way so they compare equal.
            If compteDescription = 0 Then
                newMsg = True
                'Inserting the data
                commande = New OleDbCommand("INSERT INTO items(feed,title,description,link,category,datePub) VALUES (@feed,@title,@description,@link,@category,NOW)", connection2)
                commande.Parameters.Add("@feed", feedId)
                commande.Parameters.Add("@title", System.Web.HttpUtility.HtmlDecode(item.Title))
                commande.Parameters.Add("@description", System.Web.HttpUtility.HtmlDecode(item.Description))
                commande.Parameters.Add("@link", item.Link.ToString)
                ' Only the first category is stored. An empty string is stored when the item has
                ' none.
                If item.Categories.Count > 0 Then
                    commande.Parameters.Add("@category", System.Web.HttpUtility.HtmlDecode(item.Categories(0).Name))
                Else
                    commande.Parameters.Add("@category", "")
                End If
                Try
                    connection2.Open()
                    commande.ExecuteNonQuery()
                Finally
                    connection2.Close()
                    dataReader.Close()
                    TreeView1.addUnread(feedId, 1)
                End Try
                modifIconNewMsg()
            End If
        Next
    End Sub

    Private Sub updateFeed_atom(ByVal feedId As Integer, ByVal feedUrl As String)
        'Favicon
        searchFavicon(TreeView1.findFeedByIdInTreeview(feedId))

        'Variables
        Dim commande As OleDbCommand
        Dim connection2 As New OleDbConnection
        connection2.ConnectionString = connectionString

        'Atom feed
        Dim FluxAtom As Atom.Core.AtomFeed
        Dim itemAtom As Atom.Core.AtomEntry

        'Retrieving attributes
        Dim descriptionFeed As String
        Dim titleFeed As String
        Dim itemDescription As String
        Dim itemLink As String

        Dim compteDescription As Integer

        'Loading the Atom feed
        Try
            If optionsINI.ReadString("Connection", "useProxy") Then
                Dim wr As System.Net.WebRequest = System.Net.WebRequest.Create(feedUrl)
                Dim myproxy As Net.IPHostEntry = Net.Dns.GetHostByAddress(optionsINI.ReadString("Connection", "proxyAddress"))
                wr.Proxy = New Net.WebProxy(myproxy.HostName, Integer.Parse(optionsINI.ReadString("Connection", "proxyPort")))
                FluxAtom = Atom.Core.AtomFeed.Load(wr)
            Else
                FluxAtom = Atom.Core.AtomFeed.Load(feedUrl)
            End If
            titleFeed = System.Web.HttpUtility.HtmlDecode(FluxAtom.Title.Content)
            descriptionFeed = System.Web.HttpUtility.HtmlDecode(FluxAtom.Tagline.Content)
        Catch ex As Exception
            updateError = updateError + langueINI.ReadString("MsgboxMessage", "TheUrl") + " " + feedUrl + " " + langueINI.ReadString("MsgboxMessage", "SeemsNotToBeAvailable") + vbCr
            Exit Sub
        End Try

        For Each itemAtom In FluxAtom.Entries

            Dim link As Atom.Core.AtomLink

            For Each link In itemAtom.Links
                ' The link stored is the last alternate link of the entry.
                If link.Rel = Atom.Core.Relationship.Alternate Then
                    itemLink = link.HRef.ToString
                End If
            Next

            ' An entry without a summary is stored and compared with an empty description.
            If itemAtom.Summary Is Nothing Then
                itemDescription = ""
            Else
                itemDescription = System.Web.HttpUtility.HtmlDecode(itemAtom.Summary.Content)
            End If


            'Checking if the items does not exist in the database
            commande = New OleDbCommand("SELECT count(*) as nb FROM items WHERE feed=" & feedId.ToString & " AND title=@itemTitle AND description=@itemDescription AND link=@itemLink", connection2)
            commande.Parameters.Add("@itemTitle", System.Web.HttpUtility.HtmlDecode(itemAtom.Title.Content))
            commande.Parameters.Add("@itemDescription", itemDescription)
            commande.Parameters.Add("@itemlink", itemLink)
            Dim dataReader As OleDbDataReader
            Try
                connection2.Open()
                dataReader = commande.ExecuteReader
                dataReader.Read()
                compteDescription = dataReader.Item("nb")
            Finally
                connection2.Close()
                dataReader.Close()
            End Try

            If compteDescription = 0 Then
                newMsg = True
                'Inserting the data
                commande = New OleDbCommand("INSERT INTO items(feed,title,description,link,datePub) VALUES (@feed,@title,@description,@link,NOW)", connection2)
                commande.Parameters.Add("@feed", feedId)
                commande.Parameters.Add("@title", System.Web.HttpUtility.HtmlDecode(itemAtom.Title.Content))
                commande.Parameters.Add("@description", itemDescription)
                commande.Parameters.Add("@link", itemLink)

                Try
                    connection2.Open()
                    commande.ExecuteNonQuery()
                Finally
                    connection2.Close()
                    dataReader.Close()
                    TreeView1.addUnread(feedId, 1)
                End Try
                modifIconNewMsg()
            End If
        Next
    End Sub

#End Region

End Class
