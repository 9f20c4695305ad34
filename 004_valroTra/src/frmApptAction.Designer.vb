<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmApptAction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmApptAction))
        Me.cboAntragsart = New System.Windows.Forms.ComboBox()
        Me.lblAntragsart = New System.Windows.Forms.Label()
        Me.lblKalender = New System.Windows.Forms.Label()
        Me.chkDaten = New System.Windows.Forms.CheckBox()
        Me.lblAntragsdaten = New System.Windows.Forms.Label()
        Me.picAntragsdaten = New System.Windows.Forms.PictureBox()
        Me.picKalender = New System.Windows.Forms.PictureBox()
        Me.picAntragsart = New System.Windows.Forms.PictureBox()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.cboKalender = New System.Windows.Forms.ComboBox()
        Me.txtKalender = New System.Windows.Forms.TextBox()
        Me.picTermin = New System.Windows.Forms.PictureBox()
        Me.chkAnonym = New System.Windows.Forms.CheckBox()
        Me.lblTermin = New System.Windows.Forms.Label()
        CType(Me.picAntragsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picKalender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboAntragsart
        '
        Me.cboAntragsart.FormattingEnabled = True
        Me.cboAntragsart.Location = New System.Drawing.Point(15, 29)
        Me.cboAntragsart.Name = "cboAntragsart"
        Me.cboAntragsart.Size = New System.Drawing.Size(266, 22)
        Me.cboAntragsart.TabIndex = 17
        '
        'lblAntragsart
        '
        Me.lblAntragsart.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAntragsart.Location = New System.Drawing.Point(12, 9)
        Me.lblAntragsart.Name = "lblAntragsart"
        Me.lblAntragsart.Size = New System.Drawing.Size(269, 24)
        Me.lblAntragsart.TabIndex = 18
        Me.lblAntragsart.Text = "<Antragsart>"
        Me.lblAntragsart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKalender
        '
        Me.lblKalender.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKalender.Location = New System.Drawing.Point(12, 58)
        Me.lblKalender.Name = "lblKalender"
        Me.lblKalender.Size = New System.Drawing.Size(269, 24)
        Me.lblKalender.TabIndex = 20
        Me.lblKalender.Text = "<Outlook-Kalender>"
        Me.lblKalender.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDaten
        '
        Me.chkDaten.AutoSize = True
        Me.chkDaten.Location = New System.Drawing.Point(15, 129)
        Me.chkDaten.Name = "chkDaten"
        Me.chkDaten.Size = New System.Drawing.Size(142, 18)
        Me.chkDaten.TabIndex = 21
        Me.chkDaten.Text = "<Daten veröffentlichen>"
        Me.chkDaten.UseVisualStyleBackColor = True
        '
        'lblAntragsdaten
        '
        Me.lblAntragsdaten.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAntragsdaten.Location = New System.Drawing.Point(12, 107)
        Me.lblAntragsdaten.Name = "lblAntragsdaten"
        Me.lblAntragsdaten.Size = New System.Drawing.Size(269, 24)
        Me.lblAntragsdaten.TabIndex = 22
        Me.lblAntragsdaten.Text = "<Antragsdaten>"
        Me.lblAntragsdaten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picAntragsdaten
        '
        Me.picAntragsdaten.Image = CType(resources.GetObject("picAntragsdaten.Image"), System.Drawing.Image)
        Me.picAntragsdaten.Location = New System.Drawing.Point(287, 122)
        Me.picAntragsdaten.Name = "picAntragsdaten"
        Me.picAntragsdaten.Size = New System.Drawing.Size(25, 27)
        Me.picAntragsdaten.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsdaten.TabIndex = 40
        Me.picAntragsdaten.TabStop = False
        '
        'picKalender
        '
        Me.picKalender.Image = CType(resources.GetObject("picKalender.Image"), System.Drawing.Image)
        Me.picKalender.Location = New System.Drawing.Point(287, 75)
        Me.picKalender.Name = "picKalender"
        Me.picKalender.Size = New System.Drawing.Size(25, 27)
        Me.picKalender.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picKalender.TabIndex = 41
        Me.picKalender.TabStop = False
        '
        'picAntragsart
        '
        Me.picAntragsart.Image = CType(resources.GetObject("picAntragsart.Image"), System.Drawing.Image)
        Me.picAntragsart.Location = New System.Drawing.Point(287, 27)
        Me.picAntragsart.Name = "picAntragsart"
        Me.picAntragsart.Size = New System.Drawing.Size(25, 27)
        Me.picAntragsart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsart.TabIndex = 42
        Me.picAntragsart.TabStop = False
        '
        'btnSpeichern
        '
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(15, 218)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(297, 43)
        Me.btnSpeichern.TabIndex = 43
        Me.btnSpeichern.Text = "<Konfiguration speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'cboKalender
        '
        Me.cboKalender.FormattingEnabled = True
        Me.cboKalender.Location = New System.Drawing.Point(15, 78)
        Me.cboKalender.Name = "cboKalender"
        Me.cboKalender.Size = New System.Drawing.Size(266, 22)
        Me.cboKalender.TabIndex = 44
        '
        'txtKalender
        '
        Me.txtKalender.BackColor = System.Drawing.Color.White
        Me.txtKalender.Location = New System.Drawing.Point(15, 78)
        Me.txtKalender.Multiline = True
        Me.txtKalender.Name = "txtKalender"
        Me.txtKalender.ReadOnly = True
        Me.txtKalender.Size = New System.Drawing.Size(249, 22)
        Me.txtKalender.TabIndex = 45
        '
        'picTermin
        '
        Me.picTermin.Image = CType(resources.GetObject("picTermin.Image"), System.Drawing.Image)
        Me.picTermin.Location = New System.Drawing.Point(287, 170)
        Me.picTermin.Name = "picTermin"
        Me.picTermin.Size = New System.Drawing.Size(25, 27)
        Me.picTermin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTermin.TabIndex = 48
        Me.picTermin.TabStop = False
        '
        'chkAnonym
        '
        Me.chkAnonym.AutoSize = True
        Me.chkAnonym.Location = New System.Drawing.Point(15, 177)
        Me.chkAnonym.Name = "chkAnonym"
        Me.chkAnonym.Size = New System.Drawing.Size(167, 18)
        Me.chkAnonym.TabIndex = 46
        Me.chkAnonym.Text = "<im Kalender anonymisieren>"
        Me.chkAnonym.UseVisualStyleBackColor = True
        '
        'lblTermin
        '
        Me.lblTermin.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblTermin.Location = New System.Drawing.Point(12, 155)
        Me.lblTermin.Name = "lblTermin"
        Me.lblTermin.Size = New System.Drawing.Size(269, 24)
        Me.lblTermin.TabIndex = 47
        Me.lblTermin.Text = "<Termin>"
        Me.lblTermin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmApptAction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(330, 278)
        Me.Controls.Add(Me.picTermin)
        Me.Controls.Add(Me.chkAnonym)
        Me.Controls.Add(Me.lblTermin)
        Me.Controls.Add(Me.txtKalender)
        Me.Controls.Add(Me.cboKalender)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.picAntragsart)
        Me.Controls.Add(Me.picKalender)
        Me.Controls.Add(Me.picAntragsdaten)
        Me.Controls.Add(Me.chkDaten)
        Me.Controls.Add(Me.lblAntragsdaten)
        Me.Controls.Add(Me.lblKalender)
        Me.Controls.Add(Me.cboAntragsart)
        Me.Controls.Add(Me.lblAntragsart)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmApptAction"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<TerminAction-Konfiguration>"
        CType(Me.picAntragsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picKalender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboAntragsart As System.Windows.Forms.ComboBox
    Friend WithEvents lblAntragsart As System.Windows.Forms.Label
    Friend WithEvents lblKalender As System.Windows.Forms.Label
    Friend WithEvents chkDaten As System.Windows.Forms.CheckBox
    Friend WithEvents lblAntragsdaten As System.Windows.Forms.Label
    Friend WithEvents picAntragsdaten As System.Windows.Forms.PictureBox
    Friend WithEvents picKalender As System.Windows.Forms.PictureBox
    Friend WithEvents picAntragsart As System.Windows.Forms.PictureBox
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents cboKalender As System.Windows.Forms.ComboBox
    Friend WithEvents txtKalender As System.Windows.Forms.TextBox
    Friend WithEvents picTermin As System.Windows.Forms.PictureBox
    Friend WithEvents chkAnonym As System.Windows.Forms.CheckBox
    Friend WithEvents lblTermin As System.Windows.Forms.Label
End Class
