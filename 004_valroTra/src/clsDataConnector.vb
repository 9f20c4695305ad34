' Reads, deletes and inserts appointment rows in two SQL Server tables, one for absence entries
' and one for workflow entries, all through the shared connection string. The availability tester
' built in the constructor is checked before each load and delete, and the method does nothing
' when it reports a problem. A load either copies rows into a caller's DataTable as 16 positional
' values tagged with the source table name, or turns them into per-person day and minute totals
' using holiday and working-day data. The workflow insert stores all-day entries with an end one
' day after the last day, and the statistic loads subtract that day again. Every method opens its
' own connection, passes exceptions to HandleExeption and closes the connection afterwards.
Imports valroTra.clsObjects

Public Class clsDataConnector
    ''' <summary>
    ''' Availability tester shared by all methods; only its TablesAndProceduresAvailabilityIsOK flag
    ''' is read after construction.
    ''' </summary>
    Dim mySqlServerTester As clsSqlServerTester

    Sub New()
        ' The tester is built for the garnovexAbsence module with the same connection string the
        ' methods use, and its check is started immediately, so the flag is set up before any load
        ' or delete asks for it.
        mySqlServerTester = New clsSqlServerTester(SqlServerConnectionString, valroTra.clsSqlServerTester.enuModul.garnovexAbsence)
        mySqlServerTester.StartCheck()
    End Sub

