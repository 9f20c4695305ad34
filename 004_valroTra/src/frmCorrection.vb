''' <summary>
''' A dialog for entering or editing one absence correction for an employee. The caller sets the
''' Friend properties before showing the form, and Load copies them into the localized controls. A
''' successful save copies the controls back into the same backing fields, stamps the current user
''' and date, sets IsSaved and closes the form. The caller then reads the properties, using IsSaved
''' to tell whether the user confirmed. PersName and AbsenceID must not be Nothing when Load runs,
''' because their Length is read there.
''' </summary>
Public Class frmCorrection

#Region " Class Level Declarations "

    ''' <summary>
    ''' Taken from the running add-in instance when the form is constructed; every label and message
    ''' text comes from it.
    ''' </summary>
    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    Private objPersonal As clsPersonal = Nothing
    ''' <summary>
    ''' Used both to check the correction value and to turn it into its formatted form.
    ''' </summary>
    Private objDateAndTime As clsDateAndTime = New clsDateAndTime

    Private _persname As String
    Private _persnumber As String
    Private _absenceid As String
    Private _absencename As String
    Private _corrdate As DateTime
    Private _corrvalue As String
    Private _corrnote As String
    Private _editname As String
    Private _editdate As DateTime
    ''' <summary>
    ''' Becomes True only after every save check passes, so closing the form any other way leaves it
    ''' False.
    ''' </summary>
    Private _issaved As Boolean = False

#End Region

#Region " Buildin Functions "

    Private Sub frmCorrection_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            '** set Labels (with corresponding language)
            dtmCorrDate.CustomFormat = objLang.General.TXT0016
            Me.Text = objLang.garnovexAbsence.TXT0068
            lblDatum.Text = objLang.garnovexAbsence.TXT0069
            lblKorrekturwert.Text = objLang.garnovexAbsence.TXT0070
            lblMitarbeiter.Text = objLang.garnovexAbsence.TXT0057
            lblAbwesenheit.Text = objLang.garnovexAbsence.TXT0001
            lblBemerkung.Text = objLang.garnovexAbsence.TXT0060
            btnSpeichern.Text = objLang.garnovexAbsence.TXT0024

            '** fill dropdownlist with abscences
            modHelperFunctions.FillKindsOfAbsenceList(cboAbwesenheit)
            ' Both lists are filled before the presets below, since a selection can only be set on
            ' items already present.
            modHelperFunctions.FillPersonalList(cboMitarbeiter)

            '** preset selected Perso
            If _persname.Length > 0 Then
                objPersonal = New clsPersonal
                ' The looked-up ID is assigned as SelectedValue, so the match depends on the value
                ' member that FillPersonalList sets up.
                Dim nPersID As Integer = objPersonal.GetPersID(_persname, _persnumber)

                cboMitarbeiter.SelectedValue = nPersID
            Else
                cboMitarbeiter.SelectedItem = Nothing
            End If

            '** preset selected absence
            If _absenceid.Length > 0 Then
                ' KeyValuePair is a structure compared by value, so a freshly built pair selects
                ' the list entry only if both its key and its name match.
                cboAbwesenheit.SelectedItem = New KeyValuePair(Of String, String)(_absenceid, _absencename)
            Else
                cboAbwesenheit.SelectedItem = Nothing
            End If

            '** set values
            dtmCorrDate.Value = _corrdate
            txtCorrValue.Text = _corrvalue
            txtCorrNote.Text = _corrnote

            '** last edit
            lblEditName.Text = objLang.garnovexAbsence.TXT0071 & " " & _editname
            ' The date is joined using its default string form, which includes a time part.
            lblEditDate.Text = objLang.garnovexAbsence.TXT0072 & " " & _editdate

        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        Finally
            ' The lookup object is needed only during Load and is released whether or not the
            ' lookup succeeded.
            objPersonal = Nothing
        End Try

    End Sub

#End Region

#Region " Public Properties "

    Friend Property PersName() As String
        Get
            Return _persname
        End Get
        Set(value As String)
            _persname = value
        End Set
    End Property
    Friend Property PersNumber() As String
        Get
            Return _persnumber
        End Get
        Set(value As String)
            _persnumber = value
        End Set
    End Property
    Friend Property AbsenceID() As String
        Get
            Return _absenceid
        End Get
        Set(value As String)
            _absenceid = value
        End Set
    End Property
    Friend Property AbsenceName() As String
        Get
            Return _absencename
        End Get
        Set(value As String)
            _absencename = value
        End Set
    End Property
    Friend Property CorrDate() As DateTime
        Get
            Return _corrdate
        End Get
        Set(value As DateTime)
            _corrdate = value
        End Set
    End Property
    Friend Property CorrValue() As String
        Get
            Return _corrvalue
        End Get
        Set(value As String)
            _corrvalue = value
        End Set
    End Property
    Friend Property CorrNote() As String
        Get
            Return _corrnote
        End Get
        Set(value As String)
            _corrnote = value
        End Set
    End Property
    Friend Property EditName() As String
        Get
            Return _editname
        End Get
        Set(value As String)
            _editname = value
        End Set
    End Property
    Friend Property EditDate() As DateTime
        Get
            Return _editdate
        End Get
        Set(value As DateTime)
            _editdate = value
        End Set
    End Property
    Friend ReadOnly Property IsSaved() As Boolean
        Get
            Return _issaved
        End Get
    End Property

#End Region

#Region " Buildin Functions "

    ''' <summary>
    ''' Checks run in the order person, absence, value; a failing check focuses its control and
    ''' leaves without closing, so the user can correct the input and retry.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click

        Try

            '** person is obligatory
            If cboMitarbeiter.SelectedItem Is Nothing Then
                MessageBox.Show(objLang.garnovexAbsence.TXT0066, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboMitarbeiter.Focus()
                Exit Sub
            Else
                ' The person items are DataRowViews with PersName and PersNumber columns; these
                ' fields are overwritten before the later checks run, so an aborted save may
                ' already have changed them.
                Dim drv As DataRowView = CType(cboMitarbeiter.SelectedItem, DataRowView)
                _persname = drv.Item("PersName").ToString
                _persnumber = drv.Item("PersNumber").ToString
            End If

            '** get selected absence type
            If cboAbwesenheit.SelectedItem Is Nothing Then
                MessageBox.Show(objLang.garnovexAbsence.TXT0067, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboAbwesenheit.Focus()
                Exit Sub
            Else
                ' This cast expects every absence item to be a KeyValuePair(Of String, String).
                _absenceid = CType(cboAbwesenheit.SelectedItem, KeyValuePair(Of String, String)).Key
                _absencename = CType(cboAbwesenheit.SelectedItem, KeyValuePair(Of String, String)).Value
            End If

            '** check whether the correction value is valid or not
            If objDateAndTime.IsValidValue(txtCorrValue.Text, True) = False Then
                ' No message is shown here when the value is rejected.
                txtCorrValue.Focus()
                Exit Sub
            Else
                '** get formatted values
                _corrvalue = objDateAndTime.GetFormattedValue(txtCorrValue.Text)
            End If

            ' The picker's date is taken as it stands, with no further check.
            _corrdate = dtmCorrDate.Value
            _corrnote = txtCorrNote.Text

            ' Date.Today has no time of day, so EditDate records only the day of the edit.
            _editname = modHelperFunctions.GetCurrentUserName
            _editdate = Date.Today
            _issaved = True

            '** close
            Me.Close()

        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Formats a valid value as soon as the box loses focus, using the same check as the save;
    ''' invalid text is left as typed so that the save rejects it.
    ''' </summary>
    Private Sub txtCorrValue_LostFocus(sender As Object, e As EventArgs) Handles txtCorrValue.LostFocus

        '** check whether the correction value is valid or not
        If objDateAndTime.IsValidValue(txtCorrValue.Text, True) = True Then
            '** get formatted values
            txtCorrValue.Text = objDateAndTime.GetFormattedValue(txtCorrValue.Text)
        End If

    End Sub

#End Region

End Class
