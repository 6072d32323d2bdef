Imports System.IO

''' <summary>
''' Tests of startup, the first-run language choice and the settings file format.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowShowsTheStoredFeedsWithTheirUnreadCounts()
        Reset()
        Sql("INSERT INTO folders (id, folderName) VALUES (1, 'Tech');" &
            "INSERT INTO feeds (id, folder, title, url, autorefresh) VALUES (1, 1, 'Local', 'http://127.0.0.1:1/a.xml', 1), (2, 0, 'Root', 'http://127.0.0.1:1/b.xml', 1);" &
            "INSERT INTO items (feed, title, link, datePub, itemRead) VALUES (1, 'one', 'l1', '2026-01-01 10:00:00', 0), (1, 'two', 'l2', '2026-01-02 10:00:00', 0), (1, 'old', 'l3', '2026-01-03 10:00:00', 1), (2, 'root news', 'l4', '2026-01-04 10:00:00', 0);")
        Using window As RSSXpress.Form1 = StartMainWindow()
            Dim tree As RSSXpress.RSStreeview = window.TreeView1
            Assert.True(tree.isMyFeeds(tree.Nodes(0)))
            ' Each folder and feed shows its unread count; old is read, so Local and Tech show
            ' two.
            Assert.Equal("My feeds{Root (1), Tech (2){Local (2)}}, RSS Xpress news", NodeTexts(tree.Nodes))
            ' The three unread items across the two feeds add up to 3.
            Assert.Equal(3, tree.getNbUnread(tree.Nodes(0)))
            Assert.True(tree.findFeedByIdInTreeview(1).NodeFont.Bold)
            ' My feeds is selected at start, which lists its unread news.
            Assert.Equal(3, window.ListView1.Items.Count)
            Assert.Equal("English", window.StatusBarLanguagePanel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelInTheFirstLanguageDialogEndsTheProgram()
        Reset()
        ' A blank language makes startup show the language dialog.
        Call New RSSXpress.INIReader(OptionsFile).Write("Parameters", "language", "")
        Dim shown As New List(Of String)
        Dim answer As New Timer With {.Interval = 50}
        AddHandler answer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Visible).ToList()
                                        shown.Add(f.GetType().Name)
                                        If TypeOf f Is RSSXpress.SelectLanguage Then CType(f, RSSXpress.SelectLanguage).CancelButton.PerformClick()
                                        ' If the main window ever appeared, it is disposed so that
                                        ' Main can return and the assertion below can fail.
                                        If TypeOf f Is RSSXpress.Form1 Then f.Dispose()
                                    Next
                                End Sub
        answer.Start()
        ' Main runs its message loop on this thread, which is what lets the timer tick.
        RSSXpress.launch.Main()
        answer.Dispose()
        Assert.Contains("SelectLanguage", shown)
        Assert.DoesNotContain("Form1", shown)
    End Sub

    <Fact>
    Public Sub SettingsFollowWindowsIniRules()
        Dim file As String = Path.Combine(ConfigDir, "rules.ini")
        ' The file has a comment line, spaces around a key name and a value, and a value
        ' containing "=" and "?".
        IO.File.WriteAllText(file, "; kept" & vbLf & "[Appearance]" & vbLf & "PlaySound = True " & vbLf & "url=http://a/?b=c" & vbLf)
        Dim ini As New RSSXpress.INIReader(file)
        ' Section and key names match regardless of case, and the value's trailing space is
        ' trimmed.
        Assert.Equal("True", ini.ReadString("appearance", "playsound"))
        ' Everything after the first "=" is the value.
        Assert.Equal("http://a/?b=c", ini.ReadString("Appearance", "url"))
        Assert.Equal("", ini.ReadString("Appearance", "missing"))
        Assert.Equal("", ini.ReadString("Missing", "playSound"))
        ' A value that is not a number reads as 0.
        Assert.Equal(0, ini.ReadInteger("Appearance", "playSound"))
        ' The existing key is rewritten in place, keeping its own name and spacing: "PlaySound
        ' =False".
        ini.Write("APPEARANCE", "playSound", False)
        ' A new key goes at the end of its section, and a new section at the end of the file.
        ini.Write("Appearance", "timePopup", 5)
        ini.Write("Connection", "proxyPort", "8080")
        Assert.Equal(5, ini.ReadInteger("Appearance", "timePopup"))
        Assert.Equal("; kept|[Appearance]|PlaySound =False|url=http://a/?b=c|timePopup=5|[Connection]|proxyPort=8080",
                     String.Join("|", IO.File.ReadAllLines(file)))
        ' A file that does not exist reads as empty.
        Assert.Equal("", New RSSXpress.INIReader(Path.Combine(ConfigDir, "none.ini")).ReadString("A", "b"))
    End Sub
End Class
