' Renames the folder selected in the caller form's tree and can set the autorefresh flag of that
' folder's feeds, with captions taken from the language file named in options.ini. The caller
' passes itself to the constructor and must then call init before showing the dialog, because init
' loads the captions and copies the icon. Apply writes through the caller's OleDb connection,
' opening and closing it around each command, and then updates the selected node's Tag object and
' tree title to match.
Option Explicit On 

Imports System.Data.OleDb

Public Class folderProperties
    Private optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' Relies on optionsINI already being set, which the declaration order guarantees.
    ''' </summary>
    Private langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
    Public Shared folderName As String
    Protected ReadOnly Property callerForm() As Form1
        Get
            Return Me._callerForm
        End Get
    End Property
    Private _callerForm As Form1
    Public Sub New(ByVal callerForm As Form1)
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        Me._callerForm = callerForm
        InitializeComponent()

    End Sub

    Private Sub updateLanguage()
        Label1.Text = langueINI.ReadString("FolderProperties", "Title")
        RefreshAutomatically.Text = langueINI.ReadString("FolderProperties", "RefreshAutomatically")
        CancelFeedButton.Text = langueINI.ReadString("General", "Cancel")
        ApplyButton.Text = langueINI.ReadString("General", "Apply")
        Me.Text = langueINI.ReadString("FolderProperties", "FolderProperties")
    End Sub


    Public Sub init()
        updateLanguage()
        Me.Icon = callerForm.Icon
    End Sub

    Private Sub CancelFeedButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelFeedButton.Click
        Me.Close()
    End Sub

    Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click

        With callerForm.TreeView1

            Dim ChildNode As TreeNode
            Dim request As OleDbCommand

        ' An empty title shows a message and leaves the dialog open with nothing saved.
        If (TitleBox.Text = "") Then
                MessageBox.Show(langueINI.ReadString("MsgboxMessage", "PleaseFillAllTheFields"))
        Else
            ' OleDb binds parameters by position, so the Add calls must follow the placeholder
            ' order in the SQL.
            request = New OleDbCommand("UPDATE folders SET folderName=@folderName WHERE id=@id", callerForm.connection)
            request.Parameters.Add("@folderName", TitleBox.Text)
            request.Parameters.AddWithValue("@id", callerForm.TreeView1.SelectedNode.Tag.getId)
            ' If the update throws, the connection is still closed, but the tree is left unchanged
            ' and the dialog stays open.
            Try
                callerForm.connection.Open()
                request.ExecuteNonQuery()
            Finally
                callerForm.connection.Close()

            End Try
                callerForm.TreeView1.SelectedNode.Tag.SetTitle(TitleBox.Text)
            callerForm.TreeView1.updateTitle(callerForm.TreeView1.SelectedNode)
                ' Indeterminate leaves the feeds' setting untouched, while checked or unchecked
                ' overwrites it for every feed whose folder column equals this id.
                If RefreshAutomatically.CheckState <> CheckState.Indeterminate Then
                    request = New OleDbCommand("UPDATE feeds SET autorefresh=@autorefresh WHERE folder=@folder", callerForm.connection)
                    request.Parameters.Add("@autorefresh", RefreshAutomatically.Checked)
                    request.Parameters.AddWithValue("@folder", callerForm.TreeView1.SelectedNode.Tag.getId)
                    Try
                        callerForm.connection.Open()
                        request.ExecuteNonQuery()
                    Finally
                        callerForm.connection.Close()
                    End Try
                    ' Copies the new flag onto the Tag of each direct child node through late
                    ' binding.
                    For Each ChildNode In callerForm.TreeView1.SelectedNode.Nodes
                        ChildNode.Tag.setAutorefresh(RefreshAutomatically.Checked)
                    Next

            End If

            Me.Close()

        End If


        End With
    End Sub

End Class
