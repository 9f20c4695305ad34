' Shows a per-person absence statistic in grdStatistic for the period in _startdate and _enddate.
' That period is either the current period of _accounts or the period of an archived accounts file
' picked in lbxAccounts. GeneralRefresh rebuilds the data objects and filter lists. The two
' Load...Appointments methods then fill one _statistic object from Outlook folders or SQL, and
' ShowStatistik merges it with _personalaccounts and _correction into grid rows.
' SetFilterCheckstate hides rows by the active, section or name filter and addresses them by row
' index. Filter handlers stay detached while lists and grid are rebuilt.
Imports DevExpress.XtraEditors

Friend Class ucAbsenceStatistic

    ''' <summary>
    ''' Set in the Load handler by TryCast. Later methods read objLang.garnovexAbsence without a
    ''' check, so they depend on Load having found the add-in instance and copied its language
    ''' object.
    ''' </summary>
    Private objAddIn As OutlookAddIn
    Private objLang As clsLanguages

    ''' <summary>
    ''' Stored by SetParentForm. It is used here only to switch back to the calendar view from
    ''' mnuCalendar_Click.
    ''' </summary>
    Private _parent As frmAbsenceMain
    ''' <summary>
    ''' PrepareControls replaces every one of these data objects on each GeneralRefresh. _statistic
    ''' is replaced again whenever a load method is called with begin_new_statistic set to True.
    ''' </summary>
    Private _personal As clsPersonal
    Private _absence As clsAbsenceDesignAndConfig
    Private _accounts As clsAccounts
    Private _personalaccounts As clsPersonalAccountsData
    Private _statistic As clsStatisticData
    Private _correction As clsCorrection
    Private _holiday As clsHoliday
    Private _wait As clsWaiting
    ''' <summary>
    ''' Bounds of the statistic period, both days included by the load loops. SetCurrentVisibility
    ''' keeps _enddate from lying before _startdate.
    ''' </summary>
    Private _startdate As DateTime
    Private _enddate As DateTime
    ''' <summary>
    ''' True while the grid shows the current accounts file rather than an archive. Finalizing the
    ''' current data asks for confirmation and archives it, while deleting it is refused.
    ''' </summary>
    Private _iscurrent As Boolean = True
    ''' <summary>
    ''' Tells the next Refresh click to run the full GeneralRefresh instead of StatisticRefresh. It
    ''' is set by SetFirstCall and after the configuration dialog, and cleared in the Finally of
    ''' mnuRefresh_Click.
    ''' </summary>
    Private _isconfigurated As Boolean = False
    ''' <summary>
    ''' Path of the accounts file now loaded into _personalaccounts. Archive deletion and finalizing
    ''' write to or remove this path.
    ''' </summary>
    Private _activefile As String
    ''' <summary>
    ''' Cell text captured in CellBeginEdit. CellEndEdit puts it back when the edited text fails
    ''' validation.
    ''' </summary>
    Private _oldvalue As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Applies the language texts and enables menu items from the permission flags. When the add-in
    ''' instance is not found, nothing here runs and the menus keep their designer state.
    ''' </summary>
    Private Sub ucAbsenceStatistic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objAddIn = TryCast(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn)
        If Not objAddIn Is Nothing Then
            objLang = objAddIn.objLang
            ' Language
            mnuCalendar.Text = objLang.garnovexAbsence.TXT0081
            mnuStatistic.Text = objLang.garnovexAbsence.TXT0082
            mnuFilter.Text = objLang.garnovexAbsence.TXT0083
            mnuManagement.Text = objLang.garnovexAbsence.TXT0086
            mnuConfig.Text = objLang.garnovexAbsence.TXT0084
            mnuExport.Text = objLang.garnovexAbsence.TXT0087
            mnuRefresh.Text = objLang.garnovexAbsence.TXT0085
            mnuFinalize.Text = objLang.garnovexAbsence.TXT0088
            lblManagement.Text = objLang.garnovexAbsence.TXT0102
            mnuAbschlussLöschen.Text = objLang.garnovexAbsence.TXT0089
            lblCorrection.Text = objLang.garnovexAbsence.TXT0103
            mnuKorrekturNeu.Text = objLang.garnovexAbsence.TXT0090
            mnuKorrekturLöschen.Text = objLang.garnovexAbsence.TXT0091
            mnuKorrekturBearbeiten.Text = objLang.garnovexAbsence.TXT0092

            ' Berechtigungen
            mnuFilter.Enabled = AllowShowFilter
            mnuConfig.Enabled = AllowEditConfiguration
            mnuExport.Enabled = AllowExportAndPrint
            mnuFinalize.Enabled = AllowFinalizeStatistic
            mnuAbschlussLöschen.Enabled = AllowDeleteAccounts
            ' New, delete and edit of corrections share one permission, so all three items are
            ' switched together.
            mnuKorrekturNeu.Enabled = AllowNewDeleteEditCorrection
            mnuKorrekturLöschen.Enabled = AllowNewDeleteEditCorrection
            mnuKorrekturBearbeiten.Enabled = AllowNewDeleteEditCorrection

        End If


    End Sub

    Friend Sub SetParentForm(ByRef frm As frmAbsenceMain)
        _parent = frm
    End Sub

    ''' <summary>
    ''' Called each time frmAbsenceMain shows this view. The view is filled by GeneralRefresh only on
    ''' its first showing; configuration changed in the calendar view meanwhile reaches it when the
    ''' next Refresh runs GeneralRefresh again, as on the first call.
    ''' </summary>
    Friend Sub SetFirstCall()
        _isconfigurated = True
    End Sub

    ''' <summary>
    ''' The list item's Key is the path of an accounts file. A path containing "_Current.xml" means
    ''' the current data, and its period comes from _accounts. For any other path, the period is
    ''' read by _accounts from the bare file name without its folder. Either way the file is loaded
    ''' and the statistic is rebuilt with StatisticRefresh, so the filter lists and checks are kept.
    ''' With no selected item the Key is Nothing, the Contains call throws, and the error goes to
    ''' HandleExeption.
    ''' </summary>
    Private Sub lbxAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxAccounts.Click
        Dim objFileInfo As System.IO.FileInfo = Nothing
        Try
            _activefile = CType(lbxAccounts.SelectedItem, KeyValuePair(Of String, String)).Key
            If _activefile.Contains("_Current.xml") Then
                _iscurrent = True
                SetCurrentStatisticPeriod()
            Else
                _iscurrent = False
                objFileInfo = New System.IO.FileInfo(_activefile)
                _startdate = _accounts.GetStartDate(objFileInfo.Name)
                _enddate = _accounts.GetEndDate(objFileInfo.Name)
            End If
            _personalaccounts = clsPersonalAccountsData.LoadData(_activefile)
            ' Runs before the label is written and the statistic is built, because it may pull
            ' _enddate up to _startdate and it toggles the finalize menu for current versus
            ' archive data.
            SetCurrentVisibility()
            lblStatisticPeriod.Text = _startdate & " - " & _enddate
            StatisticRefresh()

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            _wait = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Edits the selected correction as the edit menu does, then redraws the list. The grid values
    ''' only take the change on the next refresh.
    ''' </summary>
    Private Sub lbxCorretion_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxCorretion.DoubleClick
        _correction.EditItem(lbxCorretion.SelectedIndex, False)
        _correction.FillList(lbxCorretion)
    End Sub

    Private Sub mnuCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCalendar.Click
        _parent.ShowCalendar()
    End Sub

    ''' <summary>
    ''' Whatever the dialog result, the flag makes the next Refresh rebuild everything, so new
    ''' absence types, folders and lists reach the grid.
    ''' </summary>
    Private Sub mnuConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfig.Click
        Dim frm_conf As New frmAbsence_Config
        frm_conf.ShowDialog()
        frm_conf.Dispose()
        _isconfigurated = True
    End Sub

    ''' <summary>
    ''' Removes an archived accounts file. The current file cannot be deleted, and the question
    ''' defaults to No.
    ''' </summary>
    Private Sub mnuAbschlussLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbschlussLöschen.Click
        Dim dlgResult As DialogResult
        Try
            If _iscurrent Then
                ' Der aktuelle Stand kann nicht gelöscht werden!
                MessageBox.Show(objLang.garnovexAbsence.TXT0093, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' <Möchten Sie den ausgewählten Abschluss wirklich löschen?>
                dlgResult = MessageBox.Show(objLang.garnovexAbsence.TXT0094, strMessagesBoxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If dlgResult = Windows.Forms.DialogResult.Yes Then
                    ' Kill removes the archive file at once, and the view then falls back to the
                    ' current period and its accounts.
                    Kill(_activefile)
                    ' A fresh clsAccounts is built so that lbxAccounts no longer lists the deleted
                    ' file. The view then reloads PersonalAccountsDataFile and shows the current
                    ' period again.
                    _accounts = New clsAccounts
                    _accounts.FillList(lbxAccounts)
                    _iscurrent = True
                    _personalaccounts = clsPersonalAccountsData.LoadData(PersonalAccountsDataFile)
                    _startdate = _accounts.GetStartDate
                    _enddate = _accounts.GetEndDate
                    lblStatisticPeriod.Text = _startdate & " - " & _enddate
                    SetCurrentVisibility()
                    StatisticRefresh()
                End If
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' For an archive, this only writes the loaded account values back to that archive file. For
    ''' current data, after confirmation, it writes them to a new dated archive and hands the grid
    ''' to TransferDataToNewCurrent. It then rebuilds the accounts list, resets to the current
    ''' period and recomputes the statistic.
    ''' </summary>
    Private Sub mnuFinalize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFinalize.Click
        Dim dlgResult As DialogResult
        Try
            If Not _iscurrent Then
                _personalaccounts.SaveData(_activefile)
            Else
                dlgResult = MessageBox.Show(objLang.garnovexAbsence.TXT0111 & vbNewLine & vbNewLine & objLang.garnovexAbsence.TXT0112 & vbNewLine & vbNewLine & objLang.garnovexAbsence.TXT0113 & vbNewLine & vbNewLine & objLang.garnovexAbsence.TXT0114, strMessagesBoxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If dlgResult = Windows.Forms.DialogResult.No Then Exit Sub
                ' Abschlussdatei umbenennen und sichern
                _activefile = PersonalAccountsDataPath & "\" & "garnovexAbsence_PersonalAccountsData_" & _startdate.Year & Strings.Right("0" & _startdate.Month.ToString, 2) & Strings.Right("0" & _startdate.Day.ToString, 2) & "_" & _enddate.Year & Strings.Right("0" & _enddate.Month.ToString, 2) & Strings.Right("0" & _enddate.Day.ToString, 2) & ".xml"
                ' The archive is written before TransferDataToNewCurrent runs, and _activefile
                ' stays on the archive until SetCurrentStatisticPeriod points it back at
                ' PersonalAccountsDataFile.
                _personalaccounts.SaveData(_activefile)
                _personalaccounts.TransferDataToNewCurrent(grdStatistic)
                _accounts = New clsAccounts
                _accounts.FillList(lbxAccounts)
                SetCurrentStatisticPeriod()
                SetCurrentVisibility()
                StatisticRefresh()
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    Private Sub mnuFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilter.Click
        ShowFilter()
    End Sub

    ''' <summary>
    ''' Shows the filter pane next to the grid. The splitter is placed from the right by the stored
    ''' pane width, so the pane keeps its width when the control is resized. For example, width 1000
    ''' and stored width 250 give position 750.
    ''' </summary>
    Private Sub ShowFilter()
        ctrlSplitStatistic.PanelVisibility = SplitPanelVisibility.Both
        ctrlSplitStatistic.SplitterPosition = ctrlSplitStatistic.Width - SplitterPosition_Calendar2Personal
        ctrlSplitPersonal.SplitterPosition = SplitterPosition_Personal2Section
        ' The active-filter pane is held at 60 pixels, and ctrlSplitActive_SplitterMoved snaps it
        ' back there after any drag.
        ctrlSplitActive.SplitterPosition = 60
    End Sub

    Private Sub mnuVerwaltung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManagement.Click
        ShowVerwaltung()
    End Sub

    ''' <summary>
    ''' Shows the management pane, where archives and corrections are listed, at the stored splitter
    ''' position.
    ''' </summary>
    Private Sub ShowVerwaltung()
        ctrlSplitManagement.PanelVisibility = SplitPanelVisibility.Both
        ctrlSplitManagement.SplitterPosition = SplitterPosition_Management2Calendar
    End Sub

    Private Sub mnuExportHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportHTML.Click
        CreateHTMLStatistik()
    End Sub

    ''' <summary>
    ''' Builds a text export with "|" between fields, writes it to csvexport.txt in the local
    ''' application data folder, and opens it with the file's associated program. The file is
    ''' overwritten on each export.
    ''' </summary>
    Private Sub mnuExportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportCSV.Click
        Dim strCsvFile As String = String.Empty
        Dim strSeparator As String = String.Empty
        Dim objGridViewColumn As DataGridViewColumn
        Dim objDataGridViewRow As DataGridViewRow
        Dim objDataGridViewCell As DataGridViewCell
        Dim fs As System.IO.FileStream
        Dim sw As System.IO.StreamWriter
        Dim sb As System.Text.StringBuilder

        Try
            sb = New System.Text.StringBuilder()

            ' The first line names the period and is followed by one blank line.
            sb.AppendLine("garnovexAbsence " & objLang.garnovexAbsence.TXT0095 & " (" & _startdate & " - " & _enddate & ")")
            sb.AppendLine()

            ' Create Headerline
            For Each objGridViewColumn In grdStatistic.Columns
                strSeparator &= objGridViewColumn.HeaderText & "|"
            Next
            ' Drops the trailing separator. Columns are never empty after ShowStatistik, which
            ' adds at least seven.
            strSeparator = strSeparator.Remove(strSeparator.Length - 1)
            sb.AppendLine(strSeparator)

            ' Create Datalines
            For Each objDataGridViewRow In grdStatistic.Rows
                ' Only rows left visible by the filters are exported, and each row gives every
                ' cell, hidden columns included.
                If objDataGridViewRow.Visible Then
                    strSeparator = String.Empty

                    For Each objDataGridViewCell In objDataGridViewRow.Cells
                        strSeparator &= objDataGridViewCell.Value.ToString() & "|"

                    Next objDataGridViewCell

                    strSeparator = strSeparator.Remove(strSeparator.Length - 1)

                    sb.AppendLine(strSeparator)
                End If
            Next objDataGridViewRow

            strCsvFile = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\csvexport.txt"
            fs = New System.IO.FileStream(strCsvFile, System.IO.FileMode.Create)

            ' Encoding.Unicode writes UTF-16 with a byte-order mark.
            sw = New System.IO.StreamWriter(fs, System.Text.Encoding.Unicode)
            sw.WriteLine(sb.ToString())

            sw.Close()
            fs.Close()
            fs.Dispose()

            Process.Start(strCsvFile)

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            fs = Nothing
            sb = Nothing
            sw = Nothing
            objGridViewColumn = Nothing
            objDataGridViewRow = Nothing
            objDataGridViewCell = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs the full rebuild only when the configuration may have changed since the last refresh,
    ''' and the cheaper statistic reload otherwise. The flag is cleared in Finally even when the
    ''' refresh fails.
    ''' </summary>
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        Try
            If _isconfigurated Then
                GeneralRefresh()
            Else
                StatisticRefresh()
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            _isconfigurated = False
        End Try
    End Sub

    ''' <summary>
    ''' Konfiguration und Statistik aktualisieren
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub GeneralRefresh()
        ' The order matters. Handlers are detached so that refilling lists and checks does not
        ' fire the filter handlers. PrepareControls must run first, because the later steps read
        ' its new data objects and period. Absence loading starts a new _statistic that workflow
        ' loading then adds to. SetFilterCheckstate runs last, since it sets visibility on grid
        ' rows that ShowStatistik has just created.
        Try
            clsWaiting.ShowWaitingInfo(clsWaiting.WaitingInfoType.LoadingStatistic)
            RemoveCustomEventHandler()
            PrepareControls()
            LoadSections()
            LoadPersonal()
            LoadAbsenceAppointments(True)
            LoadWorkflowAppointments(False)
            ShowStatistik()
            AddCustomEventHandler()
            ' The panes are shown after handlers are attached, so the splitter positions set here
            ' are stored again by the SplitterMoved handlers.
            If ShowFilterOnStart Then ShowFilter()
            If ShowManagementOnStart Then ShowVerwaltung()
            SetFilterCheckstate()
            clsWaiting.HideWaitingInfo()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Abwesenheiten und Statistik aktualisieren
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub StatisticRefresh()
        ' Recomputes only the statistic. It keeps the data objects, account values, corrections,
        ' period and filter lists, then reapplies the saved filters to the new rows.
        Try
            clsWaiting.ShowWaitingInfo(clsWaiting.WaitingInfoType.LoadingStatistic)
            RemoveCustomEventHandler()
            LoadAbsenceAppointments(True)
            LoadWorkflowAppointments(False)
            ShowStatistik()
            AddCustomEventHandler()
            SetFilterCheckstate()
            clsWaiting.HideWaitingInfo()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Die Datenklassen initialisieren
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareControls()
        ' Hides the filter pane (Panel2 of ctrlSplitStatistic) and the management pane (Panel1 of
        ' ctrlSplitManagement) until ShowFilter or ShowVerwaltung opens them.
        Try
            _personal = New clsPersonal
            _absence = New clsAbsenceDesignAndConfig
            _accounts = New clsAccounts
            _statistic = New clsStatisticData
            _personalaccounts = New clsPersonalAccountsData
            _correction = New clsCorrection
            _holiday = New clsHoliday

            ctrlSplitStatistic.PanelVisibility = SplitPanelVisibility.Panel1
            ctrlSplitManagement.PanelVisibility = SplitPanelVisibility.Panel2

            clbActive.Items.Clear()
            ' Keys 0 to 3 equal the list positions. SetFilterCheckstate checks the item at the
            ' position stored in ShowPersonalByType, and clbActive_SelectedValueChanged stores the
            ' Key of the chosen item.
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(0, objLang.garnovexAbsence.TXT0077), False)
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(1, objLang.garnovexAbsence.TXT0078), False)
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(2, objLang.garnovexAbsence.TXT0079), False)
            clbActive.Items.Add(New KeyValuePair(Of Integer, String)(3, objLang.garnovexAbsence.TXT0129), False)
            clbActive.DisplayMember = "Value"
            _accounts.FillList(lbxAccounts)

            ' On first use an empty accounts file is written, so the following LoadData always
            ' reads from a file. The corrections file gets the same treatment below.
            If Not New System.IO.FileInfo(PersonalAccountsDataFile).Exists Then
                _personalaccounts = New clsPersonalAccountsData
                _personalaccounts.SaveData(PersonalAccountsDataFile)
            End If
            _personalaccounts = clsPersonalAccountsData.LoadData(PersonalAccountsDataFile)

            If Not New System.IO.FileInfo(CorrectionDataFile).Exists Then
                _correction = New clsCorrection
                _correction.SaveData(CorrectionDataFile)
            End If
            _correction = clsCorrection.LoadData(CorrectionDataFile)
            _correction.FillList(lbxCorretion)

            ' Starts on the current period, which also points _activefile at
            ' PersonalAccountsDataFile.
            SetCurrentStatisticPeriod()
            SetCurrentVisibility()

        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Befüllt die Liste der Bereiche
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadSections()
        ' Section names and team names go into the same checked list. SetFilterCheckstate matches
        ' a person's section and each of their team names against the checked entries.
        Try
            FillPersonalSectionList(clbSection)
            FillPersonalTeamNameList(clbSection, False)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Befüllt die Check-ListBox mit den Personendaten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadPersonal()
        ' Each entry's Key is the person's index in _personal. The filter handlers use that key or
        ' the list position as a grid row index, so the list and the grid rows must follow the
        ' same order.
        Try
            Dim intPersonFilter As Integer
            Dim intPersonCount As Integer
            ' The person count is passed through GetGarnovexAbsencePersonsByLicense. A result of
            ' 999999 is replaced by the full count from _personal. Grid rows beyond the resulting
            ' count are not reached by the filter loops.
            Dim intAllPersonsCount As Integer = GetGarnovexAbsencePersonsByLicense(_personal.GetItemCount)
            If intAllPersonsCount = 999999 Then intAllPersonsCount = _personal.GetItemCount

            clbPersonal.Items.Clear()
            intPersonFilter = ShowPersonalByType
            For intPersonCount = 0 To intAllPersonsCount - 1
                clbPersonal.Items.Add(New KeyValuePair(Of Integer, String)(intPersonCount, _personal.GetPersNameAndNumber(intPersonCount)))
            Next
            clbPersonal.DisplayMember = "Value"

        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Erstellt eine Statistik nach aktuellem Stand
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCurrentStatisticPeriod()
        ' Takes the period from _accounts, copies it into both date selectors and the label, and
        ' marks the view as showing the current accounts file.
        Try
            _startdate = _accounts.GetStartDate()
            _enddate = _accounts.GetEndDate()
            dtmStartDateSelector.DateTime = _startdate
            dtmEndDateSelector.DateTime = _enddate
            lblStatisticPeriod.Text = _startdate & " - " & _enddate
            _iscurrent = True
            _activefile = PersonalAccountsDataFile
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sichtbarkeit für einzelne Bereiche abhängig von der Auswahl ändern
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCurrentVisibility()
        Try
            ' Finalize is enabled for the current data, where the permission allows it, and
            ' disabled for archives.
            If _iscurrent Then mnuFinalize.Enabled = AllowFinalizeStatistic Else mnuFinalize.Enabled = False
            ' Example: with the start moved to the 10th while the end is the 5th, the end becomes
            ' the 10th, giving a one-day period. MinValue then stops the end selector from
            ' offering an earlier day.
            If _enddate < _startdate Then dtmEndDateSelector.DateTime = _startdate : _enddate = _startdate
            dtmEndDateSelector.Properties.MinValue = _startdate
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' For Outlook storage, the period is walked one day at a time. DateDiff gives the count of day
    ''' boundaries, and the loop runs from 0 to that count inclusive, so the 1st to the 3rd gives
    ''' three days. Days that IsWorkday rejects in general are skipped without querying any folder.
    ''' Any storage value other than "OL" or "SQL" loads nothing.
    ''' </summary>
    Private Sub LoadAbsenceAppointments(ByVal begin_new_statistic As Boolean)
        Dim outApplication As Microsoft.Office.Interop.Outlook.Application
        Dim outFolder As Microsoft.Office.Interop.Outlook.MAPIFolder
        Dim objAppointment As Global.Redemption.SafeAppointmentItem
        Dim outResult As Microsoft.Office.Interop.Outlook.Items
        Dim objResult As Object
        Dim objFolderIDs As List(Of clsAbsenceDesignAndConfig.FolderIDs)
        Dim objFolderID As clsAbsenceDesignAndConfig.FolderIDs
        Dim strFilter As String = String.Empty
        Dim intItem As Integer

        Dim datum As Date
        Dim datum_ende As Date

        Try
            ' neue Statistik beginnen, wenn Parameter true
            If begin_new_statistic Then _statistic = New clsStatisticData

            If DataStorage_garnovexAbsence = "OL" Then
                Dim tage As Integer = DateDiff(DateInterval.Day, _startdate, _enddate)

                For i As Integer = 0 To tage Step 1
                    datum = _startdate.AddDays(i)
                    datum_ende = _startdate.AddDays(i + 1)

                    If _holiday.IsWorkday(datum) Then
                        ' Selects tagged appointments that overlap the day. An appointment matches
                        ' when it starts before the next midnight and ends after this one. A
                        ' three-day absence therefore matches three daily queries and is added
                        ' once for each of those days.
                        strFilter = "[Mileage] = 'garnovexAbsenceAppointment' AND [Start] < '" & FormatDateTime(datum_ende, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(datum, DateFormat.GeneralDate) & " 00:00'"
                        outApplication = DirectCast(CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Microsoft.Office.Interop.Outlook.Application)
                        objFolderIDs = _absence.GetFolderIDs
                        For Each objFolderID In objFolderIDs
                            outFolder = outApplication.Session.GetFolderFromID(objFolderID.EntryID, objFolderID.StoreID)
                            outResult = outFolder.Items.Restrict(strFilter)
                            If outResult.Count > 0 Then
                                ' Outlook item collections are 1-based. Non-appointment items
                                ' returned by the restriction are ignored.
                                For intItem = 1 To outResult.Count
                                    If TypeOf outResult.Item(intItem) Is Microsoft.Office.Interop.Outlook.AppointmentItem Then
                                        objAppointment = Redemption.RedemptionLoader.new_SafeAppointmentItem
                                        objAppointment.Item = outResult.Item(intItem)
                                        Dim garnovexAbsencePersonName As String = CObj(objAppointment).UserProperties.Item("PersonName").Value
                                        Dim garnovexAbsencePersonNumber As String = CObj(objAppointment).UserProperties.Item("PersonNumber").Value
                                        Dim garnovexAbsenceAbsenceID As String = CObj(objAppointment).UserProperties.Item("AbsenceID").Value
                                        Dim garnovexAbsenceAbsenceName As String = CObj(objAppointment).UserProperties.Item("AbsenceName").Value
                                        Dim isAllDayEvent As Integer
                                        Dim AppointmentDuration As Integer
                                        ' All-day entries pass a duration of 0 with the flag set.
                                        ' Other entries pass Outlook's Duration, which is in
                                        ' minutes.
                                        If CObj(objAppointment).AllDayEvent Then
                                            isAllDayEvent = 1
                                            AppointmentDuration = 0
                                        Else
                                            isAllDayEvent = 0
                                            AppointmentDuration = CObj(objAppointment).Duration
                                        End If
                                        ' alle GARNOVEX Termine aufnehmen, die im Filterzeitraum liegen und für die Statistikperson gültig sind
                                        Dim workingdays As String = _personalaccounts.GetWorkingDays(garnovexAbsencePersonName, garnovexAbsencePersonNumber)
                                        If _holiday.IsWorkday(datum, workingdays) Then _statistic.AddStatisticData(garnovexAbsencePersonName, garnovexAbsencePersonNumber, garnovexAbsenceAbsenceID, garnovexAbsenceAbsenceName, isAllDayEvent, AppointmentDuration)
                                    End If
                                Next intItem
                            End If
                        Next objFolderID
                    End If
                Next i

            ElseIf DataStorage_garnovexAbsence = "SQL" Then
                ' Daten aus SQL Datenbank laden
                Dim objDataConnector As New clsDataConnector
                ' For SQL storage the same period, holiday calendar and account data are handed to
                ' clsDataConnector, which fills _statistic.
                objDataConnector.LoadAbsenceAppointments(_statistic, _startdate, _enddate, _holiday, _personalaccounts)
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            outApplication = Nothing
            outFolder = Nothing
            objAppointment = Nothing
            outResult = Nothing
            objResult = Nothing
            objFolderIDs = Nothing
            objFolderID = Nothing
        End Try
        ' Fertig
    End Sub

    ''' <summary>
    ''' Same day-by-day walk as LoadAbsenceAppointments, but for appointments carrying the workflow
    ''' marker, whose person and type come from the Applicant... and ApplicationType... properties.
    ''' Called with False, it adds into the _statistic just filled with absences.
    ''' </summary>
    Private Sub LoadWorkflowAppointments(ByVal begin_new_statistic As Boolean)
        Dim outApplication As Microsoft.Office.Interop.Outlook.Application
        Dim outFolder As Microsoft.Office.Interop.Outlook.MAPIFolder
        Dim objAppointment As Global.Redemption.SafeAppointmentItem
        Dim outResult As Microsoft.Office.Interop.Outlook.Items
        Dim objResult As Object
        Dim objFolderIDs As List(Of clsAbsenceDesignAndConfig.FolderIDs)
        Dim objFolderID As clsAbsenceDesignAndConfig.FolderIDs
        Dim strFilter As String = String.Empty
        Dim intItem As Integer

        Dim datum As Date
        Dim datum_ende As Date

        Try
            ' neue Statistik beginnen, wenn Parameter true
            If begin_new_statistic Then _statistic = New clsStatisticData

            ' The reset above still happens before this early exit. When the setting is off, a
            ' call with True leaves an empty statistic. Exit Sub from inside Try still runs the
            ' Finally block.
            If Not ShowAndProcessGarnovexWorkflowAppointments Then Exit Sub

            If DataStorage_garnovexAbsence = "OL" Then
                Dim tage As Integer = DateDiff(DateInterval.Day, _startdate, _enddate)

                For i As Integer = 0 To tage Step 1
                    datum = _startdate.AddDays(i)
                    datum_ende = _startdate.AddDays(i + 1)

                    If _holiday.IsWorkday(datum) Then
                        strFilter = "[Mileage] = 'garnovexWorkflowAppointment' AND [Start] < '" & FormatDateTime(datum_ende, DateFormat.GeneralDate) & " 00:00' AND [End] > '" & FormatDateTime(datum, DateFormat.GeneralDate) & " 00:00'"
                        outApplication = DirectCast(CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Microsoft.Office.Interop.Outlook.Application)
                        objFolderIDs = _absence.GetFolderIDs
                        For Each objFolderID In objFolderIDs
                            outFolder = outApplication.Session.GetFolderFromID(objFolderID.EntryID, objFolderID.StoreID)
                            outResult = outFolder.Items.Restrict(strFilter)
                            If outResult.Count > 0 Then
                                For intItem = 1 To outResult.Count
                                    objResult = outResult.Item(intItem)
                                    If TypeOf outResult.Item(intItem) Is Microsoft.Office.Interop.Outlook.AppointmentItem Then
                                        objAppointment = Redemption.RedemptionLoader.new_SafeAppointmentItem
                                        objAppointment.Item = objResult
                                        Dim garnovexAbsencePersonName As String = CObj(objAppointment).UserProperties.Item("ApplicantName").Value
                                        Dim garnovexAbsencePersonNumber As String = CObj(objAppointment).UserProperties.Item("ApplicantPersNo").Value
                                        Dim garnovexAbsenceAbsenceID As String = CObj(objAppointment).UserProperties.Item("ApplicationTypeID").Value
                                        Dim garnovexAbsenceAbsenceName As String = CObj(objAppointment).UserProperties.Item("ApplicationTypeName").Value
                                        Dim isAllDayEvent As Integer
                                        Dim AppointmentDuration As Integer
                                        If CObj(objAppointment).AllDayEvent Then
                                            isAllDayEvent = 1
                                            AppointmentDuration = 0
                                        Else
                                            isAllDayEvent = 0
                                            AppointmentDuration = CObj(objAppointment).Duration
                                        End If
                                        ' alle GARNOVEX Termine aufnehmen, die im Filterzeitraum liegen und für die Statistikperson gültig sind
                                        Dim workingdays As String = _personalaccounts.GetWorkingDays(garnovexAbsencePersonName, garnovexAbsencePersonNumber)
                                        If _holiday.IsWorkday(datum, workingdays) Then _statistic.AddStatisticData(garnovexAbsencePersonName, garnovexAbsencePersonNumber, garnovexAbsenceAbsenceID, garnovexAbsenceAbsenceName, isAllDayEvent, AppointmentDuration)
                                    End If
                                Next intItem
                            End If
                        Next objFolderID
                    End If
                Next i

            ElseIf DataStorage_garnovexAbsence = "SQL" Then
                ' Daten aus SQL Datenbank laden
                Dim objDataConnector As New clsDataConnector
                objDataConnector.LoadWorkflowAppointments(_statistic, _startdate, _enddate, _holiday, _personalaccounts)
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            outApplication = Nothing
            outFolder = Nothing
            objAppointment = Nothing
            outResult = Nothing
            objResult = Nothing
            objFolderIDs = Nothing
            objFolderID = Nothing
        End Try
        ' Fertig
    End Sub

    ''' <summary>
    ''' Rebuilds all columns and rows from scratch. Columns 0 to 6 are fixed, and each configured
    ''' absence type adds a column whose Name is its AbsenceID and whose header is its AbsenceName.
    ''' _statistic and _correction look values up by both.
    ''' </summary>
    Private Sub ShowStatistik()
        Dim objDateAndTime As New clsDateAndTime
        Dim objDataRow As DataRow
        Dim objColumn As DataGridViewColumn
        Dim objRow As DataGridViewRow
        Dim rowIndex As Integer
        Dim objColIndex As Integer
        Dim strWorkingDays As String
        Dim strDailyWorkingTime As String
        Dim strAnnualHoliday As String
        Dim strRemainingHoliday As String
        Dim strTakenHoliday As String
        Dim strRemainingTotal As String
        Dim strAbsenceValue As String
        Dim strAbsenceData As String
        Dim strAbsenceCorrection As String

        Try
            grdStatistic.Rows.Clear()
            grdStatistic.Columns.Clear()

            ' Personen Spalte einfügen
            ' Namen und Nummer
            grdStatistic.Columns.Add("colPersNameAndNumber", objLang.garnovexAbsence.TXT0096)

            ' Arbeitstage
            grdStatistic.Columns.Add("colArbeitstage", objLang.garnovexAbsence.TXT0139)

            ' tägliche Arbeitszeit
            grdStatistic.Columns.Add("colTagesarbeitszeit", objLang.garnovexAbsence.TXT0097)

            ' Jahresurlaub
            grdStatistic.Columns.Add("colJahresurlaub", objLang.garnovexAbsence.TXT0098)

            ' Resturlaub Vorjahr
            grdStatistic.Columns.Add("colResturlaubVJ", objLang.garnovexAbsence.TXT0099)

            ' Urlaub
            grdStatistic.Columns.Add("colUrlaub", objLang.garnovexAbsence.TXT0100)

            ' Resturlaub gesamt
            grdStatistic.Columns.Add("colResturlaubLJ", objLang.garnovexAbsence.TXT0101)

            ' alle anderen Abwesenheitsarten der Konfiguration aufnehmen
            For Each objDataRow In _absence.GetAbsenceList().Rows
                grdStatistic.Columns.Add(objDataRow("AbsenceID").ToString(), objDataRow("AbsenceName").ToString())
            Next

            ' SpaltenBreite verändern
            For Each objColumn In grdStatistic.Columns
                objColumn.Width = 130
                objColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                objColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                objColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                ' Rows must keep the order in which they are added, because the filter code
                ' addresses them by index. NotSortable stops the user from reordering them.
                objColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            grdStatistic.Columns(0).Width = 200
            grdStatistic.Columns(0).Frozen = True
            grdStatistic.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Annual holiday only counts when the period starts on 1 January, so its column is
            ' hidden for any other start day. The same test decides the total below.
            If Not (_startdate.Day = 1 And _startdate.Month = 1) Then
                ' Kein Jahreswechsel im Statistikzeitraum
                ' Jahresurlaub ausblenden
                grdStatistic.Columns(3).Visible = False
            End If

            ' Zeilen mit Werten füllen
            For Each objDataRow In _personal.GetPersonalList().Rows
                ' One row per person in GetPersonalList order. Only column 0 is filled here, and
                ' the returned index is used for the other cells.
                rowIndex = grdStatistic.Rows.Add(New Object() {objDataRow("PersName").ToString & " (" & objDataRow("PersNumber").ToString & ")"})

                ' Arbeitstage des Mitarbeiters
                strWorkingDays = _personalaccounts.GetWorkingDays(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString)

                ' tägliche Arbeitszeit des Mitarbeiters
                strDailyWorkingTime = _personalaccounts.GetDailyWorkingTime(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString)

                ' Jahresurlaub des Mitarbeiters
                strAnnualHoliday = _personalaccounts.GetAnnualHoliday(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString)

                ' Resturlaub des Mitarbeiters
                strRemainingHoliday = _personalaccounts.GetRemainingHoliday(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString)

                ' genommenen Urlaub ermitteln
                strTakenHoliday = _statistic.GetTakenHoliday(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString)

                ' Korrektureintrag addieren
                ' <Korrekturwert>
                strAbsenceData = _correction.GetHolidayRelevantValue(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString, _startdate, _enddate, strDailyWorkingTime)
                strTakenHoliday = objDateAndTime.AddValue(strTakenHoliday, strAbsenceData, strDailyWorkingTime)

                ' Resturlaub gesamt berechnen
                If _startdate.Day = 1 And _startdate.Month = 1 Then
                    ' <wenn 01.01.zzzz ist ,dann Resturlaub plus Jahresurlaub plus Urlaub>
                    strRemainingTotal = objDateAndTime.AddValue(strRemainingHoliday, strAnnualHoliday, strDailyWorkingTime)
                    strRemainingTotal = objDateAndTime.AddValue(strRemainingTotal, strTakenHoliday, strDailyWorkingTime)
                Else
                    ' <wenn beliebiges zzzz ist ,dann Resturlaub plus Urlaub>
                    strRemainingTotal = objDateAndTime.AddValue(strRemainingHoliday, strTakenHoliday, strDailyWorkingTime)
                End If

                grdStatistic.Rows(rowIndex).Cells(1).Value = strWorkingDays
                grdStatistic.Rows(rowIndex).Cells(2).Value = strDailyWorkingTime
                grdStatistic.Rows(rowIndex).Cells(3).Value = strAnnualHoliday
                grdStatistic.Rows(rowIndex).Cells(4).Value = strRemainingHoliday
                grdStatistic.Rows(rowIndex).Cells(5).Value = strTakenHoliday
                grdStatistic.Rows(rowIndex).Cells(6).Value = strRemainingTotal

                For Each objColumn In grdStatistic.Columns
                    objColIndex = grdStatistic.Columns.IndexOf(objColumn)
                    ' Columns from index 7 on are absence types. Each shows the loaded value plus
                    ' any correction for that type in the period, formatted with the daily working
                    ' time.
                    If objColIndex > 6 Then
                        ' ab Spalte 7 die eigentlichen Abwesenheiten ausweisen
                        ' Korrekturdaten raussuchen
                        strAbsenceCorrection = _correction.GetCorrectionValue(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString, objColumn.Name, objColumn.HeaderText, _startdate, _enddate, strDailyWorkingTime)
                        ' Abwesenheitsdaten raussuchen
                        strAbsenceData = _statistic.GetStatisticData(objDataRow("PersName").ToString, objDataRow("PersNumber").ToString, objColumn.Name, objColumn.HeaderText)
                        ' Korrekturdaten zu den Abwesenheitsdaten addieren
                        strAbsenceData = objDateAndTime.AddValue(strAbsenceData, strAbsenceCorrection, strDailyWorkingTime)
                        ' Daten in die Datenzeile übertragen
                        strAbsenceValue = objDateAndTime.GetFormattedValue(strAbsenceData, strDailyWorkingTime)
                        grdStatistic.Rows(rowIndex).Cells(objColIndex).Value = strAbsenceValue
                        ' Zelle einfärben
                        If strAbsenceCorrection <> "+0d 0h 0m" Then
                            ' Korrektur gefunden
                            grdStatistic.Rows(rowIndex).Cells(objColIndex).Style.BackColor = Color.PowderBlue
                        End If
                    End If
                Next

            Next
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objColumn = Nothing
            objRow = Nothing
            objDataRow = Nothing
            ' Fertig
        End Try
    End Sub

    ''' <summary>
    ''' Writes the visible grid rows to htmlreport.htm in the local application data folder through
    ''' clsHtmlReport and shows it. Every column is written, hidden ones included.
    ''' </summary>
    Private Sub CreateHTMLStatistik()
        Dim objRow As DataGridViewRow
        Dim objMax As Integer
        Dim objRowIndex As Integer
        Dim htmlReportFilename As String
        Dim objReportCellContent As String
        Dim objRowCounter As Integer
        Dim objHtml As New clsHtmlReport

        Try

            ' Anzahl der sichtbaren Zeilen ermitteln
            For Each objRow In grdStatistic.Rows
                If objRow.Visible Then
                    objRowCounter += 1
                End If
            Next

            With objHtml
                .SetReportTitle("garnovexAbsence " & objLang.garnovexAbsence.TXT0095 & " (" & _startdate & " - " & _enddate & ")")
                .SetReportBorderColor("808080")
                ' Text positions are 1-based. Column n of the grid goes to report column n,
                ' headers go to row 1, and visible data row k goes to row k + 1. Hence the row
                ' count is the visible rows plus one.
                .SetCellDimension(grdStatistic.Columns.Count, objRowCounter + 1)
                .SetCellHeight(23, 0, 0)
                .SetCellWidth(100, 0, 0)
                .SetCellWidth(220, 1, 0)
                .SetCellTextAlign(clsHtmlReport.enuAlign.CenterAlign, 0, 0)
                .SetCellTextAlign(clsHtmlReport.enuAlign.LeftAlign, 1, 0)
                .SetCellBorderTop(0, 1)
                .SetCellBorderBottom(0, 1)
                .SetCellBorderBottom(0, objRowCounter + 1)
                .SetCellBorderLeft(0, 0)
                .SetCellBorderRight(0, 0)
                .SetCellBackColor("E3E6E6", 0, 1)

                ' Headerline
                For objMax = 1 To grdStatistic.Columns.Count
                    objReportCellContent = System.Web.HttpUtility.HtmlEncode(grdStatistic.Columns(objMax - 1).HeaderText)
                    .SetCellText(objReportCellContent, objMax, 1)
                Next

                ' Background
                objRowIndex = 0
                For Each objRow In grdStatistic.Rows
                    If objRow.Visible Then
                        objRowIndex = objRowIndex + 1
                        ' Stripes count visible rows only: the 1st, 3rd and other odd ones are
                        ' white, and the even ones pale yellow.
                        If (objRowIndex Mod 2) <> 0 Then
                            .SetCellBackColor("FFFFFF", 0, objRowIndex + 1)
                        Else
                            .SetCellBackColor("FFFFCC", 0, objRowIndex + 1)
                        End If
                    End If
                Next

                ' Celltext
                objRowIndex = 0
                For Each objRow In grdStatistic.Rows
                    If objRow.Visible Then
                        objRowIndex = objRowIndex + 1
                        For objMax = 1 To grdStatistic.Columns.Count
                            ' Header and cell texts are HTML-encoded before they are placed in the
                            ' report.
                            objReportCellContent = System.Web.HttpUtility.HtmlEncode(objRow.Cells(objMax - 1).Value.ToString())
                            .SetCellText(objReportCellContent, objMax, objRowIndex + 1)
                        Next
                    End If
                Next

                htmlReportFilename = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & "htmlreport.htm"
                .ShowReport(htmlReportFilename)

            End With
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objHtml = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Restores the filter checks from the stored settings and sets row visibility to match. When
    ''' ShowPersonalByNameOnly holds text, that text alone decides which rows are shown, and the
    ''' active and section checks on clbPersonal are left as they are.
    ''' </summary>
    Private Sub SetFilterCheckstate()
        Try
            Dim objAllPersectives As String
            Dim intAllActive As Integer

            ' Check aktueller "Aktiv" Wert
            intAllActive = ShowPersonalByType
            ' Exactly one active option ends up checked: the one at position ShowPersonalByType.
            For intIndex As Integer = 0 To 3
                Dim blnChecked As Boolean = (intIndex = intAllActive)
                clbActive.SetItemChecked(intIndex, blnChecked)
            Next

            ' Check aktueller "Bereich" Wert
            Dim objSectionNames As Generic.List(Of String) = GetSelectedPersonalSections()
            Dim objSectionName As String
            If clbSection.Items.Count > 0 Then
                ' Checkbox anpassen
                For intSecCount As Integer = 0 To clbSection.Items.Count - 1
                    objSectionName = clbSection.Items(intSecCount).ToString
                    Dim blnChecked As Boolean = objSectionNames.Contains(objSectionName)
                    clbSection.SetItemChecked(intSecCount, blnChecked)
                Next

            End If

            If clbPersonal.Items.Count > 0 Then
                ' Check aktueller "Person" Wert -> Grid Personennamen anpassen
                ' CheckboxListe ausblenden -> Grid anpassen
                objAllPersectives = ShowPersonalByNameOnly
                Dim blnPersonChecked As Boolean
                Dim blnActivePerson As Boolean
                Dim strPersonSection As String
                Dim strPersonTeam() As String
                Dim strPersonTeamPart As String
                For intPersnCount As Integer = 0 To clbPersonal.Items.Count - 1
                    If String.IsNullOrEmpty(objAllPersectives) Then
                        ' Anzeige der Checkboxliste
                        blnActivePerson = _personal.GetPersActive(intPersnCount)
                        strPersonSection = _personal.GetPersSection(intPersnCount)
                        strPersonTeam = _personal.GetPersTeamName(intPersnCount).Split(Convert.ToChar(";"))
                        ' And binds tighter than Or here. Value 0 keeps active persons, 1 keeps
                        ' inactive ones and 2 keeps both. Any other value, including 3, leaves the
                        ' person unchecked and the row hidden.
                        If blnActivePerson And (intAllActive = 0 Or intAllActive = 2) Or Not blnActivePerson And (intAllActive = 1 Or intAllActive = 2) Then
                            ' Person entspricht dem Aktiv-Filter
                            If objSectionNames.Count > 0 Then
                                blnPersonChecked = objSectionNames.Contains(strPersonSection)
                                If Not blnPersonChecked Then
                                    For Each strPersonTeamPart In strPersonTeam
                                        blnPersonChecked = objSectionNames.Contains(strPersonTeamPart)
                                        If blnPersonChecked Then Exit For
                                    Next
                                End If
                            Else
                                blnPersonChecked = True
                            End If
                        Else
                            blnPersonChecked = False
                        End If
                        clbPersonal.SetItemChecked(intPersnCount, blnPersonChecked)
                        ' The list position doubles as the grid row index, which is why
                        ' LoadPersonal and ShowStatistik must list persons in the same order.
                        grdStatistic.Rows(intPersnCount).Visible = blnPersonChecked

                    Else
                        ' Anzeige aus dem Grid
                        If objAllPersectives.IndexOf(_personal.GetPersName(intPersnCount)) >= 0 Then
                            grdStatistic.Rows(intPersnCount).Visible = True
                        Else
                            grdStatistic.Rows(intPersnCount).Visible = False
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
    ''' Linear search over the "Name (Number)" text in column 0. It returns the first matching row
    ''' index, or -1 when nothing matches or the search throws.
    ''' </summary>
    Private Function GetIndexOfRow(ByVal person As String) As Integer
        Dim objRow As DataGridViewRow
        Dim personindex As Integer = -1

        Try
            For Each objRow In grdStatistic.Rows
                If objRow.Cells("colPersNameAndNumber").Value.ToString() = person Then
                    personindex = grdStatistic.Rows.IndexOf(objRow)
                    Exit For
                End If
            Next
        Catch ex As Exception
            HandleExeption(ex)
            personindex = -1
        Finally
            objRow = Nothing
        End Try

        Return personindex
    End Function

    ''' <summary>
    ''' Returns the index of the first column whose Name (an AbsenceID for columns 7 and up) equals
    ''' the argument, or -1.
    ''' </summary>
    Private Function GetIndexOfColumn(ByVal columnname As String) As Integer
        Dim col As DataGridViewColumn
        Dim columnindex As Integer = -1

        Try
            For Each col In grdStatistic.Columns
                If col.Name = columnname Then
                    columnindex = grdStatistic.Columns.IndexOf(col)
                    Exit For
                End If
            Next
        Catch ex As Exception
            HandleExeption(ex)
            columnindex = -1
        Finally
            col = Nothing
        End Try
        Return columnindex
    End Function

    ''' <summary>
    ''' Paired with RemoveCustomEventHandler. RemoveHandler for a delegate that is not attached does
    ''' nothing, so calling Remove before Add leaves each handler attached once.
    ''' </summary>
    Private Sub AddCustomEventHandler()
        AddHandler ctrlSplitStatistic.SplitterMoved, AddressOf ctrlSplitStatistic_SplitterMoved
        AddHandler ctrlSplitPersonal.SplitterMoved, AddressOf ctrlSplitPersonal_SplitterMoved
        AddHandler clbActive.SelectedValueChanged, AddressOf clbActive_SelectedValueChanged
        AddHandler clbPersonal.SelectedValueChanged, AddressOf clbPersonal_SelectedValueChanged
        AddHandler clbSection.SelectedValueChanged, AddressOf clbSection_SelectedValueChanged
    End Sub

    Private Sub RemoveCustomEventHandler()
        RemoveHandler ctrlSplitStatistic.SplitterMoved, AddressOf ctrlSplitStatistic_SplitterMoved
        RemoveHandler ctrlSplitPersonal.SplitterMoved, AddressOf ctrlSplitPersonal_SplitterMoved
        RemoveHandler clbActive.SelectedValueChanged, AddressOf clbActive_SelectedValueChanged
        RemoveHandler clbPersonal.SelectedValueChanged, AddressOf clbPersonal_SelectedValueChanged
        RemoveHandler clbSection.SelectedValueChanged, AddressOf clbSection_SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Stores the filter pane width measured from the right edge, which ShowFilter reuses. A
    ''' position of 0 is not stored.
    ''' </summary>
    Private Sub ctrlSplitStatistic_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ctrlSplitStatistic.SplitterPosition > 0 Then SplitterPosition_Calendar2Personal = ctrlSplitStatistic.Width - ctrlSplitStatistic.SplitterPosition
    End Sub

    Private Sub ctrlSplitPersonal_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ctrlSplitPersonal.SplitterPosition > 0 Then SplitterPosition_Personal2Section = ctrlSplitPersonal.SplitterPosition
    End Sub

    Private Sub ctrlSplitManagement_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctrlSplitManagement.SplitterMoved
        If ctrlSplitManagement.SplitterPosition > 0 Then SplitterPosition_Management2Calendar = ctrlSplitManagement.SplitterPosition
    End Sub

    ''' <summary>
    ''' The collapse button hides the filter pane instead of collapsing it, so the stored width
    ''' stays available to the next ShowFilter call.
    ''' </summary>
    Private Sub ctrlSplitStatistic_SplitGroupPanelCollapsing(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.SplitGroupPanelCollapsingEventArgs) Handles ctrlSplitStatistic.SplitGroupPanelCollapsing
        ctrlSplitStatistic.PanelVisibility = SplitPanelVisibility.Panel1
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Likewise hides the management pane (Panel1) rather than collapsing it.
    ''' </summary>
    Private Sub ctrlSplitManagement_SplitGroupPanelCollapsing(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.SplitGroupPanelCollapsingEventArgs) Handles ctrlSplitManagement.SplitGroupPanelCollapsing
        ctrlSplitManagement.PanelVisibility = SplitPanelVisibility.Panel2
        e.Cancel = True
    End Sub

    Private Sub ctrlSplitActive_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctrlSplitActive.SplitterMoved
        ctrlSplitActive.SplitterPosition = 60
    End Sub

    ''' <summary>
    ''' Adds a correction and redraws the list. The grid shows it after the next refresh.
    ''' </summary>
    Private Sub mnuKorrekturNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKorrekturNeu.Click
        _correction.AddItem()
        _correction.FillList(lbxCorretion)
    End Sub

    Private Sub mnuKorrekturBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKorrekturBearbeiten.Click
        _correction.EditItem(lbxCorretion.SelectedIndex, False)
        _correction.FillList(lbxCorretion)
    End Sub

    Private Sub mnuKorrekturLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKorrekturLöschen.Click
        ' Asks with the same text as the archive delete, defaulting to No. Any error in this
        ' handler is caught without a message.
        Try
            ' Möchten Sie den ausgewählten Eintrag wirklich löschen?
            If MessageBox.Show(objLang.garnovexAbsence.TXT0094, strMessagesBoxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                _correction.RemoveItem(lbxCorretion.SelectedIndex)
                _correction.FillList(lbxCorretion)
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every popup close, changed or not. The new start may pull the end date up, and the
    ''' statistic is then rebuilt. The loaded accounts file and _iscurrent stay as they were.
    ''' </summary>
    Private Sub dtmStartDateSelector_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles dtmStartDateSelector.Closed
        Try
            _startdate = dtmStartDateSelector.DateTime
            SetCurrentVisibility()
            lblStatisticPeriod.Text = _startdate & " - " & _enddate
            StatisticRefresh()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            _wait = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The end selector cannot go below the start because of the MinValue set in
    ''' SetCurrentVisibility, so the clamp there is only a second guard.
    ''' </summary>
    Private Sub dtmEndDateSelector_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles dtmEndDateSelector.Closed
        Try
            _enddate = dtmEndDateSelector.DateTime
            SetCurrentVisibility()
            lblStatisticPeriod.Text = _startdate & " - " & _enddate
            StatisticRefresh()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            _wait = Nothing
        End Try
    End Sub

    Private Sub grdStatistic_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdStatistic.CellBeginEdit
        Try
            ' Only working days, daily working time, annual holiday and previous-year remainder
            ' can be edited. Every other cell has its edit cancelled.
            If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4 Then
                _oldvalue = grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString

            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    Private Sub grdStatistic_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdStatistic.CellEndEdit
        Dim out As clsDateAndTime
        Dim value As String
        Try
            out = New clsDateAndTime
            If Not grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then
                value = grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
            Else
                value = String.Empty
            End If
            ' Each column has its own check and format. Invalid text restores the value saved at
            ' edit start. Taken holiday and totals are not recomputed until the next refresh.
            If e.ColumnIndex = 1 Then
                If out.IsValidWorkingDays(value, True) Then
                    grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = out.GetFormattedWorkingDays()
                Else
                    grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _oldvalue
                End If
            ElseIf e.ColumnIndex = 2 Then
                If out.IsValidWorkingTime(value, True) Then
                    grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = out.GetFormattedWorkingTime(value)
                Else
                    grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _oldvalue
                End If
            Else
                If out.IsValidValue(value, True) Then
                    grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = out.GetFormattedValue(value)
                Else
                    grdStatistic.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _oldvalue
                End If
            End If
            ' After every edit, valid or reverted, the whole grid is handed to _personalaccounts.
            _personalaccounts.SetCurrentData(grdStatistic)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    Private Sub grdStatistic_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdStatistic.CellPainting
        Try
            If Not e.Value Is Nothing Then
                ' Zero values are drawn in silver and values starting with "-" in red, in any
                ' column.
                If e.Value.ToString() = "+0d 0h 0m".ToString() Then
                    e.CellStyle.ForeColor = System.Drawing.Color.Silver
                ElseIf e.Value.ToString().StartsWith("-") Then
                    e.CellStyle.ForeColor = System.Drawing.Color.Red
                End If
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the stripes over all visible rows whenever a row is painted, so stripes follow
    ''' filtering. The first visible row is LemonChiffon, the next white, and so on.
    ''' </summary>
    Private Sub grdStatistic_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles grdStatistic.RowPostPaint
        Dim background As Boolean = False
        Dim objRow As DataGridViewRow
        Try
            For Each objRow In grdStatistic.Rows
                If objRow.Visible Then
                    If background Then
                        objRow.DefaultCellStyle.BackColor = System.Drawing.Color.White
                    Else
                        objRow.DefaultCellStyle.BackColor = System.Drawing.Color.LemonChiffon
                    End If
                    background = Not background
                End If
            Next
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Handlers are removed because the SetItemChecked calls below would otherwise fire this
    ''' handler again.
    ''' </summary>
    Private Sub clbActive_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RemoveCustomEventHandler()

            ' With nothing checked, index 2 (both active and inactive) is checked.
            ' SetFilterCheckstate then re-checks from ShowPersonalByType, so that check remains
            ' only if 2 is the stored value.
            If Me.clbActive.CheckedItems.Count = 0 Then
                Me.clbActive.SetItemChecked(2, True)
            End If
            ' A second check means the user picked another option. Only the selected item's key is
            ' kept and stored, so with 0 stored and 1 picked, 1 becomes the filter.
            If Me.clbActive.CheckedItems.Count > 1 Then
                Dim personview As KeyValuePair(Of Integer, String) = CType(Me.clbActive.SelectedItem, KeyValuePair(Of Integer, String))
                Dim filteroption As Integer = personview.Key
                Me.clbActive.SetItemChecked(0, False)
                Me.clbActive.SetItemChecked(1, False)
                Me.clbActive.SetItemChecked(2, False)
                Me.clbActive.SetItemChecked(3, False)
                Me.clbActive.SetItemChecked(filteroption, True)
                ShowPersonalByType = filteroption
            End If

            SetFilterCheckstate()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            AddCustomEventHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Shows exactly the grid rows whose person is checked, using each entry's Key as the row
    ''' index. Nothing is stored, so the next SetFilterCheckstate run recomputes visibility from the
    ''' other filters.
    ''' </summary>
    Private Sub clbPersonal_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim activeitems As System.Windows.Forms.CheckedListBox.CheckedItemCollection = CType(Me.clbPersonal.CheckedItems, System.Windows.Forms.CheckedListBox.CheckedItemCollection)
        Dim currentPerson As KeyValuePair(Of Integer, String)
        Dim actualPerson As KeyValuePair(Of Integer, String)
        Dim rowindex As Integer
        Dim personshow As Boolean

        Try
            ' alle angezeigten Item durchlaufen
            For Each tempPerson As KeyValuePair(Of Integer, String) In Me.clbPersonal.Items
                currentPerson = tempPerson
                rowindex = currentPerson.Key
                personshow = False
                ' Rows im Grid manipulieren
                For Each tempPersonActive As KeyValuePair(Of Integer, String) In activeitems
                    actualPerson = tempPersonActive
                    If currentPerson.Key = actualPerson.Key Then
                        ' Zeile anzeigen
                        personshow = True
                        Exit For
                    End If
                Next

                grdStatistic.Rows(rowindex).Visible = personshow
            Next
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Stores the checked section and team names joined by "|", or an empty string when none is
    ''' checked. Example: checked "X" and "Y" give "X|Y". The filters are then reapplied with
    ''' handlers detached.
    ''' </summary>
    Private Sub clbSection_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim obj_item As String
        Dim myitems As String = String.Empty

        Try
            RemoveCustomEventHandler()
            If Me.clbSection.CheckedItems.Count = 0 Then
                ShowPersonalBySection = String.Empty

            Else
                For Each obj_item In clbSection.CheckedItems
                    myitems &= obj_item & "|"
                Next
                ' Cuts the text at the last separator, removing the trailing "|".
                myitems = myitems.Substring(0, myitems.LastIndexOf("|"))
                ShowPersonalBySection = myitems

            End If

            SetFilterCheckstate()
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            AddCustomEventHandler()
        End Try
    End Sub

End Class
