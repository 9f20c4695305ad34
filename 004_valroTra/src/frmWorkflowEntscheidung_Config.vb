' Configures the approval-decision workflow. On load it localizes the captions, attaches tooltips,
' copies the shared workflow settings into the controls and fills the appointment-action and
' e-mail-action grids. The save button writes the controls back into those settings and closes the
' form. Two weekday settings are stored inverted relative to their check boxes, and the marking
' choice travels as the number 0, 1 or 2. The browse buttons write a chosen path into the shared
' setting at once, before any save, and the action buttons work through two action objects that
' Load creates, so Load must have run first.
Imports ObroVik.MSO

Public Class frmWorkflowEntscheidung_Config
    ''' <summary>
    ''' Language object taken from the running add-in instance when the form is constructed; every
    ''' caption and tooltip text on this form is read from it.
    ''' </summary>
    Dim objLang As clsLanguages = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    ''' <summary>
    ''' Created in Load and used by the appointment add, edit and delete buttons; it stays Nothing
    ''' until Load has run.
    ''' </summary>
    Dim objApptActions As clsApptAction
    Dim objEMailActions As clsEmailAction

    Private Sub frmWorkflowEntscheidung_Config_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        '-Sprachanpassungen
        Me.Text = objLang.garnovexWorkflow.TXT0024 '"garnovexWorkflow - Konfiguration"

        ' Caption assignments only change displayed text; the values shown in the controls are set
        ' further down from the shared settings.
        grpEinstellungen.Text = objLang.garnovexWorkflow.TXT0029 '-Einstellungen
        chkMarkDecisonEmailAsImportant.Text = objLang.garnovexWorkflow.TXT0069 '-Entscheidung (EMail) als "Wichtig" kennzeichnen
        chkNoMoreDeciderOnRefusal.Text = objLang.garnovexWorkflow.TXT0070 '-Bei Ablehnung keine weiteren Entscheider zulassen

        grpMarkierung.Text = objLang.garnovexWorkflow.TXT0071 '-Markierung der entschiedenen Anträge
        optNichtMarkieren.Text = objLang.garnovexWorkflow.TXT0072 '-keine Markierung
        optErledigt.Text = objLang.garnovexWorkflow.TXT0073 '-als erledigt markieren
        optNachverfolgung.Text = objLang.garnovexWorkflow.TXT0074 '-für Nachverfolgung markieren

        grpAntragsarten.Text = objLang.garnovexWorkflow.TXT0033 '-Antragsarten
        grpAktionen.Text = objLang.garnovexWorkflow.TXT0025 '-Aktionen
        chkTermineEintragen.Text = objLang.garnovexWorkflow.TXT0075 '-bei Genehmigung einen Termin im Kalender eintragen
        chkEMailsVersenden.Text = objLang.garnovexWorkflow.TXT0076 '-bei Genehmigung eine EMail versenden
        btnSpeichern.Text = objLang.garnovexWorkflow.TXT0035 '-Konfiguration speichern

        grpFeiertage.Text = objLang.General.TXT0020 '-Feiertage
        chkSaturdayIsNotWorkDay.Text = objLang.General.TXT0021 '-Samstag ist kein Arbeitstag
        chkSundayIsNotWorkDay.Text = objLang.General.TXT0022 '-Sonntag ist kein Arbeitstag

        '------------------------------------------------------------------------------------------------------
        '- ToolTips
        '------------------------------------------------------------------------------------------------------
        Dim ttpMarkDecisonEmailAsImportant As New ToolTip()
        ' Each tooltip gets its own ToolTip component because title and icon belong to the
        ' component, not to the control; one shared component would show the last assigned title
        ' and icon on every control. This title joins two language entries with " + ".
        ttpMarkDecisonEmailAsImportant.ToolTipTitle = objLang.garnovexWorkflow.TXT0029 & " + " & objLang.garnovexWorkflow.TXT0077
        ttpMarkDecisonEmailAsImportant.ToolTipIcon = ToolTipIcon.Info
        ttpMarkDecisonEmailAsImportant.SetToolTip(picEinstellungen, objLang.garnovexWorkflow.TXT0078) ' "Markieren Sie die Entscheidung (EMail) als ""Wichtig"""

        Dim ttpKindsOfApplications As New ToolTip()
        ttpKindsOfApplications.ToolTipTitle = objLang.garnovexWorkflow.TXT0033 'Antragsarten"
        ttpKindsOfApplications.ToolTipIcon = ToolTipIcon.Info
        ttpKindsOfApplications.SetToolTip(picAntragsarten, objLang.garnovexWorkflow.TXT0038) ' "Pfadangabe zur Datei mit den Antragsarten"

        Dim ttpKindsOfApplications_FileBrowser As New ToolTip()
        ttpKindsOfApplications_FileBrowser.ToolTipTitle = objLang.garnovexWorkflow.TXT0039 'Explorer"
        ttpKindsOfApplications_FileBrowser.ToolTipIcon = ToolTipIcon.Info
        ttpKindsOfApplications_FileBrowser.SetToolTip(btnAntragsarten_FileBrowser, objLang.garnovexWorkflow.TXT0040) ' "Datei-Explorer öffnen"

        Dim ttpKindsOfApplications_EditFile As New ToolTip()
        ttpKindsOfApplications_EditFile.ToolTipTitle = objLang.garnovexWorkflow.TXT0041 'Datei bearbeiten"
        ttpKindsOfApplications_EditFile.ToolTipIcon = ToolTipIcon.Info
        ttpKindsOfApplications_EditFile.SetToolTip(btnAntragsarten_EditFile, objLang.garnovexWorkflow.TXT0042) ' "Datei bearbeiten"

        Dim ttpActions As New ToolTip()
        ttpActions.ToolTipTitle = objLang.garnovexWorkflow.TXT0025 '"Aktionen"
        ttpActions.ToolTipIcon = ToolTipIcon.Info
        ttpActions.SetToolTip(picAktionen, objLang.garnovexWorkflow.TXT0079) ' "Legen Sie fest, welche Aktion beim Entscheid ausgeführt werden sollen. Durch drücken auf die einzelnen Symbole gelangen Sie in einen zusätzlichen Auswahl-Dialog."

        Dim ttpApptAdd As New ToolTip()
        ttpApptAdd.ToolTipTitle = objLang.garnovexWorkflow.TXT0080
        ttpApptAdd.ToolTipIcon = ToolTipIcon.Info
        ttpApptAdd.SetToolTip(btnApptAdd, objLang.garnovexWorkflow.TXT0081) 'Terminaktion hinzufügen

        Dim ttpApptEdit As New ToolTip()
        ttpApptEdit.ToolTipTitle = objLang.garnovexWorkflow.TXT0082
        ttpApptEdit.ToolTipIcon = ToolTipIcon.Info
        ttpApptEdit.SetToolTip(btnApptEdit, objLang.garnovexWorkflow.TXT0083) 'Terminaktion bearbeiten

        Dim ttpApptDelete As New ToolTip()
        ttpApptDelete.ToolTipTitle = objLang.garnovexWorkflow.TXT0084
        ttpApptDelete.ToolTipIcon = ToolTipIcon.Info
        ttpApptDelete.SetToolTip(btnApptDelete, objLang.garnovexWorkflow.TXT0085) 'Terminaktion löschen

        Dim ttpEMailAdd As New ToolTip()
        ttpEMailAdd.ToolTipTitle = objLang.garnovexWorkflow.TXT0080
        ttpEMailAdd.ToolTipIcon = ToolTipIcon.Info
        ttpEMailAdd.SetToolTip(btnEMailAdd, objLang.garnovexWorkflow.TXT0086) 'E-Mail hinzufügen

        Dim ttpEMailEdit As New ToolTip()
        ttpEMailEdit.ToolTipTitle = objLang.garnovexWorkflow.TXT0082
        ttpEMailEdit.ToolTipIcon = ToolTipIcon.Info
        ttpEMailEdit.SetToolTip(btnEMailEdit, objLang.garnovexWorkflow.TXT0087) 'E-Mail bearbeiten

        Dim ttpEMailDelete As New ToolTip()
        ttpEMailDelete.ToolTipTitle = objLang.garnovexWorkflow.TXT0084
        ttpEMailDelete.ToolTipIcon = ToolTipIcon.Info
        ttpEMailDelete.SetToolTip(btnEMailDelete, objLang.garnovexWorkflow.TXT0088) 'EMail löschen

        Dim ttpHolidays As New ToolTip()
        ttpHolidays.ToolTipTitle = objLang.General.TXT0020 '"Feiertage"
        ttpHolidays.ToolTipIcon = ToolTipIcon.Info
        ttpHolidays.SetToolTip(picFeiertage, objLang.General.TXT0023) ' "Definieren Sie die Dateien mit den Feiertagen"

        Dim ttpHolidays_FileBrowser As New ToolTip()
        ttpHolidays_FileBrowser.ToolTipTitle = objLang.garnovexWorkflow.TXT0039 'Explorer"
        ttpHolidays_FileBrowser.ToolTipIcon = ToolTipIcon.Info
        ttpHolidays_FileBrowser.SetToolTip(btnFeiertage_FileBrowser, objLang.General.TXT0024) ' "Datei mit Feiertagen auswählen"

        Dim ttpHolidays_EditFile As New ToolTip()
        ttpHolidays_EditFile.ToolTipTitle = objLang.garnovexWorkflow.TXT0041 'Datei bearbeiten"
        ttpHolidays_EditFile.ToolTipIcon = ToolTipIcon.Info
        ttpHolidays_EditFile.SetToolTip(btnFeiertage_EditFile, objLang.General.TXT0025) ' "Datei bearbeiten"

        ' From here the current values of the shared settings are copied into the controls, so the
        ' form always opens showing the stored configuration.
        chkMarkDecisonEmailAsImportant.Checked = MarkDecisonEMailAsImportant
        chkNoMoreDeciderOnRefusal.Checked = NoMoreDeciderOnRefusal
        ' The stored number picks the radio button: 1 checks optErledigt, 2 checks
        ' optNachverfolgung, and any other value, such as 0 or 7, checks optNichtMarkieren. A
        ' stored 7 is therefore written back as 0 on save.
        Select Case DecidedApplicationFlag
            Case 1
                optErledigt.Checked = True
            Case 2
                optNachverfolgung.Checked = True
            Case Else
                optNichtMarkieren.Checked = True
        End Select

        txtKindsOfApplicationFile.Text = KindsOfApplicationFile
        chkTermineEintragen.Checked = AppointmentActionOnApproval
        chkEMailsVersenden.Checked = EMailActionOnApproval

        ' The Allow settings only decide whether the user may change these boxes; a disabled box
        ' still shows and saves the stored value.
        chkTermineEintragen.Enabled = AllowChangeStateAppointmentActionOnApproval
        chkEMailsVersenden.Enabled = AllowChangeStateEMailActionOnApproval

        ' Add, edit and delete of each action type are switched on or off together by a single
        ' setting.
        btnApptAdd.Enabled = AllowAddEditDeleteAppointmentAction
        btnApptEdit.Enabled = AllowAddEditDeleteAppointmentAction
        btnApptDelete.Enabled = AllowAddEditDeleteAppointmentAction
        btnEMailAdd.Enabled = AllowAddEditDeleteEMailAction
        btnEMailEdit.Enabled = AllowAddEditDeleteEMailAction
        btnEMailDelete.Enabled = AllowAddEditDeleteEMailAction

        'Feiertagsdateien abfüllen und -Checkboxen setzen
        txtHolidayFile.Text = HolidayListFile
        ' The boxes ask "is not a work day" while the settings store "is a work day", so the value
        ' is inverted: SaturdayIsWorkDay = False shows a checked box, and the save button inverts
        ' it back.
        chkSaturdayIsNotWorkDay.Checked = Not (SaturdayIsWorkDay)
        chkSundayIsNotWorkDay.Checked = Not (SundayIsWorkDay)

        'Aktionen abfüllen
        objApptActions = New clsApptAction
        ' Each action object fills its own grid; the grid rows carry an "ID" column that the edit
        ' and delete buttons read.
        objApptActions.FillDataGridView(grdTermine)

        objEMailActions = New clsEmailAction
        objEMailActions.FillDataGridView(grdEMails)

    End Sub

