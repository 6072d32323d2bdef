''' <summary>
''' Runs the update of one folder's feeds or of one feed on its own thread (ThreadStart).
''' </summary>
Public Class UpdateTreenodeFeeds
    Private _callerForm As Form1
    Private id As Integer

    Public Sub New(ByVal callerForm As Form1, ByVal id As Integer)
        _callerForm = callerForm
        Me.id = id
    End Sub

    Public Sub updateTreeviewFolder()
        _callerForm.updateFeedsFolder(id)
    End Sub

    Public Sub updateTreeviewFeed()
        _callerForm.updateOneFeed(id)
    End Sub
End Class
