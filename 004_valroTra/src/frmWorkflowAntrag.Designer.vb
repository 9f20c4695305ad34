<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkflowAntrag
    Inherits ObroVik.OL.OBDELIXOlForm

    Friend WithEvents btnEntscheider As System.Windows.Forms.Button
    Friend WithEvents txtEntscheider As System.Windows.Forms.TextBox
    Friend WithEvents lblEntscheider As System.Windows.Forms.Label
    'Form überschreibt den Löschvorgang der Basisklasse und bereinigt die Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents panEingabe As System.Windows.Forms.Panel
    Friend WithEvents btnDatumsauswahl As System.Windows.Forms.Button
    Friend WithEvents txtDatumBis As System.Windows.Forms.TextBox
    Friend WithEvents txtDatumVon As System.Windows.Forms.TextBox
    Friend WithEvents chkZeit As System.Windows.Forms.CheckBox
    Friend WithEvents picEntscheider As System.Windows.Forms.PictureBox
    Friend WithEvents txtBemerkung As System.Windows.Forms.TextBox
    Friend WithEvents dtmZeitBis As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtmZeitVon As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblZeitBis As System.Windows.Forms.Label
    Friend WithEvents lblZeitVon As System.Windows.Forms.Label
    Friend WithEvents lblDatumVon As System.Windows.Forms.Label
    Friend WithEvents lblDatumBis As System.Windows.Forms.Label
    Friend WithEvents cboAntragsart As System.Windows.Forms.ComboBox
    Friend WithEvents btnAntragsteller As System.Windows.Forms.Button
    Friend WithEvents txtPersonalNr As System.Windows.Forms.TextBox
    Friend WithEvents lblPersonalNr As System.Windows.Forms.Label
    Friend WithEvents txtAntragsteller As System.Windows.Forms.TextBox
    Friend WithEvents btnAntragSenden As System.Windows.Forms.Button
    Friend WithEvents lblAntragsteller As System.Windows.Forms.Label
    Friend WithEvents btnKonfiguration As System.Windows.Forms.Button
    Friend WithEvents picBemerkung As System.Windows.Forms.PictureBox
    Friend WithEvents picAntragsart As System.Windows.Forms.PictureBox
    Friend WithEvents picAntragsteller As System.Windows.Forms.PictureBox
    Friend WithEvents lblBemerkung As System.Windows.Forms.Label
    Friend WithEvents lblAntragsart As System.Windows.Forms.Label

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Prozeduren können bearbeitet oder gelöscht werden. Verwenden Sie dafür keinesfalls den Code-Editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkflowAntrag))
        Me.panEingabe = New System.Windows.Forms.Panel
        Me.btnDatumsauswahl = New System.Windows.Forms.Button
        Me.txtDatumBis = New System.Windows.Forms.TextBox
        Me.txtDatumVon = New System.Windows.Forms.TextBox
        Me.chkZeit = New System.Windows.Forms.CheckBox
        Me.picEntscheider = New System.Windows.Forms.PictureBox
        Me.txtBemerkung = New System.Windows.Forms.TextBox
        Me.dtmZeitBis = New System.Windows.Forms.DateTimePicker
        Me.dtmZeitVon = New System.Windows.Forms.DateTimePicker
        Me.lblZeitBis = New System.Windows.Forms.Label
        Me.lblZeitVon = New System.Windows.Forms.Label
        Me.lblDatumVon = New System.Windows.Forms.Label
        Me.lblDatumBis = New System.Windows.Forms.Label
        Me.cboAntragsart = New System.Windows.Forms.ComboBox
        Me.btnAntragsteller = New System.Windows.Forms.Button
        Me.txtPersonalNr = New System.Windows.Forms.TextBox
        Me.lblPersonalNr = New System.Windows.Forms.Label
        Me.txtAntragsteller = New System.Windows.Forms.TextBox
        Me.btnAntragSenden = New System.Windows.Forms.Button
        Me.lblAntragsteller = New System.Windows.Forms.Label
        Me.btnKonfiguration = New System.Windows.Forms.Button
        Me.picBemerkung = New System.Windows.Forms.PictureBox
        Me.picAntragsart = New System.Windows.Forms.PictureBox
        Me.picAntragsteller = New System.Windows.Forms.PictureBox
        Me.lblBemerkung = New System.Windows.Forms.Label
        Me.lblAntragsart = New System.Windows.Forms.Label
        Me.lblEntscheider = New System.Windows.Forms.Label
        Me.txtEntscheider = New System.Windows.Forms.TextBox
        Me.btnEntscheider = New System.Windows.Forms.Button
        Me.panEingabe.SuspendLayout()
        CType(Me.picEntscheider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAntragsteller, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panEingabe
        '
        Me.panEingabe.BackColor = System.Drawing.Color.Transparent
        Me.panEingabe.Controls.Add(Me.btnDatumsauswahl)
        Me.panEingabe.Controls.Add(Me.txtDatumBis)
        Me.panEingabe.Controls.Add(Me.txtDatumVon)
        Me.panEingabe.Controls.Add(Me.chkZeit)
        Me.panEingabe.Controls.Add(Me.picEntscheider)
        Me.panEingabe.Controls.Add(Me.btnEntscheider)
        Me.panEingabe.Controls.Add(Me.txtEntscheider)
        Me.panEingabe.Controls.Add(Me.lblEntscheider)
        Me.panEingabe.Controls.Add(Me.txtBemerkung)
        Me.panEingabe.Controls.Add(Me.dtmZeitBis)
        Me.panEingabe.Controls.Add(Me.dtmZeitVon)
        Me.panEingabe.Controls.Add(Me.lblZeitBis)
        Me.panEingabe.Controls.Add(Me.lblZeitVon)
        Me.panEingabe.Controls.Add(Me.lblDatumVon)
        Me.panEingabe.Controls.Add(Me.lblDatumBis)
        Me.panEingabe.Controls.Add(Me.cboAntragsart)
        Me.panEingabe.Controls.Add(Me.btnAntragsteller)
        Me.panEingabe.Controls.Add(Me.txtPersonalNr)
        Me.panEingabe.Controls.Add(Me.lblPersonalNr)
        Me.panEingabe.Controls.Add(Me.txtAntragsteller)
        Me.panEingabe.Controls.Add(Me.btnAntragSenden)
        Me.panEingabe.Controls.Add(Me.lblAntragsteller)
        Me.panEingabe.Controls.Add(Me.btnKonfiguration)
        Me.panEingabe.Controls.Add(Me.picBemerkung)
        Me.panEingabe.Controls.Add(Me.picAntragsart)
        Me.panEingabe.Controls.Add(Me.picAntragsteller)
        Me.panEingabe.Controls.Add(Me.lblBemerkung)
        Me.panEingabe.Controls.Add(Me.lblAntragsart)
        Me.panEingabe.Location = New System.Drawing.Point(12, 12)
        Me.panEingabe.Name = "panEingabe"
        Me.panEingabe.Size = New System.Drawing.Size(506, 474)
        Me.panEingabe.TabIndex = 16
        '
        'btnDatumsauswahl
        '
        Me.btnDatumsauswahl.Image = CType(resources.GetObject("btnDatumsauswahl.Image"), System.Drawing.Image)
        Me.btnDatumsauswahl.Location = New System.Drawing.Point(294, 119)
        Me.btnDatumsauswahl.Name = "btnDatumsauswahl"
        Me.btnDatumsauswahl.Size = New System.Drawing.Size(24, 24)
        Me.btnDatumsauswahl.TabIndex = 16
        Me.btnDatumsauswahl.UseVisualStyleBackColor = True
        '
        'txtDatumBis
        '
        Me.txtDatumBis.Enabled = False
        Me.txtDatumBis.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtDatumBis.Location = New System.Drawing.Point(168, 121)
        Me.txtDatumBis.Name = "txtDatumBis"
        Me.txtDatumBis.Size = New System.Drawing.Size(120, 20)
        Me.txtDatumBis.TabIndex = 17
        '
        'txtDatumVon
        '
        Me.txtDatumVon.Enabled = False
        Me.txtDatumVon.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtDatumVon.Location = New System.Drawing.Point(22, 121)
        Me.txtDatumVon.Name = "txtDatumVon"
        Me.txtDatumVon.Size = New System.Drawing.Size(120, 20)
        Me.txtDatumVon.TabIndex = 16
        '
        'chkZeit
        '
        Me.chkZeit.AutoSize = True
        Me.chkZeit.Location = New System.Drawing.Point(294, 170)
        Me.chkZeit.Name = "chkZeit"
        Me.chkZeit.Size = New System.Drawing.Size(101, 17)
        Me.chkZeit.TabIndex = 6
        Me.chkZeit.Text = "<Zeit angeben>"
        Me.chkZeit.UseVisualStyleBackColor = True
        '
        'picEntscheider
        '
        Me.picEntscheider.Image = CType(resources.GetObject("picEntscheider.Image"), System.Drawing.Image)
        Me.picEntscheider.Location = New System.Drawing.Point(460, 373)
        Me.picEntscheider.Name = "picEntscheider"
        Me.picEntscheider.Size = New System.Drawing.Size(20, 22)
        Me.picEntscheider.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picEntscheider.TabIndex = 26
        Me.picEntscheider.TabStop = False
        '
        'txtBemerkung
        '
        Me.txtBemerkung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtBemerkung.Location = New System.Drawing.Point(22, 214)
        Me.txtBemerkung.Multiline = True
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.Size = New System.Drawing.Size(432, 118)
        Me.txtBemerkung.TabIndex = 9
        '
        'dtmZeitBis
        '
        Me.dtmZeitBis.CustomFormat = "HH:mm"
        Me.dtmZeitBis.Enabled = False
        Me.dtmZeitBis.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmZeitBis.Location = New System.Drawing.Point(168, 168)
        Me.dtmZeitBis.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.dtmZeitBis.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmZeitBis.Name = "dtmZeitBis"
        Me.dtmZeitBis.ShowUpDown = True
        Me.dtmZeitBis.Size = New System.Drawing.Size(120, 20)
        Me.dtmZeitBis.TabIndex = 8
        Me.dtmZeitBis.Value = New Date(2009, 4, 8, 0, 0, 0, 0)
        '
        'dtmZeitVon
        '
        Me.dtmZeitVon.CustomFormat = "HH:mm"
        Me.dtmZeitVon.Enabled = False
        Me.dtmZeitVon.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmZeitVon.Location = New System.Drawing.Point(22, 168)
        Me.dtmZeitVon.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.dtmZeitVon.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmZeitVon.Name = "dtmZeitVon"
        Me.dtmZeitVon.ShowUpDown = True
        Me.dtmZeitVon.Size = New System.Drawing.Size(120, 20)
        Me.dtmZeitVon.TabIndex = 7
        Me.dtmZeitVon.Value = New Date(2009, 4, 8, 0, 0, 0, 0)
        '
        'lblZeitBis
        '
        Me.lblZeitBis.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblZeitBis.Location = New System.Drawing.Point(165, 150)
        Me.lblZeitBis.Name = "lblZeitBis"
        Me.lblZeitBis.Size = New System.Drawing.Size(123, 22)
        Me.lblZeitBis.TabIndex = 36
        Me.lblZeitBis.Text = "<Zeit bis>"
        Me.lblZeitBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeitVon
        '
        Me.lblZeitVon.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblZeitVon.Location = New System.Drawing.Point(19, 150)
        Me.lblZeitVon.Name = "lblZeitVon"
        Me.lblZeitVon.Size = New System.Drawing.Size(123, 22)
        Me.lblZeitVon.TabIndex = 35
        Me.lblZeitVon.Text = "<Zeit von>"
        Me.lblZeitVon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDatumVon
        '
        Me.lblDatumVon.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblDatumVon.Location = New System.Drawing.Point(19, 103)
        Me.lblDatumVon.Name = "lblDatumVon"
        Me.lblDatumVon.Size = New System.Drawing.Size(123, 22)
        Me.lblDatumVon.TabIndex = 17
        Me.lblDatumVon.Text = "<Datum von>"
        Me.lblDatumVon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDatumBis
        '
        Me.lblDatumBis.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblDatumBis.Location = New System.Drawing.Point(165, 103)
        Me.lblDatumBis.Name = "lblDatumBis"
        Me.lblDatumBis.Size = New System.Drawing.Size(123, 22)
        Me.lblDatumBis.TabIndex = 18
        Me.lblDatumBis.Text = "<Datum bis>"
        Me.lblDatumBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboAntragsart
        '
        Me.cboAntragsart.FormattingEnabled = True
        Me.cboAntragsart.Location = New System.Drawing.Point(22, 73)
        Me.cboAntragsart.Name = "cboAntragsart"
        Me.cboAntragsart.Size = New System.Drawing.Size(266, 21)
        Me.cboAntragsart.TabIndex = 3
        '
        'btnAntragsteller
        '
        Me.btnAntragsteller.Image = CType(resources.GetObject("btnAntragsteller.Image"), System.Drawing.Image)
        Me.btnAntragsteller.Location = New System.Drawing.Point(294, 25)
        Me.btnAntragsteller.Name = "btnAntragsteller"
        Me.btnAntragsteller.Size = New System.Drawing.Size(24, 24)
        Me.btnAntragsteller.TabIndex = 1
        Me.btnAntragsteller.UseVisualStyleBackColor = True
        '
        'txtPersonalNr
        '
        Me.txtPersonalNr.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtPersonalNr.Location = New System.Drawing.Point(336, 27)
        Me.txtPersonalNr.Name = "txtPersonalNr"
        Me.txtPersonalNr.Size = New System.Drawing.Size(118, 20)
        Me.txtPersonalNr.TabIndex = 2
        '
        'lblPersonalNr
        '
        Me.lblPersonalNr.BackColor = System.Drawing.Color.Transparent
        Me.lblPersonalNr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPersonalNr.Location = New System.Drawing.Point(333, 9)
        Me.lblPersonalNr.Name = "lblPersonalNr"
        Me.lblPersonalNr.Size = New System.Drawing.Size(119, 22)
        Me.lblPersonalNr.TabIndex = 29
        Me.lblPersonalNr.Text = "<PersonalNr>"
        Me.lblPersonalNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAntragsteller
        '
        Me.txtAntragsteller.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtAntragsteller.Location = New System.Drawing.Point(22, 27)
        Me.txtAntragsteller.Name = "txtAntragsteller"
        Me.txtAntragsteller.Size = New System.Drawing.Size(266, 20)
        Me.txtAntragsteller.TabIndex = 0
        '
        'btnAntragSenden
        '
        Me.btnAntragSenden.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnAntragSenden.Location = New System.Drawing.Point(345, 422)
        Me.btnAntragSenden.Name = "btnAntragSenden"
        Me.btnAntragSenden.Size = New System.Drawing.Size(150, 40)
        Me.btnAntragSenden.TabIndex = 13
        Me.btnAntragSenden.Text = "<Antrag senden>"
        Me.btnAntragSenden.UseVisualStyleBackColor = True
        '
        'lblAntragsteller
        '
        Me.lblAntragsteller.BackColor = System.Drawing.Color.Transparent
        Me.lblAntragsteller.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntragsteller.Location = New System.Drawing.Point(19, 9)
        Me.lblAntragsteller.Name = "lblAntragsteller"
        Me.lblAntragsteller.Size = New System.Drawing.Size(151, 22)
        Me.lblAntragsteller.TabIndex = 15
        Me.lblAntragsteller.Text = "<Antragsteller>"
        Me.lblAntragsteller.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKonfiguration
        '
        Me.btnKonfiguration.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnKonfiguration.Location = New System.Drawing.Point(12, 422)
        Me.btnKonfiguration.Name = "btnKonfiguration"
        Me.btnKonfiguration.Size = New System.Drawing.Size(150, 40)
        Me.btnKonfiguration.TabIndex = 12
        Me.btnKonfiguration.Text = "<Konfiguration>"
        Me.btnKonfiguration.UseVisualStyleBackColor = True
        '
        'picBemerkung
        '
        Me.picBemerkung.Image = CType(resources.GetObject("picBemerkung.Image"), System.Drawing.Image)
        Me.picBemerkung.Location = New System.Drawing.Point(460, 210)
        Me.picBemerkung.Name = "picBemerkung"
        Me.picBemerkung.Size = New System.Drawing.Size(20, 22)
        Me.picBemerkung.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBemerkung.TabIndex = 25
        Me.picBemerkung.TabStop = False
        '
        'picAntragsart
        '
        Me.picAntragsart.Image = CType(resources.GetObject("picAntragsart.Image"), System.Drawing.Image)
        Me.picAntragsart.Location = New System.Drawing.Point(460, 73)
        Me.picAntragsart.Name = "picAntragsart"
        Me.picAntragsart.Size = New System.Drawing.Size(20, 22)
        Me.picAntragsart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsart.TabIndex = 24
        Me.picAntragsart.TabStop = False
        '
        'picAntragsteller
        '
        Me.picAntragsteller.Image = CType(resources.GetObject("picAntragsteller.Image"), System.Drawing.Image)
        Me.picAntragsteller.Location = New System.Drawing.Point(460, 25)
        Me.picAntragsteller.Name = "picAntragsteller"
        Me.picAntragsteller.Size = New System.Drawing.Size(20, 22)
        Me.picAntragsteller.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsteller.TabIndex = 23
        Me.picAntragsteller.TabStop = False
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblBemerkung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBemerkung.Location = New System.Drawing.Point(22, 196)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblBemerkung.Size = New System.Drawing.Size(120, 22)
        Me.lblBemerkung.TabIndex = 18
        Me.lblBemerkung.Text = "<Bemerkung>"
        Me.lblBemerkung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAntragsart
        '
        Me.lblAntragsart.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAntragsart.Location = New System.Drawing.Point(19, 55)
        Me.lblAntragsart.Name = "lblAntragsart"
        Me.lblAntragsart.Size = New System.Drawing.Size(123, 22)
        Me.lblAntragsart.TabIndex = 16
        Me.lblAntragsart.Text = "<Antragsart>"
        Me.lblAntragsart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEntscheider
        '
        Me.lblEntscheider.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblEntscheider.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEntscheider.Location = New System.Drawing.Point(22, 355)
        Me.lblEntscheider.Name = "lblEntscheider"
        Me.lblEntscheider.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblEntscheider.Size = New System.Drawing.Size(117, 22)
        Me.lblEntscheider.TabIndex = 37
        Me.lblEntscheider.Text = "<Entscheider>"
        Me.lblEntscheider.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEntscheider
        '
        Me.txtEntscheider.Enabled = False
        Me.txtEntscheider.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtEntscheider.Location = New System.Drawing.Point(22, 373)
        Me.txtEntscheider.Name = "txtEntscheider"
        Me.txtEntscheider.Size = New System.Drawing.Size(402, 20)
        Me.txtEntscheider.TabIndex = 10
        '
        'btnEntscheider
        '
        Me.btnEntscheider.Image = CType(resources.GetObject("btnEntscheider.Image"), System.Drawing.Image)
        Me.btnEntscheider.Location = New System.Drawing.Point(430, 371)
        Me.btnEntscheider.Name = "btnEntscheider"
        Me.btnEntscheider.Size = New System.Drawing.Size(24, 24)
        Me.btnEntscheider.TabIndex = 11
        Me.btnEntscheider.UseVisualStyleBackColor = True
        '
        'frmWorkflowAntrag
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(585, 548)
        Me.Controls.Add(Me.panEingabe)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmWorkflowAntrag"
        Me.Text = "<garnovexWorkflow (Antrag)>"
        Me.panEingabe.ResumeLayout(False)
        Me.panEingabe.PerformLayout()
        CType(Me.picEntscheider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAntragsteller, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