#Region "+ Button: Alles speichern"
    '#######################################################################################################
    '# Button: Alles speichern
    '#######################################################################################################
    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click

        ' Save copies the controls back into the shared settings in the same shape Load read them,
        ' then closes the form.
        MarkDecisonEMailAsImportant = chkMarkDecisonEmailAsImportant.Checked
        '12.02.2012
        NoMoreDeciderOnRefusal = chkNoMoreDeciderOnRefusal.Checked

        ' Maps the radio buttons back to 0, 1 or 2. Load always checks one of them, so in practice
        ' one branch runs; if none were checked the flag would keep its old value.
        If optNichtMarkieren.Checked Then
            DecidedApplicationFlag = 0
        ElseIf optErledigt.Checked Then
            DecidedApplicationFlag = 1
        ElseIf optNachverfolgung.Checked Then
            DecidedApplicationFlag = 2
        End If

        AppointmentActionOnApproval = chkTermineEintragen.Checked
        EMailActionOnApproval = chkEMailsVersenden.Checked

        ' The holiday path is taken from the text box here, while the application-kinds path is
        ' not saved in this method; only its browse button writes that setting.
        HolidayListFile = txtHolidayFile.Text
        ' Inverts the check boxes back into the work-day settings, mirroring Load.
        SaturdayIsWorkDay = Not (chkSaturdayIsNotWorkDay.Checked)
        SundayIsWorkDay = Not (chkSundayIsNotWorkDay.Checked)

        ' Closing without saving leaves the settings unchanged, except paths already written by
        ' the browse buttons.
        Me.Close()

    End Sub

