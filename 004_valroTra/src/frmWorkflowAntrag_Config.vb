''' <summary>
''' Lets the user view and change the workflow settings for applications: calendar actions, the
''' reminder interval, the file of application kinds, the holiday file with weekend rules, and
''' comment text templates. On load it first fills all captions and tooltips from the shared
''' language object, then copies each settings value into its control, and finally builds the text
''' template grid through a clsTextvorlage instance kept in objText. The save button writes the
''' controls back into the same settings properties and closes the form. The two browse buttons
''' store their chosen path in the settings at once. The template add, edit and delete buttons all
''' work through objText, so they depend on the load handler having run.
''' </summary>
Public Class frmWorkflowAntrag_Config

    ''' <summary>
    ''' Taken from the add-in's current instance when the form object is created, so that instance
    ''' must exist before the form is constructed; every caption and tooltip text below is read from
    ''' it.
    ''' </summary>
    Dim objLang As clsLanguages = DirectCast(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    '--- Klasse für die Handhabung der Textvorlagen ---
    Dim objText As clsTextvorlage

    Private Sub frmWorkflowAntrag_Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Tooltips für NICHT veränderliche Texte abholen
        '-----------------------------------------------
        Me.Text = objLang.garnovexWorkflow.TXT0024
        Me.grpAktionen.Text = objLang.garnovexWorkflow.TXT0025
        Me.chkCreateAppointmentInPrivateCalendar.Text = objLang.garnovexWorkflow.TXT0026
        Me.chkChangeAppointmentStateToBusy.Text = objLang.garnovexWorkflow.TXT0027
        Me.chkRemoveAppointmentFromPrivateCalendar.Text = objLang.garnovexWorkflow.TXT0028

        Me.grpEinstellungen.Text = objLang.garnovexWorkflow.TXT0029
        Me.chkMarkApplicationEmailAsImportant.Text = objLang.garnovexWorkflow.TXT0030
        Me.lblErinnerungNach.Text = objLang.garnovexWorkflow.TXT0031
        Me.lblWochentagen.Text = objLang.garnovexWorkflow.TXT0032

        Me.grpAntragsarten.Text = objLang.garnovexWorkflow.TXT0033

        Me.grpTextvorlage.Text = objLang.garnovexWorkflow.TXT0034
        Me.pagFuerAlle.Text = objLang.garnovexWorkflow.TXT0115
        Me.pagJeAntragsart.Text = objLang.garnovexWorkflow.TXT0116
        Me.btnSpeichern.Text = objLang.garnovexWorkflow.TXT0035

        Me.grpFeiertage.Text = objLang.General.TXT0020
        Me.chkSaturdayIsNotWorkDay.Text = objLang.General.TXT0021
        Me.chkSundayIsNotWorkDay.Text = objLang.General.TXT0022

        'Tooltips für ein paar Bilder einfügen
        '-------------------------------------
        Dim toolTip1_ As New ToolTip
        ' Each image or button gets its own ToolTip with the info icon, and its title reuses the
        ' heading of its group, so the browse and edit buttons of both file rows share the same
        ' two titles.
        toolTip1_.ToolTipTitle = objLang.garnovexWorkflow.TXT0025
        toolTip1_.ToolTipIcon = ToolTipIcon.Info
        toolTip1_.SetToolTip(Me.picAktionen, objLang.garnovexWorkflow.TXT0036)

        Dim toolTip2_ As New ToolTip
        toolTip2_.ToolTipTitle = objLang.garnovexWorkflow.TXT0029
        toolTip2_.ToolTipIcon = ToolTipIcon.Info
        toolTip2_.SetToolTip(Me.picEinstellungen, objLang.garnovexWorkflow.TXT0037)

        Dim toolTip3_ As New ToolTip
        toolTip3_.ToolTipTitle = objLang.garnovexWorkflow.TXT0033
        toolTip3_.ToolTipIcon = ToolTipIcon.Info
        toolTip3_.SetToolTip(Me.picAntragsarten, objLang.garnovexWorkflow.TXT0038)

        Dim toolTip4_ As New ToolTip
        toolTip4_.ToolTipTitle = objLang.garnovexWorkflow.TXT0039
        toolTip4_.ToolTipIcon = ToolTipIcon.Info
        toolTip4_.SetToolTip(Me.btnAntragsarten_FileBrowser, objLang.garnovexWorkflow.TXT0040)

        Dim toolTip5_ As New ToolTip
        toolTip5_.ToolTipTitle = objLang.garnovexWorkflow.TXT0041
        toolTip5_.ToolTipIcon = ToolTipIcon.Info
        toolTip5_.SetToolTip(Me.btnAntragsarten_EditFile, objLang.garnovexWorkflow.TXT0042)

        Dim toolTip13_ As New ToolTip
        toolTip13_.ToolTipTitle = objLang.garnovexWorkflow.TXT0034
        toolTip13_.ToolTipIcon = ToolTipIcon.Info
        toolTip13_.SetToolTip(Me.picTextvorlage, objLang.garnovexWorkflow.TXT0043)

        Dim toolTip7_ As New ToolTip
        toolTip7_.ToolTipTitle = objLang.General.TXT0020
        toolTip7_.ToolTipIcon = ToolTipIcon.Info
        toolTip7_.SetToolTip(Me.picFeiertage, objLang.General.TXT0023)

        Dim toolTip8_ As New ToolTip
        toolTip8_.ToolTipTitle = objLang.garnovexWorkflow.TXT0039
        toolTip8_.ToolTipIcon = ToolTipIcon.Info
        toolTip8_.SetToolTip(Me.btnFeiertage_FileBrowser, objLang.General.TXT0024)

        Dim toolTip9_ As New ToolTip
        toolTip9_.ToolTipTitle = objLang.garnovexWorkflow.TXT0041
        toolTip9_.ToolTipIcon = ToolTipIcon.Info
        toolTip9_.SetToolTip(Me.btnFeiertage_EditFile, objLang.General.TXT0025)

        Dim toolTip14_ As New ToolTip
        toolTip14_.ToolTipTitle = objLang.garnovexWorkflow.TXT0034
        toolTip14_.ToolTipIcon = ToolTipIcon.Info
        toolTip14_.SetToolTip(Me.btnTextvorlageAdd, objLang.garnovexWorkflow.TXT0117)

        Dim toolTip15_ As New ToolTip
        toolTip15_.ToolTipTitle = objLang.garnovexWorkflow.TXT0034
        toolTip15_.ToolTipIcon = ToolTipIcon.Info
        toolTip15_.SetToolTip(Me.btnTextvorlageDelete, objLang.garnovexWorkflow.TXT0118)

        Dim toolTip16_ As New ToolTip
        toolTip16_.ToolTipTitle = objLang.garnovexWorkflow.TXT0034
        toolTip16_.ToolTipIcon = ToolTipIcon.Info
        toolTip16_.SetToolTip(Me.btnTextvorlageEdit, objLang.garnovexWorkflow.TXT0119)

        'Werte aus settings.ini nehmen und in Steuerelemente schreiben
        '-------------------------------------------------------------
        chkCreateAppointmentInPrivateCalendar.Checked = CreateAppointmentInPrivateCalendar()
        ' Setting Checked above may already have run the CheckedChanged handler; this block
        ' applies the same enable rule again and, only in the checked case, loads the stored
        ' values of the two dependent boxes.
        If chkCreateAppointmentInPrivateCalendar.Checked = True Then
            chkChangeAppointmentStateToBusy.Enabled = True
            chkRemoveAppointmentFromPrivateCalendar.Enabled = True
            chkChangeAppointmentStateToBusy.Checked = ChangeAppointmentStateToBusy()
            chkRemoveAppointmentFromPrivateCalendar.Checked = modSettings.RemoveAppointmentFromPrivateCalendar()
        Else
            ' With calendar entries switched off, the two follow-up actions are shown cleared and
            ' greyed out whatever the settings hold, so a later save writes False for both.
            chkChangeAppointmentStateToBusy.Checked = False
            chkRemoveAppointmentFromPrivateCalendar.Checked = False
            chkChangeAppointmentStateToBusy.Enabled = False
            chkRemoveAppointmentFromPrivateCalendar.Enabled = False
        End If

        chkMarkApplicationEmailAsImportant.Checked = MarkApplicationEMailAsImportant()
        txtRememberAfterXDays.Text = RememberAfterXDays.ToString
        txtKindsOfApplicationFile.Text = KindsOfApplicationFile()

        txtHolidayFile.Text = HolidayListFile()
        ' The checkboxes ask whether the day is not a work day, so the stored value is inverted:
        ' SaturdayIsWorkDay = True shows an unchecked box, and the save handler inverts it back to
        ' True.
        chkSaturdayIsNotWorkDay.Checked = Not (SaturdayIsWorkDay)
        chkSundayIsNotWorkDay.Checked = Not (SundayIsWorkDay)

        'TEXTVORLAGE FÜR ALLE
        txtCommenttextTemplate.Text = CommenttextTemplate()

        ' objText is created here, and the template button handlers call into it without checking
        ' for Nothing, so this must run before they are used.
        objText = New clsTextvorlage
        'klasse clsTextvorlage füllt DataGrid(VIEW)
        Call objText.FillDataGridView(Me.grdTextTemplate)

    End Sub

    ''' <summary>
    ''' Nothing is written until the reminder days parse; only then are all values stored together
    ''' and the form closed.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        'Alle Werte aus Dialog holen und in settings.ini schreiben
        '---------------------------------------------------------
        Dim days As Integer
        Try
            ' Text such as "abc" makes CInt throw; the error is reported, the box gets the focus
            ' and the method leaves before any setting changes. A decimal entry is rounded by CInt
            ' rather than rejected.
            days = CInt(txtRememberAfterXDays.Text)
        Catch ex As Exception
            HandleExeption(ex)
            txtRememberAfterXDays.Focus()
            Exit Sub
        End Try
        ' The two dependent flags are stored as displayed; when the first box is unchecked they
        ' are already False because the CheckedChanged handler cleared them.
        CreateAppointmentInPrivateCalendar = chkCreateAppointmentInPrivateCalendar.Checked
        ChangeAppointmentStateToBusy = chkChangeAppointmentStateToBusy.Checked
        modSettings.RemoveAppointmentFromPrivateCalendar = chkRemoveAppointmentFromPrivateCalendar.Checked
        MarkApplicationEMailAsImportant = chkMarkApplicationEmailAsImportant.Checked
        RememberAfterXDays = days
        KindsOfApplicationFile = txtKindsOfApplicationFile.Text

        HolidayListFile = txtHolidayFile.Text
        SaturdayIsWorkDay = Not (chkSaturdayIsNotWorkDay.Checked)
        SundayIsWorkDay = Not (chkSundayIsNotWorkDay.Checked)

        'TEXTVORLAGE FÜR ALLE
        CommenttextTemplate = txtCommenttextTemplate.Text

        ' The form closes only on this path, so a parse failure keeps the dialog open with the
        ' entered values intact.
        Me.Close()
    End Sub

    Private Sub btnAntragsarten_FileBrowser_Click(sender As Object, e As EventArgs) Handles btnAntragsarten_FileBrowser.Click
        Try
            Dim fnd As New OpenFileDialog
            fnd.CheckFileExists = True
            fnd.Multiselect = False
            fnd.Filter = "Textfile|*.txt"
            ' The dialog result is not checked; after a cancel FileName stays empty, so the length
            ' test below is what skips the update.
            fnd.ShowDialog()
            If fnd.FileName.ToString.Length > 0 Then
                txtKindsOfApplicationFile.Text = fnd.FileName
                ' The path goes into the setting immediately, so it takes effect even if the form
                ' is later closed without pressing save.
                KindsOfApplicationFile = fnd.FileName
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    Private Sub btnAntragsarten_EditFile_Click(sender As Object, e As EventArgs) Handles btnAntragsarten_EditFile.Click
        Try
            ' The path comes from the setting, not the text box, so a path typed by hand is opened
            ' only after saving, while a browsed file opens at once because browsing already
            ' stored it. Any error from Process.Start is passed to HandleExeption.
            Dim pfad As String = KindsOfApplicationFile()
            System.Diagnostics.Process.Start(pfad)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the two follow-up actions tied to the first: unchecking clears and disables them,
    ''' while checking only re-enables them and leaves them unchecked, so the user has to tick them
    ''' again.
    ''' </summary>
    Private Sub chkCreateAppointmentInPrivateCalendar_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateAppointmentInPrivateCalendar.CheckedChanged
        If chkCreateAppointmentInPrivateCalendar.Checked = True Then
            chkChangeAppointmentStateToBusy.Enabled = True
            chkRemoveAppointmentFromPrivateCalendar.Enabled = True
        Else
            chkChangeAppointmentStateToBusy.Checked = False
            chkRemoveAppointmentFromPrivateCalendar.Checked = False
            chkChangeAppointmentStateToBusy.Enabled = False
            chkRemoveAppointmentFromPrivateCalendar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the application-kinds browser: an empty FileName after cancel skips the update,
    ''' and a chosen file is stored in the setting right away, not only on save.
    ''' </summary>
    Private Sub btnFeiertage_FileBrowser_Click(sender As Object, e As EventArgs) Handles btnFeiertage_FileBrowser.Click
        Try
            Dim fnd As New OpenFileDialog
            fnd.CheckFileExists = True
            fnd.Multiselect = False
            fnd.Filter = "Textfile|*.txt"
            fnd.ShowDialog()
            If fnd.FileName.ToString.Length > 0 Then
                txtHolidayFile.Text = fnd.FileName
                HolidayListFile = fnd.FileName
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    Private Sub btnFeiertage_EditFile_Click(sender As Object, e As EventArgs) Handles btnFeiertage_EditFile.Click
        'Holiday Datei bearbeiten
        '------------------------
        Try
            ' Like the application-kinds edit button, this opens the stored setting value rather
            ' than the text box contents.
            Dim pfad As String = HolidayListFile()
            System.Diagnostics.Process.Start(pfad)

        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    ''' <summary> Konfiguration Textvorlage löschen </summary>
    Private Sub btnTextvorlageDelete_Click(sender As Object, e As EventArgs) Handles btnTextvorlageDelete.Click
        Try
            ' With no row selected SelectedRows(0) throws, and an ID cell whose value is Nothing
            ' makes ToString fail; both end in HandleExeption. Only the first selected row is used
            ' even when several are selected.
            Call objText.DeleteItem(Me.grdTextTemplate.SelectedRows(0).Cells("ID").Value.ToString)
            ' Update only repaints invalidated parts of the grid; it does not reload any rows by
            ' itself.
            Me.grdTextTemplate.Update()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary> Konfiguration Textvorlage hinzufügen </summary>
    Private Sub btnTextvorlageAdd_Click(sender As Object, e As EventArgs) Handles btnTextvorlageAdd.Click
        ' Unlike edit and delete there is no Try here, so an exception from AddItem is not passed
        ' to HandleExeption.
        Call objText.AddItem()
        Me.grdTextTemplate.Update()
    End Sub

    ''' <summary> Konfiguration Textvorlage editieren </summary>
    Private Sub btnTextvorlageEdit_Click(sender As Object, e As EventArgs) Handles btnTextvorlageEdit.Click
        Try
            ' Same selection rules as delete: the ID of the first selected row is passed on, and a
            ' missing selection or a Nothing ID value ends in HandleExeption.
            Call objText.EditItem(Me.grdTextTemplate.SelectedRows(0).Cells("ID").Value.ToString)
            Me.grdTextTemplate.Update()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary> Welches Tab für Textvorlage wurde ausgewählt </summary>
    Private Sub tabTextvorlage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabTextvorlage.SelectedIndexChanged
        'anzeigen wenn TAB für Textvorlage JEANTRAG
        '-----------------------------------------
        Me.btnTextvorlageAdd.Visible = (Me.tabTextvorlage.SelectedTab.Name = "pagJeAntragsart")
        ' The test compares the selected tab's Name with a literal, so renaming that page in the
        ' designer would hide the three buttons on every tab.
        Me.btnTextvorlageDelete.Visible = (Me.tabTextvorlage.SelectedTab.Name = "pagJeAntragsart")
        Me.btnTextvorlageEdit.Visible = (Me.tabTextvorlage.SelectedTab.Name = "pagJeAntragsart")
    End Sub

End Class
