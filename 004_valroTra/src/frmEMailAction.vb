''' <summary>
''' A dialog that edits one recipient setting: a kind of application chosen from a combo box, one
''' e-mail recipient, and a flag for sending application data. The caller sets the properties before
''' showing the form. Load then fills the list, selects the matching entry and shows the recipient.
''' The change handlers, the address-book button and the text box write the user's edits straight
''' into the backing fields, so the properties change even when the form is closed without saving.
''' IsSaved is set only by the save button, and it is what tells the caller that the edits were
''' confirmed.
''' </summary>
Public Class frmEMailAction
    ''' <summary>
    ''' The language object is fetched when the form is constructed, so the add-in's current
    ''' instance must already be an OutlookAddIn at that point.
    ''' </summary>
    Private objLang As clsLanguages = DirectCast(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

#Region "DeclarationsAndConstructor"
    Private _ApptTypeID As String = Nothing
    Private _ApptTypeName As String = Nothing
    Private _RecipEMail As String = Nothing
    Private _RecipName As String = Nothing
    Private _PubData As Boolean = False
    ''' <summary>
    ''' Stays False for every way of closing the form except the save button.
    ''' </summary>
    Private _IsSaved As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub
#End Region


#Region "Events"
    Private Sub frmEMailAction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call modHelperFunctions.FillKindsOfApplicationList(cboAntragsart)

        ' This relies on a KeyValuePair comparing equal by both key and value, so a list entry is
        ' selected only if the ID and the name both match it.
        cboAntragsart.SelectedItem = New System.Collections.Generic.KeyValuePair(Of String, String)(_ApptTypeID, _ApptTypeName)
        ' Assigning Checked raises CheckedChanged only when the value differs, and the handler
        ' then stores the same value back.
        chkAntragsdaten.Checked = _PubData
        ' TypeOf ... Is String is False for Nothing, so it guards each Trim call. The e-mail is
        ' trimmed but the name is not.
        If TypeOf (_RecipName) Is String AndAlso _RecipName.Trim.Length > 0 AndAlso TypeOf (_RecipEMail) Is String AndAlso _RecipEMail.Trim.Length > 0 Then
            txtEmpfänger.Text = _RecipName & " (" & _RecipEMail.Trim & ")"
        ElseIf String.IsNullOrEmpty(_RecipName) AndAlso TypeOf (_RecipEMail) Is String AndAlso _RecipEMail.Trim.Length > 0 Then
            txtEmpfänger.Text = _RecipEMail.Trim
        End If

#Region "SetLanguageLabels"
        'Sprachdefinitonen
        Me.Text = objLang.garnovexWorkflow.TXT0105
        lblAntragsart.Text = objLang.garnovexWorkflow.TXT0004                        'Antragsart (fett)
        lblEmpfänger.Text = objLang.garnovexWorkflow.TXT0091                         'Empfänger (EMail)
        lblAntragsdaten.Text = objLang.garnovexWorkflow.TXT0054                      'Antragsdaten
        chkAntragsdaten.Text = objLang.garnovexWorkflow.TXT0099                      'Daten veröffentlichen
        btnSpeichern.Text = objLang.garnovexWorkflow.TXT0035                         'Konfiguration speichern

        'Antragsart
        Dim tooltipAA As New ToolTip()
        tooltipAA.ToolTipTitle = objLang.garnovexWorkflow.TXT0004     'Antragsart
        tooltipAA.ToolTipIcon = ToolTipIcon.Info
        tooltipAA.SetToolTip(Me.picAntragsart, objLang.garnovexWorkflow.TXT0096)     'Wählen Sie die Antragsart, die Sie in der Empfängerliste konfigurieren wollen.

        'Empfänger
        Dim tooltipEM As New ToolTip()
        tooltipEM.ToolTipTitle = objLang.garnovexWorkflow.TXT0103    'Empfänger
        tooltipEM.ToolTipIcon = ToolTipIcon.Info
        tooltipEM.SetToolTip(Me.picEmpfänger, objLang.garnovexWorkflow.TXT0104)      'Hier können Sie einen Empfänger festlegen, der eine E-Mail über die Nutzung von kontingentierten Anträgen/Querschnittsaufträgen erhält.

        Dim tooltipRecipient As New ToolTip
        tooltipRecipient.ToolTipTitle = objLang.garnovexWorkflow.TXT0102 'Empfänger
        tooltipRecipient.ToolTipIcon = ToolTipIcon.Info
        tooltipRecipient.SetToolTip(Me.btnEmpfänger, objLang.garnovexWorkflow.TXT0113) 'Mit dieser Schaltfläche öffnen Sie Ihr E-Mail-Adressbuch und können hierrüber einen Empfänger festlegen.

        'Antragsdaten
        Dim tooltipDaten As New ToolTip()
        tooltipDaten.ToolTipTitle = objLang.garnovexWorkflow.TXT0054         'Antragsdaten
        tooltipDaten.ToolTipIcon = ToolTipIcon.Info
        tooltipDaten.SetToolTip(Me.picAntragsdaten, objLang.garnovexWorkflow.TXT0098) 'Setzen Sie diese Option, um Antragsdaten in der E-Mail an den Empfänger zu versenden.
