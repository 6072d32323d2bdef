' Lets the user rename the node selected in the caller's tree, choosing how by node kind: a folder
' or feed is checked for a clashing name, renamed in the OleDb database, then retitled in the
' tree, while the My Feeds root is renamed in options.ini. Labels come from a language file chosen
' in options.ini. The constructor does not set them, so init has to run to get translated texts
' and the caller's icon. On any rejected name the dialog stays open for another try.
Imports System.Data.OleDb

Public Class rename
    Private optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' Field initializers run in declaration order, so optionsINI already exists when this line
    ''' reads the language name from it.
    ''' </summary>
    Private langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
    Public Shared folderName As String
    Private _callerForm As Form1

    Public Sub New(ByVal callerForm As Form1)
        MyBase.New()
        _callerForm = callerForm

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Protected ReadOnly Property callerForm() As Form1
        Get
            Return _callerForm
        End Get
    End Property

    Private Sub updateLanguage()
        NewNameBox.Text = langueINI.ReadString("Rename", "NewName")
        Label1.Text = langueINI.ReadString("Rename", "NewName")
        Button1.Text = langueINI.ReadString("General", "Ok")
        Button2.Text = langueINI.ReadString("General", "Cancel")
        Text = langueINI.ReadString("Rename", "Rename")
    End Sub
    Public Sub init()
        updateLanguage()
        Icon = callerForm.Icon
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim treeview As RSStreeview = callerForm.TreeView1
        Dim folderAlreadyExists As Boolean = False

        ' An empty name is refused before any tree or database check.
        If NewNameBox.Text = "" Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "PleaseEnterANewName"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The My Feeds root is kept out of this branch so the isMyFeeds branch below handles it.
        If callerForm.TreeView1.isFolder(callerForm.TreeView1.SelectedNode) AndAlso Not callerForm.TreeView1.isMyFeeds(callerForm.TreeView1.SelectedNode) Then
            If callerForm.TreeView1.FolderAlreadyExist(NewNameBox.Text) Then
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "ThisNameAlreadyExistsPleaseChooseAnotherOne"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                folderAlreadyExists = True
            End If

            If Not folderAlreadyExists Then
                ' Only one parameter is used, so OleDb's binding by position cannot mismatch it.
                Dim sqlCommand As New OleDbCommand("UPDATE folders SET folderName=@folderName WHERE id=" & callerForm.TreeView1.SelectedNode.Tag.getId.ToString, callerForm.connection)
                sqlCommand.Parameters.Add("@folderName", NewNameBox.Text)

                callerForm.connection.Open()
                Try
                    sqlCommand.ExecuteNonQuery()
                Finally
                    callerForm.connection.Close()
                End Try

                ' The tree is retitled only after the database write succeeds, so a failed update
                ' leaves the old title shown.
                callerForm.TreeView1.SelectedNode.Tag.SetTitle(NewNameBox.Text)
                callerForm.TreeView1.updateTitle(callerForm.TreeView1.SelectedNode)

                Me.Close()
            End If
        ElseIf treeview.isFeed(treeview.SelectedNode) Then
            ' Feed titles need only be unique within the parent folder, so the count is limited to
            ' that folder's id.
            Dim sqlCommand As New OleDbCommand("SELECT count(*) as nb FROM feeds WHERE title=@title AND folder=" & callerForm.TreeView1.SelectedNode.Parent.Tag.getId.ToString, callerForm.connection)
            Dim r As OleDbDataReader
            Dim nb As Integer
            sqlCommand.Parameters.Add("@title", NewNameBox.Text)

            callerForm.connection.Open()
            Try
                r = sqlCommand.ExecuteReader
                r.Read()
                nb = r.Item("nb")
            Finally
                callerForm.connection.Close()
            End Try

            ' For example, if another feed in the same folder is already titled with the new name,
            ' nb is 1 and the warning is shown instead.
            If nb = 0 Then
                sqlCommand = New OleDbCommand("UPDATE feeds SET title=@title WHERE id=" & treeview.SelectedNode.Tag.getId.ToString, callerForm.connection)
                sqlCommand.Parameters.Add("@title", NewNameBox.Text)
                callerForm.connection.Open()
                Try
                    sqlCommand.ExecuteNonQuery()
                Finally
                    callerForm.connection.Close()
                End Try

                callerForm.TreeView1.SelectedNode.Tag.SetTitle(NewNameBox.Text)
                callerForm.TreeView1.updateTitle(callerForm.TreeView1.SelectedNode)

                Me.Close()
            Else
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "AFeedAlreadyExistsWithThisTitleInTheSameFolder"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        ElseIf treeview.isMyFeeds(treeview.SelectedNode) Then
            ' The root's name is kept in options.ini, not the database, and Nodes(0) is taken to
            ' be the My Feeds node.
            optionsINI.Write("Appearance", "myFeeds", NewNameBox.Text)
            callerForm.TreeView1.Nodes(0).Text = NewNameBox.Text
            callerForm.TreeView1.Nodes(0).Tag.SetTitle(NewNameBox.Text)

            Me.Close()
        End If
    End Sub
End Class
