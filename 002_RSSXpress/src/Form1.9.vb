Imports System.Data.OleDb
Imports System.Threading
Imports System.IO
Imports System.Web
Imports System.DirectoryServices
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Management
Imports System.Reflection
Imports System.Resources
Imports System.Windows.Forms
Imports Crazyht.Net
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports SHDocVw.ShellWindowTypeConstants


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Public Const RSSXPressWebsite As String = "http://www.feedreader.example"
    Private feedProperties As feedProperties
    Private folderProperties As folderProperties
    Private nouveauFeed As Feed
    Private pleaseWait As PleaseWait


#Region "Windows Form Designer generated code "
#End Region

#Region "tree view context menu feed"

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' Properties feed
        If TreeView1.isFeed(TreeView1.SelectedNode) Then
            Me.feedProperties.init()
            ' Tag is Object, so these calls are late-bound and resolved at run time.
            Me.feedProperties.TitleBox.Text = TreeView1.SelectedNode.Tag.getTitle()
            Me.feedProperties.DescriptionBox.Text = TreeView1.SelectedNode.Tag.getDescription()
            Me.feedProperties.UrlBox.Text = TreeView1.SelectedNode.Tag.getUrl()
            Me.feedProperties.RefreshAutomaticallyThisFeed.Checked = TreeView1.SelectedNode.Tag.getAutorefresh()
            Me.feedProperties.ShowDialog()
        End If
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        ' Mark all news as read

        Dim oItem As ListViewItem

        ' List items go back to regular font on screen only. The tree and database are updated
        ' separately below.
        For Each oItem In Me.ListView1.Items
            oItem.Font = New Font(oItem.Font, FontStyle.Regular)
        Next

        ' suppression des news non lues
        TreeView1.MarkAllNewsAsRead(TreeView1.SelectedNode)

        Me.modifIconDefault()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' Update News of this feed

        Me.updateOneFeed_thread(Me.TreeView1.SelectedNode.Tag.getId())

    End Sub

    Private Sub GoToTheWebSiteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoToTheWebSiteMenuItem.Click
        ' View the website of the feed
        VisitLink(TreeView1.SelectedNode.Tag.GetWebsiteUrl())
    End Sub

    Private Sub DeleteReadNewsFeedItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteReadNewsFeedItem.Click
        ' Delete read News of this feed
        Me.deleteReadNewsFeed(Me.TreeView1.SelectedNode.Tag.getId())
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Me.toolbarRename()
    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        Me.toolbarDelete()
    End Sub

#End Region

#Region "tree view context menu folder"
    Private Sub UpdateTheseFeedsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateTheFeedsOfThisFolderItem.Click
        Me.updateFeedsFolder_thread(Me.TreeView1.SelectedNode.Tag.getId())

    End Sub

    Private Sub MarkallNewsReadItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkallNewsReadItem.Click
        Dim oItem As ListViewItem

        For Each oItem In Me.ListView1.Items
            oItem.Font = New Font(oItem.Font, FontStyle.Regular)
        Next

        ' The tree is updated at once on the UI thread, and the database write is queued on the
        ' thread pool with the folder id as its state. The handler returns before that write
        ' finishes.
        If TreeView1.SelectedNode.Tag.GetNbUnreadItems() > 0 Then
            TreeView1.removeUnreadFolder(TreeView1.SelectedNode.Nodes)
            ThreadPool.QueueUserWorkItem(AddressOf MarkAllFolderAsReadDB, TreeView1.SelectedNode.Tag.getId())
        End If

        Me.modifIconDefault()
    End Sub

    Private Sub NewFeedinFolderItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFeedinFolderItem.Click
        Me.newFeed.init()
        Me.newFeed.FoldersBox.Text = TreeView1.SelectedNode.Tag.getTitle()

        ' Copy paste Url
        Try
            If Clipboard.GetDataObject().GetData(DataFormats.Text).ToString.Length >= 7 AndAlso Clipboard.GetDataObject().GetData(DataFormats.Text).ToString.Substring(0, 7) = "http://" Then
                Me.newFeed.UrlBox.Text = Clipboard.GetDataObject().GetData(DataFormats.Text)
            Else
                Me.newFeed.UrlBox.Text = ""
            End If
        Catch ex As NullReferenceException
            Me.newFeed.UrlBox.Text = ""
        End Try

        Me.newFeed.ShowDialog()
    End Sub

    Private Sub MenuItemFolderProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFolderProperties.Click
        ' Properties folder
        If TreeView1.isFolder(TreeView1.SelectedNode) Then
            Me.folderProperties.init()
            Me.folderProperties.TitleBox.Text = TreeView1.SelectedNode.Tag.getTitle()

            ' AUTOREFRESH
            If TreeView1.getFolderAutorefresh(TreeView1.SelectedNode) = 0 Then
                Me.folderProperties.RefreshAutomatically.CheckState = CheckState.Unchecked
            ElseIf TreeView1.getFolderAutorefresh(TreeView1.SelectedNode) = 1 Then
                Me.folderProperties.RefreshAutomatically.CheckState = CheckState.Indeterminate
            ElseIf TreeView1.getFolderAutorefresh(TreeView1.SelectedNode) = 2 Then
                Me.folderProperties.RefreshAutomatically.CheckState = CheckState.Checked
            End If
            Me.folderProperties.ShowDialog()
        End If
    End Sub

    Private Sub DeleteReadNewsFolderItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteReadNewsFolderItem.Click
        ' Delete read News of this folder
        Me.deleteReadNewsFolder(Me.TreeView1.SelectedNode.Tag.getId())
    End Sub
