' Shows and edits the settings of the time-capture module: on Load it captions every control from
' the add-in's language object, then copies the current setting values into the controls. btnSave
' writes each control back into the same setting members and closes the form. btnTest puts the
' typed connection string into the shared setting before opening the SQL Server dialog and reads
' it back afterwards. Every checkbox and option handler calls SetConsistencyControls, which
' enables or disables the inputs that depend on that choice.
Imports ObroVik.MSO

Public Class frmTimeCatcher_Config

    ''' <summary>
    ''' Language object taken from the running add-in in Load; only Load reads captions from it.
    ''' </summary>
    Dim objLang As clsLanguages

    Private Sub frmTimeCatcher_Config_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' CType throws if the current add-in instance is not an OutlookAddIn; the Catch then
            ' skips every later step of Load, so neither the captions nor the stored settings
            ' reach the controls.
            objLang = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

            Me.Text = "garnovexTimeCatcher - " & objLang.garnovexTimeCatcher.TXT0014

            pagGeneral.Text = objLang.garnovexTimeCatcher.TXT0030
            pagTimesAndStatistic.Text = objLang.garnovexTimeCatcher.TXT0031

            grpDataAccess.Text = objLang.garnovexTimeCatcher.TXT0032
            grpDataStorage.Text = objLang.garnovexTimeCatcher.TXT0033
            grpResAndDesc.Text = objLang.garnovexTimeCatcher.TXT0034
            grpStatistic.Text = objLang.garnovexTimeCatcher.TXT0005
            grpTimes.Text = objLang.garnovexTimeCatcher.TXT0035
            grpUser.Text = objLang.garnovexTimeCatcher.TXT0036

            optXML.Text = objLang.garnovexTimeCatcher.TXT0037
            optSQL.Text = objLang.garnovexTimeCatcher.TXT0038
            lblConnectionString.Text = objLang.garnovexTimeCatcher.TXT0039

            btnTest.Text = objLang.garnovexTimeCatcher.TXT0040

            chkRes1.Text = objLang.garnovexTimeCatcher.TXT0041
            chkRes2_1.Text = objLang.garnovexTimeCatcher.TXT0042
            chkRes2_2.Text = objLang.garnovexTimeCatcher.TXT0043
            chkRes3_1.Text = objLang.garnovexTimeCatcher.TXT0044
            chkRes3_2.Text = objLang.garnovexTimeCatcher.TXT0045

            chkDesc1.Text = objLang.garnovexTimeCatcher.TXT0046
            chkDesc2.Text = objLang.garnovexTimeCatcher.TXT0047

            ' The caption templates hold a %1 placeholder that is filled with a user name, e.g. a
            ' template "Outlook user (%1)" becomes "Outlook user (Smith)".
            optOutlook.Text = objLang.garnovexTimeCatcher.TXT0048.Replace("%1", GetCurrentUserName)
            optWindows.Text = objLang.garnovexTimeCatcher.TXT0049.Replace("%1", Environment.UserName)

            optThis.Text = objLang.garnovexTimeCatcher.TXT0050

            chkShowOthersTimesAlso.Text = objLang.garnovexTimeCatcher.TXT0051
            chkEditOthersTimesAlso.Text = objLang.garnovexTimeCatcher.TXT0052
            chkOwnResourcesOnly.Text = objLang.garnovexTimeCatcher.TXT0053
            ' Both bound-resource checkboxes share template TXT0054; %1 takes the dependent
            ' resource's name and %2 the first one's. With Resource2_1_Name "Project" and
            ' Resource2_2_Name "Task", "%1 only within %2" reads "Task only within Project". The
            ' names come from the saved settings, so renaming a resource in its text box changes
            ' these captions only after the form is opened again.
            chkBoundResource2Only.Text = objLang.garnovexTimeCatcher.TXT0054.Replace("%1", Resource2_2_Name).Replace("%2", Resource2_1_Name)
            chkBoundResource3Only.Text = objLang.garnovexTimeCatcher.TXT0054.Replace("%1", Resource3_2_Name).Replace("%2", Resource3_1_Name)
            chkCopyWithNextTime.Text = objLang.garnovexTimeCatcher.TXT0055
            chkAutoSave.Text = objLang.garnovexTimeCatcher.TXT0056

            lblStatisticReportLayoutPath.Text = objLang.garnovexTimeCatcher.TXT0057
            lblStatisticReportExportPath.Text = objLang.garnovexTimeCatcher.TXT0058

            btnSave.Text = objLang.garnovexTimeCatcher.TXT0059

            ' Each info picture gets its own ToolTip so that each can carry its own title; the
            ' title repeats the caption of the group it explains.
            Dim toolTipInfo1 As New ToolTip
            toolTipInfo1.ToolTipTitle = objLang.garnovexTimeCatcher.TXT0033
            toolTipInfo1.ToolTipIcon = ToolTipIcon.Info
            toolTipInfo1.SetToolTip(picDataStorage, objLang.garnovexTimeCatcher.TXT0068)

            Dim toolTipInfo2 As New ToolTip
            toolTipInfo2.ToolTipTitle = objLang.garnovexTimeCatcher.TXT0034
            toolTipInfo2.ToolTipIcon = ToolTipIcon.Info
            toolTipInfo2.SetToolTip(picResAndDesc, objLang.garnovexTimeCatcher.TXT0069)

            Dim toolTipInfo3 As New ToolTip
            toolTipInfo3.ToolTipTitle = objLang.garnovexTimeCatcher.TXT0036 & " / " & objLang.garnovexTimeCatcher.TXT0032
            toolTipInfo3.ToolTipIcon = ToolTipIcon.Info
            toolTipInfo3.SetToolTip(picUserAndDataAccess, objLang.garnovexTimeCatcher.TXT0070)

            Dim toolTipInfo4 As New ToolTip
            toolTipInfo4.ToolTipTitle = objLang.garnovexTimeCatcher.TXT0035
            toolTipInfo4.ToolTipIcon = ToolTipIcon.Info
            toolTipInfo4.SetToolTip(picTimes, objLang.garnovexTimeCatcher.TXT0071)

            Dim toolTipInfo5 As New ToolTip
            toolTipInfo5.ToolTipTitle = objLang.garnovexTimeCatcher.TXT0005
            toolTipInfo5.ToolTipIcon = ToolTipIcon.Info
            toolTipInfo5.SetToolTip(picStatistic, objLang.garnovexTimeCatcher.TXT0072)

            ' If the stored value is neither "XML" nor "SQL", both options stay unchecked, and
            ' btnSave then leaves the stored value as it was.
            optXML.Checked = (DataStorage_garnovexTimeCatcher = "XML")
            optSQL.Checked = (DataStorage_garnovexTimeCatcher = "SQL")
            txtConnectionString.Text = SqlServerConnectionString

            chkRes1.Checked = Resource1_IsActive
            chkRes2_1.Checked = Resource2_1_IsActive
            chkRes2_2.Checked = Resource2_2_IsActive
            chkRes3_1.Checked = Resource3_1_IsActive
            chkRes3_2.Checked = Resource3_2_IsActive

            txtRes1.Text = Resource1_Name

            txtRes2_1.Text = Resource2_1_Name
            txtRes2_2.Text = Resource2_2_Name
            txtRes3_1.Text = Resource3_1_Name
            txtRes3_2.Text = Resource3_2_Name

            chkDesc1.Checked = Description1_IsActive
            chkDesc2.Checked = Description2_IsActive

            txtDesc1.Text = Description1_Name
            txtDesc2.Text = Description2_Name

            ' "OL" and "WIN" are reserved values for the two name sources; any other value,
            ' including an empty string, is taken as a typed user name and selects optThis.
            If CurrentUserNameOrSource = "OL" Then
                optOutlook.Checked = True
                txtThis.Text = String.Empty
            ElseIf CurrentUserNameOrSource = "WIN" Then
                optWindows.Checked = True
                txtThis.Text = String.Empty
            Else
                optThis.Checked = True
                txtThis.Text = CurrentUserNameOrSource
            End If

            chkShowOthersTimesAlso.Checked = ShowOthersTimesAlso
            chkEditOthersTimesAlso.Checked = EditOthersTimesAlso
            chkOwnResourcesOnly.Checked = OwnResourcesOnly
            chkBoundResource2Only.Checked = BoundResource2Only
            chkBoundResource3Only.Checked = BoundResource3Only
            chkCopyWithNextTime.Checked = CopyWithNextTime
            chkAutoSave.Checked = AutoSave

            txtStatisticReportPath.Text = StatisticReportLayoutPath
            txtStatisticReportExportPath.Text = StatisticReportExportPath

            ' Runs after all values are loaded so the enabled states match them; setting Checked
            ' above also raises the CheckedChanged handlers, which call it along the way.
            SetConsistencyControls()

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub


#Region "Click - Events"

    ''' <summary>
    ''' Writes every control back into its setting, then closes. Me.Close sits outside the Try, so
    ''' the form also closes when a write throws, with the settings before the failing step already
    ''' changed.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Try

            If optXML.Checked = True Then DataStorage_garnovexTimeCatcher = "XML"
            If optSQL.Checked = True Then DataStorage_garnovexTimeCatcher = "SQL"

            SqlServerConnectionString = txtConnectionString.Text

            Resource1_IsActive = chkRes1.Checked
            Resource2_1_IsActive = chkRes2_1.Checked
            Resource2_2_IsActive = chkRes2_2.Checked
            Resource3_1_IsActive = chkRes3_1.Checked
            Resource3_2_IsActive = chkRes3_2.Checked

            Resource1_Name = txtRes1.Text
            Resource2_1_Name = txtRes2_1.Text
            Resource2_2_Name = txtRes2_2.Text
            Resource3_1_Name = txtRes3_1.Text
            Resource3_2_Name = txtRes3_2.Text

            Description1_IsActive = chkDesc1.Checked
            Description2_IsActive = chkDesc2.Checked

            Description1_Name = txtDesc1.Text
            Description2_Name = txtDesc2.Text

            ' Reverses the mapping used in Load: optThis stores the typed text as it is (an empty
            ' box stores an empty string, which selects optThis again on the next load), and if no
            ' option is checked the source falls back to "OL".
            If optThis.Checked = True Then
                CurrentUserNameOrSource = txtThis.Text
            ElseIf optWindows.Checked = True Then
                CurrentUserNameOrSource = "WIN"
            Else
                CurrentUserNameOrSource = "OL"
            End If

            ShowOthersTimesAlso = chkShowOthersTimesAlso.Checked
            EditOthersTimesAlso = chkEditOthersTimesAlso.Checked
            OwnResourcesOnly = chkOwnResourcesOnly.Checked
            BoundResource2Only = chkBoundResource2Only.Checked
            BoundResource3Only = chkBoundResource3Only.Checked
            CopyWithNextTime = chkCopyWithNextTime.Checked
            AutoSave = chkAutoSave.Checked

            StatisticReportLayoutPath = txtStatisticReportPath.Text
            StatisticReportExportPath = txtStatisticReportExportPath.Text

        Catch ex As Exception
            HandleExeption(ex)
        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' The shared setting is written before the dialog opens so that the dialog starts from the
    ''' typed string, and read back afterwards so edits made there show in the box. The setting
    ''' keeps this value even if btnSave is never pressed.
    ''' </summary>
    Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        Try

            SqlServerConnectionString = txtConnectionString.Text

            ' The dialog is disposed when the Using block ends; its result is not checked, so the
            ' box always shows whatever the setting holds after the dialog closes.
            Using Settings As New frmSqlServer_Config(clsSqlServerTester.enuModul.garnovexTimeCatcher)
                Settings.ShowDialog()
            End Using

            txtConnectionString.Text = SqlServerConnectionString

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

