' Stand-in for SQL Server and System.Data.SqlClient: the classes 004 calls, running its T-SQL on SQLite (Mono.Data.Sqlite).
' Compiled as source into valroTra (Visual Basic prefers source types to those of System.Data).
' "Data Source" is a folder of this machine that holds the databases, one file <Initial Catalog>.db each;
' without an Initial Catalog the connection goes to "master" (in memory). A Data Source that is no folder
' is a server that cannot be reached.
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlClient

    Friend Class SqlException
        Inherits DbException

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Friend Class SqlConnection
        Private _inner As SqliteConnection
        Private _folder As String

        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(_inner Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Inner As SqliteConnection
            Get
                Return _inner
            End Get
        End Property

        Public Sub Open()
            Dim csb As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim source As Object = Nothing
            Dim catalog As Object = Nothing
            If Not csb.TryGetValue("Data Source", source) OrElse Not Directory.Exists(CStr(source)) Then
                Throw New SqlException("A network-related or instance-specific error occurred while establishing a connection to SQL Server. The server was not found or was not accessible. (Data Source: " & CStr(source) & ")")
            End If
            _folder = CStr(source)
            Dim file As String = ":memory:"
            If csb.TryGetValue("Initial Catalog", catalog) AndAlso CStr(catalog) <> "" AndAlso Not String.Equals(CStr(catalog), "master", StringComparison.OrdinalIgnoreCase) Then
                file = DatabaseFile(CStr(catalog))
                If file Is Nothing Then Throw New SqlException("Cannot open database """ & CStr(catalog) & """ requested by the login. The login failed.")
            End If
            _inner = OpenFile(file)
            Run("CREATE TEMP VIEW sys_objects AS SELECT lower(name) AS object_id, name, 'U' AS type FROM main.sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' AND name <> 'sys_procedures' " &
                "UNION ALL SELECT lower(name), name, 'P' FROM main.sys_procedures")
        End Sub

        Public Sub Close()
            If _inner IsNot Nothing Then _inner.Dispose()
            _inner = Nothing
        End Sub

        ''' <summary>
        ''' This Dispose implements no IDisposable, unlike the library's SqlConnection, so this
        ''' class cannot stand in a Using block; it only closes.
        ''' </summary>
        Public Sub Dispose()
            Close()
        End Sub

        ''' <summary>The database file of a name (compared without case, as SQL Server does), or Nothing.</summary>
        Private Function DatabaseFile(ByVal name As String) As String
            For Each f As String In Directory.GetFiles(_folder, "*.db")
                If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then Return f
            Next
            Return Nothing
        End Function

        Private Shared Function OpenFile(ByVal file As String) As SqliteConnection
            Dim conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using cmd As New SqliteCommand("CREATE TABLE IF NOT EXISTS sys_procedures (name TEXT PRIMARY KEY COLLATE NOCASE, parameters TEXT, body TEXT)", conn)
                cmd.ExecuteNonQuery()
            End Using
            Return conn
        End Function

        Private Sub Run(ByVal sql As String, ByVal ParamArray values() As Object)
            Using cmd As New SqliteCommand(sql, _inner)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Friend Sub CreateDatabase(ByVal name As String)
            If DatabaseFile(name) IsNot Nothing Then Throw New SqlException("Database '" & name & "' already exists. Choose a different database name.")
            OpenFile(Path.Combine(_folder, name & ".db")).Dispose()
        End Sub

        ''' <summary>Fills the connection's sys_databases with master and the database files of the folder.</summary>
        Friend Sub ListDatabases()
            Run("CREATE TEMP TABLE IF NOT EXISTS sys_databases (name TEXT COLLATE NOCASE); DELETE FROM sys_databases; INSERT INTO sys_databases VALUES ('master')")
            For Each f As String In Directory.GetFiles(_folder, "*.db")
                Run("INSERT INTO sys_databases VALUES (@p0)", Path.GetFileNameWithoutExtension(f))
            Next
        End Sub

        Friend Sub CreateProcedure(ByVal name As String, ByVal parameters As String, ByVal body As String)
            Using cmd As New SqliteCommand("SELECT Count(*) FROM sys_objects WHERE object_id = lower(@p0)", _inner)
                cmd.Parameters.AddWithValue("@p0", name)
                If CLng(cmd.ExecuteScalar()) > 0 Then Throw New SqlException("There is already an object named '" & name & "' in the database.")
            End Using
            Run("INSERT INTO sys_procedures VALUES (@p0, @p1, @p2)", name, parameters, body)
        End Sub

        Friend Function Procedure(ByVal name As String) As String()
            Using cmd As New SqliteCommand("SELECT name, parameters, body FROM sys_procedures WHERE name = @p0", _inner)
                cmd.Parameters.AddWithValue("@p0", name)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    If Not r.Read() Then Throw New SqlException("Could not find stored procedure '" & name & "'.")
                    Return New String() {r.GetString(0), r.GetString(1), r.GetString(2)}
                End Using
            End Using
        End Function
    End Class

    Friend Class SqlParameterCollection
        Friend ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            ' A name given again replaces its value here, and names match without case; the
            ' library's AddWithValue adds a further parameter each time and returns it.
            Values(parameterName) = value
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Friend Class SqlCommand
        Public Property CommandText As String = ""
        ''' <summary>
        ''' CommandType is never read, so StoredProcedure still runs CommandText as a T-SQL batch;
        ''' the library's SqlCommand calls the procedure of that name instead.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As SqlConnection
        Public ReadOnly Property Parameters As New SqlParameterCollection

        Private Shared ReadOnly IsoDate As New Regex("^\d{4}-\d\d-\d\dT\d\d:\d\d:\d\d(\.\d+)?$")

        Public Function ExecuteNonQuery() As Integer
            Try
                Dim cmd As SqliteCommand = Prepare(CommandText, Parameters.Values)
                Return If(cmd Is Nothing, -1, cmd.ExecuteNonQuery())
            Catch ex As SqliteException
                Throw New SqlException(ex.Message)
            End Try
        End Function

        Public Function ExecuteScalar() As Object
            Try
                Dim cmd As SqliteCommand = Prepare(CommandText, Parameters.Values)
                Return If(cmd Is Nothing, Nothing, FromDb(cmd.ExecuteScalar()))
            Catch ex As SqliteException
                Throw New SqlException(ex.Message)
            End Try
        End Function

        Public Function ExecuteReader() As SqlDataReader
            Try
                Return New SqlDataReader(Prepare(CommandText, Parameters.Values).ExecuteReader())
            Catch ex As SqliteException
                Throw New SqlException(ex.Message)
            End Try
        End Function

        ''' <summary>A value as SQLite gets it: dates as sortable text, bits as 1/0.</summary>
        Private Shared Function ToDb(ByVal value As Object) As Object
            If value Is Nothing Then Return DBNull.Value
            If TypeOf value Is Date Then
                Dim d As Date = CDate(value)
                Return d.ToString(If(d.Millisecond = 0, "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff"), CultureInfo.InvariantCulture)
            End If
            If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
            Return value
        End Function

        ''' <summary>A date computed by SQLite (e.g. MAX of a datetime column) comes back as its text.</summary>
        Friend Shared Function FromDb(ByVal value As Object) As Object
            ' Any string of this shape becomes a Date, even one stored in a text column, whereas
            ' SQL Server hands such a column back as a String.
            If TypeOf value Is String AndAlso IsoDate.IsMatch(CStr(value)) Then Return Date.Parse(CStr(value), CultureInfo.InvariantCulture)
            Return value
        End Function

        ''' <summary>
        ''' The SQLite command that runs a T-SQL batch, or Nothing when the batch was done here
        ''' (CREATE DATABASE, CREATE PROCEDURE, an IF whose condition is false, an empty batch).
        ''' </summary>
        Friend Function Prepare(ByVal sql As String, ByVal values As Dictionary(Of String, Object)) As SqliteCommand
            Const opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
            Dim m As Match
            sql = sql.Trim()
            ' An empty or blank batch returns Nothing, so ExecuteNonQuery gives -1 and
            ' ExecuteScalar Nothing; the library's SqlCommand throws InvalidOperationException for
            ' an empty CommandText.
            If sql = "" Then Return Nothing
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection.")

            ' IF [NOT] EXISTS (query) statement
            m = Regex.Match(sql, "^IF\s+(NOT\s+)?EXISTS\s*\(", opt)
            If m.Success Then
                Dim depth As Integer = 1, i As Integer = m.Length
                Do While depth > 0
                    If i >= sql.Length Then Throw New SqlException("Incorrect syntax near '" & sql & "'.")
                    If sql(i) = "("c Then depth += 1
                    If sql(i) = ")"c Then depth -= 1
                    i += 1
                Loop
                Dim cond As SqliteCommand = Prepare("SELECT EXISTS (" & sql.Substring(m.Length, i - 1 - m.Length) & ")", values)
                If (CLng(cond.ExecuteScalar()) <> 0) = m.Groups(1).Success Then Return Nothing
                Return Prepare(sql.Substring(i), values)
            End If

            m = Regex.Match(sql, "^CREATE\s+DATABASE\s+\[?(.+?)\]?$", opt)
            If m.Success Then
                Connection.CreateDatabase(m.Groups(1).Value.Replace("]]", "]"))
                Return Nothing
            End If

            m = Regex.Match(sql, "^CREATE\s+PROC(EDURE)?\s+\[?(\w+)\]?(.*?)\bAS\b(.*)$", opt)
            If m.Success Then
                Connection.CreateProcedure(m.Groups(2).Value, m.Groups(3).Value, m.Groups(4).Value)
                Return Nothing
            End If

            ' EXEC name arg, arg: the procedure's parameters take the arguments by position, else their defaults.
            m = Regex.Match(sql, "^EXEC(UTE)?\s+\[?(\w+)\]?(.*)$", opt)
            If m.Success Then
                Dim proc() As String = Connection.Procedure(m.Groups(2).Value)
                Dim args As MatchCollection = Regex.Matches(m.Groups(3).Value, "N?'(?:[^']|'')*'|[^,\s][^,]*")
                Dim params As MatchCollection = Regex.Matches(proc(1), "(@\w+)\s+\w+(?:\s*\([^)]*\))?(?:\s*=\s*(N?'(?:[^']|'')*'|[^,\s)]+))?")
                If args.Count > params.Count Then Throw New SqlException("Procedure or function " & proc(0) & " has too many arguments specified.")
                Dim bound As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For p As Integer = 0 To params.Count - 1
                    If p < args.Count Then
                        bound(params(p).Groups(1).Value) = Literal(args(p).Value.Trim(), values)
                    ElseIf params(p).Groups(2).Success Then
                        bound(params(p).Groups(1).Value) = Literal(params(p).Groups(2).Value, values)
                    Else
                        Throw New SqlException("Procedure or function '" & proc(0) & "' expects parameter '" & params(p).Groups(1).Value & "', which was not supplied.")
                    End If
                Next
                Return Prepare(proc(2), bound)
            End If

            If Regex.IsMatch(sql, "\bsys\.databases\b", opt) Then Connection.ListDatabases()

            Dim cmd As New SqliteCommand(Translate(sql), Connection.Inner)
            For Each v As KeyValuePair(Of String, Object) In values
                cmd.Parameters.AddWithValue(v.Key, ToDb(v.Value))
            Next
            Return cmd
        End Function

        ''' <summary>An EXEC argument or parameter default: a variable of the batch, a string, NULL or a number.</summary>
        Private Shared Function Literal(ByVal text As String, ByVal values As Dictionary(Of String, Object)) As Object
            Dim n As Double
            If text.StartsWith("@") Then
                If Not values.ContainsKey(text) Then Throw New SqlException("Must declare the scalar variable """ & text & """.")
                Return values(text)
            End If
            If text.StartsWith("'") OrElse text.StartsWith("N'", StringComparison.OrdinalIgnoreCase) Then Return text.Substring(text.IndexOf("'"c) + 1, text.Length - text.IndexOf("'"c) - 2).Replace("''", "'")
            If String.Equals(text, "NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
            If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return If(n = Math.Floor(n) AndAlso Math.Abs(n) < Long.MaxValue, CObj(CLng(n)), n)
            Return text
        End Function

        ''' <summary>T-SQL that SQLite reads otherwise: IDENTITY, (max), GETDATE(), TOP, SCOPE_IDENTITY(), sys.objects, OBJECT_ID.</summary>
        Private Shared Function Translate(ByVal sql As String) As String
            Const opt As RegexOptions = RegexOptions.IgnoreCase
            sql = Regex.Replace(sql, "\bint\s+IDENTITY\s*(\(\s*\d+\s*,\s*\d+\s*\))?(\s+NOT\s+NULL)?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", opt)
            sql = Regex.Replace(sql, "\(\s*max\s*\)", "", opt)
            sql = Regex.Replace(sql, "\bGETDATE\s*\(\s*\)", "(strftime('%Y-%m-%dT%H:%M:%S','now','localtime'))", opt)
            sql = Regex.Replace(sql, "\bsys\.(objects|databases)\b", "sys_$1", opt)
            sql = Regex.Replace(sql, "\bOBJECT_ID\s*\(", "lower(", opt)
            ' SCOPE_IDENTITY() is the identity of an insert of the same batch, else NULL.
            Dim m As Match = Regex.Match(sql, "\bSCOPE_IDENTITY\s*\(\s*\)", opt)
            ' The library's SCOPE_IDENTITY() gives the last identity inserted in the same scope;
            ' here it becomes last_insert_rowid() whenever the word INSERT appears anywhere
            ' earlier in the text, and NULL otherwise.
            If m.Success Then sql = sql.Remove(m.Index, m.Length).Insert(m.Index, If(Regex.IsMatch(sql.Substring(0, m.Index), "\bINSERT\b", opt), "last_insert_rowid()", "NULL"))
            m = Regex.Match(sql, "\bTOP\s*(\(\s*(?<n>@\w+|\d+)\s*\)|(?<n>\d+))", opt)
            If m.Success Then sql = sql.Remove(m.Index, m.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & m.Groups("n").Value
            Return sql
        End Function
    End Class

    Friend Class SqlDataReader
        Private ReadOnly _inner As SqliteDataReader

        Friend Sub New(ByVal inner As SqliteDataReader)
            _inner = inner
        End Sub

        Public Function Read() As Boolean
            Return _inner.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return SqlCommand.FromDb(_inner(name))
            End Get
        End Property

        Public Sub Close()
            _inner.Close()
        End Sub
    End Class

    Friend Class SqlDataAdapter
        Private ReadOnly _command As SqlCommand

        Public Sub New(ByVal selectCommand As SqlCommand)
            _command = selectCommand
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Try
                Using da As New SqliteDataAdapter(_command.Prepare(_command.CommandText, _command.Parameters.Values))
                    Return da.Fill(dataTable)
                End Using
            Catch ex As SqliteException
                Throw New SqlException(ex.Message)
            End Try
        End Function
    End Class

End Namespace