#End Region

#Region "tree view context menu myfeeds"
    Private Sub NewFeedInMyFeedsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFeedInMyFeedsItem.Click
        Me.newFeed.init()
        Me.newFeed.FoldersBox.Text = TreeView1.SelectedNode.Tag.getTitle()

        ' Copy paste Url
        Try
            If Clipboard.GetDataObject().GetData(DataFormats.Text).ToString.Length > 7 Then
                If Clipboard.GetDataObject().GetData(DataFormats.Text).ToString.Substring(0, 7) = "http://" Then
                    Me.newFeed.UrlBox.Text = Clipboard.GetDataObject().GetData(DataFormats.Text)
                Else
                    Me.newFeed.UrlBox.Text = ""
                End If
            Else
                Me.newFeed.UrlBox.Text = ""
            End If
        Catch ex As NullReferenceException
            Me.newFeed.UrlBox.Text = ""
        End Try

        Me.newFeed.ShowDialog()
    End Sub

    Private Sub MarkAllReadMyFeedsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkAllReadMyFeedsItem.Click
        Dim oItem As ListViewItem

        For Each oItem In Me.ListView1.Items
            oItem.Font = New Font(oItem.Font, FontStyle.Regular)
        Next

        TreeView1.MarkAllFeedsAsUnread(TreeView1.SelectedNode)

        If TreeView1.SelectedNode.Tag.GetNbUnreadItems > 0 Then
            TreeView1.removeUnreadFolder(TreeView1.SelectedNode.Nodes)
            ThreadPool.QueueUserWorkItem(AddressOf MarkAllFolderAsReadDB, TreeView1.SelectedNode.Tag.getId())
        End If

        Me.modifIconDefault()
    End Sub

    Private Sub RenameMyFeedsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMyFeedsItem.Click
        Me.toolbarRename()
        ' The first tab's caption is read back from the options file after the rename.
        onglets.TabPages(0).Text = optionsINI.ReadString("Appearance", "myFeeds")
    End Sub

    Private Sub DeleteReadNewsMyFeedsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteReadNewsMyFeedsItem.Click
        Me.deleteReadNews()
    End Sub

    Public Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        'Set the drag node and initiate the DragDrop
        If e.Button = MouseButtons.Left Then
            ' Only a left-button drag starts a move. The dragged TreeNode itself is the data read
            ' back in DragEnter and DragDrop.
            DoDragDrop(e.Item, DragDropEffects.Move)
        End If
    End Sub

    Public Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        'See if there is a TreeNode being dragged
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            If Me.TreeView1.isFeed(e.Data.GetData("System.Windows.Forms.TreeNode")) = True Then
                If TreeView1.isRSSXpress(e.Data.GetData("System.Windows.Forms.TreeNode")) = False Then
                    ' ... set the effect to Move
                    e.Effect = DragDropEffects.Move
                End If
            End If
        End If
    End Sub

    Public Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        ' Check for the custome "System.Windows.Forms.TreeNode" format being dropped
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            ' The location of the mouse pointer within the Treeview control...

            Dim pt As Point
            ' ... in screen coordinates
            Dim p As New Point(e.X, e.Y)

            ' ... in the TreeView's coordinate system
            pt = Me.TreeView1.PointToClient(p)

            ' Check that there is a TreeNode at the mouse location
            Dim nodeAtDrop As TreeNode = TreeView1.GetNodeAt(pt)

            If TreeView1.isMyFeeds(nodeAtDrop) = True OrElse TreeView1.isFolder(nodeAtDrop) = True OrElse TreeView1.isFeed(nodeAtDrop) = True Then
                ' Obtain a reference to the curently selected TreeNode 

                If TreeView1.isFeed(nodeAtDrop) = True Then
                    ' A feed dropped onto another feed goes into that feed's parent folder, so
                    ' from here on nodeAtDrop is always a folder or the root.
                    nodeAtDrop = nodeAtDrop.Parent
                End If

                Dim nodeToCopy As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                If TreeView1.isFeed(nodeToCopy) = True Then ' Check if the moving node is a feed
                    ' Is it the selected node?
                    If Not nodeAtDrop.Equals(nodeToCopy) Then
                        ' Add a copy of the currently selected node to the new location...
                        nodeAtDrop.Nodes.Add(CType(nodeToCopy.Clone, TreeNode))
                        ' Expand the node at the location to show the new child
                        nodeAtDrop.Expand()

                        ' The OLE DB provider binds parameters by position, not by name, so the
                        ' Add calls must follow the order of the placeholders in the SQL text:
                        ' folder first, then feed id.
                        Dim commande As New OleDbCommand("UPDATE feeds SET folder=@folder WHERE id=@idFeed", connection)
                        commande.Parameters.Add("@folder", nodeAtDrop.Tag.GetId)
                        commande.Parameters.Add("@idFeed", nodeToCopy.Tag.GetId)
                        Try
                            connection.Open()
                            commande.ExecuteNonQuery()
                        Finally
                            connection.Close()
                        End Try


                        ' decrease the root myfeeds unread news
                        If TreeView1.isMyFeeds(nodeToCopy.Parent) = False Then
                            ' decrease the root unread news
                            TreeView1.removeUnread(nodeToCopy.Parent, nodeToCopy.Tag.getNbUnreadItems)
                        End If

                        nodeToCopy.Remove()


                        TreeView1.updateTitle(nodeToCopy.Tag.getId)
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "shared functions"

    Private Sub createFolder()
        Dim newFolderNode As TreeNode
        ' New folders are always added directly under the root node Nodes(0).
        newFolderNode = TreeView1.Nodes(0).Nodes.Add(folder.GetTitle)
        newFolderNode.Tag = folder
        newFolderNode.NodeFont = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Regular)
        newFolderNode = Nothing
    End Sub

    Private Sub createFeed()
        Dim newFeedNode As TreeNode

        ' The target folder is found by title, so this relies on folder titles being unique in the
        ' tree.
        newFeedNode = TreeView1.findFolderByTitleInTreeview(folder.GetTitle).Nodes.Add(nouveauFeed.GetTitle)
        newFeedNode.ImageIndex = 1
        newFeedNode.SelectedImageIndex = 1
        newFeedNode.Tag = nouveauFeed
        newFeedNode.NodeFont = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Regular)
        newFeedNode = Nothing
    End Sub

    Private Sub ImportSingleFeed(ByVal title As String, ByVal url As String)
        Dim connection As New OleDb.OleDbConnection
        connection.ConnectionString = connectionString

        Me.StatusBarPanel.Text = langueINI.ReadString("StatusBar", "ImportingFeed") + " " + url

        ' A feed whose URL is already found in the tree is skipped, so duplicates in the file or
        ' in existing subscriptions are not inserted twice.
        If TreeView1.SearhFeedFolder(url) < 0 Then

            ' Description, image URL and website URL are stored as '#', and autorefresh as True.
            ' Only the title is HTML-decoded.
            Dim commande As New OleDbCommand("INSERT INTO feeds(folder,title,url,description,imageUrl,websiteUrl,autorefresh) VALUES(@folder,@title,@url,'#','#','#',True)", connection)
            commande.Parameters.Add("@folder", folder.GetId)
            commande.Parameters.Add("@title", System.Web.HttpUtility.HtmlDecode(title))
            commande.Parameters.Add("@url", url)

            connection.Open()
            Try
                commande.ExecuteNonQuery()
            Finally
                connection.Close()
            End Try

            ' extraction du dataReader
            commande = New OleDbCommand("SELECT * FROM feeds WHERE folder=@folderId AND url=@url", connection)

            commande.Parameters.Add("@folderId", folder.GetId)
            commande.Parameters.Add("@url", url)

            Dim donnees As OleDbDataReader
            Try
                connection.Open()
                donnees = commande.ExecuteReader()
                donnees.Read()
                nouveauFeed = New Feed(CType(donnees("id"), Integer), CType(donnees("folder"), Integer), System.Web.HttpUtility.HtmlDecode(title), CType(donnees("url"), String), "", "", "", 0, CType(donnees("autorefresh"), Boolean))
            Finally
                connection.Close()
                donnees.Close()
            End Try

            Dim createFeedInvoker As New createFeedDelegate(AddressOf createFeed)
            ' Invoke is synchronous, so createFeed reads folder and nouveauFeed before the next
            ' ImportSingleFeed call overwrites them.
            Me.Invoke(createFeedInvoker)
        End If
    End Sub

