''' <summary>
''' Lets the user edit the absence module's settings, its personnel list and its absence
''' definitions. On load it sets every caption and tooltip from the add-in's language object, copies
''' the module settings into the controls, and fills the two grids through a clsPersonal and a
''' clsAbsenceDesignAndConfig instance. Most values go back to the settings only when Save is
''' pressed, which also passes each grid's current sort to its data object and closes the form. The
''' storage option buttons, the workflow-file and workflow-appointment checkboxes, the file and
''' folder browsers and the connection test write their settings at once, so those changes stay even
''' if the form is closed without saving.
''' </summary>
Public Class frmAbsence_Config

#Region "Declarations"
    ''' <summary>
    ''' Set in Load from the running add-in instance; every caption and tooltip is read from it.
    ''' </summary>
    Dim objLang As clsLanguages
    ''' <summary>
    ''' Created in Load; the person buttons and Save use it, so they depend on Load having run
    ''' first.
    ''' </summary>
    Dim objPersonal As clsPersonal
    ''' <summary>
    ''' Replaced with a new instance each time the definition grid is refilled (Load, workflow-file
    ''' checkbox, refresh), so edits and the sort on Save go to the latest instance.
    ''' </summary>
    Dim objAbsenceDaC As clsAbsenceDesignAndConfig
#End Region

#Region "Form Handlers"
    ''' <summary>
    ''' Order matters: texts first, then values, then the grid windows are created, and only then
    ''' are the grids filled.
    ''' </summary>
    Private Sub frmAbsence_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' CType throws an InvalidCastException if the current add-in instance is not an
        ' OutlookAddIn, and the form then stops loading here.
        objLang = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        Me.Text = objLang.garnovexAbsence.TXT0027
        pagPersonnel.Text = objLang.garnovexAbsence.TXT0028
        pagAbsence.Text = objLang.garnovexAbsence.TXT0034
        pagGeneral.Text = objLang.garnovexAbsence.TXT0035
        grpPersonal.Text = objLang.garnovexAbsence.TXT0036
        btnSpeichern.Text = objLang.garnovexAbsence.TXT0029
        grpAbwesenheitenDatei.Text = objLang.garnovexAbsence.TXT0037
        grpAbwesenheitenDefinition.Text = objLang.garnovexAbsence.TXT0038
        chkUseGarnovexWorkflowFile.Text = objLang.garnovexAbsence.TXT0039
        grpAnzeigeEinstellungen.Text = objLang.garnovexAbsence.TXT0046
        lblOnStartViewPersons.Text = objLang.garnovexAbsence.TXT0047
        lblOnStartViewDaysBeforeToday.Text = objLang.garnovexAbsence.TXT0048
        lblDaysToScroll.Text = objLang.garnovexAbsence.TXT0049
        chkCalcUntilEndOfYear.Text = objLang.garnovexAbsence.TXT0050
        chkShowAndProcessGarnovexWorkflowAppointments.Text = objLang.garnovexAbsence.TXT0051
        lblSpeicherPfad.Text = objLang.garnovexAbsence.TXT0052
        grpFeiertage.Text = objLang.General.TXT0020
        chkSaturdayIsNotWorkDay.Text = objLang.General.TXT0021
        chkSundayIsNotWorkDay.Text = objLang.General.TXT0022
        grpDataStorage.Text = objLang.garnovexAbsence.TXT0122
        optOL.Text = objLang.garnovexAbsence.TXT0123
        optSQL.Text = objLang.garnovexAbsence.TXT0124
        lblConnectionString.Text = objLang.garnovexAbsence.TXT0125
        btnTest.Text = objLang.garnovexAbsence.TXT0126

        ' Each control gets its own ToolTip because a ToolTip has one title for all the controls
        ' it serves, and the titles differ from group to group.
        Dim objToolTip0 As New ToolTip
        objToolTip0.ToolTipTitle = objLang.garnovexAbsence.TXT0036
        objToolTip0.ToolTipIcon = ToolTipIcon.Info
        objToolTip0.SetToolTip(picPersonal, objLang.garnovexAbsence.TXT0033)

        Dim objToolTip1 As New ToolTip
        objToolTip1.ToolTipTitle = objLang.garnovexAbsence.TXT0036
        objToolTip1.ToolTipIcon = ToolTipIcon.Info
        objToolTip1.SetToolTip(btnPersDelete, objLang.garnovexAbsence.TXT0030)

        Dim objToolTip2 As New ToolTip
        objToolTip2.ToolTipTitle = objLang.garnovexAbsence.TXT0036
        objToolTip2.ToolTipIcon = ToolTipIcon.Info
        objToolTip2.SetToolTip(btnPersAdd, objLang.garnovexAbsence.TXT0031)

        Dim objToolTip3 As New ToolTip
        objToolTip3.ToolTipTitle = objLang.garnovexAbsence.TXT0036
        objToolTip3.ToolTipIcon = ToolTipIcon.Info
        objToolTip3.SetToolTip(btnPersEdit, objLang.garnovexAbsence.TXT0032)

        Dim objToolTip4 As New ToolTip
        objToolTip4.ToolTipTitle = objLang.garnovexAbsence.TXT0037
        objToolTip4.ToolTipIcon = ToolTipIcon.Info
        objToolTip4.SetToolTip(btnAbwesenheiten_FileBrowser, objLang.garnovexAbsence.TXT0040)

        Dim objToolTip5 As New ToolTip
        objToolTip5.ToolTipTitle = objLang.garnovexAbsence.TXT0037
        objToolTip5.ToolTipIcon = ToolTipIcon.Info
        objToolTip5.SetToolTip(btnAbwesenheiten_EditFile, objLang.garnovexAbsence.TXT0041)

        Dim objToolTip6 As New ToolTip
        objToolTip6.ToolTipTitle = objLang.garnovexAbsence.TXT0037
        objToolTip6.ToolTipIcon = ToolTipIcon.Info
        objToolTip6.SetToolTip(picAbwesenheitenDatei, objLang.garnovexAbsence.TXT0042)

        Dim objToolTip7 As New ToolTip
        objToolTip7.ToolTipTitle = objLang.garnovexAbsence.TXT0038
        objToolTip7.ToolTipIcon = ToolTipIcon.Info
        objToolTip7.SetToolTip(btnAbsenceRefresh, objLang.garnovexAbsence.TXT0043)

        Dim objToolTip8 As New ToolTip
        objToolTip8.ToolTipTitle = objLang.garnovexAbsence.TXT0038
        objToolTip8.ToolTipIcon = ToolTipIcon.Info
        objToolTip8.SetToolTip(btnAbsenceEdit, objLang.garnovexAbsence.TXT0044)

        Dim objToolTip9 As New ToolTip
        objToolTip9.ToolTipTitle = objLang.garnovexAbsence.TXT0038
        objToolTip9.ToolTipIcon = ToolTipIcon.Info
        objToolTip9.SetToolTip(picAbwesenheitenDefinition, objLang.garnovexAbsence.TXT0045)

        Dim objToolTip11 As New ToolTip
        objToolTip11.ToolTipTitle = objLang.garnovexAbsence.TXT0055
        objToolTip11.ToolTipIcon = ToolTipIcon.Info
        objToolTip11.SetToolTip(btnSpeicherPfad, objLang.garnovexAbsence.TXT0053)

        Dim objToolTip12 As New ToolTip
        objToolTip12.ToolTipTitle = objLang.garnovexAbsence.TXT0046
        objToolTip12.ToolTipIcon = ToolTipIcon.Info
        objToolTip12.SetToolTip(picAnzeigeEinstellungen, objLang.garnovexAbsence.TXT0054)

        Dim objToolTip13 As New ToolTip
        objToolTip13.ToolTipTitle = objLang.garnovexAbsence.TXT0122
        objToolTip13.ToolTipIcon = ToolTipIcon.Info
        objToolTip13.SetToolTip(picDataStorage, objLang.garnovexAbsence.TXT0127)

        Dim objToolTip14 As New ToolTip
        objToolTip14.ToolTipTitle = objLang.General.TXT0020
        objToolTip14.ToolTipIcon = ToolTipIcon.Info
        objToolTip14.SetToolTip(picFeiertage, objLang.General.TXT0023)

        Dim objToolTip15 As New ToolTip
        objToolTip15.ToolTipTitle = objLang.garnovexWorkflow.TXT0039
        objToolTip15.ToolTipIcon = ToolTipIcon.Info
        objToolTip15.SetToolTip(btnFeiertage_FileBrowser, objLang.General.TXT0024)

        Dim objToolTip16 As New ToolTip
        objToolTip16.ToolTipTitle = objLang.garnovexWorkflow.TXT0041
        objToolTip16.ToolTipIcon = ToolTipIcon.Info
        objToolTip16.SetToolTip(btnFeiertage_EditFile, objLang.General.TXT0025)

        ' Setting Checked raises CheckedChanged when the value changes, which runs
        ' SetConsistencyControls, enables or disables the connection controls and writes the
        ' storage setting again.
        optOL.Checked = (DataStorage_garnovexAbsence = "OL")
        optSQL.Checked = (DataStorage_garnovexAbsence = "SQL")

        txtConnectionString.Text = SqlServerConnectionString

        ' If this changes the checkbox, its CheckedChanged handler already swaps the file text and
        ' fills the definition grid once before the fill at the end of Load.
        chkUseGarnovexWorkflowFile.Checked = UseGarnovexWorkflowFile
        If chkUseGarnovexWorkflowFile.Checked Then
            txtKindsOfAbsenceFile.Text = KindsOfApplicationFile
        Else
            txtKindsOfAbsenceFile.Text = KindsOfAbsenceFile
        End If

        ' NumericUpDown.Value throws if a stored number lies outside the control's Minimum to
        ' Maximum range.
        udOnStartViewPersons.Value = CInt(OnStartViewPersons)
        udOnStartViewDaysBeforeToday.Value = CInt(OnStartViewDaysBeforeToday)
        udDaysToScroll.Value = CInt(DaysToScroll)
        chkCalcUntilEndOfYear.Checked = CalcUntilEndOfYear
        chkShowAndProcessGarnovexWorkflowAppointments.Checked = ShowAndProcessGarnovexWorkflowAppointments
        txtSpeicherpfad.Text = PersonalAccountsDataPath
        txtHolidayFile.Text = HolidayListFile
        ' The checkboxes show the inverse of the stored flags: ticked means the day is not a work
        ' day.
        chkSaturdayIsNotWorkDay.Checked = Not SaturdayIsWorkDay
        chkSundayIsNotWorkDay.Checked = Not SundayIsWorkDay

        ' Mono builds a bound grid's columns anew when its window is made (here when its tab first
        ' shows), which drops the column settings below; so the windows are made first.
        Dim gridHandles As IntPtr() = {grdPersonal.Handle, grdAbwesenheitenDefinition.Handle}

        objPersonal = New clsPersonal
        With objPersonal
            .FillDataGridView(grdPersonal)
        End With

        objAbsenceDaC = New clsAbsenceDesignAndConfig
        With objAbsenceDaC
            .FillDataGridView(grdAbwesenheitenDefinition)
        End With

    End Sub

    ''' <summary>
    ''' Writes the remaining control values back to the settings; the data path and the
    ''' workflow-appointment flag are not set here because their handlers already wrote them.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

        ' If neither option is checked, the storage setting keeps its previous value.
        If optOL.Checked Then DataStorage_garnovexAbsence = "OL"
        If optSQL.Checked Then DataStorage_garnovexAbsence = "SQL"
        SqlServerConnectionString = txtConnectionString.Text
        UseGarnovexWorkflowFile = chkUseGarnovexWorkflowFile.Checked

        ' The text box holds whichever file the checkbox selects, so only that one setting is
        ' overwritten and the other keeps its value.
        If chkUseGarnovexWorkflowFile.Checked Then
            KindsOfApplicationFile = txtKindsOfAbsenceFile.Text
        Else
            KindsOfAbsenceFile = txtKindsOfAbsenceFile.Text
        End If

        ' Value is a Decimal; CInt rounds it to the nearest integer, with halves going to the even
        ' number.
        OnStartViewPersons = CInt(udOnStartViewPersons.Value)

        OnStartViewDaysBeforeToday = CInt(udOnStartViewDaysBeforeToday.Value)
        DaysToScroll = CInt(udDaysToScroll.Value)
        CalcUntilEndOfYear = chkCalcUntilEndOfYear.Checked
        HolidayListFile = txtHolidayFile.Text
        SaturdayIsWorkDay = Not chkSaturdayIsNotWorkDay.Checked
        SundayIsWorkDay = Not chkSundayIsNotWorkDay.Checked

        ' SortOrder.ToString gives the enum name, e.g. a grid sorted descending by a column named
        ' Name calls SortDataTable("Name", "Descending").
        If grdPersonal.SortOrder <> SortOrder.None Then

            objPersonal.SortDataTable(grdPersonal.SortedColumn.Name, grdPersonal.SortOrder.ToString)

        End If

        If grdAbwesenheitenDefinition.SortOrder <> SortOrder.None Then

            objAbsenceDaC.SortDataTable(grdAbwesenheitenDefinition.SortedColumn.Name, grdAbwesenheitenDefinition.SortOrder.ToString)

        End If

        ' No DialogResult is set; closing only ends the form, and the settings written above stay
        ' in place.
        Me.Close()

    End Sub

    ''' <summary>
    ''' The text box value is pushed into the setting first so the test dialog sees it, and whatever
    ''' the dialog leaves in the setting is read back into the text box afterwards.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Try
            modSettings.SqlServerConnectionString = txtConnectionString.Text
            Dim objSqlServer_Config As New frmSqlServer_Config(clsSqlServerTester.enuModul.garnovexAbsence)
            objSqlServer_Config.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            objSqlServer_Config.Dispose()

            txtConnectionString.Text = modSettings.SqlServerConnectionString

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' SelectedRows(0) throws when no row is selected; the empty Catch ignores that and any error
    ''' from DeleteItem, so the click then does nothing visible.
    ''' </summary>
    Private Sub btnPersDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPersDelete.Click
        Try

            objPersonal.DeleteItem(CInt(grdPersonal.SelectedRows(0).Cells("ID").Value))
            ' Update only paints regions already marked invalid; it does not reload data into the
            ' grid.
            grdPersonal.Update()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other person buttons, this has no Try, so an error from AddItem reaches the
    ''' caller.
    ''' </summary>
    Private Sub btnPersAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPersAdd.Click
        objPersonal.AddItem()
        grdPersonal.Update()
    End Sub

    Private Sub btnPersEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPersEdit.Click

        Try
            ' Needs a selected row and a column named ID; any failure is ignored just as in
            ' delete.
            objPersonal.EditItem(CInt(grdPersonal.SelectedRows(0).Cells("ID").Value))
            grdPersonal.Update()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The dialog result is not checked; a new dialog's FileName stays empty on cancel, so the
    ''' length test is what detects a cancel.
    ''' </summary>
    Private Sub btnAbwesenheiten_FileBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbwesenheiten_FileBrowser.Click

        Dim objOpenFileDialog2 As OpenFileDialog
        Try
            objOpenFileDialog2 = New OpenFileDialog
            objOpenFileDialog2.CheckFileExists = True
            objOpenFileDialog2.Multiselect = False
            objOpenFileDialog2.Filter = "Textfile|*.txt"
            objOpenFileDialog2.ShowDialog()

            If objOpenFileDialog2.FileName.ToString.Length > 0 Then
                ' The path goes both into the text box and straight into the matching setting, so
                ' it is kept even without Save.
                txtKindsOfAbsenceFile.Text = objOpenFileDialog2.FileName
                If chkUseGarnovexWorkflowFile.Checked Then
                    KindsOfApplicationFile = objOpenFileDialog2.FileName
                Else
                    KindsOfAbsenceFile = objOpenFileDialog2.FileName
                End If
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objOpenFileDialog2 = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens the file named in the setting, not in the text box; a path typed in but not yet saved
    ''' is not opened, while a browsed one is.
    ''' </summary>
    Private Sub btnAbwesenheiten_EditFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbwesenheiten_EditFile.Click
        Try
            Dim strFile As String

            If UseGarnovexWorkflowFile Then
                strFile = KindsOfApplicationFile
            Else
                strFile = KindsOfAbsenceFile
            End If

            ' Starting a document path opens it with the program Windows associates with its type;
            ' an empty or missing path throws and is passed to the handler.
            System.Diagnostics.Process.Start(strFile)
        Catch ex As Exception
            HandleExeption(ex)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Writes the flag at once, shows the matching file path and builds a fresh definition object
    ''' so the grid is refilled after the change.
    ''' </summary>
    Private Sub chkUseGarnovexWorkflowFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseGarnovexWorkflowFile.CheckedChanged

        UseGarnovexWorkflowFile = chkUseGarnovexWorkflowFile.Checked
        If UseGarnovexWorkflowFile Then
            txtKindsOfAbsenceFile.Text = KindsOfApplicationFile
        Else
            txtKindsOfAbsenceFile.Text = KindsOfAbsenceFile
        End If

        objAbsenceDaC = New clsAbsenceDesignAndConfig
        With objAbsenceDaC
            .FillDataGridView(grdAbwesenheitenDefinition)
        End With

    End Sub

    Private Sub btnAbsenceEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbsenceEdit.Click

        Try

            ' AbsenceID is passed as text, unlike the integer ID used for persons.
            objAbsenceDaC.EditItem(grdAbwesenheitenDefinition.SelectedRows(0).Cells("AbsenceID").Value.ToString())
            grdAbwesenheitenDefinition.Update()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Dropping the old instance means later edits and the sort on Save use the refilled data.
    ''' </summary>
    Private Sub btnAbsenceRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbsenceRefresh.Click

        objAbsenceDaC = New clsAbsenceDesignAndConfig
        With objAbsenceDaC
            .FillDataGridView(grdAbwesenheitenDefinition)
        End With

    End Sub

    ''' <summary>
    ''' Row index -1 is the header, so only data cells of column 1 are drawn here; the rest use
    ''' default painting.
    ''' </summary>
    Private Sub grdAbwesenheitenDefinition_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdAbwesenheitenDefinition.CellPainting
        '-      Die Zellen der Abwesenheits-Spalte werden selbst gezeichnet,
        '-      damit die Farben nicht von der Selektion betroffen sind.

        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            ' Rectangle is a structure, so this is a copy and the Inflate below does not change
            ' e.CellBounds.
            Dim rctZelle As Rectangle = e.CellBounds

            'Zelle weiß zeichnen.
            e.Graphics.FillRectangle(Brushes.White, rctZelle)

            'Die Informationen gehören in den Datensatz-Bereich, Spalte 6, 7, 8 und 9
            Dim clrFarbeInSpalte As Color = Color.FromArgb(CInt(grdAbwesenheitenDefinition.Rows(e.RowIndex).Cells(6).Value))
            ' Cells 6 to 8 hold packed ARGB integers; for example -16777216 (&HFF000000) gives
            ' opaque black.
            Dim clrSchriftFarbe As Color = Color.FromArgb(CInt(grdAbwesenheitenDefinition.Rows(e.RowIndex).Cells(7).Value))
            ' Cell 9 holds the corner rounding, passed to DrawRoundRectangle as a Single.
            Dim clrRahmenFarbe As Color = Color.FromArgb(CInt(grdAbwesenheitenDefinition.Rows(e.RowIndex).Cells(8).Value))
            ' Shrinking by 2 on each side turns a 100 by 20 cell into a 96 by 16 box starting 2
            ' pixels in.
            Dim intRundung As Integer = CInt(grdAbwesenheitenDefinition.Rows(e.RowIndex).Cells(9).Value)

            'Inflate sorgt für den zusätzlichen Rand rundum, der bei der
            'normalen Darstellung immer von selbst vorhanden ist.
            rctZelle.Inflate(-2, -2)

            'Schönes 'Kasterl' malen.
            DrawRoundRectangle(e.Graphics, clrFarbeInSpalte, clrRahmenFarbe, CSng(intRundung), rctZelle, 5)

            'Schriftfarbe setzen, auch für die Selektion
            grdAbwesenheitenDefinition.Rows(e.RowIndex).Cells(1).Style.ForeColor = clrSchriftFarbe
            ' Setting the selection colour to the same value keeps the text colour when the row is
            ' selected; PaintContent below uses this style.
            grdAbwesenheitenDefinition.Rows(e.RowIndex).Cells(1).Style.SelectionForeColor = clrSchriftFarbe

            'Inhalt malen.
            e.PaintContent(rctZelle)

            'Malen ist fertig.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Written straight to the setting, so it takes effect without Save.
    ''' </summary>
    Private Sub chkShowAndProcessGarnovexWorkflowAppointments_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowAndProcessGarnovexWorkflowAppointments.CheckedChanged
        ShowAndProcessGarnovexWorkflowAppointments = chkShowAndProcessGarnovexWorkflowAppointments.Checked
    End Sub

    ''' <summary>
    ''' Only an OK result changes the path, and it is stored at once as well as shown.
    ''' </summary>
    Private Sub btnSpeicherPfad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeicherPfad.Click
        If objFolderDialog.ShowDialog() = DialogResult.OK Then
            PersonalAccountsDataPath = objFolderDialog.SelectedPath
            txtSpeicherpfad.Text = PersonalAccountsDataPath
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the absence-file browser: an empty FileName means cancel, otherwise text box
    ''' and setting are both updated at once.
    ''' </summary>
    Private Sub btnFeiertage_FileBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFeiertage_FileBrowser.Click

        Dim objOpenFileDialog2 As OpenFileDialog
        Try
            objOpenFileDialog2 = New OpenFileDialog
            objOpenFileDialog2.CheckFileExists = True
            objOpenFileDialog2.Multiselect = False
            objOpenFileDialog2.Filter = "Textfile|*.txt"
            objOpenFileDialog2.ShowDialog()

            If objOpenFileDialog2.FileName.ToString.Length > 0 Then
                txtHolidayFile.Text = objOpenFileDialog2.FileName
                HolidayListFile = objOpenFileDialog2.FileName
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objOpenFileDialog2 = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens the stored holiday file, not the text box value, with its associated program.
    ''' </summary>
    Private Sub btnFeiertage_EditFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFeiertage_EditFile.Click
        Try
            Dim strFile As String = HolidayListFile
            System.Diagnostics.Process.Start(strFile)
        Catch ex As Exception
            HandleExeption(ex)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Switching options raises CheckedChanged on both buttons, so SetConsistencyControls runs
    ''' twice and ends in the same state.
    ''' </summary>
    Private Sub optOL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOL.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub optSQL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSQL.CheckedChanged
        SetConsistencyControls()
    End Sub

    ''' <summary>
    ''' Anything other than SQL checked, including both options unchecked, disables the connection
    ''' controls and stores "OL"; the setting is written at once, without Save.
    ''' </summary>
    Private Sub SetConsistencyControls()

        Try
            If optSQL.Checked Then

                txtConnectionString.Enabled = True
                btnTest.Enabled = True

                modSettings.DataStorage_garnovexAbsence = "SQL"

            Else

                txtConnectionString.Enabled = False
                btnTest.Enabled = False

                modSettings.DataStorage_garnovexAbsence = "OL"

            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

#End Region

End Class
