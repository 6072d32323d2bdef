Imports System.Data
Imports System.Data.OleDb
''' <summary>
''' This class retrieve news from database and display it in the listview2
''' </summary>
Public Class DisplayFeedNews
    Dim node As TreeNode
    Private _callerForm As Form1
    Protected ReadOnly Property callerForm() As Form1
        Get
            Return Me._callerForm
        End Get
    End Property

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="callerForm"></param>
    ''' <param name="treenode">the treenode which was last selected</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal callerForm As Form1, ByVal treenode As TreeNode)
        Me._callerForm = callerForm
        Me.node = treenode
    End Sub

    Public Sub displayNewsInListview()

        ' Create the OleDbCommand object and message
        Dim Command As OleDbCommand

        ' Create the Connection.
        Dim Connection As New OleDbConnection
        Connection.ConnectionString = _callerForm.connectionString

        ' Create a DataReader and read data
        Dim DataReader As OleDbDataReader

        If _callerForm.TreeView1.isFeed(node) Then
            Command = New OleDbCommand("SELECT * FROM items WHERE itemDeleted=False AND feed=? ORDER BY datePub DESC", Connection)
            Command.Parameters.AddWithValue("@feed", node.Tag.GetId)
            Try
                ' Open the Connection
                Connection.Open()
                DataReader = Command.ExecuteReader()


                While DataReader.Read()
                    Dim item As New ListViewItem

                    'is a protected item ?
                    If DataReader.Item("protected") = True Then
                        item.ImageIndex = 0
                    End If

                    item.SubItems.Add(DataReader.Item("datePub").ToString)
                    item.SubItems.Add(DataReader.Item("title").ToString.Replace("&#039;", "'"))
                    item.SubItems.Add(DataReader.Item("category").ToString.Replace("&#039;", "'"))
                    item.Tag = DataReader.Item("id") 'to retrieve it after to display it in html control

                    If Not DataReader.Item("itemRead") Then
                        item.Font = New Font(_callerForm.ListView1.Font, item.Font.Style Or FontStyle.Bold)
                    End If

                    _callerForm.ListView1.Items.Add(item)
                End While
            Finally
                ' Always close the DataReader and the Connection
                If DataReader IsNot Nothing Then DataReader.Close()
                Connection.Close()
            End Try
        ElseIf _callerForm.TreeView1.isMyFeeds(node) Then
            'Select all unread items from db
            Command = New OleDbCommand("SELECT * FROM items WHERE itemDeleted=False AND itemRead = False ORDER BY datePub DESC", Connection)
            Try
                ' Open the Connection
                Connection.Open()
                DataReader = Command.ExecuteReader()


                While DataReader.Read()
                    Dim item As New ListViewItem

                    'is a protected item ?
                    If DataReader.Item("protected") = True Then
                        item.ImageIndex = 0
                    End If

                    item.SubItems.Add(DataReader.Item("datePub").ToString)
                    item.SubItems.Add(DataReader.Item("title").ToString.Replace("&#039;", "'"))
                    item.SubItems.Add(DataReader.Item("category").ToString.Replace("&#039;", "'"))
                    item.Tag = DataReader.Item("id") 'to retrieve it after to display it in html control

                    If Not DataReader.Item("itemRead") Then
                        item.Font = New Font(_callerForm.ListView1.Font, item.Font.Style Or FontStyle.Bold)
                    End If

                    _callerForm.ListView1.Items.Add(item)
                End While
            Finally
                ' Always close the DataReader and the Connection
                If DataReader IsNot Nothing Then DataReader.Close()
                Connection.Close()
            End Try
        ElseIf _callerForm.TreeView1.isProtectedNews(node) Then
            Command = New OleDbCommand("SELECT * FROM items WHERE protected = True ORDER BY datePub DESC", Connection)
            Try
                ' Open the Connection
                Connection.Open()
                DataReader = Command.ExecuteReader()


                While DataReader.Read()
                    Dim item As New ListViewItem
                    item.ImageIndex = 0
                    item.SubItems.Add(DataReader.Item("datePub").ToString)
                    item.SubItems.Add(DataReader.Item("title").ToString.Replace("&#039;", "'"))
                    item.SubItems.Add(DataReader.Item("category").ToString.Replace("&#039;", "'"))
                    item.Tag = DataReader.Item("id") 'to retrieve it after to display it in html control

                    If Not DataReader.Item("itemRead") Then
                        item.Font = New Font(_callerForm.ListView1.Font, item.Font.Style Or FontStyle.Bold)
                    End If

                    _callerForm.ListView1.Items.Add(item)
                End While
            Finally
                ' Always close the DataReader and the Connection
                If DataReader IsNot Nothing Then DataReader.Close()
                Connection.Close()
            End Try
        ElseIf _callerForm.TreeView1.isFolder(node) Then
            Command = New OleDbCommand("SELECT items.id as id, items.title as title, items.datePub as datePub, items.feed , feeds.id, feeds.folder, items.itemRead as itemRead, items.protected as protected, items.category as category FROM feeds,items WHERE items.itemDeleted=False AND items.feed = feeds.id AND items.itemRead = False AND feeds.folder = ? ORDER BY items.id DESC", Connection)
            Command.Parameters.AddWithValue("@folder", node.Tag.getId)
            Try
                ' Open the Connection
                If Not Connection.State = ConnectionState.Open Then
                    Connection.Open()
                End If
                DataReader = Command.ExecuteReader()


                While DataReader.Read()
                    Dim item As New ListViewItem()

                    'is a protected item ?
                    If DataReader.Item("protected") = True Then
                        item.ImageIndex = 0
                    End If

                    item.SubItems.Add(DataReader.Item("datePub").ToString)
                    item.SubItems.Add(DataReader.Item("title").ToString.Replace("&#039;", "'"))
                    item.SubItems.Add(DataReader.Item("category").ToString.Replace("&#039;", "'"))
                    item.Tag = DataReader.Item("id") 'to retrieve it after to display it in html control

                    If Not DataReader.Item("itemRead") Then
                        item.Font = New Font(_callerForm.ListView1.Font, item.Font.Style Or FontStyle.Bold)
                    End If

                    _callerForm.ListView1.Items.Add(item)
                End While
            Finally
                'Always close the DataReader and the Connection
                If DataReader IsNot Nothing Then DataReader.Close()
                Connection.Close()
            End Try
        End If

        _callerForm.ListView1.Refresh()
    End Sub

End Class
