<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorrection
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboMitarbeiter = New System.Windows.Forms.ComboBox()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.cboAbwesenheit = New System.Windows.Forms.ComboBox()
        Me.lblAbwesenheit = New System.Windows.Forms.Label()
        Me.txtCorrNote = New System.Windows.Forms.TextBox()
        Me.lblBemerkung = New System.Windows.Forms.Label()
        Me.dtmCorrDate = New System.Windows.Forms.DateTimePicker()
        Me.lblKorrekturwert = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.lblEditName = New System.Windows.Forms.Label()
        Me.lblEditDate = New System.Windows.Forms.Label()
        Me.txtCorrValue = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.FormattingEnabled = True
        Me.cboMitarbeiter.Location = New System.Drawing.Point(12, 32)
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        Me.cboMitarbeiter.Size = New System.Drawing.Size(282, 22)
        Me.cboMitarbeiter.TabIndex = 33
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblMitarbeiter.Location = New System.Drawing.Point(9, 12)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(111, 24)
        Me.lblMitarbeiter.TabIndex = 36
        Me.lblMitarbeiter.Text = "<Mitarbeiter>"
        Me.lblMitarbeiter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboAbwesenheit
        '
        Me.cboAbwesenheit.FormattingEnabled = True
        Me.cboAbwesenheit.Location = New System.Drawing.Point(12, 79)
        Me.cboAbwesenheit.Name = "cboAbwesenheit"
        Me.cboAbwesenheit.Size = New System.Drawing.Size(282, 22)
        Me.cboAbwesenheit.TabIndex = 34
        '
        'lblAbwesenheit
        '
        Me.lblAbwesenheit.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAbwesenheit.Location = New System.Drawing.Point(9, 60)
        Me.lblAbwesenheit.Name = "lblAbwesenheit"
        Me.lblAbwesenheit.Size = New System.Drawing.Size(111, 24)
        Me.lblAbwesenheit.TabIndex = 35
        Me.lblAbwesenheit.Text = "<Abwesenheit>"
        Me.lblAbwesenheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCorrNote
        '
        Me.txtCorrNote.Location = New System.Drawing.Point(12, 129)
        Me.txtCorrNote.Multiline = True
        Me.txtCorrNote.Name = "txtCorrNote"
        Me.txtCorrNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCorrNote.Size = New System.Drawing.Size(473, 63)
        Me.txtCorrNote.TabIndex = 38
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblBemerkung.Location = New System.Drawing.Point(9, 108)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(111, 22)
        Me.lblBemerkung.TabIndex = 39
        Me.lblBemerkung.Text = "<Bemerkung>"
        Me.lblBemerkung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtmCorrDate
        '
        Me.dtmCorrDate.CustomFormat = "ddd dd.MM.yyyy"
        Me.dtmCorrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmCorrDate.Location = New System.Drawing.Point(326, 32)
        Me.dtmCorrDate.Name = "dtmCorrDate"
        Me.dtmCorrDate.Size = New System.Drawing.Size(159, 20)
        Me.dtmCorrDate.TabIndex = 41
        '
        'lblKorrekturwert
        '
        Me.lblKorrekturwert.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKorrekturwert.Location = New System.Drawing.Point(323, 60)
        Me.lblKorrekturwert.Name = "lblKorrekturwert"
        Me.lblKorrekturwert.Size = New System.Drawing.Size(111, 24)
        Me.lblKorrekturwert.TabIndex = 43
        Me.lblKorrekturwert.Text = "<Korrekturwert>"
        Me.lblKorrekturwert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDatum
        '
        Me.lblDatum.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblDatum.Location = New System.Drawing.Point(323, 12)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(111, 24)
        Me.lblDatum.TabIndex = 44
        Me.lblDatum.Text = "<Datum>"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSpeichern
        '
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(326, 204)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(159, 43)
        Me.btnSpeichern.TabIndex = 45
        Me.btnSpeichern.Text = "<Speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'lblEditName
        '
        Me.lblEditName.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblEditName.ForeColor = System.Drawing.Color.Gray
        Me.lblEditName.Location = New System.Drawing.Point(9, 211)
        Me.lblEditName.Name = "lblEditName"
        Me.lblEditName.Size = New System.Drawing.Size(311, 18)
        Me.lblEditName.TabIndex = 46
        Me.lblEditName.Text = "<angelegt von:  Max Mustermann>"
        Me.lblEditName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEditDate
        '
        Me.lblEditDate.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblEditDate.ForeColor = System.Drawing.Color.Gray
        Me.lblEditDate.Location = New System.Drawing.Point(9, 229)
        Me.lblEditDate.Name = "lblEditDate"
        Me.lblEditDate.Size = New System.Drawing.Size(311, 18)
        Me.lblEditDate.TabIndex = 47
        Me.lblEditDate.Text = "<angelegt am:  24.07.1974>"
        Me.lblEditDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCorrValue
        '
        Me.txtCorrValue.Location = New System.Drawing.Point(326, 79)
        Me.txtCorrValue.Name = "txtCorrValue"
        Me.txtCorrValue.Size = New System.Drawing.Size(159, 20)
        Me.txtCorrValue.TabIndex = 48
        '
        'frmCorrection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(497, 260)
        Me.Controls.Add(Me.txtCorrValue)
        Me.Controls.Add(Me.lblEditDate)
        Me.Controls.Add(Me.lblEditName)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.dtmCorrDate)
        Me.Controls.Add(Me.txtCorrNote)
        Me.Controls.Add(Me.lblBemerkung)
        Me.Controls.Add(Me.cboMitarbeiter)
        Me.Controls.Add(Me.lblMitarbeiter)
        Me.Controls.Add(Me.cboAbwesenheit)
        Me.Controls.Add(Me.lblAbwesenheit)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.lblKorrekturwert)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCorrection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCorrection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboMitarbeiter As System.Windows.Forms.ComboBox
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents cboAbwesenheit As System.Windows.Forms.ComboBox
    Friend WithEvents lblAbwesenheit As System.Windows.Forms.Label
    Friend WithEvents txtCorrNote As System.Windows.Forms.TextBox
    Friend WithEvents lblBemerkung As System.Windows.Forms.Label
    Friend WithEvents dtmCorrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblKorrekturwert As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents lblEditName As System.Windows.Forms.Label
    Friend WithEvents lblEditDate As System.Windows.Forms.Label
    Friend WithEvents txtCorrValue As TextBox
End Class
