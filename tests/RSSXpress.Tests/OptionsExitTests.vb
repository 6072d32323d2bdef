Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32

''' <summary>
''' Tests of the Options dialog, the version check and download, leaving the program, and folder
''' deletion; each test starts with Reset, so the settings and the database begin as shipped.
''' </summary>
Public Class OptionsExitTests

    ''' <summary>Types value into the box and leaves it: whether its Validating handler refused it (the error shows beside the box).</summary>
    Private Shared Function Refused(ByVal dialog As RSSXpress.Options, ByVal box As TextBox, ByVal value As String) As Boolean
        box.Text = value
        ' A new CancelEventArgs starts with Cancel False, so a True afterwards can only come from
        ' the handler.
        Dim e As New CancelEventArgs
        ' The handler is found by the box's Name plus "_Validating", so the box and its private
        ' handler must keep matching names.
        CallPrivate(dialog, box.Name & "_Validating", box, e)
        ' A refusal must come with an error text beside the box and an accepted value must clear
        ' it; a handler that does only one of the two fails here.
        Assert.Equal(e.Cancel, dialog.ErrorProvider1.GetError(box) <> "")
        Return e.Cancel
    End Function

    <Fact>
    Public Sub OptionsRefuseBadValuesAndEnableWhatTheirBoxesControl()
        Reset()
        Using window As RSSXpress.Form1 = StartMainWindow()
            Dim dialog As New RSSXpress.Options(window)
            dialog.init()
            ' Zero archive days is refused, while ten is accepted.
            Assert.True(Refused(dialog, dialog.nbDaysNewsArchived, "0"))
            Assert.False(Refused(dialog, dialog.nbDaysNewsArchived, "10"))
            ' A non-numeric limit is refused, but zero is a valid character limit, unlike zero
            ' archive days.
            Assert.True(Refused(dialog, dialog.DescriptionCharLimit, "ten"))
            Assert.False(Refused(dialog, dialog.DescriptionCharLimit, "0"))
            ' A negative delay before news counts as read is refused; five passes.
            Assert.True(Refused(dialog, dialog.TimeBeforeNewsReadTextBox, "-1"))
            Assert.False(Refused(dialog, dialog.TimeBeforeNewsReadTextBox, "5"))
            ' The proxy boxes are checked only while the proxy is used
            Assert.False(Refused(dialog, dialog.proxyPort, ""))
            Assert.False(Refused(dialog, dialog.proxyAddress, ""))
            ' Once the proxy is in use, the same handlers start checking the proxy boxes.
            dialog.useProxy.Checked = True
            ' 65536 is one past the highest TCP port (65535), so it is refused; 8080 lies inside
            ' the range.
            Assert.True(Refused(dialog, dialog.proxyPort, "65536"))
            Assert.False(Refused(dialog, dialog.proxyPort, "8080"))
            ' A bare name such as "proxy" is refused here, while a dotted IPv4 address passes.
            Assert.True(Refused(dialog, dialog.proxyAddress, "proxy"))
            Assert.False(Refused(dialog, dialog.proxyAddress, "127.0.0.1"))

            ' A click changes CheckState (under Mono, setting Checked raises only CheckedChanged).
            dialog.popupNotification.CheckState = CheckState.Unchecked
            ' Unticking the popup disables its display time and both notifier buttons; ticking it
            ' again re-enables all three.
            Assert.False(dialog.timePopup.Enabled OrElse dialog.TestNotifierButton.Enabled OrElse dialog.DefaultNotifierButton.Enabled)
            dialog.popupNotification.CheckState = CheckState.Checked
            Assert.True(dialog.timePopup.Enabled AndAlso dialog.TestNotifierButton.Enabled AndAlso dialog.DefaultNotifierButton.Enabled)
            ' With the shipped settings, playSound starts unticked and both sound buttons are
            ' disabled.
            Assert.False(dialog.playSound.Checked OrElse dialog.ChangeSoundButton.Enabled OrElse dialog.testSoundButton.Enabled)
            ' This box is driven through Checked, so its buttons follow only if its handler reacts
            ' to CheckedChanged.
            dialog.playSound.Checked = True
            Assert.True(dialog.ChangeSoundButton.Enabled AndAlso dialog.testSoundButton.Enabled)

            ' The test shows the chosen skin without storing it; Default selects the built-in one.
            Assert.Equal("Default\skin", dialog.NotifierFile.Text)
            Call New RSSXpress.INIReader(OptionsFile).Write("Notifier", "notifierFile", "")
            CallPrivate(dialog, "TestNotifierButton_Click", Nothing, EventArgs.Empty)
            Assert.True(dialog.taskbarNotifierTest.Visible)
            ' The preview is a separate notifier window, not the main window's own.
            Assert.NotSame(dialog.taskbarNotifierTest, window.taskbarNotifier1)
            Assert.Equal("", New RSSXpress.INIReader(OptionsFile).ReadString("Notifier", "notifierFile"))
            CallPrivate(dialog, "DefaultNotifierButton_Click", Nothing, EventArgs.Empty)
            CallPrivate(dialog, "DefaultNewsPreviewButton_Click", Nothing, EventArgs.Empty)
            ' Joining both boxes with "|" lets one assertion show that each Default button reset
            ' its own box.
            Assert.Equal("Default|Default", dialog.NotifierFile.Text & "|" & dialog.NewsPreviewFile.Text)
            ' The preview window is still visible and is not covered by the Using block, so it is
            ' disposed here.
            dialog.taskbarNotifierTest.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ApplyStoresTheSettingsForTheNextStartAndCancelDoesNot()
        Reset()
        ' The shipped file text is kept so Cancel can be checked byte for byte.
        Dim shipped As String = File.ReadAllText(OptionsFile)
        ' Each call opens a fresh handle on the current user's Run key; CreateSubKey opens the
        ' key, creating it if it does not exist yet.
        Dim run As Func(Of RegistryKey) = Function() Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        Try
            Using window As RSSXpress.Form1 = StartMainWindow()
                Dim dialog As New RSSXpress.Options(window)
                dialog.init()
                dialog.ConfirmExitCheckBox.Checked = False
                dialog.frequencyUpdates.Text = "45"
                CallPrivate(dialog, "cancel_Click", Nothing, EventArgs.Empty)
                ' Cancel must leave the settings file untouched, even though two boxes were
                ' changed.
                Assert.Equal(shipped, File.ReadAllText(OptionsFile))

                ' A new dialog reads the file again, so the checks below show that Cancel kept
                ' nothing.
                dialog = New RSSXpress.Options(window)
                dialog.init()
                Assert.True(dialog.ConfirmExitCheckBox.Checked)
                dialog.ConfirmExitCheckBox.Checked = False
                dialog.frequencyUpdates.Text = "45"
                dialog.runOnStartup.Checked = True
                dialog.TreeviewTestLabel.Font = New Font(dialog.TreeviewTestLabel.Font.FontFamily, 12)
                dialog.TreeviewTestLabel.ForeColor = Color.Blue
                CallPrivate(dialog, "apply_Click", Nothing, EventArgs.Empty)
                ' 45 minutes times 60000 ms gives a refresh interval of 2,700,000 ms.
                Assert.Equal(45.0 * 60000, window.Timer1.Interval)
                ' Starting with Windows is stored as a Run value named after the product, holding
                ' the executable path.
                Assert.Equal(Application.ExecutablePath, run().GetValue(Application.ProductName))
                ' Apply's restart notice is caught by the message-box timer from StartMainWindow.
                Assert.Contains("Please restart the application to apply the changes.", Dialogs)
            End Using
            ' A second main window reads the stored settings just as the next start of the program
            ' would.
            Using window As RSSXpress.Form1 = StartMainWindow()
                Assert.Equal(12, window.TreeView1.Font.Size)
                Assert.Equal(Color.Blue, window.TreeView1.ForeColor)
                Dim dialog As New RSSXpress.Options(window)
                dialog.init()
                Assert.False(dialog.ConfirmExitCheckBox.Checked)
                Assert.Equal("45", dialog.frequencyUpdates.Text)
                Assert.True(dialog.runOnStartup.Checked)
                dialog.runOnStartup.Checked = False
                CallPrivate(dialog, "apply_Click", Nothing, EventArgs.Empty)
                ' Unticking runOnStartup removes the Run value; since nothing else changed this
                ' time, no restart notice appears.
                Assert.Null(run().GetValue(Application.ProductName))
                Assert.Empty(Dialogs)
            End Using
        Finally
            ' The Finally removes the Run value even when an assertion failed; passing False means
            ' a value that is already gone raises no error.
            run().DeleteValue(Application.ProductName, False)
        End Try
    End Sub

    ''' <summary>
    ''' A web server on 127.0.0.1: "version.txt" gives version, anything else its own request line. It also answers
    ''' requests for other hosts, so as a proxy it stands in for the update site named in DownloadNewVersion.
    ''' </summary>
    Private Shared Function Serve(ByVal version As String) As TcpListener
        ' Port 0 lets the system pick a free port, which Site then reads back from LocalEndpoint.
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        Dim answer As New Threading.Thread(
            Sub()
                Try
                    Do
                        ' One client is served at a time; the Using closes the connection after
                        ' each answer, which ends the HTTP/1.0 exchange.
                        Using client As TcpClient = server.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                            Dim reader As New StreamReader(stream)
                            Dim request As String = reader.ReadLine()
                            ' The headers are skipped up to the blank line; at end of stream
                            ' ReadLine gives Nothing, which VB treats as equal to "", so the loop
                            ' ends there too.
                            Do While reader.ReadLine() <> ""
                            Loop
                            Dim body() As Byte = Text.Encoding.ASCII.GetBytes(If(request.Contains("/version.txt "), version, request))
                            ' Content-Length tells the client exactly how many body bytes to read.
                            Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & vbCrLf)
                            stream.Write(head, 0, head.Length)
                            stream.Write(body, 0, body.Length)
                        End Using
                    Loop
                Catch stopped As Exception
                End Try
            End Sub)
        ' As a background thread it cannot keep the test process alive.
        answer.IsBackground = True
        answer.Start()
        Return server
    End Function

    Private Shared Function Site(ByVal server As TcpListener) As String
        Return "http://127.0.0.1:" & CType(server.LocalEndpoint, IPEndPoint).Port
    End Function

    <Fact>
    Public Sub ANewerVersionIsOfferedAndItsSetupDownloaded()
        Reset()
        Dim server As TcpListener = Serve("1.10")
        Dim setup As String = Path.Combine(Application.StartupPath, "RSS Xpress setup.exe")
        ' An older, longer setup is replaced whole
        File.WriteAllText(setup, New String("x"c, 200))
        Dim direct As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy(Site(server), True)
        Dim state As String = ""
        ' The download dialog is modal: while it is open, Download is clicked, then the dialog is closed.
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  ' ToList takes a copy first, because Close changes OpenForms
                                  ' while the loop is running.
                                  For Each offer As RSSXpress.DownloadNewVersion In Application.OpenForms.OfType(Of RSSXpress.DownloadNewVersion)().ToList()
                                      state = offer.StateLabel.Text
                                      CallPrivate(offer, "Button1_Click", Nothing, EventArgs.Empty)
                                      state &= "|" & offer.StateLabel.Text & "|" & CType(FieldOf(offer, "_Button1"), Button).Text
                                      offer.Close()
                                  Next
                              End Sub
        user.Start()
        Try
            ' "1.9" against "1.10" counts as older, so the parts are compared as numbers: 9 < 10,
            ' where text order would say the opposite.
            Assert.True(New RSSXpress.update().checkNewVersion(Site(server), "1.9", True))
        Finally
            ' The timer, the proxy and the server are released even if the check throws.
            user.Dispose()
            WebRequest.DefaultWebProxy = direct
            server.Stop()
        End Try
        Assert.Equal("Ready to download|Download finished. Click on ""Install"".|Install", state)
        ' The anchored pattern only matches if the whole file is the single request line, so none
        ' of the 200 old bytes may remain; it also shows that the space in the setup's name is
        ' sent as %20.
        Assert.Matches("^GET http://updates.example/RSS%20Xpress%20setup.exe HTTP/1\.[01]$", File.ReadAllText(setup))
    End Sub

    <Fact>
    Public Sub TheLatestVersionOrAnUnreachableSiteIsToldOnlyWhenAsked()
        Reset()
        Dim server As TcpListener = Serve("1.10")
        Using window As RSSXpress.Form1 = StartMainWindow()
            ' The messages from startup are cleared, so only the checks below are counted.
            Dialogs.Clear()
            Dim check As New RSSXpress.update
            ' "1.10.0" against "1.10" is not older; because the last argument is True, the "latest
            ' version" message is shown.
            Assert.False(check.checkNewVersion(Site(server), "1.10.0", True))
            ' A local version newer than the site's returns False, and with False as the last
            ' argument no message is shown.
            Assert.False(check.checkNewVersion(Site(server), "2.0", False))
            ' Once the server is stopped, the site can no longer be reached.
            server.Stop()
            Assert.False(check.checkNewVersion(Site(server), "1.0", False))
            Assert.False(check.checkNewVersion(Site(server), "1.0", True))
            ' Only the two calls that passed True produced messages, in this order.
            Assert.Equal({"You already have the latest version.", "The website can't be reached. Please try again later."}, Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub ExitingAsksThenPurgesNewsCompactsAndKeepsTwoBackups()
        Reset()
        ' Read news is set to be purged when the program exits.
        Call New RSSXpress.INIReader(OptionsFile).Write("Parameters", "DeleteReadNewsWhenExiting", "True")
        ' Items 1-4 are beyond the feed's 50 newest (5-54): archived, read, protected and read, deleted; 54 is deleted too.
        Sql("INSERT INTO feeds (id, folder, title, url) VALUES (1, 0, 'Local', 'http://127.0.0.1:1/a.xml');" &
            "INSERT INTO items (id, feed, title, datePub, itemRead, itemDeleted, protected) VALUES " &
            "(1, 1, 'archived', datetime('now', 'localtime', '-31 days'), 0, 0, 0), (2, 1, 'read', datetime('now', 'localtime'), 1, 0, 0)," &
            "(3, 1, 'protected', datetime('now', 'localtime'), 1, 0, 1), (4, 1, 'deleted', datetime('now', 'localtime'), 0, 1, 0);" &
            "WITH RECURSIVE n(i) AS (SELECT 5 UNION ALL SELECT i + 1 FROM n WHERE i < 54) " &
            "INSERT INTO items (id, feed, title, datePub, itemDeleted) SELECT i, 1, 'new', datetime('now', 'localtime', '-29 days'), i = 54 FROM n;" &
            "CREATE TABLE waste (b BLOB); INSERT INTO waste VALUES (zeroblob(200000)); DROP TABLE waste;")
        Assert.NotEqual(0L, Sql("PRAGMA freelist_count"))
        Dim backups As String = Path.Combine(ConfigDir, "backups")
        Array.ForEach(Directory.GetFiles(backups), AddressOf File.Delete)
        For Each old As String In {"2020_01_01", "2021_06_01", "2020_12_31"}
            File.WriteAllText(Path.Combine(backups, "RSSXPress " & old & ".mdb"), "")
        Next

        Using window As RSSXpress.Form1 = StartMainWindow()
            ' File > Exit asks; No leaves everything as it was.
            Dim ask As RSSXpress.ExitApplication = FieldOf(window, "exitWindows")
            Dim asked As Boolean = False
            Dim user As New Timer With {.Interval = 100}
            AddHandler user.Tick, Sub()
                                      ' When the exit question becomes visible, the timer answers
                                      ' No.
                                      If ask.Visible Then asked = True : CallPrivate(ask, "ButtonNo_Click", Nothing, EventArgs.Empty)
                                  End Sub
            user.Start()
            CallPrivate(window, "MenuFileExit_Click", Nothing, EventArgs.Empty)
            user.Dispose()
            Assert.True(asked)
            ' After No, all 54 rows remain.
            Assert.Equal(54L, Sql("SELECT count(*) FROM items"))
            ' Yes with "Do not ask again". ExitApplication2 ends the process with End on its last line, just after
            ' hiding the tray icon: without the icon it stops there, having done everything else.
            Dim icon As NotifyIcon = window.NotifyIcon1
            ' Without the icon, hiding it throws, so End is never reached and the test process
            ' keeps running.
            window.NotifyIcon1 = Nothing
            ask.DoNotAskAgainThisQuestion.Checked = True
            Dim ended As Exception = Record.Exception(Sub() CallPrivate(ask, "ButtonYes_Click", Nothing, EventArgs.Empty))
            ' The icon is put back so the window can be disposed normally.
            window.NotifyIcon1 = icon
            ' InvokeMember wraps the handler's exception, hence InnerException.
            Assert.IsType(Of NullReferenceException)(ended.InnerException)
        End Using

        ' "Do not ask again" is stored as ConfirmExit False.
        Assert.Equal("False", New RSSXpress.INIReader(OptionsFile).ReadString("Parameters", "ConfirmExit"))
        ' Of ids 1-5 only the protected 3 and 5 remain; the archived 1, the read 2 and the deleted
        ' 4 are gone.
        Assert.Equal("3,5", Sql("SELECT group_concat(id) FROM (SELECT id FROM items WHERE id < 6 ORDER BY id)"))
        ' 54 rows minus items 1, 2 and 4 gives 51, so the deleted item 54 keeps its row.
        Assert.Equal(51L, Sql("SELECT count(*) FROM items"))
        Assert.Equal(0L, Sql("PRAGMA freelist_count"))
        Assert.False(File.Exists(Path.Combine(ConfigDir, "RSSXPress_temp.mdb")))
        Dim today As String = "RSSXPress " & Date.Now.ToString("yyyy_MM_dd") & ".mdb"
        ' yyyy_MM_dd names sort by date, so the newest old backup and today's remain, while both
        ' 2020 files are deleted.
        Assert.Equal({"RSSXPress 2021_06_01.mdb", today}, Directory.GetFiles(backups).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        ' Today's backup has the same size as the compacted database.
        Assert.Equal(New FileInfo(DbFile).Length, New FileInfo(Path.Combine(backups, today)).Length)
    End Sub

    <Fact>
    Public Sub AFoldersReadNewsThenTheFolderAreDeletedWithTheirRows()
        Reset()
        Sql("INSERT INTO folders (id, folderName) VALUES (1, 'Tech');" &
            "INSERT INTO feeds (id, folder, title, url) VALUES (1, 1, 'In', 'http://127.0.0.1:1/a.xml'), (2, 0, 'Out', 'http://127.0.0.1:1/b.xml');" &
            "INSERT INTO items (feed, title, itemRead, protected) VALUES (1, 'read', 1, 0), (1, 'protected', 1, 1), (1, 'unread', 0, 0), (2, 'other', 1, 0);")
        Using window As RSSXpress.Form1 = StartMainWindow()
            ' The Tech folder is selected, so the next action applies to that folder.
            window.TreeView1.SelectedNode = window.TreeView1.findFolderByTitleInTreeview("Tech")
            ' Only the read, unprotected news inside the folder gets flagged deleted; its row
            ' stays and the other feed's read news is left alone.
            CallPrivate(window, "DeleteReadNewsFolderItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal("read", Sql("SELECT group_concat(title) FROM items WHERE itemDeleted"))
            ' The folder deletion asks for confirmation, which is answered Yes.
            Answer = DialogResult.Yes
            CallPrivate(window, "toolbarDelete")
            Assert.Equal("Out", NodeTexts(window.TreeView1.Nodes(0).Nodes))
            ' The join keeps only feeds with items, so "0|Out|other" means the folder, its feed
            ' and that feed's items were all removed from the database.
            Assert.Equal("0|Out|other", Sql("SELECT (SELECT count(*) FROM folders) || '|' || group_concat(feeds.title) || '|' || group_concat(items.title) FROM feeds, items WHERE items.feed = feeds.id"))
        End Using
    End Sub
End Class