#End Region

#Region "Toolbar OPML Import and Export"

    Private Sub Import_thread()
        Dim connection As New OleDb.OleDbConnection
        connection.ConnectionString = connectionString

        Dim document As New GaltaLor.SyndicationFormats.OPMLDirectories.Document

        Try
            GaltaLor.SyndicationFormats.OPMLDirectories.Functions.LoadDocument(Me.OpenFileDialog.FileName, document)
        Catch ex As Exception
            ' If the file cannot be loaded, the form is re-enabled and the wait window closed
            ' before returning, so no empty folder is created.
            Me.Enabled = True
            pleaseWait.Close()
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "ErrorOccurredWhileOpeningOPML"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim m As Integer
        Dim name As String

        If TreeView1.FolderAlreadyExist("imported feeds") = False Then
            name = "imported feeds"
        Else
            m = 0
            ' Numbering starts at 0. If "imported feeds" and "imported feeds(0)" both exist, the
            ' new folder is named "imported feeds(1)".
            Do While TreeView1.FolderAlreadyExist("imported feeds(" + m.ToString() + ")")
                m = m + 1
            Loop
            name = "imported feeds(" + m.ToString + ")"
        End If

        ' Create the new folder in DB
        Dim commande As New OleDbCommand("INSERT INTO folders(folderName) VALUES(@folderName)", connection)
        commande.Parameters.Add("@folderName", name)

        connection.Open()
        Try
            commande.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try

        ' extraction du dataReader
        commande = New OleDbCommand("SELECT * FROM folders WHERE folderName=@folderName", connection)

        commande.Parameters.Add("@folderName", name)

        Dim donnees As OleDbDataReader
        connection.Open()
        Try
            donnees = commande.ExecuteReader()
            donnees.Read()
            folder = New Folder(CType(donnees("id"), Integer), name)
        Finally
            connection.Close()
            donnees.Close()
        End Try


        ' Creation of the folder
        Dim createFolderInvoker As New createFolderDelegate(AddressOf createFolder)
        ' Tree nodes must be created on the UI thread. Invoke blocks until createFolder has read
        ' the folder field.
        Me.Invoke(createFolderInvoker)


        ' si pas de title, pas de feed
        Dim u As GaltaLor.SyndicationFormats.OPMLDirectories.Outline
        Dim l As GaltaLor.SyndicationFormats.OPMLDirectories.Outline
        ' Only one level of nesting is read. An outline with children imports its children but not
        ' itself, and deeper outlines are ignored. Outlines without a title are skipped. Every
        ' feed goes into the single new folder.
        For Each u In document.Body.Outlines
            If u.Outlines.Count > 0 Then
                'Traverse through each outline
                For Each l In u.Outlines
                    If l.Title IsNot Nothing Then
                        ImportSingleFeed(l.Title, l.XMLURL)
                    End If
                Next
            Else
                ' This outline does not have any children
                If u.Title IsNot Nothing Then
                    ImportSingleFeed(u.Title, u.XMLURL)
                End If
            End If
        Next

        Me.StatusBarPanel.Text = langueINI.ReadString("StatusBar", "Ready")

        Me.Enabled = True
        pleaseWait.Close()

        ' select imported feeds folder
        TreeView1.SelectedNode = TreeView1.findFolderByTitleInTreeview(name)
    End Sub


    Private Sub OPMLImport()
        ' On affiche la boîte de dialogue, elle sera modale
        Me.OpenFileDialog.Filter = "OPML file (*.opml)|*.opml"
        Dim retour As DialogResult = Me.OpenFileDialog.ShowDialog()

        If retour = DialogResult.OK Then
            ' désactive le formulaire
            Me.Enabled = False

            ' Kept in a field so that Import_thread can close it.
            pleaseWait = New PleaseWait()
            pleaseWait.Show()

            ' Start the long running task in another thread
            Dim myChildThread As New Thread(AddressOf Import_thread)
            myChildThread.Start()

        End If
    End Sub

    Private Sub OPMLExport()

        Dim document As New GaltaLor.SyndicationFormats.OPMLDirectories.Document
        document.Version = "1.1"

        document.Head.Title = "My feeds"

        ' Connexion à la base de données
        Dim connection As New OleDb.OleDbConnection
        connection.ConnectionString = connectionString

        ' Every feed becomes a top-level outline. Folder grouping is not written to the file.
        Dim mescommandes As New OleDbCommand("SELECT * FROM feeds", connection)
        Dim lecture As OleDbDataReader

        Dim n As GaltaLor.SyndicationFormats.OPMLDirectories.Outline

        ' The database is read before the save dialog is shown, so the query runs even when the
        ' user cancels.
        Try
            connection.Open()
            lecture = mescommandes.ExecuteReader()
            Do While lecture.Read()
                n = New GaltaLor.SyndicationFormats.OPMLDirectories.Outline
                n.Title = CType(lecture("title"), String)
                n.Description = CType(lecture("description"), String)
                n.Type = "rss"
                n.XMLURL = CType(lecture("url"), String)
                n.HTMLURL = CType(lecture("websiteUrl"), String)

                document.Body.Outlines.Add(n)
            Loop
        Finally
            lecture.Close()
            connection.Close()
        End Try

        ' On affiche la boîte de dialogue, elle sera modale
        Me.SaveFileDialog.Filter = "OPML file (*.opml)|*.opml"
        Dim retour As DialogResult = Me.SaveFileDialog.ShowDialog()
        If retour = DialogResult.OK Then
            GaltaLor.SyndicationFormats.OPMLDirectories.Functions.SaveDocument(Me.SaveFileDialog.FileName, document)
        End If
    End Sub

