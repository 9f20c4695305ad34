' Dialog for configuring a calendar action: the user picks an application type, a target calendar
' and two flags. The target is a local Outlook folder, another mailbox's shared calendar via
' Redemption, or, when absence data is stored in SQL, a SQL Server marker. The caller sets the
' public properties before the form loads, and Load copies them into the controls. Control events
' then write user changes back into the same private fields. After the form closes, the caller
' reads the properties and checks IsSaved to tell a save from a plain close.
Option Explicit On

Imports valroTra.clsLanguages
Imports redemption
Imports Microsoft.Office.Interop

Public Class frmApptAction

    ''' <summary>
    ''' Read from the running add-in when the form is constructed, so the add-in instance must
    ''' already exist; CType throws if CurrentInstance is not an OutlookAddIn.
    ''' </summary>
    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

    ''' <summary>
    ''' Fills the lists first and then pushes stored values into the controls. Setting Checked and
    ''' SelectedItem here also fires the change handlers, which write the same values back into the
    ''' fields.
    ''' </summary>
    Private Sub frmApptAction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Antragstypen auflisten
        FillKindsOfApplicationList(cboAntragsart)
        cboKalender.Items.Add(objLang.garnovexWorkflow.TXT0094)
        cboKalender.Items.Add(objLang.garnovexWorkflow.TXT0095)

        ' The item text must be exactly "MS-SQL Server", because cboKalender_SelectedValueChanged
        ' recognises this option by comparing the displayed text to that literal.
        If modSettings.DataStorage_garnovexAbsence = "SQL" Then
            ' Kalender auf SQL-Server erlauben
            cboKalender.Items.Add("MS-SQL Server")
        End If

        ' KeyValuePair is a structure compared by value, so this selects the list entry whose key
        ' and name both equal the stored pair.
        cboAntragsart.SelectedItem = New KeyValuePair(Of String, String)(_ApptTypeID, _ApptTypeName)
        ' Only the text box is filled; cboKalender stays unselected, so loading opens no picker.
        txtKalender.Text = _CalPath
        chkDaten.Checked = _PubData
        chkAnonym.Checked = _Anonym
        Me.Text = objLang.garnovexWorkflow.TXT0093  '"Termin-Action konfigurieren"
        lblAntragsart.Text = objLang.garnovexWorkflow.TXT0004  '"Antragsart (garnovexWorkflow):"
        lblAntragsdaten.Text = objLang.garnovexWorkflow.TXT0054  '"Antragsdaten (garnovexWorkflow):"
        chkDaten.Text = objLang.garnovexWorkflow.TXT0099  '"Daten aller Antragsinhalte veröffentlichen"
        btnSpeichern.Text = objLang.garnovexWorkflow.TXT0035  '"Konfiguration speichern"
        lblKalender.Text = objLang.garnovexWorkflow.TXT0089  '"Outlook-Kalender:"
        lblTermin.Text = objLang.garnovexWorkflow.TXT0124 '"Kalender-Termin (CommonMessageAction.BookCalendarItem)"
        chkAnonym.Text = objLang.garnovexWorkflow.TXT0125 '"Kalendertermin anonymisieren"

        ' Keeps the label consistent with the extra SQL option added above.
        If modSettings.DataStorage_garnovexAbsence = "SQL" Then
            lblKalender.Text &= " \ MS-SQL Server"
        End If

        ' Tooltip für Antragsart:
        Dim ttAntragsart As New ToolTip()
        ttAntragsart.ToolTipTitle = objLang.garnovexWorkflow.TXT0004 '"Antragsart (garnovexWorkflow):"
        ttAntragsart.ToolTipIcon = ToolTipIcon.Info
        ttAntragsart.SetToolTip(picAntragsart, objLang.garnovexWorkflow.TXT0096) '"Mit standardisierten Abwesenheitsanträgen stehen automatisierbare Actions zur Verfügung."

        ' Tooltip für Outlook-Kalender:
        Dim ttOutlook As New ToolTip()
        ttOutlook.ToolTipTitle = objLang.garnovexWorkflow.TXT0089 '"Outlook-Kalender:"
        ttOutlook.ToolTipIcon = ToolTipIcon.Info
        ttOutlook.SetToolTip(picKalender, objLang.garnovexWorkflow.TXT0097) '"Externer Kalender wird automatisch anhand des Namens des Termins unterstützt."

        'Tooltip für Antragsdaten
        Dim ttAntragsdaten As New ToolTip()
        ttAntragsdaten.ToolTipTitle = objLang.garnovexWorkflow.TXT0054 '"Antragsdaten (garnovexWorkflow):"
        ttAntragsdaten.ToolTipIcon = ToolTipIcon.Info
        ttAntragsdaten.SetToolTip(picAntragsdaten, objLang.garnovexWorkflow.TXT0098) '"Inhalte der Inputfelder:"

        'Tooltip für Termine
        Dim ttTermin As New ToolTip()
        ttTermin.ToolTipTitle = objLang.garnovexWorkflow.TXT0124 '"Kalender-Termin (CommonMessageAction.BookCalendarItem)"
        ttTermin.ToolTipIcon = ToolTipIcon.Info
        ttTermin.SetToolTip(picTermin, objLang.garnovexWorkflow.TXT0126) '"Termin wird anhand der Anwesenheiten berechnet." & Chr(10) & "Nur wenn der Termin '[Frei/Gebucht]' 'Gebucht' ist wird der Termin übertragen."

    End Sub

    ''' <summary>
    ''' Runs on every selection change and opens the matching picker at once. The options are told
    ''' apart by their displayed text. Path, entry ID and store ID are always set together.
    ''' Cancelling a dialog exits early, but Finally still runs, so the text box keeps showing the
    ''' previous path.
    ''' </summary>
    Private Sub cboKalender_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKalender.SelectedValueChanged
        Dim objApp As Outlook.Application = CType(CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication(), Outlook.Application)
        Dim objOutlookFolder As Outlook.MAPIFolder = Nothing
        Dim objRDORecipients As Global.Redemption.RDORecipients
        Dim objRDORecipient As Global.Redemption.RDORecipient
        Dim objRDOFolder As Global.Redemption.RDOFolder
        Dim objRDOSession As Global.Redemption.RDOSession = Nothing
        Try
            If cboKalender.Text = objLang.garnovexWorkflow.TXT0094 Then
                ' Kalender auf lokalem Outlook-Account
                objOutlookFolder = objApp.Session.PickFolder()
                'Dialog schließen führt zu Fehlern
                If objOutlookFolder Is Nothing Then
                    ' Das wars dann...
                    Exit Sub
                Else
                    ' Only folders whose default item type is appointment are accepted. Picking a
                    ' mail folder, for example, shows a message and leaves the earlier calendar
                    ' selection unchanged.
                    If objOutlookFolder.DefaultItemType = Outlook.OlItemType.olAppointmentItem Then
                        _CalPath = GetFolderFullPath(objOutlookFolder)
                        _CalEntryID = objOutlookFolder.EntryID
                        _CalStoreID = objOutlookFolder.StoreID
                    Else
                        MessageBox.Show(objLang.garnovexWorkflow.TXT0101, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) '"Bitte wählen Sie einen Kalender! (DefaultMessageClass = IPM.Appointment")
                    End If
                End If
            ElseIf cboKalender.Text = objLang.garnovexWorkflow.TXT0095 Then
                ' Kalender auf anderem Exchange-Account
                objRDOSession = Redemption.RedemptionLoader.new_RDOSession()

                ' Logon can throw; the Catch block then clears the selection, and Finally logs off
                ' only if a session was actually established.
                objRDOSession.Logon()

                objRDORecipients = objRDOSession.AddressBook.ShowAddressBook(, objLang.garnovexWorkflow.TXT0100, True)
                '"Bitte das Postfach bzw. den Benutzer wählen, für den die Kalenderdaten ermittelt werden sollen: "
                If objRDORecipients Is Nothing OrElse objRDORecipients.Count = 0 Then
                    ' An empty or cancelled address-book selection ends the handler here, leaving
                    ' the stored calendar unchanged.
                    Exit Sub
                End If
                ' Index 1 is taken as the first entry; any further selected recipients are
                ' ignored.
                objRDORecipient = objRDORecipients.Item(1)

                If Not objRDORecipient Is Nothing Then
                    'Übergabe des RDORecipients an den neuen SharedDefaultFolder
                    objRDOFolder = objRDOSession.GetSharedDefaultFolder(objRDORecipient, rdoDefaultFolders.olFolderCalendar)
                    ' Builds a display path, for example recipient "Meier" with folder "Kalender"
                    ' gives "\\Meier\Kalender"; the IDs below identify the folder.
                    _CalPath = "\\" & objRDORecipient.Name & "\" & objRDOFolder.Name
                    _CalEntryID = objRDOFolder.EntryID
                    _CalStoreID = objRDOFolder.StoreID
                End If
            ElseIf cboKalender.Text = "MS-SQL Server" Then
                ' All three values hold the same marker, so a consumer can detect the SQL target
                ' from any one of them.
                _CalPath = "MS-SQL Server"
                _CalEntryID = "MS-SQL Server"
                _CalStoreID = "MS-SQL Server"
            End If
        Catch ex As Exception
            ' On any failure all three values are cleared together, so no mix of old and new
            ' location data remains.
            MessageBox.Show(ex.Message, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            _CalPath = Nothing
            _CalEntryID = Nothing
            _CalStoreID = Nothing
        Finally
            ' Anzeigen
            txtKalender.Text = _CalPath
            ' Standard-Controls aufzeichen (wg. Redemption...)
            chkDaten.Focus()
            ' Cleanup outlookobjects
            objApp = Nothing
            objOutlookFolder = Nothing
            ' Cleanup Redemption
            If objRDOSession IsNot Nothing AndAlso objRDOSession.LoggedOn Then
                objRDOSession.Logoff()
            End If
            objRDOSession = Nothing
            objRDORecipients = Nothing
            objRDORecipient = Nothing
            objRDOFolder = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' _IsSaved is set only here; closing the window any other way leaves it False so the caller
    ''' can discard the edits.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        _IsSaved = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' This and the following properties pass straight through to the backing fields that Load
    ''' reads and the control handlers update.
    ''' </summary>
    Public Property ApptTypeID() As String
        Get
            Return _ApptTypeID
        End Get
        Set(ByVal value As String)
            _ApptTypeID = value
        End Set
    End Property

    Public Property ApptTypeName() As String
        Get
            Return _ApptTypeName
        End Get
        Set(ByVal value As String)
            _ApptTypeName = value
        End Set
    End Property

    Public Property CalPath() As String
        Get
            Return _CalPath
        End Get
        Set(ByVal value As String)
            _CalPath = value
        End Set
    End Property

    Public Property CalEntryID() As String
        Get
            Return _CalEntryID
        End Get
        Set(ByVal value As String)
            _CalEntryID = value
        End Set
    End Property

    Public Property CalStoreID() As String
        Get
            Return _CalStoreID
        End Get
        Set(ByVal value As String)
            _CalStoreID = value
        End Set
    End Property

    Public Property PubData() As Boolean
        Get
            Return _PubData
        End Get
        Set(ByVal value As Boolean)
            _PubData = value
        End Set
    End Property

    Public Property Anonym() As Boolean
        Get
            Return _Anonym
        End Get
        Set(ByVal value As Boolean)
            _Anonym = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only; only the save button sets the value.
    ''' </summary>
    Public ReadOnly Property IsSaved() As Boolean
        Get
            Return _IsSaved
        End Get
    End Property

    ''' <summary>
    ''' Backing fields shared by the properties, Load and the event handlers; every field starts
    ''' empty or False until the caller or the user sets it.
    ''' </summary>
    Private _ApptTypeID As String = Nothing
    Private _ApptTypeName As String = Nothing
    Private _CalPath As String = Nothing
    Private _CalEntryID As String = Nothing
    Private _CalStoreID As String = Nothing
    Private _PubData As Boolean = vbFalse
    Private _Anonym As Boolean = vbFalse
    Private _IsSaved As Boolean = vbFalse

    Private Sub cboAntragsart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAntragsart.SelectedIndexChanged
        ' With no item selected, converting Nothing to the structure yields an empty pair, so both
        ' fields become Nothing.
        Me._ApptTypeID = CType(Me.cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Key
        Me._ApptTypeName = CType(Me.cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Value
    End Sub

    Private Sub chkDaten_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDaten.CheckedChanged
        ' Keeps _PubData in step with the checkbox, so PubData reflects the latest state even if
        ' the form is closed without saving.
        Me._PubData = chkDaten.Checked
    End Sub

    Private Sub chkAnonym_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnonym.CheckedChanged
        ' Same pattern as chkDaten: the checkbox state goes straight into _Anonym for the Anonym
        ' property.
        Me._Anonym = chkAnonym.Checked
    End Sub
End Class
