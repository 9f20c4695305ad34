' Drives the Absence module of the add-in end to end inside a HostFixture session. The job tests
' seed persons, kinds and absences into the program's files and calendars through SetUp,
' AddPerson, SetKind and AddAbsence. They then open the calendar or the statistic through the
' add-in's button and work its menus, grids and dialogs. Answer routes each modal window that a
' click opens to Fill or Press handlers, and closes and returns every other window, so most steps
' assert that no message came. The rule tests call the program's day, account, correction and
' period classes directly with worked values, and the settings are set and read as plain members
' between steps.
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports Xunit
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The Absence module on the Outlook storage: opened with its button in the host, with persons,
''' kinds and absences kept where the program keeps them (the personnel and kinds files in the data
''' folder, appointments in the kinds' Outlook calendars), and driven through its menus and dialogs
''' as a user does. Then the rules the jobs rest on.
''' </summary>
Public Class AbsenceTests

    ''' <summary>
    ''' AddPerson numbers the persons in the order SetUp adds them, so Meier is id 1, Schulz 2 and
    ''' Alt 3; the tests use these ids as ApptPersID and as the SelectedValue of person boxes.
    ''' </summary>
    Private Const Meier As String = "Meier, Anna"
    Private Const Schulz As String = "Schulz, Bernd"
    Private Const Alt As String = "Alt, Carla"

