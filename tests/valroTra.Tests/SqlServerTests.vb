Imports System.IO
Imports Xunit

''' <summary>
''' SQL Server storage: the connection dialog with its tester and scripts, and the modules' data on SQL Server
''' (here the stand-in of stubs/SqlClient, whose Data Source is a folder of this machine: a fresh one per test).
''' </summary>
Public Class SqlServerTests

    ''' <summary>A fresh "server" folder in the session's data folder and a connection string for its database.</summary>
    Private Shared Function NewServer(Optional catalog As String = "valroTra_Data") As String
        Dim folder As String = Path.Combine(HostFixture.DataFolder, "sqlserver")
        Directory.CreateDirectory(folder)
        Return "Data Source=" & folder & ";Initial Catalog=" & catalog & ";Integrated Security=True"
    End Function

    ''' <summary>A fresh database with the module's tables and procedures, made by the tester as the dialog does; it becomes the setting.</summary>
    Private Shared Sub UseNewDatabase(modul As clsSqlServerTester.enuModul)
        Dim tester As New clsSqlServerTester(NewServer(), modul)
        tester.CreateDatabase()
        tester.CreateTablesAndProcedures()
        modSettings.SqlServerConnectionString = NewServer()
    End Sub

    Private Shared Function Column(source As BindingSource, name As String) As String()
        Return DirectCast(source.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r(name).ToString()).ToArray()
    End Function

    Private Shared Function Check(connection As String, modul As clsSqlServerTester.enuModul) As clsSqlServerTester
        Dim tester As New clsSqlServerTester(connection, modul)
        tester.StartCheck()
        Return tester
    End Function

    ''' <summary>The three checks of the dialog as its pictures show them: + passed, - failed, ? not tested.</summary>
    Private Shared Function Shown(dialog As frmSqlServer_Config) As String
        Return String.Concat({dialog.picTest1, dialog.picTest2, dialog.picTest3}.Select(
            Function(p) If(p.Image Is dialog.picTick.Image, "+", If(p.Image Is dialog.picCross.Image, "-", "?"))))
    End Function

    ''' <summary>
    ''' Opens the module's configuration, chooses SQL Server, types the connection string and presses its Test
    ''' button; in the connection dialog that opens presses Test and then each create button as it shows,
    ''' noting the pictures after each press. Any further window (an error report, a message) is noted too.
    ''' </summary>
    Private Shared Function RunConnectionDialog(modul As clsSqlServerTester.enuModul, connection As String) As List(Of String)
        Dim notes As New List(Of String)
        Dim press As Action(Of Form) = Sub(f)
                                           Dim dialog As frmSqlServer_Config = DirectCast(f, frmSqlServer_Config)
                                           For Each button As Button In {dialog.btnTest, dialog.btnCreateDatabase, dialog.btnCreateTablesAndProcedures}
                                               If button.Visible Then
                                                   button.PerformClick()
                                                   notes.Add(button.Name & " " & Shown(dialog))
                                               End If
                                           Next
                                           dialog.Close()
                                       End Sub
        Dim opened As List(Of Form)
        If modul = clsSqlServerTester.enuModul.garnovexTimeCatcher Then
            Using config As New frmTimeCatcher_Config
                config.Show()
                config.optSQL.PerformClick()
                config.txtConnectionString.Text = connection
                opened = HostFixture.Run(AddressOf config.btnTest.PerformClick, press)
            End Using
        Else
            Using config As New frmAbsence_Config
                config.Show()
                config.tabConfig.SelectedTab = config.pagGeneral
                config.optSQL.PerformClick()
                config.txtConnectionString.Text = connection
                opened = HostFixture.Run(AddressOf config.btnTest.PerformClick, press)
            End Using
        End If
        notes.AddRange(opened.Skip(1).Select(AddressOf HostFixture.TextOf))
        Return notes
    End Function

    <Theory>
    <InlineData(clsSqlServerTester.enuModul.garnovexTimeCatcher)>
    <InlineData(clsSqlServerTester.enuModul.garnovexAbsence)>
    Public Sub TheConnectionDialogFromTheConfigurationCreatesTheDatabaseAndTheModulesTablesAndProcedures(modul As clsSqlServerTester.enuModul)
        Using session As New HostFixture("14.0.0.0")
            Dim connection As String = NewServer()

            Dim notes As List(Of String) = RunConnectionDialog(modul, connection)

            ' No error report or message. The server answers, the database is missing; created, its objects are missing; created, all is there.
            Assert.Equal({"btnTest +-?", "btnCreateDatabase ++-", "btnCreateTablesAndProcedures +++"}, notes)
            Assert.Equal(connection, modSettings.SqlServerConnectionString)
            Assert.True(File.Exists(Path.Combine(HostFixture.DataFolder, "sqlserver", "valroTra_Data.db")))
            Assert.True(Check(connection, modul).TablesAndProceduresAvailabilityIsOK)
        End Using
    End Sub

    <Fact>
    Public Sub TheTimeCatchersEntriesResourcesAndStatisticAreKeptInTheDatabase()
        Using session As New HostFixture("14.0.0.0")
            UseNewDatabase(clsSqlServerTester.enuModul.garnovexTimeCatcher)
            Dim day As New Date(2024, 3, 4)
            Dim adapter As IDataAdapter = Nothing
            Dim reports As List(Of Form) = HostFixture.Run(
                Sub()
                    adapter = New clsDataAdapterSQL
                    adapter.SaveTime(day.AddHours(8), day.AddHours(10), "Anna", "Kunde A", "Projekt 1", "Berlin", "Raum 1", "Analyse", "Notiz")
                    adapter.SaveTime(day.AddHours(10), day.AddHours(11.5), "Anna", "Kunde B", "Projekt 2", "Bonn", "Raum 2", "Bau", Nothing)
                    adapter.SaveTime(day.AddHours(9), day.AddHours(11), "Ben", "Kunde A", "Projekt 3", "Berlin", "Raum 3", "Test", "")

                    ' Last N: newest first, at most N.
                    Assert.Equal({"Kunde B", "Kunde A"}, Column(adapter.GetTimes("Anna", 20), "Resource2_1"))
                    Assert.Equal({"Kunde B"}, Column(adapter.GetTimes("Anna", 1), "Resource2_1"))
                    Dim first As Integer = CInt(Column(adapter.GetTimes("Anna", 20), "ID")(1))

                    adapter.UpdateTime(day.AddHours(7), day.AddHours(9), "Anna", "Kunde C", "Projekt 1", "Berlin", "Raum 1", "Analyse", "geändert", first)
                    adapter.CopyTimes(first)
                    ' The next entry starts where Anna's last one ended.
                    Assert.Equal(day.AddHours(11.5), adapter.GetNextDateTime("Anna"))
                    adapter.CopyTimesWithNextTime(first, adapter.GetNextDateTime("Anna"))
                    Dim times As BindingSource = adapter.GetTimes("Anna", 20)
                    Assert.Equal({day.AddHours(11.5), day.AddHours(10), day.AddHours(7), day.AddHours(7)}, Column(times, "DueStartDateTime").Select(Function(t) CDate(t)))
                    Assert.Equal({"Kunde C", "Kunde B", "Kunde C", "Kunde C"}, Column(times, "Resource2_1"))
                    Assert.Equal({"geändert", "", "geändert", "geändert"}, Column(times, "Description2"))
                    adapter.DeleteTime(CInt(Column(times, "ID")(0)))
                    Assert.Equal(3, Column(adapter.GetTimes("Anna", 20), "ID").Length)

                    ' Resources, all and bound to the ones chosen before.
                    Assert.Equal({"Anna", "Ben"}, Column(adapter.GetResource_Res1(), "Resource1"))
                    Assert.Equal({"Kunde A", "Kunde B", "Kunde C"}, Column(adapter.GetResource_Res2_1(), "Resource2_1"))
                    Assert.Equal({"Kunde B", "Kunde C"}, Column(adapter.GetResource_Res2_1_by_Res1("Anna"), "Resource2_1"))
                    Assert.Equal({"Projekt 1"}, Column(adapter.GetResource_Res2_2_by_Res1_and_Res2_1("Anna", "Kunde C"), "Resource2_2"))
                    Assert.Equal({"Projekt 3"}, Column(adapter.GetResource_Res2_2_by_Res2_1("Kunde A"), "Resource2_2"))
                    Assert.Equal({"Raum 3"}, Column(adapter.GetResource_Res3_2_by_Res1_and_Res3_1("Ben", "Berlin"), "Resource3_2"))

                    ' Statistic of the day: minutes per entry, all or one person's.
                    Assert.Equal({"90", "120", "120", "120"}, Column(adapter.GetStatistic_by_Date(day, day.AddDays(1)), "Diff"))
                    Dim ben As BindingSource = adapter.GetStatistic_by_Date_and_Res1(day, day.AddDays(1), "Ben")
                    Assert.Equal({"09:00 - 11:00"}, Column(ben, "Time"))
                    Assert.Equal({"Test"}, Column(ben, "Description1"))
                End Sub)
            Assert.Empty(reports.Select(AddressOf HostFixture.TextOf))
        End Using
    End Sub

    ''' <summary>The rows the absence calendar gets for the days from first to last (its filter, its 16 columns).</summary>
    Private Shared Function CalendarRows(first As Date, last As Date, workflow As Boolean) As DataRow()
        Dim store As New DataTable
        For i As Integer = 0 To 15
            store.Columns.Add()
        Next
        Dim restrict As String = "[ApptStart] < " & ToSqlString(last.AddDays(1)) & " AND [ApptEnd] > " & ToSqlString(first)
        If workflow Then Call New clsDataConnector().LoadWorkflowAppointments(store, restrict) Else Call New clsDataConnector().LoadAbsenceAppointments(store, restrict)
        Return store.Rows.Cast(Of DataRow)().ToArray()
    End Function

    <Fact>
    Public Sub AbsencesAreCreatedEditedDeletedAndCountedInTheDatabase()
        Using session As New HostFixture("14.0.0.0")
            UseNewDatabase(clsSqlServerTester.enuModul.garnovexAbsence)
            modSettings.DataStorage_garnovexAbsence = "SQL"
            Dim monday As New Date(2024, 3, 4)
            Dim reports As List(Of Form) = HostFixture.Run(
                Sub()
                    ' Saved as the new-absence dialog saves a kind whose calendar is "MS-SQL Server": Monday to Wednesday.
                    Dim conn As New clsDataConnector
                    Dim leave As New clsObjects.AbsenceItemInfo With {.personid = 1, .personname = "Anna", .personnumber = "0815", .absenceid = "1",
                        .absencename = "Urlaub", .startdate = monday, .enddate = monday.AddDays(3), .alldayevent = True, .backcolor = -16711936, .note = "Ostsee"}
                    conn.CreateAbsenceAppointment(leave)
                    Dim doctor As New clsObjects.AbsenceItemInfo With {.personid = 2, .personname = "Ben", .personnumber = "0816", .absenceid = "2",
                        .absencename = "Arzt", .startdate = monday.AddHours(8), .enddate = monday.AddHours(10), .alldayevent = False}
                    conn.CreateAbsenceAppointment(doctor)
                    Assert.Equal("garnovexAbsence", leave.storeid)

                    ' Edited in the same run (the old row goes by its entry ID, the changed one comes): Monday and Tuesday.
                    conn.DeleteAbsenceAppointment(CType(leave.entryid, Integer))
                    leave.enddate = monday.AddDays(2)
                    conn.CreateAbsenceAppointment(leave)
                    Assert.Equal({"Urlaub (Anna)", "Arzt (Ben)"}, CalendarRows(monday, monday.AddDays(6), False).Select(Function(r) r(0).ToString()).OrderByDescending(Function(s) s))

                    ' The statistic of the week (taken time is shown negative): two working days of leave, 120 minutes at the doctor's.
                    Dim statistic As New clsStatisticData
                    Call New clsDataConnector().LoadAbsenceAppointments(statistic, monday, monday.AddDays(6), New clsHoliday, New clsPersonalAccountsData)
                    Assert.Equal("-2d 0h 0m", statistic.GetStatisticData("Anna", "0815", "1", "Urlaub"))
                    Assert.Equal("-0d 0h 120m", statistic.GetStatisticData("Ben", "0816", "2", "Arzt"))

                    conn.DeleteAbsenceAppointment(CType(doctor.entryid, Integer))
                    Dim rows As DataRow() = CalendarRows(monday, monday.AddDays(6), False)
                    Assert.Equal({"Urlaub (Anna)"}, rows.Select(Function(r) r(0).ToString()))
                    Assert.Equal({monday.ToString(), monday.AddDays(2).ToString(), "True", "Ostsee", leave.entryid, "-16711936"},
                                 {rows(0)(1), rows(0)(2), rows(0)(3), rows(0)(15), rows(0)(13), rows(0)(9)}.Select(Function(v) v.ToString()))
                    ' The next week shows nothing.
                    Assert.Empty(CalendarRows(monday.AddDays(7), monday.AddDays(13), False))
                End Sub)
            Assert.Empty(reports.Select(AddressOf HostFixture.TextOf))
        End Using
    End Sub

    <Fact>
    Public Sub AnApprovedRequestsAppointmentActionOnTheDatabaseWritesAWorkflowRow()
        Using session As New HostFixture("14.0.0.0")
            UseNewDatabase(clsSqlServerTester.enuModul.garnovexAbsence)
            modSettings.DataStorage_garnovexAbsence = "SQL"
            ' The appointment action of the kind "Urlaub": calendar "MS-SQL Server", shown anonymous.
            Dim actionList As New clsApptAction ' creates the empty action file and its setting
            Dim actions As New DataSet
            actions.ReadXml(modSettings.AppointmentActionFile, XmlReadMode.ReadSchema)
            actions.Tables("AppointmentAction").Rows.Add("20240301120000", "1", "Urlaub", "MS-SQL Server", "MS-SQL Server", "MS-SQL Server", False, True)
            actions.WriteXml(modSettings.AppointmentActionFile, XmlWriteMode.WriteSchema)
            Dim request As New clsWorkflow With {.AntragstellerName = "Anna", .AntragstellerPersNr = "0815", .AntragsartID = "1", .AntragsartText = "Urlaub",
                .DatumVon = New Date(2024, 3, 4), .DatumBis = New Date(2024, 3, 5), .ZeitAngegeben = False, .Bemerkung = "genehmigt"}

            Dim rows As DataRow() = Nothing
            Dim reports As List(Of Form) = HostFixture.Run(
                Sub()
                    CreateAppointmentOnApproval(request, session.Addin.objLang)
                    rows = CalendarRows(New Date(2024, 3, 4), New Date(2024, 3, 10), True)
                End Sub)

            Assert.Empty(reports.Select(AddressOf HostFixture.TextOf))
            Dim row As DataRow = rows.Single()
            Assert.Equal({session.Addin.objLang.garnovexWorkflow.TXT0127 & " (Anna)", New Date(2024, 3, 4).ToString(), New Date(2024, 3, 6).ToString(), "True", "Anonym", "garnovexWorkflow", "genehmigt"},
                         {row(0), row(1), row(2), row(3), row(7), row(14), row(15)}.Select(Function(v) v.ToString()))
            Assert.Empty(CalendarRows(New Date(2024, 3, 4), New Date(2024, 3, 10), False))
        End Using
    End Sub

    <Fact>
    Public Sub TheCheckStopsAtThePlaceholderTheUnreachableServerTheMissingDatabaseAndTheMissingTables()
        Using session As New HostFixture("14.0.0.0")
            Dim connection As String = NewServer()
            Dim report As List(Of Form)

            ' The default string still holds <Server>\<Instanz>: refused before any connection.
            Dim placeholder As clsSqlServerTester = Check(modSettings.SqlServerConnectionString, clsSqlServerTester.enuModul.garnovexTimeCatcher)
            Assert.Contains("<Server>\<Instanz>", modSettings.SqlServerConnectionString)
            Assert.False(placeholder.SqlServerConnectionIsOK)

            ' A Data Source that is no folder of this machine: a server that cannot be reached; creating the
            ' database there reports the SQL Server error.
            Dim unreachable As String = "Data Source=" & Path.Combine(HostFixture.DataFolder, "nowhere") & ";Initial Catalog=valroTra_Data;Integrated Security=True"
            Assert.False(Check(unreachable, clsSqlServerTester.enuModul.garnovexTimeCatcher).SqlServerConnectionIsOK)
            report = HostFixture.Run(Sub() Call New clsSqlServerTester(unreachable, clsSqlServerTester.enuModul.garnovexTimeCatcher).CreateDatabase())
            Assert.Contains("SqlException", HostFixture.TextOf(report.Single()))
            Assert.Contains("server was not found", HostFixture.TextOf(report.Single()))

            ' The server answers, the database is missing.
            Dim missing As clsSqlServerTester = Check(connection, clsSqlServerTester.enuModul.garnovexAbsence)
            Assert.True(missing.SqlServerConnectionIsOK)
            Assert.False(missing.DatabaseAvailabilityIsOK)

            ' The database is there, its tables are not: the TimeCatcher's data class reads nothing and reports nothing.
            Dim tester As New clsSqlServerTester(connection, clsSqlServerTester.enuModul.garnovexTimeCatcher)
            tester.CreateDatabase()
            Dim empty As clsSqlServerTester = Check(connection, clsSqlServerTester.enuModul.garnovexTimeCatcher)
            Assert.True(empty.DatabaseAvailabilityIsOK)
            Assert.False(empty.TablesAndProceduresAvailabilityIsOK)
            modSettings.SqlServerConnectionString = connection
            Dim times As BindingSource = Nothing
            Assert.Empty(HostFixture.Run(Sub() times = New clsDataAdapterSQL().GetTimes("Projekt", 20)))
            Assert.Null(times)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingScriptIsReportedAndCreatesNothing()
        Using session As New HostFixture("14.0.0.0")
            Dim connection As String = NewServer()
            Dim script As String = Path.Combine(Path.GetDirectoryName(HostFixture.AddinFile), "garnovexTimeCatcher.sql")
            Dim tester As New clsSqlServerTester(connection, clsSqlServerTester.enuModul.garnovexTimeCatcher)
            tester.CreateDatabase()

            File.Move(script, script & ".away")
            Dim report As List(Of Form)
            Try
                report = HostFixture.Run(AddressOf tester.CreateTablesAndProcedures)
            Finally
                File.Move(script & ".away", script)
            End Try

            Assert.Contains("FileNotFoundException", HostFixture.TextOf(report.Single()))
            Assert.False(Check(connection, clsSqlServerTester.enuModul.garnovexTimeCatcher).TablesAndProceduresAvailabilityIsOK)
        End Using
    End Sub

End Class