#End Region

#Region "CheckChanged - Events"
    ''' <summary>
    ''' Every dependent handler in these regions recomputes the whole enabled state instead of only
    ''' the control it belongs to.
    ''' </summary>
    Private Sub chkShowOthersTimesAlso_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowOthersTimesAlso.CheckedChanged
        SetConsistencyControls()
    End Sub
    Private Sub optSQL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optSQL.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub optXML_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optXML.CheckedChanged
        SetConsistencyControls()
    End Sub

#Region "Ressourcen und Beschreibungen"
    Private Sub chkRes1_CheckedChanged(sender As Object, e As EventArgs) Handles chkRes1.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub chkRes2_1_CheckedChanged(sender As Object, e As EventArgs) Handles chkRes2_1.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub chkRes2_2_CheckedChanged(sender As Object, e As EventArgs) Handles chkRes2_2.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub chkRes3_1_CheckedChanged(sender As Object, e As EventArgs) Handles chkRes3_1.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub chkRes3_2_CheckedChanged(sender As Object, e As EventArgs) Handles chkRes3_2.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub chkDesc1_CheckedChanged(sender As Object, e As EventArgs) Handles chkDesc1.CheckedChanged
        SetConsistencyControls()
    End Sub

    Private Sub chkDesc2_CheckedChanged(sender As Object, e As EventArgs) Handles chkDesc2.CheckedChanged
        SetConsistencyControls()
    End Sub

