' Stands in for the Jet OLE DB provider (System.Data.OleDb, Windows only): hands the program's Jet SQL on to SQLite
' through Mono.Data.Sqlite, rewritten to SQLite's dialect, and gives values back with Jet's types.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Db As SqliteConnection

        Public ReadOnly Property State As ConnectionState
            Get
                If Db Is Nothing Then Return ConnectionState.Closed
                Return ConnectionState.Open
            End Get
        End Property

        Public Sub Open()
            If Db IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Db = OpenFile(ConnectionString)
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Close()
            Db = Nothing
        End Sub

        ' The file named by "Data Source=" of a Jet connection string.
        Friend Shared Function FileOf(jet As String) As String
            Return Regex.Match(jet, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim().Replace("\", "/")
        End Function

        ' Opens the file, creating it from RSSXPress.sql in the same folder when it is missing.
        Friend Shared Function OpenFile(jet As String) As SqliteConnection
            Dim file As String = FileOf(jet)
            Dim isNew As Boolean = Not IO.File.Exists(file)
            Dim db As New SqliteConnection("Data Source=" & file & ";Default Timeout=30")
            db.Open()
            ' The Jet provider throws when the database file does not exist, whereas here SQLite's
            ' Open makes an empty file and the script is run on it.
            If isNew Then
                Using cmd As New SqliteCommand(IO.File.ReadAllText(Path.Combine(Path.GetDirectoryName(file), "RSSXPress.sql")), db)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Return db
        End Function
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Friend List As New List(Of OleDbParameter)

        Public Function Add(name As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = name, .Value = value}
            List.Add(p)
            Return p
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(name, value)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(sql As String, conn As OleDbConnection)
            CommandText = sql
            Connection = conn
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using cmd As SqliteCommand = ToSqlite(), r As SqliteDataReader = cmd.ExecuteReader()
                Return New OleDbDataReader(r)
            End Using
        End Function

        ' Rewrites the Jet SQL for SQLite; placeholders (? or @name) become @p0, @p1 ... bound by position, as OLE DB does.
        Private Function ToSqlite() As SqliteCommand
            If Connection Is Nothing OrElse Connection.Db Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Dim literals As New List(Of String)
            Dim sql As String = Regex.Replace(CommandText, "'(?:[^']|'')*'", Function(m As Match)
                                                                                 literals.Add(m.Value)
                                                                                 Return "'" & (literals.Count - 1) & "'"
                                                                             End Function)
            Dim n As Integer = 0
            sql = Regex.Replace(sql, "\?|@\w+", Function(m As Match)
                                                    n += 1
                                                    Return "@p" & (n - 1)
                                                End Function)
            sql = Regex.Replace(sql, "DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bNOW\b(\s*\(\s*\))?(\s*-\s*(\d+))?", Function(m As Match) "datetime('now','localtime'" & If(m.Groups(3).Success, ",'-" & m.Groups(3).Value & " days'", "") & ")", RegexOptions.IgnoreCase)
            ' SELECT TOP n ... : LIMIT n at the end of that SELECT (the end of the text or its closing parenthesis)
            Dim top As Match = Regex.Match(sql, "\bSELECT\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            While top.Success
                Dim i As Integer = top.Index + top.Length, depth As Integer = 0
                While i < sql.Length AndAlso (sql(i) <> ")"c OrElse depth > 0)
                    If sql(i) = "("c Then depth += 1
                    If sql(i) = ")"c Then depth -= 1
                    i += 1
                End While
                sql = sql.Substring(0, top.Index) & "SELECT " & sql.Substring(top.Index + top.Length, i - top.Index - top.Length) & " LIMIT " & top.Groups(1).Value & sql.Substring(i)
                top = Regex.Match(sql, "\bSELECT\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            End While
            ' UPDATE a,b SET a.x=... WHERE ... : update the rows of a that the join selects
            Dim upd As Match = Regex.Match(sql, "^\s*UPDATE\s+(\w+)\s*,\s*(\w+)\s+SET\s+(.*?)\s+WHERE\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If upd.Success Then
                Dim t As String = upd.Groups(1).Value
                sql = "UPDATE " & t & " SET " & Regex.Replace(upd.Groups(3).Value, "\b" & t & "\.", "", RegexOptions.IgnoreCase) &
                      " WHERE rowid IN (SELECT " & t & ".rowid FROM " & t & "," & upd.Groups(2).Value & " WHERE " & upd.Groups(4).Value & ")"
            End If
            sql = Regex.Replace(sql, "'(\d+)'", Function(m As Match) literals(CInt(m.Groups(1).Value)))

            Dim cmd As New SqliteCommand(sql, Connection.Db)
            For i As Integer = 0 To Parameters.List.Count - 1
                Dim v As Object = Parameters.List(i).Value
                If v Is Nothing Then v = DBNull.Value
                ' Booleans go to SQLite as 1 and 0, and dates as text in this format, since SQLite
                ' has neither type, whereas Jet stores both natively.
                If TypeOf v Is Boolean Then v = If(CBool(v), 1, 0)
                If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss")
                cmd.Parameters.Add(New SqliteParameter("@p" & i, v))
            Next
            Return cmd
        End Function
    End Class

    ' All rows are read at once, so the reader stays usable after its connection is closed.
    Public Class OleDbDataReader
        Private names() As String
        Private rows As New List(Of Object())
        Private pos As Integer = -1

        Friend Sub New(r As SqliteDataReader)
            ReDim names(r.FieldCount - 1)
            For i As Integer = 0 To r.FieldCount - 1
                names(i) = r.GetName(i)
            Next
            While r.Read()
                Dim row(r.FieldCount - 1) As Object
                For i As Integer = 0 To r.FieldCount - 1
                    row(i) = JetValue(r, i)
                Next
                rows.Add(row)
            End While
        End Sub

        ' Yes/No as Boolean, Long and AutoNumber as Integer, Date/Time as Date, text as String, Null as DBNull.
        Private Shared Function JetValue(r As SqliteDataReader, i As Integer) As Object
            Dim v As Object = r.GetValue(i)
            ' Only SQLite integers are converted here, to Integer, so a value outside Integer's
            ' range throws OverflowException. Every other value is passed on as SQLite's reader
            ' returns it, not mapped to a Jet type as OLE DB does.
            If TypeOf v Is Long Then Return CInt(v)
            Return v
        End Function

        Public Function Read() As Boolean
            pos += 1
            Return pos < rows.Count
        End Function

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                If pos < 0 OrElse pos >= rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return rows(pos)(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Item(Array.FindIndex(names, Function(s As String) String.Equals(s, name, StringComparison.OrdinalIgnoreCase)))
            End Get
        End Property

        ''' <summary>
        ''' This body is empty because the SQLite reader was already disposed before ExecuteReader
        ''' returned. With OLE DB, Close is what frees the connection for its next command.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

End Namespace