#Region "Jobs"

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub TheCalendarShowsARowPerPersonWithTheAbsencesOfTheShownDaysInTheirKindsDesignAndLoadsTheDaysScrolledTo(workflowShown As Boolean)
        Using session As New HostFixture("14.0.0.0")
            Dim folder As Outlook.MAPIFolder = SetUp(session)
            ' Urlaub covers today and tomorrow, and AddAbsence stores the day after the last as
            ' the end, so the bar below ends at today+2.
            AddAbsence(Meier, "1001", "1", "Urlaub", Date.Today, Date.Today.AddDays(1))
            AddWorkflowAppointment(folder, Schulz, "1002", Date.Today.AddDays(3))
            ' The setting is chosen before OpenCalendar, so the first load that the assertions
            ' check already follows it.
            ShowAndProcessGarnovexWorkflowAppointments = workflowShown

            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
            ' Resources reads every person row of the data source, the inactive Alt too; the
            ' filtered view is checked through Shown instead.
            Assert.Equal({"Meier, Anna (1001)", "Schulz, Bernd (1002)", "Alt, Carla (1003)"}, Resources(calendar))
            ' With the configuration untouched, the view starts seven days before today.
            Assert.Equal(Date.Today.AddDays(-7), calendar.ctrlTimelineView.Start)
            ' The horizontal scroll bar must lie wholly inside the calendar panel: its bottom lies
            ' between its own height and the panel's client height.
            Assert.InRange(calendar.ctrlHorScroll.Bottom, calendar.ctrlHorScroll.Height, calendar.ctrlSplitCalendar.Panel1.ClientSize.Height)
            Dim bar As DataRow = Bars(calendar).Single(Function(r) r("ApptPersName").ToString = Meier)
            Assert.Equal("Urlaub (Meier, Anna)", bar("ApptSubject"))
            ' An all-day bar from today to the exclusive end today+2, on resource 1, which is
            ' Meier.
            Assert.Equal({Date.Today, Date.Today.AddDays(2), True, 1}, {bar("ApptStart"), bar("ApptEnd"), bar("ApptAllDay"), bar("ApptPersID")})
            ' The colors and border width come from SetKind's row for kind 1.
            Assert.Equal({Color.LightGreen.ToArgb(), Color.DarkGreen.ToArgb(), 2}, {bar("ApptBackColor"), bar("ApptBorderColor"), bar("ApptBorderWidth")})
            ' Schulz's workflow appointment becomes an Urlaub bar on resource 2 only when the
            ' setting is on.
            Assert.Equal(workflowShown, Bars(calendar).Any(Function(r) r("ApptSubject").ToString = "Urlaub (Schulz, Bernd)" AndAlso CInt(r("ApptPersID")) = 2))
            ' Checks the drawn control as well as its data: at least one pixel has kind 1's back
            ' color.
            Assert.True(HostFixture.PixelsOf(calendar.ctrlTimelineView).Any(Function(p) p.Value.ToArgb() = Color.LightGreen.ToArgb()))

            ' One step of the scroll bar moves the view by DaysToScroll days and loads the days that came into view.
            Dim shownUntil As Date = calendar.ctrlTimelineView.TimelineView.GetVisibleIntervals.End
            ' Two days after the last day in view, so only the scroll step can bring this sick day
            ' into the loaded data.
            AddAbsence(Schulz, "1002", "6", "Krankheit", shownUntil.AddDays(2), shownUntil.AddDays(2))
            ' Moving the scroll bar from 0 to 1 takes the start from today-7 to today+7, so one
            ' step here is 14 days.
            Dim dialogs As List(Of Form) = Answer(Sub() calendar.ctrlHorScroll.Value = 1)
            Assert.Equal(Date.Today.AddDays(7), calendar.ctrlTimelineView.Start)
            Assert.Single(Bars(calendar), Function(r) r("ApptSubject").ToString = "Krankheit (Schulz, Bernd)")
            ' Loading the new days must not add a second bar for Meier's absence, which was loaded
            ' already.
            Assert.Single(Bars(calendar), Function(r) r("ApptSubject").ToString = "Urlaub (Meier, Anna)")
            ' No message box or error report came while scrolling.
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
        End Using
    End Sub

    <Fact>
    Public Sub GoToDateShowsTheChosenDayAfterTheStartOffsetAndRefreshReloadsAfterTheConfiguration()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            ' A hundred days ahead lies outside the first load, so the calendar starts without
            ' bars.
            Dim day As Date = Date.Today.AddDays(100)
            AddAbsence(Alt, "1003", "1", "Urlaub", day, day)
            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
            Assert.Empty(Bars(calendar))

            Answer(Sub() calendar.mnuGoToDate.PerformClick(),
                   Function(f) Fill(Of frmDateSelector)(f, Sub(d)
                                                                d.Calendar.DateTime = day
                                                                HostFixture.ClickDay(d.Calendar, day)
                                                                d.btnOK.PerformClick()
                                                            End Sub))
            ' The chosen day is shown with the same seven days before it as at start, and its
            ' absence is now loaded.
            Assert.Equal(day.AddDays(-7), calendar.ctrlTimelineView.Start)
            Assert.Single(Bars(calendar))

            ' Refresh reloads only after the configuration was opened.
            AddAbsence(Meier, "1001", "1", "Urlaub", day, day)
            ' Meier's absence was added behind the calendar's back; a plain refresh still shows
            ' one bar, and only the refresh after the configuration was saved shows both.
            calendar.mnuRefresh.PerformClick()
            Assert.Single(Bars(calendar))
            ' Saving the configuration unchanged is enough for the next refresh to reload.
            Answer(Sub() calendar.mnuConfig.PerformClick(), Function(f) Fill(Of frmAbsence_Config)(f, Sub(c) c.btnSpeichern.PerformClick()))
            calendar.mnuRefresh.PerformClick()
            Assert.Equal(2, Bars(calendar).Count)
        End Using
    End Sub

    <Fact>
    Public Sub ANewAbsenceIsSavedAsATaggedAppointmentInTheKindsCalendarAndShownWithItsAnonymousCopyElsewhere()
        Using session As New HostFixture("14.0.0.0")
            Dim folder As Outlook.MAPIFolder = SetUp(session)
            ' A shared calendar of another mailbox, which becomes the target of the anonymous
            ' kind.
            Dim teamCalendar As Outlook.MAPIFolder = session.Host.Application.Session.GetSharedDefaultFolder(session.Host.Application.Session.CreateRecipient("team@example.org"), Outlook.OlDefaultFolders.olFolderCalendar)
            ' Lines of the kinds file are id|name; this adds the kind Anonym, whose name Abwesend
            ' becomes the subject of the copy.
            File.AppendAllText(KindsOfAbsenceFile, "Anonym|Abwesend" & vbCrLf)
            ' Not holiday-relevant, gray with a gray border, because SetKind takes the back color
            ' when no border is given.
            SetKind("Anonym", teamCalendar, False, Color.Gray)
            ShowCreateAnonymusAppointment = True
            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)

            Dim dialogs As List(Of Form) = Answer(Sub() calendar.mnuNewAbsence.PerformClick(),
                Function(f) Fill(Of frmAbsence_NewAbsence)(f, Sub(d)
                                                                  ' Id 2 is Schulz, and index 0 of the kinds is
                                                                  ' Urlaub.
                                                                  d.cboMitarbeiter.SelectedValue = 2
                                                                  d.cboAbwesenheit.SelectedIndex = 0
                                                                  ' Tomorrow through the day after next, three days:
                                                                  ' the appointment ends at today+4 because the end of
                                                                  ' an all-day appointment is exclusive.
                                                                  d.dtmVon.DateTime = Date.Today.AddDays(1)
                                                                  d.dtmBis.DateTime = Date.Today.AddDays(3)
                                                                  d.txtBemerkung.Text = "Ostsee"
                                                                  d.chkAnonym.Checked = True
                                                                  d.btnSpeichern.PerformClick()
                                                              End Sub))
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))

            Dim appointment As Outlook.AppointmentItem = folder.Items.Cast(Of Outlook.AppointmentItem)().Single()
            ' Mileage carries the program's tag; workflow appointments carry
            ' garnovexWorkflowAppointment there instead (see AddWorkflowAppointment).
            Assert.Equal({"garnovexAbsenceAppointment", "Urlaub (Schulz, Bernd)"}, {appointment.Mileage, appointment.Subject})
            Assert.Equal({Date.Today.AddDays(1), Date.Today.AddDays(4)}, {appointment.Start, appointment.End})
            Assert.True(appointment.AllDayEvent)
            ' The user properties name the person and the kind; each is read back by its name into
            ' one array.
            Assert.Equal({Schulz, "1002", "1", "Urlaub"}, {"PersonName", "PersonNumber", "AbsenceID", "AbsenceName"}.Select(Function(p) appointment.UserProperties(p).Value))
            ' The remark comes first, then a blank line, then the program's note.
            Assert.StartsWith("Ostsee" & vbCrLf & vbCrLf & "Dieser Termin wurde durch garnovexAbsence angelegt.", appointment.Body)
            Dim anonymous As Outlook.AppointmentItem = teamCalendar.Items.Cast(Of Outlook.AppointmentItem)().Single()
            ' The copy in the team calendar takes the kind's name Abwesend instead of Urlaub and
            ' keeps the person.
            Assert.Equal("Abwesend (Schulz, Bernd)", anonymous.Subject)

            ' There is only one bar: the copy in the team calendar does not show as a second
            ' absence.
            Dim bar As DataRow = Bars(calendar).Single()
            ' The bar is linked to the saved appointment by its EntryID, and its note's first
            ' line, up to the CR, is the remark.
            Assert.Equal({"Urlaub (Schulz, Bernd)", appointment.EntryID, "Ostsee"}, {bar("ApptSubject"), bar("ApptEntryID"), bar("ApptNote").ToString.Split(CChar(vbCr))(0)})
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickingAnAbsenceOpensItToChangeOrDelete()
        Using session As New HostFixture("14.0.0.0")
            Dim folder As Outlook.MAPIFolder = SetUp(session)
            AddAbsence(Meier, "1001", "1", "Urlaub", Date.Today, Date.Today)
            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
            ' The EntryID before the change is kept to show that saving puts a new item in place
            ' of the old. The double clicks below find a bar by the color it is drawn in,
            ' LightGreen for kind 1.
            Dim first As String = folder.Items.Cast(Of Outlook.AppointmentItem)().Single().EntryID

            ' Change: another kind, a time of day.
            Dim dialogs As List(Of Form) = Answer(Sub() HostFixture.DoubleClickBar(calendar, Color.LightGreen),
                Function(f) Fill(Of frmAbsence_NewAbsence)(f, Sub(d)
                                                                  Assert.True(d.btnLöschen.Enabled)
                                                                  Assert.Equal(Date.Today, d.dtmVon.DateTime)
                                                                  ' Index 5 is Krankheit, the sixth kind; with the
                                                                  ' time check box on, the dates carry hours and the
                                                                  ' appointment is no longer all-day.
                                                                  d.cboAbwesenheit.SelectedIndex = 5
                                                                  d.chkTimeAvailable.Checked = True
                                                                  d.dtmVon.DateTime = Date.Today.AddHours(8)
                                                                  d.dtmBis.DateTime = Date.Today.AddHours(12)
                                                                  d.btnSpeichern.PerformClick()
                                                              End Sub))
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            Dim changed As Outlook.AppointmentItem = folder.Items.Cast(Of Outlook.AppointmentItem)().Single()
            ' The EntryID differs, and Single shows that the old item is gone rather than kept
            ' beside the new one.
            Assert.NotEqual(first, changed.EntryID)
            Assert.Equal({"Krankheit (Meier, Anna)", Date.Today.AddHours(8), Date.Today.AddHours(12), False}, {changed.Subject, changed.Start, changed.End, changed.AllDayEvent})
            Assert.Equal("Krankheit (Meier, Anna)", Bars(calendar).Single()("ApptSubject"))

            ' Delete.
            dialogs = Answer(Sub() HostFixture.DoubleClickBar(calendar, Color.LightSteelBlue),
                             Function(f) Fill(Of frmAbsence_NewAbsence)(f, Sub(d) d.btnLöschen.PerformClick()))
            ' The second double click found the bar by kind 6's LightSteelBlue; deleting leaves no
            ' message, no item and no bar.
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            Assert.Equal(0, folder.Items.Count)
            Assert.Empty(Bars(calendar))
        End Using
    End Sub

    <Fact>
    Public Sub TheFilterShowsPersonsByStateDepartmentTeamAndNameAndKeepsItsChoiceAndSplitterForBothViews()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
            ' Opening the filter shows both panels of the splitter; at first only active persons
            ' appear, so Alt is missing.
            calendar.mnuFilter.PerformClick()
            Assert.Equal(SplitPanelVisibility.Both, calendar.ctrlSplitCalendar.PanelVisibility)
            Assert.Equal({Meier, Schulz}, Shown(calendar))

            ' Entry 2 of the active list shows all persons, and the choice is saved as
            ' ShowPersonalByType 2.
            Check(calendar.clbActive, 2)                        ' all
            Assert.Equal({Meier, Schulz, Alt}, Shown(calendar))
            Assert.Equal(2, ShowPersonalByType)
            ' Nord is Meier's team and Technik is Schulz's department: one list filters by both,
            ' and each checked entry adds its persons.
            Check(calendar.clbSection, calendar.clbSection.Items.IndexOf("Nord"))
            Assert.Equal({Meier}, Shown(calendar))
            Check(calendar.clbSection, calendar.clbSection.Items.IndexOf("Technik"))
            Assert.Equal({Meier, Schulz}, Shown(calendar))
            ' With Nord unchecked Meier goes, because only Technik is left.
            Check(calendar.clbSection, calendar.clbSection.Items.IndexOf("Nord"), False)
            Assert.Equal({Schulz}, Shown(calendar))
            Check(calendar.clbSection, calendar.clbSection.Items.IndexOf("Vertrieb"))
            Assert.Equal({Meier, Schulz, Alt}, Shown(calendar))
            ' Only the checked entries are saved, joined by |; Nord was unchecked, so it is
            ' missing.
            Assert.Equal("Vertrieb|Technik", ShowPersonalBySection)
            ' Unchecking a person in the person list hides that row even though the person's
            ' section is checked.
            Check(calendar.clbPersonal, 0, False)
            Assert.Equal({Schulz, Alt}, Shown(calendar))

            ' The splitter dragged 100 points to the left: the filter panel is 100 points wider from then on.
            Dim split As SplitContainerControl = calendar.ctrlSplitCalendar
            ' The width of the filter panel is the distance from the splitter to the right edge.
            Dim width As Integer = split.Width - split.SplitterPosition
            ' Press 3 points right of the splitter, move 100 points to the left, then release 3
            ' points right of the splitter's new place.
            Mouse(split, "OnMouseDown", New Point(split.SplitterPosition + 3, 10))
            Mouse(split, "OnMouseMove", New Point(split.SplitterPosition - 97, 10))
            Mouse(split, "OnMouseUp", New Point(split.SplitterPosition + 3, 10))
            ' The setting holds the panel width, not the splitter position.
            Assert.Equal(width + 100, SplitterPosition_Calendar2Personal)

            Answer(Sub() calendar.mnuStatistic.PerformClick())
            Dim statistic As ucAbsenceStatistic = HostFixture.All(session.Pane()).OfType(Of ucAbsenceStatistic)().Single()
            ' The statistic's visible rows are all three persons, even though the calendar's
            ' filter hid Meier.
            Assert.Equal({"Meier, Anna (1001)", "Schulz, Bernd (1002)", "Alt, Carla (1003)"}, statistic.grdStatistic.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) r.Cells(0).Value))
            statistic.mnuFilter.PerformClick()
            ' The statistic's own splitter opens with the same filter width.
            Assert.Equal(width + 100, statistic.ctrlSplitStatistic.Width - statistic.ctrlSplitStatistic.SplitterPosition)
        End Using
    End Sub

    <Fact>
    Public Sub TheStatisticCountsTheWorkingDaysOfEachAbsenceByKindAndHolidayAccountAndTakesEditedAccountsAndAnotherPeriod()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            ' The week of the first Monday of March this year, with its Thursday made a holiday.
            Dim monday As Date = FirstMondayOfMarch()
            File.WriteAllText(HolidayListFile, monday.AddDays(3).ToString("yyyy-MM-dd") & "|Feiertag" & vbCrLf)
            ' Both take Monday to Sunday: a Monday-to-Friday worker less the Thursday holiday
            ' gives 4 days.
            AddAbsence(Meier, "1001", "1", "Urlaub", monday, monday.AddDays(6))
            AddAbsence(Schulz, "1002", "1", "Urlaub", monday, monday.AddDays(6))
            ' A sick half day next Monday, 8 to 12, built the way AddAbsence builds an item but
            ' not all-day.
            Dim sick As New clsObjects.AbsenceItemInfo
            Call New clsPersonal().FillAbsenceItemInfo(sick, "1002", Schulz)
            Call New clsAbsenceDesignAndConfig().FillAbsenceItemInfo(sick, "6", "Krankheit")
            sick.startdate = monday.AddDays(7).AddHours(8)
            sick.enddate = monday.AddDays(7).AddHours(12)
            CreateAbsenceAppointment(sick)

            Dim statistic As ucAbsenceStatistic = OpenStatistic(session)
            ' The period at start runs from 1 January to 31 December of this year.
            Assert.Equal(New Date(Date.Today.Year, 1, 1) & " - " & New Date(Date.Today.Year, 12, 31), statistic.lblStatisticPeriod.Text)
            ' The grid's right edge lies within its panel.
            Assert.InRange(statistic.grdStatistic.Right, statistic.grdStatistic.Width, statistic.ctrlSplitManagement.Panel2.ClientSize.Width)
            ' Name, working days, daily time, annual holiday, remaining holiday, taken, remaining total, then the kinds.
            Assert.Equal({"Meier, Anna (1001)", "Mo,Di,Mi,Do,Fr", "+8h 0m", "+30d 0h 0m", "+0d 0h 0m", "-4d 0h 0m", "+26d 0h 0m", "-4d 0h 0m"}, Row(statistic, 0).Take(8))
            ' Column 12 is Krankheit, which holds Schulz's 4 hours.
            Assert.Equal("-0d 4h 0m", Row(statistic, 1)(12))

            ' Schulz works Monday to Wednesday and has 2 days left from last year.
            Dim dialogs As List(Of Form) = Answer(Sub()
                                                      ' The days typed in any order and case come back
                                                      ' sorted and capitalised, and "7h 30" is read as 7h
                                                      ' 30m.
                                                      EditCell(statistic, 1, 1, "mo,mi,di")
                                                      EditCell(statistic, 1, 4, "2")
                                                      EditCell(statistic, 1, 2, "7h 30")
                                                  End Sub)
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            ' The edits reach the accounts file at once, before any refresh.
            Dim accounts As PersonalAccountsData = clsPersonalAccountsData.LoadData(PersonalAccountsDataFile).PersonalAccountsData.Single(Function(a) a.PersName = Schulz)
            Assert.Equal({"1002", "Mo,Di,Mi", "+7h 30m", "+2d 0h 0m"}, {accounts.PersNumber, accounts.WorkingDays, accounts.DailyWorkingTime, accounts.RemainingHoliday})
            statistic.mnuRefresh.PerformClick()
            ' After the refresh Schulz works Monday to Wednesday, so 3 days of the week are taken,
            ' and 30 + 2 - 3 = 29 remain.
            Assert.Equal({"Schulz, Bernd (1002)", "Mo,Di,Mi", "+7h 30m", "+30d 0h 0m", "+2d 0h 0m", "-3d 0h 0m", "+29d 0h 0m", "-3d 0h 0m"}, Row(statistic, 1).Take(8))

            ' From Wednesday on: no annual holiday in a period that does not start on 1 January.
            Assert.Empty(Answer(Sub() PickDate(statistic.dtmStartDateSelector, monday.AddDays(2))).Select(AddressOf HostFixture.TextOf))
            ' The period now starts on Wednesday. Meier's Urlaub inside it is Wednesday and
            ' Friday, since Thursday is a holiday, so 2 days are taken. With annual holiday hidden
            ' and nothing carried, the remaining total is also -2d.
            Assert.False(statistic.grdStatistic.Columns(3).Visible)
            Assert.Equal({"-2d 0h 0m", "-2d 0h 0m"}, Row(statistic, 0).Skip(5).Take(2))
            ' The end date can no longer be set before the new start.
            Assert.Equal(monday.AddDays(2), statistic.dtmEndDateSelector.Properties.MinValue)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingThePeriodArchivesItsAccountsAndCarriesTheRemainingHolidayOverAndAClosedPeriodCanBeOpenedAndDeleted()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            Dim year As Integer = Date.Today.Year
            ' Monday to Wednesday, 3 working days of Urlaub.
            AddAbsence(Meier, "1001", "1", "Urlaub", FirstMondayOfMarch(), FirstMondayOfMarch().AddDays(2))
            Dim statistic As ucAbsenceStatistic = OpenStatistic(session)
            ' Meier's carried holiday is set to 5 days.
            Answer(Sub() EditCell(statistic, 0, 4, "+5d"))
            statistic.mnuRefresh.PerformClick()

            ' The current period cannot be deleted.
            Dim refused As List(Of Form) = Answer(Sub() statistic.mnuAbschlussLöschen.PerformClick())
            Assert.Equal(session.Addin.objLang.garnovexAbsence.TXT0093, HostFixture.MessageOf(refused.Single()))

            ' Closing is confirmed with Yes.
            Dim dialogs As List(Of Form) = Answer(Sub() statistic.mnuFinalize.PerformClick(), Function(f) Press(f, "Yes"))
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            ' The archive's name holds the period's first and last day as yyyyMMdd.
            Dim archive As String = Path.Combine(HostFixture.DataFolder, "garnovexAbsence_PersonalAccountsData_" & year & "0101_" & year & "1231.xml")
            ' The archive keeps +5d as carried, and the new accounts carry 30 + 5 - 3 = 32.
            Assert.Equal("+5d 0h 0m", clsPersonalAccountsData.LoadData(archive).PersonalAccountsData.Single(Function(a) a.PersName = Meier).RemainingHoliday)
            Assert.Equal("+32d 0h 0m", clsPersonalAccountsData.LoadData(PersonalAccountsDataFile).PersonalAccountsData.Single(Function(a) a.PersName = Meier).RemainingHoliday)
            ' The next period is the whole of next year.
            Assert.Equal(New Date(year + 1, 1, 1) & " - " & New Date(year + 1, 12, 31), statistic.lblStatisticPeriod.Text)
            ' Columns 3 to 6 for next year: 30 annual, 32 carried, none taken, 62 left.
            Assert.Equal({"+30d 0h 0m", "+32d 0h 0m", "+0d 0h 0m", "+62d 0h 0m"}, Row(statistic, 0).Skip(3).Take(4))
            ' The account list shows the open period with its start only, then the closed period
            ' with both days.
            Assert.Equal({New Date(year + 1, 1, 1).ToShortDateString() & " -", New Date(year, 1, 1).ToShortDateString() & " - " & New Date(year, 12, 31).ToShortDateString()},
                         statistic.lbxAccounts.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(i) i.Value))

            ' The closed period opens with its own accounts and cannot be closed again.
            statistic.lbxAccounts.SelectedIndex = 1
            ' Selecting the second entry and clicking it opens the closed period.
            Assert.Empty(Answer(Sub() HostFixture.Raise(statistic.lbxAccounts, "OnClick", EventArgs.Empty)).Select(AddressOf HostFixture.TextOf))
            Assert.Equal(New Date(year, 1, 1) & " - " & New Date(year, 12, 31), statistic.lblStatisticPeriod.Text)
            ' The closed period's own accounts show 5 carried, 3 taken and 32 left, and closing it
            ' again is not offered.
            Assert.Equal({"+5d 0h 0m", "-3d 0h 0m", "+32d 0h 0m"}, Row(statistic, 0).Skip(4).Take(3))
            Assert.False(statistic.mnuFinalize.Enabled)

            dialogs = Answer(Sub() statistic.mnuAbschlussLöschen.PerformClick(), Function(f) Press(f, "Yes"))
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            ' Deleting removes the archive file and its list entry, and the view returns to this
            ' year as the current period, still with the +32d written when the period was closed.
            Assert.False(File.Exists(archive))
            Assert.Single(statistic.lbxAccounts.Items)
            Assert.Equal(New Date(year, 1, 1) & " - " & New Date(year, 12, 31), statistic.lblStatisticPeriod.Text)
            ' The current accounts show again, and an edit goes to them.
            Assert.Equal("+32d 0h 0m", Row(statistic, 0)(4))
            ' An edit now writes to the current accounts file and does not bring the archive back.
            Answer(Sub() EditCell(statistic, 0, 4, "+7d"))
            Assert.False(File.Exists(archive))
            Assert.Equal("+7d 0h 0m", clsPersonalAccountsData.LoadData(PersonalAccountsDataFile).PersonalAccountsData.Single(Function(a) a.PersName = Meier).RemainingHoliday)

            ' Without the right to close periods, the current period cannot be closed either.
            AllowFinalizeStatistic = False
            ' With AllowFinalizeStatistic off, even the current period offers no closing once it
            ' is opened again.
            statistic.lbxAccounts.SelectedIndex = 0
            Assert.Empty(Answer(Sub() HostFixture.Raise(statistic.lbxAccounts, "OnClick", EventArgs.Empty)).Select(AddressOf HostFixture.TextOf))
            Assert.False(statistic.mnuFinalize.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CorrectionsAreMadeChangedAndDeletedAndCountInTheStatistic()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            Dim statistic As ucAbsenceStatistic = OpenStatistic(session)
            statistic.mnuManagement.PerformClick()
            Dim day As Date = FirstMondayOfMarch()

            Dim dialogs As List(Of Form) = Answer(Sub() statistic.mnuKorrekturNeu.PerformClick(),
                Function(f) Fill(Of frmCorrection)(f, Sub(c)
                                                          ' Person id 1 (Meier), kind index 0 (Urlaub), minus
                                                          ' one day and four hours.
                                                          c.cboMitarbeiter.SelectedValue = 1
                                                          c.cboAbwesenheit.SelectedIndex = 0
                                                          c.dtmCorrDate.Value = day
                                                          c.txtCorrValue.Text = "-1d 4h"
                                                          c.txtCorrNote.Text = "Nachtrag"
                                                          c.btnSpeichern.PerformClick()
                                                      End Sub))
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            Dim saved As CorrectionData = clsCorrection.LoadData(CorrectionDataFile).CorrectionData.Single()
            ' The value is saved in its full form, -1d 4h 0m.
            Assert.Equal({Meier, "1001", "1", "Urlaub", "-1d 4h 0m", "Nachtrag"}, {saved.PersName, saved.PersNumber, saved.AbsenceID, saved.AbsenceName, saved.CorrValue, saved.CorrNote})
            Assert.Equal(day, saved.CorrDate.Date)
            Assert.Single(statistic.lbxCorretion.Items)
            statistic.mnuRefresh.PerformClick()
            ' With 8-hour days, 30d less 1d 4h leaves 28d 4h; the Urlaub cell in column 7 is
            ' colored to mark the correction.
            Assert.Equal({"-1d 4h 0m", "+28d 4h 0m", "-1d 4h 0m"}, Row(statistic, 0).Skip(5).Take(3))
            Assert.Equal(Color.PowderBlue, statistic.grdStatistic.Rows(0).Cells(7).Style.BackColor)

            statistic.lbxCorretion.SelectedIndex = 0
            dialogs = Answer(Sub() statistic.mnuKorrekturBearbeiten.PerformClick(),
                Function(f) Fill(Of frmCorrection)(f, Sub(c)
                                                          Assert.Equal("-1d 4h 0m", c.txtCorrValue.Text)
                                                          ' Moved to Krankheit, the correction no longer
                                                          ' counts for holiday: 0 taken, 30 remaining, and
                                                          ' column 12 shows it.
                                                          c.cboAbwesenheit.SelectedIndex = 5
                                                          c.btnSpeichern.PerformClick()
                                                      End Sub))
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            statistic.mnuRefresh.PerformClick()
            Assert.Equal({"+0d 0h 0m", "+30d 0h 0m", "+0d 0h 0m"}, Row(statistic, 0).Skip(5).Take(3))
            Assert.Equal("-1d 4h 0m", Row(statistic, 0)(12))

            statistic.lbxCorretion.SelectedIndex = 0
            ' The deletion is confirmed with Yes and empties both the file and the list.
            dialogs = Answer(Sub() statistic.mnuKorrekturLöschen.PerformClick(), Function(f) Press(f, "Yes"))
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))
            Assert.Empty(clsCorrection.LoadData(CorrectionDataFile).CorrectionData)
            Assert.Empty(statistic.lbxCorretion.Items)
        End Using
    End Sub

    <Fact>
    Public Sub TheStatisticIsExportedAsHtmlAndAsCsvOfTheShownRows()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            AddAbsence(Meier, "1001", "1", "Urlaub", FirstMondayOfMarch(), FirstMondayOfMarch())
            Dim statistic As ucAbsenceStatistic = OpenStatistic(session)

            ' Opening the written file in its program is left to the system (Mono runs the file itself, which it refuses).
            Answer(Sub() statistic.mnuExportHTML.PerformClick())
            ' The report is written into the data folder; it lists only active persons, so Alt is
            ' missing, and Meier's one day of Urlaub appears as -1d.
            Dim html As String = File.ReadAllText(Path.Combine(HostFixture.DataFolder, "htmlreport.htm"))
            Assert.Contains("<title>garnovexAbsence Statistik (" & New Date(Date.Today.Year, 1, 1) & " - ", html)
            Assert.Contains("Meier, Anna (1001)", html)
            Assert.Contains("Schulz, Bernd (1002)", html)
            Assert.DoesNotContain("Alt, Carla", html)
            Assert.Contains("-1d 0h 0m", html)

            Answer(Sub() statistic.mnuExportCSV.PerformClick())
            ' The CSV is read as UTF-16 and its fields are split by |.
            Dim csv As String() = File.ReadAllLines(Path.Combine(HostFixture.DataFolder, "csvexport.txt"), System.Text.Encoding.Unicode)
            Assert.StartsWith("garnovexAbsence Statistik (", csv(0))
            ' The header is line index 2; from column 7 on come the kinds in id order, Urlaub to
            ' Krankheit.
            Assert.Equal("Mitarbeiter (PersNr)|Arbeitstage|Tagesarbeitszeit|Jahresurlaub|Resturlaub|Urlaub genommen|Urlaub verbleibend|Urlaub|Sonderurlaub|Gleittag|Dienstreise|Fortbildung|Krankheit", csv(2))
            Assert.Equal("Meier, Anna (1001)|Mo,Di,Mi,Do,Fr|+8h 0m|+30d 0h 0m|+0d 0h 0m|-1d 0h 0m|+29d 0h 0m|-1d 0h 0m|+0d 0h 0m|+0d 0h 0m|+0d 0h 0m|+0d 0h 0m|+0d 0h 0m", csv(3))
            ' Exactly two person rows carry a daily time of 8 hours, Meier's and Schulz's; the
            ' inactive Alt is left out.
            Assert.Equal(2, csv.Count(Function(l) l.Contains("|+8h 0m|")))
        End Using
    End Sub

    <Fact>
    Public Sub TheConfigurationEditsPersonsAndTeamsKindsAndGeneralSettingsWhichTheViewsFollow()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            ' A public folder named Abwesenheiten, to be picked as Krankheit's calendar.
            Dim publicCalendar As Outlook.MAPIFolder = session.Host.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders).Folders.Add("Abwesenheiten", Outlook.OlDefaultFolders.olFolderCalendar)
            ' A contact whose address the address book offers for Sonderurlaub's calendar.
            Dim contact As Outlook.ContactItem = CType(session.Host.Application.CreateItem(Outlook.OlItemType.olContactItem), Outlook.ContactItem)
            contact.FirstName = "Personal"
            contact.LastName = "Abteilung"
            contact.Email1Address = "personal@example.org"
            contact.Save()
            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
            Dim lang As clsLanguages = session.Addin.objLang
            ' Gathers the message boxes of all nested dialogs, which are checked in order at the
            ' end.
            Dim messages As New List(Of Form)

            ' A new person with a team, where a team name is refused as department and a department as team name.
            Dim newPerson As Func(Of Form, Boolean) =
                Function(f) Fill(Of frmPersonal)(f, Sub(p)
                                                        Enter(p.txtName, "Neu, Nina")
                                                        Enter(p.txtPersNr, "2001")
                                                        ' Nord is a team, so it is refused as a department:
                                                        ' a message comes and the box is cleared.
                                                        messages.AddRange(Answer(Sub() Enter(p.cboAbteilung, "Nord")))
                                                        Assert.Equal("", p.cboAbteilung.Text)
                                                        Enter(p.cboAbteilung, "Technik")
                                                        p.chkActive.Checked = True
                                                        messages.AddRange(Answer(Sub() p.btnTeamAdd.PerformClick(),
                                                            Function(t) Fill(Of frmTeamName)(t, Sub(team)
                                                                                                   ' Vertrieb is a department, so it is refused as a
                                                                                                   ' team name; Süd is then accepted.
                                                                                                   team.txtTeamName.Text = "Vertrieb"
                                                                                                   messages.AddRange(Answer(Sub() team.btnSpeichern.PerformClick()))
                                                                                                   team.txtTeamName.Text = "Süd"
                                                                                                   team.btnSpeichern.PerformClick()
                                                                                               End Sub)))
                                                        p.btnSpeichern.PerformClick()
                                                    End Sub)
            ' Krankheit goes to a public calendar picked from the folders, holiday-relevant, orange with a border of 3.
            Dim kind As Func(Of Form, Boolean) =
                Function(f) Fill(Of frmAbsence_AbsenceDesignAndConfig)(f, Sub(k)
                                                                              ' Choosing TXT0010 in the calendar box opens a
                                                                              ' folder picker, in which Abwesenheiten is selected
                                                                              ' from all nodes.
                                                                              messages.AddRange(Answer(Sub() k.cboKalender.SelectedItem = lang.garnovexAbsence.TXT0010,
                                                                                  Function(picker) Fill(Of Form)(picker, Sub(folders)
                                                                                                                             Dim tree As TreeView = HostFixture.All(folders).OfType(Of TreeView)().Single()
                                                                                                                             tree.SelectedNode = tree.Nodes.Cast(Of TreeNode)().SelectMany(AddressOf AllNodes).Single(Function(n) n.Text = "Abwesenheiten")
                                                                                                                             Press(folders, "OK")
                                                                                                                         End Sub)))
                                                                              k.udBorderWidth.Value = 3
                                                                              k.chkUrlaubsrelevant.Checked = True
                                                                              k.objPickColor.Color = Color.Orange
                                                                              ' The color is set through objPickColor and its
                                                                              ' dialog is confirmed with OK.
                                                                              Answer(Sub() k.btnPickBackColor.PerformClick(), Function(c) Press(c, "OK"))
                                                                              k.btnSpeichern.PerformClick()
                                                                          End Sub)

            Dim privateCalendar As Func(Of Form, Boolean) =
                Function(f) Fill(Of frmAbsence_AbsenceDesignAndConfig)(f, Sub(k)
                                                                              ' Choosing TXT0011 opens an address list, and the
                                                                              ' entry with the contact's address is chosen.
                                                                              messages.AddRange(Answer(Sub() k.cboKalender.SelectedItem = lang.garnovexAbsence.TXT0011,
                                                                                  Function(book) Fill(Of Form)(book, Sub(addresses)
                                                                                                                         Dim entries As ListBox = HostFixture.All(addresses).OfType(Of ListBox)().Single()
                                                                                                                         entries.SelectedIndex = entries.Items.Cast(Of Object)().ToList().FindIndex(Function(e) e.ToString().Contains("personal@example.org"))
                                                                                                                         Press(addresses, "OK")
                                                                                                                     End Sub)))
                                                                              k.btnSpeichern.PerformClick()
                                                                          End Sub)

            messages.AddRange(Answer(Sub() calendar.mnuConfig.PerformClick(),
                Function(f) Fill(Of frmAbsence_Config)(f, Sub(c)
                                                              c.tabConfig.SelectedTab = c.pagPersonnel
                                                              Assert.Equal({lang.garnovexAbsence.TXT0006, lang.garnovexAbsence.TXT0007, lang.garnovexAbsence.TXT0008, lang.garnovexAbsence.TXT0117, lang.garnovexAbsence.TXT0009},
                                                                           c.grdPersonal.Columns.Cast(Of DataGridViewColumn)().Where(Function(col) col.Visible).Select(Function(col) col.HeaderText))
                                                              messages.AddRange(Answer(Sub() c.btnPersAdd.PerformClick(), newPerson))
                                                              ' At this point row 2 is Alt, whom the saved file
                                                              ' then lacks.
                                                              c.grdPersonal.Rows(2).Selected = True
                                                              c.btnPersDelete.PerformClick()
                                                              c.tabConfig.SelectedTab = c.pagAbsence
                                                              Assert.Equal({lang.garnovexAbsence.TXT0001, lang.garnovexAbsence.TXT0002, lang.garnovexAbsence.TXT0003},
                                                                           c.grdAbwesenheitenDefinition.Columns.Cast(Of DataGridViewColumn)().Where(Function(col) col.Visible AndAlso col.Width > 50).Select(Function(col) col.HeaderText))
                                                              ' Row 5 is Krankheit, and row 1 below is
                                                              ' Sonderurlaub, following the kinds' id order.
                                                              c.grdAbwesenheitenDefinition.Rows(5).Selected = True
                                                              messages.AddRange(Answer(Sub() c.btnAbsenceEdit.PerformClick(), kind))
                                                              ' Sonderurlaub goes to the calendar of a person chosen in the address book.
                                                              c.grdAbwesenheitenDefinition.Rows(1).Selected = True
                                                              messages.AddRange(Answer(Sub() c.btnAbsenceEdit.PerformClick(), privateCalendar))
                                                              c.tabConfig.SelectedTab = c.pagGeneral
                                                              ' Two rows a page, three days before today, scroll
                                                              ' steps of five days, and Saturday as a working day.
                                                              c.udOnStartViewPersons.Value = 2
                                                              c.udOnStartViewDaysBeforeToday.Value = 3
                                                              c.udDaysToScroll.Value = 5
                                                              c.chkSaturdayIsNotWorkDay.Checked = False
                                                              ' The persons sorted by name (a click on the column header) are kept in that order.
                                                              c.grdPersonal.Sort(c.grdPersonal.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                                                              c.btnSpeichern.PerformClick()
                                                          End Sub)))
            ' The two refusals come in order: the department first, then the team name.
            Assert.Equal({lang.garnovexAbsence.TXT0121, lang.garnovexAbsence.TXT0120}, messages.Select(AddressOf HostFixture.MessageOf))

            Dim persons As New DataSet
            persons.ReadXml(PersonalListFile, XmlReadMode.ReadSchema)
            ' The rows are shown without their id column, in name order from the sort, with Alt
            ' deleted and Neu in department Technik and team Süd.
            Assert.Equal({"Meier, Anna|1001|Vertrieb|Nord|True", "Neu, Nina|2001|Technik|Süd|True", "Schulz, Bernd|1002|Technik||True"},
                         persons.Tables("PersonalList").Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Skip(1))))
            Dim sick As DataRow = New clsAbsenceDesignAndConfig().GetAbsenceList().Select("AbsenceID = '6'").Single()
            ' Krankheit now points at the public folder and holds the chosen design.
            Assert.Equal({GetFolderFullPath(publicCalendar), publicCalendar.EntryID, True, Color.Orange.ToArgb(), 3},
                         {sick("CalendarPath"), sick("CalendarEntryID"), sick("ForCalc"), sick("Backcolor"), sick("Borderwidth")})
            Dim teamCalendar As Outlook.MAPIFolder = session.Host.Application.Session.GetSharedDefaultFolder(session.Host.Application.Session.CreateRecipient("personal@example.org"), Outlook.OlDefaultFolders.olFolderCalendar)
            ' Sonderurlaub's calendar is the shared default calendar of the chosen contact.
            Assert.Equal(teamCalendar.EntryID, New clsAbsenceDesignAndConfig().GetEntryID("2", "Sonderurlaub"))
            ' Saving the configuration keeps the same calendar control in the pane.
            Assert.Same(calendar, HostFixture.All(session.Pane()).OfType(Of ucAbsenceCalendar)().Single())
            Assert.Equal({2, 3, 5}, {OnStartViewPersons, OnStartViewDaysBeforeToday, DaysToScroll})
            ' Unchecking chkSaturdayIsNotWorkDay turned this setting on.
            Assert.True(SaturdayIsWorkDay)

            ' The views follow: a refresh shows the new person with two rows a page, the view opened again starts three days ago.
            calendar.mnuRefresh.PerformClick()
            Assert.Equal({"Meier, Anna (1001)", "Neu, Nina (2001)", "Schulz, Bernd (1002)"}, Resources(calendar))
            Assert.Equal(2, calendar.ctrlTimelineView.TimelineView.ResourcesPerPage)
            ' The calendar opened again starts three days back instead of seven.
            Assert.Equal(Date.Today.AddDays(-3), OpenCalendar(session).ctrlTimelineView.Start)
            AddAbsence("Neu, Nina", "2001", "6", "Krankheit", Date.Today, Date.Today)
            ' A new Krankheit absence goes to the public folder.
            Assert.Equal("Krankheit (Neu, Nina)", publicCalendar.Items.Cast(Of Outlook.AppointmentItem)().Single().Subject)
        End Using
    End Sub

    <Fact>
    Public Sub AKindTakenOutOfTheKindsFileLeavesTheOthersInTheViews()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            AddAbsence(Meier, "1001", "1", "Urlaub", Date.Today, Date.Today)
            ' Drops kind 2, Sonderurlaub, from the kinds file after SetUp wrote the design file.
            File.WriteAllLines(KindsOfAbsenceFile, File.ReadAllLines(KindsOfAbsenceFile).Where(Function(l) Not l.StartsWith("2|")))

            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
            Assert.Equal("Urlaub (Meier, Anna)", Bars(calendar).Single()("ApptSubject"))
            ' The remaining ids keep their order, and the gap stays.
            Assert.Equal({"1", "3", "4", "5", "6"}, New clsAbsenceDesignAndConfig().GetAbsenceList().Rows.Cast(Of DataRow)().Select(Function(r) r("AbsenceID")))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAFileItNeedsTheModuleDoesNotOpenAndInItsTrialItShowsEveryPerson()
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            ' A fourth person, added before the module opens.
            AddPerson("Vier, Vera", "1004", "Technik", "", True)
            Dim holidays As String = HolidayListFile
            ' Hides the holiday list, one of the files the module needs.
            File.Move(holidays, holidays & ".bak")

            Dim notices As List(Of Form) = session.Click(session.Addin.btnAbsence2)
            ' Message TXT0031 names the module in place of 1%, and no pane opens.
            Assert.Equal(session.Addin.objLang.General.TXT0031.Replace("1%", "garnovexAbsence"), HostFixture.MessageOf(notices.Single()))
            Assert.Null(session.Pane())

            File.Move(holidays & ".bak", holidays)
            Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
            ' Four rows: every person in the file, the inactive Alt as well.
            Assert.Equal(4, Resources(calendar).Length)
        End Using
    End Sub

