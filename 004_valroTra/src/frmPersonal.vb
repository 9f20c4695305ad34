''' <summary>
''' A dialog for entering or editing one person's name, personnel number, section, active flag and
''' team memberships. The caller assigns the Pers* properties before showing it. Load copies the
''' backing fields into the controls, and the LostFocus and CheckedChanged handlers copy edits back,
''' so the properties hold the current values after the dialog closes. Teams travel as one
''' semicolon-separated string: the PersTeamName setter splits it into lstTeams, FillTeamGrid shows
''' that list, the add, edit and delete buttons change the list and refill the grid, and the getter
''' rebuilds the string from the grid rows. IsSaved tells the caller whether the save button closed
''' the form.
''' </summary>
Public Class frmPersonal

    'Variablendeklaration
    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    ''' <summary>
    ''' Working list of team names behind the grid; it is created only in SetTeamGridString, so
    ''' PersTeamName has to be assigned before the form loads for the grid to be filled.
    ''' </summary>
    Private lstTeams As List(Of String)

    Private _PersName As String = Nothing
    Private _PersNumber As String = Nothing
    Private _PersSection As String = Nothing
    ''' <summary>
    ''' Defaults to True, so a person starts out active unless the caller sets PersActive to False.
    ''' </summary>
    Private _PersActive As Boolean = True

    ''' <summary>
    ''' Set only by the save button; closing the form any other way leaves it False.
    ''' </summary>
    Private _IsSaved As Boolean = False

    Private Sub frmPersonal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Dim objTooltipName As ToolTip

        ' The section list is filled before its Text is set from _PersSection below.
        FillPersonalSectionList(cboAbteilung)

        'Übergebene Werte einsetzen

        txtName.Text = _PersName
        txtPersNr.Text = _PersNumber
        cboAbteilung.Text = _PersSection
        chkActive.Checked = _PersActive
        ' Builds the grid rows from lstTeams as it was set through PersTeamName.
        FillTeamGrid()


        'Text der Controls einsetzen
        Me.Text = objLang.garnovexAbsence.TXT0073
        lblName.Text = objLang.garnovexAbsence.TXT0057
        lblPersNr.Text = objLang.garnovexAbsence.TXT0007
        lblAbteilung.Text = objLang.garnovexAbsence.TXT0008
        lblStatus.Text = objLang.garnovexAbsence.TXT0074
        lblTeam.Text = objLang.garnovexAbsence.TXT0116
        ' The grid's first column holds the team name, and GetTeamGridString reads it by index 0.
        grdTeamName.Columns(0).HeaderText = objLang.garnovexAbsence.TXT0117
        chkActive.Text = objLang.garnovexAbsence.TXT0075
        btnSpeichern.Text = objLang.garnovexAbsence.TXT0024

        '#####################################################################################
        'ToolTips
        '#####################################################################################
        objTooltipName = New ToolTip
        objTooltipName.ToolTipTitle = objLang.garnovexAbsence.TXT0057
        objTooltipName.ToolTipIcon = ToolTipIcon.Info
        ' Only the name-lookup button gets a tooltip.
        objTooltipName.SetToolTip(btnName, objLang.garnovexAbsence.TXT0076)

    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpeichern.Click

        ' Callers read IsSaved after the dialog returns to decide whether to take over the
        ' property values.
        _IsSaved = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Name
    ''' </summary>
    Public Property PersName() As String
        Get
            Return _PersName
        End Get
        Set(ByVal Value As String)
            _PersName = Value
        End Set
    End Property

    ''' <summary>
    ''' PersonalNummer
    ''' </summary>
    Public Property PersNumber() As String
        Get
            Return _PersNumber
        End Get
        Set(ByVal Value As String)
            _PersNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Abteilung des Personals
    ''' </summary>
    Public Property PersSection() As String
        Get
            Return _PersSection
        End Get
        Set(ByVal Value As String)
            _PersSection = Value
        End Set
    End Property

    ''' <summary>
    ''' Teammitgliedschaften
    ''' </summary>
    Public Property PersTeamName() As String
        Get
            ' Reads the grid rather than lstTeams; the two agree because every list change is
            ' followed by FillTeamGrid.
            Return GetTeamGridString()
        End Get
        Set(ByVal Value As String)
            ' Replaces the whole team list; the grid itself is only filled later in Load.
            SetTeamGridString(Value)
        End Set
    End Property

    ''' <summary>
    ''' ActiveFlag
    ''' </summary>
    Public Property PersActive() As Boolean
        Get
            Return _PersActive
        End Get
        Set(ByVal Value As Boolean)
            _PersActive = Value
        End Set
    End Property

    ''' <summary>
    ''' Gibt zurück, ob gespeichert werden soll
    ''' </summary>
    Public ReadOnly Property IsSaved() As Boolean
        Get
            'Je nachdem, ob auf den OK-Button geklickt wurde, True/False zurückgeben
            Return _IsSaved
        End Get
    End Property

    Private Sub btnName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnName.Click

        'Adressbuch-Dialog aufrufen, um einen Namen auszuwählen

        Dim lstObjAddressees As List(Of clsObjects.RecipientListItem)
        Dim objAddressee As clsObjects.RecipientListItem

        Try

            ' Asks the address book for recipients; only the first entry of the returned list is
            ' used.
            lstObjAddressees = GetRecipientsFromAddressBook(objLang.garnovexAbsence.TXT0026, "", Nothing, Nothing, True)
            objAddressee = lstObjAddressees(0)
            ' Stored as surname, comma, given name: Nachname "B" and Vorname "A" give "B, A".
            _PersName = objAddressee.Nachname & ", " & objAddressee.Vorname


        Catch ex As Exception

            ' Any failure, including an empty result list, clears the name instead of keeping the
            ' previous one.
            _PersName = Nothing

        Finally

            ' Runs in both cases so the text box always shows the stored name.
            txtName.Text = _PersName
            objAddressee = Nothing
            lstObjAddressees = Nothing

        End Try

    End Sub

    Private Sub txtName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtName.LostFocus

        ' Typed edits reach the backing fields only when a control loses focus, as happens when
        ' the user clicks the save button.
        _PersName = txtName.Text

    End Sub

    Private Sub txtPersNr_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPersNr.LostFocus

        _PersNumber = txtPersNr.Text

    End Sub

    Private Sub cboAbteilung_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboAbteilung.LostFocus

        If cboAbteilung.Text.Length > 0 Then

            ' A section text for which ExistsPersonalTeamName returns True is refused: the user is
            ' warned and the box is cleared.
            If ExistsPersonalTeamName(cboAbteilung.Text) Then

                MessageBox.Show(objLang.garnovexAbsence.TXT0121, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboAbteilung.Text = String.Empty

            End If

        End If

        ' An empty or refused entry is stored as an empty string.
        _PersSection = cboAbteilung.Text

    End Sub

    Private Sub chkActive_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkActive.CheckedChanged

        _PersActive = chkActive.Checked

    End Sub

    Private Sub SetTeamGridString(ByVal value As String)

        Dim arrTeams As String() = Nothing
        Dim strTeam As String = Nothing

        Try

            ' Each call starts a new list, so teams from an earlier assignment are discarded.
            lstTeams = New List(Of String)

            'Übergebenen String splitten

            arrTeams = value.Split(Convert.ToChar(";"))

            'Array durchlaufen und in Liste speichern

            For Each strTeam In arrTeams

                ' Empty pieces from doubled or trailing separators are skipped: "A;;B;" yields A
                ' and B.
                If strTeam.Length > 0 Then

                    lstTeams.Add(strTeam)

                End If

            Next

        Catch ex As Exception

            'Fehlerbehandlung
            HandleExeption(ex)

        End Try

    End Sub

    Private Function GetTeamGridString() As String

        Dim strGridValue As String = String.Empty
        Dim row As DataGridViewRow

        Try

            'Durchlaufen aller Zeilen und Werte holen

            For Each row In grdTeamName.Rows

                ' Rows whose cell text is empty add nothing to the string.
                If row.Cells(0).Value.ToString.Length > 0 Then

                    strGridValue &= row.Cells(0).Value.ToString & ";"

                End If

            Next

            If strGridValue.Length > 0 Then

                ' Strips the trailing separator: rows A and B build "A;B;" and return "A;B"; with
                ' no rows the result stays empty.
                strGridValue = strGridValue.Substring(0, strGridValue.Length - 1)

            End If

        Catch ex As Exception

            HandleExeption(ex)
            ' On any error the caller gets an empty string rather than a partial list.
            strGridValue = String.Empty

        End Try

        Return strGridValue

    End Function

    Private Sub FillTeamGrid()

        Dim strTeamName As String

        ' The grid is cleared first, so calling this after each list change rebuilds it in list
        ' order.
        Try

            'Daten-Grid leeren
            grdTeamName.Rows.Clear()

            For Each strTeamName In lstTeams

                grdTeamName.Rows.Add(strTeamName)

            Next

        Catch ex As Exception

            HandleExeption(ex)

        End Try

    End Sub

    Private Sub btnTeamDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTeamDelete.Click

        Dim strTeamName As String

        ' With no selected row, SelectedRows(0) throws and the error goes to HandleExeption,
        ' leaving the list unchanged; Remove drops only the first matching name.
        Try

            'Gewählte Zeile ermitteln
            strTeamName = grdTeamName.SelectedRows(0).Cells("colTeamName").Value.ToString

            'Aus Liste löschen
            lstTeams.Remove(strTeamName)

            'Grid neu füllen
            FillTeamGrid()

        Catch ex As Exception

            HandleExeption(ex)

        End Try

    End Sub

    Private Sub btnTeamAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTeamAdd.Click

        Dim objfrmTeamName As frmTeamName = Nothing
        Dim strTeam As String

        Try

            objfrmTeamName = New frmTeamName

            ' An empty TeamName opens the dialog blank for a new entry.
            objfrmTeamName.TeamName = String.Empty
            objfrmTeamName.ShowDialog()

            If objfrmTeamName.IsSaved Then

                strTeam = objfrmTeamName.TeamName

                'In Liste aufnehmen
                If Not strTeam Is Nothing AndAlso strTeam.Length > 0 Then

                    ' Appended at the end; the list is not checked for the name, so the same team
                    ' can appear twice.
                    lstTeams.Add(strTeam)

                    'Daten-Grid erneut füllen
                    FillTeamGrid()

                End If

            End If

        Catch ex As Exception

            HandleExeption(ex)

        Finally

            ' The dialog is disposed whether or not it was saved or an error occurred.
            If objfrmTeamName IsNot Nothing Then objfrmTeamName.Dispose()

        End Try

    End Sub

    Private Sub btnTeamEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTeamEdit.Click

        Dim objfrmTeamName As frmTeamName = Nothing
        Dim strOldTeam As String
        Dim strNewTeam As String

        ' As with delete, no selected row ends in HandleExeption before any dialog opens.
        Try

            'Ausgewählten String holen
            strOldTeam = grdTeamName.SelectedRows(0).Cells("colTeamName").Value.ToString

            objfrmTeamName = New frmTeamName

            objfrmTeamName.TeamName = strOldTeam
            objfrmTeamName.ShowDialog()

            If objfrmTeamName.IsSaved Then

                strNewTeam = objfrmTeamName.TeamName

                'In Liste aufnehmen
                If Not strNewTeam Is Nothing AndAlso strNewTeam.Length > 0 Then

                    ' The old name is removed and the new one appended, so an edited team moves to
                    ' the end of the grid; a cancelled or empty edit leaves the list as it was.
                    lstTeams.Remove(strOldTeam)

                    lstTeams.Add(strNewTeam)

                    'Daten-Grid erneut füllen
                    FillTeamGrid()

                End If

            End If

        Catch ex As Exception

            HandleExeption(ex)

        Finally

            If objfrmTeamName IsNot Nothing Then objfrmTeamName.Dispose()

        End Try

    End Sub

End Class