#End Region

#Region "+ Button: FileBrowser - Antragsarten"
    '#######################################################################################################
    '# Button: FileBrowser - Antragsarten
    '#######################################################################################################
    Private Sub btnAntragsarten_FileBrowser_Click(sender As System.Object, e As System.EventArgs) Handles btnAntragsarten_FileBrowser.Click

        ' Declared outside the Try so the Finally block can release the reference.
        Dim dlgOpen As OpenFileDialog
        Try
            dlgOpen = New OpenFileDialog
            ' CheckFileExists makes the dialog reject names of files that don't exist, and the
            ' filter offers only .txt files.
            dlgOpen.CheckFileExists = True
            dlgOpen.Multiselect = False
            dlgOpen.Filter = "Textfile|*.txt"
            ' The dialog result is not checked; on Cancel FileName stays empty, so the length test
            ' below leaves the current path untouched.
            dlgOpen.ShowDialog()
            If dlgOpen.FileName.ToString.Length > 0 Then
                txtKindsOfApplicationFile.Text = dlgOpen.FileName
                ' The shared setting changes immediately, so the new path is kept even if the form
                ' is closed without pressing save.
                KindsOfApplicationFile = dlgOpen.FileName
            End If
        Catch ex As Exception
            ' Any exception from the dialog goes to the common handler instead of reaching the
            ' form.
            HandleExeption(ex)
        Finally
            dlgOpen = Nothing
        End Try

    End Sub
