' Stands in for JRO (Jet Replication Objects, a Windows COM library): CompactDatabase compacts the SQLite file
' named by the source Jet connection string into the destination's file with VACUUM INTO.
Imports Mono.Data.Sqlite

Namespace Global.JRO

    Public Class JetEngine
        Public Sub CompactDatabase(source As String, destination As String)
            Using db As SqliteConnection = System.Data.OleDb.OleDbConnection.OpenFile(source),
                  cmd As New SqliteCommand("VACUUM INTO '" & System.Data.OleDb.OleDbConnection.FileOf(destination).Replace("'", "''") & "'", db)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