#End Region

#Region "Quick Search"

    Private Sub QuickSearchTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuickSearchTextBox.Enter
        ' quand le curseur rentre clear du text box
        If QuickSearchTextBox.Text = langueINI.ReadString("Toolbar", "KeyWords") Then
            QuickSearchTextBox.Text = ""
        End If

    End Sub

    Private Sub QuickSearchTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuickSearchTextBox.Leave

        ' quand le curseur sort remplisage par defaut
        If QuickSearchTextBox.Text = "" Then
            QuickSearchTextBox.Text = langueINI.ReadString("Toolbar", "KeyWords")
        End If

    End Sub

    Private Sub QuickSearchTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles QuickSearchTextBox.KeyDown
        ' quand on presse la touche entrer lance une recherche
        If e.KeyCode = Keys.Enter Then
            ' Enter with an empty box does nothing.
            If QuickSearchTextBox.Text <> "" Then
                search.QuickSearch(QuickSearchTextBox.Text)
            End If
        End If
    End Sub

#End Region

#Region "StatusBar"
    ' double click sur la statusbar ouvre la fenêtre d'options - panneau langue
    Private Sub StatusBar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StatusBar1.MouseDown
        If e.Clicks = 2 Then
            ' A double click counts only inside the language panel. This assumes that panel sits
            ' directly to the right of StatusBarPanel.
            If e.X >= StatusBarPanel.Width Then
                If e.X <= StatusBarPanel.Width + StatusBarLanguagePanel.Width Then
                    options.init()
                    ' Tab 0 is the language page.
                    options.TabControl.SelectedTab = options.TabControl.TabPages.Item(0) 'language
                    options.ShowDialog()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Contact"
    Private Sub sendSuggestions()
        ' The comparison is exact. Any language setting other than "Francais" opens the English
        ' forum.
        If optionsINI.ReadString("Parameters", "language") = "Francais" Then
            VisitLink("http://www.feedreader.example/forum/viewforum.php?f=8")
        Else
            VisitLink("http://www.feedreader.example/forum/viewforum.php?f=4")
        End If
    End Sub

    Private Sub ReportBug()
        If optionsINI.ReadString("Parameters", "language") = "Francais" Then
            VisitLink("http://www.feedreader.example/forum/viewforum.php?f=7")
        Else
            VisitLink("http://www.feedreader.example/forum/viewforum.php?f=3")
        End If
    End Sub

    Private Sub TellFriend()
        Dim message As String = langueINI.ReadString("TellFriend", "Message")
        message = message.Replace("#website#", RSSXPressWebsite)
        ' #website# and #newline# are placeholders in the language file. %0A is the
        ' percent-encoded line feed.
        message = message.Replace("#newline#", "%0A")
        sendEmail.OpenEmail("", langueINI.ReadString("TellFriend", "Subject"), message)
    End Sub
