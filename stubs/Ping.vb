' Stands in for the Crazyht.Net ping class: hands on to System.Net.NetworkInformation.Ping.
Namespace Global.Crazyht.Net

    Public Class Ping
        Public Host As String

        ' Round trip in milliseconds, -1 on failure
        Public Function Ping() As Integer
            Try
                Dim reply As Global.System.Net.NetworkInformation.PingReply = New Global.System.Net.NetworkInformation.Ping().Send(Host)
                If reply.Status = Global.System.Net.NetworkInformation.IPStatus.Success Then Return CInt(reply.RoundtripTime)
            Catch ex As Exception
            End Try
            Return -1
        End Function
    End Class

End Namespace
