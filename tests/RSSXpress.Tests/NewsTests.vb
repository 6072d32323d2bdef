Imports System.IO

''' <summary>Reading and organising the news: the list, preview, tabs, read/unread, delete, protect, folders and feeds.</summary>
Public Class NewsTests
    ' Folders Tech (Linux: 2 unread + 1 read, Mono: 1 unread) and Science (Space: 1 unread, protected 1 read); Headlines at the root; one built-in news.
    Private Function Start() As RSSXpress.Form1
        ' Reset runs before the inserts so the fixed ids 1 to 8 below can be used. The assertions
        ' in this class refer to the news and feeds by these ids.
        Reset()
        ' Folder 0 puts Headlines directly under My feeds, and feed -1 puts Welcome under RSS
        ' Xpress news. Unread news: Kernel, Distro, Mono 7, Comet, Big and Welcome, which is the 6
        ' the tray text reports at start. Linux has 2 of them, Tech 3, Science 1 and Headlines 1.
        ' Mars is the only protected news.
        Sql("INSERT INTO folders (id, folderName) VALUES (1, 'Tech'), (2, 'Science');" &
            "INSERT INTO feeds (id, folder, title, url, autorefresh) VALUES (1, 1, 'Linux', 'http://127.0.0.1:1/l', 1), (2, 1, 'Mono', 'http://127.0.0.1:1/m', 0), (3, 2, 'Space', 'http://127.0.0.1:1/s', 1), (4, 0, 'Headlines', 'http://127.0.0.1:1/h', 1);" &
            "UPDATE feeds SET description='', imageUrl='', websiteUrl='http://127.0.0.1:1/';" &
            "INSERT INTO items (id, feed, title, description, link, category, datePub, itemRead, protected) VALUES " &
            "(1, 1, 'Kernel', 'New kernel', 'http://127.0.0.1:1/k', 'os', '2026-01-15 09:00:00', 0, 0), (2, 1, 'Distro', 'd', 'http://127.0.0.1:1/d', 'os', '2026-02-01 10:00:00', 0, 0)," &
            "(3, 1, 'Old', 'o', 'http://127.0.0.1:1/o', 'os', '2025-12-20 08:00:00', 1, 0), (4, 2, 'Mono 7', 'm', 'http://127.0.0.1:1/m7', 'dev', '2026-01-20 12:00:00', 0, 0)," &
            "(5, 3, 'Comet', 'c', 'http://127.0.0.1:1/c', 'sky', '2026-01-05 21:00:00', 0, 0), (6, 3, 'Mars', 'r', 'http://127.0.0.1:1/r', 'sky', '2026-01-25 07:00:00', 1, 1)," &
            "(7, 4, 'Big', 'b', 'http://127.0.0.1:1/b', 'world', '2026-02-03 06:00:00', 0, 0), (8, -1, 'Welcome', 'w', 'http://127.0.0.1:1/w', 'info', '2026-01-01 00:00:00', 0, 0);")
        ' A delay of 0 makes a click mark the news read at once, which the first test checks
        ' straight after its click. The read-delay test writes 5 afterwards to get the timer path.
        Call New RSSXpress.INIReader(OptionsFile).Write("Advanced", "timeBeforeNewsRead", 0)
        Return StartMainWindow()
    End Function

    ''' <summary>
    ''' Nodes are looked up by their Tag's title, not by their Text. Text carries the unread suffix,
    ''' so "Tech" shows as "Tech (2)" while its title stays "Tech".
    ''' </summary>
    Private Function Node(ByVal w As RSSXpress.Form1, ByVal title As String) As TreeNode
        Return Find(w.TreeView1.Nodes, title)
    End Function

    ''' <summary>
    ''' Searches depth-first, checking a node before its children, so the first match in that order
    ''' wins. It returns Nothing when no node matches, and SelectNode would then clear the
    ''' selection.
    ''' </summary>
    Private Function Find(ByVal nodes As TreeNodeCollection, ByVal title As String) As TreeNode
        For Each n As TreeNode In nodes
            ' Tag is typed Object, so GetTitle is a late-bound call. Every node reached must carry
            ' a Tag that has it.
            If n.Tag.GetTitle = title Then Return n
            Dim found As TreeNode = Find(n.Nodes, title)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' Selects a tree node as a click does and waits for its news in the list.
    Private Sub SelectNode(ByVal w As RSSXpress.Form1, ByVal title As String)
        w.TreeView1.SelectedNode = Node(w, title)
        ' Blocks until the list-filling thread kept in the form's private field has finished, so
        ' the assertions that follow see the whole list rather than part of it.
        CType(FieldOf(w, "thread_displayNewsInListview"), Threading.Thread).Join()
    End Sub

    Private Function Titles(ByVal w As RSSXpress.Form1) As String
        CType(FieldOf(w, "thread_displayNewsInListview"), Threading.Thread).Join()
        ' Each item becomes its third column's text, with "*" added when its font is bold, as
        ' unread news are. After Kernel is read, "Distro*,Kernel*,Old" becomes
        ' "Distro*,Kernel,Old".
        Return String.Join(",", w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & If(i.Font.Bold, "*", "")))
    End Function

    Private Sub SelectItems(ByVal w As RSSXpress.Form1, ByVal ParamArray titles() As String)
        For Each i As ListViewItem In w.ListView1.Items
            ' Every item's Selected is assigned, so items not named are deselected. A call with no
            ' titles clears the selection.
            i.Selected = titles.Contains(i.SubItems(2).Text)
        Next
    End Sub

    ' Runs action on the program's dialog once it is shown modally, so ShowDialog returns instead of blocking.
    Private Sub WhenShown(ByVal dialog As Form, ByVal action As Action)
        ' The form timer ticks on the UI thread, inside the message loop ShowDialog runs. It polls
        ' every 50 ms until the dialog is visible.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If dialog.Visible Then
                                   ' Stopping before the action keeps it from running again on
                                   ' later ticks while the dialog stays open.
                                   t.Stop()
                                   action()
                                   ' If the action did not close the dialog, closing it here lets
                                   ' ShowDialog return so the test can go on.
                                   If dialog.Visible Then dialog.Close()
                               End If
                           End Sub
        t.Start()
    End Sub

    Private Sub WaitFor(ByVal done As Func(Of Boolean))
        ' Up to 100 tries of 50 ms gives about five seconds. On timeout it returns silently and
        ' leaves the failure to the assertion that follows.
        For i As Integer = 1 To 100
            If done() Then Return
            Threading.Thread.Sleep(50)
            ' Pumps pending messages so work queued to the UI thread can run while the test waits.
            Application.DoEvents()
        Next
    End Sub

    <Fact>
    Public Sub ReadingListsPreviewsMarksReadOpensTabsAndSorts()
        Using w As RSSXpress.Form1 = Start()
            ' The opening list holds only unread news, newest first: Big (02-03), Distro (02-01),
            ' Mono 7 (01-20), Kernel (01-15), Comet (01-05), Welcome (01-01). The read Old and
            ' Mars are left out.
            Assert.Equal("Big*,Distro*,Mono 7*,Kernel*,Comet*,Welcome*", Titles(w))
            SelectNode(w, "Tech")
            ' The folder view's order is not asserted, so the titles are sorted first. Tech lists
            ' only unread news, while the Linux feed view below also lists the read Old.
            Assert.Equal("Distro*,Kernel*,Mono 7*", String.Join(",", Titles(w).Split(","c).OrderBy(Function(s) s)))
            SelectNode(w, "Linux")
            Assert.Equal("Distro*,Kernel*,Old", Titles(w))
            SelectNode(w, "RSS Xpress news")
            Assert.Equal("Welcome*", Titles(w))
            ' The Protected news node is added before it is selected. It shows Mars, unbolded
            ' because it is read, with image 0, the icon that marks protected news.
            w.TreeView1.addProtectedNode()
            SelectNode(w, "Protected news")
            Assert.Equal("Mars", Titles(w))
            Assert.Equal(0, w.ListView1.Items(0).ImageIndex)

            SelectNode(w, "Linux")
            SelectItems(w, "Kernel")
            ' With the delay at 0, the click both previews Kernel and marks it read. Linux drops
            ' from 2 to 1 unread and Tech from 3 to 2.
            CallPrivate(w, "ListView1_Click", w.ListView1, EventArgs.Empty)
            Assert.EndsWith("temp.htm", w.Browser.LocationURL)
            Assert.Contains("Feed: Linux" & vbCrLf & "Title: Kernel" & vbCrLf & "New kernel", FieldOf(w.Browser, "page").Text)
            Assert.Equal(True, Sql("SELECT itemRead FROM items WHERE id=1"))
            Assert.Equal("Linux (1), Tech (2)", Node(w, "Linux").Text & ", " & Node(w, "Tech").Text)
            Assert.Equal("Distro*,Kernel,Old", Titles(w))

            ' Enter opens the news in a tab once; the tab's URL box shows the news link.
            CallPrivate(w, "ListView1_KeyUp", w.ListView1, New KeyEventArgs(Keys.Enter))
            ' Tab 0 is the news list, so a count of 2 means Enter and the Open menu together
            ' produced one tab.
            CallPrivate(w, "ListviewMenuOpen_Click", w, EventArgs.Empty)
            Assert.Equal(2, w.onglets.TabPages.Count)
            ' The tab's Tag holds the id of the news it shows, here Kernel's 1.
            Assert.Equal(1, w.onglets.TabPages(1).Tag)
            ' The URL box is filled after the page starts loading, so the test waits for it
            ' instead of reading it at once.
            WaitFor(Function() CType(w.onglets.TabPages(1), RSSXpress.TabPageBrowser).urlBox.Text <> "")
            Assert.Equal("http://127.0.0.1:1/k", CType(w.onglets.TabPages(1), RSSXpress.TabPageBrowser).urlBox.Text)

            ' Column 1 sorts by date. The first click gives oldest first, Old (2025-12-20), Kernel
            ' (01-15), Distro (02-01), and the second click reverses it.
            CallPrivate(w, "ListView1_ColumnClick", w.ListView1, New ColumnClickEventArgs(1))
            Assert.Equal("Old,Kernel,Distro*", Titles(w))
            CallPrivate(w, "ListView1_ColumnClick", w.ListView1, New ColumnClickEventArgs(1))
            Assert.Equal("Distro*,Kernel,Old", Titles(w))
            ' Ctrl+A selects all three Linux news.
            CallPrivate(w, "ListView1_KeyUp", w.ListView1, New KeyEventArgs(Keys.A Or Keys.Control))
            Assert.Equal(3, w.ListView1.SelectedItems.Count)

            ' A page that is no stored news (the welcome page) loads in the preview; a stored news' link opens its tab instead.
            w.Browser.Navigate("http://127.0.0.1:1/welcome.php")
            Assert.Equal("http://127.0.0.1:1/welcome.php", w.Browser.LocationURL)
            w.Browser.Navigate("http://127.0.0.1:1/d")
            ' Distro's link is /d, so the new tab carries id 2. It sits at index 2 because
            ' Kernel's tab already holds index 1.
            Assert.Equal(2, w.onglets.TabPages(2).Tag)
        End Using
    End Sub

    ' Presses a mouse button on the news as the list sees it: MouseDown, then (for a right click, after its menu command) Click.
    Private Sub Press(ByVal w As RSSXpress.Form1, ByVal button As MouseButtons, ByVal title As String)
        SelectItems(w, title)
        ' The point is 2 pixels inside the item's bounds so a hit test at it lands on that item.
        Dim at As Point = w.ListView1.SelectedItems(0).Bounds.Location + New Size(2, 2)
        CallPrivate(w, "ListView1_MouseDown", w.ListView1, New MouseEventArgs(button, 1, at.X, at.Y, 0))
        ' For a right click, the menu command runs between MouseDown and Click, in the same order
        ' a real context-menu pick produces.
        If button = MouseButtons.Right Then CallPrivate(w, "ListviewMenuUnread_Click", w, EventArgs.Empty)
        CallPrivate(w, "ListView1_Click", w.ListView1, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ReadDelayMarksOnlyTheNewsStillSelectedAfterALeftClick()
        Using w As RSSXpress.Form1 = Start()
            ' This is written after the window starts, and the timer below is then enabled. The
            ' assertions rely on the delay being read when a news is clicked, not only at startup.
            Call New RSSXpress.INIReader(OptionsFile).Write("Advanced", "timeBeforeNewsRead", 5)
            SelectNode(w, "Linux")
            Press(w, MouseButtons.Left, "Kernel")
            ' With a non-zero delay, the click only starts the timer; Kernel stays unread until it
            ' ticks.
            Assert.True(w.TimerMarkRead.Enabled)
            Assert.Equal(False, Sql("SELECT itemRead FROM items WHERE id=1"))
            SelectItems(w)
            ' The tick is called directly instead of waiting five seconds. With nothing selected,
            ' it marks nothing read.
            CallPrivate(w, "TimerMarkRead_Tick", w, EventArgs.Empty)
            Assert.Equal(False, Sql("SELECT itemRead FROM items WHERE id=1"))

            Press(w, MouseButtons.Left, "Kernel")
            ' Kernel is still selected when the timer fires, so it is the one marked read.
            CallPrivate(w, "TimerMarkRead_Tick", w, EventArgs.Empty)
            Assert.Equal(True, Sql("SELECT itemRead FROM items WHERE id=1"))
            ' Mark as unread from the context menu stays: the right click starts no read delay
            Press(w, MouseButtons.Right, "Kernel")
            Assert.False(w.TimerMarkRead.Enabled)
            Assert.Equal(False, Sql("SELECT itemRead FROM items WHERE id=1"))
        End Using
    End Sub

    <Fact>
    Public Sub MarkReadAndUnreadForTheSelectionAFeedAFolderAndMyFeeds()
        Using w As RSSXpress.Form1 = Start()
            ' The 6 are Kernel, Distro, Mono 7, Comet, Big and Welcome.
            Assert.Equal("RSS Xpress - You have 6 unread messages", w.NotifyIcon1.Text)
            SelectItems(w, "Big", "Kernel", "Comet")
            CallPrivate(w, "ListviewMenuRead_Click", w, EventArgs.Empty)
            ' Ids 7, 1 and 5 are Big, Kernel and Comet.
            Assert.Equal(3L, Sql("SELECT count(*) FROM items WHERE id IN (1, 5, 7) AND itemRead"))
            ' Tech (2) now counts Distro and Mono 7. Headlines, Science and Space have no unread
            ' news left and show their bare names.
            Assert.Equal("My feeds{Headlines, Science{Space}, Tech (2){Linux (1), Mono (1)}}, Protected news, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
            ' Three read out of six leaves 3.
            Assert.Equal("RSS Xpress - You have 3 unread messages", w.NotifyIcon1.Text)
            SelectItems(w, "Big")
            CallPrivate(w, "ListviewMenuUnread_Click", w, EventArgs.Empty)
            Assert.Equal(False, Sql("SELECT itemRead FROM items WHERE id=7"))
            ' The news read here stay in the list without bold; they are not removed.
            Assert.Equal("Big*,Distro*,Mono 7*,Kernel,Comet,Welcome*", Titles(w))
            Assert.Equal("Headlines (1)", Node(w, "Headlines").Text)

            SelectNode(w, "Linux")
            ' Marks the selected feed read: Distro goes, and Tech keeps only Mono 7.
            CallPrivate(w, "MenuItem17_Click", w, EventArgs.Empty)
            Assert.Equal(0L, Sql("SELECT count(*) FROM items WHERE feed=1 AND NOT itemRead"))
            Assert.Equal("Tech (1)", Node(w, "Tech").Text)
            SelectNode(w, "Tech")
            CallPrivate(w, "MarkallNewsReadItem_Click", w, EventArgs.Empty)
            ' The folder command finishes after the call returns, so the test polls the database
            ' for Mono's items.
            WaitFor(Function() Sql("SELECT count(*) FROM items WHERE feed=2 AND NOT itemRead") = 0L)
            Assert.Equal("Tech", Node(w, "Tech").Text)
            ' Kernel and Comet are set unread directly in the database, and the form is disposed.
            ' The next window must then rebuild its counts from the stored rows.
            Sql("UPDATE items SET itemRead=0 WHERE id IN (1, 5)")
            w.Dispose()
        End Using
        Using w As RSSXpress.Form1 = StartMainWindow()
            Assert.Equal("My feeds{Headlines (1), Science (1){Space (1)}, Tech (1){Linux (1), Mono}}, Protected news, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
            CallPrivate(w, "MarkAllReadMyFeedsItem_Click", w, EventArgs.Empty)
            ' The feed>0 filter leaves Welcome (feed -1) out, so it stays unread.
            WaitFor(Function() Sql("SELECT count(*) FROM items WHERE feed>0 AND NOT itemRead") = 0L)
            Assert.Equal("My feeds{Headlines, Science{Space}, Tech{Linux, Mono}}, Protected news, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
            ' With no unread news left below it, My feeds loses its bold font.
            Assert.False(w.TreeView1.Nodes(0).NodeFont.Bold)
            ' Only Welcome is left, and the count of 1 takes the singular "message".
            Assert.Equal("RSS Xpress - You have 1 unread message", w.NotifyIcon1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteTheSelectionButNotProtectedNewsAndTheReadNewsOfAFeedAFolderOrAll()
        Using w As RSSXpress.Form1 = Start()
            SelectNode(w, "Space")
            SelectItems(w, "Comet", "Mars")
            ' Of Comet and Mars, only Mars is protected. One message is shown, and Comet is still
            ' deleted.
            CallPrivate(w, "ListviewMenuDelete_Click", w, EventArgs.Empty)
            Assert.Equal("Protected news can't be deleted.", Dialogs.Single())
            ' Deletion only sets itemDeleted; the rows stay. Ids 5 and 6 give flags 1 and 0.
            Assert.Equal("1,0", Sql("SELECT group_concat(itemDeleted) FROM items WHERE feed=3"))
            Assert.Equal("Mars", Titles(w))
            ' Comet was Science's only unread news, so its count goes.
            Assert.Equal("Science", Node(w, "Science").Text)

            ' Kernel, Mono 7 and Big are made read so the read-only deletes below have targets.
            Sql("UPDATE items SET itemRead=1 WHERE id IN (1, 4, 7)")
            SelectNode(w, "Linux")
            ' Kernel and Old, the read Linux news, are deleted, leaving Distro.
            CallPrivate(w, "DeleteReadNewsFeedItem_Click", w, EventArgs.Empty)
            Assert.Equal("Distro*", Titles(w))
            SelectNode(w, "Tech")
            CallPrivate(w, "DeleteReadNewsFolderItem_Click", w, EventArgs.Empty)
            ' The Tech folder delete adds Mono 7 (4); 5 is Comet from the start of this test.
            Assert.Equal("1,3,4,5", Sql("SELECT group_concat(id) FROM items WHERE itemDeleted"))
            SelectNode(w, "My feeds")
            CallPrivate(w, "DeleteReadNewsMyFeedsItem_Click", w, EventArgs.Empty)
            ' Only Big (7) is added. Mars is read but protected, and Welcome is still unread.
            Assert.Equal("1,3,4,5,7", Sql("SELECT group_concat(id) FROM items WHERE itemDeleted"))
        End Using
    End Sub

    <Fact>
    Public Sub ProtectAndUnprotectTheSelectionOrATabsNews()
        Using w As RSSXpress.Form1 = Start()
            ' With every news unprotected, the restarted tree has only two roots, because it shows
            ' no Protected news node.
            Sql("UPDATE items SET protected=0")
            w.Dispose()
        End Using
        Using w As RSSXpress.Form1 = StartMainWindow()
            Assert.Equal(2, w.TreeView1.Nodes.Count)
            SelectItems(w, "Big", "Kernel")
            CallPrivate(w, "ListviewMenuProtect_Click", w, EventArgs.Empty)
            Assert.Equal("1,7", Sql("SELECT group_concat(id) FROM items WHERE protected"))
            ' Protecting the first news adds the Protected news node.
            Assert.True(w.TreeView1.isProtectedNews(Node(w, "Protected news")))
            ' Both selected news now show image 0, the protected icon.
            Assert.Equal(0, w.ListView1.SelectedItems(1).ImageIndex)
            CallPrivate(w, "ListviewMenuUnprotect_Click", w, EventArgs.Empty)
            Assert.Equal(0L, Sql("SELECT count(*) FROM items WHERE protected"))
            ' Unprotecting the last protected news removes the node again.
            Assert.Equal(2, w.TreeView1.Nodes.Count)

            SelectItems(w, "Comet")
            CallPrivate(w, "ListviewMenuOpen_Click", w, EventArgs.Empty)
            ' Protecting from Comet's open tab stores protected for id 5 and brings the node back
            ' as a third root.
            CallPrivate(w, "MenuProtectThisNews_Click", w, EventArgs.Empty)
            Assert.Equal(True, Sql("SELECT protected FROM items WHERE id=5"))
            Assert.Equal(3, w.TreeView1.Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub NewFolderRenameAndDeleteFoldersAndFeeds()
        Using w As RSSXpress.Form1 = Start()
            Dim newFolder As RSSXpress.newFolder = FieldOf(w, "newFolder")
            ' "" fails as empty and "tech" fails as a copy of "Tech" despite the different case.
            ' "News" is stored with the next folder id, 3.
            WhenShown(newFolder, Sub()
                                     For Each name As String In {"", "tech", "News"}
                                         newFolder.FolderNameBox.Text = name
                                         newFolder.Button1.PerformClick()
                                     Next
                                 End Sub)
            CallPrivate(w, "MenuFileNewFolder_Click", w, EventArgs.Empty)
            Assert.Equal({"You have to fill in the folder name.", "This name already exists, please choose another one."}, Dialogs)
            Assert.Equal(3L, Sql("SELECT id FROM folders WHERE folderName='News'"))

            Dim rename As RSSXpress.rename = FieldOf(w, "rename")
            ' Each entry gives the node to select, its new name, and the handler that opens the
            ' rename dialog for that kind of node.
            For Each change As String() In {({"Tech", "Hardware", "MenuItem15_Click"}), ({"Linux", "Tux", "MenuItem1_Click"}), ({"My feeds", "Everything", "RenameMyFeedsItem_Click"})}
                SelectNode(w, change(0))
                WhenShown(rename, Sub()
                                      rename.NewNameBox.Text = change(1)
                                      rename.Button1.PerformClick()
                                  End Sub)
                CallPrivate(w, change(2), w, EventArgs.Empty)
            Next
            ' Tab 0 shows the root's name, so renaming My feeds renames it too.
            Assert.Equal("Everything", w.onglets.TabPages(0).Text)
            SelectNode(w, "RSS Xpress news")
            ' Both calls are refused; Skip(2) below steps over the two new-folder messages.
            CallPrivate(w, "toolbarRename")
            SelectNode(w, "Everything")
            CallPrivate(w, "MainMenuEditDelete_Click", w, EventArgs.Empty)
            Assert.Equal({"You can't modify the RSS Xpress items.", "You can't remove this item."}, Dialogs.Skip(2))

            ' Feed 3 is Space. A file named after its id is created so the test can check that
            ' deleting Space's folder deletes the file too.
            Dim icon As String = Path.Combine(Application.StartupPath, "temp", "feedsIcons", "3.ico")
            File.WriteAllText(icon, "")
            ' Answers Yes to the delete confirmations.
            Answer = DialogResult.Yes
            SelectNode(w, "Science")
            ' Deleting Science removes Space along with its items, including the protected Mars.
            CallPrivate(w, "MenuItem20_Click", w, EventArgs.Empty)
            SelectNode(w, "Mono")
            CallPrivate(w, "MenuItem7_Click", w, EventArgs.Empty)
            Assert.Equal("Are you sure you want to delete the feed called Mono?", Dialogs.Last())
            Assert.False(File.Exists(icon))
            ' Unlike the list's delete, these commands remove rows. Mono 7 (4), Comet (5) and Mars
            ' (6) are gone.
            Assert.Equal("1,2,3,7,8", Sql("SELECT group_concat(id) FROM items"))
            ' Tux (2) counts Kernel and Distro. The renamed Hardware keeps its old place after the
            ' new News folder.
            Assert.Equal("Everything{Headlines (1), News, Hardware (2){Tux (2)}}, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
            ' The root's 3 is Tux's 2 plus Headlines' 1; Welcome sits under another root.
            Assert.Equal(3, w.TreeView1.getNbUnread(w.TreeView1.Nodes(0)))
            w.Dispose()
        End Using
        Using w As RSSXpress.Form1 = StartMainWindow()
            ' After a restart, Hardware is listed before Headlines, so the rebuilt tree is in name
            ' order.
            Assert.Equal("Everything{Hardware (2){Tux (2)}, Headlines (1), News}, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
            ' 4 is the root's 3 plus Welcome.
            Assert.Equal("RSS Xpress - You have 4 unread messages", w.NotifyIcon1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FeedAndFolderPropertiesShowAndSaveTheirSettings()
        Using w As RSSXpress.Form1 = Start()
            Dim folderProperties As RSSXpress.folderProperties = FieldOf(w, "folderProperties")
            Dim shown As New List(Of String)
            ' Each entry gives the node, the title to save, the refresh checkbox state and the
            ' handler that opens the dialog.
            For Each change As Object() In {({"Tech", "Hardware", CheckState.Indeterminate, "MenuItemFolderProperties_Click"}), ({"Hardware", "Hardware", CheckState.Unchecked, "MenuFileProperties_Click"}), ({"Hardware", "Hardware", CheckState.Checked, "MenuItemFolderProperties_Click"})}
                SelectNode(w, change(0))
                WhenShown(folderProperties, Sub()
                                                ' The box starts Indeterminate while Linux refreshes
                                                ' and Mono does not, and Unchecked once both are 0.
                                                shown.Add(folderProperties.RefreshAutomatically.CheckState.ToString)
                                                folderProperties.TitleBox.Text = change(1)
                                                ' Applying Indeterminate keeps each feed's own value
                                                ' (1,0). Unchecked or Checked sets both feeds.
                                                folderProperties.RefreshAutomatically.CheckState = change(2)
                                                folderProperties.ApplyButton.PerformClick()
                                            End Sub)
                CallPrivate(w, change(3), w, EventArgs.Empty)
                ' Records folder 1's name followed by its feeds' autorefresh values, as in
                ' "Hardware1,0".
                shown.Add(Sql("SELECT folderName || group_concat(autorefresh) FROM folders, feeds WHERE folders.id=1 AND folder=1"))
            Next
            Assert.Equal("Indeterminate,Hardware1,0,Indeterminate,Hardware0,0,Unchecked,Hardware1,1", String.Join(",", shown))
            ' The 3 are Kernel, Distro and Mono 7.
            Assert.Equal("Hardware (3)", Node(w, "Hardware").Text)

            Dim feedProperties As RSSXpress.feedProperties = FieldOf(w, "feedProperties")
            For Each change As String() In {({"Mono", "Mono news", "MenuItem10_Click"}), ({"Linux", "Linux", "MenuFileProperties_Click"})}
                SelectNode(w, change(0))
                WhenShown(feedProperties, Sub()
                                              shown.Add(feedProperties.UrlBox.Text & " " & feedProperties.RefreshAutomaticallyThisFeed.Checked)
                                              feedProperties.TitleBox.Text = change(1)
                                              feedProperties.DescriptionBox.Text = "About " & change(1)
                                              ' Both feeds start checked after the last folder
                                              ' pass set them to 1, so toggling saves 0 for each.
                                              feedProperties.RefreshAutomaticallyThisFeed.Checked = Not feedProperties.RefreshAutomaticallyThisFeed.Checked
                                              feedProperties.ApplyButton.PerformClick()
                                          End Sub)
                CallPrivate(w, change(2), w, EventArgs.Empty)
            Next
            ' Skip(6) steps over the two values recorded in each of the three folder passes.
            Assert.Equal("http://127.0.0.1:1/m True,http://127.0.0.1:1/l True", String.Join(",", shown.Skip(6)))
            Assert.Equal("Linux|About Linux|0,Mono news|About Mono news|0", Sql("SELECT group_concat(title || '|' || description || '|' || autorefresh) FROM feeds WHERE folder=1"))
            w.Dispose()
        End Using
        Using w As RSSXpress.Form1 = StartMainWindow()
            Assert.Equal("Mono news (1)", Node(w, "Mono news").Text)
            ' Both feeds in Hardware now refresh off, so the folder reads 0 after the restart.
            Assert.Equal(0, w.TreeView1.getFolderAutorefresh(Node(w, "Hardware")))
        End Using
    End Sub

    ' Drops the feed on the target node as a mouse drag does, after DragEnter has allowed it.
    Private Sub Drag(ByVal w As RSSXpress.Form1, ByVal feed As String, ByVal target As String)
        ' The point is converted to screen coordinates, the form DragEventArgs uses, so the drop
        ' is aimed at the target node.
        Dim at As Point = w.TreeView1.PointToScreen(Node(w, target).Bounds.Location + New Size(2, 2))
        ' The dragged feed's node is the data, with Move allowed and no effect chosen yet.
        ' DragEnter must choose Move.
        Dim e As New DragEventArgs(New DataObject(Node(w, feed)), 0, at.X, at.Y, DragDropEffects.Move, DragDropEffects.None)
        w.TreeView1_DragEnter(w.TreeView1, e)
        Assert.Equal(DragDropEffects.Move, e.Effect)
        w.TreeView1_DragDrop(w.TreeView1, e)
    End Sub

    <Fact>
    Public Sub DragAFeedOntoAFolderMyFeedsOrAFeed()
        Using w As RSSXpress.Form1 = Start()
            ' Science (3) now counts Linux's 2 and Space's 1, and Tech keeps only Mono's 1.
            Drag(w, "Linux", "Science")
            Assert.Equal(2L, Sql("SELECT folder FROM feeds WHERE id=1"))
            Assert.Equal("My feeds{Headlines (1), Science (3){Linux (2), Space (1)}, Tech (1){Mono (1)}}, Protected news, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
            ' A drop on My feeds moves the feed to folder 0.
            Drag(w, "Mono", "My feeds")
            ' A drop on a feed moves the dragged feed into that feed's folder, here Headlines'
            ' folder 0.
            Drag(w, "Space", "Headlines")
            Assert.Equal("1:2,2:0,3:0,4:0", Sql("SELECT group_concat(id || ':' || folder) FROM feeds"))
            ' Tech stays in the tree even with no feeds left.
            Assert.Equal("My feeds{Headlines (1), Mono (1), Science (2){Linux (2)}, Space (1), Tech}, Protected news, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
            ' 5 is Headlines 1 + Mono 1 + Linux 2 + Space 1.
            Assert.Equal(5, w.TreeView1.getNbUnread(w.TreeView1.Nodes(0)))
            w.Dispose()
        End Using
        Using w As RSSXpress.Form1 = StartMainWindow()
            Assert.Equal("My feeds{Headlines (1), Mono (1), Science (2){Linux (2)}, Space (1), Tech}, Protected news, RSS Xpress news (1)", NodeTexts(w.TreeView1.Nodes))
        End Using
    End Sub

    <Fact>
    Public Sub LinksMailCopyFontsAndTabs()
        Using w As RSSXpress.Form1 = Start()
            ' Only http, https, ftp and mailto links reach Process.Start (no desktop opener here: it fails silently).
            w.VisitLink("file:///etc/passwd")
            ' Five link calls in all are expected to give exactly the two messages asserted below.
            w.VisitLink("javascript:alert(1)")
            CallPrivate(w, "MainMenuHelpLinksWebsite_Click", w, EventArgs.Empty)
            CallPrivate(w, "MainMenuHelpInformFriend_Click", w, EventArgs.Empty)
            w.VisitLink("mailto:a@127.0.0.1")
            Assert.Equal({"Unable to open the link that was clicked.", "Unable to open the link that was clicked."}, Dialogs)

            SelectItems(w, "Kernel")
            CallPrivate(w, "ListviewMenuCopyURL_Click", w, EventArgs.Empty)
            ' The clipboard receives the selected news' link.
            Assert.Equal("http://127.0.0.1:1/k", Clipboard.GetText())

            CallPrivate(w, "MainMenuDisplayListviewMaximize_Click", w, EventArgs.Empty)
            CallPrivate(w, "MainMenuDisplayTreeviewMinimize_Click", w, EventArgs.Empty)
            Dim ini As New RSSXpress.INIReader(OptionsFile)
            ' Each command writes its new size to the options file: 9.25 for the list and 7.25 for
            ' the tree.
            Assert.Equal("9.25 7.25", ini.ReadString("Advanced", "listviewFontSize") & " " & ini.ReadString("Advanced", "treeviewFontSize"))
            Assert.Equal(9.25F, w.ListView1.Items(0).Font.Size)
            ' The resize keeps the bold that marks the first item as unread.
            Assert.True(w.ListView1.Items(0).Font.Bold)
            Assert.Equal(7.25F, w.TreeView1.Nodes(0).Nodes(0).NodeFont.Size)

            ' Kernel is still selected, so this opens its tab at 1; Big then opens at 2.
            CallPrivate(w, "ListviewMenuOpen_Click", w, EventArgs.Empty)
            SelectItems(w, "Big")
            CallPrivate(w, "ListviewMenuOpen_Click", w, EventArgs.Empty)
            w.onglets.SelectedIndex = 0
            Dim strip As Rectangle = w.onglets.GetTabRect(0)
            ' Delta -120 is one notch down, and it moves the selected tab from 0 to 1.
            CallPrivate(w, "onglets_MouseWheel", w.onglets, New MouseEventArgs(MouseButtons.None, 0, strip.X + 5, strip.Y + 5, -120))
            Assert.Equal(1, w.onglets.SelectedIndex)
            ' The tab's e-mail button sends the list's selected news, as the list's "By e-mail" item does
            Dim tab As RSSXpress.TabPageBrowser = w.onglets.TabPages(1)
            ' No state is asserted here; the call only has to run through.
            CallPrivate(tab, "navigation_ButtonClick", Nothing, New ToolBarButtonClickEventArgs(tab.buttonEmail))
            w.onglets.SelectedIndex = 2
            ' The new tab is selected and its URL box focused before the close command, which then
            ' closes Big's tab and leaves Kernel's.
            CType(w.onglets.TabPages(2), RSSXpress.TabPageBrowser).urlBox.Select()
            CallPrivate(w, "MenuCloseTabPageBrowser_Click", w, EventArgs.Empty)
            Assert.Equal("My feeds,Kernel", String.Join(",", w.onglets.TabPages.Cast(Of TabPage).Select(Function(t) t.Text)))
            CType(w.onglets.TabPages(1), RSSXpress.TabPageBrowser).urlBox.Select()
            ' Closing all leaves just the list tab.
            CallPrivate(w, "MenuCloseAllTheOpenTabs_Click", w, EventArgs.Empty)
            Assert.Equal(1, w.onglets.TabPages.Count)
        End Using
    End Sub
End Class
