''' <summary>
''' The add-in's settings, shown in Outlook's options (valroTra_PropertyPage) and in the dialog of the
''' ribbon group (frmValroTra_PropertyPage): the language, the licence file with its licence, the
''' module buttons to show and the FIPS switch. A change is saved at once; the language and the
''' buttons take effect when Outlook starts again.
''' </summary>
Public Class ucValroTra_PropertyPage

    Private objLang As clsLanguages = clsLanguages.LoadXML(Language)

    ''' <summary>
    ''' True while Load puts the stored values into the controls, so their change events write
    ''' nothing back.
    ''' </summary>
    Private _loading As Boolean = False

    Private Sub ucValroTra_PropertyPage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim objTooltip As ToolTip

        _loading = True
        Try
            grpSprache.Text = objLang.General.TXT0001
            lblSprache.Text = objLang.General.TXT0008
            grpLizenz.Text = objLang.General.TXT0002
            lblLizenzdatei.Text = objLang.General.TXT0009
            btnLizenzdatei.Text = objLang.General.TXT0011
            grpEinstellungen.Text = objLang.General.TXT0007

            objTooltip = New ToolTip
            objTooltip.ToolTipTitle = objLang.General.TXT0009
            objTooltip.ToolTipIcon = ToolTipIcon.Info
            objTooltip.SetToolTip(btnLizenzdatei, objLang.General.TXT0006)

            FillLanguageList(cboSprache)
            cboSprache.SelectedItem = Language

            txtLizenzdatei.Text = LicenseFile
            btnLizenzdatei.Enabled = AllowChangeLicenseFile
            If LicenseFile IsNot Nothing Then ucLizenz1.LoadLicense(LicenseFile)

            chkShowSMS.Checked = ShowButtonGarnovexSMS
            chkShowWorkflow.Checked = ShowButtonGarnovexWorkflow
            chkShowAbsence.Checked = ShowButtonGarnovexAbsence
            chkShowTimeCatcher.Checked = ShowButtonGarnovexTimeCatcher
            chkFips.Checked = IsFipsEncoded
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            _loading = False
        End Try
    End Sub

    Private Sub cboSprache_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSprache.SelectedIndexChanged
        If _loading OrElse cboSprache.SelectedItem Is Nothing Then Exit Sub
        Language = cboSprache.SelectedItem.ToString
        MessageBox.Show(objLang.General.TXT0004, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnLizenzdatei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLizenzdatei.Click
        Using dlg As New OpenFileDialog
            dlg.Title = objLang.General.TXT0009
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            LicenseFile = dlg.FileName
            txtLizenzdatei.Text = dlg.FileName
            ucLizenz1.LoadLicense(dlg.FileName)
        End Using
    End Sub

    Private Sub chkShowButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowSMS.CheckedChanged, chkShowWorkflow.CheckedChanged, chkShowAbsence.CheckedChanged, chkShowTimeCatcher.CheckedChanged
        If _loading Then Exit Sub
        ShowButtonGarnovexSMS = chkShowSMS.Checked
        ShowButtonGarnovexWorkflow = chkShowWorkflow.Checked
        ShowButtonGarnovexAbsence = chkShowAbsence.Checked
        ShowButtonGarnovexTimeCatcher = chkShowTimeCatcher.Checked
    End Sub

    ''' <summary>
    ''' The licence file is decrypted with clsCryptFIPS or clsCrypt by this switch, so it is read
    ''' again.
    ''' </summary>
    Private Sub chkFips_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFips.CheckedChanged
        If _loading Then Exit Sub
        IsFipsEncoded = chkFips.Checked
        If LicenseFile IsNot Nothing Then ucLizenz1.LoadLicense(LicenseFile)
    End Sub

End Class