#End Region

#Region "+ Button: Antragsarten-Datei bearbeiten"
    '#######################################################################################################
    '# Button: Antragsarten-Datei bearbeiten
    '#######################################################################################################
    Private Sub btnAntragsarten_EditFile_Click(sender As System.Object, e As System.EventArgs) Handles btnAntragsarten_EditFile.Click

        Try
            ' Opens the path held in the setting, not the text box; because browsing updates both,
            ' they normally agree.
            Dim strFileName As String = KindsOfApplicationFile
            ' Process.Start with a file path opens it in the program associated with its file
            ' type; an empty or missing path throws and is passed to the handler.
            System.Diagnostics.Process.Start(strFileName)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try

    End Sub

#End Region

#Region "+ Button: Aktionen-Termin editieren/anpassen"
    '#######################################################################################################
    '# Button: Aktionen-Termin editieren/anpassen
    '#######################################################################################################
    Private Sub btnApptEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnApptEdit.Click
        Try

            ' Uses the "ID" cell of the first selected row. With no row selected, SelectedRows(0)
            ' throws, the empty Catch takes it, and the click does nothing.
            objApptActions.EditItem(grdTermine.SelectedRows(0).Cells("ID").Value.ToString)
            ' Update only repaints invalid areas of the grid; it does not reload rows from the
            ' action object.
            grdTermine.Update()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "+ Button: Aktionen-Termin anlegen"
    '#######################################################################################################
    '# Button: Aktionen-Termin anlegen
    '#######################################################################################################
    Private Sub btnApptAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnApptAdd.Click

        ' Unlike edit and delete, adding needs no selected row, so it runs outside a Try.
        objApptActions.AddItem()
        grdTermine.Update()

    End Sub

