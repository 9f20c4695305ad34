''' <summary>
''' Holds eleven license values in one list and shows them in text boxes and a four-row module grid.
''' It also reads and writes them as one encrypted, semicolon-joined file. Each typed property maps
''' one fixed list index, and ShowValues rebuilds the text boxes and grid from those properties.
''' Typed edits reach the list only on LostFocus, and grid clicks toggle modules only after
''' SetEditMode. LoadLicense decrypts and splits a file into the list and then redraws, while
''' SaveLicense joins and encrypts the list, so an edit must have left its text box before saving.
''' </summary>
Friend Class ucLizenz

    Private objLang As clsLanguages = clsLanguages.LoadXML(Language)

    ''' <summary>
    ''' Joins the values when saving and splits them when loading, so no value may contain it or
    ''' every later field shifts by one slot.
    ''' </summary>
    Private Const strDel As String = ";"
    Private _EditMode As Boolean = False
    ''' <summary>
    ''' Fixed slots: 0 licensee, 1 key, 2 major, 3 minor, then for the four modules a licensed flag
    ''' at 4, 5, 7 and 9. The second to fourth modules also have user counts at 6, 8 and 10.
    ''' </summary>
    Private _Values As New List(Of Object)

    Public Sub New()
        InitializeComponent()

        Me.lblLizenznehmer.Text = objLang.General.TXT0012
        Me.lblLizenzKey.Text = objLang.General.TXT0013
        Me.lblVersion.Text = objLang.General.TXT0014
        Me.lblModule.Text = objLang.General.TXT0015

        Me.grdLizenz.Columns(1).HeaderText = objLang.General.TXT0003
        Me.grdLizenz.Columns(2).HeaderText = objLang.General.TXT0002

        ' All eleven slots must exist before ShowValues runs, because it and every property index
        ' straight into the list.
        _Values.Add("Shareware")
        _Values.Add("Trial-Version")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")

        Me.ShowValues()

    End Sub

    ''' <summary>
    ''' Only unlocks the text boxes and enables grid toggling; it does not redraw.
    ''' </summary>
    Friend Sub SetEditMode()
        _EditMode = True
        txtLizenznehmer.ReadOnly = False
        txtLizenzKey.ReadOnly = False
        txtVersionMajor.ReadOnly = False
        txtVersionMinor.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Rebuilds the display entirely from the properties. Column 0 holds an icon, 1 the module
    ''' name, 2 the status text and 3 a tick or cross image.
    ''' </summary>
    Friend Sub ShowValues()
        Dim intRow As Integer = 0

        txtLizenznehmer.Text = _Values.Item(0).ToString
        txtLizenzKey.Text = _Values.Item(1).ToString
        txtVersionMajor.Text = _Values.Item(2).ToString
        txtVersionMinor.Text = _Values.Item(3).ToString

        ' The grid is cleared and refilled in a fixed order, so row 0 to 3 must keep matching the
        ' cases in grdLizenz_CellMouseClick.
        grdLizenz.Rows.Clear()

        intRow = grdLizenz.Rows.Add
        grdLizenz.Rows(intRow).Cells(0).Value = picSMS.Image
        grdLizenz.Rows(intRow).Cells(1).Value = "garnovexSMS"
        If garnovexSMS_IsLicensed Then
            grdLizenz.Rows(intRow).Cells(2).Value = "registered Fullversion"
            grdLizenz.Rows(intRow).Cells(3).Value = picTick.Image
        Else
            grdLizenz.Rows(intRow).Cells(2).Value = "3 Free-SMS Version"
            grdLizenz.Rows(intRow).Cells(3).Value = picCross.Image
        End If

        intRow = grdLizenz.Rows.Add
        grdLizenz.Rows(intRow).Cells(0).Value = picWorkflow.Image
        grdLizenz.Rows(intRow).Cells(1).Value = "garnovexWorkflow"
        If garnovexWorkflow_IsLicensed Then
            Dim strMetaValue As String = String.Empty
            ' A count of 25 gives "registered Fullversion (25 licensed Users)" and 999999 gives
            ' "(unlimited Users)". Zero, negatives or anything above 999999 add no suffix.
            If garnovexWorkflow_ManagedUser >= 1 And garnovexWorkflow_ManagedUser < 999999 Then
                strMetaValue = " (" & garnovexWorkflow_ManagedUser & " licensed Users)"
            ElseIf garnovexWorkflow_ManagedUser = 999999 Then
                strMetaValue = " (unlimited Users)"
            End If

            grdLizenz.Rows(intRow).Cells(2).Value = "registered Fullversion" & strMetaValue
            grdLizenz.Rows(intRow).Cells(3).Value = picTick.Image
        Else
            ' All three unlicensed modules show the same GetExpiryDate result.
            grdLizenz.Rows(intRow).Cells(2).Value = "Trial-Version (ExpiryDate: " & GetExpiryDate() & ")"
            grdLizenz.Rows(intRow).Cells(3).Value = picCross.Image
        End If

        intRow = grdLizenz.Rows.Add
        grdLizenz.Rows(intRow).Cells(0).Value = picAbsence.Image
        grdLizenz.Rows(intRow).Cells(1).Value = "garnovexAbsence"
        If garnovexAbsence_IsLicensed Then
            Dim strMetaValue As String = String.Empty
            If garnovexAbsence_ManagedUser >= 1 And garnovexAbsence_ManagedUser < 999999 Then
                strMetaValue = " (" & garnovexAbsence_ManagedUser & " licensed Users)"
            ElseIf garnovexAbsence_ManagedUser = 999999 Then
                strMetaValue = " (unlimited Users)"
            End If

            grdLizenz.Rows(intRow).Cells(2).Value = "registered Fullversion" & strMetaValue
            grdLizenz.Rows(intRow).Cells(3).Value = picTick.Image
        Else
            grdLizenz.Rows(intRow).Cells(2).Value = "Trial-Version (ExpiryDate: " & GetExpiryDate() & ")"
            grdLizenz.Rows(intRow).Cells(3).Value = picCross.Image
        End If

        intRow = grdLizenz.Rows.Add
        grdLizenz.Rows(intRow).Cells(0).Value = picTimeCatcher.Image
        grdLizenz.Rows(intRow).Cells(1).Value = "garnovexTimeCatcher"
        If garnovexTimeCatcher_IsLicensed Then
            Dim strMetaValue As String = String.Empty
            If garnovexTimeCatcher_ManagedUser >= 1 And garnovexTimeCatcher_ManagedUser < 999999 Then
                strMetaValue = " (" & garnovexTimeCatcher_ManagedUser & " licensed Users)"
            ElseIf garnovexTimeCatcher_ManagedUser = 999999 Then
                strMetaValue = " (unlimited Users)"
            End If

            grdLizenz.Rows(intRow).Cells(2).Value = "registered Fullversion" & strMetaValue
            grdLizenz.Rows(intRow).Cells(3).Value = picTick.Image
        Else
            grdLizenz.Rows(intRow).Cells(2).Value = "Trial-Version (ExpiryDate: " & GetExpiryDate() & ")"
            grdLizenz.Rows(intRow).Cells(3).Value = picCross.Image
        End If


    End Sub
    ''' <summary>
    ''' Writes "v0;v1;...;v10" after encryption. The defaults give
    ''' "Shareware;Trial-Version;0;0;0;0;0;0;0;0;0" before encrypting.
    ''' </summary>
    Friend Sub SaveLicense(ByVal file As String)
        Dim strData As String = Nothing
        Dim objCrypt As ICrypt
        Dim objStreamWriter As System.IO.StreamWriter

        Try
            For Each tmpValue As Object In _Values
                strData &= tmpValue.ToString & strDel
            Next

            ' The loop leaves a delimiter after the last value, and this removes it so a load
            ' splits into exactly eleven parts.
            strData = strData.Trim(CChar(strDel))

            ' The cipher class depends on IsFipsEncoded, and LoadLicense makes the same choice, so
            ' a file only reads back under the same setting.
            If IsFipsEncoded Then
                objCrypt = New clsCryptFIPS
            Else
                objCrypt = New clsCrypt
            End If
            strData = objCrypt.Encrypt(strData)

            ' When encryption yields Nothing, this fixed text is written in place of a license.
            If strData Is Nothing Then
                strData = "<no valid License>"
            End If

            ' False means any existing file is overwritten rather than appended to.
            objStreamWriter = New System.IO.StreamWriter(file, False, System.Text.Encoding.UTF8)
            objStreamWriter.Write(strData)
            objStreamWriter.Close()

        Catch ex As Exception

        Finally
            objCrypt = Nothing
            objStreamWriter = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Reverses SaveLicense: it reads the whole file as UTF-8, decrypts it, splits on the delimiter
    ''' and copies the parts into the slots in order.
    ''' </summary>
    Friend Sub LoadLicense(ByVal file As String)
        Dim strData As String
        Dim objCrypt As ICrypt
        Dim objStreamReader As System.IO.StreamReader

        Try
            objStreamReader = New System.IO.StreamReader(file, System.Text.Encoding.UTF8)
            strData = objStreamReader.ReadToEnd
            objStreamReader.Close()

            If IsFipsEncoded Then
                objCrypt = New clsCryptFIPS
            Else
                objCrypt = New clsCrypt
            End If
            strData = objCrypt.Decrypt(strData)

            ' When decryption gives Nothing, the list is left as it was, but the Finally block
            ' still redraws.
            If strData Is Nothing Then
                Exit Sub
            End If

            Dim arrValue() As String = strData.Split(CChar(strDel))

            ' Each part is stored as a string. A file with fewer than eleven parts leaves the
            ' remaining slots holding their earlier values.
            For i As Integer = 0 To arrValue.Length - 1
                _Values(i) = arrValue(i)
            Next

        Catch ex As Exception

        Finally
            ' Runs on success, on early exit and after an exception, so the display always
            ' reflects the list afterwards.
            ShowValues()
            objStreamReader = Nothing
            objCrypt = Nothing
        End Try

    End Sub

    Friend Property Lizenznehmer As String
        Get
            Return _Values(0).ToString
        End Get
        Set(value As String)
            _Values(0) = value
        End Set
    End Property
    Friend Property Lizenzkey As String
        Get
            Return _Values(1).ToString
        End Get
        Set(value As String)
            _Values(1) = value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores an Integer, but a loaded value is a string; CInt converts either form.
    ''' </summary>
    Friend Property Major As Integer
        Get
            Return CInt(_Values(2))
        End Get
        Set(value As Integer)
            _Values(2) = value
        End Set
    End Property
    Friend Property Minor As Integer
        Get
            Return CInt(_Values(3))
        End Get
        Set(value As Integer)
            _Values(3) = value
        End Set
    End Property
    Friend Property garnovexSMS_IsLicensed As Boolean
        Get
            ' Any stored value other than "0" reads as licensed, so a loaded "1" or "yes" both
            ' count as True.
            Return CBool(IIf(_Values(4).ToString = "0".ToString, False, True))
        End Get
        Set(value As Boolean)
            ' Stores the flag as the string "1" or "0", the form the getter and the saved file
            ' expect.
            _Values(4) = IIf(value, "1", "0")
        End Set
    End Property
    Friend Property garnovexWorkflow_IsLicensed As Boolean
        Get
            Return CBool(IIf(_Values(5).ToString = "0".ToString, False, True))
        End Get
        Set(value As Boolean)
            _Values(5) = IIf(value, "1", "0")
        End Set
    End Property
    Friend Property garnovexWorkflow_ManagedUser As Integer
        Get
            Return CInt(_Values(6))
        End Get
        Set(value As Integer)
            _Values(6) = value.ToString
        End Set
    End Property
    Friend Property garnovexAbsence_IsLicensed As Boolean
        Get
            Return CBool(IIf(_Values(7).ToString = "0".ToString, False, True))
        End Get
        Set(value As Boolean)
            _Values(7) = IIf(value, "1", "0")
        End Set
    End Property
    Friend Property garnovexAbsence_ManagedUser As Integer
        Get
            Return CInt(_Values(8))
        End Get
        Set(value As Integer)
            _Values(8) = value.ToString
        End Set
    End Property
    Friend Property garnovexTimeCatcher_IsLicensed As Boolean
        Get
            Return CBool(IIf(_Values(9).ToString = "0".ToString, False, True))
        End Get
        Set(value As Boolean)
            _Values(9) = IIf(value, "1", "0")
        End Set
    End Property
    Friend Property garnovexTimeCatcher_ManagedUser As Integer
        Get
            Return CInt(_Values(10))
        End Get
        Set(value As Integer)
            _Values(10) = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Copies the text into its slot when focus leaves; until then SaveLicense and ShowValues still
    ''' see the old value.
    ''' </summary>
    Private Sub txtLizenznehmer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLizenznehmer.LostFocus
        Lizenznehmer = txtLizenznehmer.Text
    End Sub
    Private Sub txtLizenzKey_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLizenzKey.LostFocus
        Lizenzkey = txtLizenzKey.Text
    End Sub
    Private Sub txtVersionMajor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVersionMajor.LostFocus
        Major = CInt(txtVersionMajor.Text)
    End Sub
    Private Sub txtVersionMinor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVersionMinor.LostFocus
        Minor = CInt(txtVersionMinor.Text)
    End Sub

    ''' <summary>
    ''' Outside edit mode clicks do nothing. In edit mode a click on a row toggles that module, then
    ''' the grid is redrawn.
    ''' </summary>
    Private Sub grdLizenz_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdLizenz.CellMouseClick
        If _EditMode Then
            Dim strInput As String = Nothing
            ' A header click gives RowIndex -1, which matches no case, but the grid is still
            ' redrawn.
            Select Case e.RowIndex
                Case 0 'garnovexSMS
                    garnovexSMS_IsLicensed = Not garnovexSMS_IsLicensed
                Case 1 'garnovexWorkflow
                    garnovexWorkflow_IsLicensed = Not garnovexWorkflow_IsLicensed
                    ' A user count is requested only when the module is switched on. Switching it
                    ' off keeps the stored count.
                    If garnovexWorkflow_IsLicensed Then
                        ' The prompt repeats until the reply is numeric and not empty, so
                        ' cancelling, which returns an empty string, simply asks again.
                        Do
                            strInput = InputBox("1 bis n  oder 999999", "Anzahl Arbeitsplätze")
                        Loop Until IsNumeric(strInput) AndAlso strInput.Length > 0
                        ' IsNumeric accepts decimals, and CInt rounds them, so "3.5" is stored as
                        ' 4.
                        garnovexWorkflow_ManagedUser = CInt(strInput)
                    End If
                Case 2 'garnovexAbsence
                    garnovexAbsence_IsLicensed = Not garnovexAbsence_IsLicensed
                    If garnovexAbsence_IsLicensed Then
                        Do
                            strInput = InputBox("1 bis n  oder 999999", "Anzahl zu verwaltende Mitarbeiter")
                        Loop Until IsNumeric(strInput) AndAlso strInput.Length > 0
                        garnovexAbsence_ManagedUser = CInt(strInput)
                    End If
                Case 3 'garnovexTimeCatcher
                    garnovexTimeCatcher_IsLicensed = Not garnovexTimeCatcher_IsLicensed
                    If garnovexTimeCatcher_IsLicensed Then
                        Do
                            strInput = InputBox("1 bis n  oder 999999", "Anzahl zu verwaltende Mitarbeiter")
                        Loop Until IsNumeric(strInput) AndAlso strInput.Length > 0
                        garnovexTimeCatcher_ManagedUser = CInt(strInput)
                    End If
            End Select
            ShowValues()
        End If
    End Sub

End Class