#Region "Laden"
    ''' <summary>
    ''' Appends one row per matching absence appointment to store. The columns of store must match
    ''' the 16 positions of value in order, because Rows.Add maps the array by position. If the
    ''' tester flag is false, store is left unchanged and no error is raised.
    ''' </summary>
    Sub LoadAbsenceAppointments(ByRef store As DataTable, ByVal filter As String)
        Dim sql As String
        ' Index 15 is the upper bound in Visual Basic, so this array holds 16 slots, numbered 0 to
        ' 15.
        Dim value(15) As Object
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing
        Dim Reader As SqlClient.SqlDataReader = Nothing

        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then
                ' filter is placed verbatim after WHERE, so the caller must pass a complete SQL
                ' condition. An empty filter leaves a bare WHERE, which the server rejects, and
                ' the error goes to HandleExeption.
                sql = "SELECT * FROM garnovexAbsence_Data WHERE " & filter

                Connection = New SqlClient.SqlConnection
                Connection.ConnectionString = SqlServerConnectionString
                Connection.Open()

                Command = New SqlClient.SqlCommand
                Command.CommandType = CommandType.Text
                Command.CommandText = sql
                Command.Connection = Connection

                Reader = Command.ExecuteReader                        'SQLCommand is executed into a DataReader
                Do While Reader.Read                                                                                           'DataReader is read line by line. Each line represents one appointment to be added
                    ' Display title built from absence name and person name. For example, a row
                    ' with absence name Holiday and person name Miller gives "Holiday (Miller)".
                    value(0) = Reader("ApptAbsenceName").ToString & " (" & Reader("ApptPersName").ToString & ")"
                    value(1) = Reader("ApptStart")
                    value(2) = Reader("ApptEnd")
                    value(3) = Reader("ApptAllDay")
                    value(5) = Reader("ApptPersName")
                    value(6) = Reader("ApptPersNumber")
                    value(7) = Reader("ApptAbsenceID")
                    value(8) = Reader("ApptAbsenceName")
                    value(13) = Reader("ID")
                    ' Tags each row with its source table so later code can tell absence rows from
                    ' workflow rows. DeleteAbsenceAppointment and DeleteWorkflowAppointment act on
                    ' the same two tables.
                    value(14) = "garnovexAbsence"
                    value(15) = Reader("ApptNote")
                    value(4) = Reader("ApptPersID")
                    value(9) = Reader("ApptBackColor")
                    value(10) = Reader("ApptTextColor")
                    value(11) = Reader("ApptBorderColor")
                    value(12) = Reader("ApptBorderWidth")
                    store.Rows.Add(value)                                               'DataTable store is filled with unbound DataTable with one line representing one appointment
                    ' Gives the next row a fresh array of 16 Nothing values, so no value from this
                    ' row stays in the array that is filled next.
                    ReDim value(15)
                Loop
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        ' Runs after the Try block, including after a caught exception once HandleExeption
        ' returns. The reader is closed before its connection.
        If Reader IsNot Nothing Then Reader.Close()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub
    ''' <summary>
    ''' Adds absence days and minutes for every appointment overlapping startdate to enddate into
    ''' statistic. Counting is done through holiday and each person's working-day string from
    ''' personalAccounts. Rows that yield neither days nor minutes are skipped.
    ''' </summary>
    Sub LoadAbsenceAppointments(ByRef statistic As clsStatisticData, ByVal startdate As Date, ByVal enddate As Date, ByRef holiday As clsHoliday, ByRef personalAccounts As clsPersonalAccountsData)
        Dim sql As String
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing
        Dim Reader As SqlClient.SqlDataReader = Nothing

        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK Then
                ' This is an overlap test, not a containment test, so appointments that start
                ' before the range or end after it are also returned. The day counting below clips
                ' them to the range.
                sql = "SELECT * FROM garnovexAbsence_Data WHERE [ApptStart] < @EndDate AND [ApptEnd] > @StartDate"
                Connection = New SqlClient.SqlConnection
                Connection.ConnectionString = SqlServerConnectionString
                Connection.Open()

                Command = New SqlClient.SqlCommand
                Command.CommandType = CommandType.Text
                Command.CommandText = sql
                Command.Connection = Connection
                ' The upper bound is one day past enddate, so appointments that start during the
                ' last day of the range still match ApptStart < @EndDate.
                Command.Parameters.AddWithValue("@EndDate", enddate.AddDays(1))
                Command.Parameters.AddWithValue("@StartDate", startdate)

                Reader = Command.ExecuteReader

                Do While Reader.Read
                    Dim persname As String = Reader("ApptPersName").ToString
                    Dim persnumber As String = Reader("ApptPersNumber").ToString
                    Dim absid As String = Reader("ApptAbsenceID").ToString
                    Dim absname As String = Reader("ApptAbsenceName").ToString
                    Dim minutes As Integer
                    Dim days As Integer
                    ' Looked up per row by name and number. The resulting string is passed to both
                    ' GetWorkDays and IsWorkday to decide which weekdays count for this person.
                    Dim workdays As String = personalAccounts.GetWorkingDays(persname, persnumber)

                    minutes = 0
                    days = 0
                    ' All-day rows are counted in days with an exclusive end (ApptEnd minus one
                    ' day is the last day). Timed rows are counted in minutes instead.
                    If CBool(Reader("ApptAllDay")) Then
                        If CDate(Reader("ApptStart")) < startdate Then
                            ' Starts before the range, so counting begins at startdate and ends at
                            ' the earlier of enddate and the last day. Example: the range is 1 to
                            ' 31 March, and an entry runs 27 February to 3 March with ApptEnd 4
                            ' March; 4 March is not after 31 March, so GetWorkDays counts 1 to 3
                            ' March.
                            days = holiday.GetWorkDays(startdate, If(CDate(Reader("ApptEnd")) > enddate, enddate, CDate(Reader("ApptEnd")).AddDays(-1)), workdays)
                        ElseIf CDate(Reader("ApptEnd")) > enddate Then
                            ' Starts inside the range but ends after enddate, so counting stops at
                            ' enddate. When ApptEnd is exactly enddate plus one day, this gives
                            ' the same last day as ApptEnd minus one.
                            days = holiday.GetWorkDays(CDate(Reader("ApptStart")), enddate, workdays)
                        Else
                            ' Lies wholly inside the range, so the stored exclusive end is turned
                            ' back into the last included day.
                            days = holiday.GetWorkDays(CDate(Reader("ApptStart")), CDate(Reader("ApptEnd")).AddDays(-1), workdays)
                        End If
                    Else
                        ' Timed entries count their full start-to-end length in minutes, and only
                        ' when the start date is a working day for the person. For example, 08:00
                        ' to 12:30 gives 270. Otherwise minutes stays 0.
                        If holiday.IsWorkday(CDate(Reader("ApptStart")), workdays) Then minutes = CInt(DateDiff(DateInterval.Minute, CDate(Reader("ApptStart")), CDate(Reader("ApptEnd"))))
                    End If

                    ' Weekend-only or holiday-only entries give 0 days and 0 minutes and are
                    ' therefore not passed to statistic.
                    If days > 0 OrElse minutes > 0 Then statistic.AddStatisticData(persname, persnumber, absid, absname, days, minutes)
                Loop
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        If Reader IsNot Nothing Then Reader.Close()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub

    ''' <summary>
    ''' Same as the DataTable overload for absences, but reads garnovexWorkflow_Data and tags rows
    ''' with that table name. It uses the same 16-column layout, so both loads can fill one store.
    ''' </summary>
    Sub LoadWorkflowAppointments(ByRef store As DataTable, ByVal filter As String)
        Dim sql As String
        Dim value(15) As Object
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing
        Dim Reader As SqlClient.SqlDataReader = Nothing

        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK Then
                sql = "SELECT * FROM garnovexWorkflow_Data WHERE " & filter

                Connection = New SqlClient.SqlConnection
                Connection.ConnectionString = SqlServerConnectionString
                Connection.Open()

                Command = New SqlClient.SqlCommand
                Command.CommandType = CommandType.Text
                Command.CommandText = sql
                Command.Connection = Connection

                Reader = Command.ExecuteReader                        'SQLCommand is executed into a DataReader
                Do While Reader.Read                                                                                           'DataReader is read line by line. Each line represents one appointment to be added
                    value(0) = Reader("ApptAbsenceName").ToString & " (" & Reader("ApptPersName").ToString & ")"
                    value(1) = Reader("ApptStart")
                    value(2) = Reader("ApptEnd")
                    value(3) = Reader("ApptAllDay")
                    value(5) = Reader("ApptPersName")
                    value(6) = Reader("ApptPersNumber")
                    value(7) = Reader("ApptAbsenceID")
                    value(8) = Reader("ApptAbsenceName")
                    value(13) = Reader("ID")
                    ' Source tag used to tell workflow rows apart from absence rows in a shared
                    ' store.
                    value(14) = "garnovexWorkflow"
                    value(15) = Reader("ApptNote")
                    value(4) = Reader("ApptPersID")
                    value(9) = Reader("ApptBackColor")
                    value(10) = Reader("ApptTextColor")
                    value(11) = Reader("ApptBorderColor")
                    value(12) = Reader("ApptBorderWidth")
                    store.Rows.Add(value)                                               'DataTable store is filled with unbound DataTable with one line representing one appointment
                    ReDim value(15)
                Loop
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        If Reader IsNot Nothing Then Reader.Close()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub
    ''' <summary>
    ''' Workflow counterpart of the absence statistic load, with the same range query and the same
    ''' day and minute rules, reading garnovexWorkflow_Data.
    ''' </summary>
    Sub LoadWorkflowAppointments(ByRef statistic As clsStatisticData, ByVal startdate As Date, ByVal enddate As Date, ByRef holiday As clsHoliday, ByRef personalAccounts As clsPersonalAccountsData)
        Dim sql As String
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing
        Dim Reader As SqlClient.SqlDataReader = Nothing

        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK Then
                sql = "SELECT * FROM garnovexWorkflow_Data WHERE [ApptStart] < @EndDate AND [ApptEnd] > @StartDate"
                Connection = New SqlClient.SqlConnection
                Connection.ConnectionString = SqlServerConnectionString
                Connection.Open()

                Command = New SqlClient.SqlCommand
                Command.CommandType = CommandType.Text
                Command.CommandText = sql
                Command.Connection = Connection
                Command.Parameters.AddWithValue("@EndDate", enddate.AddDays(1))
                Command.Parameters.AddWithValue("@StartDate", startdate)

                Reader = Command.ExecuteReader

                Do While Reader.Read
                    Dim persname As String = Reader("ApptPersName").ToString
                    ' A NULL personnel number becomes an empty string before GetWorkingDays and
                    ' AddStatisticData. DBNull.ToString also returns an empty string, so the
                    ' result matches the absence load.
                    Dim persnumber As String = IIf(IsDBNull(Reader("ApptPersNumber")), String.Empty, Reader("ApptPersNumber")).ToString
                    Dim absid As String = Reader("ApptAbsenceID").ToString
                    Dim absname As String = Reader("ApptAbsenceName").ToString
                    Dim minutes As Integer
                    Dim days As Integer
                    Dim workdays As String = personalAccounts.GetWorkingDays(persname, persnumber)

                    minutes = 0
                    days = 0
                    If CBool(Reader("ApptAllDay")) Then
                        If CDate(Reader("ApptStart")) < startdate Then
                            days = holiday.GetWorkDays(startdate, If(CDate(Reader("ApptEnd")) > enddate, enddate, CDate(Reader("ApptEnd")).AddDays(-1)), workdays)
                        ElseIf CDate(Reader("ApptEnd")) > enddate Then
                            days = holiday.GetWorkDays(CDate(Reader("ApptStart")), enddate, workdays)
                        Else
                            days = holiday.GetWorkDays(CDate(Reader("ApptStart")), CDate(Reader("ApptEnd")).AddDays(-1), workdays)
                        End If
                    Else
                        If holiday.IsWorkday(CDate(Reader("ApptStart")), workdays) Then minutes = CInt(DateDiff(DateInterval.Minute, CDate(Reader("ApptStart")), CDate(Reader("ApptEnd"))))
                    End If

                    If days > 0 OrElse minutes > 0 Then statistic.AddStatisticData(persname, persnumber, absid, absname, days, minutes)
                Loop
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        If Reader IsNot Nothing Then Reader.Close()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub
#End Region

