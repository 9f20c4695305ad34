' Collects a sender, a grid of mobile numbers and a message text, and sends them as an SMS. The
' message is a plain-text Outlook mail whose body wraps the sender, the semicolon-joined
' recipients and the message in Sender, Recipient and Message tags, sent through a Redemption
' SafeMailItem. Each grid row holds the number in column 0, the name in column 1, a status image
' in column 2 and a validity flag in column 3. Only rows whose flag is True are counted and sent.
' Numbers are brought to international form by CreateIntNumberFormat, through
' CheckIntNumberFormat, whenever rows arrive from the address book or column 0 is edited.
Imports VB = Microsoft.VisualBasic
Imports ObroVik.MSO
Imports Microsoft.Office.Interop
Imports valroTra.Redemption
Imports valroTra.clsObjects
Imports valroTra.clsLanguages


Public Class frmSMS
    Inherits ObroVik.OL.OBDELIXOlForm

    ''' <summary>
    ''' Taken from the running add-in instance when the form is constructed; every caption and
    ''' message below reads its garnovexSMS texts.
    ''' </summary>
    Dim objLang As clsLanguages = DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Captions and both counters are set before the sender box is filled from Originator, the
    ''' value the send handler writes back.
    ''' </summary>
    Private Sub frmSMS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = objLang.garnovexSMS.TXT0001
        lblAbsender.Text = objLang.garnovexSMS.TXT0002
        lblEmpfänger.Text = objLang.garnovexSMS.TXT0003
        lblText.Text = objLang.garnovexSMS.TXT0004
        grdEmpfänger.Columns(0).HeaderText = objLang.garnovexSMS.TXT0005
        grdEmpfänger.Columns(1).HeaderText = objLang.garnovexSMS.TXT0007
        btnSMSversenden.Text = objLang.garnovexSMS.TXT0001
        btnKonfiguration.Text = objLang.garnovexSMS.TXT0013
        btnReset.Text = objLang.garnovexSMS.TXT0026

        Call RefreshInfoEmpfänger()
        Call RefreshInfoSMS()

        Dim tooltip1 As New ToolTip
        With tooltip1
            .ToolTipTitle = objLang.garnovexSMS.TXT0014 ' Absender
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(picAbsender, objLang.garnovexSMS.TXT0015)
        End With

        Dim tooltip2 As New ToolTip
        With tooltip2
            .ToolTipTitle = objLang.garnovexSMS.TXT0016 ' Empfänger
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(picEmpfänger, objLang.garnovexSMS.TXT0017)
        End With

        Dim tooltip3 As New ToolTip
        With tooltip3
            .ToolTipTitle = objLang.garnovexSMS.TXT0018 ' Text
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(picText, objLang.garnovexSMS.TXT0019)
        End With

        Dim tooltip4 As New ToolTip
        With tooltip4
            .ToolTipTitle = objLang.garnovexSMS.TXT0022 ' add
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(btnAdd, objLang.garnovexSMS.TXT0023)
        End With

        Dim tooltip5 As New ToolTip
        With tooltip5
            .ToolTipTitle = objLang.garnovexSMS.TXT0024 ' clear
            .ToolTipIcon = ToolTipIcon.Info
            .SetToolTip(btnClear, objLang.garnovexSMS.TXT0025)
        End With

        txtAbsender.Text = Originator

    End Sub

    Private Sub frmSMS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centres the panel; the Double from the division is implicitly converted to Integer, e.g.
        ' form height 600 and panel height 450 give Top 75.
        panEingabe.Top = (Me.Height - panEingabe.Height) / 2
        panEingabe.Left = (Me.Width - panEingabe.Width) / 2
    End Sub

    Private Sub panEingabe_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panEingabe.Paint
        ' The first rectangle outlines the whole panel; the second fills a grey band from y 410
        ' down, its height Height - 411 ending at the same bottom edge as the first.
        DrawRoundRectangle(e.Graphics, Color.FromArgb(227, 239, 255), Color.FromArgb(128, 128, 255), 1, New Rectangle(1, 1, panEingabe.Width - 2, panEingabe.Height - 2), 5)
        DrawRoundRectangle(e.Graphics, Color.FromArgb(224, 224, 224), Color.FromArgb(128, 128, 255), 1, New Rectangle(1, 410, panEingabe.Width - 2, panEingabe.Height - 411), 5)
    End Sub

    Private Sub txtText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtText.TextChanged
        ' Assigning Text moves the caret, so its position is saved here and restored afterwards;
        ' removed characters can still shift it.
        Dim pos As Integer = txtText.SelectionStart

        ' Only one leading space goes per pass, but each change to Text raises TextChanged again,
        ' so the passes repeat until nothing changes.
        If txtText.Text.StartsWith(" ") Then txtText.Text = txtText.Text.Substring(1)    'Leerzeichen am Anfang nicht erlaubt
        txtText.Text = txtText.Text.Replace(Environment.NewLine, " ")                    'newline durch leerzeichen ersetzen
        ' One Replace turns three spaces into two ("a   b" to "a  b"); the re-raised event then
        ' makes it "a b".
        txtText.Text = txtText.Text.Replace("  ", " ")                                   'doppelte Leerzeichen durch einfache ersetzen

        txtText.SelectionStart = pos

        Call RefreshInfoSMS()

    End Sub

    Private Sub RefreshInfoEmpfänger()
        Dim row As Integer
        Dim cnt As Integer

        For row = 0 To grdEmpfänger.Rows.Count - 1
            ' A cell value of Nothing converts to False, so only rows explicitly flagged True are
            ' counted.
            If grdEmpfänger.Rows.Item(row).Cells(3).Value Then cnt += 1
        Next

        lblInfo_Empfänger.Text = cnt & " " & objLang.garnovexSMS.TXT0007
    End Sub

    Private Sub RefreshInfoSMS()
        Dim intLength As Integer = Me.txtText.TextLength
        ' Counts 160 characters per SMS: 160 gives Fix(159/160)+1 = 1 and 161 gives 2. Length 0
        ' would also give 1, hence the separate branch.
        Dim intAnzahlSMS As Integer = Fix((intLength - 1) / 160) + 1
        If intLength = 0 Then
            Me.lblInfo_SMS.Text = "0 " & objLang.garnovexSMS.TXT0008 & " = 0 " & objLang.garnovexSMS.TXT0009
        Else
            Me.lblInfo_SMS.Text = intLength & " " & objLang.garnovexSMS.TXT0008 & " = " & intAnzahlSMS & " " & objLang.garnovexSMS.TXT0009
        End If
    End Sub

    Private Sub btnKonfiguration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKonfiguration.Click
        ' The configuration form is shown modally and disposed once it closes.
        Dim frm As New frmSMS_Config
        frm.ShowDialog(Me)
        frm.Dispose()
        frm = Nothing
    End Sub

    Private Sub btnSMSversenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSMSversenden.Click
        Dim objOutlookApplication As Outlook.Application
        Dim objMailItem As Outlook.MailItem
        Dim SafeMailitem As Global.Redemption.SafeMailItem

        Try

            ' Stored before validation, so a send that fails a check below still keeps the typed
            ' sender.
            Originator = txtAbsender.Text

            Dim strSMSSender As String = "<Sender>" & txtAbsender.Text.Trim & "</Sender>"
            Dim strSMSMessage As String = "<Message>" & txtText.Text.Trim & "</Message>"
            Dim strSMSRecipient As String = ""

            Dim row As Integer
            For row = 0 To grdEmpfänger.Rows.Count - 1
                If grdEmpfänger.Rows.Item(row).Cells(3).Value Then
                    ' Checked rows always hold a value, because CheckIntNumberFormat sets the flag
                    ' True only after writing a formatted number.
                    strSMSRecipient += grdEmpfänger.Rows.Item(row).Cells(0).Value.ToString.Trim & ";"
                End If
            Next

            ' Checks run in the order sender, recipients, text; the first failing one shows its
            ' message and ends the handler.
            If txtAbsender.Text.Trim.Length = 0 Then
                MessageBox.Show(objLang.garnovexSMS.TXT0027, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If strSMSRecipient.Trim.Length = 0 Then
                MessageBox.Show(objLang.garnovexSMS.TXT0028, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If txtText.Text.Trim.Length = 0 Then
                MessageBox.Show(objLang.garnovexSMS.TXT0029, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Drops the trailing separator, e.g. "+111;+222;" becomes "+111;+222", before tagging.
            strSMSRecipient = "<Recipient>" & strSMSRecipient.Trim(Convert.ToChar(";")) & "</Recipient>"

            objOutlookApplication = DirectCast(DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            objMailItem = DirectCast(objOutlookApplication.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            SafeMailitem = RedemptionLoader.new_SafeMailItem()

            ' The subject carries the result of GetLicenseKey.
            objMailItem.Subject = GetLicenseKey()
            objMailItem.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            If GetOutlookVersion() > 2000 Then objMailItem.BodyFormat = Outlook.OlBodyFormat.olFormatPlain

            ' The SafeMailItem wraps the Outlook item; the fixed relay address is its only
            ' recipient, and the body is the three tagged lines.
            SafeMailitem.Item = objMailItem
            SafeMailitem.Recipients.Add("relay@messaging.example")
            SafeMailitem.Body = strSMSSender & vbNewLine & strSMSRecipient & vbNewLine & strSMSMessage
            SafeMailitem.Send()

            ' Lets pending window messages run before ClickSendButtonByCode is called.
            Application.DoEvents()
            ClickSendButtonByCode()

            MessageBox.Show(objLang.garnovexSMS.TXT0031, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Application.DoEvents()

        Catch ex As Exception
            ' Any exception goes to HandleExeption, so the confirmation above appears only when
            ' every step succeeded.
            Call HandleExeption(ex)
        End Try

        SafeMailitem = Nothing
        objMailItem = Nothing
        objOutlookApplication = Nothing
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim ab As List(Of RecipientListItem)
        ' Each chosen entry becomes a new row flagged False; the full CheckIntNumberFormat call
        ' then revalidates every row, older ones included.
        ab = GetRecipientsFromAddressBook(objLang.garnovexSMS.TXT0022, objLang.garnovexSMS.TXT0007, Nothing, Nothing, False)
        Dim row As Integer
        For Each a As RecipientListItem In ab
            row = grdEmpfänger.Rows.Add
            grdEmpfänger.Rows(row).Cells.Item(0).Value = a.MobilTelefonNummer
            grdEmpfänger.Rows(row).Cells.Item(1).Value = a.Nachname & ", " & a.Vorname
            grdEmpfänger.Rows(row).Cells.Item(2).Value = Nothing
            grdEmpfänger.Rows(row).Cells.Item(3).Value = False 'ungültig
        Next

        Call CheckIntNumberFormat()
        Call RefreshInfoEmpfänger()
    End Sub

    Private Sub grdEmpfänger_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdEmpfänger.CellEndEdit
        ' Mono ends the edit of the grid's new row before it stores the typed number there and
        ' adds the next new row, so the check runs again once that is done.
        If grdEmpfänger.Rows.Item(e.RowIndex).IsNewRow Then
            ' Runs after the current event. Once the grid has appended a fresh new row, this index
            ' is below Count - 1 and the handler repeats as for a normal row; otherwise nothing
            ' happens.
            BeginInvoke(New Action(Sub() If e.RowIndex < grdEmpfänger.Rows.Count - 1 Then grdEmpfänger_CellEndEdit(sender, e)))
            Exit Sub
        End If
        ' Only edits in the number column with a value trigger formatting and the counter update.
        If e.ColumnIndex = 0 And grdEmpfänger.Rows.Item(e.RowIndex).Cells(0).Value IsNot Nothing Then
            Call CheckIntNumberFormat(e.RowIndex)
            Call RefreshInfoEmpfänger()
        End If
    End Sub

    Private Sub grdEmpfänger_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grdEmpfänger.RowsAdded
        ' Every added row starts unvalidated, without a status image.
        grdEmpfänger.Rows(e.RowIndex).Cells.Item(2).Value = Nothing
        grdEmpfänger.Rows(e.RowIndex).Cells.Item(3).Value = False 'ungültig
    End Sub

    Private Sub grdEmpfänger_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grdEmpfänger.RowsRemoved
        Call RefreshInfoEmpfänger()
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        grdEmpfänger.Rows.Clear()
    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        grdEmpfänger.Rows.Clear()
        txtText.Text = ""
    End Sub

    ''' <summary>
    ''' A row of -1 means all rows. The loop stops before the last row, leaving the grid's new row
    ''' unchecked, and uses Convert.ToString so empty cells become "". The single-row path relies on
    ''' its caller having checked the cell for a value. Image 2 marks invalid, image 1 valid.
    ''' </summary>
    Private Sub CheckIntNumberFormat(Optional ByVal row As Integer = -1)
        Dim i As Integer
        Dim strNumber As String

        If row = -1 Then
            For i = 0 To grdEmpfänger.Rows.Count - 2
                strNumber = CreateIntNumberFormat(Convert.ToString(grdEmpfänger.Rows.Item(i).Cells(0).Value))
                If strNumber Is Nothing Then
                    grdEmpfänger.Rows.Item(i).Cells(2).Value = ImageList_16x16.Images.Item(2)
                    grdEmpfänger.Rows.Item(i).Cells(3).Value = False   'ungültig
                Else
                    grdEmpfänger.Rows.Item(i).Cells(0).Value = strNumber
                    grdEmpfänger.Rows.Item(i).Cells(2).Value = ImageList_16x16.Images.Item(1)
                    grdEmpfänger.Rows.Item(i).Cells(3).Value = True  'gültig
                End If
            Next
        Else
            strNumber = CreateIntNumberFormat(grdEmpfänger.Rows.Item(row).Cells(0).Value.ToString)
            If strNumber Is Nothing Then
                grdEmpfänger.Rows.Item(row).Cells(2).Value = ImageList_16x16.Images.Item(2)
                grdEmpfänger.Rows.Item(row).Cells(3).Value = False   'ungültig
            Else
                grdEmpfänger.Rows.Item(row).Cells(0).Value = strNumber
                grdEmpfänger.Rows.Item(row).Cells(2).Value = ImageList_16x16.Images.Item(1)
                grdEmpfänger.Rows.Item(row).Cells(3).Value = True  'gültig
            End If
        End If

    End Sub

    Private Function CreateIntNumberFormat(ByVal strValue As String) As String
        ' A runtime error in any step is skipped and execution continues at the next statement
        ' instead of reaching the caller.
        On Error Resume Next

        Dim strNumber As String = strValue
        strNumber = strNumber.Replace("(", "")
        strNumber = strNumber.Replace(")", "")
        strNumber = strNumber.Replace(" ", "")
        strNumber = strNumber.Replace("-", "")
        strNumber = strNumber.Replace("/", "")
        strNumber = strNumber.Replace("\", "")

        ' Only the first "00" is replaced, e.g. "00441234" becomes "+441234".
        If strNumber.StartsWith("00") Then strNumber = Replace(strNumber, "00", "+", 1, 1)
        ' A single leading 0 becomes DiallingCode; with a DiallingCode of "+44", "01234" becomes
        ' "+441234".
        If strNumber.StartsWith("0") Then strNumber = Replace(strNumber, "0", DiallingCode, 1, 1)
        ' Removes a 0 right after the dialling code, e.g. "+4401234" becomes "+441234".
        If strNumber.StartsWith(DiallingCode) AndAlso Mid(strNumber, DiallingCode.Length + 1, 1) = "0" Then strNumber = strNumber.Remove(DiallingCode.Length, 1)
        If Not strNumber.StartsWith("+") Then strNumber = "+" & strNumber

        ' IsNumeric accepts the leading plus sign; any leftover letters or other characters make
        ' the result Nothing, which the caller marks invalid.
        If IsNumeric(strNumber) Then
            Return strNumber
        Else
            Return Nothing
        End If

    End Function

End Class
