Imports Microsoft.Win32
Imports System.Runtime.Serialization.Formatters.Binary
Imports System
Imports System.Runtime.InteropServices
Imports System.IO.Path
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Configuration.Install
Imports System.Management
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "variables declaration"


    Public Const RSSXPressWebsite As String = "http://feedreader.example"

#End Region

#Region "main menu events"

#Region "edit menu"

    Private Sub MainMenuEditSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuEditSelectAll.Click
        Dim item As ListViewItem
        ' With an empty list nothing is selected and nothing fails.
        For Each item In ListView1.Items
            item.Selected = True
        Next
    End Sub

#End Region

#Region "display"

    Private Sub MainMenuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuRefresh.Click
        toolbarRefresh()
    End Sub

    Private Sub MainMenuDisplayTreeviewMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuDisplayFeedsListMinimize.Click
        ' The size is stored first and then read back for every font below, so the settings file
        ' and the display never disagree. For example, a stored "10" becomes "9".
        optionsINI.Write("Advanced", "treeviewFontSize", (CDbl(optionsINI.ReadString("Advanced", "treeviewFontSize")) - 1).ToString)
        ' The tree takes its family from the news list's font, so both panes end up with the same
        ' typeface.
        TreeView1.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Regular)
        Dim node As TreeNode
        For Each node In TreeView1.Nodes
            ' Only the size changes, and each node keeps its bold or regular style. This loop
            ' covers root nodes only, and updateNodesFont handles their descendants.
            If node.NodeFont.Bold Then
                node.NodeFont = New Font(Me.TreeView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Bold)
            Else
                node.NodeFont = New Font(Me.TreeView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Regular)
            End If
            updateNodesFont(node)
        Next
    End Sub

    ''' <summary>
    ''' Walks depth-first through every descendant of node and applies the stored tree font size
    ''' with each node's own style kept.
    ''' </summary>
    Private Sub updateNodesFont(ByVal node As TreeNode)
        Dim subNode As TreeNode
        For Each subNode In node.Nodes
            If subNode.NodeFont.Bold Then
                subNode.NodeFont = New Font(Me.TreeView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Bold)
            Else
                subNode.NodeFont = New Font(Me.TreeView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Regular)
            End If
            updateNodesFont(subNode)
        Next
    End Sub

    Private Sub MainMenuDisplayTreeviewMaximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuDisplayFeedsListMaximize.Click
        ' Same as the decrease handler but one point larger. For example, a stored "10" becomes
        ' "11".
        optionsINI.Write("Advanced", "treeviewFontSize", (CDbl(optionsINI.ReadString("Advanced", "treeviewFontSize")) + 1).ToString)
        TreeView1.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Regular)
        Dim node As TreeNode
        For Each node In TreeView1.Nodes
            If node.NodeFont.Bold Then
                node.NodeFont = New Font(Me.TreeView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Bold)
            Else
                node.NodeFont = New Font(Me.TreeView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize").ToString), FontStyle.Regular)
            End If
            updateNodesFont(node)
        Next
    End Sub

    Private Sub MainMenuDisplayListviewMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuDisplayNewsListMinimize.Click
        ' The stored size is changed first and then read back, so the list font and the settings
        ' stay in step.
        optionsINI.Write("Advanced", "listviewFontSize", (CDbl(optionsINI.ReadString("Advanced", "listviewFontSize")) - 1).ToString)
        ListView1.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "listviewFontSize").ToString), FontStyle.Regular)
        Dim item As ListViewItem
        For Each item In ListView1.Items
            ' Bold items stay bold, so only the size differs after the change.
            If item.Font.Bold Then
                item.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "listviewFontSize").ToString), FontStyle.Bold)
            Else
                item.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "listviewFontSize").ToString), FontStyle.Regular)
            End If
        Next
    End Sub

    Private Sub MainMenuDisplayListviewMaximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuDisplayNewsListMaximize.Click
        ' Same as the decrease handler but one point larger.
        optionsINI.Write("Advanced", "listviewFontSize", (CDbl(optionsINI.ReadString("Advanced", "listviewFontSize")) + 1).ToString)
        ListView1.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "listviewFontSize").ToString), FontStyle.Regular)
        Dim item As ListViewItem
        For Each item In ListView1.Items
            If item.Font.Bold Then
                item.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "listviewFontSize").ToString), FontStyle.Bold)
            Else
                item.Font = New Font(ListView1.Font.Name, Single.Parse(optionsINI.ReadString("Advanced", "listviewFontSize").ToString), FontStyle.Regular)
            End If
        Next
    End Sub

#End Region

#Region "tools"

    Private Sub MainMenuToolsImportOPML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuToolsImportOPML.Click
        OPMLImport()
    End Sub

    Private Sub MainMenuToolsExportOPML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuToolsExportOPML.Click
        OPMLExport()
    End Sub

    Private Sub MainMenuToolsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuToolsOptions.Click
        toolbarOptions()
    End Sub

