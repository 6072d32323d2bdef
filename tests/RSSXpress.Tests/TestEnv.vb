Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: Application.StartupPath is this test's output folder, so the program's settings and database
''' live there; each test starts from the shipped settings (English chosen) and no database, builds the main window as
''' launch does, and reaches the program's private members by reflection.
''' </summary>
Public Module TestEnv
    Public ReadOnly ConfigDir As String = Path.Combine(Application.StartupPath, "config")
    Public ReadOnly DbFile As String = Path.Combine(ConfigDir, "RSSXPress.mdb")
    Public ReadOnly OptionsFile As String = Path.Combine(ConfigDir, "options.ini")
    Private Const Everything As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub Reset()
        Using shipped As Stream = GetType(RSSXpress.Form1).Assembly.GetManifestResourceStream("RSSXpress.options.ini"), copy As Stream = File.Create(OptionsFile)
            shipped.CopyTo(copy)
        End Using
        Call New RSSXpress.INIReader(OptionsFile).Write("Parameters", "language", "English")
        SqliteConnection.ClearAllPools()
        File.Delete(DbFile)
    End Sub

    ''' <summary>Runs SQL on the program's database (made from the shipped schema when missing); gives the first value.</summary>
    Public Function Sql(ByVal query As String) As Object
        Dim isNew As Boolean = Not File.Exists(DbFile)
        Using db As New SqliteConnection("Data Source=" & DbFile)
            db.Open()
            If isNew Then
                Using schema As New SqliteCommand(File.ReadAllText(Path.Combine(ConfigDir, "RSSXPress.sql")), db)
                    schema.ExecuteNonQuery()
                End Using
            End If
            Using cmd As New SqliteCommand(query, db)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The texts of the message boxes shown so far; each is answered with Answer at once, so none blocks a test.</summary>
    Public ReadOnly Dialogs As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK

    ''' <summary>The main window, built and loaded as launch.Main runs it.</summary>
    Public Function StartMainWindow() As RSSXpress.Form1
        Dialogs.Clear()
        Answer = DialogResult.OK
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                                        If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                                            Dialogs.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                            box.DialogResult = Answer
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Dim window As New RSSXpress.Form1()
        AddHandler window.Disposed, Sub() closer.Dispose()
        window.Show()
        Application.DoEvents()
        Return window
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().InvokeMember(name, BindingFlags.InvokeMethod Or Everything, Nothing, target, args)
    End Function

    Public Function FieldOf(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Everything).GetValue(target)
    End Function

    Public Function NodeTexts(ByVal nodes As TreeNodeCollection) As String
        Dim texts As New List(Of String)
        For Each node As TreeNode In nodes
            texts.Add(node.Text & If(node.Nodes.Count > 0, "{" & NodeTexts(node.Nodes) & "}", ""))
        Next
        Return String.Join(", ", texts)
    End Function
End Module