#End Region

#Region "+ Button: Aktionen-Termin löschen"
    '#######################################################################################################
    '# Button: Aktionen-Termin löschen
    '#######################################################################################################
    Private Sub btnApptDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnApptDelete.Click
        Try

            ' Deletion is keyed by the selected row's "ID" value as a string; with no selection
            ' the exception is caught and nothing is deleted.
            objApptActions.DeleteItem(grdTermine.SelectedRows(0).Cells("ID").Value.ToString)
            grdTermine.Update()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "+ Button: Aktionen-EMail editieren/anpassen"
    '#######################################################################################################
    '# Button: Aktionen-EMail editieren/anpassen
    '#######################################################################################################
    Private Sub btnEMailEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnEMailEdit.Click
        Try

            ' Same pattern as the appointment edit button, applied to the e-mail action grid and
            ' object.
            objEMailActions.EditItem(grdEMails.SelectedRows(0).Cells("ID").Value.ToString)
            grdEMails.Update()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "+ Button: Aktionen-EMail anlegen"
    '#######################################################################################################
    '# Button: Aktionen-EMail anlegen
    '#######################################################################################################
    Private Sub btnEMailAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnEMailAdd.Click

        ' Adds an e-mail action through the action object; no row selection is involved.
        objEMailActions.AddItem()
        grdEMails.Update()

    End Sub

#End Region

#Region "+ Button: Aktionen-EMail löschen"
    '#######################################################################################################
    '# Button: Aktionen-EMail löschen
    '#######################################################################################################
    Private Sub btnEMailDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnEMailDelete.Click
        Try

            ' Deletes the e-mail action whose "ID" matches the selected row; with no selection the
            ' click has no effect.
            objEMailActions.DeleteItem(grdEMails.SelectedRows(0).Cells("ID").Value.ToString)
            grdEMails.Update()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "+ Button: FileBrowser - Feiertage"
    '#######################################################################################################
    '# Button: FileBrowser - Feiertage
    '#######################################################################################################
    Private Sub btnFeiertage_FileBrowser_Click(sender As System.Object, e As System.EventArgs) Handles btnFeiertage_FileBrowser.Click

        ' Same dialog handling as the application-kinds browser, but the result goes to the
        ' holiday file text box and setting.
        Dim dlgOpen As OpenFileDialog
        Try
            dlgOpen = New OpenFileDialog
            dlgOpen.CheckFileExists = True
            dlgOpen.Multiselect = False
            dlgOpen.Filter = "Textfile|*.txt"
            dlgOpen.ShowDialog()

            ' An empty FileName, as after Cancel, keeps the previous holiday file.
            If dlgOpen.FileName.ToString.Length > 0 Then
                txtHolidayFile.Text = dlgOpen.FileName
                ' Written to the setting at once; the save button later writes the text box value,
                ' which at that point matches.
                HolidayListFile = dlgOpen.FileName
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            dlgOpen = Nothing
        End Try

    End Sub

#End Region

#Region "+ Button: Feiertage-Datei bearbeiten"
    '#######################################################################################################
    '# Button: Feiertage-Datei bearbeiten
    '#######################################################################################################
    Private Sub btnFeiertage_EditFile_Click(sender As System.Object, e As System.EventArgs) Handles btnFeiertage_EditFile.Click

        Try
            ' Opens the holiday file stored in the setting with its associated program.
            Dim strFileName As String = HolidayListFile
            System.Diagnostics.Process.Start(strFileName)
        Catch ex As Exception
            ' A missing file or empty path ends up here instead of surfacing as an unhandled
            ' error.
            HandleExeption(ex)
        Finally
        End Try

    End Sub

#End Region


End Class
