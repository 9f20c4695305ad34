Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' TimeCatcher on its XML storage: the pane opened by its button in the host, its two views and
''' dialogs driven as a user drives them, clsDataAdapterXML writing the data file of the session.
''' </summary>
Public Class TimeCatcherTests

    ''' <summary>
    ''' The TimeCatcher settings subkey below the add-in's settings key. SetSetting writes here, and
    ''' the tests read ShowLastTimes and the configuration values back from it.
    ''' </summary>
    Private Const Settings As String = HostFixture.SettingsKey & "\garnovexTimeCatcher"
    ''' <summary>
    ''' The file the XML adapter writes in the fixture's data folder. StoredTimes and the 500-row
    ''' test read it directly.
    ''' </summary>
    Private Shared ReadOnly DataFile As String = Path.Combine(HostFixture.DataFolder, "garnovexTimeCatcherData.xml")

#Region "Helpers"

    ''' <summary>Presses the TimeCatcher button and returns the pane; no error report or notice may open.</summary>
    Private Shared Function Open(session As HostFixture) As frmTimeCatcherMain
        Assert.Empty(session.Click(session.Addin.btnTimeCatcher2).Select(AddressOf HostFixture.TextOf))
        ' Pane returns the form the click put into the view area. DirectCast throws if that form
        ' is not the TimeCatcher main form.
        Return DirectCast(session.Pane(), frmTimeCatcherMain)
    End Function

    Private Shared Sub SetSetting(name As String, value As String)
        ' CreateSubKey creates the key on first use and opens it afterwards, so this works on a
        ' fresh registry. Values are stored as strings such as YES or NO.
        Registry.CurrentUser.CreateSubKey(Settings).SetValue(name, value)
    End Sub

    ''' <summary>Raises a control's event as the platform does (HostFixture.Raise) and lets the pane follow.</summary>
    Private Shared Sub Raise(control As Control, method As String, e As EventArgs)
        HostFixture.Raise(control, method, e)
        ' DoEvents processes the messages queued while the handler ran, so the pane's state has
        ' settled before the caller's next step.
        Application.DoEvents()
    End Sub

    ''' <summary>Types into a field as a user does: the field gets the focus and the text, then the Enter key.</summary>
    Private Shared Sub Type(field As Control, text As String)
        ' Focus comes first so the field is the active control when Enter is handled. The date and
        ' time theory checks that focus then moves to the next tab index.
        field.Focus()
        field.Text = text
        Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>Types the four resources and the first description of the times view.</summary>
    Private Shared Sub TypeResourcesAndDescription1(times As ucTimeCatcherTimes)
        Type(times.cboResource2_1, "Alpha")
        Type(times.cboResource2_2, "Design")
        Type(times.cboResource3_1, "CC100")
        Type(times.cboResource3_2, "CC-A")
        ' With AutoSave on and description 2 inactive, this Enter on description 1 is the one that
        ' saves the row.
        Type(times.txtDescription1, "Plans")
    End Sub

    ''' <summary>
    ''' Picks an item of a box's drop-down list with the mouse: the item is selected and the pick committed,
    ''' and when the item was selected already Mono's list raises the change events itself.
    ''' </summary>
    Private Shared Sub Pick(box As ComboBox, item As String)
        ' FindStringExact returns -1 for an absent item. That clears the selection instead of
        ' failing here, so the later asserts are what fail.
        Dim index As Integer = box.FindStringExact(item)
        ' Taken before the assignment, because afterwards the index always matches.
        Dim same As Boolean = box.SelectedIndex = index
        box.SelectedIndex = index
        ' The commit is raised for every pick, including an unchanged one, as a mouse pick commits
        ' either way.
        Raise(box, "OnSelectionChangeCommitted", EventArgs.Empty)
        If same Then
            Raise(box, "OnSelectedValueChanged", EventArgs.Empty)
            Raise(box, "OnSelectedIndexChanged", EventArgs.Empty)
        End If
    End Sub

    ''' <summary>Clicks a menu item as a user does; the windows it opens get the answers in turn, else they are closed (HostFixture.Run).</summary>
    Private Shared Function Click(item As ToolStripItem, ParamArray answers As Action(Of Form)()) As List(Of Form)
        ' Run performs the click and returns every window it opened. An answer applies to the
        ' window at the same position, and windows beyond the answers are closed. An empty list
        ' therefore means no window opened at all.
        Return HostFixture.Run(AddressOf item.PerformClick, answers)
    End Function

    ''' <summary>Presses the button of a window that has this text.</summary>
    Private Shared Function Press(text As String) As Action(Of Form)
        ' Ampersands are removed so an access-key label such as &OK matches OK. First throws if
        ' the window has no such button.
        Return Sub(window) HostFixture.All(window).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>The data file's rows, read as the adapter reads it.</summary>
    Private Shared Function StoredTimes() As DataRow()
        Dim table As New DataTable
        table.ReadXml(DataFile)
        ' An empty filter returns all rows, sorted by ID. Last is therefore the row with the
        ' highest ID, which is the newest save in an otherwise untouched file.
        Return table.Select("", "ID")
    End Function

    ''' <summary>What the grid shows per row: the formatted time and the visible columns.</summary>
    Private Shared Function Shown(grid As DataGridView) As String()
        ' DoEvents and Refresh let pending binding work finish before the cell values are read.
        Application.DoEvents()
        grid.Refresh()
        ' Hidden columns are skipped and each value is trimmed. A row reads like "ddd dd.MM
        ' 08:00 - 12:30|Alpha|Design|CC100|CC-A|Plans|Phase 1".
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(
            Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Where(Function(c) c.OwningColumn.Visible).Select(Function(c) Convert.ToString(c.Value).Trim()))).ToArray()
    End Function

    Private Shared Sub Seed(person As String, start As Date, [end] As Date, Optional project As String = "P1", Optional description2 As String = "")
        ' Saves one row through the adapter: second resource Sub, third resources CC1 and CC1a,
        ' first description work. In a fresh file the IDs count up from 1 per save, so the copy
        ' made after two seeds gets ID 3.
        Dim xml As New clsDataAdapterXML
        xml.SaveTime(start, [end], person, project, "Sub", "CC1", "CC1a", "work", description2)
    End Sub

