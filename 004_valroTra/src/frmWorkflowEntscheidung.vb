''' <summary>
''' Shows a workflow application to the current decider, records an approve or refuse decision with
''' a note and an optional next decider, and mails the workflow data onward. Load takes the shared
''' workflow object from the add-in instance and fills the views. The option buttons, the
''' next-decider checkbox and the picker button keep objNextDecider and the enabled states in step.
''' The send handler checks the input, writes the decision into the last recipient entry, appends
''' any chosen next decider, attaches the workflow file and sends it through Outlook with a
''' Redemption safe mail item. After a successful send, blnEnableButton becomes false, so focusing
''' the note field disables the send button.
''' </summary>
Public Class frmWorkflowEntscheidung

    ''' <summary>
    ''' Taken from the add-in instance when the form is constructed, so Load and every handler use
    ''' the same language object.
    ''' </summary>
    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    Private objWrkFlData As clsWorkflow
    ''' <summary>
    ''' Set only by restoring the saved setting in Load or by the address-book picker. Any change of
    ''' the next-decider checkbox resets it to Nothing.
    ''' </summary>
    Private objNextDecider As clsWorkflow.clsEmpfänger = Nothing
    ''' <summary>
    ''' Remembers which entry an earlier send attempt appended to objWrkFlData.Empfänger, so a
    ''' repeated attempt removes it first instead of adding the next decider twice.
    ''' </summary>
    Private objAppendedDecider As clsWorkflow.clsEmpfänger = Nothing

    ''' <summary>
    ''' Guard shared by both option handlers; it stops the opposite button's handler from acting
    ''' while one handler is flipping it.
    ''' </summary>
    Private blnHandleChangeCheckState As Boolean = True
    ''' <summary>
    ''' Read by txtBemerkung_GotFocus; it stays true until a send completes.
    ''' </summary>
    Private blnEnableButton As Boolean = True

    ''' <summary>
    ''' Runs once when the form opens. It fills the data boxes, restores the last next-decider
    ''' choice, applies the permission settings, then sets every caption and tooltip from objLang.
    ''' </summary>
    Private Sub frmWorkflowEntscheidung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Daten übertragen
        objWrkFlData = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objWrkFlData

        ' -- Ansicht definieren --

        ' Antragsdaten
        txtAntragsdaten.Text = modHelperFunctions.GetApplicationData(objWrkFlData, objLang, False)

        ' bisherige Entscheider
        txtBisherigeEntscheider.Text = modHelperFunctions.GetPreviousDecider(objWrkFlData, objLang)
        ' The previous deciders and their notes share one text box, separated by a line break.
        txtBisherigeEntscheider.Text &= vbNewLine
        txtBisherigeEntscheider.Text &= modHelperFunctions.GetDeciderNotes(objWrkFlData, objLang)

        ' weiterer Entscheider
        chkWeitererEntscheider.Checked = modSettings.LastNextDecider
        ' This runs after Checked is set, because setting Checked raises CheckedChanged, which
        ' clears objNextDecider. A missing or empty saved name skips it.
        If Not String.IsNullOrEmpty(modSettings.LastNextDeciderName) Then
            objNextDecider = New clsWorkflow.clsEmpfänger(modSettings.LastNextDeciderName, modSettings.LastNextDeciderEMail)
            txtNächsterEntscheider.Text = objNextDecider.Name & " (" & objNextDecider.EMail & ")"
        End If

        ' Buttons, Checkboxen, usw.
        btnKonfiguration.Enabled = modSettings.AllowEditDeciderConfiguration
        ' The checkbox, the text box and the picker button share one permission, so a user who may
        ' not edit the next decider cannot change any of the three.
        chkWeitererEntscheider.Enabled = modSettings.AllowEditNextDecider
        txtNächsterEntscheider.Enabled = modSettings.AllowEditNextDecider
        btnNächsterEntscheider.Enabled = modSettings.AllowEditNextDecider

        ' -- Sprache --

        Text = objLang.garnovexWorkflow.TXT0053

        lblAntragsdaten.Text = objLang.garnovexWorkflow.TXT0054
        lblBisherigeEntscheider.Text = objLang.garnovexWorkflow.TXT0055
        lblEntscheidung.Text = objLang.garnovexWorkflow.TXT0056

        optGenehmigt.Text = objLang.garnovexWorkflow.TXT0057
        optAbgelehnt.Text = objLang.garnovexWorkflow.TXT0058
        lblBemerkung.Text = objLang.garnovexWorkflow.TXT0010

        chkWeitererEntscheider.Text = objLang.garnovexWorkflow.TXT0059
        btnKonfiguration.Text = objLang.garnovexWorkflow.TXT0012
        btnEntscheidungSenden.Text = objLang.garnovexWorkflow.TXT0060

        ' Tooltips
        Dim tltAntragsdaten As New ToolTip
        tltAntragsdaten.ToolTipTitle = objLang.garnovexWorkflow.TXT0054
        tltAntragsdaten.ToolTipIcon = ToolTipIcon.Info
        tltAntragsdaten.SetToolTip(picAntragsdaten, objLang.garnovexWorkflow.TXT0061)

        Dim tltBisherigeEntscheider As New ToolTip
        tltBisherigeEntscheider.ToolTipTitle = objLang.garnovexWorkflow.TXT0055
        tltBisherigeEntscheider.ToolTipIcon = ToolTipIcon.Info
        tltBisherigeEntscheider.SetToolTip(picBisherigeEntscheider, objLang.garnovexWorkflow.TXT0062)

        Dim tltBemerkung As New ToolTip
        tltBemerkung.ToolTipTitle = objLang.garnovexWorkflow.TXT0056 & " + " & objLang.garnovexWorkflow.TXT0010
        tltBemerkung.ToolTipIcon = ToolTipIcon.Info
        tltBemerkung.SetToolTip(picBemerkung, objLang.garnovexWorkflow.TXT0063)

        Dim tltNächsterEntscheider As New ToolTip
        tltNächsterEntscheider.ToolTipTitle = objLang.garnovexWorkflow.TXT0059
        tltNächsterEntscheider.ToolTipIcon = ToolTipIcon.Info
        tltNächsterEntscheider.SetToolTip(picNächsterEntscheider, objLang.garnovexWorkflow.TXT0064)

        Dim tltbtnNächsterEntscheider As New ToolTip
        tltbtnNächsterEntscheider.ToolTipTitle = objLang.garnovexWorkflow.TXT0020
        tltbtnNächsterEntscheider.ToolTipIcon = ToolTipIcon.Info
        tltbtnNächsterEntscheider.SetToolTip(btnNächsterEntscheider, objLang.garnovexWorkflow.TXT0021)

    End Sub

#Region "Ansicht"

    ' immer im Fenster zentrieren
    Private Sub frmWorkflowEntscheidung_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centres the panel on the outer form size. For example, a form height of 600 and a panel
        ' height of 500 give Top = 50.
        panEingabe.Top = CInt((Me.Height - panEingabe.Height) / 2)
        panEingabe.Left = CInt((Me.Width - panEingabe.Width) / 2)
    End Sub


    ' abgerundete Ecken
    Private Sub panEingabe_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panEingabe.Paint

        Dim BackgroundColor As Color
        Dim BorderColor As Color
        Dim rec As Rectangle
        Dim pen As Pen

        ' oberes/mittleres Panel

        BackgroundColor = Color.FromArgb(227, 239, 255)
        BorderColor = Color.FromArgb(128, 128, 255)

        ' The upper shape covers the whole panel with a 1-pixel margin on every side.
        rec = New Rectangle(1, 1, panEingabe.Width - 2, panEingabe.Height - 2)
        modHelperFunctions.DrawRoundRectangle(e.Graphics, BackgroundColor, BorderColor, 1, rec, 5)

        ' unteres Panel

        BackgroundColor = Color.FromArgb(224, 224, 224)
        BorderColor = Color.FromArgb(128, 128, 255)

        ' The lower shape starts at y = 410 and ends at the same bottom edge as the upper one (1 +
        ' Height - 411 = Height - 1), so it covers the upper shape's lower part.
        rec = New Rectangle(1, 410, panEingabe.Width - 2, panEingabe.Height - 411)
        modHelperFunctions.DrawRoundRectangle(e.Graphics, BackgroundColor, BorderColor, 1, rec, 5)

        pen = New Pen(Color.FromArgb(128, 128, 255), 1)
        ' Separator across the panel at y = 340, inset 10 pixels left and 11 right. The pen is
        ' disposed straight after use because each repaint creates a new one.
        e.Graphics.DrawLine(pen, 10, 340, panEingabe.Width - 11, 340)
        pen.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Opens the configuration dialog modally and then reapplies its settings to the controls, but
    ''' only while "refused" is selected.
    ''' </summary>
    Private Sub btnKonfiguration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKonfiguration.Click

        ' Einstellungen
        Dim objFrm As New frmWorkflowEntscheidung_Config
        objFrm.ShowDialog(Me)
        objFrm.Dispose()
        objFrm = Nothing

        ' haben sich die Einstellung geändert?

        If optAbgelehnt.Checked Then

            ' When refusals may not be forwarded, the next decider is switched off and cleared.
            ' Setting Checked to False also raises chkWeitererEntscheider_CheckedChanged, which
            ' clears the same state.
            If modSettings.NoMoreDeciderOnRefusal Then

                btnNächsterEntscheider.Enabled = False
                chkWeitererEntscheider.Enabled = False
                chkWeitererEntscheider.Checked = False
                txtNächsterEntscheider.Text = Nothing
                objNextDecider = Nothing

            Else

                ' Only the checkbox is re-enabled here. The picker button follows the checkbox
                ' through its CheckedChanged handler.
                chkWeitererEntscheider.Enabled = modSettings.AllowEditNextDecider

            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends the decision. Every step after the checks changes objWrkFlData in place, and any
    ''' exception is passed to HandleExeption.
    ''' </summary>
    Private Sub btnEntscheidungSenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEntscheidungSenden.Click

        Dim appOutlook As Microsoft.Office.Interop.Outlook.Application = Nothing
        Dim itmBericht As Microsoft.Office.Interop.Outlook.MailItem = Nothing
        Dim itmEmpfohlen As Microsoft.Office.Interop.Outlook.MailItem = Nothing
        Dim uprKennzeichen As Microsoft.Office.Interop.Outlook.UserProperty = Nothing
        Dim mailRedemption As Global.Redemption.SafeMailItem = Nothing

        Dim integer_count As Integer
        Dim intEntscheidung As Integer
        Dim strRecipientEMail As String = "workflow.gateway@mailservice.example"
        Dim strSubject As String = GetLicenseKey()
        Dim strBody As String = "Die Daten werden verschlüsselt übertragen" & vbNewLine & vbNewLine & "The data will sent encrypted."

        Try

            ' PRÜFFUNGEN

            ' Entscheider vorhanden?

            If chkWeitererEntscheider.Checked And objNextDecider Is Nothing Then

                ' Stops the send when "next decider" is ticked but nobody was picked, before any
                ' setting is saved or any data is changed.
                MessageBox.Show(objLang.garnovexWorkflow.TXT0065, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            End If

            ' Einstellungen für Entscheider merken

            LastNextDecider = chkWeitererEntscheider.Checked
            ' Saves an empty name when nobody is picked, so the next Load skips restoring a
            ' decider.
            If objNextDecider Is Nothing Then

                LastNextDeciderName = String.Empty
                LastNextDeciderEMail = String.Empty

            Else

                LastNextDeciderName = objNextDecider.Name
                LastNextDeciderEMail = objNextDecider.EMail

            End If

            ' Entscheidung ermitteln

            If optAbgelehnt.Checked Then

                ' Decision codes: 1 = approved and forwarded, 2 = approved and final, 3 = refused
                ' and forwarded, 4 = refused and final.
                If chkWeitererEntscheider.Checked Then
                    intEntscheidung = 3
                Else
                    intEntscheidung = 4
                End If

            Else

                If chkWeitererEntscheider.Checked Then
                    intEntscheidung = 1
                Else
                    intEntscheidung = 2
                End If

            End If

            ' Objekt "clsWorkflow" bestücken

            If objAppendedDecider IsNot Nothing Then
                ' Undoes the append from an earlier attempt on this form, so the last entry is
                ' again the current decider's own entry.
                objWrkFlData.Empfänger.Remove(objAppendedDecider)
                objAppendedDecider = Nothing
            End If

            ' The last entry in Empfänger is taken to be the current decider's slot. An empty list
            ' gives index -1, which throws and ends in the Catch block.
            integer_count = objWrkFlData.Empfänger.Count - 1

            ' Overwrites that slot with the signed-in user's identity, so the record shows who
            ' actually decided.
            objWrkFlData.Empfänger(integer_count).Name = GetCurrentUserName()
            objWrkFlData.Empfänger(integer_count).EMail = GetCurrentUserEMail()
            objWrkFlData.Empfänger(integer_count).EntscheidungID = intEntscheidung
            objWrkFlData.Empfänger(integer_count).EntscheidungDatum = Date.Now
            objWrkFlData.Empfänger(integer_count).Bemerkung = txtBemerkung.Text.Trim

            ' A decider can still be set while the box is unticked only if the box was never
            ' changed after Load, so both conditions are checked.
            If objNextDecider IsNot Nothing Then
                If chkWeitererEntscheider.Checked Then

                    objNextDecider.Erinnerung = modSettings.RememberAfterXDays
                    objWrkFlData.Empfänger.Add(objNextDecider)
                    objAppendedDecider = objNextDecider

                End If
            End If

            ' Lizenz vorhanden?

            Dim objLicense As New clsLizenz(modSettings.LicenseFile)

            objLicense.Load()

            ' This check runs after objWrkFlData has been changed, so an exit here leaves the
            ' appended decider in place. objAppendedDecider lets the next attempt remove it.
            If objLicense.garnovexWorkflow_IsLicensed = False Then
                If IsExpired() = True Then

                    MessageBox.Show(objLang.garnovexWorkflow.TXT0128, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub

                End If
            End If

            ' Final decisions (2 and 4) go back to the original sender, and forwarded ones (1 and
            ' 3) go to the next decider. Because intEntscheidung is always 1 to 4, one branch
            ' always replaces the initial recipient and subject.
            If intEntscheidung = 2 Or intEntscheidung = 4 Then
                strRecipientEMail = objWrkFlData.AbsenderEMail
                strSubject = "garnovexWorkflow - Entscheidung / garnovexWorkflow - Decision"
            ElseIf intEntscheidung = 1 Or intEntscheidung = 3 Then
                strRecipientEMail = objNextDecider.EMail
                strSubject = "garnovexWorkflow - Antrag / garnovexWorkflow - Application"
            End If

            If intEntscheidung = 2 Or intEntscheidung = 4 Then
                strBody = modSettings.EMailNoteDecision
                ' A configured note text takes priority. Only a missing or empty setting falls
                ' back to the built-in bilingual text.
                If strBody Is Nothing OrElse strBody.Length = 0 Then
                    strBody = "Sie haben eine garnovexWorkflow-Entscheidung erhalten." & vbNewLine & "Um diese Entscheidung anzusehen, markieren sie diese EMail" & vbNewLine & "und klicken mit der Maus auf den garnovexWorkflow-Button in der Menüleiste." & vbNewLine & "Die Daten werden verschlüsselt übertragen." & vbNewLine & vbNewLine & vbNewLine & "You have obtaind a garnovexWorkflow-decision." & vbNewLine & "For read the decision, select this email" & vbNewLine & "and set a mouseclick on the garnovexWorkflow-button finding in the menubar." & vbNewLine & "The data will sent encrypted."
                End If
            ElseIf intEntscheidung = 1 Or intEntscheidung = 3 Then
                strBody = modSettings.EMailNoteApplication
                If strBody Is Nothing OrElse strBody.Length = 0 Then
                    strBody = "Sie haben einen garnovexWorkflow-Antrag erhalten." & vbNewLine & "Um diesen Antrag zu bearbeiten, markieren sie diese EMail" & vbNewLine & "und klicken mit der Maus auf den garnovexWorkflow-Button in der Menüleiste." & vbNewLine & "Die Daten werden verschlüsselt übertragen." & vbNewLine & vbNewLine & vbNewLine & "You have obtaind a garnovexWorkflow-application." & vbNewLine & "For handle this application, select this email" & vbNewLine & "and set a mouseclick on the garnovexWorkflow-button finding in the menubar." & vbNewLine & "The data will sent encrypted."
                End If
            End If

            ' The workflow object, now holding this decision and any next decider, is written to a
            ' file that becomes the mail attachment.
            Dim temp_file As String = modHelperFunctions.ConvertWorkflowData2File(objWrkFlData)

            Application.DoEvents() ' bitte nicht entfernen!

            appOutlook = CType(CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Microsoft.Office.Interop.Outlook.Application)

            ' A new mail item is created in the host Outlook application, not taken from the mail
            ' currently open.
            itmBericht = CType(appOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)

            itmBericht.Attachments.Add(temp_file, Type.Missing, Type.Missing, Type.Missing)

            If modSettings.MarkDecisonEMailAsImportant Then
                itmBericht.Importance = Microsoft.Office.Interop.Outlook.OlImportance.olImportanceHigh
            End If
            itmBericht.Subject = strSubject
            itmBericht.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatPlain

            ' The body and the recipient are set through the Redemption wrapper around the Outlook
            ' item, and the wrapper also sends the mail.
            mailRedemption = Redemption.RedemptionLoader.new_SafeMailItem()

            mailRedemption.Item = itmBericht
            mailRedemption.Body = strBody
            mailRedemption.Recipients.Add(strRecipientEMail)
            mailRedemption.Send()

            Application.DoEvents()

            ' Raises a flag on the add-in instance right after the send. The flag is read outside
            ' this form.
            CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).blnSetKennzeichen = True

            ' Auf Zustimmung reagieren

            If intEntscheidung = 2 AndAlso modSettings.AppointmentActionOnApproval = True Then

                ' Appointment and e-mail follow-ups run only for a final approval (code 2), each
                ' behind its own setting.
                CreateAppointmentOnApproval(objWrkFlData, objLang)

            End If

            If intEntscheidung = 2 AndAlso modSettings.EMailActionOnApproval = True Then

                SendEMailOnApproval(objWrkFlData, objLang)

            End If

            ' Runs after the follow-up actions and before the confirmation message.
            ClickSendButtonByCode()

            Application.DoEvents()

            MessageBox.Show(objLang.garnovexWorkflow.TXT0067, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Application.DoEvents()

            ' Together with the focus call below, this disables the send button through
            ' txtBemerkung_GotFocus, so the same decision cannot be sent twice.
            blnEnableButton = False

            ' damit man den Mut bzw. die Qual dann beim Entscheider hat die EMail abzulehnen...
            txtBemerkung.Focus()

        Catch ex As Exception

            HandleExeption(ex)

        Finally

            ' Only local references are released here. itmBericht is not cleared.
            itmEmpfohlen = Nothing
            uprKennzeichen = Nothing
            mailRedemption = Nothing
            appOutlook = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Keeps optAbgelehnt the opposite of optGenehmigt. The guard makes the nested CheckedChanged
    ''' on optAbgelehnt skip its body, and that nested call sets the guard back to True when it
    ''' returns.
    ''' </summary>
    Private Sub optGenehmigt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGenehmigt.CheckedChanged
        If blnHandleChangeCheckState Then
            blnHandleChangeCheckState = False
            optAbgelehnt.Checked = Not optGenehmigt.Checked
            ' Any change of this option makes the checkbox usable again if editing is allowed,
            ' undoing a disable caused by a refusal.
            If modSettings.AllowEditNextDecider Then chkWeitererEntscheider.Enabled = True
        End If
        blnHandleChangeCheckState = True
    End Sub

    Private Sub optAbgelehnt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAbgelehnt.CheckedChanged
        If blnHandleChangeCheckState Then
            blnHandleChangeCheckState = False
            optGenehmigt.Checked = Not optAbgelehnt.Checked
            ' In this single-line If, both statements after the last Then belong to the innermost
            ' condition, so the box is disabled and unticked only when the choice is refused,
            ' refusals may not be forwarded and editing is allowed.
            If optAbgelehnt.Checked Then If modSettings.NoMoreDeciderOnRefusal Then If modSettings.AllowEditNextDecider Then chkWeitererEntscheider.Enabled = False : chkWeitererEntscheider.Checked = False
        End If
        blnHandleChangeCheckState = True
    End Sub

    ''' <summary>
    ''' Both branches drop objNextDecider, so a new tick always needs a new pick. Only unticking
    ''' also clears the displayed name.
    ''' </summary>
    Private Sub chkWeitererEntscheider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWeitererEntscheider.CheckedChanged

        If chkWeitererEntscheider.Checked Then

            btnNächsterEntscheider.Enabled = True
            objNextDecider = Nothing

        Else

            btnNächsterEntscheider.Enabled = False
            txtNächsterEntscheider.Text = Nothing
            objNextDecider = Nothing

        End If

    End Sub

    Private Sub btnNächsterEntscheider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNächsterEntscheider.Click

        Dim aryRecipients As List(Of clsObjects.RecipientListItem) = GetRecipientsFromAddressBook(objLang.garnovexWorkflow.TXT0020, objLang.garnovexWorkflow.TXT0011, Nothing, Nothing, True)

        ' A cancelled or empty selection leaves the previous decider and its text unchanged.
        If aryRecipients.Count = 0 Then Exit Sub

        Dim recipient As clsObjects.RecipientListItem = aryRecipients.Item(0)

        ' Only the first selected entry is used. Its name is built as "Surname, Given name", and
        ' the box shows "Name (address)".
        objNextDecider = New clsWorkflow.clsEmpfänger(recipient.Nachname & ", " & recipient.Vorname, recipient.EMail)
        txtNächsterEntscheider.Text = objNextDecider.Name & " (" & objNextDecider.EMail & ")"

    End Sub

    Private Sub txtBemerkung_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBemerkung.GotFocus
        ' Mirrors blnEnableButton onto the send button each time the note field gains focus. This
        ' runs before and after a send, not only after.
        btnEntscheidungSenden.Enabled = blnEnableButton
    End Sub
End Class