#End Region

#Region "Rules"

    ' Holiday: Thursday 6 May 2027. The week of 3 to 9 May 2027 runs Monday to Sunday.
    <Theory>
    <InlineData("2027-05-03", "2027-05-09", "Mo,Di,Mi,Do,Fr", False, 4)>
    <InlineData("2027-05-03", "2027-05-09", "Mo,Di,Mi,Do,Fr,Sa", True, 5)>
    <InlineData("2027-05-03", "2027-05-09", "Mo,Di,Mi,Do,Fr,Sa", False, 4)>
    <InlineData("2027-05-03", "2027-05-09", "mi,do", False, 1)>
    <InlineData("2027-05-03", "2027-05-09", "Mo-Fr", False, 0)>
    <InlineData("2027-05-09", "2027-05-03", "Mo,Di,Mi,Do,Fr", False, 0)>
    Public Sub WorkingDaysLeaveOutHolidaysTheDaysOffOfTheWeekAndTheDaysThePersonDoesNotWork(first As String, last As String, workingDays As String, saturdayIsWorkDay As Boolean, expected As Integer)
        Using session As New HostFixture("14.0.0.0")
            ' The only holiday is Thursday 6 May 2027; a trailing empty line must be accepted.
            File.WriteAllText(HolidayListFile, "2027-05-06|Christi Himmelfahrt" & vbCrLf & vbCrLf)
            modSettings.SaturdayIsWorkDay = saturdayIsWorkDay

            ' Mo–Fr less Thursday gives 4; with Saturday listed and a working day it gives 5, and
            ' with Saturday not a working day 4. mi,do leaves only Wednesday, so 1. Mo-Fr is no
            ' list and a reversed range is empty, so both give 0.
            Assert.Equal(expected, New clsHoliday().GetWorkDays(Date.Parse(first), Date.Parse(last), workingDays))
        End Using
    End Sub

    <Theory>
    <InlineData("+1d 6h 0m", "+0d 4h 0m", "+8h 0m", "+2d 2h 0m")>
    <InlineData("+30d 0h 0m", "-1d 4h 0m", "+8h 0m", "+28d 4h 0m")>
    <InlineData("+2d", "-3d 0h 0m", "+7h 30m", "-1d 0h 0m")>
    <InlineData("-0d 0h 240m", "+0d 0h 0m", "+8h 0m", "-0d 4h 0m")>
    Public Sub HolidayAccountsAddUpInMinutesAndCountWholeDaysOfThePersonsDailyWorkingTime(value1 As String, value2 As String, dailyWorkingTime As String, expected As String)
        ' At 8 hours a day, 1d 6h + 4h = 14h + 4h = 18h = 2d 2h; 240 minutes show as -0d 4h 0m;
        ' and +2d - 3d at 7h 30m gives -1d.
        Assert.Equal(expected, New clsDateAndTime().AddValue(value1, value2, dailyWorkingTime))
    End Sub

    <Theory>
    <InlineData("mo,mi,di", True, "Mo,Di,Mi")>
    <InlineData("Mo, Di", False, "")>
    <InlineData("Mo-Fr", False, "")>
    Public Sub WorkingDaysAreTheWeekdayNamesOfTheLanguageSeparatedByCommas(value As String, valid As Boolean, formatted As String)
        Dim days As New clsDateAndTime
        ' Names are accepted in any case and order but must be separated by commas alone; a space
        ' after the comma or a range fails.
        Assert.Equal(valid, days.IsValidWorkingDays(value, False))
        ' Only after a valid check does GetFormattedWorkingDays give the sorted, capitalised list.
        If valid Then Assert.Equal(formatted, days.GetFormattedWorkingDays())
    End Sub

    <Fact>
    Public Sub AnAccountWithoutWorkingDaysWorksMondayToFriday()
        Dim file As String = Path.GetTempFileName()
        Try
            ' An account with no WorkingDays element.
            IO.File.WriteAllText(file, "<PersonalAccountsData><PersonalAccountsData><PersName>Meier, Anna</PersName><PersNumber>1001</PersNumber></PersonalAccountsData></PersonalAccountsData>")
            Dim days As New clsDateAndTime
            ' Its working days pass the check and format as Monday to Friday.
            Assert.True(days.IsValidWorkingDays(clsPersonalAccountsData.LoadData(file).GetWorkingDays(Meier, "1001"), False))
            Assert.Equal("Mo,Di,Mi,Do,Fr", days.GetFormattedWorkingDays())
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ' Corrections of March 2027 and 1 April: Urlaub counts for the holiday, Krankheit does not.
    <Theory>
    <InlineData("2027-03-01", "2027-03-31", "-1d 4h 0m", "-1d 4h 0m")>
    <InlineData("2027-03-02", "2027-04-01", "+0d 4h 0m", "+0d 4h 0m")>
    <InlineData("2027-03-15", "2027-03-15", "+0d 0h 0m", "+0d 0h 0m")>
    Public Sub CorrectionsCountForTheirPersonAndKindFromTheFirstToTheLastDayOfThePeriod(first As String, last As String, holiday As String, holidayRelevant As String)
        Using session As New HostFixture("14.0.0.0")
            SetUp(session)
            Dim corrections As New clsCorrection
            For Each c In {({Meier, "1001", "1", "Urlaub", "2027-03-01", "-1d"}), ({Meier, "1001", "1", "Urlaub", "2027-03-31", "-0d 4h"}), ({Meier, "1001", "6", "Krankheit", "2027-03-15", "-2d"}),
                           ({Schulz, "1002", "1", "Urlaub", "2027-03-10", "-5d"}), ({Meier, "1001", "1", "Urlaub", "2027-04-01", "+1d"})}
                corrections.CorrectionData = {New CorrectionData With {.PersName = c(0), .PersNumber = c(1), .AbsenceID = c(2), .AbsenceName = c(3), .CorrDate = Date.Parse(c(4)), .CorrValue = c(5)}}
            Next

            ' For March, 1 March -1d and 31 March -4h give -1d 4h; Krankheit and Schulz are left
            ' out and 1 April lies outside. For 2 March to 1 April, -4h + 1d = +4h. 15 March holds
            ' only Krankheit, so 0.
            Assert.Equal(holiday, corrections.GetCorrectionValue(Meier, "1001", "1", "Urlaub", Date.Parse(first), Date.Parse(last), "+8h 0m"))
            ' The holiday-relevant sums equal the Urlaub sums, because SetUp makes Urlaub
            ' holiday-relevant and Krankheit not.
            Assert.Equal(holidayRelevant, corrections.GetHolidayRelevantValue(Meier, "1001", Date.Parse(first), Date.Parse(last), "+8h 0m"))
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False, "0101_0331", "0401_0630")>
    Public Sub ThePeriodAfterTheClosedOnesStartsTheDayAfterTheLastAndEndsWithTheYearOrThisMonth(untilEndOfYear As Boolean, ParamArray closed As String())
        Using session As New HostFixture("14.0.0.0")
            Dim year As Integer = Date.Today.Year
            CalcUntilEndOfYear = untilEndOfYear
            For Each period As String In closed
                ' Empty accounts saved under an archive name mark a closed period; for example,
                ' 0101_0331 becomes year0101_year0331 in the file name.
                Call New clsPersonalAccountsData().SaveData(Path.Combine(HostFixture.DataFolder, "garnovexAbsence_PersonalAccountsData_" & year & period.Replace("_", "_" & year) & ".xml"))
            Next

            Dim accounts As New clsAccounts
            Dim list As New ListBox
            accounts.FillList(list)
            ' After periods up to 30 June the next one starts on 1 July; with none closed, it
            ' starts on 1 January.
            Dim start As Date = If(closed.Length = 0, New Date(year, 1, 1), New Date(year, 7, 1))
            ' Without CalcUntilEndOfYear the end is the last day of this month, one month after
            ' its first day less a day; for example, 1 May gives 31 May.
            Dim last As Date = If(untilEndOfYear, New Date(year, 12, 31), New Date(year, Date.Today.Month, 1).AddMonths(1).AddDays(-1))
            ' If that end falls before a 1 July start, as it does in the first half of the year,
            ' 31 December is expected instead.
            Assert.Equal({start, If(last < start, New Date(year, 12, 31), last)}, {accounts.GetStartDate(), accounts.GetEndDate()})
            ' The list shows the open period as its start only, then the closed ones newest first.
            Assert.Equal({start.ToShortDateString() & " -"}.Concat(closed.Reverse().Select(Function(p) New Date(year, CInt(p.Substring(0, 2)), CInt(p.Substring(2, 2))).ToShortDateString() & " - " & New Date(year, CInt(p.Substring(5, 2)), CInt(p.Substring(7, 2))).ToShortDateString())),
                         list.Items.Cast(Of KeyValuePair(Of String, String))().Select(Function(i) i.Value))
        End Using
    End Sub

