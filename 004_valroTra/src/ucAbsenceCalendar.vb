Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports Microsoft.Office.Interop
Imports Redemption
Imports ObroVik.MSO

Public Class ucAbsenceCalendar
    ''' <summary>
    ''' Taken from the add-in's current instance in Load; when it is Nothing the menus keep their
    ''' designer texts and the view start is not set.
    ''' </summary>
    Private objAddIn As OutlookAddIn
    Private objLang As clsLanguages
    ''' <summary>
    ''' Set through SetParentForm; the statistics menu calls into it, so it must be assigned before
    ''' that menu is used.
    ''' </summary>
    Private _parent As frmAbsenceMain
    Private _holidays As clsHoliday
    Private _personal As clsPersonal
    Private _absence As clsAbsenceDesignAndConfig
    ''' <summary>
    ''' Replaced by a new storage on every GeneralRefresh; the previous one is disposed only after
    ''' the view has been switched to the new one.
    ''' </summary>
    Private _storage As SchedulerStorage
    ''' <summary>
    ''' Resource rows are appended in person order, so row i here is person i in _personal and item
    ''' i in clbPersonal.
    ''' </summary>
    Private _storage_res As DataTable
    ''' <summary>
    ''' Appointment rows are only ever appended; the table is emptied only by replacing it in
    ''' PrepareControls. Its 16 columns are filled positionally from 16-slot object arrays.
    ''' </summary>
    Private _storage_apt As DataTable

    ''' <summary>
    ''' First date shown in the timeline; moved by scroll steps and by the go-to-date dialog.
    ''' </summary>
    Private _date_view_start As Date
    ''' <summary>
    ''' Together with _date_load_end this is the window queried by the next load, which after a
    ''' scroll may be only the newly exposed strip, not the whole visible interval.
    ''' </summary>
    Private _date_load_start As Date
    Private _date_load_end As Date
    ''' <summary>
    ''' Bounds of everything loaded so far; min and max are equal (both today) only until the first
    ''' load, and PrepareDatesForLoading treats equality as "nothing loaded yet".
    ''' </summary>
    Private _date_load_min As Date = Date.Today
    Private _date_load_max As Date = Date.Today
    ''' <summary>
    ''' Chosen by PrepareDatesForLoading and handed to the loaders to pick which date filter they
    ''' build.
    ''' </summary>
    Private _date_load_type As DateLoadType = DateLoadType.StartDate

    ''' <summary>
    ''' Set when the configuration dialog has been shown; the refresh menu rebuilds only while it is
    ''' set and clears it every time.
    ''' </summary>
    Private _isconfigurated As Boolean = False

    ''' <summary>
    ''' StartDate queries the whole window, SmallerDate only the strip left of what is loaded,
    ''' LargerDate only the strip to the right, and NoNewDate makes the loaders return without
    ''' querying.
    ''' </summary>
    Friend Enum DateLoadType As Byte
        StartDate
        SmallerDate
        LargerDate
        NoNewDate
    End Enum

    ''' <summary>
    ''' Only localises and enables the menus and positions the view; no data is loaded here, so
    ''' GeneralRefresh has to be called separately before the calendar shows anything.
    ''' </summary>
    Private Sub ucAbsenceCalendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objAddIn = TryCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)

        If objAddIn IsNot Nothing Then
            objLang = objAddIn.objLang
            mnuNewAbsence.Text = objLang.garnovexAbsence.TXT0080
            mnuGoToDate.Text = objLang.garnovexAbsence.TXT0128
            mnuCalendar.Text = objLang.garnovexAbsence.TXT0081
            mnuStatistic.Text = objLang.garnovexAbsence.TXT0082
            mnuFilter.Text = objLang.garnovexAbsence.TXT0083
            mnuConfig.Text = objLang.garnovexAbsence.TXT0084
            mnuRefresh.Text = objLang.garnovexAbsence.TXT0085
            mnuNewAbsence.Enabled = AllowCreateNewAbsence
            mnuStatistic.Enabled = AllowShowStatistic
            mnuConfig.Enabled = AllowEditConfiguration
            mnuFilter.Enabled = AllowShowFilter

            ' The view opens OnStartViewDaysBeforeToday days before today; for example, with 7 and
            ' today being the 10th, it starts on the 3rd.
            _date_view_start = DateAdd(DateInterval.Day, OnStartViewDaysBeforeToday * -1, Date.Today)
            ctrlTimelineView.Start = _date_view_start
        End If
    End Sub

    ''' <summary>
    ''' Stores the hosting form so the statistics menu can call back into it.
    ''' </summary>
    Friend Sub SetParentForm(ByRef frm As frmAbsenceMain)
        _parent = frm
    End Sub

    ''' <summary>
    ''' The scroll bar works as a relative stepper: its value is applied once as a day offset and
    ''' then reset to zero. Handlers are detached around the work so that resetting Value does not
    ''' fire this handler again.
    ''' </summary>
    Private Sub ctrlHorScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveCustomEventHandler()
        PrepareVisibleIntervals()
        PrepareDatesForLoading(False)
        LoadAbsenceAppointments(_date_load_type)
        LoadWorkflowAppointments(_date_load_type)
        ' Back to zero so the next scroll is again measured from the centre, not added to the
        ' previous step.
        ctrlHorScroll.Value = 0
        AddCustomEventHandler()
    End Sub

    ''' <summary>
    ''' Draws the subject in the appointment's own text colour, centred in the bar when it fits and
    ''' starting 6 pixels from the left when it does not, then marks the event handled so the
    ''' default text is not drawn as well.
    ''' </summary>
    Private Sub ctrlTimelineView_CustomDrawAppointment(ByVal sender As System.Object, ByVal e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs) Handles ctrlTimelineView.CustomDrawAppointment
        Dim objWeekViewInfo As TimeLineAppointmentViewInfo = Nothing
        Dim objDayViewInfo As AppointmentViewInfo = Nothing
        Dim rectBounds As Rectangle
        Dim clrTextColor As Color
        Dim brushTextForeColor As SolidBrush = Nothing
        Dim sText As String
        Dim sizefText As SizeF

        Try
            objWeekViewInfo = TryCast(e.ObjectInfo, TimeLineAppointmentViewInfo)
            objDayViewInfo = TryCast(e.ObjectInfo, AppointmentViewInfo)

            rectBounds = e.Bounds

            ' Colours are kept as ARGB integers in the custom fields, filled from the
            ' ApptTextColor column.
            clrTextColor = Color.FromArgb(CInt(objDayViewInfo.Appointment.CustomFields("TextColor")))
            brushTextForeColor = New SolidBrush(clrTextColor)

            sText = objWeekViewInfo.Appointment.Subject
            ' Measures the subject on one line, with 800 as the layout width, to decide between
            ' centring and left alignment.
            sizefText = e.Cache.CalcTextSize(sText, objWeekViewInfo.Appearance.Font, StringFormat.GenericDefault, 800)

            ' Inflate with negative amounts shrinks each side. Example: bar 100 wide and 20 high,
            ' text 40 by 14: width changes by (100-40-6)/-2 = -27 per side giving 46, height by
            ' (20-14)/-2 = -3 per side giving 14, so the text sits centred with 6 pixels of slack.
            If sizefText.Width < rectBounds.Width Then
                rectBounds.Inflate(CInt((rectBounds.Width - sizefText.Width - 6.0F) / -2.0F), CInt((rectBounds.Height - sizefText.Height) / -2.0F))
            Else
                ' Too wide to fit: the left edge moves in 6 pixels and the rectangle is then set
                ' to the full measured text width so the string is laid out on one line rather
                ' than wrapped.
                rectBounds.Inflate(-6, CInt((rectBounds.Height - sizefText.Height) / -2.0F))
                rectBounds.Width = CInt(sizefText.Width)
            End If

            e.Cache.DrawString(sText, objWeekViewInfo.Appearance.Font, brushTextForeColor, rectBounds, StringFormat.GenericDefault)
            e.Handled = True
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            ' Released in Finally so the brush is disposed even when a custom field is missing and
            ' drawing throws.
            If brushTextForeColor IsNot Nothing Then brushTextForeColor.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills each appointment as a rounded rectangle with corner radius 4, using the back colour,
    ''' border colour and border width held in its custom fields. Objects that are not
    ''' AppointmentViewInfo are left unhandled so the default background is drawn.
    ''' </summary>
    Private Sub ctrlTimelineView_CustomDrawAppointmentBackground(ByVal sender As System.Object, ByVal e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs) Handles ctrlTimelineView.CustomDrawAppointmentBackground
        Dim objDayViewInfo As AppointmentViewInfo = Nothing
        Dim rectBounds As Rectangle
        Dim clrBackColor As Color
        Dim clrBorderColor As Color
        Dim iBorderWidth As Integer

        Try
            objDayViewInfo = TryCast(e.ObjectInfo, AppointmentViewInfo)

            If objDayViewInfo Is Nothing Then Exit Sub

            rectBounds = e.Bounds
            clrBackColor = Color.FromArgb(CInt(objDayViewInfo.Appointment.CustomFields("BackColor")))
            clrBorderColor = Color.FromArgb(CInt(objDayViewInfo.Appointment.CustomFields("BorderColor")))
            iBorderWidth = CInt(objDayViewInfo.Appointment.CustomFields("BorderWidth"))
            DrawRoundRectangle(e.Graphics, clrBackColor, clrBorderColor, iBorderWidth, rectBounds, 4)
            e.Handled = True
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Handled is set before the permission check, so the built-in editor never opens; without
    ''' AllowEditAbsence a double-click simply does nothing.
    ''' </summary>
    Private Sub ctrlTimelineView_EditAppointmentFormShowing(ByVal sender As System.Object, ByVal e As DevExpress.XtraScheduler.AppointmentFormEventArgs) Handles ctrlTimelineView.EditAppointmentFormShowing
        Try
            e.Handled = True
            If AllowEditAbsence Then
                Dim f As New frmAbsence_NewAbsence
                f.SetParentForm(Me)
                f.ShowForEditAbsence(e.Appointment)
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Empties the scheduler's own context menu every time it is about to open, so none of its
    ''' default commands are offered.
    ''' </summary>
    Private Sub ctrlTimelineView_PreparePopupMenu(ByVal sender As System.Object, ByVal e As DevExpress.XtraScheduler.PreparePopupMenuEventArgs) Handles ctrlTimelineView.PreparePopupMenu
        CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Clear()
    End Sub

    ''' <summary>
    ''' Moves the view to a chosen date and rebuilds everything, because the loaded-range
    ''' bookkeeping cannot cover a jump to an arbitrary date.
    ''' </summary>
    Private Sub mnuGoToDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToDate.Click
        Dim f As frmDateSelector = Nothing

        Try
            f = New frmDateSelector
            f.ShowDialog()
            If Not f.IsCancel() Then
                _date_view_start = f.GetStartDate()
                ' The same days-before offset as at startup is applied, so the chosen date appears
                ' at the position today has when the control opens.
                _date_view_start = DateAdd(DateInterval.Day, OnStartViewDaysBeforeToday * -1, _date_view_start)
                ctrlTimelineView.Start = _date_view_start
                GeneralRefresh()
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            ' Disposed in Finally whether the dialog was cancelled or the refresh failed.
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    Private Sub mnuStatistic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatistic.Click
        _parent.ShowStatistic()
    End Sub


    ''' <summary>
    ''' The flag is set whatever the dialog result, so the next refresh always rebuilds after the
    ''' dialog has been opened.
    ''' </summary>
    Private Sub mnuConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfig.Click
        Dim f As New frmAbsence_Config
        f.ShowDialog()
        f.Dispose()
        _isconfigurated = True
    End Sub

    ''' <summary>
    ''' The selected resource id is the person id, since resources are mapped on ResID.
    ''' </summary>
    Private Sub mnuNewAbsence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewAbsence.Click
        Dim person_id As Integer = CInt(ctrlTimelineView.SelectedResource.Id)
        Dim selectedIntervalStart As Date = ctrlTimelineView.SelectedInterval.Start
        Dim selectedIntervalEnd As Date = ctrlTimelineView.SelectedInterval.End

        Dim f As New frmAbsence_NewAbsence
        f.SetParentForm(Me)
        ' The interval end is exclusive; selecting days 5 to 7 gives an end of day 8 at midnight,
        ' and subtracting a day passes day 7 as the last absence day.
        f.ShowForNewAbsence(person_id, selectedIntervalStart, selectedIntervalEnd.AddDays(-1))
    End Sub

    ''' <summary>
    ''' Rebuilds only when the configuration dialog was opened since the last refresh; otherwise it
    ''' does nothing. The flag is cleared in Finally, so even a failed rebuild will not be retried
    ''' by the next click.
    ''' </summary>
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click

        Try
            If _isconfigurated Then
                GeneralRefresh()
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            _isconfigurated = False
        End Try
    End Sub

    Private Sub mnuFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilter.Click
        ShowFilter()
    End Sub

    ''' <summary>
    ''' Shows the person and section filter panel beside the calendar at its remembered sizes.
    ''' </summary>
    Private Sub ShowFilter()
        ctrlSplitCalendar.PanelVisibility = SplitPanelVisibility.Both
        ' The stored value is the width of the right panel, so it survives resizing; for example,
        ' control width 1000 and stored 250 put the splitter at 750.
        ctrlSplitCalendar.SplitterPosition = ctrlSplitCalendar.Width - SplitterPosition_Calendar2Personal
        ctrlSplitPersonal.SplitterPosition = SplitterPosition_Personal2Section
        ' The active-state list is kept at a fixed 60 pixels, which ctrlSplitActive_SplitterMoved
        ' also enforces.
        ctrlSplitActive.SplitterPosition = 60
    End Sub

    ''' <summary>
    ''' Reapplies the saved filter settings to the three check lists and to resource visibility. A
    ''' person is shown when their active state matches the type filter and, if any sections are
    ''' selected, their section or one of their team names is among them; a non-empty name filter
    ''' overrides both.
    ''' </summary>
    Private Sub SetFilterCheckstate()
        Dim i As Integer
        Dim b As Boolean
        Dim filter_type As Integer = ShowPersonalByType
        Dim filter_pers_name_only As String
        Dim filter_section As String
        Dim filter_teamname() As String
        Dim filter_selected_teams As List(Of String)
        Dim filter_selected_teams_ActTeamName As String
        Dim pers_active As Boolean

        Try
            ' Exactly one of the four type entries ends up checked, the one whose index equals
            ' ShowPersonalByType; the loop relies on the four entries added in PrepareControls.
            For i = 0 To 3
                b = If(i = filter_type, True, False)
                clbActive.SetItemChecked(i, b)
            Next

            ' The saved section and team selection, used both to check clbSection entries and to
            ' test each person.
            filter_selected_teams = GetSelectedPersonalSections()

            If clbSection.Items.Count > 0 Then
                For i = 0 To clbSection.Items.Count - 1
                    filter_selected_teams_ActTeamName = clbSection.Items(i).ToString
                    b = filter_selected_teams.Contains(filter_selected_teams_ActTeamName)
                    clbSection.SetItemChecked(i, b)
                Next
            End If

            If clbPersonal.Items.Count > 0 Then
                filter_pers_name_only = ShowPersonalByNameOnly
                For i = 0 To clbPersonal.Items.Count - 1
                    ' With no name filter the type and section rules apply and clbPersonal is
                    ' updated; with one, only visibility changes and the person check states are
                    ' left as they are.
                    If String.IsNullOrEmpty(filter_pers_name_only) Then
                        pers_active = _personal.GetPersActive(i)
                        filter_section = _personal.GetPersSection(i)
                        ' A person may belong to several teams, stored as one semicolon-separated
                        ' string.
                        filter_teamname = _personal.GetPersTeamName(i).Split(Convert.ToChar(";"))
                        ' Type 0 shows active people, 1 inactive, 2 both; with type 3 neither side
                        ' of the condition holds, so every person is hidden by this branch.
                        If (((pers_active = True) And (filter_type = 0 Or filter_type = 2)) Or ((pers_active = False) And (filter_type = 1 Or filter_type = 2))) Then
                            ' An empty section selection means no section restriction, so everyone
                            ' passing the type rule is shown.
                            If filter_selected_teams.Count > 0 Then
                                b = filter_selected_teams.Contains(filter_section)
                                If Not b Then
                                    For Each str As String In filter_teamname
                                        filter_selected_teams_ActTeamName = str
                                        b = filter_selected_teams.Contains(filter_selected_teams_ActTeamName)
                                        ' One matching team is enough, so the loop stops at the
                                        ' first hit.
                                        If b Then Exit For 'only one teamname must match
                                    Next
                                End If
                            Else
                                b = True
                            End If
                        Else
                            b = False
                        End If

                        clbPersonal.SetItemChecked(i, b)
                        ' Resource i is person i, because LoadPersonal adds resource rows and list
                        ' items in the same order.
                        _storage.Resources(i).Visible = b
                    Else
                        ' The person's name must occur anywhere inside the filter text; IndexOf
                        ' here is a case-sensitive comparison.
                        If filter_pers_name_only.IndexOf(_personal.GetPersName(i)) >= 0 Then
                            _storage.Resources(i).Visible = True
                        Else
                            _storage.Resources(i).Visible = False
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Moves the view start by the scroll value times DaysToScroll; for example, 7 days per step
    ''' and a value of -2 moves it back 14 days.
    ''' </summary>
    Private Sub PrepareVisibleIntervals()
        Dim iDays As Integer
        Dim iScroll As Integer

        Try
            iDays = DaysToScroll
            iScroll = ctrlHorScroll.Value
            _date_view_start = _date_view_start.AddDays(iDays * iScroll)
            ctrlTimelineView.Start = _date_view_start
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Decides which date window the loaders query next and grows the loaded range to cover the
    ''' visible interval. Example: loaded 1–31 Jan, view now 25 Jan–24 Feb: the end passes the max,
    ''' so the query window becomes 31 Jan–24 Feb, max becomes 24 Feb and the type is LargerDate; a
    ''' view lying wholly inside the range yields NoNewDate.
    ''' </summary>
    Private Sub PrepareDatesForLoading(ByVal begin_new_loading As Boolean)
        Try
            ' A new loading run forgets the old range by making min and max equal, which forces
            ' the first branch below.
            If begin_new_loading Then
                _date_load_min = Date.Today
                _date_load_max = Date.Today
                _date_load_type = DateLoadType.StartDate
            End If
            _date_load_start = ctrlTimelineView.TimelineView.GetVisibleIntervals.Start
            _date_load_end = ctrlTimelineView.TimelineView.GetVisibleIntervals.End

            ' Nothing loaded yet: the whole visible interval is both the query window and the new
            ' loaded range.
            If _date_load_min = _date_load_max Then
                _date_load_min = _date_load_start
                _date_load_max = _date_load_end
                _date_load_type = DateLoadType.StartDate
            ElseIf _date_load_start < _date_load_min Then
                ' View reaches left of the loaded range: query only from the new visible start up
                ' to the old minimum.
                _date_load_end = _date_load_min
                _date_load_min = _date_load_start
                _date_load_type = DateLoadType.SmallerDate
            ElseIf _date_load_end > _date_load_max Then
                ' View reaches right of the loaded range: query only from the old maximum up to
                ' the new visible end.
                _date_load_start = _date_load_max
                _date_load_max = _date_load_end
                _date_load_type = DateLoadType.LargerDate
            Else
                _date_load_type = DateLoadType.NoNewDate
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole calendar. The order matters: PrepareControls creates _personal and the
    ''' empty tables that LoadPersonal fills, dates are taken from the view after the new storage is
    ''' attached, SetFilterCheckstate needs the resources to exist, and handlers are attached last
    ''' so filling the lists does not fire the filter handlers.
    ''' </summary>
    Friend Sub GeneralRefresh()

        Try
            clsWaiting.ShowWaitingInfo(clsWaiting.WaitingInfoType.LoadingCalender)
            RemoveCustomEventHandler()
            PrepareControls()
            LoadSections()
            LoadPersonal()
            PrepareDatesForLoading(True)
            LoadAbsenceAppointments(DateLoadType.StartDate)
            LoadWorkflowAppointments(DateLoadType.StartDate)
            SetFilterCheckstate()
            AddCustomEventHandler()
            If ShowFilterOnStart Then ShowFilter()
            clsWaiting.HideWaitingInfo()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Creates fresh helper objects, a new scheduler storage and new backing tables, binds them to
    ''' the view and registers the column mappings the draw handlers and loaders depend on.
    ''' </summary>
    Private Sub PrepareControls()
        Try
            _holidays = New clsHoliday
            _personal = New clsPersonal
            _absence = New clsAbsenceDesignAndConfig
            Dim oldStorage As SchedulerStorage = _storage
            _storage = New SchedulerStorage

            _storage_res = CreateResourceTable()
            _storage_apt = CreateAppointmentTable()

            ' Number of person rows shown per page in the timeline, taken from OnStartViewPersons.
            ctrlTimelineView.TimelineView.ResourcesPerPage = OnStartViewPersons
            ctrlTimelineView.Storage = _storage
            ' Disposed only after the view points to the new storage, so the control never
            ' references a disposed one.
            If oldStorage IsNot Nothing Then oldStorage.Dispose()
            ctrlTimelineView.Storage.Resources.DataSource = _storage_res
            ctrlTimelineView.Storage.Appointments.DataSource = _storage_apt

            ' Custom fields are registered under their own names first and bound to the real table
            ' columns further down; the draw handlers read them by these names, such as
            ' "TextColor" and "BorderWidth".
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("PersName", "PersName", FieldValueType.String))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("PersNumber", "PersNumber", FieldValueType.String))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AbsenceID", "AbsenceID", FieldValueType.String))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AbsenceName", "AbsenceName", FieldValueType.String))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("BackColor", "BackColor", FieldValueType.Integer))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("TextColor", "TextColor", FieldValueType.Integer))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("BorderColor", "BorderColor", FieldValueType.Integer))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("BorderWidth", "BorderWidth", FieldValueType.Integer))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EntryID", "EntryID", FieldValueType.String))
            _storage.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("StoreID", "StoreID", FieldValueType.String))

            ' Column names from CreateResourceTable; the Id mapping makes the resource id the
            ' person id.
            _storage.Resources.Mappings.Id = "ResID"
            _storage.Resources.Mappings.Caption = "ResName"

            _storage.Appointments.Mappings.Description = "ApptNote"
            _storage.Appointments.Mappings.Subject = "ApptSubject"
            _storage.Appointments.Mappings.Start = "ApptStart"
            _storage.Appointments.Mappings.End = "ApptEnd"
            _storage.Appointments.Mappings.AllDay = "ApptAllDay"
            _storage.Appointments.Mappings.ResourceId = "ApptPersID"
            ' Binds each custom field to its Appt column, which the loaders fill positionally.
            _storage.Appointments.CustomFieldMappings("PersName").Member = "ApptPersName"
            _storage.Appointments.CustomFieldMappings("PersNumber").Member = "ApptPersNumber"
            _storage.Appointments.CustomFieldMappings("AbsenceID").Member = "ApptAbsenceID"
            _storage.Appointments.CustomFieldMappings("AbsenceName").Member = "ApptAbsenceName"
            _storage.Appointments.CustomFieldMappings("BackColor").Member = "ApptBackColor"
            _storage.Appointments.CustomFieldMappings("TextColor").Member = "ApptTextColor"
            _storage.Appointments.CustomFieldMappings("BorderColor").Member = "ApptBorderColor"
            _storage.Appointments.CustomFieldMappings("BorderWidth").Member = "ApptBorderWidth"
            _storage.Appointments.CustomFieldMappings("EntryID").Member = "ApptEntryID"
            _storage.Appointments.CustomFieldMappings("StoreID").Member = "ApptStoreID"

            ' Four type entries keyed 0 to 3; the keys are the values stored in ShowPersonalByType
            ' and checked by SetFilterCheckstate.
            clbActive.Items.Clear()
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(0, objLang.garnovexAbsence.TXT0077), False)
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(1, objLang.garnovexAbsence.TXT0078), False)
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(2, objLang.garnovexAbsence.TXT0079), False)
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(3, objLang.garnovexAbsence.TXT0129), False)
            clbActive.DisplayMember = "Value"

            ' Marks holidays on the rebuilt view.
            _holidays.FillHolidays(ctrlTimelineView)
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sections and team names go into the same list, so a checked entry can match either a
    ''' person's section or one of their teams.
    ''' </summary>
    Private Sub LoadSections()
        Try
            FillPersonalSectionList(clbSection)
            FillPersonalTeamNameList(clbSection, False)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds one resource row and one clbPersonal entry per person, both in person-index order, up
    ''' to the count allowed by GetGarnovexAbsencePersonsByLicense.
    ''' </summary>
    Private Sub LoadPersonal()
        Dim max_visible_personal As Integer
        Dim iLoadPers As Integer
        Dim PersDetail() As Object
        Dim filter_type As Integer

        Try
            max_visible_personal = GetGarnovexAbsencePersonsByLicense(_personal.GetItemCount)
            ' A return of 999999 is replaced by the full person count, so all people are listed.
            If max_visible_personal = 999999 Then max_visible_personal = _personal.GetItemCount

            clbPersonal.Items.Clear()
            filter_type = ShowPersonalByType
            For iLoadPers = 0 To max_visible_personal - 1
                ' Two slots, in the column order of CreateResourceTable: id then display name.
                PersDetail = New Object(1) {}
                PersDetail.SetValue(_personal.GetPersID(iLoadPers), 0)
                PersDetail.SetValue(_personal.GetPersNameAndNumber(iLoadPers), 1)
                _storage_res.Rows.Add(PersDetail)
                ' The key is the person index, which clbPersonal_SelectedValueChanged uses to
                ' address the matching resource.
                clbPersonal.Items.Add(New KeyValuePair(Of Integer, String)(iLoadPers, _personal.GetPersNameAndNumber(iLoadPers)))
            Next
            clbPersonal.DisplayMember = "Value"
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds one absence to the calendar, but only when it overlaps the visible interval. For
    ''' all-day items the end date is the last day itself, so a day is added before comparing; an
    ''' absence ending 5 Mar with the view starting 5 Mar 00:00 is then kept, where the raw end
    ''' would not be later than the start.
    ''' </summary>
    Friend Sub LoadAbsenceAppointment(ByVal absInfo As clsObjects.AbsenceItemInfo)
        Dim objApp As Outlook.Application
        Dim objApt As SafeAppointmentItem
        ' Sixteen slots in the column order of CreateAppointmentTable: 0 subject, 1 start, 2 end,
        ' 3 all-day, 4 person id, 5 name, 6 number, 7 absence id, 8 absence name, 9 to 12 colours
        ' and border width, 13 entry id, 14 store id, 15 note.
        Dim AppointmentDetail() As Object = New Object(15) {}

        Try
            Dim start_min As Date = ctrlTimelineView.TimelineView.GetVisibleIntervals.Start
            Dim start_max As Date = ctrlTimelineView.TimelineView.GetVisibleIntervals.End

            If CDate(IIf(absInfo.alldayevent, absInfo.enddate.AddDays(1), absInfo.enddate)) > start_min _
            And absInfo.startdate < start_max Then
                ' In Outlook mode the item is opened by its entry and store id and its details are
                ' read from its user properties; in SQL mode every value already comes with
                ' absInfo.
                If DataStorage_garnovexAbsence = "OL" Then
                    objApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
                    objApt = Redemption.RedemptionLoader.new_SafeAppointmentItem
                    objApt.Item = objApp.Session.GetItemFromID(absInfo.entryid, absInfo.storeid)
                    AppointmentDetail.SetValue(objApt.UserProperties.Item("AbsenceName").Value & " (" & objApt.UserProperties.Item("PersonName").Value & ")", 0)
                    AppointmentDetail.SetValue(objApt.Start, 1)
                    AppointmentDetail.SetValue(objApt.End, 2)
                    AppointmentDetail.SetValue(objApt.AllDayEvent, 3)
                    AppointmentDetail.SetValue(objApt.UserProperties.Item("PersonName").Value, 5)
                    AppointmentDetail.SetValue(objApt.UserProperties.Item("PersonNumber").Value, 6)
                    AppointmentDetail.SetValue(objApt.UserProperties.Item("AbsenceID").Value, 7)
                    AppointmentDetail.SetValue(objApt.UserProperties.Item("AbsenceName").Value, 8)
                    AppointmentDetail.SetValue(absInfo.entryid, 13)
                    AppointmentDetail.SetValue(absInfo.storeid, 14)
                    AppointmentDetail.SetValue(objApt.Body, 15)
                    ' Filled after slots 5 to 8 because the person lookup reads name and number,
                    ' and the colour lookups read absence id and name.
                    AppointmentDetail.SetValue(_personal.GetPersID(AppointmentDetail(5).ToString, AppointmentDetail(6).ToString), 4)
                    AppointmentDetail.SetValue(_absence.GetBackcolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 9)
                    AppointmentDetail.SetValue(_absence.GetTextcolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 10)
                    AppointmentDetail.SetValue(_absence.GetBordercolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 11)
                    AppointmentDetail.SetValue(_absence.GetBorderwidth(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 12)
                    _storage_apt.Rows.Add(AppointmentDetail)
                ElseIf DataStorage_garnovexAbsence = "SQL" Then
                    AppointmentDetail.SetValue(absInfo.absencename & " (" & absInfo.personname & ")", 0)
                    AppointmentDetail.SetValue(absInfo.startdate, 1)
                    AppointmentDetail.SetValue(absInfo.enddate, 2)
                    AppointmentDetail.SetValue(absInfo.alldayevent, 3)
                    AppointmentDetail.SetValue(absInfo.personname, 5)
                    AppointmentDetail.SetValue(absInfo.personnumber, 6)
                    AppointmentDetail.SetValue(absInfo.absenceid, 7)
                    AppointmentDetail.SetValue(absInfo.absencename, 8)
                    AppointmentDetail.SetValue(absInfo.entryid, 13)
                    AppointmentDetail.SetValue(absInfo.storeid, 14)
                    AppointmentDetail.SetValue(absInfo.note, 15)
                    AppointmentDetail.SetValue(absInfo.personid, 4)
                    AppointmentDetail.SetValue(absInfo.backcolor, 9)
                    AppointmentDetail.SetValue(absInfo.textcolor, 10)
                    AppointmentDetail.SetValue(absInfo.bordercolor, 11)
                    AppointmentDetail.SetValue(absInfo.borderwidth, 12)
                    _storage_apt.Rows.Add(AppointmentDetail)
                End If
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            ' Clears the local references in every case, including after a failure.
            objApp = Nothing
            objApt = Nothing
            AppointmentDetail = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds a date filter for the chosen load type and appends every matching absence to the
    ''' appointment table: in Outlook mode by restricting each configured folder, in SQL mode
    ''' through clsDataConnector. Rows are appended without removing existing ones, so the
    ''' SmallerDate and LargerDate filters are what keep already loaded items from being added
    ''' twice.
    ''' </summary>
    Private Sub LoadAbsenceAppointments(ByVal type As DateLoadType)
        Dim objApp As Outlook.Application
        Dim olMAPIFolder As Outlook.MAPIFolder
        Dim objApt As SafeAppointmentItem
        Dim olItems As Outlook.Items
        Dim olItem As Object
        Dim AppointmentDetail() As Object
        Dim olFolders As List(Of clsAbsenceDesignAndConfig.FolderIDs)
        Dim olFolder As clsAbsenceDesignAndConfig.FolderIDs
        Dim restrict As String = String.Empty
        Dim i As Integer
        Dim da As clsDataConnector


        Try
            If DataStorage_garnovexAbsence = "OL" Then
                ' The requested window is already loaded, so nothing is queried.
                If type = DateLoadType.NoNewDate Then Exit Sub

                If type = DateLoadType.StartDate Then
                    ' Overlap test: items starting before the window end and ending after its
                    ' start. The Mileage field acts as a marker that restricts the query to
                    ' absence items.
                    restrict = "[Mileage] = 'garnovexAbsenceAppointment' AND [Start] < '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00'"
                ElseIf type = DateLoadType.SmallerDate Then
                    ' The left strip ends at the old minimum; items ending after it also crossed
                    ' into the loaded range and were loaded earlier, so only those ending at or
                    ' before it are taken.
                    restrict = "[Mileage] = 'garnovexAbsenceAppointment' AND [Start] < '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00' AND [End] <= '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00'"
                ElseIf type = DateLoadType.LargerDate Then
                    ' The right strip starts at the old maximum; only items starting at or after
                    ' it are taken, since those beginning earlier were already loaded.
                    restrict = "[Mileage] = 'garnovexAbsenceAppointment' AND [Start] < '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00' AND [Start] >= '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00'"
                End If
                objApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)

                olFolders = _absence.GetFolderIDs
                For Each olFolder In olFolders
                    olMAPIFolder = objApp.Session.GetFolderFromID(olFolder.EntryID, olFolder.StoreID)
                    olItems = olMAPIFolder.Items.Restrict(restrict)
                    If olItems.Count > 0 Then
                        ' Outlook item collections are 1-based.
                        For i = 1 To olItems.Count
                            ' Restrict can also return non-appointment items, which are skipped.
                            If TypeOf olItems.Item(i) Is Outlook.AppointmentItem Then
                                AppointmentDetail = New Object(15) {}
                                objApt = Redemption.RedemptionLoader.new_SafeAppointmentItem
                                objApt.Item = olItems.Item(i)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("AbsenceName").Value & " (" & objApt.UserProperties.Item("PersonName").Value & ")", 0)
                                AppointmentDetail.SetValue(objApt.Start, 1)
                                AppointmentDetail.SetValue(objApt.End, 2)
                                AppointmentDetail.SetValue(objApt.AllDayEvent, 3)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("PersonName").Value, 5)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("PersonNumber").Value, 6)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("AbsenceID").Value, 7)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("AbsenceName").Value, 8)
                                AppointmentDetail.SetValue(objApt.EntryID, 13)
                                ' The store id is taken from the folder, since the item itself is
                                ' opened by entry id plus store id later.
                                AppointmentDetail.SetValue(olMAPIFolder.StoreID, 14)
                                AppointmentDetail.SetValue(objApt.Body, 15)
                                AppointmentDetail.SetValue(_personal.GetPersID(AppointmentDetail(5).ToString, AppointmentDetail(6).ToString), 4)
                                AppointmentDetail.SetValue(_absence.GetBackcolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 9)
                                AppointmentDetail.SetValue(_absence.GetTextcolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 10)
                                AppointmentDetail.SetValue(_absence.GetBordercolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 11)
                                AppointmentDetail.SetValue(_absence.GetBorderwidth(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 12)
                                _storage_apt.Rows.Add(AppointmentDetail)
                            End If
                        Next
                    End If
                Next
            ElseIf DataStorage_garnovexAbsence = "SQL" Then
                If type = DateLoadType.NoNewDate Then Exit Sub

                If type = DateLoadType.StartDate Then
                    ' The same three window rules as the Outlook filters, expressed against the
                    ' SQL appointment columns.
                    restrict = "[ApptStart] < " & ToSqlString(_date_load_end) & " AND [ApptEnd] > " & ToSqlString(_date_load_start)
                ElseIf type = DateLoadType.SmallerDate Then
                    restrict = "[ApptStart] < " & ToSqlString(_date_load_end) & " AND [ApptEnd] > " & ToSqlString(_date_load_start) & " AND [ApptEnd] <= " & ToSqlString(_date_load_end)
                ElseIf type = DateLoadType.LargerDate Then
                    restrict = "[ApptStart] < " & ToSqlString(_date_load_end) & " AND [ApptEnd] > " & ToSqlString(_date_load_start) & " AND [ApptStart] >= " & ToSqlString(_date_load_start)
                End If
                da = New clsDataConnector
                da.LoadAbsenceAppointments(_storage_apt, restrict)
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objApp = Nothing
            olMAPIFolder = Nothing
            objApt = Nothing
            olItems = Nothing
            olItem = Nothing
            AppointmentDetail = Nothing
            olFolders = Nothing
            olFolder = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors LoadAbsenceAppointments for workflow items, which are looked up in the same
    ''' configured folders under a different marker value. Their user properties map onto the same
    ''' slots: ApplicationTypeName and ApplicationTypeID take the absence name and id places, and
    ''' the applicant's name and number identify the person. It does nothing unless
    ''' ShowAndProcessGarnovexWorkflowAppointments is set.
    ''' </summary>
    Private Sub LoadWorkflowAppointments(ByVal type As DateLoadType)
        Dim objApp As Outlook.Application
        Dim olMAPIFolder As Outlook.MAPIFolder
        Dim objApt As SafeAppointmentItem
        Dim olItems As Outlook.Items
        Dim olItem As Object
        Dim AppointmentDetail() As Object
        Dim olFolders As List(Of clsAbsenceDesignAndConfig.FolderIDs)
        Dim olFolder As clsAbsenceDesignAndConfig.FolderIDs
        Dim restrict As String = String.Empty
        Dim i As Integer
        Dim da As clsDataConnector

        Try
            ' Checked before anything else, so with workflow display off neither Outlook nor SQL
            ' is queried.
            If Not ShowAndProcessGarnovexWorkflowAppointments Then Exit Sub

            If DataStorage_garnovexAbsence = "OL" Then
                If type = DateLoadType.NoNewDate Then Exit Sub

                If type = DateLoadType.StartDate Then
                    restrict = "[Mileage] = 'garnovexWorkflowAppointment' AND [Start] < '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00'"
                ElseIf type = DateLoadType.SmallerDate Then
                    restrict = "[Mileage] = 'garnovexWorkflowAppointment' AND [Start] < '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00' AND [End] <= '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00'"
                ElseIf type = DateLoadType.LargerDate Then
                    restrict = "[Mileage] = 'garnovexWorkflowAppointment' AND [Start] < '" & FormatDateTime(_date_load_end, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00' AND [Start] >= '" & FormatDateTime(_date_load_start, DateFormat.GeneralDate) & " 00:00'"
                End If
                objApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)

                olFolders = _absence.GetFolderIDs
                For Each olFolder In olFolders
                    olMAPIFolder = objApp.Session.GetFolderFromID(olFolder.EntryID, olFolder.StoreID)
                    olItems = olMAPIFolder.Items.Restrict(restrict)
                    If olItems.Count > 0 Then
                        For i = 1 To olItems.Count
                            If TypeOf olItems.Item(i) Is Outlook.AppointmentItem Then
                                objApt = Redemption.RedemptionLoader.new_SafeAppointmentItem
                                objApt.Item = olItems.Item(i)
                                AppointmentDetail = New Object(15) {}
                                ' The subject uses the same "type (person)" pattern as absence
                                ' bars.
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("ApplicationTypeName").Value & " (" & objApt.UserProperties.Item("ApplicantName").Value & ")", 0)
                                AppointmentDetail.SetValue(objApt.Start, 1)
                                AppointmentDetail.SetValue(objApt.End, 2)
                                AppointmentDetail.SetValue(objApt.AllDayEvent, 3)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("ApplicantName").Value, 5)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("ApplicantPersNo").Value, 6)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("ApplicationTypeID").Value, 7)
                                AppointmentDetail.SetValue(objApt.UserProperties.Item("ApplicationTypeName").Value, 8)
                                AppointmentDetail.SetValue(objApt.EntryID, 13)
                                AppointmentDetail.SetValue(olMAPIFolder.StoreID, 14)
                                AppointmentDetail.SetValue(objApt.Body, 15)
                                AppointmentDetail.SetValue(_personal.GetPersID(AppointmentDetail(5).ToString, AppointmentDetail(6).ToString), 4)
                                AppointmentDetail.SetValue(_absence.GetBackcolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 9)
                                AppointmentDetail.SetValue(_absence.GetTextcolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 10)
                                AppointmentDetail.SetValue(_absence.GetBordercolor(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 11)
                                AppointmentDetail.SetValue(_absence.GetBorderwidth(AppointmentDetail(7).ToString, AppointmentDetail(8).ToString), 12)
                                _storage_apt.Rows.Add(AppointmentDetail)
                            End If
                        Next
                    End If
                Next
            ElseIf DataStorage_garnovexAbsence = "SQL" Then
                If type = DateLoadType.NoNewDate Then Exit Sub

                If type = DateLoadType.StartDate Then
                    restrict = "[ApptStart] < " & ToSqlString(_date_load_end) & " AND [ApptEnd] > " & ToSqlString(_date_load_start)
                ElseIf type = DateLoadType.SmallerDate Then
                    restrict = "[ApptStart] < " & ToSqlString(_date_load_end) & " AND [ApptEnd] > " & ToSqlString(_date_load_start) & " AND [ApptEnd] <= " & ToSqlString(_date_load_end)
                ElseIf type = DateLoadType.LargerDate Then
                    restrict = "[ApptStart] < " & ToSqlString(_date_load_end) & " AND [ApptEnd] > " & ToSqlString(_date_load_start) & " AND [ApptStart] >= " & ToSqlString(_date_load_start)
                End If
                da = New clsDataConnector
                da.LoadWorkflowAppointments(_storage_apt, restrict)
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objApp = Nothing
            olMAPIFolder = Nothing
            olItems = Nothing
            olItem = Nothing
            AppointmentDetail = Nothing
            olFolders = Nothing
            olFolder = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only deletes the appointment from the scheduler storage; this method does nothing to the
    ''' Outlook item or SQL row behind it.
    ''' </summary>
    Friend Sub DeleteAbsenceAppointment(ByRef appt As DevExpress.XtraScheduler.Appointment)
        Try
            appt.Delete()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Column names here are the ones PrepareControls maps for resource id and caption.
    ''' </summary>
    Private Function CreateResourceTable() As DataTable
        Dim PersRes = New DataTable("Resources")
        PersRes.Columns.Add("ResID", GetType(Integer))
        PersRes.Columns.Add("ResName", GetType(String))
        Return PersRes
    End Function

    ''' <summary>
    ''' Column order must match the slot indexes used by the loaders, because rows are added from
    ''' positional object arrays.
    ''' </summary>
    Private Function CreateAppointmentTable() As DataTable
        Dim PersAppt = New DataTable("Appointments")

        PersAppt.Columns.Add("ApptSubject", GetType(String))
        PersAppt.Columns.Add("ApptStart", GetType(Date))
        PersAppt.Columns.Add("ApptEnd", GetType(Date))
        PersAppt.Columns.Add("ApptAllDay", GetType(Boolean))
        PersAppt.Columns.Add("ApptPersID", GetType(Integer))
        PersAppt.Columns.Add("ApptPersName", GetType(String))
        PersAppt.Columns.Add("ApptPersNumber", GetType(String))
        PersAppt.Columns.Add("ApptAbsenceID", GetType(String))
        PersAppt.Columns.Add("ApptAbsenceName", GetType(String))
        PersAppt.Columns.Add("ApptBackColor", GetType(Integer))
        PersAppt.Columns.Add("ApptTextColor", GetType(Integer))
        PersAppt.Columns.Add("ApptBorderColor", GetType(Integer))
        PersAppt.Columns.Add("ApptBorderWidth", GetType(Integer))
        PersAppt.Columns.Add("ApptEntryID", GetType(String))
        PersAppt.Columns.Add("ApptStoreID", GetType(String))
        PersAppt.Columns.Add("ApptNote", GetType(String))

        Return PersAppt
    End Function

    ''' <summary>
    ''' Must be called paired with RemoveCustomEventHandler: AddHandler attaches again on each call,
    ''' and a handler attached twice runs twice per event.
    ''' </summary>
    Private Sub AddCustomEventHandler()
        AddHandler ctrlHorScroll.ValueChanged, AddressOf ctrlHorScroll_ValueChanged
        AddHandler ctrlSplitCalendar.SplitterMoved, AddressOf ctrlSplitCalendar_SplitterMoved
        AddHandler ctrlSplitPersonal.SplitterMoved, AddressOf ctrlSplitPersonal_SplitterMoved
        AddHandler clbActive.SelectedValueChanged, AddressOf clbActive_SelectedValueChanged
        AddHandler clbPersonal.SelectedValueChanged, AddressOf clbPersonal_SelectedValueChanged
        AddHandler clbSection.SelectedValueChanged, AddressOf clbSection_SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Detaching a handler that is not attached is harmless, so this can run before the first Add.
    ''' </summary>
    Private Sub RemoveCustomEventHandler()
        RemoveHandler ctrlHorScroll.ValueChanged, AddressOf ctrlHorScroll_ValueChanged
        RemoveHandler ctrlSplitCalendar.SplitterMoved, AddressOf ctrlSplitCalendar_SplitterMoved
        RemoveHandler ctrlSplitPersonal.SplitterMoved, AddressOf ctrlSplitPersonal_SplitterMoved
        RemoveHandler clbActive.SelectedValueChanged, AddressOf clbActive_SelectedValueChanged
        RemoveHandler clbPersonal.SelectedValueChanged, AddressOf clbPersonal_SelectedValueChanged
        RemoveHandler clbSection.SelectedValueChanged, AddressOf clbSection_SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Remembers the personal panel width measured from the right edge; a position of 0 is not
    ''' stored.
    ''' </summary>
    Private Sub ctrlSplitCalendar_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ctrlSplitCalendar.SplitterPosition > 0 Then SplitterPosition_Calendar2Personal = ctrlSplitCalendar.Width - ctrlSplitCalendar.SplitterPosition
    End Sub

    ''' <summary>
    ''' Remembers the height of the personal list above the section list; 0 is not stored.
    ''' </summary>
    Private Sub ctrlSplitPersonal_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ctrlSplitPersonal.SplitterPosition > 0 Then SplitterPosition_Personal2Section = ctrlSplitPersonal.SplitterPosition
    End Sub

    ''' <summary>
    ''' Collapsing is replaced by hiding the filter panel entirely; ShowFilter shows it again at the
    ''' stored sizes.
    ''' </summary>
    Private Sub ctrlSplitCalendar_SplitGroupPanelCollapsing(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.SplitGroupPanelCollapsingEventArgs) Handles ctrlSplitCalendar.SplitGroupPanelCollapsing
        ctrlSplitCalendar.PanelVisibility = SplitPanelVisibility.Panel1
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Snaps the active-state splitter back to 60 pixels whenever the user drags it.
    ''' </summary>
    Private Sub ctrlSplitActive_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctrlSplitActive.SplitterMoved
        ctrlSplitActive.SplitterPosition = 60
    End Sub

    ''' <summary>
    ''' Makes the type list behave like a single choice: with nothing checked, entry 2 is checked;
    ''' with more than one checked, only the clicked entry remains and becomes the saved
    ''' ShowPersonalByType. Handlers are detached so these check changes do not re-enter, and
    ''' reattached in Finally even on failure.
    ''' </summary>
    Private Sub clbActive_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim iChecked As Integer

        Try
            RemoveCustomEventHandler()
            If clbActive.CheckedItems.Count = 0 Then clbActive.SetItemChecked(2, True)
            If clbActive.CheckedItems.Count > 1 Then
                iChecked = CType(clbActive.SelectedItem, KeyValuePair(Of Integer, String)).Key
                clbActive.SetItemChecked(0, False)
                clbActive.SetItemChecked(1, False)
                clbActive.SetItemChecked(2, False)
                clbActive.SetItemChecked(3, False)
                clbActive.SetItemChecked(iChecked, True)
                ShowPersonalByType = iChecked
            End If

            SetFilterCheckstate()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            AddCustomEventHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Shows exactly the checked people and hides the rest, addressing resources by each item's
    ''' key, which is the person index. It changes no check states, so handlers stay attached, and
    ''' the visibility set here is overwritten the next time SetFilterCheckstate runs.
    ''' </summary>
    Private Sub clbPersonal_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim checkeditems As CheckedListBox.CheckedItemCollection
        Dim valueitem As KeyValuePair(Of Integer, String)
        Dim keyitem As KeyValuePair(Of Integer, String)
        Dim key As Integer
        Dim flaginclude As Boolean

        Try
            checkeditems = clbPersonal.CheckedItems
            For Each valueitem In clbPersonal.Items
                key = valueitem.Key
                flaginclude = False
                For Each keyitem In checkeditems
                    If valueitem.Key = keyitem.Key Then
                        flaginclude = True
                        Exit For
                    End If
                Next

                _storage.Resources(key).Visible = flaginclude
            Next
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Saves the checked sections and teams as one string joined by "|", then reapplies the filter;
    ''' with nothing checked the saved value is an empty string.
    ''' </summary>
    Private Sub clbSection_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim checkeditem As String
        Dim teamname As String = String.Empty

        Try
            RemoveCustomEventHandler()
            If clbSection.CheckedItems.Count = 0 Then
                ShowPersonalBySection = String.Empty
            Else
                For Each checkeditem In clbSection.CheckedItems
                    teamname = teamname & checkeditem & "|"
                Next

                ' Drops the trailing separator; for example, checked "A" and "B" build "A|B|",
                ' which becomes "A|B".
                teamname = teamname.Substring(0, teamname.LastIndexOf("|"))

                ShowPersonalBySection = teamname
            End If

            SetFilterCheckstate()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            AddCustomEventHandler()
        End Try
    End Sub
End Class