#End Region

#Region "help"
    Private Sub onlineHelpFAQ()
        If optionsINI.ReadString("Parameters", "language") = "Francais" Then
            VisitLink("http://www.feedreader.example/fr/?page=tips/tips.php")
        Else
            VisitLink("http://www.feedreader.example/en/?page=tips/tips.php")
        End If
    End Sub

    Private Sub offlineHelpFAQ()
        ' Help.chm is expected in the application's startup folder.
        System.Diagnostics.Process.Start(Application.StartupPath + "\Help.chm")
    End Sub

#End Region

#Region "menu file"

    Private Sub MenuFileNewFeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuFileNewFeed.Click
        Me.toolbarNewFeed()
    End Sub

    Private Sub MenuFileNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuFileNewFolder.Click
        Me.toolbarNewFolder()
    End Sub

    Private Sub MenuFileProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuFileProperties.Click
        ' Unlike the context menu, this path excludes the isRSSXpress node and the root, and does
        ' not fill the autorefresh box for feeds.
        If TreeView1.isFeed(TreeView1.SelectedNode) = True AndAlso TreeView1.isRSSXpress(TreeView1.SelectedNode) = False Then
            ' Properties feed
            Me.feedProperties.init()
            Me.feedProperties.TitleBox.Text = TreeView1.SelectedNode.Tag.getTitle()
            Me.feedProperties.DescriptionBox.Text = TreeView1.SelectedNode.Tag.getDescription()
            Me.feedProperties.UrlBox.Text = TreeView1.SelectedNode.Tag.getUrl()
            Me.feedProperties.ShowDialog()

        ElseIf TreeView1.isFolder(TreeView1.SelectedNode) = True AndAlso TreeView1.isMyFeeds(TreeView1.SelectedNode) = False Then
            ' Properties folder
            Me.folderProperties.init()
            Me.folderProperties.TitleBox.Text = TreeView1.SelectedNode.Tag.getTitle()

            If TreeView1.getFolderAutorefresh(TreeView1.SelectedNode) = 0 Then
                Me.folderProperties.RefreshAutomatically.CheckState = CheckState.Unchecked
            ElseIf TreeView1.getFolderAutorefresh(TreeView1.SelectedNode) = 1 Then
                Me.folderProperties.RefreshAutomatically.CheckState = CheckState.Indeterminate
            ElseIf TreeView1.getFolderAutorefresh(TreeView1.SelectedNode) = 2 Then
                Me.folderProperties.RefreshAutomatically.CheckState = CheckState.Checked
            End If
            Me.folderProperties.ShowDialog()
        End If
    End Sub

    Private Sub MenuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuFileExit.Click
        Me.ExitApplication(False)
    End Sub

#End Region

#Region "menu edition"
    Private Sub MainMenuEditRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuEditRename.Click
        Me.toolbarRename()
    End Sub

    Private Sub MainMenuEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuEditDelete.Click
        Me.toolbarDelete()
    End Sub

    Private Sub MainMenuEditFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuEditFind.Click
        Me.toolbarSearch()
    End Sub
#End Region

End Class