#End Region

#Region "Set-up as the program keeps its data"

    ''' <summary>
    ''' Three persons (Meier active in Vertrieb and team Nord, Schulz active in Technik, Alt inactive in
    ''' Vertrieb) and the kinds of the kinds file, of which Urlaub (holiday-relevant, light green with a
    ''' dark green border of 2) and Krankheit are kept in the mailbox's calendar, which is returned.
    ''' </summary>
    Private Shared Function SetUp(session As HostFixture) As Outlook.MAPIFolder
        ' The row ids follow the order of these calls: 1, 2, 3.
        AddPerson(Meier, "1001", "Vertrieb", "Nord", True)
        AddPerson(Schulz, "1002", "Technik", "", True)
        AddPerson(Alt, "1003", "Vertrieb", "", False)
        ' The mailbox's default calendar holds kinds 1 and 6 and is returned as the place where
        ' the tests find their appointments.
        Dim folder As Outlook.MAPIFolder = session.Host.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)
        ' Urlaub is holiday-relevant with a dark green border of 2; Krankheit is not, and is light
        ' steel blue with border width 1.
        SetKind("1", folder, True, Color.LightGreen, Color.DarkGreen, 2)
        SetKind("6", folder, False, Color.LightSteelBlue)
        Return folder
    End Function

    Private Shared Sub AddPerson(name As String, number As String, section As String, teams As String, active As Boolean)
        Dim list As New DataSet
        list.ReadXml(PersonalListFile, XmlReadMode.ReadSchema)
        With list.Tables("PersonalList")
            ' The id is the row count plus one; the columns follow in the order id, name, number,
            ' department, teams, active.
            .Rows.Add(.Rows.Count + 1, name, number, section, teams, active)
        End With
        ' Written with its schema, to match the ReadSchema reads of the table.
        list.WriteXml(PersonalListFile, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>The kind's row of the design file (made from the kinds file by the program) gets a calendar and a design.</summary>
    Private Shared Sub SetKind(id As String, folder As Outlook.MAPIFolder, holidayRelevant As Boolean, back As Color, Optional border As Color = Nothing, Optional borderWidth As Integer = 1)
        ' The kind's row in the design table is changed, and the whole table is written back to
        ' the design file.
        Dim kinds As DataTable = New clsAbsenceDesignAndConfig().GetAbsenceList()
        Dim row As DataRow = kinds.Select("AbsenceID = '" & id & "'").Single()
        row("CalendarPath") = GetFolderFullPath(folder)
        row("CalendarEntryID") = folder.EntryID
        row("CalendarStoreID") = folder.StoreID
        row("ForCalc") = holidayRelevant
        row("Backcolor") = back.ToArgb()
        ' Color.Empty, which is what Nothing gives, means the border takes the back color.
        row("Bordercolor") = If(border.IsEmpty, back, border).ToArgb()
        row("Borderwidth") = borderWidth
        kinds.WriteXml(AbsenceDesignAndConfigFile, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>An absence as the new-absence dialog saves it: the program's own item filling and appointment writing.</summary>
    Private Shared Sub AddAbsence(name As String, number As String, kindId As String, kindName As String, firstDay As Date, lastDay As Date)
        Dim item As New clsObjects.AbsenceItemInfo
        Call New clsPersonal().FillAbsenceItemInfo(item, number, name)
        Call New clsAbsenceDesignAndConfig().FillAbsenceItemInfo(item, kindId, kindName)
        item.startdate = firstDay
        ' The day after the last is the exclusive end of an all-day appointment, so firstDay to
        ' lastDay are all covered.
        item.enddate = lastDay.AddDays(1)
        item.alldayevent = True
        ' Writes the item through the program's own code; the tests then find it in the calendar
        ' that SetKind gave the kind.
        CreateAbsenceAppointment(item)
    End Sub

    ''' <summary>An approved holiday request as the workflow puts it in a shared calendar.</summary>
    Private Shared Sub AddWorkflowAppointment(folder As Outlook.MAPIFolder, name As String, number As String, day As Date)
        Dim item As Outlook.AppointmentItem = CType(folder.Items.Add(), Outlook.AppointmentItem)
        item.Start = day
        item.End = day.AddDays(1)
        item.AllDayEvent = True
        ' The tag of a workflow appointment; the first test shows it only when
        ' ShowAndProcessGarnovexWorkflowAppointments is set.
        item.Mileage = "garnovexWorkflowAppointment"
        ' Text user properties given as name and value pairs.
        For Each p In {({"ApplicationTypeID", "1"}), ({"ApplicationTypeName", "Urlaub"}), ({"ApplicantName", name}), ({"ApplicantPersNo", number})}
            item.UserProperties.Add(p(0), Outlook.OlUserPropertyType.olText).Value = p(1)
        Next
        item.Save()
    End Sub