#End Region

#Region "help"

    Private Sub MainMenuHelpFeedbackSendSuggestions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpFeedbackSendSuggestions.Click
        sendSuggestions()
    End Sub

    Private Sub MainMenuHelpFeedbackReportBug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpFeedbackReportBug.Click
        ReportBug()
    End Sub

    Private Sub MainMenuHelpInformFriend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpInformFriend.Click
        TellFriend()
    End Sub

    Private Sub MainMenuHelpLinksWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpLinksWebsite.Click
        VisitLink(RSSXPressWebsite)
    End Sub

    Private Sub MainMenuHelpLinksForums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpLinksForums.Click
        VisitLink("http://feedreader.example/forum/")
    End Sub

    Private Sub MainMenuHelpLinksMoreNotifiers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpLinksMoreNotifiers.Click
        VisitLink("http://feedreader.example?page=notifierSkins/notifierSkins.php")
    End Sub
    Private Sub MainMenuHelpFAQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpFAQ.Click
        onlineHelpFAQ()
    End Sub

    Private Sub MainMenuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuHelpAbout.Click
        toolbarAbout()
    End Sub

#End Region


#End Region

    ''' <summary>
    ''' These values are tested as bit masks in GetConnectionMode, so their numeric values decide
    ''' which mode is reported.
    ''' </summary>
    Public Enum InternetConnectionMode
        None = 0
        Modem = 1
        Lan = 2
        Proxy = 3
    End Enum

    Private Delegate Sub createFeedDelegate()
    Private Delegate Sub createFolderDelegate()
    Public Delegate Sub popupNotificationDelegate()

    Public Class NetworkManagement
        Private Declare Function InternetGetConnectedState Lib "wininet" _
  (ByRef dwFlags As Integer, ByVal dwReserved As Integer) As Boolean
        Public Shared Function IsOnline() As Boolean
            Dim dwFlags As Integer
            ' The reserved argument must be 0, and the returned flags are discarded because only
            ' the connected result is needed.
            IsOnline = InternetGetConnectedState(dwFlags, 0)
        End Function

        Public Shared Function GetConnectionMode() As InternetConnectionMode
            Dim modes As Array
            Dim flags As Integer
            ' The state is queried again here instead of calling IsOnline, because the flags it
            ' returns are needed for the loop below.
            If InternetGetConnectedState(flags, 0) Then
                Dim names() As String
                ' Create a type object from the enum type.
                Dim modeType As Type = InternetConnectionMode.Modem.GetType()

                ' Get the names of the enum type's members.
                names = System.Enum.GetNames(modeType)
                ' Get the values of the enum type's members.
                modes = System.Enum.GetValues(modeType)

                Dim i As Integer
                For i = 0 To names.Length - 1
                    ' Each member's value is used as a bit mask against flags, in the order None,
                    ' Modem, Lan, Proxy, and the first that shares a bit wins. None never matches
                    ' because And with 0 is 0. For example, flags = 2 fails Modem (1) and matches
                    ' Lan (2), so Lan is returned, while flags = 3 matches Modem first.
                    If (flags And CLng(CStr(modes.GetValue(i)))) Then
                        GetConnectionMode = CInt(System.Enum.Parse(modeType, names(i)))
                        Exit Function
                    End If
                Next i
            End If
            ' Reached when there is no connection or when no member's value shares a bit with
            ' flags.
            GetConnectionMode = InternetConnectionMode.None
        End Function

    End Class

    Private Sub Form1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        updateSizeOnglets()
    End Sub
#Region "menu events"

#Region "file"

    Private Sub MainMenuFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenuFile.Popup
        ' The two special tree nodes have no properties to show, so the item is switched off while
        ' either one is selected.
        If TreeView1.isMyFeeds(TreeView1.SelectedNode) OrElse TreeView1.isRSSXpress(TreeView1.SelectedNode) Then
            MainMenuFileProperties.Enabled = False
        Else
            MainMenuFileProperties.Enabled = True
        End If
    End Sub

#End Region

#Region "edit"
    Private Sub MainMenuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenuEdit.Popup
        ' The RSSXpress node can be neither deleted nor renamed.
        If TreeView1.isRSSXpress(TreeView1.SelectedNode) Then
            MainMenuEditDelete.Enabled = False
            MainMenuEditRename.Enabled = False
        Else
            ' The MyFeeds node can be renamed but not deleted.
            If TreeView1.isMyFeeds(TreeView1.SelectedNode) Then
                MainMenuEditDelete.Enabled = False
            Else
                MainMenuEditDelete.Enabled = True
            End If
            MainMenuEditRename.Enabled = True
        End If
    End Sub
#End Region

#End Region

End Class
