' Provides a dialog for editing one absence type: its preview colours and border width, the target
' calendar, and the chkUrlaubsrelevant flag. The caller sets the Friend properties, shows the
' form, and then reads them back. The Load handler copies those values into the controls, so the
' properties must be set before the form loads. Colour and width handlers update the private
' fields and repaint the preview panel. The combo handler fills the calendar path and IDs from an
' Outlook folder picker, a shared calendar chosen through Redemption, or an SQL marker.
Imports ObroVik.MSO
Imports Outlook = Microsoft.Office.Interop.Outlook


Public Class frmAbsence_AbsenceDesignAndConfig

    ''' <summary>
    ''' Filled in Load from the running add-in instance; every localized caption and the combo
    ''' comparisons depend on it.
    ''' </summary>
    Private objLang As clsLanguages

    ''' <summary>
    ''' Only passed through the AbsenceID property; the form itself never reads or changes it.
    ''' </summary>
    Private _absenceid As String = Nothing
    Private _absencename As String = Nothing
    Private _calendarpath As String = Nothing
    ''' <summary>
    ''' Set together with _calendarstoreid and _calendarpath by cboKalender_SelectedValueChanged,
    ''' and cleared together when that handler fails.
    ''' </summary>
    Private _calendarentryid As String = Nothing
    Private _calendarstoreid As String = Nothing
    Private _forcalc As Boolean = False

    ''' <summary>
    ''' Defaults used when the caller sets no design; panVorschau_Paint reads _back, _border and
    ''' _width on each repaint.
    ''' </summary>
    Private _back As Color = Color.LightSteelBlue
    Private _text As Color = Color.Black
    Private _border As Color = Color.SteelBlue
    Private _width As Integer = 1

    ''' <summary>
    ''' Becomes True only through btnSpeichern. Closing the form any other way leaves it False, even
    ''' though the fields may already hold edited values, so callers should check IsSaved before
    ''' using them.
    ''' </summary>
    Private _IsSaved As Boolean = False

    Private Sub frmAbsence_AbsenceLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objLang = TryCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

        Me.Text = objLang.garnovexAbsence.TXT0012
        Me.lblAnzeigeDesign.Text = objLang.garnovexAbsence.TXT0013
        Me.btnPickTextColor.Text = objLang.garnovexAbsence.TXT0014
        Me.btnPickBackColor.Text = objLang.garnovexAbsence.TXT0015
        Me.btnPickBorderColor.Text = objLang.garnovexAbsence.TXT0016
        Me.lblRahmenbreite.Text = objLang.garnovexAbsence.TXT0017
        Me.lblKalender.Text = objLang.garnovexAbsence.TXT0019
        Me.lblUrlaubsrelevant.Text = objLang.garnovexAbsence.TXT0021
        Me.chkUrlaubsrelevant.Text = objLang.garnovexAbsence.TXT0022
        Me.btnSpeichern.Text = objLang.garnovexAbsence.TXT0024

        ' With SQL storage the calendar label is extended and a third combo entry is added below.
        If DataStorage_garnovexAbsence = "SQL" Then
            Me.lblKalender.Text &= " \ MS-SQL Server"
        End If

        'Tooltips
        Dim tipANZEIGEDesign As New ToolTip()
        tipANZEIGEDesign.ToolTipTitle = objLang.garnovexAbsence.TXT0013
        tipANZEIGEDesign.ToolTipIcon = ToolTipIcon.Info
        tipANZEIGEDesign.SetToolTip(Me.picAnzeigeDesign, objLang.garnovexAbsence.TXT0018)

        Dim tipKalender As New ToolTip()
        tipKalender.ToolTipTitle = objLang.garnovexAbsence.TXT0019
        tipKalender.ToolTipIcon = ToolTipIcon.Info
        tipKalender.SetToolTip(Me.picKalender, objLang.garnovexAbsence.TXT0020)

        Dim tipUrlaubsrelevant As New ToolTip()
        tipUrlaubsrelevant.ToolTipTitle = objLang.garnovexAbsence.TXT0021
        tipUrlaubsrelevant.ToolTipIcon = ToolTipIcon.Info
        tipUrlaubsrelevant.SetToolTip(Me.picUrlaubsrelevant, objLang.garnovexAbsence.TXT0023)

        ' The handler compares these exact entries by text, so their order and wording must match
        ' the comparisons there.
        Me.cboKalender.Items.Add(objLang.garnovexAbsence.TXT0010)
        Me.cboKalender.Items.Add(objLang.garnovexAbsence.TXT0011)

        If DataStorage_garnovexAbsence = "SQL" Then
            Me.cboKalender.Items.Add("MS-SQL Server")
        End If

        Me.lblVorschauText.Text = _absencename
        ' Assigning Value raises udBorderWidth_ValueChanged, which writes _width back unchanged
        ' and repaints. A width outside the control's Minimum–Maximum range would make
        ' NumericUpDown throw here.
        Me.udBorderWidth.Value = _width
        Me.txtKalender.Text = _calendarpath
        ' If this changes the check state, chkUrlaubsrelevant_CheckedChanged stores the same value
        ' back into _forcalc.
        Me.chkUrlaubsrelevant.Checked = _forcalc


        ' Background and border are drawn only by the Paint handler, so a refresh shows the
        ' caller's colours. The text colour is set directly on the label instead.
        Me.panVorschau.Refresh()
        Me.lblVorschauText.ForeColor = _text

    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        _IsSaved = True
        Me.Close()
    End Sub

    Private Sub panVorschau_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panVorschau.Paint
        Dim rect As Rectangle = Me.panVorschau.DisplayRectangle
        ' Every design change reaches the preview only through this handler, which is why each
        ' colour and width handler calls Refresh.
        DrawRoundRectangle(e.Graphics, _back, _border, _width, rect, 5)
    End Sub

    Private Sub btnPickTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPickTextColor.Click
        ' One colour dialog serves all three buttons, so it opens with the last colour picked.
        ' Cancelling leaves the field unchanged.
        If Me.objPickColor.ShowDialog() <> DialogResult.OK Then Exit Sub
        _text = Me.objPickColor.Color
        Me.lblVorschauText.ForeColor = _text
    End Sub

    Private Sub btnPickBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPickBackColor.Click
        If Me.objPickColor.ShowDialog() <> DialogResult.OK Then Exit Sub
        _back = Me.objPickColor.Color
        Me.panVorschau.Refresh()
    End Sub

    Private Sub btnPickBorderColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPickBorderColor.Click
        If Me.objPickColor.ShowDialog() <> DialogResult.OK Then Exit Sub
        _border = Me.objPickColor.Color
        Me.panVorschau.Refresh()
    End Sub

    Private Sub udBorderWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udBorderWidth.ValueChanged
        _width = CInt(Me.udBorderWidth.Value)
        Me.panVorschau.Refresh()
    End Sub

