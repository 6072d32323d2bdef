Imports System.ComponentModel
Imports Microsoft.mshtml
Imports System.Drawing
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Web
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlTypes


Partial Public Class Form1
  Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The Windows Forms designer rewrites this region, so hand edits here can be lost. WithEvents
    ''' lets handlers bind with Handles clauses, and assigning a new control to one of these fields
    ''' moves those handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents MainMenuEditSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuDisplay As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuTools As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuToolsImportExport As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuToolsImportOPML As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuToolsExportOPML As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuToolsOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpFeedback As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpFeedbackSendSuggestions As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpFeedbackReportBug As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpInformFriend As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpFAQ As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuDisplayFeedsList As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuDisplayFeedsListMinimize As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuDisplayFeedsListMaximize As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuDisplayNewsList As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuDisplayNewsListMinimize As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuDisplayNewsListMaximize As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFolderProperties As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCloseAllTheTabs As System.Windows.Forms.MenuItem
    Friend WithEvents TabBrowserImageList As System.Windows.Forms.ImageList
    Friend WithEvents TrayiconMenuOfficialLinks As System.Windows.Forms.MenuItem
    Friend WithEvents TrayiconMenuOfficialLinksWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents TrayiconMenuOfficialLinksForums As System.Windows.Forms.MenuItem
    Friend WithEvents TrayiconMenuOfficialLinksMoreNotifiers As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpLinks As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpLinksWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpLinksForums As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenuHelpLinksMoreNotifiers As System.Windows.Forms.MenuItem
    Friend WithEvents ListviewMenuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents DeleteReadNewsMyFeedsItem As System.Windows.Forms.MenuItem
    Friend WithEvents DeleteReadNewsFolderItem As System.Windows.Forms.MenuItem
    Friend WithEvents DeleteReadNewsFeedItem As System.Windows.Forms.MenuItem
    Friend WithEvents CategoryHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuProtectThisNews As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This is an ActiveX host for the WebBrowser COM control, so the form must run on a
    ''' single-threaded apartment thread and needs the generated SHDocVw interop assemblies beside
    ''' it.
    ''' </summary>
    Friend WithEvents Browser As AxSHDocVw.AxWebBrowser


#End Region 'Windows Form Designer generated code


End Class
