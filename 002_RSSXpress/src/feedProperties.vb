''' <summary>
''' A dialog that edits a feed's title, description, URL and auto-refresh flag, with its labels read
''' from a language file chosen in options.ini. Apply writes the values to the feeds table through
''' the caller form's OleDb connection. It then copies them onto the object in the selected tree
''' node's Tag and refreshes that node's title. Callers run init after construction to apply the
''' texts and icon.
''' </summary>
Public Class feedProperties
    Public Shared folderName As String
    Private optionsINI As INIReader = New INIReader(Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' Field initializers run in declaration order, so optionsINI already exists when its
    ''' "language" value is used to build this path.
    ''' </summary>
    Private langueINI As INIReader = New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
    Private _callerForm As Form1
    Dim feed As Rss.RssFeed

    Protected ReadOnly Property callerForm() As Form1
        Get
        Return _callerForm
      End Get
    End Property

    Public Sub New(ByVal callerForm As Form1)
        _callerForm = callerForm
        InitializeComponent()

    End Sub

  Private Sub updateLanguage()
    Label1.Text = langueINI.ReadString("FeedProperties", "Title")
    UrlBox.Text = langueINI.ReadString("FeedProperties", "URL")
    Label2.Text = langueINI.ReadString("FeedProperties", "FeedURL")
    Label4.Text = langueINI.ReadString("FeedProperties", "Description")
    RefreshAutomaticallyThisFeed.Text = langueINI.ReadString("FeedProperties", "RefreshAutomaticallyThisFeed")

    CancelFeedButton.Text = langueINI.ReadString("General", "Cancel")
    ApplyButton.Text = langueINI.ReadString("General", "Apply")

    Me.Text = langueINI.ReadString("FeedProperties", "FeedProperties")
  End Sub

  ''' <summary>
  ''' The constructor applies neither the translated texts nor the icon, so this must be called
  ''' before the dialog is shown.
  ''' </summary>
  Public Sub init()
    updateLanguage()
    Me.Icon = callerForm.Icon
  End Sub

  Private Sub CancelFeedButton_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelFeedButton.Click
    Me.Close()
  End Sub

  Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
    Dim treeview As RSStreeview = callerForm.TreeView1
    Dim updateFolders As Boolean = False

    ' Title and URL are required but the description may be empty. While either required field is
    ' blank, nothing is written and the dialog stays open.
    If TitleBox.Text = "" OrElse UrlBox.Text = "" Then
      MessageBox.Show(langueINI.ReadString("MsgboxMessage", "PleaseFillAllTheFields"))
    Else
      ' OleDb matches parameters by position, not by name, so the Add calls below must follow the
      ' order of the placeholders in this statement.
      Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand("UPDATE feeds SET title=@title,description=@description,url=@url,autorefresh=@autorefresh WHERE id=@id", callerForm.connection)
      command.Parameters.Add("@title", TitleBox.Text)
      command.Parameters.Add("@description", DescriptionBox.Text)
      command.Parameters.Add("@url", UrlBox.Text)
      command.Parameters.Add("@autorefresh", RefreshAutomaticallyThisFeed.Checked)
      command.Parameters.Add("@id", callerForm.TreeView1.SelectedNode.Tag.getId().ToString)
      ' Finally closes the connection even if the update throws. The exception still propagates,
      ' so the node is left unchanged and the dialog stays open.
      Try
        callerForm.connection.Open()
        command.ExecuteNonQuery()
      Finally
        callerForm.connection.Close()
      End Try

      ' The in-memory feed changes only after the database write has succeeded.
      callerForm.TreeView1.SelectedNode.Tag.SetDescription(DescriptionBox.Text)
      callerForm.TreeView1.SelectedNode.Tag.SetUrl(UrlBox.Text)
      callerForm.TreeView1.SelectedNode.Tag.SetAutoRefresh(RefreshAutomaticallyThisFeed.Checked)

      ' change the title
      callerForm.TreeView1.SelectedNode.Tag.SetTitle(TitleBox.Text)
      ' This runs after SetTitle so the node is updated from the new title.
      callerForm.TreeView1.updateTitle(callerForm.TreeView1.SelectedNode)
      Me.Close()
    End If
  End Sub

End Class