#Region "Property's"
    Friend Property AbsenceID() As String
        Get
            Return _absenceid
        End Get
        Set(ByVal value As String)
            _absenceid = value
        End Set
    End Property

    Friend Property AbsenceName() As String
        Get
            Return _absencename
        End Get
        Set(ByVal value As String)
            _absencename = value
        End Set
    End Property

    Friend Property AbsenceCalendarPath() As String
        Get
            Return _calendarpath
        End Get
        Set(ByVal value As String)
            _calendarpath = value
        End Set
    End Property

    Friend Property AbsenceCalenderEntryID() As String
        Get
            Return _calendarentryid
        End Get
        Set(ByVal value As String)
            _calendarentryid = value
        End Set
    End Property

    Friend Property AbsenceCalenderStoreID() As String
        Get
            Return _calendarstoreid
        End Get
        Set(ByVal value As String)
            _calendarstoreid = value
        End Set
    End Property

    Friend Property AbsenceForCalc() As Boolean
        Get
            Return _forcalc
        End Get
        Set(ByVal value As Boolean)
            _forcalc = value
        End Set
    End Property

    Friend Property AbsenceBackcolor() As Color
        Get
            Return _back
        End Get
        Set(ByVal value As Color)
            _back = value
        End Set
    End Property

    Friend Property AbsenceTextcolor() As Color
        Get
            Return _text
        End Get
        Set(ByVal value As Color)
            _text = value
        End Set
    End Property

    Friend Property AbsenceBordercolor() As Color
        Get
            Return _border
        End Get
        Set(ByVal value As Color)
            _border = value
        End Set
    End Property

    Friend Property AbsenceBorderwidth() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

    Friend ReadOnly Property IsSaved() As Boolean
        Get
            Return _IsSaved
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Runs on every selection change. The chosen entry is matched by its displayed text against
    ''' the localized strings and the SQL marker.
    ''' </summary>
    Private Sub cboKalender_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKalender.SelectedValueChanged
        Dim OutlookApp As Outlook.Application = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
        Dim objF As Outlook.MAPIFolder = Nothing
        Dim objAddrBook As Global.Redemption.RDORecipients
        Dim objRec As Global.Redemption.RDORecipient
        Dim objFolder As Global.Redemption.RDOFolder
        Dim objSession As Global.Redemption.RDOSession

        Try
            'Kalender
            If Me.cboKalender.Text = objLang.garnovexAbsence.TXT0010 Then
                ' A cancelled picker returns Nothing, and the Exit Sub still runs the Finally
                ' block, which redisplays the path already stored.
                objF = OutlookApp.Session.PickFolder
                If objF Is Nothing Then Exit Sub
                If objF.DefaultItemType = Outlook.OlItemType.olAppointmentItem Then
                    _calendarpath = GetFolderFullPath(objF)
                    _calendarentryid = objF.EntryID
                    _calendarstoreid = objF.StoreID
                Else
                    ' A folder that does not hold appointments is rejected with a message, and the
                    ' previous calendar stays selected.
                    MessageBox.Show(objLang.garnovexAbsence.TXT0025, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                'Gruppenkalender
            ElseIf Me.cboKalender.Text = objLang.garnovexAbsence.TXT0011 Then
                objSession = Redemption.RedemptionLoader.new_RDOSession()
                objSession.Logon()
                objAddrBook = objSession.AddressBook.ShowAddressBook(, objLang.garnovexAbsence.TXT0026, True)
                ' Only the first chosen recipient is used; Redemption collections are indexed from
                ' 1.
                objRec = objAddrBook.Item(1)
                If Not objRec Is Nothing Then
                    objFolder = objSession.GetSharedDefaultFolder(objRec, Global.Redemption.rdoDefaultFolders.olFolderCalendar)

                    ' Builds a display path from the recipient and folder names, so "Team" with
                    ' folder "Calendar" gives "\\Team\Calendar".
                    _calendarpath = "\\" & objRec.Name & "\" & objFolder.Name
                    _calendarentryid = objFolder.EntryID
                    _calendarstoreid = objFolder.StoreID
                End If
                objSession.Logoff()

                'MS-SQL Server
            ElseIf Me.cboKalender.Text = "MS-SQL Server" Then
                ' With SQL storage, path and both IDs all hold the same literal marker instead of
                ' a real folder.
                _calendarpath = "MS-SQL Server"
                _calendarentryid = "MS-SQL Server"
                _calendarstoreid = "MS-SQL Server"
            End If

        Catch ex As System.Exception
            HandleExeption(ex)
            ' Any failure wipes the previous selection as well, so txtKalender shows empty after
            ' the Finally block.
            _calendarpath = Nothing
            _calendarentryid = Nothing
            _calendarstoreid = Nothing
        Finally
            Me.txtKalender.Text = _calendarpath
            ' Moves focus off the combo once the selection has been handled.
            Me.chkUrlaubsrelevant.Focus()
            OutlookApp = Nothing
            objF = Nothing
            objSession = Nothing
            objAddrBook = Nothing
            objRec = Nothing
            objFolder = Nothing
        End Try

    End Sub

    Private Sub chkUrlaubsrelevant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUrlaubsrelevant.CheckedChanged
        ' Keeps _forcalc in step with the box so AbsenceForCalc returns the current state without
        ' any extra save step.
        _forcalc = chkUrlaubsrelevant.Checked
    End Sub
End Class
