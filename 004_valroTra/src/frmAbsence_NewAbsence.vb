''' <summary>
''' A dialog for creating, editing or deleting one staff member's absence appointment in a calendar
''' view. Callers first set the owning calendar with SetParentForm, then open the dialog modally
''' with ShowForNewAbsence or ShowForEditAbsence. Both call LoadSetting before they select any
''' values. Saving checks the inputs, then SaveAppointment writes the item to a store chosen by
''' item.entryid and refreshes the parent calendar. In edit mode the old entry is deleted first,
''' found through _EntryID and _StoreID, which are read from the appointment's custom fields.
''' </summary>
Public Class frmAbsence_NewAbsence

    ''' <summary>
    ''' This field initializer runs when the form is constructed, so the add-in instance must
    ''' already exist before the form is created.
    ''' </summary>
    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    Private _parent As ucAbsenceCalendar
    ''' <summary>
    ''' In edit mode, SaveAppointment deletes the old stored entry and view entry before creating
    ''' the new one, and the delete button is enabled.
    ''' </summary>
    Private _IsEditMode As Boolean = False
    Private _EntryID As String = Nothing
    Private _StoreID As String = Nothing
    ''' <summary>
    ''' This is the appointment object from the calendar view. After a save or delete in edit mode
    ''' it is passed back to _parent so the view can drop it.
    ''' </summary>
    Private _appt As DevExpress.XtraScheduler.Appointment

    ''' <summary>
    ''' Must be called before the dialog is shown, because saving and deleting both use _parent.
    ''' </summary>
    Friend Sub SetParentForm(ByRef frm As ucAbsenceCalendar)
        _parent = frm
    End Sub

    Private Sub LoadSetting()

        Me.Text = objLang.garnovexAbsence.TXT0056
        lblMitarbeiter.Text = objLang.garnovexAbsence.TXT0057
        lblAbwesenheit.Text = objLang.garnovexAbsence.TXT0001
        lblVon.Text = objLang.garnovexAbsence.TXT0058
        lblBis.Text = objLang.garnovexAbsence.TXT0059
        lblBemerkung.Text = objLang.garnovexAbsence.TXT0060
        chkTimeAvailable.Text = objLang.garnovexAbsence.TXT0061
        btnLöschen.Text = objLang.garnovexAbsence.TXT0062
        btnSpeichern.Text = objLang.garnovexAbsence.TXT0024

        chkAnonym.Text = objLang.garnovexAbsence.TXT0130

        ' The lists are filled here, before the ShowFor methods set SelectedValue and
        ' SelectedItem. A selection made earlier would have no entries to match.
        FillKindsOfAbsenceList(cboAbwesenheit)
        FillPersonalList(cboMitarbeiter)

        SetDateSelectorStyle()

    End Sub
    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click

        ' The text and the selection are both checked because typed text that matches no entry
        ' leaves SelectedItem as Nothing. SaveAppointment needs SelectedItem as a DataRowView.
        If cboMitarbeiter.Text.Trim.Length = 0 OrElse cboMitarbeiter.SelectedItem Is Nothing Then
            MessageBox.Show(objLang.garnovexAbsence.TXT0066, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        
        If cboAbwesenheit.Text.Trim.Length = 0 Then
            MessageBox.Show(objLang.garnovexAbsence.TXT0067, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        
        ' For a reversed range, the end is reset to the start so the next click can save. For
        ' example, 10 May to 8 May becomes 10 May to 10 May.
        If dtmVon.DateTime > dtmBis.DateTime Then
            MessageBox.Show(objLang.garnovexAbsence.TXT0063, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dtmBis.DateTime = dtmVon.DateTime
            Exit Sub
        End If

        ' A timed (not all-day) absence must start and end on the same calendar day.
        If chkTimeAvailable.Checked Then
            If dtmVon.DateTime.Date <> dtmBis.DateTime.Date Then
                MessageBox.Show(objLang.garnovexAbsence.TXT0064, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        SaveAppointment()
        ' For new entries where the anonymous option is shown and checked, a second copy is saved
        ' under the combo entry with key "Anonym". If there is no such entry, no copy is made.
        ' CreateAnonymusAppointment keeps the choice, and ShowForNewAbsence uses it to pre-check
        ' the box next time.
        If Not _IsEditMode Then
            If chkAnonym.Visible Then
                If chkAnonym.Checked Then
                    CreateAnonymusAppointment = True
                    For Each a As Object In cboAbwesenheit.Items
                        Dim x As KeyValuePair(Of String, String) = a
                        If x.Key = "Anonym" Then
                            cboAbwesenheit.SelectedItem = x
                            SaveAppointment()
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        Me.Close()

    End Sub

    Private Sub btnLöschen_Click(sender As System.Object, e As System.EventArgs) Handles btnLöschen.Click
        DeleteAppointment()
        Me.Close()
    End Sub
    Private Sub chkTimeAvailable_CheckedChanged(sender As Object, e As EventArgs) Handles chkTimeAvailable.CheckedChanged
        SetDateSelectorStyle()
        ' When timed mode is switched on, the start is moved to the end date, so the range passes
        ' the one-day check in btnSpeichern_Click.
        If chkTimeAvailable.Checked Then dtmVon.DateTime = dtmBis.DateTime
    End Sub

    ''' <summary>
    ''' Timed mode uses the "g" format (date plus short time) with time editing. All-day mode uses
    ''' the "d" format (short date only).
    ''' </summary>
    Private Sub SetDateSelectorStyle()
        If chkTimeAvailable.Checked Then

            dtmVon.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.True
            dtmVon.Properties.VistaEditTime = DevExpress.Utils.DefaultBoolean.True
            dtmVon.Properties.Mask.EditMask = "g"
            dtmVon.Properties.DisplayFormat.FormatString = "g"
            dtmVon.Properties.EditFormat.FormatString = "g"

            dtmBis.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.True
            dtmBis.Properties.VistaEditTime = DevExpress.Utils.DefaultBoolean.True
            dtmBis.Properties.Mask.EditMask = "g"
            dtmBis.Properties.DisplayFormat.FormatString = "g"
            dtmBis.Properties.EditFormat.FormatString = "g"

        Else

            dtmVon.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.False
            dtmVon.Properties.VistaEditTime = DevExpress.Utils.DefaultBoolean.False
            dtmVon.Properties.Mask.EditMask = "d"
            dtmVon.Properties.DisplayFormat.FormatString = "d"
            dtmVon.Properties.EditFormat.FormatString = "d"

            dtmBis.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.False
            dtmBis.Properties.VistaEditTime = DevExpress.Utils.DefaultBoolean.False
            dtmBis.Properties.Mask.EditMask = "d"
            dtmBis.Properties.DisplayFormat.FormatString = "d"
            dtmBis.Properties.EditFormat.FormatString = "d"

        End If
        
    End Sub

    Friend Sub ShowForNewAbsence(ByVal persno As Integer, ByVal startdate As Date, ByVal enddate As Date)

        _IsEditMode = False
        LoadSetting()

        cboMitarbeiter.SelectedValue = persno
        dtmVon.DateTime = startdate
        dtmBis.DateTime = enddate

        btnLöschen.Enabled = False

        ' The anonymous option appears only for new entries. ShowForEditAbsence hides it.
        chkAnonym.Visible = ShowCreateAnonymusAppointment
        chkAnonym.Checked = CreateAnonymusAppointment

        Me.ShowDialog()
    
    End Sub
    Friend Sub ShowForEditAbsence(ByRef appt As DevExpress.XtraScheduler.Appointment)

        Try

            ' Any exception here, including one from a missing custom field, goes to
            ' HandleExeption, and the dialog is not shown.
            _EntryID = appt.CustomFields("EntryID").ToString
            _StoreID = appt.CustomFields("StoreID").ToString
            _appt = appt
            _IsEditMode = True
            LoadSetting()

            Dim strID As String = appt.CustomFields("AbsenceID").ToString
            Dim strName As String = appt.CustomFields("AbsenceName").ToString
            ' A new pair can be selected because KeyValuePair is a structure that compares equal
            ' when its key and value match an existing item.
            cboAbwesenheit.SelectedItem = New KeyValuePair(Of String, String)(strID, strName)

            cboMitarbeiter.SelectedValue = appt.ResourceId
            chkTimeAvailable.Checked = Not appt.AllDay
            dtmVon.DateTime = appt.Start
            ' All-day appointments store an exclusive end, which is the day after the last day.
            ' For example, an end of 13 May 00:00 is shown as 12 May. SaveAppointment adds the day
            ' back.
            dtmBis.DateTime = IIf(appt.AllDay, appt.End.AddDays(-1), appt.End)

            txtBemerkung.Text = appt.Description

            btnLöschen.Enabled = True

            chkAnonym.Visible = False

            Me.ShowDialog()

        Catch ex As Exception
            HandleExeption(ex)
        Finally

        End Try

    End Sub

    Private Sub SaveAppointment()
        Dim obj As clsAbsenceDesignAndConfig
        Dim objPers As clsPersonal
        Dim item As clsObjects.AbsenceItemInfo
        Try
            obj = New clsAbsenceDesignAndConfig
            objPers = New clsPersonal
            item = New clsObjects.AbsenceItemInfo

            Dim drv As DataRowView = cboMitarbeiter.SelectedItem
            ' Columns 2 and 1 of the selected staff row are passed to clsPersonal, which fills the
            ' staff part of the item.
            objPers.FillAbsenceItemInfo(item, drv(2).ToString, drv(1).ToString)
            obj.FillAbsenceItemInfo(item, CType(cboAbwesenheit.SelectedItem, KeyValuePair(Of String, String)).Key, CType(cboAbwesenheit.SelectedItem, KeyValuePair(Of String, String)).Value)
            item.note = txtBemerkung.Text

            If chkTimeAvailable.Checked Then
                item.startdate = dtmVon.DateTime
                item.enddate = dtmBis.DateTime
                item.alldayevent = False
            Else
                item.startdate = dtmVon.DateTime
                ' The exclusive end is restored here. For example, a range from 10 May to 12 May
                ' is stored ending on 13 May.
                item.enddate = dtmBis.DateTime.AddDays(1)
                item.alldayevent = True
            End If

            ' If entryid is empty, the method returns before anything is deleted or created. The
            ' caller still closes the dialog.
            If item.entryid.Length = 0 Then
                MessageBox.Show(objLang.garnovexAbsence.TXT0065, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' An entryid of "MS-SQL Server" routes the save to clsDataConnector. There, the old
            ' record is deleted by its store name, and _EntryID is converted to an Integer, so
            ' that conversion throws unless _EntryID holds a number.
            If item.entryid = "MS-SQL Server" Then
                Dim conn As New clsDataConnector

                If _IsEditMode Then
                    If _StoreID = "garnovexAbsence" Then conn.DeleteAbsenceAppointment(CType(_EntryID, Integer))
                    If _StoreID = "garnovexWorkflow" Then conn.DeleteWorkflowAppointment(CType(_EntryID, Integer))
                End If

                conn.CreateAbsenceAppointment(item)
            Else
                If _IsEditMode Then
                    DeleteAbsenceAppointment(_EntryID, _StoreID)
                End If

                CreateAbsenceAppointment(item)

            End If

            ' The view is updated only after the store write succeeds. An exception skips this
            ' step and goes to HandleExeption.
            If _IsEditMode Then
                _parent.DeleteAbsenceAppointment(_appt)
            End If

            ' Anonymous copies are stored but not added to the parent view.
            If item.absenceid <> "Anonym" Then
                _parent.LoadAbsenceAppointment(item)
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            obj = Nothing
            item = Nothing
        End Try

    End Sub

    Private Sub DeleteAppointment()

        Try

            ' Here the store is chosen by DataStorage_garnovexAbsence, while saving chooses it by
            ' item.entryid. With any other value, only the view entry is removed.
            If DataStorage_garnovexAbsence = "OL" Then
                DeleteAbsenceAppointment(_EntryID, _StoreID)
            ElseIf DataStorage_garnovexAbsence = "SQL" Then
                Dim conn As New clsDataConnector
                If _StoreID = "garnovexAbsence" Then conn.DeleteAbsenceAppointment(CType(_EntryID, Integer))
                If _StoreID = "garnovexWorkflow" Then conn.DeleteWorkflowAppointment(CType(_EntryID, Integer))
            End If

            ' This line runs for every storage value. It is skipped only when a store deletion
            ' throws, because the exception jumps straight to Catch.
            _parent.DeleteAbsenceAppointment(_appt)

        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try

    End Sub

End Class
