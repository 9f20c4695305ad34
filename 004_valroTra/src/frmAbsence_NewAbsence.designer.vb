<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbsence_NewAbsence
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
        Me.txtBemerkung = New System.Windows.Forms.TextBox()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.chkTimeAvailable = New System.Windows.Forms.CheckBox()
        Me.cboAbwesenheit = New System.Windows.Forms.ComboBox()
        Me.lblAbwesenheit = New System.Windows.Forms.Label()
        Me.cboMitarbeiter = New System.Windows.Forms.ComboBox()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.lblBis = New System.Windows.Forms.Label()
        Me.lblVon = New System.Windows.Forms.Label()
        Me.lblBemerkung = New System.Windows.Forms.Label()
        Me.btnLöschen = New System.Windows.Forms.Button()
        Me.dtmVon = New DevExpress.XtraEditors.DateEdit()
        Me.dtmBis = New DevExpress.XtraEditors.DateEdit()
        Me.chkAnonym = New System.Windows.Forms.CheckBox()
        CType(Me.dtmVon.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtmVon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtmBis.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtmBis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtBemerkung
        '
        Me.txtBemerkung.Location = New System.Drawing.Point(315, 27)
        Me.txtBemerkung.Multiline = True
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.Size = New System.Drawing.Size(295, 147)
        Me.txtBemerkung.TabIndex = 4
        '
        'btnSpeichern
        '
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(467, 189)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(143, 43)
        Me.btnSpeichern.TabIndex = 6
        Me.btnSpeichern.Text = "<Speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'chkTimeAvailable
        '
        Me.chkTimeAvailable.AutoSize = True
        Me.chkTimeAvailable.Location = New System.Drawing.Point(193, 115)
        Me.chkTimeAvailable.Name = "chkTimeAvailable"
        Me.chkTimeAvailable.Size = New System.Drawing.Size(101, 18)
        Me.chkTimeAvailable.TabIndex = 2
        Me.chkTimeAvailable.Text = "<Zeit angeben>"
        Me.chkTimeAvailable.UseVisualStyleBackColor = True
        '
        'cboAbwesenheit
        '
        Me.cboAbwesenheit.FormattingEnabled = True
        Me.cboAbwesenheit.Location = New System.Drawing.Point(12, 70)
        Me.cboAbwesenheit.Name = "cboAbwesenheit"
        Me.cboAbwesenheit.Size = New System.Drawing.Size(282, 22)
        Me.cboAbwesenheit.TabIndex = 1
        '
        'lblAbwesenheit
        '
        Me.lblAbwesenheit.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAbwesenheit.Location = New System.Drawing.Point(12, 52)
        Me.lblAbwesenheit.Name = "lblAbwesenheit"
        Me.lblAbwesenheit.Size = New System.Drawing.Size(111, 22)
        Me.lblAbwesenheit.TabIndex = 30
        Me.lblAbwesenheit.Text = "<Abwesenheit>"
        Me.lblAbwesenheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.FormattingEnabled = True
        Me.cboMitarbeiter.Location = New System.Drawing.Point(12, 27)
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        Me.cboMitarbeiter.Size = New System.Drawing.Size(282, 22)
        Me.cboMitarbeiter.TabIndex = 0
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblMitarbeiter.Location = New System.Drawing.Point(12, 9)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(111, 22)
        Me.lblMitarbeiter.TabIndex = 32
        Me.lblMitarbeiter.Text = "<Mitarbeiter>"
        Me.lblMitarbeiter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBis
        '
        Me.lblBis.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblBis.Location = New System.Drawing.Point(12, 136)
        Me.lblBis.Name = "lblBis"
        Me.lblBis.Size = New System.Drawing.Size(111, 22)
        Me.lblBis.TabIndex = 33
        Me.lblBis.Text = "<Bis>"
        Me.lblBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVon
        '
        Me.lblVon.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblVon.Location = New System.Drawing.Point(12, 95)
        Me.lblVon.Name = "lblVon"
        Me.lblVon.Size = New System.Drawing.Size(111, 22)
        Me.lblVon.TabIndex = 34
        Me.lblVon.Text = "<Von>"
        Me.lblVon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblBemerkung.Location = New System.Drawing.Point(312, 9)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(111, 22)
        Me.lblBemerkung.TabIndex = 36
        Me.lblBemerkung.Text = "<Bemerkung>"
        Me.lblBemerkung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLöschen
        '
        Me.btnLöschen.AutoSize = True
        Me.btnLöschen.Location = New System.Drawing.Point(315, 189)
        Me.btnLöschen.Name = "btnLöschen"
        Me.btnLöschen.Size = New System.Drawing.Size(143, 43)
        Me.btnLöschen.TabIndex = 5
        Me.btnLöschen.Text = "<Löschen>"
        Me.btnLöschen.UseVisualStyleBackColor = True
        '
        'dtmVon
        '
        Me.dtmVon.EditValue = Nothing
        Me.dtmVon.Location = New System.Drawing.Point(15, 113)
        Me.dtmVon.Name = "dtmVon"
        Me.dtmVon.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmVon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtmVon.Properties.LookAndFeel.SkinName = "Blue"
        Me.dtmVon.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dtmVon.Properties.ShowWeekNumbers = True
        Me.dtmVon.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtmVon.Properties.VistaTimeProperties.Mask.EditMask = "t"
        Me.dtmVon.Size = New System.Drawing.Size(159, 20)
        Me.dtmVon.TabIndex = 2
        '
        'dtmBis
        '
        Me.dtmBis.EditValue = Nothing
        Me.dtmBis.Location = New System.Drawing.Point(15, 154)
        Me.dtmBis.Name = "dtmBis"
        Me.dtmBis.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmBis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtmBis.Properties.LookAndFeel.SkinName = "Blue"
        Me.dtmBis.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dtmBis.Properties.ShowWeekNumbers = True
        Me.dtmBis.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtmBis.Properties.VistaTimeProperties.Mask.EditMask = "t"
        Me.dtmBis.Size = New System.Drawing.Size(159, 20)
        Me.dtmBis.TabIndex = 3
        '
        'chkAnonym
        '
        Me.chkAnonym.AutoSize = True
        Me.chkAnonym.Location = New System.Drawing.Point(15, 214)
        Me.chkAnonym.Name = "chkAnonym"
        Me.chkAnonym.Size = New System.Drawing.Size(190, 18)
        Me.chkAnonym.TabIndex = 37
        Me.chkAnonym.Text = "<auch anonymen Termin anlegen>"
        Me.chkAnonym.UseVisualStyleBackColor = True
        '
        'frmAbsence_NewAbsence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(629, 247)
        Me.Controls.Add(Me.chkAnonym)
        Me.Controls.Add(Me.dtmBis)
        Me.Controls.Add(Me.dtmVon)
        Me.Controls.Add(Me.btnLöschen)
        Me.Controls.Add(Me.txtBemerkung)
        Me.Controls.Add(Me.lblBemerkung)
        Me.Controls.Add(Me.lblVon)
        Me.Controls.Add(Me.lblBis)
        Me.Controls.Add(Me.cboMitarbeiter)
        Me.Controls.Add(Me.lblMitarbeiter)
        Me.Controls.Add(Me.cboAbwesenheit)
        Me.Controls.Add(Me.lblAbwesenheit)
        Me.Controls.Add(Me.chkTimeAvailable)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAbsence_NewAbsence"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "<Abwesenheit>"
        CType(Me.dtmVon.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtmVon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtmBis.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtmBis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBemerkung As System.Windows.Forms.TextBox
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents chkTimeAvailable As System.Windows.Forms.CheckBox
    Friend WithEvents cboAbwesenheit As System.Windows.Forms.ComboBox
    Friend WithEvents lblAbwesenheit As System.Windows.Forms.Label
    Friend WithEvents cboMitarbeiter As System.Windows.Forms.ComboBox
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents lblBis As System.Windows.Forms.Label
    Friend WithEvents lblVon As System.Windows.Forms.Label
    Friend WithEvents lblBemerkung As System.Windows.Forms.Label
    Friend WithEvents btnLöschen As System.Windows.Forms.Button
    Friend WithEvents dtmVon As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtmBis As DevExpress.XtraEditors.DateEdit
    Friend WithEvents chkAnonym As System.Windows.Forms.CheckBox
End Class