#End Region

    <Fact>
    Public Sub RecordATimeSavesItByTheMenuAndASelectedRowIsLoadedAndUpdated()
        Using session As New HostFixture("14.0.0.0")
            ' This row belongs to another person. The grid later shows only the own row, which
            ' proves it is filtered to the chosen person.
            Seed("Bob", Date.Today.AddHours(8), Date.Today.AddHours(9))
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            Dim own As String = GetNameForOwnTimes()
            Dim day As Date = Date.Today.AddDays(-1)
            ' The person box starts on the name that GetNameForOwnTimes returns.
            Assert.Equal(own, times.cboResource1.Text)

            ' The date is set directly, without Enter, as yesterday's short date.
            times.txtDate.Text = FormatDateTime(day, DateFormat.ShortDate)
            ' "8" becomes 08:00 and "1230" becomes 12:30 when Enter moves on.
            Type(times.txtStartTime, "8")
            Type(times.txtEndTime, "1230")
            TypeResourcesAndDescription1(times)
            Type(times.txtDescription2, "Phase 1")
            Assert.Empty(Click(times.mnuSave))

            Dim row As DataRow = StoredTimes().Last()
            ' Columns 3 to 9 of the stored row hold, in order, the person, the four resources and
            ' the two descriptions.
            Assert.Equal({own, "Alpha", "Design", "CC100", "CC-A", "Plans", "Phase 1"}, {3, 4, 5, 6, 7, 8, 9}.Select(Function(i) row(i).ToString()))
            Assert.Equal(day.AddHours(8), CDate(row("DueStartDateTime")))
            ' 12.5 hours after midnight is 12:30.
            Assert.Equal(day.AddHours(12.5), CDate(row("DueEndDateTime")))
            Assert.Equal({Format(day, "ddd dd.MM") & "   08:00 - 12:30|Alpha|Design|CC100|CC-A|Plans|Phase 1"}, Shown(times.grdTimes))

            ' The saved row, selected, fills the fields; saving then changes it.
            times.grdTimes.ClearSelection()
            ' Selecting the row loads it into the fields. The next save then changes this row
            ' instead of adding one, and the grid still shows a single row afterwards.
            times.grdTimes.Rows(0).Selected = True
            Assert.Equal("12:30", times.txtEndTime.Text)
            Assert.Equal("Phase 1", times.txtDescription2.Text)
            ' "0" as the end time becomes 24:00. It is stored as midnight of the next day, which
            ' is day plus one with no time part.
            Type(times.txtEndTime, "0")
            Assert.Empty(Click(times.mnuSave))

            row = StoredTimes().Last()
            Assert.Equal(day.AddDays(1), CDate(row("DueEndDateTime")))
            Assert.Equal({Format(day, "ddd dd.MM") & "   08:00 - 24:00|Alpha|Design|CC100|CC-A|Plans|Phase 1"}, Shown(times.grdTimes))
            ' The fields are empty again for the next time.
            Assert.Equal({"", "", "", "", "", ""}, {times.cboResource2_1, times.cboResource2_2, times.cboResource3_1, times.cboResource3_2, times.txtDescription1, times.txtDescription2}.Select(Function(c) c.Text))
        End Using
    End Sub

    <Theory>
    <InlineData("YES")>
    <InlineData("NO")>
    Public Sub AutoSaveSavesTheTimeWhenTheLastActiveFieldIsLeft(description2Active As String)
        Using session As New HostFixture("14.0.0.0", Sub()
                                                       SetSetting("AutoSave", "YES")
                                                       SetSetting("Description2_IsActive", description2Active)
                                                   End Sub)
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            times.txtDate.Text = FormatDateTime(Date.Today, DateFormat.ShortDate)
            ' Start "0" becomes 00:00 and end "1" becomes 01:00, so the stored end is today plus
            ' one hour.
            Type(times.txtStartTime, "0")
            Type(times.txtEndTime, "1")
            TypeResourcesAndDescription1(times)
            If description2Active = "YES" Then
                ' Nothing is stored yet, because description 2 still follows description 1.
                Assert.Empty(StoredTimes())
                Type(times.txtDescription2, "Phase 1")
            End If

            Dim row As DataRow = StoredTimes().Single()
            Assert.Equal(Date.Today.AddHours(1), CDate(row("DueEndDateTime")))
            ' An inactive description 2 is stored empty.
            Assert.Equal(If(description2Active = "YES", "Phase 1", ""), row("Description2").ToString())
        End Using
    End Sub

    ''' <summary>The input aids of the times view (here in a day.month.year culture): what a typed text becomes when Enter moves on.</summary>
    <Theory>
    <InlineData("txtStartTime", "9:5", "09:05")>
    <InlineData("txtStartTime", "830", "08:30")>
    <InlineData("txtStartTime", "8", "08:00")>
    <InlineData("txtStartTime", "30", "00:30")>
    <InlineData("txtStartTime", "24", "00:00")>
    <InlineData("txtEndTime", "24", "24:00")>
    <InlineData("txtEndTime", "0:00", "24:00")>
    <InlineData("txtEndTime", "25:00", "")>
    <InlineData("txtDate", "7.3.2025", "07.03.2025")>
    <InlineData("txtDate", "07032025", "07.03.2025")>
    <InlineData("txtDate", "0703", "07.03.yyyy")>
    <InlineData("txtDate", "7", "07.MM.yyyy")>
    <InlineData("txtDate", "32.1.2025", "01.02.2025")>
    <InlineData("txtDate", "7/3/25/1", "")>
    Public Sub TypedDatesAndTimesAreFormattedWhenEnterMovesOn(field As String, typed As String, expected As String)
        Using session As New HostFixture("14.0.0.0")
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
            ' The culture is switched to de-DE after the pane has opened and restored in Finally,
            ' so later tests keep the thread's culture.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            Try
                Dim box As TextBox = HostFixture.All(times).OfType(Of TextBox)().Single(Function(t) t.Name = field)
                ' Start "24" becomes 00:00 while end "24" becomes 24:00. Day 32 of January rolls
                ' over to 01.02.2025. Texts the field cannot read, such as 25:00 or 7/3/25/1,
                ' leave it empty.
                Type(box, typed)

                ' The expected text's MM and yyyy are replaced with today's month and year, so
                ' "0703" is expected as 07.03 of this year.
                Assert.Equal(expected.Replace("MM", Date.Today.ToString("MM")).Replace("yyyy", Date.Today.ToString("yyyy")), box.Text)
                ' Enter moves focus to the control with the next tab index, whether the text was
                ' valid or not.
                Assert.Equal(box.TabIndex + 1, times.ActiveControl.TabIndex)
            Finally
                Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Using
    End Sub

    ''' <summary>New proposes the start where the person's last time ended, when that was today.</summary>
    <Theory>
    <InlineData(0, "10:30")>
    <InlineData(1, "")>
    Public Sub ANewEntryStartsWhereTheLastTimeOfTodayEnded(yearsBack As Integer, proposed As String)
        Using session As New HostFixture("14.0.0.0")
            ' With 0, the seed is today 09:00 to 10:30, so 10:30 is proposed. With 1, the seed is
            ' on the same date a year ago, which is not today, so no start is proposed.
            Dim day As Date = Date.Today.AddYears(-yearsBack)
            Seed(GetNameForOwnTimes(), day.AddHours(9), day.AddHours(10.5))
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            ' Selecting the seeded row first loads it into the fields. New must then replace the
            ' date with today's and show the new-entry mode text.
            times.grdTimes.Rows(0).Selected = True

            Assert.Empty(Click(times.mnuNew))

            Assert.Equal(FormatDateTime(Date.Today, DateFormat.ShortDate), times.txtDate.Text)
            Assert.Equal(proposed, times.txtStartTime.Text)
            Assert.Equal(session.Addin.objLang.garnovexTimeCatcher.TXT0029, times.txtMenuModeInfo.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("YES")>
    <InlineData("NO")>
    Public Sub CopyCopiesTheSelectedRowWithOrWithoutTheNextTime(copyWithNextTime As String)
        Using session As New HostFixture("14.0.0.0", Sub() SetSetting("CopyWithNextTime", copyWithNextTime))
            Dim own As String = GetNameForOwnTimes()
            Dim yesterday As Date = Date.Today.AddDays(-1)
            Seed(own, yesterday.AddHours(8), yesterday.AddHours(9), "A")
            Seed(own, Date.Today.AddHours(10), Date.Today.AddHours(11.5), "B")
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            times.grdTimes.ClearSelection()
            ' The copy holds project A, yesterday's row, so the grid lists the newer row first and
            ' row 1 is yesterday's.
            times.grdTimes.Rows(1).Selected = True

            Assert.Empty(Click(times.mnuCopy))

            Dim copy As DataRow = StoredTimes().Last()
            ' ID 3 follows the two seeds.
            Assert.Equal(3, CInt(copy("ID")))
            Assert.Equal("A", copy("Resource2_1").ToString())
            If copyWithNextTime = "YES" Then
                ' With YES, both start and end of the copy become the person's next start, the
                ' latest end of 11:30 today. With NO, the copy keeps yesterday's 08:00 to 09:00.
                Assert.Equal({Date.Today.AddHours(11.5), Date.Today.AddHours(11.5)}, {CDate(copy("DueStartDateTime")), CDate(copy("DueEndDateTime"))})
            Else
                Assert.Equal({yesterday.AddHours(8), yesterday.AddHours(9)}, {CDate(copy("DueStartDateTime")), CDate(copy("DueEndDateTime"))})
            End If
            Assert.Equal(3, times.grdTimes.Rows.Count)
        End Using
    End Sub

    <Theory>
    <InlineData("Yes", 1)>
    <InlineData("No", 2)>
    Public Sub DeleteRemovesTheSelectedRowAfterTheConfirmation(answer As String, left As Integer)
        Using session As New HostFixture("14.0.0.0")
            Dim own As String = GetNameForOwnTimes()
            Seed(own, Date.Today.AddHours(8), Date.Today.AddHours(9), "A")
            Seed(own, Date.Today.AddHours(10), Date.Today.AddHours(11), "B")
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            times.grdTimes.ClearSelection()
            ' After Yes the stored row is A, so row 0 was B: with both rows today, the later one
            ' is listed first.
            times.grdTimes.Rows(0).Selected = True

            ' Press answers the confirmation with the Yes or No button. The single window opened
            ' must be the message box.
            Dim asked As Form = Click(times.mnuDelete, Press(answer)).Single()

            Assert.Equal("MessageBoxForm", asked.GetType().Name)
            ' Yes leaves 1 row both stored and shown, while No leaves both rows.
            Assert.Equal(left, StoredTimes().Length)
            Assert.Equal("A", StoredTimes()(0)("Resource2_1").ToString())
            Assert.Equal(left, times.grdTimes.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheLastTimesOfThePersonAreShownAndSortedByTime()
        Using session As New HostFixture("14.0.0.0")
            Dim own As String = GetNameForOwnTimes()
            Seed("Bob", Date.Today.AddHours(1), Date.Today.AddHours(2))
            ' As on a fresh install the own name is not yet in the person list when the pane opens.
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            ' These rows are appended to the file after the pane has opened, so the menu click
            ' must reload from the file.
            Dim table As New DataTable
            table.ReadXml(DataFile)
            For i As Integer = 1 To 501
                ' Each row gets ID i + 1 after the seeded ID 1, starts i hours before today's
                ' midnight, ends half an hour later, has project P1 to P501, and has its last
                ' column set to now.
                table.Rows.Add(i + 1, Date.Today.AddHours(-i), Date.Today.AddHours(-i + 0.5), own, "P" & i.ToString(), "", "", "", "", "", Date.Now)
            Next
            ' WriteSchema stores the schema with the data, so the column types are kept in the
            ' file.
            table.WriteXml(DataFile, XmlWriteMode.WriteSchema)
            ' Cell 1 of each grid row holds the start date.
            Dim starts As Func(Of Date()) = Function() times.grdTimes.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDate(r.Cells(1).Value)).ToArray()

            Assert.Empty(Click(times.mnuLastTimes500))
            ' 501 own rows exist, so a count of 500 shows the limit applies.
            Assert.Equal(500, times.grdTimes.Rows.Count)
            Assert.Empty(Click(times.mnuLastTimes20))
            ' The 20 latest own starts run from one to twenty hours before midnight, newest first.
            ' The other person's later row today is not among them.
            Assert.Equal(Enumerable.Range(1, 20).Select(Function(i) Date.Today.AddHours(-i)), starts())
            ' The chosen count is stored as the string "20".
            Assert.Equal("20", Registry.CurrentUser.OpenSubKey(Settings).GetValue("ShowLastTimes"))

            ' A click on the date column sorts by the start, first newest first, then oldest first.
            times.grdTimes.Sort(times.grdTimes.Columns(3), ComponentModel.ListSortDirection.Ascending)
            ' Both calls ask for Ascending, yet the first gives starts newest first and the second
            ' oldest first. The direction therefore alternates with each sort on column 3.
            Assert.Equal(starts().OrderByDescending(Function(d) d), starts())
            times.grdTimes.Sort(times.grdTimes.Columns(3), ComponentModel.ListSortDirection.Ascending)
            Assert.Equal(starts().OrderBy(Function(d) d), starts())
        End Using
    End Sub

    <Fact>
    Public Sub TheConfigurationIsSavedAndTheTimesViewFollowsIt()
        Using session As New HostFixture("14.0.0.0")
            Seed(GetNameForOwnTimes(), Date.Today.AddHours(7), Date.Today.AddHours(8), "B")
            ' A row of another person, with description 2 set to x.
            Seed("Anna", Date.Today.AddHours(8), Date.Today.AddHours(9), "A", "x")
            Dim exports As String = Path.Combine(HostFixture.DataFolder, "exports")
            Directory.CreateDirectory(exports)
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes

            Dim dialogs As List(Of Form) = Click(times.mnuConfig, Sub(f)
                                                                      Dim config As frmTimeCatcher_Config = DirectCast(f, frmTimeCatcher_Config)
                                                                      config.txtRes2_1.Text = "Kunde"
                                                                      config.chkDesc2.Checked = False
                                                                      config.tabConfig.SelectedTab = config.pagTimesAndStatistic
                                                                      ' Selects a fixed person, typed into txtThis,
                                                                      ' instead of the own name.
                                                                      config.optThis.PerformClick()
                                                                      config.txtThis.Text = "Anna"
                                                                      config.chkShowOthersTimesAlso.Checked = False
                                                                      config.chkAutoSave.Checked = True
                                                                      ' The folder dialog opens on this folder and gets the next answer.
                                                                      config.objFolderDialog.SelectedPath = exports
                                                                      config.btnSpeicherPfad2.PerformClick()
                                                                      config.btnSave.PerformClick()
                                                                  End Sub, Press("OK"))

            ' The first window is the configuration dialog. The folder dialog is the second,
            ' answered with OK.
            Assert.IsType(Of frmTimeCatcher_Config)(dialogs(0))
            Dim stored As RegistryKey = Registry.CurrentUser.OpenSubKey(Settings)
            ' Every value is stored as a string. The path is the folder that was selected when the
            ' folder dialog opened.
            Assert.Equal({"Anna", "NO", "NO", "Kunde", "NO", "YES", exports},
                         {"CurrentUserNameOrSource", "ShowOthersTimesAlso", "EditOthersTimesAlso", "Resource2_1_Name", "Description2_IsActive", "AutoSave", "StatisticReportExportPath"}.Select(Function(n) stored.GetValue(n)))
            ' The person box shows the fixed person and is disabled. The first resource label
            ' takes the new name, and description 2 is disabled.
            Assert.Equal({"Anna", "False", "Kunde", "False"}, {times.cboResource1.Text, times.cboResource1.Enabled.ToString(), times.lblResource2_1.Text, times.txtDescription2.Enabled.ToString()})
            ' The grid header of column 4 follows the label, and column 9, description 2, is
            ' hidden.
            Assert.Equal({"Kunde", "False"}, {times.grdTimes.Columns(4).HeaderText, times.grdTimes.Columns(9).Visible.ToString()})
            ' Only the fixed person's row is shown now. Because Shown skips the hidden column, x
            ' does not appear.
            Assert.Equal({Format(Date.Today, "ddd dd.MM") & "   08:00 - 09:00|A|Sub|CC1|CC1a|work"}, Shown(times.grdTimes))
        End Using
    End Sub

#Region "Statistic"

    ''' <summary>The statistic view with the period from the 2nd to the 5th of this month chosen in the date selector.</summary>
    Private Shared Function OpenStatistic(session As HostFixture) As ucTimeCatcherStatistic
        Dim pane As frmTimeCatcherMain = Open(session)
        ' The statistic view takes over the same pane from the times view.
        Assert.Empty(Click(pane.ucTimeCatcherTimes.mnuStatistic))
        Dim statistic As ucTimeCatcherStatistic = pane.ucTimeCatcherStatistic
        Assert.True(statistic.Visible)
        Dim month As New Date(Date.Today.Year, Date.Today.Month, 1)
        Dim selector As Form = Click(statistic.mnuTimePeriod, Sub(f)
                                                                   Dim calendar = HostFixture.All(f).OfType(Of DevExpress.XtraScheduler.DateNavigator)().Single()
                                                                   ' month + 4 is the 5th and month + 1 is the 2nd; the
                                                                   ' later day is clicked first.
                                                                   HostFixture.ClickDay(calendar, month.AddDays(4))
                                                                   HostFixture.ClickDay(calendar, month.AddDays(1))
                                                                   ' The selector has a single button, which confirms
                                                                   ' the period.
                                                                   HostFixture.All(f).OfType(Of Button)().Single().PerformClick()
                                                               End Sub).Single()
        Assert.IsType(Of frmDateSelector)(selector)
        Return statistic
    End Function

    ''' <summary>The report as shown: the header line, then a line per row, the cells joined by "|".</summary>
    Private Shared Function Report(statistic As ucTimeCatcherStatistic) As String()
        Application.DoEvents()
        ' The report is read from the one DataGridView that HostFixture.All finds among the pivot
        ' grid's controls.
        Dim table As DataGridView = HostFixture.All(statistic.pvtGrid).OfType(Of DataGridView)().Single()
        ' Unlike Shown, the header comes first, hidden columns are not skipped and cell values are
        ' not trimmed.
        Return {String.Join("|", table.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText))}.Concat(
            table.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.Value))))).ToArray()
    End Function

    ''' <summary>Two times inside the period (one until midnight) and one after it.</summary>
    Private Shared Sub SeedMonth()
        Dim month As New Date(Date.Today.Year, Date.Today.Month, 1)
        ' month + 2 is the 3rd, 08:15 to 09:45, which is 90 minutes. The next row runs from 22:00
        ' on the 5th to midnight, 120 minutes. The last row, on the 6th, falls after the period.
        Seed("Anna", month.AddDays(2).AddHours(8.25), month.AddDays(2).AddHours(9.75), "A", "first")
        Seed("Bob", month.AddDays(4).AddHours(22), month.AddDays(5), "B", "second")
        Seed("Bob", month.AddDays(5).AddHours(8), month.AddDays(5).AddHours(9), "B", "after")
    End Sub

    <Fact>
    Public Sub TheStatisticShowsTheTimesOfTheChosenPeriodInTheDefaultReport()
        Using session As New HostFixture("14.0.0.0")
            SeedMonth()
            Dim statistic As ucTimeCatcherStatistic = OpenStatistic(session)
            Dim d3 As String = FormatDateTime(New Date(Date.Today.Year, Date.Today.Month, 3), DateFormat.ShortDate)
            Dim d5 As String = FormatDateTime(New Date(Date.Today.Year, Date.Today.Month, 5), DateFormat.ShortDate)

            ' Rows are grouped by date, person, project and second resource, with a Total line at
            ' each level. 1h 30m plus 2h 00m gives the grand total of 3h 30m, and the 6th is
            ' missing.
            Assert.Equal({"Date|Mitarbeiter / employee|Projekt / project|Projekt 2 / project 2|Diff",
                          d3 & "|Anna|A|Sub|1h 30m", d3 & "|Anna|A Total||1h 30m", d3 & "|Anna Total|||1h 30m", d3 & " Total||||1h 30m",
                          d5 & "|Bob|B|Sub|2h 00m", d5 & "|Bob|B Total||2h 00m", d5 & "|Bob Total|||2h 00m", d5 & " Total||||2h 00m",
                          "Grand Total||||3h 30m"}, Report(statistic))

            ' Description 2 as a column of the report.
            statistic.pvtGrid.Fields("Description2").Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea
            ' With Description2 in the column area there is one column per value, first and
            ' second, plus Grand Total, and the header no longer has Diff.
            Assert.Equal("Date|Mitarbeiter / employee|Projekt / project|Projekt 2 / project 2|first|second|Grand Total", Report(statistic)(0))
        End Using
    End Sub

    <Fact>
    Public Sub AReportLayoutIsSavedUnderANameReloadedFromTheMenuAndDeleted()
        Using session As New HostFixture("14.0.0.0")
            SeedMonth()
            Dim statistic As ucTimeCatcherStatistic = OpenStatistic(session)
            Dim layout As String = Path.Combine(HostFixture.DataFolder, "garnovexTimeCatcher_StatisticReport_ByWork.xml")
            ' Moves Description1 into the columns so the saved layout differs from the default.
            statistic.pvtGrid.Fields("Description1").Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea

            Dim asked As Form = Click(statistic.mnuReportSaveAs, Sub(f)
                                                                    HostFixture.All(f).OfType(Of TextBox)().Single().Text = "By_Work"
                                                                    Press("OK")(f)
                                                                End Sub).Single()
            ' The window that follows OK is shown in the failure message if the file is missing.
            Assert.True(File.Exists(layout), HostFixture.TextOf(asked))
            ' The name By_Work gives the file garnovexTimeCatcher_StatisticReport_ByWork.xml and
            ' the menu item ByWork, both without the underscore.
            Dim item As ToolStripItem = statistic.mnuReport.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "ByWork")

            Assert.Empty(Click(statistic.mnuDefaultReport))
            ' The default report puts Description1 back in the filter area.
            Assert.Equal(DevExpress.XtraPivotGrid.PivotArea.FilterArea, statistic.pvtGrid.Fields("Description1").Area)
            ' The default layout is saved like any other, but deleting it is refused.
            Assert.Empty(Click(statistic.mnuReportSave))
            ' Deleting the default layout opens one message with text TXT0012, and its file stays.
            Assert.Equal(session.Addin.objLang.garnovexTimeCatcher.TXT0012, HostFixture.MessageOf(Click(statistic.mnuReportDelete).Single()))
            Assert.True(File.Exists(Path.Combine(HostFixture.DataFolder, "garnovexTimeCatcher_StatisticReport_DefaultReport.xml")))
            Assert.Empty(Click(item))
            ' Reloading ByWork puts Description1 back in the columns, and work is its only value.
            Assert.Equal(DevExpress.XtraPivotGrid.PivotArea.ColumnArea, statistic.pvtGrid.Fields("Description1").Area)
            Assert.Equal("Date|Mitarbeiter / employee|Projekt / project|Projekt 2 / project 2|work|Grand Total", Report(statistic)(0))

            ' Delete now applies to the loaded ByWork layout: its file and menu item go, and the
            ' view falls back to the default layout.
            Assert.Empty(Click(statistic.mnuReportDelete))
            Assert.False(File.Exists(layout))
            Assert.DoesNotContain("ByWork", statistic.mnuReport.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
            Assert.Equal(DevExpress.XtraPivotGrid.PivotArea.FilterArea, statistic.pvtGrid.Fields("Description1").Area)
        End Using
    End Sub

    <Fact>
    Public Sub TheReportIsExportedToEachFormatOfTheMenuIntoTheExportFolder()
        Using session As New HostFixture("14.0.0.0")
            SeedMonth()
            Dim statistic As ucTimeCatcherStatistic = OpenStatistic(session)

            ' Each item's text, lower-cased, is the file extension, so CSV gives
            ' garnovexTimeCatcher_Export.csv in the data folder.
            For Each item As ToolStripItem In statistic.mnuExport.DropDownItems
                Dim opened As List(Of Form) = Click(item)
                Dim file As String = Path.Combine(HostFixture.DataFolder, "garnovexTimeCatcher_Export." & item.Text.ToLower())
                Assert.True(IO.File.Exists(file), item.Text & " " & String.Join(" / ", opened.Select(AddressOf HostFixture.TextOf)))
                ' BMP and XLSX are left out of the text check, as their files are not plain text.
                If item.Text <> "BMP" AndAlso item.Text <> "XLSX" Then Assert.Contains("3h 30m", IO.File.ReadAllText(file))
                ' Then the folder is opened with Process.Start, for which Mono starts no program: the error report says so.
                Assert.All(opened, Sub(report) Assert.Contains("at System.Diagnostics.Process.Start (System.String fileName)", HostFixture.TextOf(report)))
            Next
            ' A second export does not overwrite the first.
            Click(statistic.mnuExportCSV)
            ' The loop already wrote the plain .csv, so this export is numbered (2) and the next
            ' one (3).
            Assert.True(File.Exists(Path.Combine(HostFixture.DataFolder, "garnovexTimeCatcher_Export (2).csv")))
            Click(statistic.mnuExportCSV)
            Assert.True(File.Exists(Path.Combine(HostFixture.DataFolder, "garnovexTimeCatcher_Export (3).csv")))
        End Using
    End Sub

#End Region

    <Fact>
    Public Sub InTheTrialThePersonListHoldsEveryPersonOfTheData()
        Using session As New HostFixture("14.0.0.0")
            For Each person As String In {"Anna", "Bob", "Carl", "Dora"}
                Seed(person, Date.Today.AddHours(8), Date.Today.AddHours(9))
            Next
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes

            ' In the trial, the argument 4 gives 999999, so no person is cut from the list.
            Assert.Equal(999999, GetGarnovexTimeCatcherPersonsByLicense(4))
            ' Exactly the four seeded persons are listed. The own name has no row, so it is
            ' absent.
            Assert.Equal({"Anna", "Bob", "Carl", "Dora"}, times.cboResource1.Items.Cast(Of Object)().Select(Function(i) times.cboResource1.GetItemText(i)))
        End Using
    End Sub

#Region "Rules"

    ''' <summary>The statistic rows of the XML store: the start day, the clock times and the minutes between start and end.</summary>
    <Theory>
    <InlineData(8.25, 9.75, "08:15 - 09:45", 90, "1h 30m")>
    <InlineData(22, 24, "22:00 - 00:00", 120, "2h 00m")>
    <InlineData(23.5, 25.25, "23:30 - 01:15", 105, "1h 45m")>
    <InlineData(10, 10, "10:00 - 10:00", 0, "0h 00m")>
    Public Sub TheStatisticHasTheMinutesOfEachTimeShownAsHoursAndMinutes(startHour As Double, endHour As Double, time As String, minutes As Integer, shown As String)
        Using session As New HostFixture("14.0.0.0")
            Dim day As Date = Date.Today.AddDays(-3)
            ' The same person's row on the next day, and another person's row at the same time as
            ' this one, must both be excluded.
            Seed("Eve", day.AddHours(startHour), day.AddHours(endHour), "A", "d2")
            Seed("Eve", day.AddDays(1), day.AddDays(1).AddHours(1))
            Seed("Fred", day.AddHours(startHour), day.AddHours(endHour))

            ' The period runs from the day to the day after, for this person. The next-day row
            ' starting exactly at midnight is left out, and the result's DataSource is a
            ' DataTable.
            Dim rows As DataRowCollection = DirectCast(New clsDataAdapterXML().GetStatistic_by_Date_and_Res1(day, day.AddDays(1), "Eve").DataSource, DataTable).Rows

            ' Rows are keyed to the start day. 23.5 to 25.25 crosses midnight and gives 23:30 -
            ' 01:15, 105 minutes, while an end at 24 shows as 00:00.
            Assert.Equal({FormatDateTime(day, DateFormat.ShortDate), time, minutes.ToString(), "Eve", "A", "d2"},
                         {"Date", "Time", "Diff", "Resource1", "Resource2_1", "Description2"}.Select(Function(c) rows.Cast(Of DataRow)().Single()(c).ToString()))
            ' As a format provider, clsHourMinuteFormatter turns minutes into hours and minutes:
            ' 105 becomes 1h 45m and 0 becomes 0h 00m.
            Assert.Equal(shown, String.Format(New clsHourMinuteFormatter, "{0}", minutes))
        End Using
    End Sub

    <Fact>
    Public Sub TheNextStartIsTheLatestEndOfThatPersonElseNow()
        Using session As New HostFixture("14.0.0.0")
            Dim yesterday As Date = Date.Today.AddDays(-1)
            Seed("Anna", yesterday.AddHours(8), yesterday.AddHours(17))
            ' The row of the day before ends later in clock time (20:00), but yesterday's 17:00 is
            ' the later end.
            Seed("Anna", yesterday.AddDays(-1).AddHours(9), yesterday.AddDays(-1).AddHours(20))
            ' Another person's row today must not count for the first person.
            Seed("Bob", Date.Today.AddHours(7), Date.Today.AddHours(23))
            ' A name holding a quote must still find its row.
            Seed("O'Neil", yesterday.AddHours(6), yesterday.AddHours(7))
            Dim xml As New clsDataAdapterXML
            ' Taken one second early, which leaves a second of slack below the current time.
            Dim before As Date = Date.Now.AddSeconds(-1)

            Assert.Equal(yesterday.AddHours(17), xml.GetNextDateTime("Anna"))
            Assert.Equal(yesterday.AddHours(7), xml.GetNextDateTime("O'Neil"))
            ' A person with no rows gets the current time.
            Assert.InRange(xml.GetNextDateTime("Nobody"), before, Date.Now)
        End Using
    End Sub

    ''' <summary>
    ''' Picking a person shows that person's times and lists. With own resources only, the first lists hold the
    ''' person's resources; with the bound list, the second list holds what came with the first one's choice.
    ''' </summary>
    <Theory>
    <InlineData("NO", "NO", "A,B,C", "a1,b1,a2,c1")>
    <InlineData("YES", "NO", "A,B", "a1,b1")>
    <InlineData("NO", "YES", "A,B,C", "a1,a2")>
    <InlineData("YES", "YES", "A,B", "a1")>
    Public Sub APickedPersonAndResourceFillTheDependentLists(ownOnly As String, bound As String, firstList As String, secondList As String)
        Using session As New HostFixture("14.0.0.0", Sub()
                                                       SetSetting("OwnResourcesOnly", ownOnly)
                                                       SetSetting("BoundResource2Only", bound)
                                                   End Sub)
            Dim xml As New clsDataAdapterXML
            ' The first person has A/a1 and B/b1, and the second has A/a2 and C/c1. All rows are
            ' today and of zero length.
            xml.SaveTime(Date.Today, Date.Today, "Anna", "A", "a1", "", "", "", "")
            xml.SaveTime(Date.Today, Date.Today, "Anna", "B", "b1", "", "", "", "")
            xml.SaveTime(Date.Today, Date.Today, "Bob", "A", "a2", "", "", "", "")
            xml.SaveTime(Date.Today, Date.Today, "Bob", "C", "c1", "", "", "", "")
            Dim times As ucTimeCatcherTimes = Open(session).ucTimeCatcherTimes
            ' Joins a box's item display texts with commas.
            Dim items As Func(Of ComboBox, String) = Function(c) String.Join(",", c.Items.Cast(Of Object)().Select(Function(i) c.GetItemText(i)))
            Assert.Equal(GetNameForOwnTimes(), times.cboResource1.Text)

            ' The user picks "Anna" from the person list, then "A" from the first resource list.
            Pick(times.cboResource1, "Anna")
            Assert.Equal("Anna", times.cboResource1.Text)
            ' The grid holds only the picked person's rows.
            Assert.Equal({"A", "B"}, times.grdTimes.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("Resource2_1").Value.ToString()).OrderBy(Function(v) v))
            Pick(times.cboResource2_1, "A")

            Assert.Equal("A", times.cboResource2_1.Text)
            ' With OwnResourcesOnly YES, the list holds the picked person's A and B. With NO, it
            ' holds A, B and C from all rows.
            Assert.Equal(firstList, items(times.cboResource2_1))
            ' With BoundResource2Only YES, the list holds what came with A: a1 and a2, or only a1
            ' when both settings are on. With both NO, every second resource appears as stored.
            Assert.Equal(secondList, items(times.cboResource2_2))
        End Using
    End Sub

#End Region

End Class
