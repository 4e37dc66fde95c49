' A stand-in for Microsoft SQL Server, for this project's development and tests only: it speaks
' enough TDS for Mono's System.Data.SqlClient and runs each statement on PostgreSQL, after a small
' T-SQL to PostgreSQL rewrite. Options: --port N, --pg "<Npgsql connection string>", --script PATH, --fresh.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Npgsql

Module Program
    Public PgConnStr As String = "Host=127.0.0.1;Port=5432;Database=dyepro;Username=sqlstandin;Password=sqlstandin"

    Function Main(args As String()) As Integer
        Dim port = 1433, fresh = False, script As String = Nothing
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--pg" : i += 1 : PgConnStr = args(i)
                Case "--script" : i += 1 : script = args(i)
                Case "--fresh" : fresh = True
                Case Else : Console.Error.WriteLine("unknown option " & args(i)) : Return 2
            End Select
        Next
        If script Is Nothing Then script = FindScript()
        If script IsNot Nothing AndAlso File.Exists(script) Then Tsql.LearnNames(File.ReadAllText(script))
        PrepareDatabase(fresh, script)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}")
        Do
            Dim sock = listener.AcceptSocket()
            Dim t As New Thread(Sub() Call New Session(sock).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    ' src/DyePro.sql in the nearest folder above the program that has one.
    Function FindScript() As String
        Dim d = New DirectoryInfo(AppContext.BaseDirectory)
        While d IsNot Nothing AndAlso Not File.Exists(Path.Combine(d.FullName, "src", "DyePro.sql"))
            d = d.Parent
        End While
        Return If(d Is Nothing, Nothing, Path.Combine(d.FullName, "src", "DyePro.sql"))
    End Function

    ' Creates the database if missing (or anew with --fresh), teaches it the SQL Server habits the
    ' program relies on, and loads the script into a new database.
    Sub PrepareDatabase(fresh As Boolean, script As String)
        Dim csb As New NpgsqlConnectionStringBuilder(PgConnStr)
        Dim db = csb.Database
        csb.Database = "postgres"
        csb.Pooling = False
        Using admin As New NpgsqlConnection(csb.ConnectionString)
            admin.Open()
            Dim exists As Boolean
            Using cmd As New NpgsqlCommand("SELECT count(*) FROM pg_database WHERE datname = @n", admin)
                cmd.Parameters.AddWithValue("n", db)
                exists = CLng(cmd.ExecuteScalar()) > 0
            End Using
            If exists AndAlso Not fresh Then Return
            Dim q = """" & db.Replace("""", """""") & """"
            If exists Then Exec(admin, $"DROP DATABASE {q} WITH (FORCE)")
            Exec(admin, $"CREATE DATABASE {q} ENCODING 'UTF8' TEMPLATE template0")
        End Using
        Using conn As New NpgsqlConnection(PgConnStr)
            conn.Open()
            ' String + string concatenates while numbers still add; integer 0/1 go into boolean columns.
            Exec(conn, "CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat)")
            Exec(conn, "UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'int4'::regtype AND casttarget = 'bool'::regtype")
            If script IsNot Nothing AndAlso File.Exists(script) Then
                For Each st In Tsql.Statements(File.ReadAllText(script))
                    Exec(conn, st.Sql)
                Next
            End If
        End Using
        Console.WriteLine($"created database {db}" & If(script Is Nothing, "", " from " & script))
    End Sub

    Sub Exec(conn As NpgsqlConnection, sql As String)
        Using cmd As New NpgsqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module

' One statement of a batch: PostgreSQL text, and the identifiers as the T-SQL text spelled them.
Class Statement
    Public Sql As String
    Public Names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
End Class

' Regex-level T-SQL to PostgreSQL rewriting; string literals are masked first and left untouched.
Module Tsql
    Private ReadOnly ScriptNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Ident As New Regex("[A-Za-z_][A-Za-z0-9_]*")
    Private ReadOnly Rules As String(,) = {
        {"\bisnull\s*\(", "coalesce("}, {"\bSCOPE_IDENTITY\s*\(\s*\)", "lastval()"}, {"\bGETDATE\s*\(\s*\)", "LOCALTIMESTAMP"},
        {"(?<![\w@#$])N(?=\x01)", ""}, {"\bLIKE\b", "ILIKE"}, {"\bint\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "serial"},
        {"\bnvarchar\s*\(\s*max\s*\)", "text"}, {"\bnvarchar\b", "varchar"}, {"\bdatetime\b", "timestamp"},
        {"\bbit\b", "boolean"}, {"^(\s*DELETE)\s+(?!FROM\b)", "$1 FROM "}}
    Private ReadOnly Top As New Regex("^(\s*SELECT)\s+TOP\s*(\(\s*(\d+)\s*\)|(\d+))", RegexOptions.IgnoreCase)
    Private ReadOnly Param As New Regex("(?<![@\w])@(\w+)")

    Sub LearnNames(script As String)
        For Each st In Statements(script)
            For Each kv In st.Names
                ScriptNames.TryAdd(kv.Key, kv.Value)
            Next
        Next
    End Sub

    ' The client's spelling of a column name that PostgreSQL folded to lower case.
    Function Spell(pgName As String, st As Statement) As String
        Dim s As String = Nothing
        If st.Names.TryGetValue(pgName, s) OrElse ScriptNames.TryGetValue(pgName, s) Then Return s
        Return pgName
    End Function

    ' Splits a batch at semicolons outside literals and comments and translates each statement.
    ' Literals are masked as \x01 index \x02, comments dropped, [names] unbracketed.
    Function Statements(batch As String) As List(Of Statement)
        Dim lits As New List(Of String)
        Dim masked = Regex.Replace(batch, "'(?:[^']|'')*'?|--[^\n]*|/\*[\s\S]*?(?:\*/|$)|\[([^\]]*)\]?",
            Function(m)
                If m.Value.StartsWith("'") Then lits.Add(m.Value) : Return ChrW(1) & (lits.Count - 1) & ChrW(2)
                Return If(m.Value.StartsWith("["), m.Groups(1).Value, " ")
            End Function)
        Return masked.Split(";"c).Where(Function(x) x.Trim() <> "").Select(Function(x) Translate(x, lits)).ToList()
    End Function

    Private Function Translate(masked As String, lits As List(Of String)) As Statement
        Dim st As New Statement
        For Each m As Match In Ident.Matches(masked)
            st.Names.TryAdd(m.Value, m.Value)
        Next
        Dim s = masked
        For k = 0 To Rules.GetLength(0) - 1
            s = Regex.Replace(s, Rules(k, 0), Rules(k, 1), RegexOptions.IgnoreCase)
        Next
        Dim limit = ""
        s = Top.Replace(s, Function(m)
                               limit = " LIMIT " & m.Groups(3).Value & m.Groups(4).Value
                               Return m.Groups(1).Value
                           End Function)
        s = Param.Replace(s, Function(m) "@" & m.Groups(1).Value.ToLowerInvariant())
        s = Regex.Replace(s, "\x01(\d+)\x02", Function(m) lits(CInt(m.Groups(1).Value)))
        st.Sql = s.Trim() & limit
        Return st
    End Function
End Module
