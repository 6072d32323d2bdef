' A two-page dialog that subscribes to a new feed and adds it to both the caller form's database
' and its tree. init resets the dialog and fills the folder list from the caller's tree. Next
' loads the typed address as Atom and, if that throws, as RSS, then prefills title and description
' and switches to the second page. Done validates the input and checks for duplicates. It then
' inserts a folder row when needed and the feed row, reads the row back to build a Feed for a new
' tree node, closes the dialog and asks the caller to refresh that feed. Done relies on the feed
' fields left by the last successful Next. The caller's shared connection is opened and closed
' around every query.
Imports System.Data.OleDb
Imports System.Net
Imports System.Web
Imports System.Windows.Forms

Public Class newFeed


    ''' <summary>
    ''' Parsed feed from the last successful Next; only one of feed_rss and feed_atom applies, and
    ''' feed_is_atom says which.
    ''' </summary>
    Private feed_rss As Rss.RssFeed
    Private feed_atom As Atom.Core.AtomFeed
    ''' <summary>
    ''' Done reads this flag to decide where the website link and image come from.
    ''' </summary>
    Private feed_is_atom As Boolean
    ''' <summary>
    ''' The main form that opened this dialog; it supplies the tree, the database connection and the
    ''' icon.
    ''' </summary>
    Protected ReadOnly Property callerForm() As Form1
        Get
            Return _callerForm
        End Get
    End Property

    ''' <summary>
    ''' Field initializers run in declaration order, so optionsINI already exists when langueINI
    ''' builds its path from the language setting; a setting X gives lang\X.lng under the startup
    ''' folder.
    ''' </summary>
    Private optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
    Private langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")

    Dim _callerForm As Form1
    ''' <summary>
    ''' The caller is stored before InitializeComponent, but the dialog only gets its captions and
    ''' folder list when init is called.
    ''' </summary>
    Public Sub New(ByVal callerForm As Form1)
        _callerForm = callerForm

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads every caption from the NewFeed and General sections of the language file; init calls
    ''' it on each reuse so the text follows the current language setting.
    ''' </summary>
    Private Sub updateLanguage()
        'Label
        UrlBox.Text = langueINI.ReadString("NewFeed", "URL")
        Label2.Text = langueINI.ReadString("NewFeed", "FeedURL")

        'CancelFeed
        CancelFeedButton.Text = langueINI.ReadString("General", "Cancel")
        'Next
        NextButton.Text = langueINI.ReadString("General", "Next")
        'New folder
        NewFolderRadio.Text = langueINI.ReadString("NewFeed", "NewFolder")
        'Existing folder
        ExistingFolderRadio.Text = langueINI.ReadString("NewFeed", "ExistingFolder")
        'Previous
        PreviousButton.Text = langueINI.ReadString("General", "Previous")
        'Description
        DescriptionLabel.Text = langueINI.ReadString("NewFeed", "Description")
        'Title
        TitleLabel.Text = langueINI.ReadString("NewFeed", "Title")
        'Folder
        FolderLabel.Text = langueINI.ReadString("NewFeed", "Folder")
        'Done
        DoneButton.Text = langueINI.ReadString("General", "Done")


        Me.Text = langueINI.ReadString("NewFeed", "NewFeed")
    End Sub

    ''' <summary>
    ''' Prepares the dialog for reuse: it clears the folder list and new-folder text, defaults to
    ''' existing-folder mode with the root selected, and shows the URL page.
    ''' </summary>
    Public Sub init()
        updateLanguage()
        Me.Icon = callerForm.Icon
        ' Removes the first item repeatedly until the list is empty.
        While FoldersBox.Items.Count <> 0
            FoldersBox.Items.RemoveAt(0)
        End While
        NewFolderTextBox.Text = ""
        ' Only direct children of the root that isFolder accepts are listed; deeper nodes are not
        ' visited.
        For Each node As TreeNode In callerForm.TreeView1.Nodes(0).Nodes
            If callerForm.TreeView1.isFolder(node) Then
                FoldersBox.Items.AddRange(New Object() {callerForm.TreeView1.getFolderName(node)})
            End If
        Next
        ' The root's own text is added last and preselected, so by default the feed goes straight
        ' under the root.
        FoldersBox.Items.AddRange(New Object() {callerForm.TreeView1.Nodes(0).Text})
        FoldersBox.SelectedItem = callerForm.TreeView1.Nodes(0).Text
        ' The enabled states are set here as well, because the radio handlers only run when the
        ' checked state actually changes.
        ExistingFolderRadio.Checked = True
        FoldersBox.Enabled = True
        NewFolderTextBox.Enabled = False

        PageDescription.Visible = False
        PageURL.Visible = True
    End Sub

    ''' <summary>
    ''' Tries Atom first and then RSS, with the same proxy settings from the Connection section; the
    ''' description page is shown only when one load succeeds.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Try
            If optionsINI.ReadString("Connection", "useProxy") Then
                Dim request As WebRequest = WebRequest.Create(UrlBox.Text)
                ' The configured proxy address is turned into a host name by reverse DNS before
                ' WebProxy is built with the parsed port; a bad address or a non-numeric port
                ' throws and drops into the RSS attempt.
                Dim ipHost As System.Net.IPHostEntry = System.Net.Dns.GetHostByAddress(optionsINI.ReadString("Connection", "proxyAddress"))
                request.Proxy = New WebProxy(ipHost.HostName, Integer.Parse(optionsINI.ReadString("Connection", "proxyPort")))
                feed_atom = Atom.Core.AtomFeed.Load(request)
            Else
                feed_atom = Atom.Core.AtomFeed.Load(UrlBox.Text)
            End If
            'Autofill
            TitleBox.Text = HttpUtility.HtmlDecode(feed_atom.Title.Content)
            DescriptionBox.Text = HttpUtility.HtmlDecode(feed_atom.Tagline.Content)
            ' The page switch comes after both boxes are filled, so a failure while reading the
            ' title or tagline leaves the URL page showing.
            PageURL.Visible = False
            PageDescription.Visible = True
            feed_is_atom = True
        Catch ex As Exception
            Try
                If Not CBool(optionsINI.ReadString("Connection", "useProxy")) Then
                    feed_rss = Rss.RssFeed.Read(UrlBox.Text)
                Else
                    Dim proxyHost As System.Net.IPHostEntry = System.Net.Dns.GetHostByAddress(optionsINI.ReadString("Connection", "proxyAddress"))
                    feed_rss = Rss.RssFeed.Read(UrlBox.Text, New WebProxy(proxyHost.HostName, Integer.Parse(optionsINI.ReadString("Connection", "proxyPort"))))
                End If
                'Autofill
                TitleBox.Text = HttpUtility.HtmlDecode(feed_rss.Channels(0).Title)
                DescriptionBox.Text = HttpUtility.HtmlDecode(feed_rss.Channels(0).Description)
                PageURL.Visible = False
                PageDescription.Visible = True
                feed_is_atom = False
            Catch ex1 As Exception
                ' The same message covers both failures, because only the RSS error reaches this
                ' point.
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "URLConnectionProxyIssue"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try

    End Sub

    Private Sub DoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneButton.Click
        ' VB's Or does not short-circuit, so every part is evaluated. An index of -1 means nothing
        ' is selected, which only matters in existing-folder mode.
        If TitleBox.Text = "" Or UrlBox.Text = "" Or (ExistingFolderRadio.Checked And (FoldersBox.SelectedIndex = -1)) Or (NewFolderRadio.Checked And NewFolderTextBox.Text = "") Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "PleaseFillAllTheFields"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Dim feedsAlready As Boolean = False
            ' A result of 0 or more is taken as the id of the folder that already holds this URL
            ' and is shown in the warning; a negative result means no match.
            Dim idDuplicate As Integer = callerForm.TreeView1.SearchFeedFolder(UrlBox.Text)
            If idDuplicate >= 0 Then
                feedsAlready = True
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "YouHaveAlreadyThisFeedInTheFolder") & " " & callerForm.TreeView1.getFolderName(idDuplicate), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Each check sets its own flag and shows its own warning, so several warnings can
            ' appear before the insert is skipped.
            Dim titleAlreadyExists As Boolean = False
            Dim folderAlreadyExists As Boolean = False
            If NewFolderRadio.Checked Then
                If callerForm.TreeView1.FolderAlreadyExist(NewFolderTextBox.Text) Then
                    folderAlreadyExists = True
                    MessageBox.Show(langueINI.ReadString("MsgboxMessage", "YouHaveAlreadyAFolderWithThisName"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                ' Create a DbCOmmand
                Dim command As OleDbCommand = New OleDbCommand( _
                      "SELECT count(*) as nb FROM feeds WHERE title=@title AND folder=" & callerForm.TreeView1.getIdFolder(FoldersBox.SelectedItem.ToString()).ToString(), callerForm.connection)
                command.Parameters.Add("@title", TitleBox.Text)
                ' Open Connection
                callerForm.connection.Open()
                Try
                    Dim reader As OleDbDataReader = command.ExecuteReader
                    reader.Read()
                    ' A count above zero means that folder already has a feed with this title.
                    If reader("nb") > 0 Then
                        titleAlreadyExists = True
                        MessageBox.Show(langueINI.ReadString("MsgboxMessage", "ThisNameAlreadyExistsPleaseChooseAnotherOne"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Finally
                    ' The Finally closes the shared connection even when the read throws.
                    callerForm.connection.Close()
                End Try
            End If
            If Not feedsAlready AndAlso Not folderAlreadyExists AndAlso Not titleAlreadyExists Then
                Dim command As OleDbCommand
                Dim targetFolder As Folder
                Dim feed_url As String
                ' For Atom, the last link with rel alternate becomes the website URL; with no such
                ' link feed_url stays Nothing and is stored as an empty string.
                If feed_is_atom Then
                    For Each link As Atom.Core.AtomLink In feed_atom.Links
                        If link.Rel = Atom.Core.Relationship.Alternate Then
                            feed_url = link.HRef.ToString()
                        End If
                    Next
                Else
                    feed_url = feed_rss.Channels(0).Link.ToString()
                End If
                Dim feed_image As String
                ' Atom feeds never store an image; RSS uses the first channel's image URL when the
                ' channel has one.
                If feed_is_atom OrElse feed_rss.Channels(0).Image Is Nothing Then
                    feed_image = ""
                Else
                    feed_image = feed_rss.Channels(0).Image.Url.ToString()
                End If

                ' New-folder path: the folder row is inserted first, its id is read back by name,
                ' and then the feed row is inserted under that id.
                If NewFolderRadio.Checked Then
                    'Creating folder
                    command = New OleDbCommand("INSERT INTO folders(folderName) VALUES(@folder)", callerForm.connection)
                    command.Parameters.Add("@folder", NewFolderTextBox.Text)
                    Try
                        callerForm.connection.Open()
                        command.ExecuteNonQuery()
                    Finally
                        callerForm.connection.Close()
                    End Try
                    'Getting ID of the newly created folder
                    command = New OleDbCommand("SELECT * FROM folders WHERE folderName=@folder", callerForm.connection)
                    command.Parameters.Add("@folder", NewFolderTextBox.Text)
                    Dim reader As OleDbDataReader
                    Try
                        callerForm.connection.Open()
                        reader = command.ExecuteReader
                        reader.Read()
                        targetFolder = New Folder(reader("id"), NewFolderTextBox.Text)
                    Finally
                        callerForm.connection.Close()
                    End Try
                    'Creating feed
                    command = New OleDbCommand("INSERT INTO feeds(folder,title,description,url,imageUrl,websiteUrl,autorefresh) VALUES(@folder,@title,@description,@url,@imageUrl,@websiteUrl,True)", callerForm.connection)
                    ' The folder id is bound as its string form.
                    command.Parameters.Add("@folder", targetFolder.GetId().ToString())
                    command.Parameters.Add("@title", TitleBox.Text)
                    command.Parameters.Add("@description", DescriptionBox.Text)
                    command.Parameters.Add("@url", UrlBox.Text)
                    ' If(x, "") stores an empty string whenever the value is Nothing.
                    command.Parameters.Add("@imageUrl", If(feed_image, ""))
                    command.Parameters.Add("@websiteUrl", If(feed_url, ""))
                    Try
                        callerForm.connection.Open()
                        command.ExecuteNonQuery()
                    Finally
                        callerForm.connection.Close()
                    End Try
                Else
                    ' Existing-folder path: the folder id comes from the tree's lookup of the
                    ' selected name.
                    command = New OleDbCommand("INSERT INTO feeds(folder,title,description,url,imageUrl,websiteUrl,autorefresh) VALUES(@folder,@title,@description,@url,@imageUrl,@websiteUrl,True)", callerForm.connection)
                    command.Parameters.Add("@folder", callerForm.TreeView1.getIdFolder(FoldersBox.SelectedItem.ToString()).ToString())
                    command.Parameters.Add("@title", TitleBox.Text)
                    command.Parameters.Add("@description", DescriptionBox.Text)
                    command.Parameters.Add("@url", UrlBox.Text)
                    command.Parameters.Add("@imageUrl", If(feed_image, ""))
                    command.Parameters.Add("@websiteUrl", If(feed_url, ""))
                    ' targetFolder is built from the same lookup, so the node code below can find
                    ' the folder by its title.
                    targetFolder = New Folder(callerForm.TreeView1.getIdFolder(FoldersBox.SelectedItem.ToString()), FoldersBox.SelectedItem.ToString())
                    callerForm.connection.Open()
                    Try
                        command.ExecuteNonQuery()
                    Finally
                        callerForm.connection.Close()
                    End Try
                End If


                'Creating node
                If NewFolderRadio.Checked Then
                    ' The new folder node goes directly under the root and carries its Folder
                    ' object in Tag.
                    Dim newFolderNode As TreeNode
                    'Creating Folder

                    newFolderNode = callerForm.TreeView1.Nodes(0).Nodes.Add(NewFolderTextBox.Text)
                    newFolderNode.Tag = targetFolder
                    newFolderNode.NodeFont = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Regular)
                    newFolderNode = Nothing
                    callerForm.TreeView1.Nodes(0).Expand()
                End If
                Dim feed As Feed
                ' When the target is the root, the row is read back with folder=0 and the feed
                ' node is added directly under the root; otherwise the node is added under the
                ' matching folder node.
                If callerForm.TreeView1.isMyFeeds(targetFolder.GetTitle()) Then
                    command = New OleDbCommand("SELECT * FROM feeds WHERE folder=0 AND url=@url", callerForm.connection)
                    command.Parameters.Add("@url", UrlBox.Text)
                    Dim reader As OleDbDataReader
                    callerForm.connection.Open()
                    Try
                        reader = command.ExecuteReader
                        reader.Read()
                        ' The Feed is built from the stored row, except that the title is taken
                        ' from TitleBox.
                        feed = New Feed(reader("id"), reader("folder"), TitleBox.Text, reader("url"), reader("description"), reader("imageUrl"), reader("websiteUrl"), 0, reader("autorefresh"))
                    Finally
                        callerForm.connection.Close()
                        If reader IsNot Nothing Then reader.Close()
                    End Try

                    Dim newFeed As TreeNode = callerForm.TreeView1.Nodes(0).Nodes.Add(TitleBox.Text)
                    ' Image index 1 is used for both the normal and the selected state of a feed
                    ' node.
                    newFeed.ImageIndex = 1
                    newFeed.SelectedImageIndex = 1
                    newFeed.Tag = feed
                    newFeed.NodeFont = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Regular)
                    newFeed = Nothing
                    callerForm.TreeView1.Nodes(0).Expand()
                Else
                    ' Scans the root's folder children for names equal to the target title and
                    ' adds a feed node under each match.
                    For Each node As TreeNode In callerForm.TreeView1.Nodes(0).Nodes
                        If callerForm.TreeView1.isFolder(node) AndAlso callerForm.TreeView1.getFolderName(node) = targetFolder.GetTitle() Then
                            command = New OleDbCommand("SELECT * FROM feeds WHERE folder=@folder AND url=@url", callerForm.connection)
                            command.Parameters.Add("@folder", callerForm.TreeView1.getIdFolder(targetFolder.GetTitle()))
                            command.Parameters.Add("@url", UrlBox.Text)
                            Dim reader As OleDbDataReader
                            callerForm.connection.Open()
                            Try
                                reader = command.ExecuteReader
                                reader.Read()
                                feed = New Feed(reader("id"), reader("folder"), TitleBox.Text, reader("url"), reader("description"), reader("imageUrl"), reader("websiteUrl"), 0, reader("autorefresh"))
                            Finally
                                callerForm.connection.Close()
                                If reader IsNot Nothing Then reader.Close()
                            End Try
                            Dim newFeed As TreeNode = node.Nodes.Add(TitleBox.Text)
                            newFeed.ImageIndex = 1
                            newFeed.SelectedImageIndex = 1
                            newFeed.Tag = feed
                            newFeed.NodeFont = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Regular)
                            newFeed = Nothing
                            node.Expand()
                        End If
                    Next
                End If
                ' The dialog closes first, then the caller refreshes the new feed using the id
                ' that was read back from the database.
                Me.Close()
                callerForm.updateOneFeed_thread(feed.GetId())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving anything.
    ''' </summary>
    Private Sub CancelFeedButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelFeedButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns to the URL page while keeping the loaded feed and the filled boxes, so Next can load
    ''' another address.
    ''' </summary>
    Private Sub PreviousButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousButton.Click
        PageDescription.Visible = False
        PageURL.Visible = True
    End Sub

    ''' <summary>
    ''' Only the newly checked radio acts, enabling its own input and disabling the other.
    ''' </summary>
    Private Sub NewFolderRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderRadio.CheckedChanged
        If NewFolderRadio.Checked Then
            FoldersBox.Enabled = False
            NewFolderTextBox.Enabled = True
        End If
    End Sub

    Private Sub ExistingFolderRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistingFolderRadio.CheckedChanged
        If ExistingFolderRadio.Checked Then
            FoldersBox.Enabled = True
            NewFolderTextBox.Enabled = False
        End If
    End Sub

    Public Shared folderName As String

End Class