#End Region

#End Region

#Region "User"
    ''' <summary>
    ''' The user options react to Click rather than CheckedChanged, so only the user's own selection
    ''' triggers the update; checks set in code do not.
    ''' </summary>
    Private Sub optOutlook_Click(sender As Object, e As EventArgs) Handles optOutlook.Click
        SetConsistencyControls()
    End Sub

    Private Sub optWindows_Click(sender As Object, e As EventArgs) Handles optWindows.Click
        SetConsistencyControls()
    End Sub

    Private Sub optThis_Click(sender As Object, e As EventArgs) Handles optThis.Click
        SetConsistencyControls()
        ' Focus moves to the name box, which SetConsistencyControls has just enabled, so the user
        ' can type at once.
        txtThis.Focus()
    End Sub

#End Region

    ''' <summary>
    ''' A cancelled dialog leaves the path box unchanged.
    ''' </summary>
    Private Sub btnSpeicherPfad1_Click(sender As Object, e As EventArgs) Handles btnSpeicherPfad1.Click
        'Ordnerdialog zum Durchsuchen des Dateisystems aufrufen
        If objFolderDialog.ShowDialog() = DialogResult.OK Then
            txtStatisticReportPath.Text = objFolderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Uses the same folder dialog instance as btnSpeicherPfad1 but fills the export path box
    ''' instead.
    ''' </summary>
    Private Sub btnSpeicherPfad2_Click(sender As Object, e As EventArgs) Handles btnSpeicherPfad2.Click
        'Ordnerdialog zum Durchsuchen des Dateisystems aufrufen
        If objFolderDialog.ShowDialog() = DialogResult.OK Then
            txtStatisticReportExportPath.Text = objFolderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Derives each dependent control's state from its controlling checkbox or option and changes
    ''' no settings; it only touches controls, so calling it again gives the same result.
    ''' </summary>
    Private Sub SetConsistencyControls()
        Try

            ' The connection string and its test button are only editable while SQL storage is
            ' chosen; XML storage does not use them.
            txtConnectionString.Enabled = optSQL.Checked
            btnTest.Enabled = optSQL.Checked

            ' Each name box is only editable while its resource or description is active; the text
            ' stays in the box and is still saved when inactive.
            txtRes1.Enabled = chkRes1.Checked
            txtRes2_1.Enabled = chkRes2_1.Checked
            txtRes2_2.Enabled = chkRes2_2.Checked
            txtRes3_1.Enabled = chkRes3_1.Checked
            txtRes3_2.Enabled = chkRes3_2.Checked

            txtDesc1.Enabled = chkDesc1.Checked
            txtDesc2.Enabled = chkDesc2.Checked

            chkEditOthersTimesAlso.Enabled = chkShowOthersTimesAlso.Checked
            ' Unchecking the show option also clears the edit option, so the edit setting can only
            ' be saved as True together with the show setting.
            If Not chkShowOthersTimesAlso.Checked Then
                chkEditOthersTimesAlso.Checked = False
            End If

            ' The free-text name is only editable for optThis; when disabled its text is kept on
            ' screen, and btnSave ignores it.
            If optOutlook.Checked = True Then
                txtThis.Enabled = False
            ElseIf optWindows.Checked = True Then
                txtThis.Enabled = False
            Else
                txtThis.Enabled = True
            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
End Class
