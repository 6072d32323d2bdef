' Provides a dialog that names and creates a new feed folder for the calling Form1. On load,
' captions come from the language file selected in options.ini. On Ok, the name is checked against
' empty input, the root node's text and FolderAlreadyExist. The name is then inserted into the
' folders table, and the row is read back by name to get its id. Finally, a node tagged with the
' resulting Folder is added under the tree's root. Each command opens and closes the caller's
' shared connection itself.
Imports System.Data.OleDb

Public Class newFolder

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal callerForm As Form1)
        MyBase.New()

        _callerForm = callerForm

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Dim optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' Relies on optionsINI being initialized first, since field initializers run in declaration
    ''' order and the language file name comes from its "language" setting.
    ''' </summary>
    Dim langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
    Private Sub updateLanguage()
        ' Also pre-fills the name box with the localized default folder name.
        FolderNameBox.Text = langueINI.ReadString("NewFolder", "NewFolder")
        Label1.Text = langueINI.ReadString("NewFolder", "NewFolderName")
        Button1.Text = langueINI.ReadString("General", "Ok")
        Button2.Text = langueINI.ReadString("General", "Cancel")

        Me.Text = langueINI.ReadString("NewFolder", "NewFolder")
    End Sub

    Private Sub newFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        updateLanguage()
        ' callerForm is set in the constructor, so it is available when Load runs.
        Me.Icon = Me.callerForm.Icon
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Never read; the node is later added through callerForm.TreeView1 directly.
        Dim nodesCollection As TreeNodeCollection = callerForm.TreeView1.Nodes(0).Nodes
        Dim Command As OleDbCommand
        Dim dataReader As OleDbDataReader

        If FolderNameBox.Text = "" Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "YouHaveToFillTheFolderName"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        ElseIf FolderNameBox.Text = callerForm.TreeView1.Nodes(0).Text Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "InvalidName"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim folderAlreadyExists As Boolean = False

        If callerForm.TreeView1.FolderAlreadyExist(FolderNameBox.Text) Then
            folderAlreadyExists = True
        End If

        If folderAlreadyExists = True Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "ThisNameAlreadyExistsPleaseChooseAnotherOne"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' OleDb binds parameters by position, not by name, so the order of Add calls must match
        ' the placeholders.
        Command = New OleDbCommand("INSERT INTO folders(folderName) VALUES(@folderName)", callerForm.connection)
        Command.Parameters.Add("@folderName", FolderNameBox.Text)
        callerForm.connection.Open()
        Try
            Command.ExecuteNonQuery()
        Finally
            callerForm.connection.Close()
        End Try


        ' Re-queries by name to get the database-assigned id; this depends on the uniqueness check
        ' above.
        Command = New OleDbCommand("SELECT * FROM folders WHERE folderName=@folderName", callerForm.connection)
        Command.Parameters.Add("@folderName", FolderNameBox.Text)
        callerForm.connection.Open()

        Dim folder As Folder

        Try
            dataReader = Command.ExecuteReader
            dataReader.Read()
            folder = New Folder(CInt(dataReader("id")), FolderNameBox.Text)
        Finally
            callerForm.connection.Close()
            If dataReader IsNot Nothing Then dataReader.Close()
        End Try

        With callerForm.TreeView1.Nodes(0).Nodes.Add(FolderNameBox.Text)
            .Tag = folder
            ' The font uses this dialog's font name and size with a regular style.
            .NodeFont = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Regular)
        End With

        callerForm.TreeView1.Nodes(0).Expand()

        ' Closes only after the node is added and the root is expanded, so the new folder is
        ' visible.
        Me.Close()

    End Sub

#Region "Properties"
    Private _callerForm As Form1
    Protected ReadOnly Property callerForm() As Form1
        Get
            Return _callerForm
        End Get
    End Property

#End Region


#Region "Fields"
    Public Shared folderName As String
#End Region


End Class
