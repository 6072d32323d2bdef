Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        optionsINI = New INIReader(Application.StartupPath & "\config\options.ini")
        langueINI = New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\config\RSSXPress.mdb"

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'The dialogs of the main window
        options = New Options(Me)
        exitWindows = New ExitApplication(Me)
        newFolder = New newFolder(Me)
        newFeed = New newFeed(Me)
        about = New About(Me)
        search = New search(Me)
        rename = New rename(Me)
        feedProperties = New feedProperties(Me)
        folderProperties = New folderProperties(Me)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.TreeviewFeedContextMenu = New System.Windows.Forms.ContextMenu
        Me.TreeviewFolderContextMenu = New System.Windows.Forms.ContextMenu
        Me.MyFeedsContextMenu = New System.Windows.Forms.ContextMenu
        Me.ListviewContextMenu = New System.Windows.Forms.ContextMenu
        Me.TrayiconContextMenu = New System.Windows.Forms.ContextMenu
        Me.TabPageBrowserContextMenu = New System.Windows.Forms.ContextMenu
        Me.MainMenuFile = New System.Windows.Forms.MenuItem
        Me.MainMenuEdit = New System.Windows.Forms.MenuItem
        Me.MainMenuRefresh = New System.Windows.Forms.MenuItem
        Me.MainMenuDisplay = New System.Windows.Forms.MenuItem
        Me.MainMenuTools = New System.Windows.Forms.MenuItem
        Me.MainMenuHelp = New System.Windows.Forms.MenuItem
        Me.MainMenuFileNew = New System.Windows.Forms.MenuItem
        Me.MainMenuFileProperties = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MainMenuFileExit = New System.Windows.Forms.MenuItem
        Me.MainMenuFileNewFeed = New System.Windows.Forms.MenuItem
        Me.MainMenuFileNewFolder = New System.Windows.Forms.MenuItem
        Me.MainMenuEditRename = New System.Windows.Forms.MenuItem
        Me.MainMenuEditDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MainMenuEditFind = New System.Windows.Forms.MenuItem
        Me.MainMenuEditSelectAll = New System.Windows.Forms.MenuItem
        Me.MainMenuDisplayFeedsList = New System.Windows.Forms.MenuItem
        Me.MainMenuDisplayNewsList = New System.Windows.Forms.MenuItem
        Me.MainMenuDisplayFeedsListMinimize = New System.Windows.Forms.MenuItem
        Me.MainMenuDisplayFeedsListMaximize = New System.Windows.Forms.MenuItem
        Me.MainMenuDisplayNewsListMinimize = New System.Windows.Forms.MenuItem
        Me.MainMenuDisplayNewsListMaximize = New System.Windows.Forms.MenuItem
        Me.MainMenuToolsImportExport = New System.Windows.Forms.MenuItem
        Me.MainMenuToolsOptions = New System.Windows.Forms.MenuItem
        Me.MainMenuToolsImportOPML = New System.Windows.Forms.MenuItem
        Me.MainMenuToolsExportOPML = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpFeedback = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpInformFriend = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpLinks = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpFAQ = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpAbout = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpFeedbackSendSuggestions = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpFeedbackReportBug = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpLinksWebsite = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpLinksForums = New System.Windows.Forms.MenuItem
        Me.MainMenuHelpLinksMoreNotifiers = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.DeleteReadNewsFeedItem = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.GoToTheWebSiteMenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.UpdateTheFeedsOfThisFolderItem = New System.Windows.Forms.MenuItem
        Me.MarkallNewsReadItem = New System.Windows.Forms.MenuItem
        Me.DeleteReadNewsFolderItem = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.NewFeedinFolderItem = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItemFolderProperties = New System.Windows.Forms.MenuItem
        Me.NewFeedInMyFeedsItem = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MarkAllReadMyFeedsItem = New System.Windows.Forms.MenuItem
        Me.DeleteReadNewsMyFeedsItem = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.RenameMyFeedsItem = New System.Windows.Forms.MenuItem
        Me.ListviewMenuOpen = New System.Windows.Forms.MenuItem
        Me.ListviewMenuOpenDefault = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.ListviewMenuRead = New System.Windows.Forms.MenuItem
        Me.ListviewMenuUnread = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.ListviewMenuProtect = New System.Windows.Forms.MenuItem
        Me.ListviewMenuUnprotect = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.ListviewMenuDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.ListviewMenuCopyURL = New System.Windows.Forms.MenuItem
        Me.ListviewMenuInformFriend = New System.Windows.Forms.MenuItem
        Me.ListviewMenuInformFriendByEmail = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuMaximize = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuRefresh = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuFeedback = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuTellFriend = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuOfficialLinks = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuHelpFAQ = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuExit = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuSendSuggestions = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuReportBug = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuOfficialLinksWebsite = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuOfficialLinksForums = New System.Windows.Forms.MenuItem
        Me.TrayiconMenuOfficialLinksMoreNotifiers = New System.Windows.Forms.MenuItem
        Me.MenuProtectThisNews = New System.Windows.Forms.MenuItem
        Me.MenuCloseTheTab = New System.Windows.Forms.MenuItem
        Me.MenuCloseAllTheTabs = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.buttonNewFolder = New System.Windows.Forms.ToolBarButton
        Me.buttonNewFeed = New System.Windows.Forms.ToolBarButton
        Me.separator1 = New System.Windows.Forms.ToolBarButton
        Me.buttonDelete = New System.Windows.Forms.ToolBarButton
        Me.buttonRefresh = New System.Windows.Forms.ToolBarButton
        Me.separator2 = New System.Windows.Forms.ToolBarButton
        Me.buttonOptions = New System.Windows.Forms.ToolBarButton
        Me.buttonSearch = New System.Windows.Forms.ToolBarButton
        Me.separator3 = New System.Windows.Forms.ToolBarButton
        Me.buttonAbout = New System.Windows.Forms.ToolBarButton
        Me.separator4 = New System.Windows.Forms.ToolBarButton
        Me.QuickSearchLabel = New System.Windows.Forms.Label
        Me.QuickSearchTextBox = New System.Windows.Forms.TextBox
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarLanguagePanel = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarProgressBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.onglets = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ProtectedHeader = New System.Windows.Forms.ColumnHeader
        Me.DateHeader = New System.Windows.Forms.ColumnHeader
        Me.TitleHeader = New System.Windows.Forms.ColumnHeader
        Me.CategoryHeader = New System.Windows.Forms.ColumnHeader
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Browser = New AxSHDocVw.AxWebBrowser
        Me.arborescence = New System.Windows.Forms.ImageList(Me.components)
        Me.imagesListview = New System.Windows.Forms.ImageList(Me.components)
        Me.imagesMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.TabBrowserImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer1 = New System.Timers.Timer
        Me.TimerMarkRead = New System.Windows.Forms.Timer(Me.components)
        Me.connection = New System.Data.OleDb.OleDbConnection
        Me.connection2 = New System.Data.OleDb.OleDbConnection
        CType(Me.Browser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Menus (their texts come from the language file, see UpdateTextLangLoad)
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuFile, Me.MainMenuEdit, Me.MainMenuRefresh, Me.MainMenuDisplay, Me.MainMenuTools, Me.MainMenuHelp})
        Me.MainMenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuFileNew, Me.MainMenuFileProperties, Me.MenuItem5, Me.MainMenuFileExit})
        Me.MainMenuFileNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuFileNewFeed, Me.MainMenuFileNewFolder})
        Me.MainMenuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuEditRename, Me.MainMenuEditDelete, Me.MenuItem35, Me.MainMenuEditFind, Me.MainMenuEditSelectAll})
        Me.MainMenuDisplay.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuDisplayFeedsList, Me.MainMenuDisplayNewsList})
        Me.MainMenuDisplayFeedsList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuDisplayFeedsListMinimize, Me.MainMenuDisplayFeedsListMaximize})
        Me.MainMenuDisplayNewsList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuDisplayNewsListMinimize, Me.MainMenuDisplayNewsListMaximize})
        Me.MainMenuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuToolsImportExport, Me.MainMenuToolsOptions})
        Me.MainMenuToolsImportExport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuToolsImportOPML, Me.MainMenuToolsExportOPML})
        Me.MainMenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuHelpFeedback, Me.MainMenuHelpInformFriend, Me.MainMenuHelpLinks, Me.MainMenuHelpFAQ, Me.MenuItem37, Me.MainMenuHelpAbout})
        Me.MainMenuHelpFeedback.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuHelpFeedbackSendSuggestions, Me.MainMenuHelpFeedbackReportBug})
        Me.MainMenuHelpLinks.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenuHelpLinksWebsite, Me.MainMenuHelpLinksForums, Me.MainMenuHelpLinksMoreNotifiers})
        Me.TreeviewFeedContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem17, Me.DeleteReadNewsFeedItem, Me.MenuItem3, Me.GoToTheWebSiteMenuItem, Me.MenuItem9, Me.MenuItem1, Me.MenuItem7, Me.MenuItem11, Me.MenuItem10})
        Me.TreeviewFolderContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.UpdateTheFeedsOfThisFolderItem, Me.MarkallNewsReadItem, Me.DeleteReadNewsFolderItem, Me.MenuItem12, Me.NewFeedinFolderItem, Me.MenuItem13, Me.MenuItem15, Me.MenuItem20, Me.MenuItem21, Me.MenuItemFolderProperties})
        Me.MyFeedsContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.NewFeedInMyFeedsItem, Me.MenuItem22, Me.MarkAllReadMyFeedsItem, Me.DeleteReadNewsMyFeedsItem, Me.MenuItem23, Me.RenameMyFeedsItem})
        Me.ListviewContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ListviewMenuOpen, Me.ListviewMenuOpenDefault, Me.MenuItem14, Me.ListviewMenuRead, Me.ListviewMenuUnread, Me.MenuItem16, Me.ListviewMenuProtect, Me.ListviewMenuUnprotect, Me.MenuItem18, Me.ListviewMenuDelete, Me.MenuItem19, Me.ListviewMenuCopyURL, Me.ListviewMenuInformFriend})
        Me.ListviewMenuInformFriend.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ListviewMenuInformFriendByEmail})
        Me.TrayiconContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TrayiconMenuMaximize, Me.TrayiconMenuRefresh, Me.MenuItem8, Me.TrayiconMenuFeedback, Me.TrayiconMenuTellFriend, Me.TrayiconMenuOfficialLinks, Me.TrayiconMenuHelpFAQ, Me.MenuItem24, Me.TrayiconMenuExit})
        Me.TrayiconMenuFeedback.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TrayiconMenuSendSuggestions, Me.TrayiconMenuReportBug})
        Me.TrayiconMenuOfficialLinks.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TrayiconMenuOfficialLinksWebsite, Me.TrayiconMenuOfficialLinksForums, Me.TrayiconMenuOfficialLinksMoreNotifiers})
        Me.TabPageBrowserContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuProtectThisNews, Me.MenuCloseTheTab, Me.MenuCloseAllTheTabs})
        For Each separator As System.Windows.Forms.MenuItem In New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem5, Me.MenuItem8, Me.MenuItem9, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem16, Me.MenuItem18, Me.MenuItem19, Me.MenuItem21, Me.MenuItem22, Me.MenuItem23, Me.MenuItem24, Me.MenuItem35, Me.MenuItem37}
            separator.Text = "-"
        Next
        Me.MainMenuHelp.Text = "?"
        Me.MainMenuEditFind.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.MainMenuEditSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.MainMenuRefresh.Shortcut = System.Windows.Forms.Shortcut.F5
        '
        'Image lists (blank placeholder images): arborescence 0 folder, 1 feed; imagesListview 0 protected;
        'TabBrowserImageList 0 back, 1 forward, 2 reload, 3 e-mail; imagesMenu the toolbar buttons
        '
        For Each list As System.Windows.Forms.ImageList In New System.Windows.Forms.ImageList() {Me.arborescence, Me.imagesListview, Me.imagesMenu, Me.TabBrowserImageList}
            list.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
            list.ImageSize = New System.Drawing.Size(16, 16)
            For i As Integer = 0 To 6
                list.Images.Add(New System.Drawing.Bitmap(16, 16))
            Next
        Next
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.buttonNewFolder, Me.buttonNewFeed, Me.separator1, Me.buttonDelete, Me.buttonRefresh, Me.separator2, Me.buttonOptions, Me.buttonSearch, Me.separator3, Me.buttonAbout, Me.separator4})
        Me.ToolBar1.Controls.Add(Me.QuickSearchLabel)
        Me.ToolBar1.Controls.Add(Me.QuickSearchTextBox)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.imagesMenu
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(780, 28)
        Me.ToolBar1.TabIndex = 0
        Me.buttonNewFolder.ImageIndex = 0
        Me.buttonNewFolder.Tag = "newFolder"
        Me.buttonNewFeed.ImageIndex = 1
        Me.buttonNewFeed.Tag = "newFeed"
        Me.buttonDelete.ImageIndex = 2
        Me.buttonDelete.Tag = "delete"
        Me.buttonRefresh.ImageIndex = 3
        Me.buttonRefresh.Tag = "refresh"
        Me.buttonOptions.ImageIndex = 4
        Me.buttonOptions.Tag = "options"
        Me.buttonSearch.ImageIndex = 5
        Me.buttonSearch.Tag = "search"
        Me.buttonAbout.ImageIndex = 6
        Me.buttonAbout.Tag = "about"
        Me.separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.separator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.separator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.separator4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.QuickSearchLabel.AutoSize = True
        Me.QuickSearchLabel.Location = New System.Drawing.Point(230, 7)
        Me.QuickSearchLabel.Name = "QuickSearchLabel"
        Me.QuickSearchTextBox.Location = New System.Drawing.Point(320, 4)
        Me.QuickSearchTextBox.Name = "QuickSearchTextBox"
        Me.QuickSearchTextBox.Size = New System.Drawing.Size(180, 20)
        '
        'StatusBar1 (text, language, progress bar panels)
        '
        Me.StatusBar1.Controls.Add(Me.ProgressBar1)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel, Me.StatusBarLanguagePanel, Me.StatusBarProgressBarPanel})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(780, 22)
        Me.StatusBar1.TabIndex = 3
        Me.StatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarLanguagePanel.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarLanguagePanel.Width = 90
        Me.StatusBarProgressBarPanel.Width = 160
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Step = 1
        '
        'Panel1 holds onglets, whose TabPageBrowser pages reach Form1 as their third parent up
        '
        Me.Panel1.Controls.Add(Me.onglets)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.Panel1.TabIndex = 1
        '
        'onglets: TabPage1 holds the feeds tree (added by InitTreeview), the news list and the preview
        '
        Me.onglets.Controls.Add(Me.TabPage1)
        Me.onglets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.onglets.Name = "onglets"
        Me.onglets.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.onglets.TabIndex = 1
        Me.TabPage1.Controls.Add(Me.Browser)
        Me.TabPage1.Controls.Add(Me.Splitter2)
        Me.TabPage1.Controls.Add(Me.ListView1)
        Me.TabPage1.Controls.Add(Me.Splitter1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "My feeds"
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 100)
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(100, 3)
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ProtectedHeader, Me.DateHeader, Me.TitleHeader, Me.CategoryHeader})
        Me.ListView1.ContextMenu = Me.ListviewContextMenu
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(100, 200)
        Me.ListView1.SmallImageList = Me.imagesListview
        Me.ListView1.TabIndex = 8
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ProtectedHeader.Text = ""
        Me.ProtectedHeader.Width = 20
        Me.DateHeader.Width = 120
        Me.TitleHeader.Width = 350
        Me.CategoryHeader.Width = 120
        '
        'Browser (the news preview)
        '
        Me.Browser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Browser.Name = "Browser"
        Me.Browser.TabIndex = 9
        '
        'NotifyIcon1, timers and connections
        '
        Me.NotifyIcon1.ContextMenu = Me.TrayiconContextMenu
        Me.NotifyIcon1.Text = "RSS Xpress"
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 300000
        Me.Timer1.SynchronizingObject = Me
        Me.OpenFileDialog.Filter = "OPML file (*.opml)|*.opml"
        Me.SaveFileDialog.Filter = "OPML file (*.opml)|*.opml"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(780, 540)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "RSS Xpress"
        CType(Me.Browser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
