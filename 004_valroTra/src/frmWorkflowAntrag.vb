' A dialog in the Outlook add-in where the user fills in a request and mails it: applicant,
' request type, date range, optional times, remark and a deciding recipient. A single clsWorkflow
' object holds the request. Control handlers write into it on LostFocus or selection change, and
' ShowData copies it back into the controls, so most handlers end by calling ShowData.
' SetTextTemplate rebuilds the remark from the configured comment template, the request type's
' text rows and the date-selector summary. On send, CheckData validates the model and the
' last-used values are stored. The model is then turned into an attachment, mailed through
' Redemption to the first recipient, and optionally mirrored as a calendar entry.
Imports valroTra.clsObjects
Imports valroTra.clsLizenz
Imports valroTra.clsWorkflow
Imports valroTra.clsTextvorlage
Imports Microsoft.Office.Interop

Public Class frmWorkflowAntrag
    Inherits ObroVik.OL.OBDELIXOlForm

    ''' <summary>
    ''' The request model shared by every handler; ShowData renders it and CheckData validates it
    ''' before sending.
    ''' </summary>
    Dim objWrkFlData As clsWorkflow
    Dim objDateSelector As frmDateSelector
    Dim objLang As clsLanguages
    ''' <summary>
    ''' Work-day and week-day summary from the last confirmed date dialog. It stays empty until
    ''' then, and SetTextTemplate appends it to the remark whenever it is non-empty.
    ''' </summary>
    Dim _Bemerkung_Datum As String

    Public Sub New()

        objWrkFlData = New clsWorkflow
        objDateSelector = New frmDateSelector
        ' The language object comes from the running add-in instance. It is fetched here, before
        ' InitializeComponent, so Load can label every control with it.
        objLang = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, valroTra.OutlookAddIn).objLang
        _Bemerkung_Datum = String.Empty

        InitializeComponent()

    End Sub

    Private Sub frmWorkflowAntrag_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        dtmZeitVon.CustomFormat = objLang.General.TXT0017
        dtmZeitBis.CustomFormat = objLang.General.TXT0017

        ' The request-type list is filled before any selection is restored, so that ShowData has
        ' items to match against.
        FillKindsOfApplicationList(cboAntragsart)

        Me.Text = objLang.garnovexWorkflow.TXT0001
        lblAntragsteller.Text = objLang.garnovexWorkflow.TXT0002
        lblPersonalNr.Text = objLang.garnovexWorkflow.TXT0003
        lblAntragsart.Text = objLang.garnovexWorkflow.TXT0004
        lblDatumVon.Text = objLang.garnovexWorkflow.TXT0005
        lblDatumBis.Text = objLang.garnovexWorkflow.TXT0006
        lblZeitVon.Text = objLang.garnovexWorkflow.TXT0007
        lblZeitBis.Text = objLang.garnovexWorkflow.TXT0008
        chkZeit.Text = objLang.garnovexWorkflow.TXT0009
        lblBemerkung.Text = objLang.garnovexWorkflow.TXT0010
        lblEntscheider.Text = objLang.garnovexWorkflow.TXT0011
        btnKonfiguration.Text = objLang.garnovexWorkflow.TXT0012
        btnAntragSenden.Text = objLang.garnovexWorkflow.TXT0013

        ' Each control gets its own ToolTip instance because ToolTipTitle and ToolTipIcon apply to
        ' the whole ToolTip, not per control.
        Dim tooltip_Antragsteller As New ToolTip
        With tooltip_Antragsteller
            .ToolTipTitle = objLang.garnovexWorkflow.TXT0018
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(btnAntragsteller, objLang.garnovexWorkflow.TXT0019)
        End With
        Dim tooltip_AntragstellerPersnummer As New ToolTip
        With tooltip_AntragstellerPersnummer
            .ToolTipTitle = objLang.garnovexWorkflow.TXT0002 & " + " & objLang.garnovexWorkflow.TXT0003
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(picAntragsteller, objLang.garnovexWorkflow.TXT0014)
        End With

        Dim tooltip_Antragsart As New ToolTip
        With tooltip_Antragsart
            .ToolTipTitle = objLang.garnovexWorkflow.TXT0004
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(picAntragsart, objLang.garnovexWorkflow.TXT0015)
        End With
        Dim tooltip_Datumsauswahl As New ToolTip
        With tooltip_Datumsauswahl
            .ToolTipTitle = objLang.garnovexWorkflow.TXT0022
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(btnDatumsauswahl, objLang.garnovexWorkflow.TXT0023)
        End With
        Dim tooltip_Bemerkung As New ToolTip
        With tooltip_Bemerkung
            .ToolTipTitle = objLang.garnovexWorkflow.TXT0010
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(picBemerkung, objLang.garnovexWorkflow.TXT0016)
        End With
        Dim tooltip_EntscheiderAuswahl As New ToolTip
        With tooltip_EntscheiderAuswahl
            .ToolTipTitle = objLang.garnovexWorkflow.TXT0020
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(btnEntscheider, objLang.garnovexWorkflow.TXT0021)
        End With
        Dim tooltip_Entscheider As New ToolTip
        With tooltip_Entscheider
            .ToolTipTitle = objLang.garnovexWorkflow.TXT0011
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(picEntscheider, objLang.garnovexWorkflow.TXT0017)
        End With

        ' Values saved by the last successful send are restored here. The request type is restored
        ' only when ShowLastKindOfApplication is set; otherwise the user must choose it again.
        objWrkFlData.AntragstellerName = LastApplicantName
        objWrkFlData.AntragstellerPersNr = LastApplicantPersonnelNumber
        If ShowLastKindOfApplication Then
            objWrkFlData.AntragsartID = LastKindOfApplicationID
            objWrkFlData.AntragsartText = LastKindOfApplicationText
        Else
            objWrkFlData.AntragsartID = Nothing
            objWrkFlData.AntragsartText = Nothing
        End If
        If Not LastRecipientName Is Nothing Then
            objWrkFlData.Empfänger.Add(New clsEmpfänger(LastRecipientName, LastRecipientEMail))
        End If

        ' At this point the combo has no selection yet, so the remark starts from the comment
        ' template and the date summary only. If ShowData then selects a type, the combo's change
        ' handler rebuilds the remark with that type's rows.
        SetTextTemplate()

        btnKonfiguration.Enabled = AllowEditApplicantConfiguration
        ' The applicant name box is editable only when editing is allowed and not restricted to
        ' the address-book dialog, while the personnel number box depends on the first setting
        ' alone.
        txtAntragsteller.Enabled = (AllowEditApplicantNameAndPersonnelNumber And Not AllowEditApplicantNameByDialogOnly)
        txtPersonalNr.Enabled = (AllowEditApplicantNameAndPersonnelNumber)
        btnAntragsteller.Visible = (AllowEditApplicantNameAndPersonnelNumber)
        btnEntscheider.Visible = AllowEditRecipient
        ShowData()

    End Sub

    Private Sub frmWorkflowAntrag_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Centres the panel; the Double result of / is rounded when stored in the Integer
        ' property. For example, a form height of 600 and a panel height of 450 give Top = 75.
        panEingabe.Top = (Me.Height - panEingabe.Height) / 2
        panEingabe.Left = (Me.Width - panEingabe.Width) / 2

    End Sub

    Private Sub panEingabe_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panEingabe.Paint

        Dim backcolor As Color = Color.FromArgb(227, 239, 255)
        Dim bordercolor As Color = Color.FromArgb(128, 128, 255)
        ' The outer rounded layer is inset by one pixel on each side so its border stays inside
        ' the panel's clip area.
        Dim layer_rect As Rectangle = New Rectangle(1, 1, panEingabe.Width - 2, panEingabe.Height - 2)
        DrawRoundRectangle(e.Graphics, backcolor, bordercolor, 1, layer_rect, 5)

        backcolor = Color.FromArgb(224, 224, 224)
        bordercolor = Color.FromArgb(128, 128, 255)
        ' A grey footer layer starts at y = 410 and runs to one pixel above the panel's bottom
        ' edge; 411 subtracts that start plus the bottom inset.
        layer_rect = New Rectangle(1, 410, panEingabe.Width - 2, panEingabe.Height - 411)
        DrawRoundRectangle(e.Graphics, backcolor, bordercolor, 1, layer_rect, 5)

        Dim Pen As New Pen(Color.FromArgb(128, 128, 255), 1)
        ' Separator line at y = 350, inset 10 pixels from the left edge and 11 from the right.
        e.Graphics.DrawLine(Pen, 10, 350, panEingabe.Width - 11, 350)
        ' The pen wraps a GDI resource, so it is released on every paint.
        Pen.Dispose()

    End Sub

    ''' <summary>
    ''' The remark box is only replaced if the dialog changed CommenttextTemplate, and
    ''' objWrkFlData.Bemerkung is updated with it. The list is refilled so edited
    ''' request types appear.
    ''' </summary>
    Private Sub btnKonfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKonfiguration.Click

        Dim frmConfig As New frmWorkflowAntrag_Config
        Dim OldCommentTextTemplate As String = CommenttextTemplate
        frmConfig.ShowDialog(Me)
        frmConfig.Dispose()
        frmConfig = Nothing
        If OldCommentTextTemplate <> CommenttextTemplate Then
            txtBemerkung.Text = CommenttextTemplate
            objWrkFlData.Bemerkung = txtBemerkung.Text
        End If
        ' The list is refilled on every close of the dialog, not only when the template changed.
        FillKindsOfApplicationList(cboAntragsart)

    End Sub

    Private Sub btnAntragsteller_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAntragsteller.Click

        Dim lstRec As List(Of RecipientListItem)
        Dim item As RecipientListItem
        Try

            lstRec = GetRecipientsFromAddressBook(objLang.garnovexWorkflow.TXT0018, "", Nothing, Nothing, True)
            ' With an empty result, indexing throws; the empty catch then leaves the model
            ' unchanged, and Finally still refreshes the display.
            item = lstRec(0)
            ' The name is stored as "Nachname, Vorname"; only the name is taken from the address
            ' book entry.
            objWrkFlData.AntragstellerName = item.Nachname & ", " & item.Vorname

        Catch ex As Exception
        Finally
            ShowData()
            item = Nothing
            lstRec = Nothing
        End Try

    End Sub

    Private Sub btnEntscheider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEntscheider.Click

        Dim lstRec As List(Of RecipientListItem)
        Dim item As RecipientListItem
        Try

            lstRec = GetRecipientsFromAddressBook(objLang.garnovexWorkflow.TXT0020, "", Nothing, Nothing, True)
            item = lstRec(0)
            ' Only the first recipient is ever used for sending, so a second pick overwrites it in
            ' place rather than adding another entry.
            If objWrkFlData.Empfänger.Count > 0 Then
                objWrkFlData.Empfänger(0).Name = item.Nachname & ", " & item.Vorname
                objWrkFlData.Empfänger(0).EMail = item.EMail
            Else
                objWrkFlData.Empfänger.Add(New clsEmpfänger(item.Nachname & ", " & item.Vorname, item.EMail))
            End If

        Catch ex As Exception
        Finally
            ShowData()
            item = Nothing
            lstRec = Nothing
        End Try

    End Sub

    Private Sub chkZeit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkZeit.CheckedChanged

        objWrkFlData.ZeitAngegeben = chkZeit.Checked
        ' A timed request must fall on one day. If the displayed dates differ, the user is told
        ' and DatumBis is pulled back to DatumVon.
        If chkZeit.Checked Then
            If txtDatumVon.Text <> txtDatumBis.Text Then
                MessageBox.Show(objLang.garnovexWorkflow.TXT0106, strMessagesBoxCaption,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                objWrkFlData.DatumBis = objWrkFlData.DatumVon
            End If
        Else
            ' Resetting both times to midnight of 1900-01-01 makes ShowData add zero minutes, so
            ' the pickers show the bare dates.
            objWrkFlData.ZeitVon = #1/1/1900#
            objWrkFlData.ZeitBis = #1/1/1900#
        End If
        ' ShowData sets chkZeit.Checked to the value it already has, so CheckedChanged does not
        ' fire again.
        ShowData()
        ' While times are used, the date-range dialog is locked, since that dialog could produce a
        ' multi-day range.
        btnDatumsauswahl.Enabled = Not chkZeit.Checked
        dtmZeitVon.Enabled = chkZeit.Checked
        dtmZeitBis.Enabled = chkZeit.Checked

    End Sub

    Private Sub btnAntragSenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAntragSenden.Click

        Dim objOLApp As Outlook.Application
        Dim objMail As Outlook.MailItem
        Dim objAppoint As Outlook.AppointmentItem
        Dim objSafeMailItem As Global.Redemption.SafeMailItem
        Try

            ' On any failed check, CheckData has already shown its message, so the send is
            ' abandoned silently here.
            If Not CheckData() Then
                Exit Sub
            End If

            ' The remembered values are stored before the licence check, so they persist even if
            ' sending is then refused.
            LastApplicantName = objWrkFlData.AntragstellerName
            If Not objWrkFlData.AntragstellerPersNr Is Nothing Then
                LastApplicantPersonnelNumber = objWrkFlData.AntragstellerPersNr
            End If
            LastKindOfApplicationID = objWrkFlData.AntragsartID
            LastKindOfApplicationText = objWrkFlData.AntragsartText
            ' Indexing the first recipient is possible because CheckData rejects an empty
            ' recipient list.
            LastRecipientName = objWrkFlData.Empfänger(0).Name
            LastRecipientEMail = objWrkFlData.Empfänger(0).EMail
            ' Each send gets a fresh GUID; the same ID goes into the attachment data and into the
            ' calendar entry.
            objWrkFlData.AntragID = System.Guid.NewGuid().ToString()
            objWrkFlData.AntragDatum = Date.Now
            objWrkFlData.AbsenderName = GetCurrentUserName()
            objWrkFlData.AbsenderEMail = GetCurrentUserEMail()
            ' The reminder setting is attached to the first recipient before the model is written
            ' to the attachment file.
            objWrkFlData.Empfänger(0).Erinnerung = RememberAfterXDays

            Dim objLicence As New clsLizenz(LicenseFile)
            objLicence.Load()
            ' Without a garnovexWorkflow licence, sending still works until IsExpired reports
            ' true.
            If Not objLicence.garnovexWorkflow_IsLicensed Then
                If IsExpired() Then
                    MessageBox.Show(objLang.garnovexWorkflow.TXT0128, strMessagesBoxCaption,
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Dim strAttachmentFilename As String
            Dim strSubject As String
            Dim strBody As String

            Dim strRecipients As String = objWrkFlData.Empfänger(0).EMail
            strSubject = "garnovexWorkflow - Antrag / garnovexWorkflow - Application"
            strBody = EMailNoteApplication
            ' An empty or missing configured note falls back to this fixed bilingual text.
            If strBody Is Nothing OrElse strBody.Length = 0 Then
                strBody = "Sie haben einen garnovexWorkflow-Antrag erhalten." & vbNewLine & _
                            "Um diesen Antrag zu bearbeiten, markieren sie diese EMail" & vbNewLine & _
                            "und klicken mit der Maus auf den garnovexWorkflow-Button in der Menüleiste." & vbNewLine & _
                            "Die Daten werden verschlüsselt übertragen." & vbNewLine & vbNewLine & vbNewLine & _
                            "You have obtaind a garnovexWorkflow-application." & vbNewLine & _
                            "For handle this application, select this email" & vbNewLine & _
                            "and set a mouseclick on the garnovexWorkflow-button finding in the menubar." & vbNewLine & _
                            "The data will sent encrypted."
            End If

            ' Converting the model to a file must happen after all fields above are set, since the
            ' file captures the model as it stands now.
            strAttachmentFilename = ConvertWorkflowData2File(objWrkFlData)
            Application.DoEvents()

            objOLApp = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication()
            objMail = objOLApp.CreateItem(Outlook.OlItemType.olMailItem)
            objMail.Attachments.Add(strAttachmentFilename)
            If MarkApplicationEMailAsImportant Then
                objMail.Importance = Outlook.OlImportance.olImportanceHigh
            End If
            objMail.Subject = strSubject
            objMail.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            ' The Redemption wrapper is pointed at the same Outlook mail, so the body, recipient
            ' and Send calls below act on objMail with its attachment, importance and subject.
            objSafeMailItem = Redemption.RedemptionLoader.new_SafeMailItem
            objSafeMailItem.Item = objMail
            objSafeMailItem.Body = strBody
            objSafeMailItem.Recipients.Add(strRecipients)
            objSafeMailItem.Send()
            Application.DoEvents()

            If CreateAppointmentInPrivateCalendar Then

                objAppoint = objOLApp.CreateItem(Outlook.OlItemType.olAppointmentItem)
                ' Timed requests use ZeitVon and ZeitBis, which CheckData rebuilt with the full
                ' dates.
                If objWrkFlData.ZeitAngegeben Then
                    objAppoint.Start = objWrkFlData.ZeitVon
                    objAppoint.End = objWrkFlData.ZeitBis
                    objAppoint.AllDayEvent = False
                Else
                    objAppoint.Start = objWrkFlData.DatumVon
                    ' Without times the entry is an all-day event whose end is the start of the
                    ' following day. For example, DatumVon on the 3rd and DatumBis on the 5th give
                    ' an End on the 6th, which covers three days.
                    objAppoint.End = DateAdd(DateInterval.Day, 1, objWrkFlData.DatumBis)
                    objAppoint.AllDayEvent = True
                End If
                objAppoint.Subject = objWrkFlData.AntragsartText & " (" & objLang.garnovexWorkflow.TXT0044 & " " & CStr(objWrkFlData.AntragDatum) & ")"
                objAppoint.Location = objLang.garnovexWorkflow.TXT0002 & ": " & objWrkFlData.AntragstellerName
                objAppoint.Body = "Dieser Termin wurde durch garnovexWorkflow angelegt." & vbNewLine & vbNewLine & _
                                "This appointment was created by garnovexWorkflow."
                ' The request ID is written into Mileage as "garnovexWorkflowID:<id>", tying the
                ' calendar entry to the request.
                objAppoint.Mileage = "garnovexWorkflowID:" & objWrkFlData.AntragID
                objAppoint.BusyStatus = BusyStatusForAppointmentInPrivateCalendar
                objAppoint.Save()
                Application.DoEvents()

            End If

            ClickSendButtonByCode()
            MessageBox.Show(objLang.garnovexWorkflow.TXT0107, strMessagesBoxCaption,
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.DoEvents()
            ' Clearing the selection fires SelectedIndexChanged, which nulls AntragsartID, so
            ' another send needs a new request type.
            cboAntragsart.SelectedItem = Nothing

        Catch ex As Exception

            HandleExeption(ex)

        Finally

            ' The local COM references are dropped on every path, including after an exception or
            ' an early exit.
            objSafeMailItem = Nothing
            objMail = Nothing
            objAppoint = Nothing
            objOLApp = Nothing

        End Try

    End Sub

    Private Sub ShowData()

        txtAntragsteller.Text = objWrkFlData.AntragstellerName
        txtPersonalNr.Text = objWrkFlData.AntragstellerPersNr
        ' The dates are shown as text in the language's date format; chkZeit_CheckedChanged
        ' compares these strings, not the dates themselves.
        txtDatumVon.Text = Format(objWrkFlData.DatumVon, objLang.General.TXT0016)
        txtDatumBis.Text = Format(objWrkFlData.DatumBis, objLang.General.TXT0016)
        ' The picker shows DatumVon plus the clock part of ZeitVon in minutes. For example,
        ' ZeitVon 08:30 adds 510 minutes; only Hour and Minute are read, so ZeitVon works whether
        ' it carries a date or 1900-01-01.
        dtmZeitVon.Value = DateAdd(DateInterval.Minute, (objWrkFlData.ZeitVon.Hour * 60) + objWrkFlData.ZeitVon.Minute, objWrkFlData.DatumVon)
        dtmZeitBis.Value = DateAdd(DateInterval.Minute, (objWrkFlData.ZeitBis.Hour * 60) + objWrkFlData.ZeitBis.Minute, objWrkFlData.DatumBis)
        chkZeit.Checked = objWrkFlData.ZeitAngegeben
        ' The remark box is overwritten from the model, so typed text survives only if its
        ' LostFocus has already copied it back.
        txtBemerkung.Text = objWrkFlData.Bemerkung
        If objWrkFlData.AntragsartID Is Nothing Then
            cboAntragsart.SelectedItem = Nothing
        Else
            ' A new KeyValuePair is compared by its key and value, so it selects the list item
            ' with the same ID and text.
            cboAntragsart.SelectedItem = New KeyValuePair(Of String, String)(objWrkFlData.AntragsartID,
                                                                              objWrkFlData.AntragsartText)
        End If
        ' With no recipient, the box keeps whatever it showed before.
        If objWrkFlData.Empfänger.Count > 0 Then
            txtEntscheider.Text = objWrkFlData.Empfänger(0).Name & " (" & objWrkFlData.Empfänger(0).EMail & ")"
        End If

    End Sub

    Private Function CheckData() As Boolean

        ' Each Exit Function returns the function's implicit default of False, so every early exit
        ' counts as a failed check.
        Dim bCheck As Boolean = False

        Try

            If Not RegExValidationPersonnelNumber Is Nothing Then
                ' The personnel number is validated from the text box, which may hold text not yet
                ' copied into the model.
                If Not IsValidRegExValue(txtPersonalNr.Text, RegExValidationPersonnelNumber) Then
                    MessageBox.Show(objLang.General.TXT0029 & vbNewLine & vbNewLine & RegExValidationPersonnelNumberErrorText, strMessagesBoxCaption,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
            End If

            If objWrkFlData.AntragstellerName Is Nothing Then
                MessageBox.Show(objLang.garnovexWorkflow.TXT0108, strMessagesBoxCaption,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If objWrkFlData.AntragsartID Is Nothing Then
                MessageBox.Show(objLang.garnovexWorkflow.TXT0109, strMessagesBoxCaption,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If objWrkFlData.DatumVon > objWrkFlData.DatumBis Then
                MessageBox.Show(objLang.garnovexWorkflow.TXT0110, strMessagesBoxCaption,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' An inverted range is corrected by moving DatumVon to DatumBis and displaying it,
                ' but the check still fails, so the user must send again.
                objWrkFlData.DatumVon = objWrkFlData.DatumBis
                ShowData()
                Exit Function
            End If
            If chkZeit.Checked Then
                ' The times are rebuilt from each day's date plus the picker's hour and minute.
                ' Because a timed request is a single day, for example 09:00 to 09:00 is rejected
                ' by the next comparison.
                objWrkFlData.ZeitVon = New DateTime(objWrkFlData.DatumVon.Year, objWrkFlData.DatumVon.Month, objWrkFlData.DatumVon.Day, dtmZeitVon.Value.Hour, dtmZeitVon.Value.Minute, 0)
                objWrkFlData.ZeitBis = New DateTime(objWrkFlData.DatumBis.Year, objWrkFlData.DatumBis.Month, objWrkFlData.DatumBis.Day, dtmZeitBis.Value.Hour, dtmZeitBis.Value.Minute, 0)
                If objWrkFlData.ZeitBis <= objWrkFlData.ZeitVon Then
                    MessageBox.Show(objLang.garnovexWorkflow.TXT0111, strMessagesBoxCaption,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ShowData()
                    Exit Function
                End If
            End If
            If objWrkFlData.Empfänger.Count = 0 Then
                MessageBox.Show(objLang.garnovexWorkflow.TXT0112, strMessagesBoxCaption,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            ' This is reached only when every check above passed.
            bCheck = True

        Catch ex As Exception
            HandleExeption(ex)
            bCheck = False
        End Try

        Return bCheck

    End Function

    Private Sub txtPersonalNr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPersonalNr.LostFocus
        ' Empty text is ignored, so clearing the box keeps the previously stored number; the same
        ' applies to the name box below.
        If txtPersonalNr.Text.Length > 0 Then
            objWrkFlData.AntragstellerPersNr = txtPersonalNr.Text
        End If
    End Sub

    Private Sub txtAntragsteller_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAntragsteller.LostFocus
        If txtAntragsteller.Text.Length > 0 Then
            objWrkFlData.AntragstellerName = txtAntragsteller.Text
        End If
    End Sub

    Private Sub cboAntragsart_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAntragsart.SelectedIndexChanged

        Try

            If Not cboAntragsart.SelectedItem Is Nothing Then
                ' The combo items are KeyValuePairs of type ID and display text; both are copied
                ' into the model.
                objWrkFlData.AntragsartID = CType(cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Key
                objWrkFlData.AntragsartText = CType(cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Value
                ' Choosing a type rebuilds the remark from templates, which replaces any remark
                ' text the user edited.
                SetTextTemplate()
                ShowData()
            Else
                objWrkFlData.AntragsartID = Nothing
                objWrkFlData.AntragsartText = Nothing
            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    Private Sub btnDatumsauswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatumsauswahl.Click

        Try

            ' A fresh selector is created for each click and disposed in Finally, so the field
            ' holds no dialog between clicks.
            objDateSelector = New frmDateSelector
            objDateSelector.ShowDialog()
            If Not objDateSelector.IsCancel() Then
                objWrkFlData.DatumVon = objDateSelector.GetStartDate()
                objWrkFlData.DatumBis = objDateSelector.GetEndDate()
                ' The summary holds two lines, such as 3 work days and 5 week days with their
                ' localized labels, followed by a blank line.
                _Bemerkung_Datum = CStr(objDateSelector.GetWorkDays()) & " " & objLang.General.TXT0018 & vbNewLine &
                                    CStr(objDateSelector.GetWeekDays()) & " " & objLang.General.TXT0019 & vbNewLine & vbNewLine
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            If objDateSelector IsNot Nothing Then objDateSelector.Dispose()
            objDateSelector = Nothing
            ' This runs even after cancel or an error, so the remark is rebuilt with the previous
            ' date summary and the display refreshed.
            SetTextTemplate()
            ShowData()
        End Try

    End Sub

    Private Sub txtBemerkung_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBemerkung.LostFocus
        objWrkFlData.Bemerkung = txtBemerkung.Text
    End Sub

    Private Sub dtmZeitVon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmZeitVon.LostFocus
        ' Only the clock part is kept, on a fixed 1900-01-01 date; CheckData attaches the real
        ' dates before sending.
        objWrkFlData.ZeitVon = New DateTime(1900, 1, 1, dtmZeitVon.Value.Hour, dtmZeitVon.Value.Minute, 0)
    End Sub

    Private Sub dtmZeitBis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmZeitBis.LostFocus
        objWrkFlData.ZeitBis = New DateTime(1900, 1, 1, dtmZeitBis.Value.Hour, dtmZeitBis.Value.Minute, 0)
    End Sub

    ''' <summary>
    ''' Builds the remark in three parts: the configured comment template, then a blank line and one
    ''' line per template row of the selected type, then a blank line and the date summary. It
    ''' writes only to the model, so callers must call ShowData to display the result.
    ''' </summary>
    Private Sub SetTextTemplate()

        Dim lstTexttemplates As List(Of DataRow) = Nothing
        Dim objRow As DataRow = Nothing
        Dim objTextvorlage As clsTextvorlage = Nothing
        Dim KeyValue As KeyValuePair(Of String, String)

        Try

            ' A missing template counts as empty, so the separators below are added only between
            ' non-empty parts.
            Dim sTemp As String = CommenttextTemplate
            If sTemp Is Nothing Then
                sTemp = String.Empty
            End If

            ' Rows are looked up only for a selected type whose ID is non-empty.
            If Not cboAntragsart.SelectedItem Is Nothing AndAlso
                CType(cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Key.ToString.Length > 0 Then
                lstTexttemplates = New List(Of DataRow)
                objTextvorlage = New clsTextvorlage
                lstTexttemplates = objTextvorlage.GetTemplatesForID(CType(cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Key.ToString)
                If lstTexttemplates.Count > 0 Then
                    If sTemp.Length > 0 Then
                        sTemp = sTemp & vbNewLine & vbNewLine
                    End If
                    For Each objRow In lstTexttemplates
                        ' Each row's Commenttext column is appended with its own line break. For
                        ' example, template "A" and rows "B" and "C" give "A", a blank line, "B",
                        ' then "C".
                        sTemp = sTemp & objRow("Commenttext").ToString & vbNewLine
                    Next
                End If
            End If

            If _Bemerkung_Datum.Length > 0 Then
                ' Trailing line breaks are trimmed first, so exactly one blank line separates the
                ' remark from the date summary.
                sTemp = sTemp.Trim & vbNewLine & vbNewLine
                sTemp = sTemp & _Bemerkung_Datum
            End If
            ' The final Trim removes the trailing line breaks left by the rows or by the summary.
            objWrkFlData.Bemerkung = sTemp.Trim

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            lstTexttemplates = Nothing
            objRow = Nothing
            objTextvorlage = Nothing
        End Try

    End Sub

End Class
