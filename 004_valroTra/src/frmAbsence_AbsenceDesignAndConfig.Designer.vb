<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbsence_AbsenceDesignAndConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbsence_AbsenceDesignAndConfig))
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.lblKalender = New System.Windows.Forms.Label()
        Me.lblAnzeigeDesign = New System.Windows.Forms.Label()
        Me.panVorschau = New System.Windows.Forms.Panel()
        Me.lblVorschauText = New System.Windows.Forms.Label()
        Me.btnPickTextColor = New System.Windows.Forms.Button()
        Me.btnPickBackColor = New System.Windows.Forms.Button()
        Me.btnPickBorderColor = New System.Windows.Forms.Button()
        Me.lblUrlaubsrelevant = New System.Windows.Forms.Label()
        Me.chkUrlaubsrelevant = New System.Windows.Forms.CheckBox()
        Me.picAnzeigeDesign = New System.Windows.Forms.PictureBox()
        Me.picKalender = New System.Windows.Forms.PictureBox()
        Me.picUrlaubsrelevant = New System.Windows.Forms.PictureBox()
        Me.objPickColor = New System.Windows.Forms.ColorDialog()
        Me.udBorderWidth = New System.Windows.Forms.NumericUpDown()
        Me.lblRahmenbreite = New System.Windows.Forms.Label()
        Me.txtKalender = New System.Windows.Forms.TextBox()
        Me.cboKalender = New System.Windows.Forms.ComboBox()
        Me.panVorschau.SuspendLayout()
        CType(Me.picAnzeigeDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picKalender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUrlaubsrelevant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udBorderWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSpeichern
        '
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(12, 223)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(403, 43)
        Me.btnSpeichern.TabIndex = 8
        Me.btnSpeichern.Text = "<Speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'lblKalender
        '
        Me.lblKalender.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKalender.Location = New System.Drawing.Point(12, 128)
        Me.lblKalender.Name = "lblKalender"
        Me.lblKalender.Size = New System.Drawing.Size(358, 22)
        Me.lblKalender.TabIndex = 32
        Me.lblKalender.Text = "<Kalender>"
        Me.lblKalender.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnzeigeDesign
        '
        Me.lblAnzeigeDesign.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAnzeigeDesign.Location = New System.Drawing.Point(12, 9)
        Me.lblAnzeigeDesign.Name = "lblAnzeigeDesign"
        Me.lblAnzeigeDesign.Size = New System.Drawing.Size(358, 22)
        Me.lblAnzeigeDesign.TabIndex = 36
        Me.lblAnzeigeDesign.Text = "<Anzeige-Design>"
        Me.lblAnzeigeDesign.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panVorschau
        '
        Me.panVorschau.Controls.Add(Me.lblVorschauText)
        Me.panVorschau.Location = New System.Drawing.Point(12, 30)
        Me.panVorschau.Name = "panVorschau"
        Me.panVorschau.Size = New System.Drawing.Size(200, 24)
        Me.panVorschau.TabIndex = 37
        '
        'lblVorschauText
        '
        Me.lblVorschauText.BackColor = System.Drawing.Color.Transparent
        Me.lblVorschauText.Location = New System.Drawing.Point(3, 5)
        Me.lblVorschauText.Name = "lblVorschauText"
        Me.lblVorschauText.Size = New System.Drawing.Size(194, 14)
        Me.lblVorschauText.TabIndex = 50
        Me.lblVorschauText.Text = "Text / Content"
        Me.lblVorschauText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPickTextColor
        '
        Me.btnPickTextColor.Image = CType(resources.GetObject("btnPickTextColor.Image"), System.Drawing.Image)
        Me.btnPickTextColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickTextColor.Location = New System.Drawing.Point(218, 30)
        Me.btnPickTextColor.Name = "btnPickTextColor"
        Me.btnPickTextColor.Size = New System.Drawing.Size(152, 24)
        Me.btnPickTextColor.TabIndex = 0
        Me.btnPickTextColor.Text = "<Textfarbe>"
        Me.btnPickTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickTextColor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPickTextColor.UseVisualStyleBackColor = True
        '
        'btnPickBackColor
        '
        Me.btnPickBackColor.Image = CType(resources.GetObject("btnPickBackColor.Image"), System.Drawing.Image)
        Me.btnPickBackColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickBackColor.Location = New System.Drawing.Point(218, 54)
        Me.btnPickBackColor.Name = "btnPickBackColor"
        Me.btnPickBackColor.Size = New System.Drawing.Size(152, 24)
        Me.btnPickBackColor.TabIndex = 1
        Me.btnPickBackColor.Text = "<Hintergrundfarbe>"
        Me.btnPickBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickBackColor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPickBackColor.UseVisualStyleBackColor = True
        '
        'btnPickBorderColor
        '
        Me.btnPickBorderColor.Image = CType(resources.GetObject("btnPickBorderColor.Image"), System.Drawing.Image)
        Me.btnPickBorderColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickBorderColor.Location = New System.Drawing.Point(218, 78)
        Me.btnPickBorderColor.Name = "btnPickBorderColor"
        Me.btnPickBorderColor.Size = New System.Drawing.Size(152, 24)
        Me.btnPickBorderColor.TabIndex = 2
        Me.btnPickBorderColor.Text = "<Rahmenfarbe>"
        Me.btnPickBorderColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickBorderColor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPickBorderColor.UseVisualStyleBackColor = True
        '
        'lblUrlaubsrelevant
        '
        Me.lblUrlaubsrelevant.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblUrlaubsrelevant.Location = New System.Drawing.Point(12, 169)
        Me.lblUrlaubsrelevant.Name = "lblUrlaubsrelevant"
        Me.lblUrlaubsrelevant.Size = New System.Drawing.Size(111, 22)
        Me.lblUrlaubsrelevant.TabIndex = 42
        Me.lblUrlaubsrelevant.Text = "<Urlaubsrelevant>"
        Me.lblUrlaubsrelevant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUrlaubsrelevant
        '
        Me.chkUrlaubsrelevant.AutoSize = True
        Me.chkUrlaubsrelevant.Location = New System.Drawing.Point(15, 189)
        Me.chkUrlaubsrelevant.Name = "chkUrlaubsrelevant"
        Me.chkUrlaubsrelevant.Size = New System.Drawing.Size(102, 18)
        Me.chkUrlaubsrelevant.TabIndex = 7
        Me.chkUrlaubsrelevant.Text = "Urlaubsrelevant"
        Me.chkUrlaubsrelevant.UseVisualStyleBackColor = True
        '
        'picAnzeigeDesign
        '
        Me.picAnzeigeDesign.Image = CType(resources.GetObject("picAnzeigeDesign.Image"), System.Drawing.Image)
        Me.picAnzeigeDesign.Location = New System.Drawing.Point(390, 24)
        Me.picAnzeigeDesign.Name = "picAnzeigeDesign"
        Me.picAnzeigeDesign.Size = New System.Drawing.Size(25, 25)
        Me.picAnzeigeDesign.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAnzeigeDesign.TabIndex = 46
        Me.picAnzeigeDesign.TabStop = False
        '
        'picKalender
        '
        Me.picKalender.Image = CType(resources.GetObject("picKalender.Image"), System.Drawing.Image)
        Me.picKalender.Location = New System.Drawing.Point(390, 139)
        Me.picKalender.Name = "picKalender"
        Me.picKalender.Size = New System.Drawing.Size(25, 25)
        Me.picKalender.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picKalender.TabIndex = 48
        Me.picKalender.TabStop = False
        '
        'picUrlaubsrelevant
        '
        Me.picUrlaubsrelevant.Image = CType(resources.GetObject("picUrlaubsrelevant.Image"), System.Drawing.Image)
        Me.picUrlaubsrelevant.Location = New System.Drawing.Point(390, 180)
        Me.picUrlaubsrelevant.Name = "picUrlaubsrelevant"
        Me.picUrlaubsrelevant.Size = New System.Drawing.Size(25, 25)
        Me.picUrlaubsrelevant.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picUrlaubsrelevant.TabIndex = 49
        Me.picUrlaubsrelevant.TabStop = False
        '
        'objPickColor
        '
        Me.objPickColor.Color = System.Drawing.Color.White
        '
        'udBorderWidth
        '
        Me.udBorderWidth.Location = New System.Drawing.Point(218, 103)
        Me.udBorderWidth.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.udBorderWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udBorderWidth.Name = "udBorderWidth"
        Me.udBorderWidth.Size = New System.Drawing.Size(33, 20)
        Me.udBorderWidth.TabIndex = 3
        Me.udBorderWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udBorderWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblRahmenbreite
        '
        Me.lblRahmenbreite.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblRahmenbreite.Location = New System.Drawing.Point(257, 105)
        Me.lblRahmenbreite.Name = "lblRahmenbreite"
        Me.lblRahmenbreite.Size = New System.Drawing.Size(113, 18)
        Me.lblRahmenbreite.TabIndex = 50
        Me.lblRahmenbreite.Text = "<Rahmenbreite>"
        Me.lblRahmenbreite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKalender
        '
        Me.txtKalender.BackColor = System.Drawing.Color.White
        Me.txtKalender.Location = New System.Drawing.Point(15, 146)
        Me.txtKalender.Multiline = True
        Me.txtKalender.Name = "txtKalender"
        Me.txtKalender.ReadOnly = True
        Me.txtKalender.Size = New System.Drawing.Size(338, 22)
        Me.txtKalender.TabIndex = 52
        '
        'cboKalender
        '
        Me.cboKalender.FormattingEnabled = True
        Me.cboKalender.Location = New System.Drawing.Point(15, 146)
        Me.cboKalender.Name = "cboKalender"
        Me.cboKalender.Size = New System.Drawing.Size(355, 22)
        Me.cboKalender.TabIndex = 51
        '
        'frmAbsence_AbsenceDesignAndConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(429, 280)
        Me.Controls.Add(Me.txtKalender)
        Me.Controls.Add(Me.cboKalender)
        Me.Controls.Add(Me.lblRahmenbreite)
        Me.Controls.Add(Me.udBorderWidth)
        Me.Controls.Add(Me.picUrlaubsrelevant)
        Me.Controls.Add(Me.picKalender)
        Me.Controls.Add(Me.picAnzeigeDesign)
        Me.Controls.Add(Me.chkUrlaubsrelevant)
        Me.Controls.Add(Me.btnPickTextColor)
        Me.Controls.Add(Me.btnPickBackColor)
        Me.Controls.Add(Me.btnPickBorderColor)
        Me.Controls.Add(Me.panVorschau)
        Me.Controls.Add(Me.lblAnzeigeDesign)
        Me.Controls.Add(Me.lblKalender)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.lblUrlaubsrelevant)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAbsence_AbsenceDesignAndConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Abwesenheits-Anzeige Konfiguration>"
        Me.panVorschau.ResumeLayout(False)
        CType(Me.picAnzeigeDesign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picKalender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUrlaubsrelevant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udBorderWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents lblKalender As System.Windows.Forms.Label
    Friend WithEvents lblAnzeigeDesign As System.Windows.Forms.Label
    Friend WithEvents panVorschau As System.Windows.Forms.Panel
    Friend WithEvents btnPickTextColor As System.Windows.Forms.Button
    Friend WithEvents btnPickBackColor As System.Windows.Forms.Button
    Friend WithEvents btnPickBorderColor As System.Windows.Forms.Button
    Friend WithEvents lblUrlaubsrelevant As System.Windows.Forms.Label
    Friend WithEvents chkUrlaubsrelevant As System.Windows.Forms.CheckBox
    Friend WithEvents picAnzeigeDesign As System.Windows.Forms.PictureBox
    Friend WithEvents picKalender As System.Windows.Forms.PictureBox
    Friend WithEvents picUrlaubsrelevant As System.Windows.Forms.PictureBox
    Friend WithEvents lblVorschauText As System.Windows.Forms.Label
    Friend WithEvents objPickColor As System.Windows.Forms.ColorDialog
    Friend WithEvents udBorderWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRahmenbreite As System.Windows.Forms.Label
    Friend WithEvents txtKalender As System.Windows.Forms.TextBox
    Friend WithEvents cboKalender As System.Windows.Forms.ComboBox
End Class