#End Region
    End Sub

    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click
        ' The flag is set before Close so the caller can read it once the form has shut.
        _IsSaved = True
        Me.Close()
    End Sub
#End Region


#Region "Properties"
    Public Property ApptTypeID() As String
        Set(ByVal value As String)
            _ApptTypeID = value
        End Set
        Get
            Return _ApptTypeID
        End Get
    End Property
    Public Property ApptTypeName() As String
        Set(ByVal value As String)
            _ApptTypeName = value
        End Set
        Get
            Return _ApptTypeName
        End Get
    End Property
    Public Property RecipEMail() As String
        Set(ByVal value As String)
            _RecipEMail = value
        End Set
        Get
            Return _RecipEMail
        End Get
    End Property
    Public Property RecipName() As String
        Set(ByVal value As String)
            _RecipName = value
        End Set
        Get
            Return _RecipName
        End Get
    End Property
    Public Property PubData() As Boolean
        Set(ByVal value As Boolean)
            _PubData = value
        End Set
        Get
            Return _PubData
        End Get
    End Property
    Public ReadOnly Property IsSaved As Boolean
        Get
            Return _IsSaved
        End Get
    End Property
#End Region


    Private Sub cboAntragsart_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboAntragsart.SelectedIndexChanged
        ' The ID and the name come from the same selected pair, so the two fields always describe
        ' one list entry.
        Me._ApptTypeID = CType(cboAntragsart.SelectedItem, System.Collections.Generic.KeyValuePair(Of String, String)).Key
        Me._ApptTypeName = CType(cboAntragsart.SelectedItem, System.Collections.Generic.KeyValuePair(Of String, String)).Value
    End Sub

    Private Sub chkDaten_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAntragsdaten.CheckedChanged
        ' Keeps the field in step with the box, so PubData reflects the box even without saving.
        Me._PubData = chkAntragsdaten.Checked
    End Sub

    Private Sub btnEmpfänger_Click(sender As Object, e As System.EventArgs) Handles btnEmpfänger.Click
        Dim returnVal As System.Collections.Generic.List(Of clsObjects.RecipientListItem)
        Dim aEmpfänger As clsObjects.RecipientListItem
        Try
            returnVal = modHelperFunctions.GetRecipientsFromAddressBook(objLang.garnovexWorkflow.TXT0102, objLang.garnovexWorkflow.TXT0103, Nothing, Nothing, True) 'Empfänger / Bitte wählen Sie einen oder mehrere Empfänger aus.
            ' Only the first chosen recipient is used. An empty or missing list throws here, and
            ' the Catch keeps the values already set.
            aEmpfänger = returnVal.Item(0)
            _RecipEMail = aEmpfänger.EMail
            ' The display name is built as "Nachname, Vorname". Unlike in Load, the e-mail is not
            ' trimmed here.
            _RecipName = aEmpfänger.Nachname & ", " & aEmpfänger.Vorname
            ' Setting Text from code leaves Modified False, so the LostFocus handler does not
            ' overwrite the fields just set.
            txtEmpfänger.Text = _RecipName & " (" & _RecipEMail & ")"
        Catch ex As Exception
            ' Nothing was chosen, so the recipient and the box stay as they were.
        Finally
            ' Only the local references are released; the recipient stored in the fields is
            ' unaffected.
            aEmpfänger = Nothing
            returnVal = Nothing
        End Try
    End Sub

    Private Sub txtEmpfänger_LostFocus(sender As Object, e As System.EventArgs) Handles txtEmpfänger.LostFocus
        ' Modified is True only after the user has typed in the box, so text set by Load or by the
        ' address book is ignored.
        If Not Me.txtEmpfänger.Modified Then Return
        ' The whole text is taken as the address. If the user edits a "Name (address)" entry, that
        ' entire string becomes the e-mail.
        Me._RecipEMail = Me.txtEmpfänger.Text
        ' Clearing the name makes Load show the typed address alone the next time the form opens.
        Me._RecipName = String.Empty
    End Sub
End Class
