Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Net
Imports System.Windows.Forms
Imports Microsoft.mshtml
Imports RSS
Imports Atom10
Imports System.Threading
Imports GaltaLor.SyndicationFormats.OPMLDirectories
Imports System.Management
Imports System.Data.OleDb


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private thread_displayNewsInListview As System.Threading.Thread

    Private Sub ListviewMenuCopyURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListviewMenuCopyURL.Click
        Dim cmd As Object
        Dim connexionListe As New OleDb.OleDbConnection
        connexionListe.ConnectionString = connectionString

        cmd = New OleDb.OleDbCommand("SELECT * FROM items where id=" & CInt(ListView1.SelectedItems(0).Tag).ToString, connexionListe)
        Dim rstnews As OleDb.OleDbDataReader = Nothing

        Try
            connexionListe.Open()
            rstnews = cmd.ExecuteReader
            rstnews.Read()
            Clipboard.SetDataObject(rstnews.Item("link").ToString)
        Finally
            rstnews.Close()
            connexionListe.Close()
        End Try

    End Sub

    Public Function itemRead(ByVal item As ListViewItem)
        If item.Font.Bold = True Then
            Return False
        Else
            Return True
        End If
    End Function

    Sub MarkAllFolderAsReadDB(ByVal idFolder As Object)
        Dim connexion As New OleDb.OleDbConnection
        connexion.ConnectionString = connectionString

        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("UPDATE items,feeds set items.itemRead=True WHERE items.feed = feeds.id AND feeds.folder=" & CInt(idFolder).ToString, connexion)
        connexion.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            connexion.Close()
        End Try

        Me.updateNotifyIconTitle()
    End Sub

    Public Sub MarkAsRead(ByRef item As ListViewItem)
        If item.Font.Bold = True Then

            item.Font = New Font(item.Font, FontStyle.Regular)

            'mise a jour dans la DB de l'item'
            Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("UPDATE items set itemRead=True WHERE id=" & +item.Tag, connection)
            Try
                connection.Open()
                cmd.ExecuteNonQuery()
            Finally
                connection.Close()
            End Try


            'Déplacement de l'item dans le feed treeview (temp unread folder) + mise a jour du compteur d'unread de tous les dossiers/ssdossier parents'
            cmd = New OleDb.OleDbCommand("SELECT * from items WHERE id=" & +item.Tag, connection)
            Dim feedId As Integer
            Dim dataReader As OleDb.OleDbDataReader
            Try
                connection.Open()
                dataReader = cmd.ExecuteReader()
                dataReader.Read()
                feedId = CInt(dataReader("feed"))
            Finally
                connection.Close()
            End Try


            TreeView1.removeUnread(TreeView1.findFeedByIdInTreeview(feedId), 1)

            Me.updateNotifyIconTitle()
        End If
    End Sub

    ''' <summary>Mark as Read selected item in de listview</summary>

    Sub MarkAsReadSelectedItems()
        Dim cmd As OleDb.OleDbCommand
        Dim item As ListViewItem
        Dim tmpStrQueryWhere As String = "", chainesWhere(1) As String, j, k As Integer
        j = 0
        Dim i As Integer = 0
        For Each item In ListView1.SelectedItems
            If item.Font.Bold = True Then


                item.Font = New Font(item.Font, FontStyle.Regular)
                i = i + 1

                If tmpStrQueryWhere = "" Then
                    tmpStrQueryWhere = "id=" & CInt(item.Tag)
                Else
                    tmpStrQueryWhere = tmpStrQueryWhere & " OR id=" & CInt(item.Tag)
                End If

                If i = 10 Then
                    i = 0
                    chainesWhere(j) = tmpStrQueryWhere
                    tmpStrQueryWhere = ""
                    j = j + 1
                    If j > 1 Then ReDim Preserve chainesWhere(j)
                End If

            End If
        Next

        If tmpStrQueryWhere <> "" Then
            chainesWhere(j) = tmpStrQueryWhere
            j = j + 1
        End If

        If j > 0 Then
            For k = 0 To j - 1
                cmd = New OleDb.OleDbCommand("SELECT * from items WHERE " & chainesWhere(k), connection)
                Dim dataReader As OleDb.OleDbDataReader
                Try
                    connection.Open()
                    dataReader = cmd.ExecuteReader()

                    While dataReader.Read()
                        TreeView1.removeUnread(TreeView1.findFeedByIdInTreeview(CInt(dataReader("feed"))), 1)
                    End While

                Finally
                    connection.Close()
                End Try

                cmd = New OleDb.OleDbCommand("UPDATE items set itemRead=True WHERE " & chainesWhere(k), connection)
                connection.Open()
                Try
                    cmd.ExecuteNonQuery()
                Finally
                    connection.Close()
                End Try
            Next
            Me.updateNotifyIconTitle()
        End If
    End Sub

    Public Sub MarkAsUnread(ByRef item As ListViewItem)
        If item.Font.Bold = False Then

            item.Font = New Font(item.Font, FontStyle.Bold)

            'mise a jour dans la DB de l'item'
            Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("UPDATE items set itemRead=False WHERE id=" & +item.Tag, connection)
            connection.Open()
            Try
                cmd.ExecuteNonQuery()
            Finally
                connection.Close()
            End Try

            'Déplacement de l'item dans le feed treeview (temp unread folder) + mise a jour du compteur d'unread de tous les dossiers/ssdossier parents'
            cmd = New OleDb.OleDbCommand("SELECT * from items WHERE id=" & +item.Tag, connection)
            Dim feedId As Integer
            Dim dataReader As OleDb.OleDbDataReader
            Try
                connection.Open()
                dataReader = cmd.ExecuteReader()
                dataReader.Read()
                feedId = CInt(dataReader("feed"))
            Finally
                connection.Close()
            End Try
            TreeView1.addUnread(TreeView1.findFeedByIdInTreeview(feedId), 1)

            Me.updateNotifyIconTitle()

        End If
    End Sub

    ''' <summary>Mark as Unread selected item in de listview</summary>

    Sub MarkAsUnreadSelectedItems()
        Dim cmd As OleDb.OleDbCommand
        Dim item As ListViewItem
        Dim tmpStrQueryWhere As String = "", chainesWhere(1) As String, j, k As Integer
        j = 0
        Dim i As Integer = 0
        For Each item In ListView1.SelectedItems
            If item.Font.Bold = False Then


                item.Font = New Font(item.Font, FontStyle.Bold)
                i = i + 1

                If tmpStrQueryWhere = "" Then
                    tmpStrQueryWhere = "id=" & CInt(item.Tag)
                Else
                    tmpStrQueryWhere = tmpStrQueryWhere & " OR id=" & CInt(item.Tag)
                End If

                If i = 10 Then
                    i = 0
                    chainesWhere(j) = tmpStrQueryWhere
                    tmpStrQueryWhere = ""
                    j = j + 1
                    If j > 1 Then ReDim Preserve chainesWhere(j)
                End If
            End If
        Next

        If tmpStrQueryWhere <> "" Then
            chainesWhere(j) = tmpStrQueryWhere
            j = j + 1
        End If

        If j > 0 Then
            For k = 0 To j - 1
                cmd = New OleDb.OleDbCommand("SELECT * from items WHERE " & chainesWhere(k), connection)
                Dim dataReader As OleDb.OleDbDataReader
                Try
                    connection.Open()
                    dataReader = cmd.ExecuteReader()

                    While dataReader.Read()
                        TreeView1.addUnread(TreeView1.findFeedByIdInTreeview(CInt(dataReader("feed"))), 1)
                    End While
                Finally
                    connection.Close()
                End Try

                cmd = New OleDb.OleDbCommand("UPDATE items set itemRead=False WHERE " & chainesWhere(k), connection)
                connection.Open()
                Try
                    cmd.ExecuteNonQuery()
                Finally
                    connection.Close()
                End Try
            Next
            Me.updateNotifyIconTitle()
        End If
    End Sub

    Private Sub deleteSelectedNews()
        Dim tmpStrQueryWhere As String = "", chainesWhere(1) As String, isProtectedNews As Boolean = False
        Dim i As Integer = 0
        Dim j As Integer = 0

        Dim item As ListViewItem
        For Each item In ListView1.SelectedItems
            If item.ImageIndex = 0 Then
                isProtectedNews = True
            Else

                'décrementation des unread
                If item.Font.Bold = True Then
                    Dim cmd As OleDb.OleDbCommand
                    cmd = New OleDb.OleDbCommand("SELECT * from items WHERE id=" & +item.Tag, connection)
                    Dim dataReader As OleDb.OleDbDataReader
                    Dim feedId As Integer
                    Try
                        connection.Open()
                        dataReader = cmd.ExecuteReader()
                        dataReader.Read()
                        feedId = CInt(dataReader("feed"))
                    Finally
                        connection.Close()
                    End Try
                    TreeView1.removeUnread(TreeView1.findFeedByIdInTreeview(feedId), 1)
                End If

                'creation de la requete de suppression multiple

                i = i + 1

                If tmpStrQueryWhere = "" Then
                    tmpStrQueryWhere = "id=" & CInt(item.Tag).ToString
                Else
                    tmpStrQueryWhere = tmpStrQueryWhere & " OR id=" & CInt(item.Tag).ToString
                End If


                item.Remove()

                If i = 10 Then
                    i = 0
                    chainesWhere(j) = tmpStrQueryWhere
                    tmpStrQueryWhere = ""
                    j = j + 1
                    If j > 1 Then ReDim Preserve chainesWhere(j)
                End If

            End If
        Next

        If tmpStrQueryWhere <> "" Then
            chainesWhere(j) = tmpStrQueryWhere
            j = j + 1
        End If

        Dim k As Integer
        If j > 0 Then

            For k = 0 To j - 1
                Dim cmd As OleDb.OleDbCommand
                cmd = New OleDb.OleDbCommand("UPDATE items set itemDeleted=True WHERE protected = False AND (" & chainesWhere(k) & ")", connection)
                connection.Open()
                Try
                    cmd.ExecuteNonQuery()
                Finally
                    connection.Close()
                End Try
            Next

        End If

        Me.BlankPageBrowser()

        If isProtectedNews = True Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "ImpossibleToDeleteProtectedNews"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ProtectNews(ByVal idNews As Integer)
        Dim item As ListViewItem
        For Each item In ListView1.Items
            If idNews = item.Tag Then
                item.ImageIndex = 0
                Exit For
            End If
        Next
        Dim cmd = New OleDb.OleDbCommand("UPDATE items set protected=True WHERE id=" & idNews.ToString, connection)
        connection.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try

        TreeView1.addProtectedNode()
    End Sub

    Private Sub ProtectSelectedNews()

        Dim tmpStrQueryWhere As String = ""
        Dim item As ListViewItem
        For Each item In ListView1.SelectedItems


            If tmpStrQueryWhere = "" Then
                tmpStrQueryWhere = "id=" & CInt(item.Tag).ToString
            Else
                tmpStrQueryWhere = tmpStrQueryWhere & " OR id=" & CInt(item.Tag).ToString
            End If

            item.ImageIndex = 0

        Next

        Dim cmd = New OleDb.OleDbCommand("UPDATE items set protected=True WHERE " & tmpStrQueryWhere, connection)
        connection.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try

        TreeView1.addProtectedNode()

    End Sub

    Private Sub UnprotectSelectedNews()

        Dim tmpStrQueryWhere As String = ""
        Dim item As ListViewItem
        For Each item In ListView1.SelectedItems

            If tmpStrQueryWhere = "" Then
                tmpStrQueryWhere = "id=" & CInt(item.Tag).ToString
            Else
                tmpStrQueryWhere = tmpStrQueryWhere & " OR id=" & CInt(item.Tag).ToString
            End If

            item.ImageIndex = -1

        Next

        Me.ListView1.Refresh()

        Dim cmd = New OleDb.OleDbCommand("UPDATE items set protected=False WHERE " & tmpStrQueryWhere, connection)
        connection.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            connection.Close()
        End Try

        If Me.nbProtectedNews = 0 Then TreeView1.removeProtectedNode()

    End Sub

    Private Sub ListviewUnselectItems()
        Dim item As ListViewItem
        For Each item In ListView1.SelectedItems
            item.Selected = False
        Next
    End Sub

    Private Sub InitTreeview()

        Me.TreeView1 = New RSStreeview(Me)
        Me.TabPage1.Controls.Add(Me.TreeView1)
        Me.TreeView1.AllowDrop = True

        Me.TreeView1.ContextMenu = Me.TreeviewFeedContextMenu
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TreeView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageList = Me.arborescence
        Me.TreeView1.Indent = 19
        Me.TreeView1.ItemHeight = 16
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(216, 283)
        Me.TreeView1.Sorted = True
        Me.TreeView1.TabIndex = 7
    End Sub

    Private Sub TreeView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.Click
        Me.modifIconDefault()

        TimerMarkRead.Stop()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If Not thread_displayNewsInListview Is Nothing Then
            thread_displayNewsInListview.Join()
        End If

        Me.ListView1.Items.Clear()

        Dim displayFeedNews As New DisplayFeedNews(Me, TreeView1.SelectedNode)
        thread_displayNewsInListview = New System.Threading.Thread(AddressOf displayFeedNews.displayNewsInListview)
        thread_displayNewsInListview.Start()

    End Sub

    Sub setFavicon(ByVal node As TreeNode, ByVal file As String)
        Dim oldImage As Integer = node.ImageIndex

        Dim iconImg As Image = Image.FromFile(Application.StartupPath & "\temp\feedsIcons\" & node.Tag.getId & ".ico")

        arborescence.Images.Add(iconImg)
        iconImg.Dispose()

        node.ImageIndex = arborescence.Images.Count - 1
        node.SelectedImageIndex = arborescence.Images.Count - 1

        If oldImage <> 1 Then
            arborescence.Images.RemoveAt(oldImage)
            TreeView1.reduceImageIndex(TreeView1.Nodes(0), oldImage)
        End If

    End Sub

    Private Sub searchFavicon(ByVal node As TreeNode)
        Try

            Dim requeteIco As WebRequest = WebRequest.Create(node.Tag.GetWebsiteUrl + "favicon.ico")
            requeteIco.Timeout = 10000
            Dim reponseIco As WebResponse

            reponseIco = requeteIco.GetResponse()
            Dim Reader As Stream = reponseIco.GetResponseStream()

            Dim obj As FileStream = File.Create(Application.StartupPath & "\temp\feedsIcons\" & node.Tag.getId & ".ico")

            Try
                Do
                    obj.WriteByte(CByte(Reader.ReadByte()))
                Loop
            Catch ex As OverflowException
            End Try

            obj.Close()

            setFavicon(node, Application.StartupPath & "\temp\feedsIcons\" & node.Tag.getId & ".ico")

            node.Tag.setUpdated(True)
        Catch e As System.Net.WebException
            Try
                Dim mydomain() As String = node.Tag.GetWebsiteUrl.ToString.Split("/"c)
                Dim tmpurl As String

                If mydomain(0) = "http:" Then
                    tmpurl = "http://" & mydomain(2) & "/" & "favicon.ico"
                Else
                    tmpurl = "http://" & mydomain(0) & "/" & "favicon.ico"
                End If

                If tmpurl <> node.Tag.GetWebsiteUrl + "favicon.ico" Then

                    Dim requeteIco As WebRequest = WebRequest.Create(tmpurl)
                    requeteIco.Timeout = 10000
                    Dim reponseIco As WebResponse

                    reponseIco = requeteIco.GetResponse()
                    Dim Reader As Stream = reponseIco.GetResponseStream()

                    Dim obj As FileStream = File.Create(Application.StartupPath & "\temp\feedsIcons\" & node.Tag.getId & ".ico")

                    Try
                        Do
                            obj.WriteByte(CByte(Reader.ReadByte()))
                        Loop
                    Catch ex As OverflowException
                    End Try

                    obj.Close()

                    setFavicon(node, Application.StartupPath & "\temp\feedsIcons\" & node.Tag.getId & ".ico")

                    node.Tag.setUpdated(True)
                End If
            Catch e1 As System.Net.WebException
            Catch ex As Exception
                Console.WriteLine(node.Tag.GetWebsiteUrl + "favicon.ico" + " - " + ex.GetType.ToString)
            End Try
        Catch ex As Exception
            Console.WriteLine(node.Tag.GetWebsiteUrl + "favicon.ico" + " - " + ex.GetType.ToString)
        End Try
    End Sub

    Private Function nbProtectedNews() As Integer
        Dim connexion As New OleDb.OleDbConnection
        connexion.ConnectionString = connectionString

        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT count(*) as nb FROM items WHERE protected=True", connexion)

        Dim nb As Integer
        Dim dtreader As OleDb.OleDbDataReader = Nothing

        Try
            connexion.Open()
            dtreader = cmd.ExecuteReader
            dtreader.Read()

            nb = CInt(dtreader.Item("nb"))

        Finally
            dtreader.Close()
            connexion.Close()
        End Try

        Return nb
    End Function

    Private Sub TreeView1_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        If e.Node Is TreeView1.Nodes(0) Then
            e.Cancel = True
        End If

    End Sub

    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        'on met un menu contextuel null par défaut dans le listview pour ne pas avoir celui du listview
        Me.ListView1.ContextMenu = Nothing

        Dim noeudSelectionne As TreeNode
        noeudSelectionne = TreeView1.GetNodeAt(New Point(e.X, e.Y))

        If noeudSelectionne Is Nothing OrElse Me.TreeView1.isRSSXpress(noeudSelectionne) = True Then
            'on met un menu contextuel null par défaut pour ne pas faire apparaitre celui du treeview s'il y une erreur ou que l'utilisateur a cliqué dans un zone vide'
            Me.TreeView1.ContextMenu = Nothing
        Else
            If noeudSelectionne.Bounds.Contains(New Point(e.X, e.Y)) Then
                If e.Button = MouseButtons.Right Then
                    'on selection le noeud pour le menu contextuel ne porte pas a confusion
                    Me.TreeView1.SelectedNode = noeudSelectionne
                End If

                If TreeView1.isMyFeeds(noeudSelectionne) = True Then
                    'affiche le menu contextuel propre au flux
                    Me.TreeView1.ContextMenu = Me.MyFeedsContextMenu
                ElseIf noeudSelectionne.Tag.GetType.Name = "Folder" Then
                    'affiche le menu contextuel propre au dossier
                    Me.TreeView1.ContextMenu = Me.TreeviewFolderContextMenu
                ElseIf noeudSelectionne.Tag.GetType.Name = "Feed" Then
                    'affiche le menu contextuel propre au flux
                    Me.TreeView1.ContextMenu = Me.TreeviewFeedContextMenu
                End If

                'ouverture du flux dans nav expl' ou nouvel onglet en double cliquant sur le flux
                If e.Clicks = 2 AndAlso Me.TreeView1.isFeed(noeudSelectionne) = True Then
                    If CBool(optionsINI.ReadString("Advanced", "openInDefaultBrowser")) = True Then
                        Call openFeedWebsiteDefaultBrowser(CType(noeudSelectionne.Tag, Feed))
                    Else
                        Call openFeedWebsiteOnglet(CType(noeudSelectionne.Tag, Feed))
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.toolbarRename()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Me.toolbarDelete()
    End Sub

End Class
