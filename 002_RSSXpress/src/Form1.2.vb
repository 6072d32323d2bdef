Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    'REQUIRED BY THE WINDOWS FORM DESIGNER
    Friend WithEvents QuickSearchTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These fields are declared WithEvents, so any Handles clause naming them is rebound whenever
    ''' a field is reassigned. Renaming or retyping a field means the matching handlers must change
    ''' too. The Form Designer rewrites this region, so edits belong in the designer rather than
    ''' here.
    ''' </summary>
    Friend WithEvents QuickSearchLabel As System.Windows.Forms.Label
    Friend WithEvents StatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarLanguagePanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarProgressBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents TrayiconMenuFeedback As System.Windows.Forms.MenuItem
    Friend WithEvents TrayiconMenuSendSuggestions As System.Windows.Forms.MenuItem
    Friend WithEvents TrayiconMenuReportBug As System.Windows.Forms.MenuItem
    Friend WithEvents TrayiconMenuHelpFAQ As System.Windows.Forms.MenuItem
    Friend WithEvents TrayiconMenuTellFriend As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents ListviewMenuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents ListviewMenuInformFriend As System.Windows.Forms.MenuItem
    Friend WithEvents ListviewMenuInformFriendByEmail As System.Windows.Forms.MenuItem
    Friend WithEvents imagesListview As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents ListviewMenuProtect As System.Windows.Forms.MenuItem
    Friend WithEvents ListviewMenuUnprotect As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents ListviewMenuCopyURL As System.Windows.Forms.MenuItem
    Friend WithEvents RenameMyFeedsItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ProtectedHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents TitleHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    ''' <summary>
    ''' TreeView1 is declared as RSSXpress.RSStreeview rather than the framework TreeView. Members
    ''' and events used through this field therefore come from that type, and the designer must be
    ''' able to construct it.
    ''' </summary>
    Friend WithEvents TreeView1 As RSSXpress.RSStreeview
    Friend WithEvents onglets As System.Windows.Forms.TabControl
    Friend WithEvents ListviewMenuOpenDefault As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This menu is Public while the other controls are Friend, so code in other assemblies can
    ''' reach it. Narrowing it to Friend hides it from them.
    ''' </summary>
    Public WithEvents TabPageBrowserContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuCloseTheTab As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuFileNewFeed As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuFileNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuFileProperties As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuEditRename As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuEditDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents UpdateTheFeedsOfThisFolderItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuEditFind As System.Windows.Forms.MenuItem
#End Region

End Class
