' A dialog for editing a text template tied to an application kind: the caller sets the ID, name
' and comment properties, and Load then fills the combo box, selects the matching entry and shows
' the text. Changing the selection and leaving the text box write back into the fields. The save
' button sets IsSaved before closing, so the caller should check IsSaved before reading the
' properties.
Imports System.Windows.Forms


Public Class frmTextvorlage

    ''' <summary>
    ''' The language object is taken from the running add-in instance when the form is created, so
    ''' that instance must exist before the form is constructed.
    ''' </summary>
    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

    Private _ApptTypeID As String = Nothing
    Private _ApptTypeName As String = Nothing
    Private _Commenttext As String = Nothing
    Private _IsSaved As Boolean = False

    Private Sub frmTextvorlage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillKindsOfApplicationList(cboAntragsart)
        ' Selection works only if the list holds a KeyValuePair with the same key and value. A
        ' successful selection raises SelectedIndexChanged, which rewrites both fields from that
        ' entry.
        cboAntragsart.SelectedItem = New KeyValuePair(Of String, String)(_ApptTypeID, _ApptTypeName)
        txtText.Text = _Commenttext

        Me.Text = objLang.garnovexWorkflow.TXT0121
        lblAntragsart.Text = objLang.garnovexWorkflow.TXT0004
        lblText.Text = objLang.garnovexWorkflow.TXT0120

        btnSpeichern.Text = objLang.garnovexWorkflow.TXT0035

        Dim tip As New ToolTip
        tip.ToolTipTitle = objLang.garnovexWorkflow.TXT0004
        tip.ToolTipIcon = ToolTipIcon.Info
        tip.SetToolTip(picAntragsart, objLang.garnovexWorkflow.TXT0015)

        Dim tip1 As New ToolTip
        tip1.ToolTipTitle = objLang.garnovexWorkflow.TXT0120
        tip1.ToolTipIcon = ToolTipIcon.Info
        tip1.SetToolTip(picText, objLang.garnovexWorkflow.TXT0122)
    End Sub

    Public Property ApptTypeID As String
        Get
            Return _ApptTypeID
        End Get
        Set(value As String)
            _ApptTypeID = value
        End Set
    End Property

    Public Property ApptTypeName As String
        Get
            Return _ApptTypeName
        End Get
        Set(value As String)
            _ApptTypeName = value
        End Set
    End Property

    Public Property Commenttext As String
        Get
            Return _Commenttext
        End Get
        Set(value As String)
            _Commenttext = value
        End Set
    End Property

    Public ReadOnly Property IsSaved As Boolean
        Get
            Return _IsSaved
        End Get
    End Property

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        ' IsSaved is set only here. Closing the form any other way leaves it False, even though
        ' the fields may already hold edited values.
        _IsSaved = True
        Me.Close()
    End Sub

    Private Sub cboAntragsart_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAntragsart.SelectedIndexChanged
        _ApptTypeID = CType(cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Key
        _ApptTypeName = CType(cboAntragsart.SelectedItem, KeyValuePair(Of String, String)).Value
    End Sub

    Private Sub txtText_LostFocus(sender As Object, e As EventArgs) Handles txtText.LostFocus
        ' The field holds the box's text only as of its last loss of focus.
        _Commenttext = txtText.Text
    End Sub
End Class
