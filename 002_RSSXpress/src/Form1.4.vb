Imports System.Threading
Imports System.Net
Imports System.IO
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " Form Code "




#End Region

    Public Sub VisitLink(ByVal url As Object)
        Try
            Dim target As Uri = Nothing
            ' Only absolute http, https, ftp and mailto URIs reach Process.Start, so a clicked
            ' link can never make the shell open a local path or some other registered scheme.
            ' Null, blank or relative input gets the same message as an unsupported scheme.
            If url Is Nothing OrElse Not Uri.TryCreate(url.ToString().Trim(), UriKind.Absolute, target) OrElse Not IsLinkScheme(target.Scheme) Then
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "UnableToOpenTheLinkThatWasClicked"))
                Return
            End If

            Process.Start(target.AbsoluteUri)
        Catch Excep As Win32Exception

        Catch noProgram As Exception
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "UnableToOpenTheLinkThatWasClicked"))
        End Try
    End Sub

    Private Shared Function IsLinkScheme(ByVal scheme As String) As Boolean
        Return String.Equals(scheme, Uri.UriSchemeHttp, StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(scheme, Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(scheme, Uri.UriSchemeFtp, StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(scheme, Uri.UriSchemeMailto, StringComparison.OrdinalIgnoreCase)
    End Function

#Region "Notifier"

    Public WithEvents taskbarNotifier1 As TaskBarNotifier

    Private Sub useDefaultNotifier()
        taskbarNotifier1 = New TaskBarNotifier
        ' Both bitmaps are embedded resources found through the form's type. Magenta is the colour
        ' drawn as transparent.
        taskbarNotifier1.SetBackgroundBitmap(New Bitmap(Me.GetType, "skin.bmp"), Color.FromArgb(255, 0, 255))
        taskbarNotifier1.SetCloseBitmap(New Bitmap(Me.GetType, "close.bmp"), Color.FromArgb(255, 0, 255), New Point(160, 12))
        ' The title area is placed outside the bitmap, so the default skin shows no title text.
        taskbarNotifier1.TitleRectangle = New Rectangle(-100, -100, 1, 1)
        taskbarNotifier1.TextRectangle = New Rectangle(25, 110, 150, 50)
        taskbarNotifier1.DrawTextFocusRect = False
        taskbarNotifier1.KeepVisibleOnMouseOver = True
        taskbarNotifier1.NormalTitleFont = New Font(Me.Font.Name, 10, FontStyle.Bold)
        taskbarNotifier1.HoverTitleFont = New Font(Me.Font.Name, 10, FontStyle.Bold)
    End Sub

    Sub Init_Notifier()
        Dim notifierFile As String = optionsINI.ReadString("Notifier", "notifierFile")

        If notifierFile <> "" Then
            Try
                taskbarNotifier1 = New TaskBarNotifier

                ' Skins are read from notifiers\<name>.ini and notifiers\<name>.bmp under the
                ' application folder.
                Dim notifierIniFile As New INIReader(Application.StartupPath & "\notifiers\" & notifierFile & ".ini")
                Dim notifierBmpFile As String = Application.StartupPath & "\notifiers\" & notifierFile & ".bmp"
                taskbarNotifier1.SetBackgroundBitmap(New Bitmap(notifierBmpFile), Color.FromArgb(Integer.Parse(notifierIniFile.ReadString("Parameters", "transparencyRed")), Integer.Parse(notifierIniFile.ReadString("Parameters", "transparencyGreen")), Integer.Parse(notifierIniFile.ReadString("Parameters", "transparencyBlue"))))
                If CBool(notifierIniFile.ReadString("closeButton", "useDefault")) Then
                    taskbarNotifier1.SetCloseBitmap(New Bitmap(Me.GetType, "close.bmp"), Color.FromArgb(255, 0, 255), New Point(Integer.Parse(notifierIniFile.ReadString("closeButton", "x")), Integer.Parse(notifierIniFile.ReadString("closeButton", "y"))))
                Else
                    ' A custom close button needs notifierFile to include a folder, e.g.
                    ' "blue\skin", which loads notifiers\blue\close.bmp. With no backslash,
                    ' LastIndexOf gives -1, Substring throws and the catch switches to the default
                    ' skin.
                    taskbarNotifier1.SetCloseBitmap(New Bitmap(Application.StartupPath & "\notifiers\" & notifierFile.Substring(0, notifierFile.LastIndexOf("\")) & "\close.bmp"), Color.FromArgb(Integer.Parse(notifierIniFile.ReadString("closeButton", "transparencyRed")), Integer.Parse(notifierIniFile.ReadString("closeButton", "transparencyGreen")), Integer.Parse(notifierIniFile.ReadString("closeButton", "transparencyBlue"))), New Point(Integer.Parse(notifierIniFile.ReadString("closeButton", "x")), Integer.Parse(notifierIniFile.ReadString("closeButton", "y"))))
                End If
                taskbarNotifier1.TitleRectangle = New Rectangle(Integer.Parse(notifierIniFile.ReadString("TitlePosition", "x")), Integer.Parse(notifierIniFile.ReadString("TitlePosition", "y")), Integer.Parse(notifierIniFile.ReadString("TitlePosition", "width")), Integer.Parse(notifierIniFile.ReadString("TitlePosition", "height")))
                taskbarNotifier1.TextRectangle = New Rectangle(Integer.Parse(notifierIniFile.ReadString("ContentPosition", "x")), Integer.Parse(notifierIniFile.ReadString("ContentPosition", "y")), Integer.Parse(notifierIniFile.ReadString("ContentPosition", "width")), Integer.Parse(notifierIniFile.ReadString("ContentPosition", "height")))
                taskbarNotifier1.DrawTextFocusRect = False
                taskbarNotifier1.KeepVisibleOnMouseOver = True
                taskbarNotifier1.NormalTitleFont = New Font(notifierIniFile.ReadString("NormalTitleFont", "font").ToString, Single.Parse(notifierIniFile.ReadString("NormalTitleFont", "size").ToString), FontStyle.Bold)
                taskbarNotifier1.NormalTitleColor = Color.FromName(notifierIniFile.ReadString("NormalTitleFont", "color"))
                taskbarNotifier1.HoverTitleFont = New Font(notifierIniFile.ReadString("HoverTitleFont", "font").ToString, Single.Parse(notifierIniFile.ReadString("HoverTitleFont", "size").ToString), FontStyle.Bold)
                taskbarNotifier1.HoverTitleColor = Color.FromName(notifierIniFile.ReadString("HoverTitleFont", "color"))
                taskbarNotifier1.NormalContentFont = New Font(notifierIniFile.ReadString("NormalContentFont", "font").ToString, Single.Parse(notifierIniFile.ReadString("NormalContentFont", "size").ToString), FontStyle.Regular)
                taskbarNotifier1.NormalContentColor = Color.FromName(notifierIniFile.ReadString("NormalContentFont", "color"))
                taskbarNotifier1.HoverContentFont = New Font(notifierIniFile.ReadString("HoverContentFont", "font").ToString, Single.Parse(notifierIniFile.ReadString("HoverContentFont", "size").ToString), FontStyle.Regular)
                taskbarNotifier1.HoverContentColor = Color.FromName(notifierIniFile.ReadString("HoverContentFont", "color"))
            Catch newerror As Exception
                useDefaultNotifier()
                optionsINI.Write("Notifier", "notifierFile", "")
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "ErrorOccurredWhileInitialisingNotifier") & Chr(13) & Chr(13) & "(" & newerror.Message & "---" & newerror.GetType.ToString & ")", "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            useDefaultNotifier()
        End If
    End Sub
#End Region

    Private Sub Notifier_TitleClick(ByVal sender As Object, ByVal e As EventArgs) Handles taskbarNotifier1.TitleClick
        afficher()
    End Sub

    Private Sub Notifier_TextClick(ByVal sender As Object, ByVal e As EventArgs) Handles taskbarNotifier1.TextClick
        afficher()
    End Sub

    Private Sub ShowPopup1(ByVal title As String, ByVal message As String)
        With taskbarNotifier1
            ' These settings override those from Init_Notifier every time a popup is shown.
            .CloseButtonClickEnabled = True
            .TitleClickEnabled = True
            .TextClickEnabled = True
            .DrawTextFocusRect = True
            .KeepVisibleOnMouseOver = False
            .ReShowOnMouseOver = True
            ' timePopup is in seconds and may have a fraction, e.g. "2.5" gives 2500 ms. It is
            ' parsed with the current culture.
            .Show(title, message, 300, CInt(CDbl(optionsINI.ReadString("Appearance", "timePopup")) * 1000), 300)
        End With
    End Sub

    Private Sub playNotifySound()
        If CBool(optionsINI.ReadString("Appearance", "playSound")) Then
            PlaySound(optionsINI.ReadString("Appearance", "soundFile"), 0, 131072)
        End If
    End Sub

    Sub popupNotification()
        If newMsg AndAlso CBool(optionsINI.ReadString("Appearance", "popupNotification")) Then
            'Init New Thread
            Dim obj2 As New Thread(AddressOf Me.playNotifySound)

            ' With no unread news, neither the popup nor the sound happens, and the thread is
            ' never started.
            If TreeView1.getAllNbUnread = 1 Then
                ShowPopup1("RSS Xpress", langueINI.ReadString("Popup", "YouHave1UnreadMessage"))
                ' The sound plays on its own thread so the popup is not held up while it plays.
                obj2.Start()
            ElseIf TreeView1.getAllNbUnread > 1 Then
                ShowPopup1("RSS Xpress", langueINI.ReadString("Popup", "YouHave") & " " & TreeView1.getAllNbUnread.ToString & " " & langueINI.ReadString("Popup", "UnreadMessages"))
                obj2.Start()
            End If
        End If
    End Sub

    Private Sub UseDefaultNews_Preview()
        Dim [assembly] As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim resourceStream As System.IO.Stream = [assembly].GetManifestResourceStream("RSSXpress.news_preview.htm")
        Dim reader As New System.IO.StreamReader(resourceStream)
        Dim temp As String = reader.ReadLine
        newsPreview = temp
        ' Reading stops at the first empty line or at end of stream, since ReadLine then returns
        ' Nothing and Nothing = "" is True in Visual Basic. Line breaks are not kept, so a
        ' template line ending in a word runs straight into the next one.
        Do While Not temp = ""
            temp = reader.ReadLine
            newsPreview = newsPreview & temp
        Loop
        reader.Close()
        resourceStream.Close()
    End Sub

    Sub Init_News_Preview()
        If optionsINI.ReadString("Appearance", "newsPreview") = "" Then
            UseDefaultNews_Preview()
        Else
            Try
                ' A custom template comes from news_preview\<name>.htm. It is read with the same
                ' blank-line rule as the built-in one, and if it fails the built-in template is
                ' used and the setting is cleared.
                Dim f_preview As New FileStream(Application.StartupPath & "\news_preview\" & optionsINI.ReadString("Appearance", "newsPreview") & ".htm", FileMode.Open, FileAccess.Read)
                Dim reader As New System.IO.StreamReader(f_preview)
                Dim temp As String = reader.ReadLine
                newsPreview = temp
                Do While Not temp = ""
                    temp = reader.ReadLine
                    newsPreview = newsPreview & temp
                Loop

                reader.Close()
                f_preview.Close()
            Catch NewE As Exception
                UseDefaultNews_Preview()
                optionsINI.Write("Appearance", "newsPreview", "")
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "ErrorOccurredWhileInitialisingNewsPreview") & Chr(13) & Chr(13) & "(" & NewE.Message & "---" & NewE.GetType.ToString & ")", "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

#Region "TrayIcon"
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If (m.Msg = WM_SYSCOMMAND) Then
            ' This runs before MyBase.WndProc, so the maximized state is recorded and undone
            ' before the window actually minimizes.
            If (m.WParam.ToInt32() = SC_MINIMIZE) Then
                avant_masquer()
            End If
        End If

        If (m.Msg = WM_QUERYENDSESSION) Then
            ' The application exits only when minimized to the tray. A visible window lets the
            ' session end go through normal form handling.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.ExitApplication(True)
            End If
        End If

        MyBase.WndProc(m)
    End Sub

    Private Sub afficher()
        TrayiconMenuMaximize.Enabled = False
        Me.Show()

        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        ' winMaximized was set by avant_masquer when the window was hidden, so a window that was
        ' maximized comes back maximized.
        If winMaximized Then Me.WindowState = FormWindowState.Maximized

        ' Setting TopMost and then clearing it brings the window in front of others without
        ' leaving it always on top.
        Me.TopMost = True
        Me.TopMost = False
        TreeView1.Nodes(0).Expand()
        Me.taskbarNotifier1.Hide()
        Me.Focus()
    End Sub

    Sub avant_masquer()
        ' Verification si la fenetre est maximisée
        If Me.WindowState = FormWindowState.Maximized Then
            winMaximized = True
            ' Dropping to Normal before minimizing means the window is restored as Normal, and
            ' afficher maximizes it again from winMaximized.
            Me.WindowState = FormWindowState.Normal
        Else
            winMaximized = False
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.WindowState = FormWindowState.Minimized Then
            ' Minimizing blanks the preview page and hides the form to the tray. The Maximize tray
            ' item is enabled here and disabled again by afficher.
            Me.BlankPageBrowser()
            Me.Hide()
            TrayiconMenuMaximize.Enabled = True
        End If
    End Sub

#End Region

#Region "Interface Language"
    Private Sub UpdateTextLangLoad()
        ' Several menu items share one language key, so changing a key changes every item that
        ' uses it.
        MenuItem4.Text = langueINI.ReadString("TreeviewContextMenu", "UpdateThisFeed")
        MenuItem17.Text = langueINI.ReadString("TreeviewContextMenu", "MarkAllNewsAsRead")
        MarkallNewsReadItem.Text = langueINI.ReadString("TreeviewContextMenu", "MarkAllNewsAsRead")
        UpdateTheFeedsOfThisFolderItem.Text = langueINI.ReadString("TreeviewContextMenu", "UpdateTheFeedsOfThisFolder")
        MarkAllReadMyFeedsItem.Text = langueINI.ReadString("TreeviewContextMenu", "MarkAllNewsAsRead")
        RenameMyFeedsItem.Text = langueINI.ReadString("MainMenu", "Rename")
        MenuItem1.Text = langueINI.ReadString("MainMenu", "Rename")
        MenuItem15.Text = langueINI.ReadString("MainMenu", "Rename")
        MenuItem7.Text = langueINI.ReadString("MainMenu", "Delete")
        MenuItem20.Text = langueINI.ReadString("MainMenu", "Delete")
        MenuItem10.Text = langueINI.ReadString("MainMenu", "Properties")
        MenuItemFolderProperties.Text = langueINI.ReadString("MainMenu", "Properties")
        GoToTheWebSiteMenuItem.Text = langueINI.ReadString("TreeviewContextMenu", "GoToTheWebSiteMenuItem")

        ListviewMenuOpen.Text = langueINI.ReadString("ListviewContextMenu", "Open")
        ListviewMenuOpenDefault.Text = langueINI.ReadString("ListviewContextMenu", "OpenInTheDefaultBrowser")
        ListviewMenuUnread.Text = langueINI.ReadString("ListviewContextMenu", "MarkAsUnread")
        ListviewMenuRead.Text = langueINI.ReadString("ListviewContextMenu", "MarkAsRead")
        ListviewMenuDelete.Text = langueINI.ReadString("MainMenu", "Delete")
        ListviewMenuInformFriend.Text = langueINI.ReadString("ListviewContextMenu", "InformFriend")
        ListviewMenuInformFriendByEmail.Text = langueINI.ReadString("ListviewContextMenu", "ByEmail")
        ListviewMenuProtect.Text = langueINI.ReadString("ListviewContextMenu", "Protect")
        ListviewMenuUnprotect.Text = langueINI.ReadString("ListviewContextMenu", "Unprotect")
        ListviewMenuCopyURL.Text = langueINI.ReadString("ListviewContextMenu", "CopyURL")

        TrayiconMenuMaximize.Text = langueINI.ReadString("NotifyIcon", "Maximize")
        TrayiconMenuRefresh.Text = langueINI.ReadString("MainMenu", "Refresh")
        TrayiconMenuFeedback.Text = langueINI.ReadString("MainMenu", "Feedback")
        TrayiconMenuSendSuggestions.Text = langueINI.ReadString("MainMenu", "SendSuggestions")
        TrayiconMenuReportBug.Text = langueINI.ReadString("MainMenu", "ReportBug")
        TrayiconMenuTellFriend.Text = langueINI.ReadString("MainMenu", "TellFriend")
        TrayiconMenuOfficialLinks.Text = langueINI.ReadString("MainMenu", "OfficialLinks")
        TrayiconMenuOfficialLinksWebsite.Text = langueINI.ReadString("MainMenu", "Website")
        TrayiconMenuOfficialLinksForums.Text = langueINI.ReadString("MainMenu", "Forums")
        TrayiconMenuOfficialLinksMoreNotifiers.Text = langueINI.ReadString("MainMenu", "MoreNotifiers")
        TrayiconMenuHelpFAQ.Text = langueINI.ReadString("MainMenu", "HelpFAQ")
        TrayiconMenuExit.Text = langueINI.ReadString("MainMenu", "Exit")

        NewFeedinFolderItem.Text = langueINI.ReadString("TreeviewContextMenu", "NewFeed")
        NewFeedInMyFeedsItem.Text = langueINI.ReadString("TreeviewContextMenu", "NewFeed")

        StatusBarPanel.Text = langueINI.ReadString("StatusBar", "Ready")
        StatusBarLanguagePanel.ToolTipText = langueINI.ReadString("StatusBar", "DoubleClickChangeInterfaceLanguage")

        buttonNewFolder.ToolTipText = langueINI.ReadString("Toolbar", "NewFolder")
        buttonNewFeed.ToolTipText = langueINI.ReadString("Toolbar", "NewFeed")
        buttonDelete.ToolTipText = langueINI.ReadString("Toolbar", "DeleteFeedFolder")
        buttonRefresh.ToolTipText = langueINI.ReadString("Toolbar", "Refresh")
        buttonOptions.ToolTipText = langueINI.ReadString("Toolbar", "Options")
        buttonSearch.ToolTipText = langueINI.ReadString("Toolbar", "SearchForNews")
        buttonAbout.ToolTipText = langueINI.ReadString("Toolbar", "AboutRSSXpress")
        QuickSearchLabel.Text = langueINI.ReadString("Toolbar", "QuickSearch")
        QuickSearchTextBox.Text = langueINI.ReadString("Toolbar", "KeyWords")

        MainMenuFile.Text = langueINI.ReadString("MainMenu", "File")
        MainMenuFileNew.Text = langueINI.ReadString("MainMenu", "New")
        MainMenuFileNewFeed.Text = langueINI.ReadString("MainMenu", "Feed")
        MainMenuFileNewFolder.Text = langueINI.ReadString("MainMenu", "Folder")
        MainMenuFileProperties.Text = langueINI.ReadString("MainMenu", "Properties")
        MainMenuFileExit.Text = langueINI.ReadString("MainMenu", "Exit")
        MainMenuEdit.Text = langueINI.ReadString("MainMenu", "Edit")
        MainMenuEditRename.Text = langueINI.ReadString("MainMenu", "Rename")
        MainMenuEditDelete.Text = langueINI.ReadString("MainMenu", "Delete")
        MainMenuEditFind.Text = langueINI.ReadString("MainMenu", "Find")
        MainMenuEditSelectAll.Text = langueINI.ReadString("MainMenu", "SelectAll")
        MainMenuRefresh.Text = langueINI.ReadString("MainMenu", "Refresh")
        MainMenuDisplay.Text = langueINI.ReadString("MainMenu", "Display")
        MainMenuDisplayFeedsList.Text = langueINI.ReadString("MainMenu", "FeedsList")
        MainMenuDisplayFeedsListMinimize.Text = langueINI.ReadString("MainMenu", "MinimizeText")
        MainMenuDisplayFeedsListMaximize.Text = langueINI.ReadString("MainMenu", "MaximizeText")
        MainMenuDisplayNewsList.Text = langueINI.ReadString("MainMenu", "NewsList")
        MainMenuDisplayNewsListMinimize.Text = langueINI.ReadString("MainMenu", "MinimizeText")
        MainMenuDisplayNewsListMaximize.Text = langueINI.ReadString("MainMenu", "MaximizeText")
        MainMenuTools.Text = langueINI.ReadString("MainMenu", "Tools")
        MainMenuToolsImportExport.Text = langueINI.ReadString("MainMenu", "ImportExport")
        MainMenuToolsImportOPML.Text = langueINI.ReadString("MainMenu", "ImportOPML")
        MainMenuToolsExportOPML.Text = langueINI.ReadString("MainMenu", "ExportOPML")
        MainMenuToolsOptions.Text = langueINI.ReadString("MainMenu", "Options")
        MainMenuHelpFeedback.Text = langueINI.ReadString("MainMenu", "Feedback")
        MainMenuHelpFeedbackSendSuggestions.Text = langueINI.ReadString("MainMenu", "SendSuggestions")
        MainMenuHelpFeedbackReportBug.Text = langueINI.ReadString("MainMenu", "ReportBug")
        MainMenuHelpInformFriend.Text = langueINI.ReadString("MainMenu", "TellFriend")
        MainMenuHelpLinks.Text = langueINI.ReadString("MainMenu", "OfficialLinks")
        MainMenuHelpLinksWebsite.Text = langueINI.ReadString("MainMenu", "Website")
        MainMenuHelpLinksForums.Text = langueINI.ReadString("MainMenu", "Forums")
        MainMenuHelpLinksMoreNotifiers.Text = langueINI.ReadString("MainMenu", "MoreNotifiers")
        MainMenuHelpFAQ.Text = langueINI.ReadString("MainMenu", "HelpFAQ")
        MainMenuHelpAbout.Text = langueINI.ReadString("MainMenu", "AboutRSSXpress")

        DateHeader.Text = langueINI.ReadString("Listview", "Date")
        TitleHeader.Text = langueINI.ReadString("Listview", "Title")
        CategoryHeader.Text = langueINI.ReadString("Listview", "Category")
        MenuCloseTheTab.Text = langueINI.ReadString("Browser", "CloseTheTab")
        MenuProtectThisNews.Text = langueINI.ReadString("Browser", "ProtectThisNews")
        MenuCloseAllTheTabs.Text = langueINI.ReadString("Browser", "CloseAllTheTabs")
        DeleteReadNewsFolderItem.Text = langueINI.ReadString("TreeviewContextMenu", "DeleteReadNewsFolder")
        DeleteReadNewsMyFeedsItem.Text = langueINI.ReadString("TreeviewContextMenu", "DeleteAllReadNews")
        DeleteReadNewsFeedItem.Text = langueINI.ReadString("TreeviewContextMenu", "DeleteReadNewsFeed")

    End Sub

    Private Sub updateTextLang()
        UpdateTextLangLoad()
    End Sub

#End Region

#Region "IdUser"
    Private Function RandomNumber(ByVal MinNumber As Integer, _
       ByVal MaxNumber As Integer) As Integer
        ' Создаём объект «Генератор».
        Dim Generator As System.Random = New System.Random(System.DateTime.Now.Millisecond)

        ' Swapping reversed bounds keeps Next from throwing when MinNumber is greater than
        ' MaxNumber.
        If MinNumber > MaxNumber Then
            Dim t As Integer = MinNumber
            MinNumber = MaxNumber
            MaxNumber = t
        End If

        ' Возвращаем случайное число.
        Return Generator.Next(MinNumber, MaxNumber)
    End Function 'RandomNumber

    Private Sub SetIdUser()
        Dim myConnectParams As New OleDbConnection()
        myConnectParams.ConnectionString = connectionString

        Dim writeIdUser As Boolean = False

        Dim myCommandParams As New OleDbCommand("SELECT * FROM params", myConnectParams)
        Dim myReaderParams As OleDbDataReader = Nothing

        Try
            myConnectParams.Open()

            myReaderParams = myCommandParams.ExecuteReader

            ' Only the first row of params is read. If the table is empty, reading the field
            ' throws, the error is shown and nothing is written.
            myReaderParams.Read()

            ' An empty or zero idUser gets a new random id. The write happens only after this
            ' reader and connection are closed.
            If myReaderParams("idUser").GetType().Name = "DBNull" OrElse myReaderParams("idUser") = 0 Then
                idUser = RandomNumber(1, 1000000000)
                writeIdUser = True
            Else
                idUser = CInt(myReaderParams("idUser"))
            End If

        Catch ex As System.Exception
            MsgBox("*** ERROR *** Type ex : " & ex.GetType().ToString() & " - Message : " & ex.Message)
        Finally
            If Not myReaderParams Is Nothing Then
                myReaderParams.Close()
            End If
            myConnectParams.Close()
        End Try

        If writeIdUser Then
            ' This statement has no WHERE clause, so it sets idUser on every row of params.
            myCommandParams = New OleDbCommand("UPDATE params SET idUser=" & CStr(idUser), myConnectParams)
            Try
                myConnectParams.Open()

                myCommandParams.ExecuteNonQuery()

            Catch ex As System.Exception
                MsgBox("*** ERROR *** Type ex : " & ex.GetType().ToString() & " - Message : " & ex.Message)
            Finally
                myConnectParams.Close()
            End Try
        End If
    End Sub

    Private Sub sendIdUser()
        ' The id is sent at most once per run. A failed request leaves idUserSent False, so a
        ' later call tries again.
        If CBool(optionsINI.ReadString("Advanced", "EnableAnonymousStats")) AndAlso Not idUserSent Then

            Try
                Dim f_idUser As WebRequest = WebRequest.Create("http://stats.example/idUser.php?idUser=" & CStr(idUser) & "&version=1.0")

                Dim r_idUser As WebResponse = f_idUser.GetResponse()
                ' The response body is opened and closed without being read, because only the
                ' request itself matters.
                Dim sr As Object = New StreamReader(r_idUser.GetResponseStream())
                sr.Close()

                idUserSent = True
            Catch ex As System.Exception

            End Try
        End If
    End Sub

#End Region

    Sub ProcessExist()
        Dim runningProcesses As Process() = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)

        ' The array also holds this process, so an upper bound above 0 means a second instance
        ' with the same name is running. End then stops the application at once, without closing
        ' forms.
        If UBound(runningProcesses) > 0 Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "RSSXpressIsAlreadyLaunched"))
            End
        End If
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' applicationLoaded is cleared on the first activation, so start-minimized hides the form
        ' only once and does not hide it again on later activations.
        If applicationLoaded AndAlso CBool(optionsINI.ReadString("Startup", "startMinimized")) Then
            applicationLoaded = False
            Me.Hide()
        End If
    End Sub

End Class
