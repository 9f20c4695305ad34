''' <summary>
''' Edits one team name of a person. The caller sets TeamName before showing the form and reads it
''' back when IsSaved is True. A name already used as a department is refused.
''' </summary>
Public Class frmTeamName

    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

    Private _TeamName As String = Nothing
    Private _IsSaved As Boolean = False

    Private Sub frmTeamName_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim objTooltip As ToolTip

        txtTeamName.Text = _TeamName

        Me.Text = objLang.garnovexAbsence.TXT0118
        lblTeamName.Text = objLang.garnovexAbsence.TXT0117
        btnSpeichern.Text = objLang.garnovexAbsence.TXT0024

        objTooltip = New ToolTip
        objTooltip.ToolTipTitle = objLang.garnovexAbsence.TXT0117
        objTooltip.ToolTipIcon = ToolTipIcon.Info
        objTooltip.SetToolTip(txtTeamName, objLang.garnovexAbsence.TXT0119)
    End Sub

    Public Property TeamName() As String
        Get
            Return _TeamName
        End Get
        Set(ByVal Value As String)
            _TeamName = Value
        End Set
    End Property

    Public ReadOnly Property IsSaved() As Boolean
        Get
            Return _IsSaved
        End Get
    End Property

    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpeichern.Click
        Dim strTeam As String = txtTeamName.Text.Trim

        ' The same rule as for the department in frmPersonal, the other way round.
        If strTeam.Length > 0 AndAlso ExistsPersonalSection(strTeam) Then
            MessageBox.Show(objLang.garnovexAbsence.TXT0120, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        _TeamName = strTeam
        _IsSaved = True
        Me.Close()
    End Sub

End Class
