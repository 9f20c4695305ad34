<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkflowEntscheidung
    Inherits ObroVik.OL.OBDELIXOlForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents panEingabe As System.Windows.Forms.Panel
    Friend WithEvents txtAntragsdaten As System.Windows.Forms.TextBox
    Friend WithEvents txtNächsterEntscheider As System.Windows.Forms.TextBox
    Friend WithEvents chkWeitererEntscheider As System.Windows.Forms.CheckBox
    Friend WithEvents txtBemerkung As System.Windows.Forms.TextBox
    Friend WithEvents optAbgelehnt As System.Windows.Forms.RadioButton
    Friend WithEvents optGenehmigt As System.Windows.Forms.RadioButton
    Friend WithEvents txtBisherigeEntscheider As System.Windows.Forms.TextBox
    Friend WithEvents picNächsterEntscheider As System.Windows.Forms.PictureBox
    Friend WithEvents btnNächsterEntscheider As System.Windows.Forms.Button
    Friend WithEvents lblEntscheidung As System.Windows.Forms.Label
    Friend WithEvents btnEntscheidungSenden As System.Windows.Forms.Button
    Friend WithEvents lblAntragsdaten As System.Windows.Forms.Label
    Friend WithEvents btnKonfiguration As System.Windows.Forms.Button
    Friend WithEvents picBemerkung As System.Windows.Forms.PictureBox
    Friend WithEvents picBisherigeEntscheider As System.Windows.Forms.PictureBox
    Friend WithEvents picAntragsdaten As System.Windows.Forms.PictureBox
    Friend WithEvents lblBemerkung As System.Windows.Forms.Label
    Friend WithEvents lblBisherigeEntscheider As System.Windows.Forms.Label
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkflowEntscheidung))
        Me.panEingabe = New System.Windows.Forms.Panel()
        Me.txtAntragsdaten = New System.Windows.Forms.TextBox()
        Me.txtNächsterEntscheider = New System.Windows.Forms.TextBox()
        Me.chkWeitererEntscheider = New System.Windows.Forms.CheckBox()
        Me.txtBemerkung = New System.Windows.Forms.TextBox()
        Me.optAbgelehnt = New System.Windows.Forms.RadioButton()
        Me.optGenehmigt = New System.Windows.Forms.RadioButton()
        Me.txtBisherigeEntscheider = New System.Windows.Forms.TextBox()
        Me.picNächsterEntscheider = New System.Windows.Forms.PictureBox()
        Me.btnNächsterEntscheider = New System.Windows.Forms.Button()
        Me.lblEntscheidung = New System.Windows.Forms.Label()
        Me.btnEntscheidungSenden = New System.Windows.Forms.Button()
        Me.lblAntragsdaten = New System.Windows.Forms.Label()
        Me.btnKonfiguration = New System.Windows.Forms.Button()
        Me.picBemerkung = New System.Windows.Forms.PictureBox()
        Me.picBisherigeEntscheider = New System.Windows.Forms.PictureBox()
        Me.picAntragsdaten = New System.Windows.Forms.PictureBox()
        Me.lblBemerkung = New System.Windows.Forms.Label()
        Me.lblBisherigeEntscheider = New System.Windows.Forms.Label()
        Me.panEingabe.SuspendLayout()
        CType(Me.picNächsterEntscheider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBisherigeEntscheider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAntragsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panEingabe
        '
        Me.panEingabe.BackColor = System.Drawing.Color.Transparent
        Me.panEingabe.Controls.Add(Me.txtAntragsdaten)
        Me.panEingabe.Controls.Add(Me.txtNächsterEntscheider)
        Me.panEingabe.Controls.Add(Me.chkWeitererEntscheider)
        Me.panEingabe.Controls.Add(Me.txtBemerkung)
        Me.panEingabe.Controls.Add(Me.optAbgelehnt)
        Me.panEingabe.Controls.Add(Me.optGenehmigt)
        Me.panEingabe.Controls.Add(Me.txtBisherigeEntscheider)
        Me.panEingabe.Controls.Add(Me.picNächsterEntscheider)
        Me.panEingabe.Controls.Add(Me.btnNächsterEntscheider)
        Me.panEingabe.Controls.Add(Me.lblEntscheidung)
        Me.panEingabe.Controls.Add(Me.btnEntscheidungSenden)
        Me.panEingabe.Controls.Add(Me.lblAntragsdaten)
        Me.panEingabe.Controls.Add(Me.btnKonfiguration)
        Me.panEingabe.Controls.Add(Me.picBemerkung)
        Me.panEingabe.Controls.Add(Me.picBisherigeEntscheider)
        Me.panEingabe.Controls.Add(Me.picAntragsdaten)
        Me.panEingabe.Controls.Add(Me.lblBemerkung)
        Me.panEingabe.Controls.Add(Me.lblBisherigeEntscheider)
        Me.panEingabe.Location = New System.Drawing.Point(12, 12)
        Me.panEingabe.Name = "panEingabe"
        Me.panEingabe.Size = New System.Drawing.Size(506, 474)
        Me.panEingabe.TabIndex = 16
        '
        'txtAntragsdaten
        '
        Me.txtAntragsdaten.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAntragsdaten.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtAntragsdaten.Location = New System.Drawing.Point(22, 28)
        Me.txtAntragsdaten.Multiline = True
        Me.txtAntragsdaten.Name = "txtAntragsdaten"
        Me.txtAntragsdaten.ReadOnly = True
        Me.txtAntragsdaten.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAntragsdaten.Size = New System.Drawing.Size(432, 118)
        Me.txtAntragsdaten.TabIndex = 17
        '
        'txtNächsterEntscheider
        '
        Me.txtNächsterEntscheider.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNächsterEntscheider.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtNächsterEntscheider.Location = New System.Drawing.Point(22, 373)
        Me.txtNächsterEntscheider.Name = "txtNächsterEntscheider"
        Me.txtNächsterEntscheider.ReadOnly = True
        Me.txtNächsterEntscheider.Size = New System.Drawing.Size(402, 20)
        Me.txtNächsterEntscheider.TabIndex = 10
        '
        'chkWeitererEntscheider
        '
        Me.chkWeitererEntscheider.AutoSize = True
        Me.chkWeitererEntscheider.Location = New System.Drawing.Point(22, 354)
        Me.chkWeitererEntscheider.Name = "chkWeitererEntscheider"
        Me.chkWeitererEntscheider.Size = New System.Drawing.Size(139, 18)
        Me.chkWeitererEntscheider.TabIndex = 40
        Me.chkWeitererEntscheider.Text = "<weiterer Entscheider>"
        Me.chkWeitererEntscheider.UseVisualStyleBackColor = True
        '
        'txtBemerkung
        '
        Me.txtBemerkung.BackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtBemerkung.Location = New System.Drawing.Point(162, 246)
        Me.txtBemerkung.Multiline = True
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.Size = New System.Drawing.Size(292, 78)
        Me.txtBemerkung.TabIndex = 17
        '
        'optAbgelehnt
        '
        Me.optAbgelehnt.AutoSize = True
        Me.optAbgelehnt.Location = New System.Drawing.Point(22, 268)
        Me.optAbgelehnt.Name = "optAbgelehnt"
        Me.optAbgelehnt.Size = New System.Drawing.Size(84, 18)
        Me.optAbgelehnt.TabIndex = 39
        Me.optAbgelehnt.Text = "<abgelehnt>"
        Me.optAbgelehnt.UseVisualStyleBackColor = True
        '
        'optGenehmigt
        '
        Me.optGenehmigt.AutoSize = True
        Me.optGenehmigt.Checked = True
        Me.optGenehmigt.Location = New System.Drawing.Point(22, 248)
        Me.optGenehmigt.Name = "optGenehmigt"
        Me.optGenehmigt.Size = New System.Drawing.Size(86, 18)
        Me.optGenehmigt.TabIndex = 38
        Me.optGenehmigt.TabStop = True
        Me.optGenehmigt.Text = "<genehmigt>"
        Me.optGenehmigt.UseVisualStyleBackColor = True
        '
        'txtBisherigeEntscheider
        '
        Me.txtBisherigeEntscheider.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBisherigeEntscheider.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtBisherigeEntscheider.Location = New System.Drawing.Point(22, 170)
        Me.txtBisherigeEntscheider.Multiline = True
        Me.txtBisherigeEntscheider.Name = "txtBisherigeEntscheider"
        Me.txtBisherigeEntscheider.ReadOnly = True
        Me.txtBisherigeEntscheider.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBisherigeEntscheider.Size = New System.Drawing.Size(432, 50)
        Me.txtBisherigeEntscheider.TabIndex = 16
        '
        'picNächsterEntscheider
        '
        Me.picNächsterEntscheider.Image = CType(resources.GetObject("picNächsterEntscheider.Image"), System.Drawing.Image)
        Me.picNächsterEntscheider.Location = New System.Drawing.Point(460, 372)
        Me.picNächsterEntscheider.Name = "picNächsterEntscheider"
        Me.picNächsterEntscheider.Size = New System.Drawing.Size(20, 22)
        Me.picNächsterEntscheider.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNächsterEntscheider.TabIndex = 26
        Me.picNächsterEntscheider.TabStop = False
        '
        'btnNächsterEntscheider
        '
        Me.btnNächsterEntscheider.Enabled = False
        Me.btnNächsterEntscheider.Image = CType(resources.GetObject("btnNächsterEntscheider.Image"), System.Drawing.Image)
        Me.btnNächsterEntscheider.Location = New System.Drawing.Point(430, 371)
        Me.btnNächsterEntscheider.Name = "btnNächsterEntscheider"
        Me.btnNächsterEntscheider.Size = New System.Drawing.Size(24, 24)
        Me.btnNächsterEntscheider.TabIndex = 11
        Me.btnNächsterEntscheider.UseVisualStyleBackColor = True
        '
        'lblEntscheidung
        '
        Me.lblEntscheidung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblEntscheidung.Location = New System.Drawing.Point(19, 227)
        Me.lblEntscheidung.Name = "lblEntscheidung"
        Me.lblEntscheidung.Size = New System.Drawing.Size(137, 22)
        Me.lblEntscheidung.TabIndex = 17
        Me.lblEntscheidung.Text = "<Entscheidung>"
        Me.lblEntscheidung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEntscheidungSenden
        '
        Me.btnEntscheidungSenden.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnEntscheidungSenden.Location = New System.Drawing.Point(345, 422)
        Me.btnEntscheidungSenden.Name = "btnEntscheidungSenden"
        Me.btnEntscheidungSenden.Size = New System.Drawing.Size(150, 40)
        Me.btnEntscheidungSenden.TabIndex = 13
        Me.btnEntscheidungSenden.Text = "<Entscheidung senden>"
        Me.btnEntscheidungSenden.UseVisualStyleBackColor = True
        '
        'lblAntragsdaten
        '
        Me.lblAntragsdaten.BackColor = System.Drawing.Color.Transparent
        Me.lblAntragsdaten.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntragsdaten.Location = New System.Drawing.Point(19, 9)
        Me.lblAntragsdaten.Name = "lblAntragsdaten"
        Me.lblAntragsdaten.Size = New System.Drawing.Size(197, 22)
        Me.lblAntragsdaten.TabIndex = 15
        Me.lblAntragsdaten.Text = "<Antragsdaten>"
        Me.lblAntragsdaten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.picBemerkung.Location = New System.Drawing.Point(460, 242)
        Me.picBemerkung.Name = "picBemerkung"
        Me.picBemerkung.Size = New System.Drawing.Size(20, 22)
        Me.picBemerkung.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBemerkung.TabIndex = 25
        Me.picBemerkung.TabStop = False
        '
        'picBisherigeEntscheider
        '
        Me.picBisherigeEntscheider.Image = CType(resources.GetObject("picBisherigeEntscheider.Image"), System.Drawing.Image)
        Me.picBisherigeEntscheider.Location = New System.Drawing.Point(460, 166)
        Me.picBisherigeEntscheider.Name = "picBisherigeEntscheider"
        Me.picBisherigeEntscheider.Size = New System.Drawing.Size(20, 22)
        Me.picBisherigeEntscheider.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBisherigeEntscheider.TabIndex = 24
        Me.picBisherigeEntscheider.TabStop = False
        '
        'picAntragsdaten
        '
        Me.picAntragsdaten.Image = CType(resources.GetObject("picAntragsdaten.Image"), System.Drawing.Image)
        Me.picAntragsdaten.Location = New System.Drawing.Point(460, 23)
        Me.picAntragsdaten.Name = "picAntragsdaten"
        Me.picAntragsdaten.Size = New System.Drawing.Size(20, 22)
        Me.picAntragsdaten.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsdaten.TabIndex = 23
        Me.picAntragsdaten.TabStop = False
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblBemerkung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBemerkung.Location = New System.Drawing.Point(162, 227)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblBemerkung.Size = New System.Drawing.Size(159, 22)
        Me.lblBemerkung.TabIndex = 18
        Me.lblBemerkung.Text = "<Bemerkung>"
        Me.lblBemerkung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBisherigeEntscheider
        '
        Me.lblBisherigeEntscheider.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblBisherigeEntscheider.Location = New System.Drawing.Point(19, 152)
        Me.lblBisherigeEntscheider.Name = "lblBisherigeEntscheider"
        Me.lblBisherigeEntscheider.Size = New System.Drawing.Size(197, 22)
        Me.lblBisherigeEntscheider.TabIndex = 16
        Me.lblBisherigeEntscheider.Text = "<bisherige Entscheider>"
        Me.lblBisherigeEntscheider.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmWorkflowEntscheidung
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(543, 514)
        Me.Controls.Add(Me.panEingabe)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Name = "frmWorkflowEntscheidung"
        Me.Text = "frmWorkflowEntscheidung"
        Me.panEingabe.ResumeLayout(False)
        Me.panEingabe.PerformLayout()
        CType(Me.picNächsterEntscheider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBisherigeEntscheider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAntragsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
