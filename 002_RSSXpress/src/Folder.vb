''' <summary>
''' Holds a folder's numeric id, title and unread-item count, exposed through getter and setter
''' methods. The constructor sets only the id and title.
''' </summary>
Public Class Folder
    Private id As Integer
    Private title As String
    ''' <summary>
    ''' The constructor does not set this, so it stays 0 until setNbUnreadItems is called.
    ''' </summary>
    Private nbUnreadItems As Integer

    Public Sub New(ByVal num As Integer, ByVal name As String)
        id = num
        title = name
    End Sub

    ' getters and setters

    Public Function GetId() As Integer
        Return id
    End Function

    Public Sub setId(ByVal num As Integer)
        id = num
    End Sub

    Public Function GetTitle() As String
        Return title
    End Function

    Public Sub setTitle(ByVal nom As String)
        title = nom
    End Sub

    Public Function GetNbUnreadItems() As Integer
        Return nbUnreadItems
    End Function

    Public Sub setNbUnreadItems(ByVal feedNbUnreadItems As Integer)
        nbUnreadItems = feedNbUnreadItems
    End Sub

End Class
