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
                    adapter.SaveTime(day.AddHours(9), day.AddHours(11), "Ben", "Kunde A", "Projekt 3", "Berlin", "Raum 3", "Test", "Notiz B")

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
                    Assert.Equal({"Test", "Notiz B"}, {Column(ben, "Description1")(0), Column(ben, "Description2")(0)})
                End Sub)
            Assert.Empty(reports.Select(AddressOf HostFixture.TextOf))
        End Using
    End Sub

    ''' <summary>
    ''' Absences on the database: one person, Meier, Anna (1001), and the kind Urlaub (holiday-relevant,
    ''' light green) whose calendar is "MS-SQL Server", in a fresh database with the absence script's tables.
    ''' </summary>
    Private Shared Sub UseDatabaseForAbsences()
        UseNewDatabase(clsSqlServerTester.enuModul.garnovexAbsence)
        DataStorage_garnovexAbsence = "SQL"
        Dim persons As New DataSet
        persons.ReadXml(PersonalListFile, XmlReadMode.ReadSchema)
        persons.Tables("PersonalList").Rows.Add(1, "Meier, Anna", "1001", "Vertrieb", "", True)
        persons.WriteXml(PersonalListFile, XmlWriteMode.WriteSchema)
        Dim kinds As DataTable = New clsAbsenceDesignAndConfig().GetAbsenceList()
        Dim kind As DataRow = kinds.Select("AbsenceID = '1'").Single()
        For Each column As String In {"CalendarPath", "CalendarEntryID", "CalendarStoreID"}
            kind(column) = "MS-SQL Server"
        Next
        kind("ForCalc") = True
        kind("Backcolor") = Drawing.Color.LightGreen.ToArgb()
        kinds.WriteXml(AbsenceDesignAndConfigFile, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>Opens the absence calendar with its button, as a fresh pane (the view area shows the inbox first).</summary>
    Private Shared Function OpenCalendar(session As HostFixture) As ucAbsenceCalendar
        session.Explorer.CurrentFolder = session.Host.Application.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
        Assert.Empty(session.Click(session.Addin.btnAbsence2).Select(AddressOf HostFixture.TextOf))
        Return HostFixture.All(session.Pane()).OfType(Of ucAbsenceCalendar)().Single()
    End Function

    Private Shared Function Bars(calendar As ucAbsenceCalendar) As DataRow()
        Return DirectCast(calendar.ctrlTimelineView.Storage.Appointments.DataSource, DataTable).Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).ToArray()
    End Function

    <Fact>
    Public Sub AbsencesOnTheDatabaseAreMadeChangedAndDeletedInTheCalendarAndCountedInTheStatistic()
        Using session As New HostFixture("14.0.0.0")
            UseDatabaseForAbsences()
            ' Monday of this week (of the next, should this week begin in the last year): the calendar shows it.
            Dim monday As Date = Date.Today.AddDays(-((CInt(Date.Today.DayOfWeek) + 6) Mod 7))
            If monday.Year < Date.Today.Year Then monday = monday.AddDays(7)
            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)

            ' New: Monday and Tuesday.
            Dim reports As List(Of Form) = HostFixture.Run(AddressOf calendar.mnuNewAbsence.PerformClick,
                Sub(f)
                    With DirectCast(f, frmAbsence_NewAbsence)
                        .cboMitarbeiter.SelectedValue = 1
                        .cboAbwesenheit.SelectedIndex = 0
                        .dtmVon.DateTime = monday
                        .dtmBis.DateTime = monday.AddDays(1)
                        .txtBemerkung.Text = "Ostsee"
                        .btnSpeichern.PerformClick()
                    End With
                End Sub)
            Assert.Empty(reports.Skip(1).Select(AddressOf HostFixture.TextOf))
            Dim bar As DataRow = Bars(calendar).Single()
            Assert.Equal({"Urlaub (Meier, Anna)", monday, monday.AddDays(2), True, "1", "garnovexAbsence"},
                         {bar("ApptSubject"), bar("ApptStart"), bar("ApptEnd"), bar("ApptAllDay"), bar("ApptEntryID"), bar("ApptStoreID")})

            ' Changed in the same run: Monday only.
            reports = HostFixture.Run(Sub() HostFixture.DoubleClickBar(calendar, Drawing.Color.LightGreen),
                Sub(f)
                    With DirectCast(f, frmAbsence_NewAbsence)
                        .dtmBis.DateTime = monday
                        .btnSpeichern.PerformClick()
                    End With
                End Sub)
            Assert.Empty(reports.Skip(1).Select(AddressOf HostFixture.TextOf))

            ' Opened again, the calendar reads it from the table; the statistic counts one working day of holiday.
            calendar = OpenCalendar(session)
            bar = Bars(calendar).Single()
            Assert.Equal({"Urlaub (Meier, Anna)", monday, monday.AddDays(1), "2", "Ostsee"}, {bar("ApptSubject"), bar("ApptStart"), bar("ApptEnd"), bar("ApptEntryID"), bar("ApptNote")})
            Assert.Empty(HostFixture.Run(AddressOf calendar.mnuStatistic.PerformClick).Select(AddressOf HostFixture.TextOf))
            Dim statistic As ucAbsenceStatistic = HostFixture.All(session.Pane()).OfType(Of ucAbsenceStatistic)().Single()
            Assert.Equal({"Meier, Anna (1001)", "-1d 0h 0m"}, {statistic.grdStatistic.Rows(0).Cells(0).Value, statistic.grdStatistic.Rows(0).Cells(5).Value})

            ' Back to the calendar, deleted.
            statistic.mnuCalendar.PerformClick()
            reports = HostFixture.Run(Sub() HostFixture.DoubleClickBar(calendar, Drawing.Color.LightGreen), Sub(f) DirectCast(f, frmAbsence_NewAbsence).btnLöschen.PerformClick())
            Assert.Empty(reports.Skip(1).Select(AddressOf HostFixture.TextOf))
            Assert.Empty(Bars(calendar))
            Assert.Empty(Bars(OpenCalendar(session)))
        End Using
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AnApprovedRequestsAppointmentActionOnTheDatabaseWritesAWorkflowRowThatTheCalendarShowsWhenItShowsWorkflowAppointments(workflowShown As Boolean)
        Using session As New HostFixture("14.0.0.0")
            UseDatabaseForAbsences()
            ShowAndProcessGarnovexWorkflowAppointments = workflowShown
            ' The appointment action of the kind of request "Urlaub": calendar "MS-SQL Server", anonymous.
            Dim actionList As New clsApptAction ' makes the empty action file and its setting
            Dim actions As New DataSet
            actions.ReadXml(AppointmentActionFile, XmlReadMode.ReadSchema)
            actions.Tables("AppointmentAction").Rows.Add("20240301120000", "1", "Urlaub", "MS-SQL Server", "MS-SQL Server", "MS-SQL Server", False, True)
            actions.WriteXml(AppointmentActionFile, XmlWriteMode.WriteSchema)
            Dim request As New clsWorkflow With {.AntragstellerName = "Meier, Anna", .AntragstellerPersNr = "1001", .AntragsartID = "1", .AntragsartText = "Urlaub",
                .DatumVon = Date.Today, .DatumBis = Date.Today.AddDays(1), .ZeitAngegeben = False, .Bemerkung = "genehmigt"}

            ' What the final approval runs for the request's kind.
            Assert.Empty(HostFixture.Run(Sub() CreateAppointmentOnApproval(request, session.Addin.objLang)).Select(AddressOf HostFixture.TextOf))

            Dim shown As DataRow() = Bars(OpenCalendar(session))
            If workflowShown Then
                Dim bar As DataRow = shown.Single()
                Assert.Equal({session.Addin.objLang.garnovexWorkflow.TXT0127 & " (Meier, Anna)", Date.Today, Date.Today.AddDays(2), True, 1, "Anonym", "1", "garnovexWorkflow", "genehmigt"},
                             {bar("ApptSubject"), bar("ApptStart"), bar("ApptEnd"), bar("ApptAllDay"), bar("ApptPersID"), bar("ApptAbsenceID"), bar("ApptEntryID"), bar("ApptStoreID"), bar("ApptNote")})
            Else
                Assert.Empty(shown)
            End If
        End Using
    End Sub

    <Fact>
    Public Sub AllDayAbsencesAndWorkflowAppointmentsReachingOverBothEndsOfThePeriodCountOnlyItsWorkingDays()
        Using session As New HostFixture("14.0.0.0")
            UseDatabaseForAbsences()
            Dim monday As New Date(2030, 8, 5)
            Dim connector As New clsDataConnector
            Dim absence As New clsObjects.AbsenceItemInfo With {.startdate = monday.AddDays(-7), .enddate = monday.AddDays(14), .alldayevent = True}
            Call New clsPersonal().FillAbsenceItemInfo(absence, "1001", "Meier, Anna")
            Call New clsAbsenceDesignAndConfig().FillAbsenceItemInfo(absence, "1", "Urlaub")
            connector.CreateAbsenceAppointment(absence)
            connector.CreateWorkflowAppointment(New clsWorkflow With {.AntragstellerName = "Meier, Anna", .AntragstellerPersNr = "1001", .AntragsartID = "6", .AntragsartText = "Krankheit",
                .DatumVon = monday.AddDays(-7), .DatumBis = monday.AddDays(13), .ZeitAngegeben = False}, session.Addin.objLang, False)

            ' The period is Monday to Friday of the middle week: five working days of each.
            Dim statistic As New clsStatisticData
            connector.LoadAbsenceAppointments(statistic, monday, monday.AddDays(4), New clsHoliday, New clsPersonalAccountsData)
            connector.LoadWorkflowAppointments(statistic, monday, monday.AddDays(4), New clsHoliday, New clsPersonalAccountsData)
            Assert.Equal({"-5d 0h 0m", "-5d 0h 0m"}, {statistic.GetStatisticData("Meier, Anna", "1001", "1", "Urlaub"), statistic.GetStatisticData("Meier, Anna", "1001", "6", "Krankheit")})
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