#Region "Löschen"
    ''' <summary>
    ''' Deletes the absence row with this ID. An ID with no matching row deletes nothing and raises
    ''' no error. Nothing is sent to the server when the tester flag is false.
    ''' </summary>
    Sub DeleteAbsenceAppointment(ByVal id As Integer)
        Dim sql As String
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing

        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then

                ' id is an Integer, so the text put into the statement can only be a number.
                sql = "DELETE FROM garnovexAbsence_Data WHERE [ID] = " & id

                Connection = New SqlClient.SqlConnection
                Connection.ConnectionString = SqlServerConnectionString
                Connection.Open()

                Command = New SqlClient.SqlCommand
                Command.CommandType = CommandType.Text
                Command.CommandText = sql
                Command.Connection = Connection

                Command.ExecuteNonQuery() 'sends the created command to the connected SQL server and executes it including error handling
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        If Connection IsNot Nothing Then Connection.Close()
    End Sub
    ''' <summary>
    ''' Same as DeleteAbsenceAppointment, but for garnovexWorkflow_Data.
    ''' </summary>
    Sub DeleteWorkflowAppointment(ByVal id As Integer)
        Dim sql As String
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing

        Try
            If mySqlServerTester.TablesAndProceduresAvailabilityIsOK = True Then

                sql = "DELETE FROM garnovexWorkflow_Data WHERE [ID] = " & id

                Connection = New SqlClient.SqlConnection
                Connection.ConnectionString = SqlServerConnectionString
                Connection.Open()

                Command = New SqlClient.SqlCommand
                Command.CommandType = CommandType.Text
                Command.CommandText = sql
                Command.Connection = Connection

                Command.ExecuteNonQuery() 'sends the created command to the connected SQL server and executes it including error handling
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        If Connection IsNot Nothing Then Connection.Close()
    End Sub
#End Region

#Region "Erstellen"
    ''' <summary>
    ''' Inserts absInfo as a new absence row, then writes the new identity into absInfo.entryid and
    ''' the table name into absInfo.storeid. Unlike the loads and deletes, it does not consult the
    ''' tester flag. ByRef lets the caller see both fields even if AbsenceItemInfo is a value type.
    ''' </summary>
    Sub CreateAbsenceAppointment(ByRef absInfo As AbsenceItemInfo)
        Dim sql As String
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing

        Try
            sql = "INSERT INTO garnovexAbsence_Data ([ApptPersID],[ApptPersName],[ApptPersNumber],[ApptAbsenceID],[ApptAbsenceName],[ApptStart],[ApptEnd],[ApptAllDay],[ApptBackColor],[ApptTextColor],[ApptBorderColor],[ApptBorderWidth],[ApptNote]) " & _
                "VALUES (@ApptPersID, @ApptPersName, @ApptPersNumber, @ApptAbsenceID, @ApptAbsenceName, @ApptStart, @ApptEnd, @ApptAllDay, @ApptBackColor, @ApptTextColor, @ApptBorderColor, @ApptBorderWidth, @ApptNote)"
            Command = New SqlClient.SqlCommand
            ' Each value goes through DbValue so that an unset reference becomes SQL NULL instead
            ' of a missing parameter.
            Command.Parameters.AddWithValue("@ApptPersID", DbValue(absInfo.personid))
            Command.Parameters.AddWithValue("@ApptPersName", DbValue(absInfo.personname))
            Command.Parameters.AddWithValue("@ApptPersNumber", DbValue(absInfo.personnumber))
            Command.Parameters.AddWithValue("@ApptAbsenceID", DbValue(absInfo.absenceid))
            Command.Parameters.AddWithValue("@ApptAbsenceName", DbValue(absInfo.absencename))
            Command.Parameters.AddWithValue("@ApptStart", DbValue(absInfo.startdate))
            Command.Parameters.AddWithValue("@ApptEnd", DbValue(absInfo.enddate))
            Command.Parameters.AddWithValue("@ApptAllDay", DbValue(absInfo.alldayevent))
            Command.Parameters.AddWithValue("@ApptBackColor", DbValue(absInfo.backcolor))
            Command.Parameters.AddWithValue("@ApptTextColor", DbValue(absInfo.textcolor))
            Command.Parameters.AddWithValue("@ApptBorderColor", DbValue(absInfo.bordercolor))
            Command.Parameters.AddWithValue("@ApptBorderWidth", DbValue(absInfo.borderwidth))
            Command.Parameters.AddWithValue("@ApptNote", DbValue(absInfo.note))

            Connection = New SqlClient.SqlConnection
            Connection.ConnectionString = SqlServerConnectionString
            Connection.Open()
            Command.CommandType = CommandType.Text
            ' One batch: SCOPE_IDENTITY() in a batch of its own is NULL.
            Command.CommandText = sql & "; SELECT SCOPE_IDENTITY()"
            Command.Connection = Connection
            ' ExecuteScalar returns the identity produced by the INSERT in the same batch, turned
            ' into its string form. If the insert fails, control jumps to the Catch, and entryid
            ' and storeid keep their old values.
            absInfo.entryid = Command.ExecuteScalar().ToString

            ' Set only after a successful insert, so a filled storeid together with entryid
            ' identifies the stored row.
            absInfo.storeid = "garnovexAbsence"
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        If Connection IsNot Nothing Then Connection.Close()
    End Sub

    ''' <summary>
    ''' Builds a workflow row from a request and inserts it. The new ID is not read back. The person
    ''' ID is looked up by name and personnel number, and colours are taken from the absence design
    ''' configuration.
    ''' </summary>
    Sub CreateWorkflowAppointment(ByVal objWrkFlData As clsWorkflow, ByVal objLang As clsLanguages, ByVal ShowAsAnonym As Boolean)
        Dim sql As String
        Dim Connection As SqlClient.SqlConnection = Nothing
        Dim Command As SqlClient.SqlCommand = Nothing
        Dim DatumBis As Date

        Try
            Dim objPerson As New clsPersonal
            Dim objAbsDesignAndConfig As New clsAbsenceDesignAndConfig

            sql = "INSERT INTO garnovexWorkflow_Data ([ApptPersID],[ApptPersName],[ApptPersNumber],[ApptAbsenceID],[ApptAbsenceName],[ApptStart],[ApptEnd],[ApptAllDay],[ApptBackColor],[ApptTextColor],[ApptBorderColor],[ApptBorderWidth],[ApptNote]) " &
                "VALUES (@ApptPersID, @ApptPersName, @ApptPersNumber, @ApptAbsenceID, @ApptAbsenceName, @ApptStart, @ApptEnd, @ApptAllDay, @ApptBackColor, @ApptTextColor, @ApptBorderColor, @ApptBorderWidth, @ApptNote)"

            Command = New SqlClient.SqlCommand
            ' GetPersID resolves the person from the applicant's name and number. If it returns
            ' Nothing, DbValue turns it into NULL.
            Command.Parameters.AddWithValue("@ApptPersID", DbValue(objPerson.GetPersID(objWrkFlData.AntragstellerName, objWrkFlData.AntragstellerPersNr)))
            Command.Parameters.AddWithValue("@ApptPersName", DbValue(objWrkFlData.AntragstellerName))
            Command.Parameters.AddWithValue("@ApptPersNumber", DbValue(objWrkFlData.AntragstellerPersNr))
            Command.Parameters.AddWithValue("@ApptNote", DbValue(objWrkFlData.Bemerkung))

            ' When a time was given, the row is timed with ZeitVon and ZeitBis. Otherwise it is
            ' all-day, built from the dates.
            If objWrkFlData.ZeitAngegeben Then
                Command.Parameters.AddWithValue("@ApptStart", DbValue(objWrkFlData.ZeitVon))
                Command.Parameters.AddWithValue("@ApptEnd", DbValue(objWrkFlData.ZeitBis))
                Command.Parameters.AddWithValue("@ApptAllDay", False)
            Else
                Command.Parameters.AddWithValue("@ApptStart", DbValue(objWrkFlData.DatumVon))
                ' The all-day end is stored as exclusive. For example, DatumVon 3 March and
                ' DatumBis 5 March store ApptEnd as 6 March, and the statistic loads subtract that
                ' day again to count 3 to 5 March.
                DatumBis = objWrkFlData.DatumBis.AddDays(1)
                Command.Parameters.AddWithValue("@ApptEnd", DatumBis)
                Command.Parameters.AddWithValue("@ApptAllDay", True)
            End If

            ' In anonymous mode, the real request type is replaced by the fixed ID "Anonym" and a
            ' language text. Colours are then looked up for that pair, so all anonymous entries
            ' share one look.
            If ShowAsAnonym = True Then

                Command.Parameters.AddWithValue("@ApptAbsenceID", "Anonym")
                Command.Parameters.AddWithValue("@ApptAbsenceName", DbValue(objLang.garnovexWorkflow.TXT0127))
                Command.Parameters.AddWithValue("@ApptBackColor", DbValue(objAbsDesignAndConfig.GetBackcolor("Anonym", objLang.garnovexWorkflow.TXT0127)))
                Command.Parameters.AddWithValue("@ApptTextColor", DbValue(objAbsDesignAndConfig.GetTextcolor("Anonym", objLang.garnovexWorkflow.TXT0127)))
                Command.Parameters.AddWithValue("@ApptBorderColor", DbValue(objAbsDesignAndConfig.GetBordercolor("Anonym", objLang.garnovexWorkflow.TXT0127)))
                Command.Parameters.AddWithValue("@ApptBorderWidth", DbValue(objAbsDesignAndConfig.GetBorderwidth("Anonym", objLang.garnovexWorkflow.TXT0127)))
            Else

                ' In normal mode, the request type ID and text are used both for the stored
                ' absence fields and for the colour lookup.
                Command.Parameters.AddWithValue("@ApptAbsenceID", DbValue(objWrkFlData.AntragsartID))
                Command.Parameters.AddWithValue("@ApptAbsenceName", DbValue(objWrkFlData.AntragsartText))
                Command.Parameters.AddWithValue("@ApptBackColor", DbValue(objAbsDesignAndConfig.GetBackcolor(objWrkFlData.AntragsartID, objWrkFlData.AntragsartText)))
                Command.Parameters.AddWithValue("@ApptTextColor", DbValue(objAbsDesignAndConfig.GetTextcolor(objWrkFlData.AntragsartID, objWrkFlData.AntragsartText)))
                Command.Parameters.AddWithValue("@ApptBorderColor", DbValue(objAbsDesignAndConfig.GetBordercolor(objWrkFlData.AntragsartID, objWrkFlData.AntragsartText)))
                Command.Parameters.AddWithValue("@ApptBorderWidth", DbValue(objAbsDesignAndConfig.GetBorderwidth(objWrkFlData.AntragsartID, objWrkFlData.AntragsartText)))

            End If

            Connection = New SqlClient.SqlConnection
            Connection.ConnectionString = SqlServerConnectionString
            Connection.Open()
            Command.CommandType = CommandType.Text
            Command.CommandText = sql
            Command.Connection = Connection
            ' Plain insert: unlike CreateAbsenceAppointment, no identity is requested or returned
            ' to the caller.
            Command.ExecuteNonQuery()

        Catch ex As Exception
            HandleExeption(ex)
        End Try

        If Connection IsNot Nothing Then Connection.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Turns Nothing into DBNull.Value for parameters. AddWithValue with a Nothing value counts as
    ''' a parameter not supplied and makes the command fail, while DBNull.Value writes SQL NULL.
    ''' Boxed dates and booleans are never Nothing, so they pass through unchanged.
    ''' </summary>
    Private Shared Function DbValue(ByVal value As Object) As Object
        If value Is Nothing Then Return DBNull.Value
        Return value
    End Function

End Class
