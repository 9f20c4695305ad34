<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSMS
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSMS))
        Me.panEingabe = New System.Windows.Forms.Panel()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnSMSversenden = New System.Windows.Forms.Button()
        Me.lblAbsender = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.grdEmpfänger = New System.Windows.Forms.DataGridView()
        Me.colTelefonNummer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEmpfängerName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOK = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colOK2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnKonfiguration = New System.Windows.Forms.Button()
        Me.picText = New System.Windows.Forms.PictureBox()
        Me.picEmpfänger = New System.Windows.Forms.PictureBox()
        Me.picAbsender = New System.Windows.Forms.PictureBox()
        Me.lblInfo_SMS = New System.Windows.Forms.Label()
        Me.lblInfo_Empfänger = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lblText = New System.Windows.Forms.Label()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.lblEmpfänger = New System.Windows.Forms.Label()
        Me.txtAbsender = New System.Windows.Forms.TextBox()
        Me.ImageList_16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.panEingabe.SuspendLayout()
        CType(Me.grdEmpfänger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmpfänger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAbsender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panEingabe
        '
        Me.panEingabe.BackColor = System.Drawing.Color.Transparent
        Me.panEingabe.Controls.Add(Me.btnReset)
        Me.panEingabe.Controls.Add(Me.btnSMSversenden)
        Me.panEingabe.Controls.Add(Me.lblAbsender)
        Me.panEingabe.Controls.Add(Me.btnClear)
        Me.panEingabe.Controls.Add(Me.grdEmpfänger)
        Me.panEingabe.Controls.Add(Me.btnKonfiguration)
        Me.panEingabe.Controls.Add(Me.picText)
        Me.panEingabe.Controls.Add(Me.picEmpfänger)
        Me.panEingabe.Controls.Add(Me.picAbsender)
        Me.panEingabe.Controls.Add(Me.lblInfo_SMS)
        Me.panEingabe.Controls.Add(Me.lblInfo_Empfänger)
        Me.panEingabe.Controls.Add(Me.btnAdd)
        Me.panEingabe.Controls.Add(Me.lblText)
        Me.panEingabe.Controls.Add(Me.txtText)
        Me.panEingabe.Controls.Add(Me.lblEmpfänger)
        Me.panEingabe.Controls.Add(Me.txtAbsender)
        Me.panEingabe.Location = New System.Drawing.Point(12, 12)
        Me.panEingabe.Name = "panEingabe"
        Me.panEingabe.Size = New System.Drawing.Size(506, 474)
        Me.panEingabe.TabIndex = 16
        '
        'btnReset
        '
        Me.btnReset.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnReset.Location = New System.Drawing.Point(138, 422)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(120, 40)
        Me.btnReset.TabIndex = 6
        Me.btnReset.Text = "<Reset>"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnSMSversenden
        '
        Me.btnSMSversenden.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnSMSversenden.Location = New System.Drawing.Point(374, 422)
        Me.btnSMSversenden.Name = "btnSMSversenden"
        Me.btnSMSversenden.Size = New System.Drawing.Size(120, 40)
        Me.btnSMSversenden.TabIndex = 7
        Me.btnSMSversenden.Text = "<SMS senden>"
        Me.btnSMSversenden.UseVisualStyleBackColor = True
        '
        'lblAbsender
        '
        Me.lblAbsender.BackColor = System.Drawing.Color.Transparent
        Me.lblAbsender.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbsender.Location = New System.Drawing.Point(13, 25)
        Me.lblAbsender.Name = "lblAbsender"
        Me.lblAbsender.Size = New System.Drawing.Size(85, 22)
        Me.lblAbsender.TabIndex = 15
        Me.lblAbsender.Text = "<Absender>"
        Me.lblAbsender.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClear
        '
        Me.btnClear.Image = CType(resources.GetObject("btnClear.Image"), System.Drawing.Image)
        Me.btnClear.Location = New System.Drawing.Point(74, 99)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(24, 24)
        Me.btnClear.TabIndex = 2
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'grdEmpfänger
        '
        Me.grdEmpfänger.AllowUserToResizeColumns = False
        Me.grdEmpfänger.AllowUserToResizeRows = False
        Me.grdEmpfänger.BackgroundColor = System.Drawing.Color.White
        Me.grdEmpfänger.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdEmpfänger.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdEmpfänger.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTelefonNummer, Me.colEmpfängerName, Me.colOK, Me.colOK2})
        Me.grdEmpfänger.Location = New System.Drawing.Point(104, 74)
        Me.grdEmpfänger.Name = "grdEmpfänger"
        Me.grdEmpfänger.RowHeadersWidth = 25
        Me.grdEmpfänger.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdEmpfänger.Size = New System.Drawing.Size(350, 155)
        Me.grdEmpfänger.TabIndex = 3
        '
        'colTelefonNummer
        '
        Me.colTelefonNummer.HeaderText = "<TelefonNummer>"
        Me.colTelefonNummer.MinimumWidth = 130
        Me.colTelefonNummer.Name = "colTelefonNummer"
        Me.colTelefonNummer.Width = 130
        '
        'colEmpfängerName
        '
        Me.colEmpfängerName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colEmpfängerName.HeaderText = "<EmpfängerName>"
        Me.colEmpfängerName.MinimumWidth = 150
        Me.colEmpfängerName.Name = "colEmpfängerName"
        Me.colEmpfängerName.ReadOnly = True
        '
        'colOK
        '
        Me.colOK.HeaderText = ""
        Me.colOK.Image = CType(resources.GetObject("colOK.Image"), System.Drawing.Image)
        Me.colOK.MinimumWidth = 25
        Me.colOK.Name = "colOK"
        Me.colOK.ReadOnly = True
        Me.colOK.Width = 25
        '
        'colOK2
        '
        Me.colOK2.FalseValue = ""
        Me.colOK2.HeaderText = ""
        Me.colOK2.Name = "colOK2"
        Me.colOK2.TrueValue = ""
        Me.colOK2.Visible = False
        '
        'btnKonfiguration
        '
        Me.btnKonfiguration.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnKonfiguration.Location = New System.Drawing.Point(12, 422)
        Me.btnKonfiguration.Name = "btnKonfiguration"
        Me.btnKonfiguration.Size = New System.Drawing.Size(120, 40)
        Me.btnKonfiguration.TabIndex = 5
        Me.btnKonfiguration.Text = "<Konfiguration>"
        Me.btnKonfiguration.UseVisualStyleBackColor = True
        '
        'picText
        '
        Me.picText.Image = CType(resources.GetObject("picText.Image"), System.Drawing.Image)
        Me.picText.Location = New System.Drawing.Point(460, 255)
        Me.picText.Name = "picText"
        Me.picText.Size = New System.Drawing.Size(20, 22)
        Me.picText.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picText.TabIndex = 25
        Me.picText.TabStop = False
        '
        'picEmpfänger
        '
        Me.picEmpfänger.Image = CType(resources.GetObject("picEmpfänger.Image"), System.Drawing.Image)
        Me.picEmpfänger.Location = New System.Drawing.Point(460, 74)
        Me.picEmpfänger.Name = "picEmpfänger"
        Me.picEmpfänger.Size = New System.Drawing.Size(20, 22)
        Me.picEmpfänger.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picEmpfänger.TabIndex = 24
        Me.picEmpfänger.TabStop = False
        '
        'picAbsender
        '
        Me.picAbsender.Image = CType(resources.GetObject("picAbsender.Image"), System.Drawing.Image)
        Me.picAbsender.Location = New System.Drawing.Point(460, 25)
        Me.picAbsender.Name = "picAbsender"
        Me.picAbsender.Size = New System.Drawing.Size(20, 22)
        Me.picAbsender.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAbsender.TabIndex = 23
        Me.picAbsender.TabStop = False
        '
        'lblInfo_SMS
        '
        Me.lblInfo_SMS.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblInfo_SMS.ForeColor = System.Drawing.Color.DarkGray
        Me.lblInfo_SMS.Location = New System.Drawing.Point(254, 381)
        Me.lblInfo_SMS.Name = "lblInfo_SMS"
        Me.lblInfo_SMS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo_SMS.Size = New System.Drawing.Size(200, 14)
        Me.lblInfo_SMS.TabIndex = 21
        Me.lblInfo_SMS.Text = "<0 Zeichen = 0 SMS>"
        Me.lblInfo_SMS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInfo_Empfänger
        '
        Me.lblInfo_Empfänger.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblInfo_Empfänger.ForeColor = System.Drawing.Color.DarkGray
        Me.lblInfo_Empfänger.Location = New System.Drawing.Point(254, 231)
        Me.lblInfo_Empfänger.Name = "lblInfo_Empfänger"
        Me.lblInfo_Empfänger.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo_Empfänger.Size = New System.Drawing.Size(200, 14)
        Me.lblInfo_Empfänger.TabIndex = 20
        Me.lblInfo_Empfänger.Text = "<0 Empfänger>"
        Me.lblInfo_Empfänger.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAdd
        '
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.Location = New System.Drawing.Point(48, 99)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(24, 24)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lblText
        '
        Me.lblText.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblText.Location = New System.Drawing.Point(13, 255)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(85, 22)
        Me.lblText.TabIndex = 18
        Me.lblText.Text = "<Text>"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtText
        '
        Me.txtText.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtText.Location = New System.Drawing.Point(104, 255)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(350, 124)
        Me.txtText.TabIndex = 4
        '
        'lblEmpfänger
        '
        Me.lblEmpfänger.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblEmpfänger.Location = New System.Drawing.Point(13, 74)
        Me.lblEmpfänger.Name = "lblEmpfänger"
        Me.lblEmpfänger.Size = New System.Drawing.Size(85, 22)
        Me.lblEmpfänger.TabIndex = 16
        Me.lblEmpfänger.Text = "<Empfänger>"
        Me.lblEmpfänger.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAbsender
        '
        Me.txtAbsender.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtAbsender.Location = New System.Drawing.Point(104, 25)
        Me.txtAbsender.Name = "txtAbsender"
        Me.txtAbsender.Size = New System.Drawing.Size(350, 20)
        Me.txtAbsender.TabIndex = 0
        '
        'ImageList_16x16
        '
        Me.ImageList_16x16.ImageStream = CType(resources.GetObject("ImageList_16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_16x16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_16x16.Images.SetKeyName(0, "Blank.gif")
        Me.ImageList_16x16.Images.SetKeyName(1, "tick.png")
        Me.ImageList_16x16.Images.SetKeyName(2, "cross.png")
        '
        'frmSMS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(604, 579)
        Me.Controls.Add(Me.panEingabe)
        Me.Name = "frmSMS"
        Me.Text = "<garnovexSMS>"
        Me.panEingabe.ResumeLayout(False)
        Me.panEingabe.PerformLayout()
        CType(Me.grdEmpfänger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmpfänger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAbsender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panEingabe As System.Windows.Forms.Panel
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnSMSversenden As System.Windows.Forms.Button
    Friend WithEvents lblAbsender As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents grdEmpfänger As System.Windows.Forms.DataGridView
    Friend WithEvents colTelefonNummer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEmpfängerName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOK As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colOK2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnKonfiguration As System.Windows.Forms.Button
    Friend WithEvents picText As System.Windows.Forms.PictureBox
    Friend WithEvents picEmpfänger As System.Windows.Forms.PictureBox
    Friend WithEvents picAbsender As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo_SMS As System.Windows.Forms.Label
    Friend WithEvents lblInfo_Empfänger As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents lblEmpfänger As System.Windows.Forms.Label
    Friend WithEvents txtAbsender As System.Windows.Forms.TextBox
    Friend WithEvents ImageList_16x16 As System.Windows.Forms.ImageList
End Class
