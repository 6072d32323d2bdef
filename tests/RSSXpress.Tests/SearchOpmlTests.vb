Imports System.IO
Imports GaltaLor.SyndicationFormats.OPMLDirectories

''' <summary>
''' Tests of news search and of OPML import and export, all driven through the main window's private
''' handlers.
''' </summary>
Public Class SearchOpmlTests
    Private Shared Function Titles(ByVal window As RSSXpress.Form1) As String
        ' The third column of the news list holds the titles, joined with commas.
        Return String.Join(", ", window.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text))
    End Function

    ''' <summary>Runs a menu handler whose file dialog is answered OK at once (FileName set beforehand), then pumps
    ''' events until the main window is enabled and the wait window gone, and a second more for what the worker does after.</summary>
    Private Shared Sub RunWithFileDialog(ByVal window As RSSXpress.Form1, ByVal handler As String)
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        ' The file dialog is found by its form type name, and its
                                        ' accept button takes the FileName set before the call.
                                        If box.GetType().Name = "DialogForm" AndAlso box.Visible Then CType(box.AcceptButton, Button).PerformClick()
                                    Next
                                End Sub
        answer.Start()
        CallPrivate(window, handler, Nothing, EventArgs.Empty)
        Dim limit As Date = Now.AddSeconds(20)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until window.Enabled AndAlso Not Application.OpenForms.Cast(Of Form)().Any(Function(f) TypeOf f Is RSSXpress.PleaseWait) OrElse Now > limit
        Assert.True(Now < limit, "the import did not end")
        limit = Now.AddSeconds(1)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until Now > limit
        answer.Dispose()
    End Sub

    <Fact>
    Public Sub SearchListsNewsMatchingTitleOrDescriptionButNotDeletedOnes()
        Reset()
        Sql("INSERT INTO feeds (id, folder, title, url, imageUrl, websiteUrl, autorefresh) VALUES (1, 0, 'Local', 'http://127.0.0.1:1/a.xml', '#', '#', 1);" &
            "INSERT INTO items (id, feed, title, description, link, datePub, itemRead, itemDeleted) VALUES " &
            "(1, 1, 'Apple pie', 'baking', 'l1', '2026-01-01 10:00:00', 0, 0), (2, 1, 'Cakes', 'with an APPLE', 'l2', '2026-01-02 10:00:00', 1, 0)," &
            "(3, 1, 'Apple gone', 'x', 'l3', '2026-01-03 10:00:00', 0, 1), (4, 1, 'Pears', 'none', 'l4', '2026-01-04 10:00:00', 0, 0);")
        ' With no delay before news counts as read, a single click marks it read at once.
        Call New RSSXpress.INIReader(OptionsFile).Write("Advanced", "timeBeforeNewsRead", "0")
        Using window As RSSXpress.Form1 = StartMainWindow()
            ' Edit > Find: the dialog's keywords box and its Search button.
            Dim search As RSSXpress.search = FieldOf(window, "search")
            search.init()
            Assert.Equal("Search", search.Text)
            ' "apple" matches the title "Apple pie" and the description "with an APPLE" regardless
            ' of case; the deleted "Apple gone" is left out, and the newer Cakes is listed first.
            search.Controls("KeywordsBox").Text = "apple"
            CallPrivate(search, "Button1_Click", Nothing, EventArgs.Empty)
            Assert.Equal("Cakes, Apple pie", Titles(window))
            ' Item 1 is the unread Apple pie, shown in bold; Cakes was stored as read.
            Assert.True(window.ListView1.Items(1).Font.Bold)
            Assert.False(window.ListView1.Items(0).Font.Bold)

            ' A result is read like any listed news: clicking it marks it read in the list, the database and the tree.
            window.ListView1.Items(1).Selected = True
            CallPrivate(window, "ListView1_Click", window.ListView1, EventArgs.Empty)
            Assert.False(window.ListView1.Items(1).Font.Bold)
            Assert.Equal(True, Sql("SELECT itemRead FROM items WHERE id=1"))
            ' The unread items were 1 and 4 (3 is deleted), so reading 1 leaves the feed at one.
            Assert.Equal("Local (1)", window.TreeView1.findFeedByIdInTreeview(1).Text)

            ' The quick-search box runs the same search on Enter.
            window.QuickSearchTextBox.Text = "pear"
            CallPrivate(window, "QuickSearchTextBox_KeyDown", window.QuickSearchTextBox, New KeyEventArgs(Keys.Enter))
            Assert.Equal("Pears", Titles(window))
            window.QuickSearchTextBox.Text = "gone"
            ' "gone" matches only the deleted item, so the list ends up empty and the no-match
            ' message appears.
            CallPrivate(window, "QuickSearchTextBox_KeyDown", window.QuickSearchTextBox, New KeyEventArgs(Keys.Enter))
            Assert.Equal("", Titles(window))
            Assert.Equal({"No news matches these keywords."}, Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub ImportAddsNewFeedsToANewImportedFeedsFolderAndExportWritesEveryFeed()
        Reset()
        Sql("INSERT INTO folders (id, folderName) VALUES (1, 'imported feeds');" &
            "INSERT INTO feeds (id, folder, title, url, description, imageUrl, websiteUrl, autorefresh) VALUES (1, 1, 'Old', 'http://127.0.0.1:1/old.xml', 'old one', '#', 'http://127.0.0.1:1/', 1);")
        Dim file As String = Path.Combine(ConfigDir, "in.opml")
        ' The file has nested groups, a URL that differs from Old's only in case, the same URL
        ' twice, a doubly escaped ampersand and an outline without a title.
        IO.File.WriteAllText(file, "<?xml version=""1.0""?><opml version=""1.1""><head><title>mine</title></head><body>" &
            "<outline title=""Group A""><outline title=""A1"" xmlUrl=""http://127.0.0.1:1/a1.xml""/><outline title=""Old again"" xmlUrl=""http://127.0.0.1:1/OLD.xml""/></outline>" &
            "<outline title=""Group B""><outline title=""B1 &amp;amp; co"" xmlUrl=""http://127.0.0.1:1/b1.xml""/><outline title=""B1 twice"" xmlUrl=""http://127.0.0.1:1/b1.xml""/></outline>" &
            "<outline title=""Top"" xmlUrl=""http://127.0.0.1:1/top.xml""/><outline xmlUrl=""http://127.0.0.1:1/untitled.xml""/></body></opml>")
        Using window As RSSXpress.Form1 = StartMainWindow()
            window.OpenFileDialog.FileName = file
            RunWithFileDialog(window, "MainMenuToolsImportOPML_Click")
            ' The groups are flattened into a new folder suffixed "(0)", because "imported feeds"
            ' already exists; the case-different URL, the repeated one and the untitled outline
            ' are skipped, and "&amp;amp;" ends up as "&".
            Assert.Equal("My feeds{imported feeds{Old}, imported feeds(0){A1, B1 & co, Top}}, RSS Xpress news", NodeTexts(window.TreeView1.Nodes))
            Assert.Equal("imported feeds(0)", window.TreeView1.SelectedNode.Text)
            Assert.Equal(4L, Sql("SELECT count(*) FROM feeds"))
            ' Top went into the new folder, id 2.
            Assert.Equal(2L, Sql("SELECT folder FROM feeds WHERE url='http://127.0.0.1:1/top.xml'"))

            ' A file that is not OPML shows its message and creates no folder.
            IO.File.WriteAllText(file, "not xml")
            RunWithFileDialog(window, "MainMenuToolsImportOPML_Click")
            Assert.Contains("An error occurred while opening the OPML file.", Dialogs)
            ' The bad file added no folder, so there are still the two from before.
            Assert.Equal(2L, Sql("SELECT count(*) FROM folders"))

            Dim out As String = Path.Combine(ConfigDir, "out.opml")
            IO.File.Delete(out)
            window.SaveFileDialog.FileName = out
            RunWithFileDialog(window, "MainMenuToolsExportOPML_Click")
            Dim document As New Document
            Functions.LoadDocument(out, document)
            Assert.Equal("My feeds", document.Head.Title)
            ' Every feed, from both folders, is written as a top-level outline in tree order.
            Assert.Equal("Old|A1|B1 & co|Top", String.Join("|", document.Body.Outlines.Cast(Of Outline)().Select(Function(o) o.Title)))
            Dim old As Outline = document.Body.Outlines(0)
            Assert.Equal({"rss", "old one", "http://127.0.0.1:1/old.xml", "http://127.0.0.1:1/"}, {old.Type, old.Description, old.XMLURL, old.HTMLURL})
        End Using
    End Sub
End Class
