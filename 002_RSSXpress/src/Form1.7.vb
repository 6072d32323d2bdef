Imports System.Configuration.Install
Imports System.IO
Imports System.Data.OleDb
Imports mshtml
Imports System.Runtime.InteropServices

Imports System.Management
Imports System.Threading
Imports RssBandit.WinGui.Utility
Imports AxSHDocVw

Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    Public Const RSSXPressWebsite As String = "http://newsreader.example"

    Private rename As rename

    Private m_SortingColumn As ColumnHeader
    Private m_SortingColumnOrder As Char

    Private Sub toolbarDelete()
        ' The My Feeds and RSS Xpress root nodes cannot be deleted.
        If TreeView1.isMyFeeds(TreeView1.SelectedNode) Or TreeView1.isRSSXpress(TreeView1.SelectedNode) Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "YouCantRemoveThisItem"))
        Else
            Dim typeDelete As String
            If TreeView1.isFolder(TreeView1.SelectedNode) Then
                typeDelete = langueINI.ReadString("MsgboxMessage", "TheFolder")
            Else : If TreeView1.isFeed(TreeView1.SelectedNode) Then
                    typeDelete = langueINI.ReadString("MsgboxMessage", "TheFeed")
                End If
            End If
            ' If the node is neither a folder nor a feed, typeDelete is empty in the question.
            Dim AskDeleteConfirm As MsgBoxResult = MsgBox(langueINI.ReadString("MsgboxMessage", "AreYouSureYouWantToDelete") + " " + typeDelete + " " + langueINI.ReadString("MsgboxMessage", "Called") + " " & TreeView1.SelectedNode.Tag.getTitle & "?", MsgBoxStyle.YesNo)
            If AskDeleteConfirm = MsgBoxResult.Yes Then
                Dim cmd As System.Data.OleDb.OleDbCommand
                Dim reader As System.Data.OleDb.OleDbDataReader
                If TreeView1.isFolder(TreeView1.SelectedNode) Then
                    ' Each statement runs and commits on its own. If a later step fails, the rows
                    ' already deleted stay deleted.
                    cmd = New OleDbCommand("DELETE * FROM folders WHERE id=" + TreeView1.SelectedNode.Tag.getId.ToString, connection)
                    connection.Open()
                    Try
                        cmd.ExecuteNonQuery()
                    Finally
                        connection.Close()
                    End Try
                    ' The folder's feeds are read before they are deleted, so their ids are still
                    ' there to clear each feed's items and icon file.
                    cmd = New OleDbCommand("SELECT * FROM feeds WHERE folder=" + TreeView1.SelectedNode.Tag.getId.ToString, connection)
                    connection.Open()
                    Try
                        reader = cmd.ExecuteReader()
                        Try
                            While reader.Read
                                ' This uses the second connection because the first one stays open
                                ' for the reader looping over the folder's feeds.
                                cmd = New OleDbCommand("DELETE * FROM items WHERE feed=" + reader("id").ToString, connection2)
                                Try
                                    connection2.Open()
                                    cmd.ExecuteNonQuery()
                                Finally
                                    connection2.Close()
                                End Try
                                ' Each feed has one cached icon, named from its id, under
                                ' temp\feedsIcons.
                                File.Delete(Application.StartupPath + "\temp\feedsIcons\" + reader("id").ToString + ".ico")
                            End While
                        Finally
                            reader.Close()
                        End Try
                    Finally
                        connection.Close()
                    End Try
                    cmd = New OleDbCommand("DELETE * FROM feeds WHERE folder=" + TreeView1.SelectedNode.Tag.getId.ToString, connection)
                    connection.Open()
                    Try
                        cmd.ExecuteNonQuery()
                    Finally
                        connection.Close()
                    End Try
                    TreeView1.SelectedNode.Remove()
                Else : If TreeView1.isFeed(TreeView1.SelectedNode) Then
                        cmd = New OleDbCommand("DELETE * FROM items WHERE feed=" + TreeView1.SelectedNode.Tag.getId.ToString, connection)
                        Try
                            connection.Open()
                            cmd.ExecuteNonQuery()
                        Finally
                            connection.Close()
                        End Try
                        cmd = New OleDbCommand("DELETE * FROM feeds WHERE id=" + TreeView1.SelectedNode.Tag.getId.ToString, connection)
                        Try
                            connection.Open()
                            cmd.ExecuteNonQuery()
                        Finally
                            connection.Close()
                        End Try
                        ' The feed's unread count leaves its parent folder before the node is
                        ' removed, while SelectedNode still points at this feed.
                        TreeView1.removeUnread(TreeView1.SelectedNode.Parent, TreeView1.getNbUnread(TreeView1.SelectedNode))
                        ' The icon file is named after the feed id. File.Delete does nothing when
                        ' the file does not exist.
                        File.Delete(Application.StartupPath + "\temp\feedsIcons\" + TreeView1.SelectedNode.Tag.getId.ToString + ".ico")
                        TreeView1.SelectedNode.Remove()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub toolbarRename()
        ' Only RSS Xpress items are refused here. Folders and feeds can be renamed.
        If TreeView1.isRSSXpress(TreeView1.SelectedNode) Then
            MsgBox(langueINI.ReadString("MsgboxMessage", "YouCantModifyTheRSSXpressItems"))
        Else
            rename.init()
            rename.NewNameBox.Text = TreeView1.SelectedNode.Tag.getTitle
            rename.ShowDialog()
        End If
    End Sub
    Private Sub toolbarRefresh()
        ' The flag is reset before the update thread starts, so that update is not limited to
        ' automatic feeds.
        UpdateOnlyAuto = False
        updateFeeds_thread()
    End Sub
    Private Sub toolbarAbout()
        about.init()
        about.showDialog()
    End Sub
    Private Sub toolbarOptions()
        options.init()
        options.ShowDialog()
    End Sub
    Private Sub toolbarSearch()
        search.init()
        search.ShowDialog()
    End Sub
    Private Sub modifIconDefault()
        ' The icon is loaded from an embedded resource whose name is resolved relative to this
        ' form's type.
        Dim myIcon As New Icon(Me.GetType, "notifyIcon.ico")
        NotifyIcon1.Icon = myIcon
        updateNotifyIconTitle()
    End Sub
    Private Sub modifIconNewMsg()
        Dim myIcon As New Icon(Me.GetType, "notifyIcon2.ico")
        NotifyIcon1.Icon = myIcon
        updateNotifyIconTitle()
    End Sub
    ''' <summary>
    ''' NotifyIcon.Text must stay under 64 characters in .NET Framework, or an ArgumentException is
    ''' raised. This includes the translated strings and the count.
    ''' </summary>
    Private Sub updateNotifyIconTitle()
        Dim nbUnread As Integer = TreeView1.getAllNbUnread()
        ' The wording depends on the count: plural above 1, singular at 1, and only the program
        ' name at 0.
        If nbUnread > 1 Then
            NotifyIcon1.Text = "RSS Xpress - " + langueINI.ReadString("Popup", "YouHave") + " " + nbUnread.ToString + " " + langueINI.ReadString("Popup", "UnreadMessages")
        Else : If nbUnread = 1 Then
                NotifyIcon1.Text = "RSS Xpress - " + langueINI.ReadString("Popup", "YouHave1UnreadMessage")
            Else
                NotifyIcon1.Text = "RSS Xpress"
            End If
        End If
    End Sub
    Private Sub NotifyIcon1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.afficher()
        End If
    End Sub

    Private Sub TrayiconMenuMaximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuMaximize.Click
        Me.afficher()
    End Sub

    Private Sub TrayiconMenuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuRefresh.Click
        toolbarRefresh()
    End Sub
    '''''''''''''''''''''''''''''''''''  HELP MENU  '''''''''''''''''''''''''
#Region "HELP MENU"
#Region "Suggestions, tell a friend, bug repport"
    Private Sub TrayiconMenuSendSuggestions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuSendSuggestions.Click
        sendSuggestions()
    End Sub

    Private Sub TrayiconMenuReportBug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuReportBug.Click
        ReportBug()
    End Sub

    Private Sub TrayiconMenuTellFriend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuTellFriend.Click
        TellFriend()
    End Sub
#End Region
#Region "Links to RSS Xpress Websites"
    Private Sub TrayiconMenuOfficialLinksWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuOfficialLinksWebsite.Click
        Me.VisitLink(Form1.RSSXPressWebsite)
    End Sub

    Private Sub TrayiconMenuOfficialLinksForums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuOfficialLinksForums.Click
        Me.VisitLink("http://newsreader.example/forum/")
    End Sub

    Private Sub TrayiconMenuOfficialLinksMoreNotifiers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuOfficialLinksMoreNotifiers.Click
        Me.VisitLink("http://newsreader.example?page=notifierSkins/notifierSkins.php")
    End Sub
#End Region
    Private Sub TrayiconMenuHelpFAQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuHelpFAQ.Click
        onlineHelpFAQ()
    End Sub

    Private Sub TrayiconMenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayiconMenuExit.Click
        Me.ExitApplication(False)
    End Sub

#End Region
#Region "ONGLETS"
    Private Function URLalreadyOpen(ByVal idNews As Integer) As Boolean
        ' For an Integer, Nothing is 0. A news id of 0 means the tab is not tied to a news item,
        ' and it is never reported as already open.
        If idNews = Nothing Then
            Return False
        Else
            If onglets.TabPages.Count = 1 Then
                Return False
            Else
                ' Tab 0 is the main page and holds no news id, so the search starts at 1.
                For i = 1 To onglets.TabPages.Count - 1
                    Try
                        ' Tag is compared late-bound. Tabs whose Tag cannot be compared are
                        ' skipped by the empty Catch.
                        If onglets.TabPages(i).Tag = idNews Then
                            Return True
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        End If

        Return False
    End Function
    Private Sub openNewsIdOnglet(ByVal idNews As Integer)
        ' This local connection hides the shared field, so the shared connection is left
        ' untouched.
        Dim connection As New OleDbConnection
        connection.ConnectionString = connectionString

        Dim cmd = New OleDbCommand("SELECT * FROM items where id=" + idNews.ToString, connection)
        Dim RS As OleDbDataReader
        Try
            connection.Open()
            RS = cmd.ExecuteReader()
            RS.Read()
            ' The tab title comes from the list's selected row, so this needs at least one
            ' selected item.
            openURLonglet(RS("link"), Me.ListView1.SelectedItems(0).SubItems(2).Text, idNews)
        Finally
            RS.Close()
            connection.Close()
        End Try
    End Sub
    Private Sub openNewsURLOnglet(ByVal URLnews As String)
        Dim connection As New OleDbConnection
        connection.ConnectionString = connectionString

        ' If the same link is stored more than once, the row with the highest id is opened.
        Dim cmd = New OleDbCommand("SELECT * FROM items where link=@URLnews ORDER BY id DESC", connection)
        cmd.Parameters.Add("@URLnews", URLnews)
        Dim RS As OleDbDataReader
        Try
            connection.Open()
            RS = cmd.ExecuteReader()
            RS.Read()
            openURLonglet(RS("link"), RS("title"), RS("id"))
        Finally
            RS.Close()
            connection.Close()
        End Try
    End Sub
    Private Sub openNewsIdDefaultBrowser(ByVal idNews As Integer)
        Dim connection As New OleDbConnection
        connection.ConnectionString = connectionString

        Dim cmd = New OleDbCommand("SELECT * FROM items where id=" + idNews.ToString, connection)
        Dim RS As OleDbDataReader
        Try
            connection.Open()
            RS = cmd.ExecuteReader()
            RS.Read()
            VisitLink(RS("link"))
        Finally
            RS.Close()
            connection.Close()
        End Try
    End Sub
    Private Sub openNewsURLDefaultBrowser(ByVal URLnews As String)
        Me.VisitLink(URLnews)
    End Sub
    Private Sub openFeedWebsiteOnglet(ByVal feed As Feed)
        Me.openURLonglet(feed.GetWebsiteUrl, feed.GetTitle)
    End Sub
    Private Sub openFeedWebsiteDefaultBrowser(ByVal feed As Feed)
        Me.VisitLink(feed.GetWebsiteUrl)
    End Sub
    ''' <summary>
    ''' idNews defaults to 0 for pages that are not news items, such as a feed's website. Those tabs
    ''' can open more than once and cannot be protected.
    ''' </summary>
    Private Sub openURLonglet(ByVal url As String, ByVal title As String, Optional ByVal idNews As Integer = Nothing)
        If Me.URLalreadyOpen(idNews) = False Then
            Me.BlankPageBrowser()
            Dim onglet As TabPageBrowser = New TabPageBrowser(title, url, Me.TabBrowserImageList, idNews)
            Me.onglets.TabPages.Add(onglet)
            Me.updateSizeOnglets()
            ' The option string is converted to Boolean implicitly.
            If optionsINI.ReadString("Parameters", "DisplayTheOpenTab") Then
                Me.onglets.SelectedTab = Me.onglets.TabPages(Me.onglets.TabCount - 1)
            End If
        End If
    End Sub

    Private Sub onglets_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles onglets.MouseDown
        Dim r As New Rectangle
        Dim i As Integer
        For i = 0 To Me.onglets.TabPages.Count - 1
            r = Me.onglets.GetTabRect(i)
            If r.Contains(e.X, e.Y) Then
                onglets.SelectedTab = onglets.TabPages(i)
                ' The main tab at index 0 gets no context menu, so it cannot be closed or
                ' protected from here.
                If i = 0 Then
                    Me.onglets.ContextMenu = Nothing
                Else
                    Me.onglets.ContextMenu = Me.TabPageBrowserContextMenu
                    ' A tab Tag of 0 means no news id, so there is nothing to protect.
                    If Me.onglets.SelectedTab.Tag = 0 Then
                        MenuProtectThisNews.Enabled = False
                    Else
                        MenuProtectThisNews.Enabled = True
                    End If
                End If
                If e.Clicks > 1 Then
                    If onglets.SelectedTab.TabIndex > 0 Then
                        Me.RemoveSelectedBrowser()
                    End If
                End If
                Exit For
            End If
        Next
    End Sub
    Private Sub onglets_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles onglets.MouseWheel
        Dim r As New Rectangle

        r = Me.onglets.GetTabRect(0)
        ' The wheel only changes tabs when the pointer is within the height of the tab strip. It
        ' stops at the first and last tab.
        If (e.Y > r.Y And e.Y < r.Y + r.Height) Then
            If e.Delta > 0 AndAlso Me.onglets.SelectedIndex > 0 Then
                Me.onglets.SelectedIndex -= 1
            ElseIf e.Delta < 0 AndAlso Me.onglets.SelectedIndex < Me.onglets.TabCount - 1 Then
                Me.onglets.SelectedIndex += 1
            End If
        End If
    End Sub
    Private Sub RemoveSelectedBrowser()
        ' Disposing the selected page also removes it from the tab control.
        Me.onglets.SelectedTab.Dispose()
        If Me.onglets.SelectedTab.TabIndex = 0 Then
            Me.onglets.ContextMenu = Nothing
        End If
        Me.updateSizeOnglets()
    End Sub
    Private Sub MenuCloseTabPageBrowser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuCloseTheTab.Click
        Me.RemoveSelectedBrowser()
    End Sub
    Private Sub MenuProtectThisNews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuProtectThisNews.Click
        ' The selected tab's Tag is the news id.
        Me.ProtectNews(Me.onglets.SelectedTab.Tag)
    End Sub
    Private Sub MenuCloseAllTheOpenTabs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuCloseAllTheTabs.Click
        Me.onglets.ContextMenu = Nothing
        ' Disposing a page removes it from TabPages, so index 1 keeps moving to the next page
        ' until only the main tab is left.
        While (Me.onglets.TabPages.Count <> 1)
            Me.onglets.TabPages(1).Dispose()
        End While
        Me.updateSizeOnglets()
    End Sub
    Private Sub updateSizeOnglets()
        Dim partieHauteBlock As Integer
        Dim monG As Graphics
        Dim unFont As Font
        Dim Taille As System.Drawing.SizeF

        ' This is the width per tab, capped at 100. Example: Width 780, 4 tabs, Padding.X 6 gives
        ' 800 / 4 - 6 = 194, so 100 is used. With 10 tabs it is 800 / 10 - 6 = 74.
        partieHauteBlock = (Me.Width + 20) / Me.onglets.TabCount - Me.onglets.Padding.X

        If partieHauteBlock < 100 Then
            Me.onglets.ItemSize = New System.Drawing.Size(partieHauteBlock, 20)
        Else
            Me.onglets.ItemSize = New System.Drawing.Size(100, 20)
            partieHauteBlock = 100
        End If

        ' The toolbar's Graphics is used only to measure text in the tab font.
        monG = Me.ToolBar1.CreateGraphics
        unFont = Me.onglets.Font
        ' Tab 0 is the main tab and keeps its own caption.
        For i = 1 To Me.onglets.TabCount - 1 'Commence  1 parcequ'il y a l'onglet principal!!!
            Taille = monG.MeasureString(Me.onglets.TabPages(i).ToolTipText, unFont)
            Dim SizeFinal As Integer
            SizeFinal = CInt(Taille.Width)
            If SizeFinal > partieHauteBlock Then
                ' ToolTipText holds the full title. The kept characters scale with the fit ratio,
                ' minus 3 for the ellipsis. Example: 100 px available, 250 px measured, 50
                ' characters gives 100 / 250 * 50 - 3 = 17 characters plus "...".
                Me.onglets.TabPages(i).Text = Me.onglets.TabPages(i).ToolTipText.Substring(0, partieHauteBlock / SizeFinal * Me.onglets.TabPages(i).ToolTipText.Length - 3) + "..."
            End If
        Next i

    End Sub
#End Region
#Region "ListView"
    Private Sub ListView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyUp
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            ' Up and Down arrows act like a click so the preview follows the keyboard. Neither
            ' handler uses its event args, so Nothing is passed.
            ListView1_Click(sender, Nothing)
        Else
            If e.KeyCode = Keys.Enter Then
                ListView1_DoubleClick(sender, Nothing)
            Else
                If e.KeyCode = Keys.A Then
                    If e.Control Then
                        Dim unItem As ListViewItem
                        For Each unItem In Me.ListView1.Items
                            unItem.Selected = True
                        Next
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        If Me.ListView1.SelectedItems.Count > 0 Then
            Me.modifIconDefault()
            Dim connection As New OleDbConnection
            connection.ConnectionString = connectionString
            Dim cmd = New OleDbCommand("SELECT * FROM items WHERE id =" + Me.ListView1.SelectedItems(0).Tag.ToString, connection)
            Dim RS As OleDbDataReader
            Dim IsProtectedNews As Boolean
            Try
                connection.Open()
                RS = cmd.ExecuteReader()
                RS.Read()
                ' A feed value of -1 marks a protected news item. It has no feeds row, so the
                ' feeds join below would return nothing for it.
                If RS("feed") = -1 Then
                    IsProtectedNews = True
                Else
                    IsProtectedNews = False
                End If
            Finally
                RS.Close()
                connection.Close()
            End Try
            If IsProtectedNews Then
                cmd = New OleDbCommand("SELECT * FROM items WHERE id =" + Me.ListView1.SelectedItems(0).Tag.ToString, connection)
            Else
                cmd = New OleDbCommand("SELECT items.title as title, items.description as description,items.link as link,feeds.title as feedTitle,feeds.imageUrl as imageUrl,feeds.websiteUrl as websiteUrl,items.feed,feeds.id FROM feeds,items WHERE items.feed = feeds.id AND items.id=" + Me.ListView1.SelectedItems(0).Tag.ToString, connection)
            End If
            Try
                connection.Open()
                RS = cmd.ExecuteReader()
                RS.Read()
                ' MouseButton was set by MouseDown, which comes before Click. Calls from the
                ' keyboard reuse the last button value. The options are read as strings and
                ' converted implicitly to Boolean and number.
                If MouseButton = "Left" AndAlso optionsINI.ReadString("Advanced", "OpenFullNewsClicking") AndAlso RS("description").ToString.Length < optionsINI.ReadString("Advanced", "OpenFullNewsClickingCharLimit") Then
                    Me.openURLonglet(RS("link"), RS("title"), Me.ListView1.SelectedItems(0).Tag)
                Else
                    Dim description As String
                    ' A description stored as the literal text "Array" is shown as empty.
                    If RS("Description") = "Array" Then
                        description = ""
                    Else
                        description = RS("Description")
                    End If
                    If IsProtectedNews Then
                        ' Protected news has no feed, so the header uses the selected tree node's
                        ' title and the RSS Xpress logo and site.
                        Me.BrowserChangeBody(Me.createFeedsHTMLsource(Me.TreeView1.SelectedNode.Tag.getTitle, RS("title"), RSSXPressWebsite + "/images/logo.gif", RSSXPressWebsite, description, RS("link")))
                    Else
                        Me.BrowserChangeBody(Me.createFeedsHTMLsource(RS("feedTitle"), RS("title"), RS("imageUrl"), RS("websiteUrl"), description, RS("link")))
                    End If

                End If

            Finally
                RS.Close()
                connection.Close()
            End Try
            ' The selection is checked again after the preview, before anything is marked as read.
            If (Me.ListView1.SelectedItems.Count > 0) AndAlso Not Me.itemRead(Me.ListView1.SelectedItems(0)) Then
                If optionsINI.ReadString("Advanced", "timeBeforeNewsRead") > 0 Then
                    ' The option is in seconds and the timer takes milliseconds: 3 gives 3000 ms.
                    ' A value of 0 or less marks the item read at once.
                    TimerMarkRead.Interval = optionsINI.ReadString("Advanced", "timeBeforeNewsRead") * 1000
                    TimerMarkRead.Start()
                Else
                    Me.MarkAsRead(Me.ListView1.SelectedItems(0))
                End If
            End If
        End If

    End Sub
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If Me.ListView1.SelectedItems.Count > 0 Then
            If optionsINI.ReadString("Advanced", "openInDefaultBrowser") Then
                openNewsIdDefaultBrowser(Me.ListView1.SelectedItems(0).Tag)
            Else
                openNewsIdOnglet(Me.ListView1.SelectedItems(0).Tag)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Holds the button from the last ListView MouseDown: "Left", "Right" or "", and stays Nothing
    ''' until the first press.
    ''' </summary>
    Dim MouseButton As String
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        Dim unItem As ListViewItem
        unItem = Me.ListView1.GetItemAt(e.X, e.Y)
        If unItem Is Nothing Then
            Me.ListView1.ContextMenu = Nothing
        Else
            Me.ListView1.ContextMenu = Me.ListviewContextMenu
            If e.Button = Windows.Forms.MouseButtons.Middle Then
                ' The open-in-browser handler reads SelectedItems(0), so the selection is reduced
                ' to the clicked item before the call.
                Me.ListviewUnselectItems()
                unItem.Selected = True
                Me.ListviewMenuOpenDefault_Click(unItem, Nothing)
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MouseButton = "Left"
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            MouseButton = "Right"
        Else
            MouseButton = ""
        End If
    End Sub
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader =
            Me.ListView1.Columns(e.Column)
        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' A column other than the last sorted one always starts ascending. Repeated clicks on the
        ' same column switch the order using m_SortingColumnOrder.
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order.
                If m_SortingColumnOrder = "<" Then
                    sort_order = SortOrder.Descending
                    m_SortingColumnOrder = ">"
                Else
                    sort_order = SortOrder.Ascending
                    m_SortingColumnOrder = "<"
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If
        End If
        m_SortingColumn = new_sorting_column
        ' Create a comparer.
        Me.ListView1.ListViewItemSorter =
            New ListViewComparer(e.Column,
            sort_order)
        ' Sort.
        Me.ListView1.Sort()
    End Sub
    Private Sub ListviewMenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListviewMenuOpen.Click
        If Me.ListView1.SelectedItems.Count > 0 Then
            openNewsIdOnglet(Me.ListView1.SelectedItems(0).Tag)
        End If
    End Sub
    Private Sub ListviewMenuUnread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListviewMenuUnread.Click
        Me.MarkAsUnreadSelectedItems()
    End Sub

    Private Sub ListviewMenuRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListviewMenuRead.Click
        Me.MarkAsReadSelectedItems()
    End Sub

    Private Sub ListviewMenuOpenDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListviewMenuOpenDefault.Click
        ' This uses the shared connection and is also reached from a middle click in the list.
        Dim cmd = New OleDbCommand("SELECT * FROM items where id=" + ListView1.SelectedItems.Item(0).Tag.ToString, connection)
        Dim RS As OleDbDataReader
        Try
            connection.Open()
            RS = cmd.ExecuteReader()
            RS.Read()
            Me.VisitLink(RS("link"))
        Finally
            RS.Close()
            connection.Close()
        End Try
    End Sub
    Private Sub ListviewMenuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListviewMenuDelete.Click
        Me.deleteSelectedNews()
    End Sub
    Public Sub ListviewMenuInformFriendByEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListviewMenuInformFriendByEmail.Click
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim RS As System.Data.OleDb.OleDbDataReader

        Dim emailTo As String = ""
        Dim Body As String = ""

        Dim unItem As ListViewItem
        For Each unItem In Me.ListView1.SelectedItems
            ' The recipient field is filled from the first selected row only.
            If emailTo = "" Then
                emailTo = unItem.SubItems(2).Text
            End If
            ' This runs one query per selected item, each opening and closing the shared
            ' connection.
            cmd = New OleDbCommand("SELECT * FROM items WHERE id =" + unItem.Tag.ToString, connection)
            Try
                connection.Open()
                RS = cmd.ExecuteReader()
                RS.Read()
                ' %0A is a percent-encoded line feed. The body is built already encoded, so any
                ' text added to it must be encoded the same way.
                Body += RS("title") + " : " + RS("link").ToString + "%0A"
            Finally
                RS.Close()
                connection.Close()
            End Try
        Next
        Body += "%0A%0A%0A--------------------------------------------------%0A"
        Body += langueINI.ReadString("TellFriend", "MessageInformNews") + "%0A"
        Body += RSSXPressWebsite
        sendEmail.OpenEmail("", emailTo, Body)
    End Sub
    Private Sub ListviewMenuProtect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListviewMenuProtect.Click
        Me.ProtectSelectedNews()
    End Sub

    Private Sub ListviewMenuUnprotect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListviewMenuUnprotect.Click
        Me.UnprotectSelectedNews()
    End Sub
#End Region
End Class
