Imports System.Data.OleDb

''' <summary>
''' Searches the news titles and descriptions and lists the results in Form1's news list.
''' </summary>
Public Class search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both readers are built when the form is created; the language file's path comes from the
    ''' language key in options.ini, so langueINI reads lang\&lt;language&gt;.lng.
    ''' </summary>
    Private optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
    Private langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
    ''' <summary>
    ''' Form1 supplies the connection string, the icon and ListView1, which receives the results.
    ''' </summary>
    Private _callerForm As Form1

    Public Sub New(ByVal callerForm As Form1)
        MyBase.New()
        _callerForm = callerForm

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Protected ReadOnly Property callerForm() As Form1
        Get
            Return _callerForm
        End Get
    End Property

#Region " Windows Form Designer generated code "
    Friend WithEvents KeywordsLabel As System.Windows.Forms.Label
    Friend WithEvents KeywordsBox As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.KeywordsLabel = New System.Windows.Forms.Label
        Me.KeywordsBox = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'KeywordsLabel
        '
        Me.KeywordsLabel.Location = New System.Drawing.Point(12, 12)
        Me.KeywordsLabel.Name = "KeywordsLabel"
        Me.KeywordsLabel.Size = New System.Drawing.Size(300, 16)
        Me.KeywordsLabel.TabIndex = 0
        Me.KeywordsLabel.Text = "Keywords"
        '
        'KeywordsBox
        '
        Me.KeywordsBox.Location = New System.Drawing.Point(12, 32)
        Me.KeywordsBox.Name = "KeywordsBox"
        Me.KeywordsBox.Size = New System.Drawing.Size(300, 20)
        Me.KeywordsBox.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(156, 64)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Search"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(237, 64)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 24)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cancel"
        '
        'search
        '
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(324, 100)
        Me.Controls.Add(Me.KeywordsLabel)
        Me.Controls.Add(Me.KeywordsBox)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "search"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region

    ''' <summary>
    ''' Replaces the designer's English captions with the texts of the language file; until it is
    ''' called, the form shows the designer texts.
    ''' </summary>
    Public Sub init()
        Me.Text = langueINI.ReadString("Search", "Title")
        KeywordsLabel.Text = langueINI.ReadString("Search", "Keywords")
        Button1.Text = langueINI.ReadString("Search", "Search")
        Button2.Text = langueINI.ReadString("General", "Cancel")
        Me.Icon = callerForm.Icon
    End Sub

    ''' <summary>
    ''' With an empty box nothing happens and the dialog stays open; otherwise the results fill
    ''' Form1's list and the dialog closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If KeywordsBox.Text <> "" Then
            QuickSearch(KeywordsBox.Text)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Lists the news (not deleted) whose title or description contains the keywords, as
    ''' DisplayFeedNews lists a selected node's news.
    ''' </summary>
    Public Sub QuickSearch(ByVal keywords As String)
        Dim Connection As New OleDbConnection
        Connection.ConnectionString = callerForm.connectionString
        ' OleDb binds the ? placeholders by position and not by name, so the two AddWithValue
        ' calls must stay in this order. The % signs let LIKE match the whole keyword string,
        ' taken as one phrase, anywhere in the field.
        Dim Command As New OleDbCommand("SELECT * FROM items WHERE itemDeleted=False AND (title LIKE ? OR description LIKE ?) ORDER BY datePub DESC", Connection)
        Command.Parameters.AddWithValue("@title", "%" & keywords & "%")
        Command.Parameters.AddWithValue("@description", "%" & keywords & "%")
        Dim DataReader As OleDbDataReader

        ' The list is cleared before the query runs. With no Catch, a failing query leaves the
        ' list empty and the exception goes on to the caller.
        callerForm.ListView1.Items.Clear()
        Try
            Connection.Open()
            DataReader = Command.ExecuteReader()
            While DataReader.Read()
                Dim item As New ListViewItem

                'is a protected item ?
                If DataReader.Item("protected") = True Then
                    ' Image 0 marks protected items; the others keep the default ImageIndex of -1
                    ' and show no image.
                    item.ImageIndex = 0
                End If

                ' The item's own text stays empty, so the date, title and category fill subitems
                ' 1, 2 and 3.
                item.SubItems.Add(DataReader.Item("datePub").ToString)
                ' Only the &#039; entity becomes an apostrophe again; any other entity is shown as
                ' stored.
                item.SubItems.Add(DataReader.Item("title").ToString.Replace("&#039;", "'"))
                item.SubItems.Add(DataReader.Item("category").ToString.Replace("&#039;", "'"))
                item.Tag = DataReader.Item("id") 'to retrieve it after to display it in html control

                ' Unread items are shown in bold, in the list's font.
                If Not DataReader.Item("itemRead") Then
                    item.Font = New Font(callerForm.ListView1.Font, item.Font.Style Or FontStyle.Bold)
                End If

                callerForm.ListView1.Items.Add(item)
            End While
            DataReader.Close()
        Finally
            Connection.Close()
        End Try

        callerForm.ListView1.Refresh()
        ' The message is shown only after the list has been filled and refreshed, so the user sees
        ' the empty list behind it.
        If callerForm.ListView1.Items.Count = 0 Then
            MessageBox.Show(langueINI.ReadString("Search", "NoResult"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
