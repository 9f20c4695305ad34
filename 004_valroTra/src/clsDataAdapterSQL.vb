' Exposes one SQL Server-backed implementation of IDataAdapter for storing, copying and listing
' time entries and for filling the resource lookup lists. The constructor starts a
' clsSqlServerTester check, and every public method first reads its
' TablesAndProceduresAvailabilityIsOK flag; while that flag is not True, the Subs do nothing, the
' list functions return Nothing and GetNextDateTime returns the current time. Each call opens its
' own connection from modSettings.SqlServerConnectionString and runs one EXEC or DML statement as
' command text, passing nullable values through AddParameter. Read results are wrapped in a new
' BindingSource over a DataTable for the caller to bind. Exceptions go to
' modHelperFunctions.HandleExeption and are not rethrown, and the connection is closed after the
' Try block whether or not the call succeeded.
Imports System.Data.SqlClient

Public Class clsDataAdapterSQL
    Implements IDataAdapter

    ''' <summary>
    ''' Created once per adapter instance and shared by all methods, which read its availability
    ''' flag before touching the database; no method here re-runs the check, so the flag's value is
    ''' whatever the tester currently reports.
    ''' </summary>
    Private mySqlServerTester As clsSqlServerTester

    Public Sub New()
        ' The tester receives the same connection string the methods later use, plus the module
        ' value the code passes for this adapter.
        mySqlServerTester = New clsSqlServerTester(modSettings.SqlServerConnectionString, clsSqlServerTester.enuModul.garnovexTimeCatcher)
        ' The check is started here, before any data method can run, so the first call already has
        ' a flag to read; what StartCheck does while running is up to the tester.
        mySqlServerTester.StartCheck()
    End Sub

    ''' <summary>
    ''' Shared helper that adds one named parameter, letting AddWithValue infer the SQL type from
    ''' the runtime type of value (Date becomes a date-time, String a Unicode string).
    ''' </summary>
    Private Shared Sub AddParameter(ByVal cmd As SqlClient.SqlCommand, ByVal name As String, ByVal value As Object)
        ' SqlClient treats a parameter whose Value is Nothing as not supplied, which makes the
        ' statement fail; swapping in DBNull.Value sends SQL NULL instead, so a Nothing string
        ' from the UI stores or filters as NULL. Date arguments are value types and never reach
        ' this branch.
        If value Is Nothing Then
            cmd.Parameters.AddWithValue(name, DBNull.Value)
        Else
            cmd.Parameters.AddWithValue(name, value)
        End If
    End Sub

    ''' <summary>
    ''' Builds the fixed ten-column layout the statistic methods fill by position; ByRef lets the
    ''' method replace the caller's table reference with Nothing when adding columns fails.
    ''' </summary>
    Private Sub SetColumnDefinition_Statistic(ByRef dt As DataTable)
        Try
            dt.Columns.Add("Date", GetType(String))
            dt.Columns.Add("Time", GetType(String))
            ' Diff is the only non-string column; the statistic methods put a DateDiff result
            ' here, and the Long value is converted when the row is added.
            dt.Columns.Add("Diff", GetType(Integer))
            dt.Columns.Add("Resource1", GetType(String))
            dt.Columns.Add("Resource2_1", GetType(String))
            dt.Columns.Add("Resource2_2", GetType(String))
            dt.Columns.Add("Resource3_1", GetType(String))
            dt.Columns.Add("Resource3_2", GetType(String))
            dt.Columns.Add("Description1", GetType(String))
            dt.Columns.Add("Description2", GetType(String))
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            ' After this the caller's dtResult is Nothing, so the first Rows.Add in the statistic
            ' loop throws, is caught there, and that method returns Nothing.
            dt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the single row with this ID; a missing ID affects zero rows and is not reported,
    ''' because the ExecuteNonQuery count is discarded.
    ''' </summary>
    Public Sub DeleteTime(ByVal ID As Integer) Implements IDataAdapter.DeleteTime
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            ' When the availability check has not passed, the method returns without opening a
            ' connection and without any message.
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                Dim strQuery As String
                ' ID is an Integer, so concatenating it yields only digits and an optional minus
                ' sign, e.g. 42 gives "... WHERE [ID] =  42".
                strQuery = "DELETE FROM [garnovexTimeCatcher_Data] WHERE [ID] =  " & ID
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                ' If Open throws, SqlCon is already assigned, so the Close after the Try still
                ' runs on the unopened connection, where Close has no effect.
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                'Execute Command
                SqlCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        ' Runs on both success and handled failure; SqlCon stays Nothing only when the
        ' availability check failed, in which case nothing was opened.
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Inserts one new time entry; StartDate and EndDate go to the due start and end columns, and
    ''' the seven strings map one to one onto the same-named columns.
    ''' </summary>
    Public Sub SaveTime(ByVal StartDate As Date, ByVal EndDate As Date, Resource1 As String, Resource2_1 As String, Resource2_2 As String, Resource3_1 As String, Resource3_2 As String, Description1 As String, Description2 As String) Implements IDataAdapter.SaveTime
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                Dim strQuery As String
                ' The ID column is not in the column list, so this statement never supplies an ID
                ' value.
                strQuery = "INSERT INTO [garnovexTimeCatcher_Data] ([DueStartDateTime],[DueEndDateTime],[Resource1],[Resource2_1],[Resource2_2],[Resource3_1],[Resource3_2],[Description1],[Description2]) VALUES (@DueStartDateTime,@DueEndDateTime,@Resource1,@Resource2_1,@Resource2_2,@Resource3_1,@Resource3_2,@Description1,@Description2)"
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                ' Parameter names must match the placeholders in strQuery exactly; a name missing
                ' here makes SQL Server reject the statement, and the exception is handled without
                ' an insert.
                AddParameter(SqlCmd, "@DueStartDateTime", StartDate)
                AddParameter(SqlCmd, "@DueEndDateTime", EndDate)
                ' Any of the seven string arguments may be Nothing and is then stored as NULL
                ' through AddParameter.
                AddParameter(SqlCmd, "@Resource1", Resource1)
                AddParameter(SqlCmd, "@Resource2_1", Resource2_1)
                AddParameter(SqlCmd, "@Resource2_2", Resource2_2)
                AddParameter(SqlCmd, "@Resource3_1", Resource3_1)
                AddParameter(SqlCmd, "@Resource3_2", Resource3_2)
                AddParameter(SqlCmd, "@Description1", Description1)
                AddParameter(SqlCmd, "@Description2", Description2)
                'Execute Command
                SqlCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        ' Closing here also releases the command, which holds no other resources this method
        ' keeps.
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Overwrites all nine data columns of the row with this ID, so the caller must pass every
    ''' value, not only the changed ones; a Nothing string clears that column to NULL.
    ''' </summary>
    Public Sub UpdateTime(ByVal StartDate As Date, ByVal EndDate As Date, Resource1 As String, Resource2_1 As String, Resource2_2 As String, Resource3_1 As String, Resource3_2 As String, Description1 As String, Description2 As String, ByVal ID As Integer) Implements IDataAdapter.UpdateTime
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                Dim strQuery As String
                ' Data values travel as parameters while the Integer ID is appended as text, e.g.
                ' ID 7 ends the statement with "WHERE [ID] = 7"; a missing ID updates zero rows
                ' silently.
                strQuery = "UPDATE [garnovexTimeCatcher_Data] SET [DueStartDateTime] = @DueStartDateTime, [DueEndDateTime] = @DueEndDateTime, [Resource1] = @Resource1, [Resource2_1] = @Resource2_1, [Resource2_2] = @Resource2_2, [Resource3_1] = @Resource3_1, [Resource3_2] = @Resource3_2, [Description1] = @Description1, [Description2] = @Description2 WHERE [ID] = " & ID
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                AddParameter(SqlCmd, "@DueStartDateTime", StartDate)
                AddParameter(SqlCmd, "@DueEndDateTime", EndDate)
                AddParameter(SqlCmd, "@Resource1", Resource1)
                AddParameter(SqlCmd, "@Resource2_1", Resource2_1)
                AddParameter(SqlCmd, "@Resource2_2", Resource2_2)
                AddParameter(SqlCmd, "@Resource3_1", Resource3_1)
                AddParameter(SqlCmd, "@Resource3_2", Resource3_2)
                AddParameter(SqlCmd, "@Description1", Description1)
                AddParameter(SqlCmd, "@Description2", Description2)
                'Execute Command
                SqlCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs the CopyTimes procedure with only the ID argument; what the copy contains is decided by
    ''' the procedure.
    ''' </summary>
    Public Sub CopyTimes(ByVal ID As Integer) Implements IDataAdapter.CopyTimes
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                Dim strQuery As String
                ' The ID is passed as a positional literal, e.g. "EXEC CopyTimes 12".
                strQuery = "EXEC CopyTimes " & ID
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                'Execute Command
                SqlCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
    End Sub

    Public Sub CopyTimesWithNextTime(ByVal ID As Integer, ByVal NextDateTime As Date) Implements IDataAdapter.CopyTimesWithNextTime
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                Dim strQuery As String
                ' The first argument is a literal and the second a parameter placeholder, so the
                ' procedure receives them by position, not by name.
                strQuery = "EXEC CopyTimes " & ID & ", @NextDateTime"
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                ' NextDateTime is a Date, so this parameter always carries a value; it is a
                ' natural companion to the value returned by GetNextDateTime.
                AddParameter(SqlCmd, "@NextDateTime", NextDateTime)
                'Execute Command
                SqlCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads the first resource list; the same open, fill and wrap steps recur in every GetResource
    ''' method below and differ only in the procedure name and the filter parameters.
    ''' </summary>
    Public Function GetResource_Res1() As BindingSource Implements IDataAdapter.GetResource_Res1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            ' When the check fails, myBindingSource stays Nothing and is returned as Nothing, so
            ' callers must handle a missing list.
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                Dim strQuery As String
                strQuery = "EXEC GetResources_Res1"
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                ' Fill keeps an already open connection open, so the Close after the Try is what
                ' releases it; the table's columns and their types come from the procedure's first
                ' result set.
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                ' A fresh BindingSource per call means each caller gets its own current position
                ' and filter over its own table copy.
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        ' Closing after Fill does not affect the returned data, because the DataTable is fully
        ' loaded in memory.
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        ' Returns Nothing when the check failed or any step threw, otherwise a BindingSource,
        ' possibly over an empty table when the procedure returns no rows.
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Unfiltered second-level list, loaded the same way as GetResource_Res1.
    ''' </summary>
    Public Function GetResource_Res2_1() As BindingSource Implements IDataAdapter.GetResource_Res2_1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                ' The procedure name is put directly into CommandText here instead of through a
                ' strQuery variable; the result is the same.
                SqlCmd.CommandText = "EXEC GetResources_Res2_1"
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Second-level list filtered by a first-level value; a Nothing Resource1 is sent as NULL, and
    ''' how the procedure treats NULL decides the result.
    ''' </summary>
    Public Function GetResource_Res2_1_by_Res1(ByVal Resource1 As String) As BindingSource Implements IDataAdapter.GetResource_Res2_1_by_Res1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res2_1_by_Res1 @Resource1"
                ' Adding the parameter before assigning the connection is harmless, because
                ' parameters belong to the command and are only sent at Fill.
                AddParameter(SqlCmd, "@Resource1", Resource1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Unfiltered list for the other second-level resource.
    ''' </summary>
    Public Function GetResource_Res2_2() As BindingSource Implements IDataAdapter.GetResource_Res2_2
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res2_2"
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Second-level list filtered by the first-level resource only.
    ''' </summary>
    Public Function GetResource_Res2_2_by_Res1(ByVal Resource1 As String) As BindingSource Implements IDataAdapter.GetResource_Res2_2_by_Res1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res2_2_by_Res1 @Resource1"
                AddParameter(SqlCmd, "@Resource1", Resource1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Filters by two values; the placeholders are positional in the EXEC text, so their order must
    ''' match the procedure's parameter order, while the parameter names only have to match the
    ''' placeholders.
    ''' </summary>
    Public Function GetResource_Res2_2_by_Res1_and_Res2_1(ByVal Resource1 As String, ByVal Resource2_1 As String) As BindingSource Implements IDataAdapter.GetResource_Res2_2_by_Res1_and_Res2_1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                ' For example, Resource1 and Resource2_1 both Nothing send "EXEC ... NULL, NULL"
                ' in effect.
                SqlCmd.CommandText = "EXEC GetResources_Res2_2_by_Res1_and_Res2_1 @Resource1, @Resource2_1"
                AddParameter(SqlCmd, "@Resource1", Resource1)
                AddParameter(SqlCmd, "@Resource2_1", Resource2_1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Filters the second-level list by the sibling value alone, without the first-level value.
    ''' </summary>
    Public Function GetResource_Res2_2_by_Res2_1(Resource2_1 As String) As BindingSource Implements IDataAdapter.GetResource_Res2_2_by_Res2_1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res2_2_by_Res2_1 @Resource2_1"
                AddParameter(SqlCmd, "@Resource2_1", Resource2_1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Unfiltered first list of the third resource level.
    ''' </summary>
    Public Function GetResource_Res3_1() As BindingSource Implements IDataAdapter.GetResource_Res3_1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res3_1"
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Third-level list filtered by the first-level value.
    ''' </summary>
    Public Function GetResource_Res3_1_by_Res1(ByVal Resource1 As String) As BindingSource Implements IDataAdapter.GetResource_Res3_1_by_Res1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res3_1_by_Res1 @Resource1"
                AddParameter(SqlCmd, "@Resource1", Resource1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Unfiltered second list of the third resource level.
    ''' </summary>
    Public Function GetResource_Res3_2() As BindingSource Implements IDataAdapter.GetResource_Res3_2
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res3_2"
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Third-level list filtered by the first-level value only.
    ''' </summary>
    Public Function GetResource_Res3_2_by_Res1(ByVal Resource1 As String) As BindingSource Implements IDataAdapter.GetResource_Res3_2_by_Res1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res3_2_by_Res1 @Resource1"
                AddParameter(SqlCmd, "@Resource1", Resource1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Two-value filter with positional placeholders, matching the layout of
    ''' GetResource_Res2_2_by_Res1_and_Res2_1.
    ''' </summary>
    Public Function GetResource_Res3_2_by_Res1_and_Res3_1(Resource1 As String, Resource3_1 As String) As BindingSource Implements IDataAdapter.GetResource_Res3_2_by_Res1_and_Res3_1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res3_2_by_Res1_and_Res3_1 @Resource1, @Resource3_1"
                AddParameter(SqlCmd, "@Resource1", Resource1)
                AddParameter(SqlCmd, "@Resource3_1", Resource3_1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Third-level list filtered by its sibling value alone.
    ''' </summary>
    Public Function GetResource_Res3_2_by_Res3_1(ByVal Resource3_1 As String) As BindingSource Implements IDataAdapter.GetResource_Res3_2_by_Res3_1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = "EXEC GetResources_Res3_2_by_Res3_1 @Resource3_1"
                AddParameter(SqlCmd, "@Resource3_1", Resource3_1)
                SqlCmd.Connection = SqlCon
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Lists time entries for one first-level resource, with intCounts passed as the procedure's
    ''' second argument; the returned columns are whatever getTimes selects.
    ''' </summary>
    Public Function GetTimes(Resource1 As String, intCounts As Integer) As BindingSource Implements IDataAdapter.GetTimes
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                Dim strQuery As String
                ' Resource1 is a parameter, but intCounts is appended as text, e.g. 50 gives "EXEC
                ' getTimes @Resource1, 50".
                strQuery = "EXEC getTimes @Resource1, " & intCounts
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                AddParameter(SqlCmd, "@Resource1", Resource1)
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dt
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Returns the date and time the procedure reports for a resource, falling back to the current
    ''' time; it never returns Nothing, because Date is a value type.
    ''' </summary>
    Public Function GetNextDateTime(ByVal Resource1 As String) As Date Implements IDataAdapter.GetNextDateTime
        ' Preset so that a failed availability check still returns a usable value.
        Dim strDate As String = Date.Now.ToString
        Dim obj As Object
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Dim strQuery As String
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                'Öffnen der Verbindung und Command erstellen
                strQuery = "EXEC getNextDateTime @Resource1"
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                AddParameter(SqlCmd, "@Resource1", Resource1)

                ' ExecuteScalar reads only the first column of the first row; it returns Nothing
                ' when there are no rows and DBNull.Value when that column is NULL.
                obj = SqlCmd.ExecuteScalar()

                ' DBNull.Value turns into an empty string, so a NULL result and an empty result
                ' both take the fallback branch.
                If obj IsNot Nothing AndAlso obj.ToString.Length > 0 Then
                    ' The value round-trips through the current culture's string format, and CDate
                    ' below parses it back, so sub-second parts are lost; for example a result of
                    ' 14:30:15.750 comes back as 14:30:15.
                    strDate = obj.ToString
                Else
                    strDate = Date.Now.ToString
                End If
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            ' Resets the value because strDate may already hold something else when the exception
            ' occurs.
            strDate = Date.Now.ToString
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        ' CDate runs outside the Try, so a scalar that is not a parseable date throws to the
        ' caller instead of being handled here.
        Return CDate(strDate)
    End Function

    ''' <summary>
    ''' Builds a display table of entries between two dates; the raw procedure rows are reshaped
    ''' into the ten statistic columns rather than returned as they are.
    ''' </summary>
    Public Function GetStatistic_by_Date(DateFrom As Date, DateUntil As Date) As BindingSource Implements IDataAdapter.GetStatistic_by_Date
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim dtResult As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Dim strQuery As String
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                ' The result table is created and given its columns before the query runs, so the
                ' loop can add rows in the fixed column order.
                dtResult = New DataTable
                SetColumnDefinition_Statistic(dtResult)
                strQuery = "EXEC getStatistic_by_Date @DateFrom, @DateUntil"
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                ' DateFrom and DateUntil are passed unchanged, including their time parts; whether
                ' the bounds are inclusive is decided by the procedure.
                AddParameter(SqlCmd, "@DateFrom", DateFrom)
                AddParameter(SqlCmd, "@DateUntil", DateUntil)
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                ' Each source row yields exactly one result row, so a procedure result with no
                ' rows gives an empty table, not Nothing.
                For Each dr In dt.Rows
                    ' Ten slots, indexes 0 to 9, fill the ten statistic columns in order:
                    ' Date, Time, Diff, Resource1, Resource2_1, Resource2_2, Resource3_1,
                    ' Resource3_2, Description1, Description2.
                    Dim drResult(9) As Object
                    ' The procedure's columns are read by position: 0 is the start, 1 is the end,
                    ' and 2 to 8 are copied unchanged, so its column order has to match. A NULL
                    ' start or end makes CDate throw, and the whole call returns Nothing.
                    drResult(0) = FormatDateTime(CDate(dr(0)), DateFormat.ShortDate)
                    ' Uses 24-hour times joined by " - ", e.g. a start of 08:15 and an end of
                    ' 09:45 give "08:15 - 09:45"; the date column shows only the start date, even
                    ' when the end falls on the next day.
                    drResult(1) = Format(CDate(dr(0)), "HH:mm") & " - " & Format(CDate(dr(1)), "HH:mm")
                    ' DateDiff with minutes counts the minute boundaries crossed, so 08:15 to
                    ' 09:45 gives 90, 08:15:50 to 08:16:10 gives 1, and an end before the start
                    ' gives a negative number.
                    drResult(2) = DateDiff(DateInterval.Minute, CDate(dr(0)), CDate(dr(1)))
                    drResult(3) = dr(2)
                    drResult(4) = dr(3)
                    drResult(5) = dr(4)
                    drResult(6) = dr(5)
                    drResult(7) = dr(6)
                    drResult(8) = dr(7)
                    drResult(9) = dr(8)
                    ' Rows.Add with an object array fills the columns by index, so the array order
                    ' must follow the column order set in SetColumnDefinition_Statistic.
                    dtResult.Rows.Add(drResult)
                Next
                'Binding Source
                myBindingSource = New BindingSource
                ' The caller binds to the reshaped table; the raw procedure table is not kept.
                myBindingSource.DataSource = dtResult
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

    ''' <summary>
    ''' Same reshaping as GetStatistic_by_Date, but also filtered by a first-level resource, which
    ''' is passed as the third positional argument.
    ''' </summary>
    Public Function GetStatistic_by_Date_and_Res1(DateFrom As Date, DateUntil As Date, Resource1 As String) As BindingSource Implements IDataAdapter.GetStatistic_by_Date_and_Res1
        Dim myBindingSource As BindingSource = Nothing
        Dim da As SqlDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim dtResult As DataTable = Nothing
        Dim SqlCon As SqlClient.SqlConnection = Nothing
        Dim SqlCmd As SqlClient.SqlCommand = Nothing
        Dim strQuery As String
        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                dtResult = New DataTable
                ' A failure inside the column setup leaves dtResult as Nothing, which surfaces at
                ' the first Rows.Add in the loop below.
                SetColumnDefinition_Statistic(dtResult)
                strQuery = "EXEC getStatistic_by_Date_and_Res1 @DateFrom, @DateUntil, @Resource1"
                'Öffnen der Verbindung und Command erstellen
                SqlCon = New SqlClient.SqlConnection
                SqlCon.ConnectionString = modSettings.SqlServerConnectionString
                SqlCon.Open()
                SqlCmd = New SqlClient.SqlCommand
                SqlCmd.CommandType = CommandType.Text
                SqlCmd.CommandText = strQuery
                SqlCmd.Connection = SqlCon
                AddParameter(SqlCmd, "@DateFrom", DateFrom)
                AddParameter(SqlCmd, "@DateUntil", DateUntil)
                ' A Nothing Resource1 is sent as NULL, and the procedure decides whether that
                ' means no filter or no match.
                AddParameter(SqlCmd, "@Resource1", Resource1)
                'Fill Adapter
                da = New SqlDataAdapter(SqlCmd)
                'Füllen des DataSets
                dt = New DataTable
                da.Fill(dt)
                ' The procedure must return the start and end in its first two columns and the
                ' seven text values next, in the same order as the procedure used by
                ' GetStatistic_by_Date.
                For Each dr In dt.Rows
                    Dim drResult(9) As Object
                    ' The date uses the short date pattern of the current culture, so its text
                    ' differs between machines with different regional settings.
                    drResult(0) = FormatDateTime(CDate(dr(0)), DateFormat.ShortDate)
                    drResult(1) = Format(CDate(dr(0)), "HH:mm") & " - " & Format(CDate(dr(1)), "HH:mm")
                    ' Same minute count as in GetStatistic_by_Date, e.g. 23:30 to 00:30 on the
                    ' next day gives 60.
                    drResult(2) = DateDiff(DateInterval.Minute, CDate(dr(0)), CDate(dr(1)))
                    drResult(3) = dr(2)
                    drResult(4) = dr(3)
                    drResult(5) = dr(4)
                    drResult(6) = dr(5)
                    drResult(7) = dr(6)
                    drResult(8) = dr(7)
                    drResult(9) = dr(8)
                    ' Any exception in this loop discards the rows added so far, because the
                    ' handler leaves myBindingSource as Nothing.
                    dtResult.Rows.Add(drResult)
                Next
                'Binding Source
                myBindingSource = New BindingSource
                myBindingSource.DataSource = dtResult
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
        If SqlCon IsNot Nothing Then
            SqlCon.Close()
        End If
        Return myBindingSource
    End Function

End Class
