' Checks in three stages whether a SQL Server instance answers, whether the configured database
' opens, and whether the tables and stored procedures a module needs exist, and can create the
' missing database and objects. The constructor splits the given connection string into a
' server-only string without Initial Catalog and the database name. StartCheck fills the three
' flags in order, each only after the one before succeeds. CreateDatabase connects through the
' server-only string because the database may not exist yet. CreateTablesAndProcedures uses the
' full string, so it needs the database and should run after CreateDatabase.
Imports System.Data.SqlClient
Imports System.Threading

Public Class clsSqlServerTester

    ''' <summary>
    ''' Selects both the object set StartCheck looks for and the creation script
    ''' CreateTablesAndProcedures runs.
    ''' </summary>
    Public Enum enuModul
        garnovexTimeCatcher = 0
        garnovexAbsence = 1
    End Enum

    Private _Modul As enuModul

    ''' <summary>
    ''' These three flags start False, only StartCheck sets them, and nothing resets them, so a
    ''' second StartCheck on the same object cannot clear an earlier True.
    ''' </summary>
    Private _SqlServerConnectionIsOK As Boolean = False
    Private _DatabaseAvailabilityIsOK As Boolean = False
    Private _TablesAndProceduresAvailabilityIsOK As Boolean = False

    ''' <summary>
    ''' The full string as passed in. The server-only string and the database name below are derived
    ''' from it once, in the constructor.
    ''' </summary>
    Private _SqlConnectionString_Org As String = ""
    Private _SqlConnectionString_Test As String = ""
    Private _DatabaseName As String = ""


    ''' <summary>
    ''' Example: "Data Source=srv;Initial Catalog=db;Integrated Security=True" is cut at each ";",
    ''' and each piece that does not contain INITIAL CATALOG in any letter case is appended with a
    ''' leading ";". This gives ";Data Source=srv;Integrated Security=True" and the name "db". An
    ''' empty string leaves both derived fields empty.
    ''' </summary>
    Public Sub New(ByVal SqlConnectionString As String, ByVal Modul As enuModul)
        Dim tmpArray() As String
        Dim tmpArrayString As String
        Dim tmpSplit() As String = New String() {";"}

        Me._Modul = Modul

        _SqlConnectionString_Org = SqlConnectionString

        If _SqlConnectionString_Org.Length > 0 Then
            tmpArray = _SqlConnectionString_Org.Split(tmpSplit, System.StringSplitOptions.None)

            If tmpArray.Length > 0 Then
                For Each tmpArrayString In tmpArray
                    ' The match looks for the text anywhere in the piece. If more than one piece
                    ' matches, the last one sets the name, and the name is everything after the
                    ' first "=" with any spaces kept.
                    If (tmpArrayString.ToUpper.IndexOf("Initial Catalog".ToUpper) < 0) Then
                        _SqlConnectionString_Test &= ";" & tmpArrayString
                    Else
                        _DatabaseName = tmpArrayString.Substring(tmpArrayString.IndexOf("=") + 1)
                    End If
                Next
                ' Drops the ";" the loop put in front of the first kept piece.
                _SqlConnectionString_Test = _SqlConnectionString_Test.Substring(1)
            End If
        End If
    End Sub


    Public ReadOnly Property SqlServerConnectionIsOK As Boolean
        Get
            Return _SqlServerConnectionIsOK
        End Get
    End Property

    Public ReadOnly Property DatabaseAvailabilityIsOK As Boolean
        Get
            Return _DatabaseAvailabilityIsOK
        End Get
    End Property

    Public ReadOnly Property TablesAndProceduresAvailabilityIsOK As Boolean
        Get
            Return _TablesAndProceduresAvailabilityIsOK
        End Get
    End Property

    ''' <summary>
    ''' Under On Error Resume Next, a failing statement is skipped and execution goes on. A failed
    ''' Open therefore shows up only as a connection state other than Open, and the checks below
    ''' then leave the method with the remaining flags False.
    ''' </summary>
    Public Sub StartCheck()
        On Error Resume Next

        Dim conn As New SqlConnection()
        Dim comm As New SqlCommand()


        ' A string containing "<" or ">" is taken as not yet filled in, and the check stops before
        ' any connection attempt.
        If _SqlConnectionString_Test.Length = 0 OrElse _SqlConnectionString_Test.IndexOf("<") >= 0 OrElse _SqlConnectionString_Test.IndexOf(">") >= 0 Then
            Return
        End If

        conn.ConnectionString = _SqlConnectionString_Test

        conn.Open()
        If Not conn.State = ConnectionState.Open Then
            Return
        End If

        _SqlServerConnectionIsOK = True

        If _SqlConnectionString_Org.Length = 0 OrElse _SqlConnectionString_Org.IndexOf("<") >= 0 OrElse _SqlConnectionString_Org.IndexOf(">") >= 0 Then
            GoTo CloseConnection
        End If

        ' Reopens the connection with the full string, so a successful open shows that the named
        ' database exists and can be reached with these credentials.
        conn.Close()
        conn.ConnectionString = _SqlConnectionString_Org

        conn.Open()
        If Not conn.State = ConnectionState.Open Then
            Return
        End If

        _DatabaseAvailabilityIsOK = True

        comm.CommandType = CommandType.Text
        comm.Connection = conn

        ' Each query counts sys.objects rows for one name with type 'U' (user table) or 'P'
        ' (stored procedure). CBool turns a count of 0 into False, and the first missing object
        ' jumps to CloseConnection with the last flag left False. A Modul value outside both enum
        ' members checks nothing and still sets the flag.
        If _Modul = enuModul.garnovexTimeCatcher Then
            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('garnovexTimeCatcher_Data') AND type = 'U'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('CopyTimes') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetNextDateTime') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res2_1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res2_1_by_Res1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res2_2') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res2_2_by_Res1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res2_2_by_Res1_and_Res2_1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res2_2_by_Res2_1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res3_1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res3_1_by_Res1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res3_2') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res3_2_by_Res1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res3_2_by_Res1_and_Res3_1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetResources_Res3_2_by_Res3_1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetStatistic_by_Date') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetStatistic_by_Date_and_Res1') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('GetTimes') AND type = 'P'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If

        ElseIf _Modul = enuModul.garnovexAbsence Then
            ' The Absence module verifies a single table and no procedures.
            comm.CommandText = "SELECT Count(*) FROM sys.objects WHERE object_id = OBJECT_ID('garnovexAbsence_Data') AND type = 'U'"
            If CBool(comm.ExecuteScalar()) = False Then
                GoTo CloseConnection
            End If
        End If

        _TablesAndProceduresAvailabilityIsOK = True

' Reached both from the GoTo jumps and by falling through after a full pass. Dispose closes the
' connection.
CloseConnection:
        conn.Dispose()

    End Sub

    ''' <summary>
    ''' Does nothing when the constructor found no database name. The name goes into the CREATE
    ''' statement in brackets with each "]" doubled, so a]b becomes [a]]b]. The existence test
    ''' compares it through a parameter instead.
    ''' </summary>
    Public Sub CreateDatabase()
        Dim conn As New SqlConnection()
        Dim comm As New SqlCommand()

        Try


            If _DatabaseName.Length > 0 Then

                conn.ConnectionString = _SqlConnectionString_Test

                conn.Open()

                comm.Connection = conn
                comm.CommandType = CommandType.Text

                comm.CommandText = "IF NOT EXISTS (SELECT name FROM sys.databases WHERE name = @DatabaseName)" & vbCrLf & _
                                   "CREATE DATABASE [" & _DatabaseName.Replace("]", "]]") & "]"
                comm.Parameters.AddWithValue("@DatabaseName", _DatabaseName)

                Call comm.ExecuteNonQuery()
                ' Pauses five seconds after the statement before the method returns.
                Call Thread.Sleep(5000)

            End If

        Catch ex As Exception
            ' Any failure, including a failed Open, goes to the shared handler and is not
            ' rethrown, so the caller cannot tell from here whether the database was created.
            Call modHelperFunctions.HandleExeption(ex)
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the script for the current module, then runs it statement by statement on the database
    ''' named in the full connection string. A null or empty script does nothing.
    ''' </summary>
    Public Sub CreateTablesAndProcedures()
        Dim tmpSqlScript As String = Nothing
        Dim tmpStatements() As String
        Dim tmpStatement As String
        Dim tmpSeparators() As String = New String() {"GO"}
        Dim conn As New SqlConnection()
        Dim comm As New SqlCommand()

        Try

            If _Modul = enuModul.garnovexTimeCatcher Then
                tmpSqlScript = modHelperFunctions.GetTimeCatcherSqlServerCreationScriptText()
            ElseIf _Modul = enuModul.garnovexAbsence Then
                tmpSqlScript = modHelperFunctions.GetAbsenceSqlServerCreationScriptText()
            End If

            If Not tmpSqlScript Is Nothing AndAlso tmpSqlScript.Length > 0 Then

                conn.ConnectionString = _SqlConnectionString_Org

                conn.Open()

                comm.Connection = conn
                comm.CommandType = CommandType.Text

                ' The script is cut at each occurrence of the exact uppercase text GO, wherever it
                ' appears, and empty pieces are dropped. Each remaining piece runs as its own
                ' command, in script order.
                tmpStatements = tmpSqlScript.Split(tmpSeparators, System.StringSplitOptions.RemoveEmptyEntries)

                For Each tmpStatement In tmpStatements
                    comm.CommandText = tmpStatement
                    ' No transaction wraps the loop. If one piece throws, the pieces before it
                    ' stay applied, the rest are skipped, and control goes to the handler.
                    comm.ExecuteNonQuery()
                Next

                Call Thread.Sleep(5000)

            End If

        Catch ex As Exception
            Call modHelperFunctions.HandleExeption(ex)
        Finally
            ' Runs whether or not the script succeeded, so the connection opened above is always
            ' closed.
            conn.Close()
        End Try

    End Sub

End Class
