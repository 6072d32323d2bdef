Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' The feeds tree. Nodes carry a Folder or a Feed in Tag: Folder 0 is "My feeds" (Nodes(0), the
''' folder of root-level feeds), Folder -1 the protected news, Feed -1 the built-in news feed.
''' Folders and feeds show their unread count as "title (n)" and are bold while n > 0; the
''' "My feeds" node shows only its title (bold while anything under it is unread).
''' </summary>
Public Class RSStreeview
    Inherits TreeView
    Implements IComparer

    Private _callerForm As Form1
    Private optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
    Private langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")

    Public Sub New(ByVal callerForm As Form1)
        MyBase.New()
        _callerForm = callerForm
    End Sub

    ' Keeps "My feeds" first (Form1 takes Nodes(0) as the root), the rest sorted by text.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        If isMyFeeds(CType(x, TreeNode)) <> isMyFeeds(CType(y, TreeNode)) Then
            Return If(isMyFeeds(CType(x, TreeNode)), -1, 1)
        End If
        Return String.Compare(x.Text, y.Text)
    End Function

    Public Sub Init()
        Dim title As String = optionsINI.ReadString("Appearance", "myFeeds")
        If title = "" Then title = langueINI.ReadString("Treeview", "MyFeeds")
        Nodes.Clear()
        ' The items' font and colour are those chosen in Options (treeviewFont*).
        Font = New Font(optionsINI.ReadString("Advanced", "treeviewFontName"), Single.Parse(optionsINI.ReadString("Advanced", "treeviewFontSize")), Font.Style)
        ForeColor = Color.FromName(optionsINI.ReadString("Advanced", "treeviewFontColor"))
        TreeViewNodeSorter = Me
        addNode(Nodes, New Folder(0, title), 0)
        addNode(Nodes, New Feed(-1, -1, langueINI.ReadString("Treeview", "RSSXpressNews"), Form1.RSSXPressWebsite, "", "", Form1.RSSXPressWebsite & "/", 0, False), 1)
    End Sub

    Private Function addNode(ByVal nodes As TreeNodeCollection, ByVal tag As Object, ByVal image As Integer) As TreeNode
        Dim node As New TreeNode
        node.Tag = tag
        node.ImageIndex = image
        node.SelectedImageIndex = image
        updateTitle(node)
        nodes.Add(node)
        Return node
    End Function

    Public Sub DBToTreeview()
        Dim connection As New OleDbConnection
        connection.ConnectionString = _callerForm.connectionString
        Dim reader As OleDbDataReader
        Dim unread As New Dictionary(Of Integer, Integer)
        Dim folders As New Dictionary(Of Integer, TreeNode)
        folders(0) = Nodes(0)

        connection.Open()
        Try
            reader = New OleDbCommand("SELECT feed, count(*) AS nb FROM items WHERE itemRead=False AND itemDeleted=False GROUP BY feed", connection).ExecuteReader()
            While reader.Read()
                unread(CInt(reader("feed"))) = CInt(reader("nb"))
            End While
            reader.Close()

            reader = New OleDbCommand("SELECT * FROM folders", connection).ExecuteReader()
            While reader.Read()
                folders(CInt(reader("id"))) = addNode(Nodes(0).Nodes, New Folder(CInt(reader("id")), reader("folderName").ToString), 0)
            End While
            reader.Close()

            reader = New OleDbCommand("SELECT * FROM feeds", connection).ExecuteReader()
            While reader.Read()
                Dim id As Integer = CInt(reader("id"))
                Dim parent As TreeNode = Nodes(0)
                If folders.ContainsKey(CInt(reader("folder"))) Then parent = folders(CInt(reader("folder")))
                addNode(parent.Nodes, New Feed(id, CInt(reader("folder")), reader("title").ToString, reader("url").ToString, reader("description").ToString, reader("imageUrl").ToString, reader("websiteUrl").ToString, If(unread.ContainsKey(id), unread(id), 0), CBool(reader("autorefresh"))), 1)
            End While
            reader.Close()
        Finally
            connection.Close()
        End Try

        If unread.ContainsKey(-1) Then addUnread(-1, unread(-1))
        recount(Nodes(0))
    End Sub

    ' Sets every folder's count to the sum of its feeds (My feeds: of everything under it).
    Private Function recount(ByVal node As TreeNode) As Integer
        If isFolder(node) Then
            Dim nb As Integer = 0
            For Each child As TreeNode In node.Nodes
                nb += recount(child)
            Next
            node.Tag.setNbUnreadItems(nb)
            updateTitle(node)
        End If
        Return node.Tag.GetNbUnreadItems
    End Function

    Public Sub setAllfavicons(ByVal node As TreeNode)
        For Each child As TreeNode In node.Nodes
            If isFeed(child) Then
                Dim iconFile As String = Path.Combine(Application.StartupPath, "temp", "feedsIcons", child.Tag.GetId & ".ico")
                If File.Exists(iconFile) Then
                    Try
                        _callerForm.setFavicon(child, iconFile)
                    Catch ex As Exception
                        ' not a readable icon: the default one stays
                    End Try
                End If
            End If
            setAllfavicons(child)
        Next
    End Sub

    Public Sub reduceImageIndex(ByVal node As TreeNode, ByVal index As Integer)
        If node.ImageIndex > index Then
            node.ImageIndex -= 1
            node.SelectedImageIndex -= 1
        End If
        For Each child As TreeNode In node.Nodes
            reduceImageIndex(child, index)
        Next
        ' The other root nodes are not under My feeds.
        If node Is Nodes(0) Then
            For i As Integer = 1 To Nodes.Count - 1
                reduceImageIndex(Nodes(i), index)
            Next
        End If
    End Sub

    Public Sub addProtectedNode()
        For Each node As TreeNode In Nodes
            If isProtectedNews(node) Then Exit Sub
        Next
        addNode(Nodes, New Folder(-1, langueINI.ReadString("Treeview", "ProtectedNews")), 0)
    End Sub

    Public Sub removeProtectedNode()
        For Each node As TreeNode In Nodes
            If isProtectedNews(node) Then
                node.Remove()
                Exit Sub
            End If
        Next
    End Sub

    Public Function getAllNbUnread() As Integer
        Dim nb As Integer = 0
        For Each node As TreeNode In Nodes
            nb += getNbUnread(node)
        Next
        Return nb
    End Function

    Public Function getNbUnread(ByVal node As TreeNode) As Integer
        Return node.Tag.GetNbUnreadItems
    End Function

    Public Function findFeedByIdInTreeview(ByVal id As Integer) As TreeNode
        Return findFeed(Nodes, id, Nothing)
    End Function

    ' Finds a feed by url when url is given, else by id.
    Private Function findFeed(ByVal nodes As TreeNodeCollection, ByVal id As Integer, ByVal url As String) As TreeNode
        For Each node As TreeNode In nodes
            If isFeed(node) AndAlso (url Is Nothing AndAlso node.Tag.GetId = id OrElse url IsNot Nothing AndAlso String.Compare(node.Tag.GetUrl, url, True) = 0) Then Return node
            Dim found As TreeNode = findFeed(node.Nodes, id, url)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Function findFolderByTitleInTreeview(ByVal title As String) As TreeNode
        For Each node As TreeNode In Nodes(0).Nodes
            If isFolder(node) AndAlso String.Compare(node.Tag.GetTitle, title, True) = 0 Then Return node
        Next
        If isMyFeeds(title) Then Return Nodes(0)
        Return Nothing
    End Function

    ' Adds n to the node's count and to every folder above it, and redraws them.
    Public Sub addUnread(ByVal node As TreeNode, ByVal n As Integer)
        ' The feed updates call this from their own thread: the nodes change on the tree's thread.
        If InvokeRequired Then
            Invoke(New Action(Of TreeNode, Integer)(AddressOf addUnread), node, n)
            Exit Sub
        End If
        While node IsNot Nothing
            node.Tag.setNbUnreadItems(Math.Max(0, node.Tag.GetNbUnreadItems + n))
            updateTitle(node)
            node = node.Parent
        End While
    End Sub

    Public Sub addUnread(ByVal feedId As Integer, ByVal n As Integer)
        addUnread(findFeedByIdInTreeview(feedId), n)
    End Sub

    Public Sub removeUnread(ByVal node As TreeNode, ByVal n As Integer)
        addUnread(node, -n)
    End Sub

    ' Zeroes the counts of the feeds in nodes (the caller marks them read in the database).
    Public Sub removeUnreadFolder(ByVal nodes As TreeNodeCollection)
        For Each node As TreeNode In nodes
            If isFeed(node) Then removeUnread(node, getNbUnread(node))
        Next
    End Sub

    Public Sub MarkAllNewsAsRead(ByVal node As TreeNode)
        Dim connection As New OleDbConnection
        connection.ConnectionString = _callerForm.connectionString
        Dim command As New OleDbCommand("UPDATE items SET itemRead=True WHERE feed=?", connection)
        command.Parameters.AddWithValue("@feed", node.Tag.GetId)
        connection.Open()
        Try
            command.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try
        removeUnread(node, getNbUnread(node))
    End Sub

    ' Marks read, in the database and the tree, the news of the feeds in the folders under node
    ' ("Mark all read" on My feeds, which then does the feeds at its root itself).
    Public Sub MarkAllFeedsAsRead(ByVal node As TreeNode)
        For Each child As TreeNode In node.Nodes
            If isFolder(child) Then
                For Each feed As TreeNode In child.Nodes
                    If getNbUnread(feed) > 0 Then MarkAllNewsAsRead(feed)
                Next
            End If
        Next
    End Sub

    Public Function isFeed(ByVal node As TreeNode) As Boolean
        Return node IsNot Nothing AndAlso TypeOf node.Tag Is Feed
    End Function

    Public Function isFolder(ByVal node As TreeNode) As Boolean
        Return node IsNot Nothing AndAlso TypeOf node.Tag Is Folder AndAlso Not isProtectedNews(node)
    End Function

    Public Function isMyFeeds(ByVal node As TreeNode) As Boolean
        Return node IsNot Nothing AndAlso TypeOf node.Tag Is Folder AndAlso node.Tag.GetId = 0
    End Function

    Public Function isMyFeeds(ByVal title As String) As Boolean
        Return String.Compare(title, Nodes(0).Tag.GetTitle, True) = 0
    End Function

    Public Function isRSSXpress(ByVal node As TreeNode) As Boolean
        Return isFeed(node) AndAlso node.Tag.GetId = -1
    End Function

    Public Function isProtectedNews(ByVal node As TreeNode) As Boolean
        Return node IsNot Nothing AndAlso TypeOf node.Tag Is Folder AndAlso node.Tag.GetId = -1
    End Function

    ' 0 = no feed refreshed automatically, 2 = all of them, 1 = some.
    Public Function getFolderAutorefresh(ByVal node As TreeNode) As Integer
        Dim nb As Integer = 0, nbAuto As Integer = 0
        For Each child As TreeNode In node.Nodes
            If isFeed(child) Then
                nb += 1
                If child.Tag.getAutorefresh Then nbAuto += 1
            End If
        Next
        If nbAuto = 0 Then Return 0
        If nbAuto = nb Then Return 2
        Return 1
    End Function

    Public Function getFolderName(ByVal node As TreeNode) As String
        Return node.Tag.GetTitle
    End Function

    Public Function getFolderName(ByVal folderId As Integer) As String
        If folderId = 0 Then Return Nodes(0).Tag.GetTitle
        For Each node As TreeNode In Nodes(0).Nodes
            If isFolder(node) AndAlso node.Tag.GetId = folderId Then Return node.Tag.GetTitle
        Next
        Return ""
    End Function

    Public Function getIdFolder(ByVal title As String) As Integer
        Dim node As TreeNode = findFolderByTitleInTreeview(title)
        If node Is Nothing Then Return -1
        Return node.Tag.GetId
    End Function

    ' Id of the folder already holding a feed with this url, -1 if none.
    Public Function SearchFeedFolder(ByVal url As String) As Integer
        Dim node As TreeNode = findFeed(Nodes(0).Nodes, 0, url)
        If node Is Nothing Then Return -1
        Return node.Parent.Tag.GetId
    End Function

    Public Function FolderAlreadyExist(ByVal title As String) As Boolean
        Return findFolderByTitleInTreeview(title) IsNot Nothing
    End Function

    Public Sub updateTitle(ByVal node As TreeNode)
        Dim nb As Integer = getNbUnread(node)
        If nb > 0 AndAlso Not isMyFeeds(node) Then
            node.Text = node.Tag.GetTitle & " (" & nb & ")"
        Else
            node.Text = node.Tag.GetTitle
        End If
        node.NodeFont = New Font(Font, If(nb > 0, FontStyle.Bold, FontStyle.Regular))
    End Sub

    ' After a feed moved to another folder: recounts the folders and redraws the feed.
    Public Sub updateTitle(ByVal feedId As Integer)
        recount(Nodes(0))
        Dim node As TreeNode = findFeedByIdInTreeview(feedId)
        If node IsNot Nothing Then updateTitle(node)
    End Sub

End Class