#End Region

#Region "Driving the views as a user"

    Private Shared Function OpenCalendar(session As HostFixture) As ucAbsenceCalendar
        ' Clicking the module's button must bring up no window.
        Assert.Empty(session.Click(session.Addin.btnAbsence2).Select(AddressOf HostFixture.TextOf))
        Return HostFixture.All(session.Pane()).OfType(Of ucAbsenceCalendar)().Single()
    End Function

    Private Shared Function OpenStatistic(session As HostFixture) As ucAbsenceStatistic
        Dim calendar As ucAbsenceCalendar = OpenCalendar(session)
        ' The statistic opens from the calendar's menu without a window.
        Assert.Empty(Answer(Sub() calendar.mnuStatistic.PerformClick()).Select(AddressOf HostFixture.TextOf))
        Return HostFixture.All(session.Pane()).OfType(Of ucAbsenceStatistic)().Single()
    End Function

    ''' <summary>The texts of a row of the statistic.</summary>
    Private Shared Function Row(statistic As ucAbsenceStatistic, index As Integer) As String()
        ' Each cell is taken as text through CStr of its value.
        Return statistic.grdStatistic.Rows(index).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()
    End Function

    ''' <summary>Types a value into a cell of the statistic.</summary>
    Private Shared Sub EditCell(statistic As ucAbsenceStatistic, rowIndex As Integer, column As Integer, text As String)
        With statistic.grdStatistic
            ' The cell is made current, its editor opened, the text typed and the edit ended, so
            ' the grid's own end-of-edit handling stores the value.
            .CurrentCell = .Rows(rowIndex).Cells(column)
            .BeginEdit(True)
            .EditingControl.Text = text
            .EndEdit()
        End With
    End Sub

    ''' <summary>Picks a day in a date editor's calendar.</summary>
    Private Shared Sub PickDate(editor As DateEdit, day As Date)
        editor.DateTime = day
        editor.Controls.OfType(Of Button)().Single().PerformClick()
        ' The popup that the button opened is closed through the editor's private _popup field, as
        ' a user's pick would close it.
        DirectCast(GetType(DateEdit).GetField("_popup", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(editor), ToolStripDropDown).Close()
    End Sub

    ''' <summary>The names of the persons whose rows the calendar shows.</summary>
    Private Shared Function Shown(calendar As ucAbsenceCalendar) As String()
        Dim rows As DevExpress.XtraScheduler.ResourceStorage = calendar.ctrlTimelineView.Storage.Resources
        ' Only visible resources are read, with each caption cut before " (", so "Meier, Anna
        ' (1001)" gives "Meier, Anna".
        Return Enumerable.Range(0, rows.Count).Where(Function(i) rows(i).Visible).Select(Function(i) rows(i).Caption.Substring(0, rows(i).Caption.IndexOf(" ("))).ToArray()
    End Function

    ''' <summary>Checks or unchecks an entry of a filter list by clicking it.</summary>
    Private Shared Sub Check(list As CheckedListBox, index As Integer, Optional state As Boolean = True)
        ' The check is set first and the entry selected after it, the order that a mouse click
        ' gives.
        list.SetItemChecked(index, state)
        list.SelectedIndex = index
    End Sub

    Private Shared Function FirstMondayOfMarch() As Date
        ' 1 March of this year is moved on to the next Monday; for example, a Thursday 1 March
        ' gives 5 March.
        Dim day As New Date(Date.Today.Year, 3, 1)
        While day.DayOfWeek <> DayOfWeek.Monday
            day = day.AddDays(1)
        End While
        Return day
    End Function

    Private Shared Function Resources(calendar As ucAbsenceCalendar) As String()
        ' Every resource row of the data source, whether the filter hides it or not.
        Return DirectCast(calendar.ctrlTimelineView.Storage.Resources.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("ResName").ToString).ToArray()
    End Function

    Private Shared Function Bars(calendar As ucAbsenceCalendar) As List(Of DataRow)
        ' The rows of the appointment data source, that is, what the calendar has loaded.
        Return DirectCast(calendar.ctrlTimelineView.Storage.Appointments.DataSource, DataTable).Rows.Cast(Of DataRow)().ToList()
    End Function

    ''' <summary>Types text into a box and leaves it.</summary>
    Private Shared Sub Enter(box As Control, text As String)
        box.Text = text
        ' The lost-focus handler then runs as when a user leaves the box.
        HostFixture.Raise(box, "OnLostFocus", EventArgs.Empty)
    End Sub

    Private Shared Function AllNodes(node As TreeNode) As IEnumerable(Of TreeNode)
        ' The node followed by all its descendants, depth first.
        Return {node}.Concat(node.Nodes.Cast(Of TreeNode)().SelectMany(AddressOf AllNodes))
    End Function

    ''' <summary>Raises a mouse event of a control as the mouse does.</summary>
    Private Shared Sub Mouse(control As Control, handler As String, p As Point)
        ' Left button, one click.
        HostFixture.Raise(control, handler, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
    End Sub

    ''' <summary>
    ''' Runs action as a user's click. Each modal window that opens meanwhile goes to the first handler
    ''' that takes it (fills it in and presses its button); the others (message boxes, error reports)
    ''' are closed and returned. Windows open before are left alone, so a handler may answer the
    ''' windows its own clicks open with a further Answer.
    ''' </summary>
    Private Shared Function Answer(action As Action, ParamArray handlers As Func(Of Form, Boolean)()) As List(Of Form)
        Dim others As New List(Of Form)
        ' Forms open before the action are excluded, so a nested Answer does not take its parent's
        ' dialog.
        HostFixture.Watch(action, Application.OpenForms.Cast(Of Form)().ToList(), Sub(f)
                                                                                      ' Any stops at the first handler that returns True.
                                                                                      If Not handlers.Any(Function(h) h(f)) Then
                                                                                          others.Add(f)
                                                                                          ' Unanswered windows are closed so that the action
                                                                                          ' can go on.
                                                                                          f.Close()
                                                                                      End If
                                                                                  End Sub)
        Return others
    End Function

    ''' <summary>A handler for Answer: fills in a dialog of type T.</summary>
    Private Shared Function Fill(Of T As Form)(f As Form, input As Action(Of T)) As Boolean
        ' Returning False lets the next handler try.
        If Not TypeOf f Is T Then Return False
        input(DirectCast(f, T))
        Return True
    End Function

    ''' <summary>A handler for Answer: presses the button of a message box that says text (e.g. "Yes").</summary>
    Private Shared Function Press(f As Form, text As String) As Boolean
        ' The & of an access key is removed, so "&Yes" matches "Yes".
        Dim button As Button = HostFixture.All(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = text)
        If button Is Nothing Then Return False
        button.PerformClick()
        Return True
    End Function

#End Region

End Class
