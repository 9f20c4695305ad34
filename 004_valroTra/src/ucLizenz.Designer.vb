<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucLizenz
    Inherits System.Windows.Forms.UserControl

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucLizenz))
        Me.txtLizenznehmer = New System.Windows.Forms.TextBox()
        Me.txtVersionMinor = New System.Windows.Forms.TextBox()
        Me.txtVersionMajor = New System.Windows.Forms.TextBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.txtLizenzKey = New System.Windows.Forms.TextBox()
        Me.lblLizenzKey = New System.Windows.Forms.Label()
        Me.lblLizenznehmer = New System.Windows.Forms.Label()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.grdLizenz = New System.Windows.Forms.DataGridView()
        Me.colIcon = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colModul = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLizenz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOK = New System.Windows.Forms.DataGridViewImageColumn()
        Me.picSMS = New System.Windows.Forms.PictureBox()
        Me.picTick = New System.Windows.Forms.PictureBox()
        Me.picTimeCatcher = New System.Windows.Forms.PictureBox()
        Me.picAbsence = New System.Windows.Forms.PictureBox()
        Me.picWorkflow = New System.Windows.Forms.PictureBox()
        Me.picCross = New System.Windows.Forms.PictureBox()
        CType(Me.grdLizenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTick, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTimeCatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAbsence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWorkflow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCross, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLizenznehmer
        '
        Me.txtLizenznehmer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLizenznehmer.BackColor = System.Drawing.Color.White
        Me.txtLizenznehmer.Location = New System.Drawing.Point(6, 18)
        Me.txtLizenznehmer.Multiline = True
        Me.txtLizenznehmer.Name = "txtLizenznehmer"
        Me.txtLizenznehmer.ReadOnly = True
        Me.txtLizenznehmer.Size = New System.Drawing.Size(274, 69)
        Me.txtLizenznehmer.TabIndex = 9
        '
        'txtVersionMinor
        '
        Me.txtVersionMinor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVersionMinor.BackColor = System.Drawing.Color.White
        Me.txtVersionMinor.Location = New System.Drawing.Point(342, 67)
        Me.txtVersionMinor.Name = "txtVersionMinor"
        Me.txtVersionMinor.ReadOnly = True
        Me.txtVersionMinor.Size = New System.Drawing.Size(40, 20)
        Me.txtVersionMinor.TabIndex = 15
        Me.txtVersionMinor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtVersionMajor
        '
        Me.txtVersionMajor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVersionMajor.BackColor = System.Drawing.Color.White
        Me.txtVersionMajor.Location = New System.Drawing.Point(292, 67)
        Me.txtVersionMajor.Name = "txtVersionMajor"
        Me.txtVersionMajor.ReadOnly = True
        Me.txtVersionMajor.Size = New System.Drawing.Size(40, 20)
        Me.txtVersionMajor.TabIndex = 14
        Me.txtVersionMajor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.Location = New System.Drawing.Point(289, 53)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(93, 14)
        Me.lblVersion.TabIndex = 17
        Me.lblVersion.Text = "<für Version>"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLizenzKey
        '
        Me.txtLizenzKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLizenzKey.BackColor = System.Drawing.Color.White
        Me.txtLizenzKey.Location = New System.Drawing.Point(289, 18)
        Me.txtLizenzKey.Name = "txtLizenzKey"
        Me.txtLizenzKey.ReadOnly = True
        Me.txtLizenzKey.Size = New System.Drawing.Size(93, 20)
        Me.txtLizenzKey.TabIndex = 10
        Me.txtLizenzKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLizenzKey
        '
        Me.lblLizenzKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLizenzKey.Location = New System.Drawing.Point(286, 4)
        Me.lblLizenzKey.Name = "lblLizenzKey"
        Me.lblLizenzKey.Size = New System.Drawing.Size(96, 14)
        Me.lblLizenzKey.TabIndex = 13
        Me.lblLizenzKey.Text = "<LizenzKey>"
        Me.lblLizenzKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLizenznehmer
        '
        Me.lblLizenznehmer.Location = New System.Drawing.Point(3, 4)
        Me.lblLizenznehmer.Name = "lblLizenznehmer"
        Me.lblLizenznehmer.Size = New System.Drawing.Size(151, 14)
        Me.lblLizenznehmer.TabIndex = 11
        Me.lblLizenznehmer.Text = "<Lizenznehmer>"
        Me.lblLizenznehmer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblModule
        '
        Me.lblModule.Location = New System.Drawing.Point(3, 94)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(147, 14)
        Me.lblModule.TabIndex = 27
        Me.lblModule.Text = "<freigeschalte Module>"
        Me.lblModule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdLizenz
        '
        Me.grdLizenz.AllowUserToAddRows = False
        Me.grdLizenz.AllowUserToDeleteRows = False
        Me.grdLizenz.AllowUserToResizeColumns = False
        Me.grdLizenz.AllowUserToResizeRows = False
        Me.grdLizenz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdLizenz.BackgroundColor = System.Drawing.Color.White
        Me.grdLizenz.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdLizenz.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIcon, Me.colModul, Me.colLizenz, Me.colOK})
        Me.grdLizenz.GridColor = System.Drawing.Color.LightGray
        Me.grdLizenz.Location = New System.Drawing.Point(6, 109)
        Me.grdLizenz.MultiSelect = False
        Me.grdLizenz.Name = "grdLizenz"
        Me.grdLizenz.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdLizenz.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdLizenz.RowHeadersVisible = False
        Me.grdLizenz.RowHeadersWidth = 40
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.grdLizenz.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdLizenz.Size = New System.Drawing.Size(376, 73)
        Me.grdLizenz.TabIndex = 28
        '
        'colIcon
        '
        Me.colIcon.HeaderText = ""
        Me.colIcon.MinimumWidth = 22
        Me.colIcon.Name = "colIcon"
        Me.colIcon.ReadOnly = True
        Me.colIcon.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colIcon.Width = 22
        '
        'colModul
        '
        Me.colModul.HeaderText = "<Modul>"
        Me.colModul.MinimumWidth = 120
        Me.colModul.Name = "colModul"
        Me.colModul.ReadOnly = True
        Me.colModul.Width = 120
        '
        'colLizenz
        '
        Me.colLizenz.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colLizenz.HeaderText = "<Lizenz>"
        Me.colLizenz.Name = "colLizenz"
        Me.colLizenz.ReadOnly = True
        '
        'colOK
        '
        Me.colOK.HeaderText = ""
        Me.colOK.MinimumWidth = 22
        Me.colOK.Name = "colOK"
        Me.colOK.ReadOnly = True
        Me.colOK.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colOK.Width = 22
        '
        'picSMS
        '
        Me.picSMS.ErrorImage = Nothing
        Me.picSMS.Image = CType(resources.GetObject("picSMS.Image"), System.Drawing.Image)
        Me.picSMS.InitialImage = Nothing
        Me.picSMS.Location = New System.Drawing.Point(18, 144)
        Me.picSMS.Name = "picSMS"
        Me.picSMS.Size = New System.Drawing.Size(25, 25)
        Me.picSMS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSMS.TabIndex = 48
        Me.picSMS.TabStop = False
        Me.picSMS.Visible = False
        '
        'picTick
        '
        Me.picTick.ErrorImage = Nothing
        Me.picTick.Image = CType(resources.GetObject("picTick.Image"), System.Drawing.Image)
        Me.picTick.InitialImage = Nothing
        Me.picTick.Location = New System.Drawing.Point(142, 144)
        Me.picTick.Name = "picTick"
        Me.picTick.Size = New System.Drawing.Size(25, 25)
        Me.picTick.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTick.TabIndex = 49
        Me.picTick.TabStop = False
        Me.picTick.Visible = False
        '
        'picTimeCatcher
        '
        Me.picTimeCatcher.ErrorImage = Nothing
        Me.picTimeCatcher.Image = CType(resources.GetObject("picTimeCatcher.Image"), System.Drawing.Image)
        Me.picTimeCatcher.InitialImage = Nothing
        Me.picTimeCatcher.Location = New System.Drawing.Point(111, 144)
        Me.picTimeCatcher.Name = "picTimeCatcher"
        Me.picTimeCatcher.Size = New System.Drawing.Size(25, 25)
        Me.picTimeCatcher.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTimeCatcher.TabIndex = 50
        Me.picTimeCatcher.TabStop = False
        Me.picTimeCatcher.Visible = False
        '
        'picAbsence
        '
        Me.picAbsence.ErrorImage = Nothing
        Me.picAbsence.Image = CType(resources.GetObject("picAbsence.Image"), System.Drawing.Image)
        Me.picAbsence.InitialImage = Nothing
        Me.picAbsence.Location = New System.Drawing.Point(80, 144)
        Me.picAbsence.Name = "picAbsence"
        Me.picAbsence.Size = New System.Drawing.Size(25, 25)
        Me.picAbsence.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAbsence.TabIndex = 51
        Me.picAbsence.TabStop = False
        Me.picAbsence.Visible = False
        '
        'picWorkflow
        '
        Me.picWorkflow.ErrorImage = Nothing
        Me.picWorkflow.Image = CType(resources.GetObject("picWorkflow.Image"), System.Drawing.Image)
        Me.picWorkflow.InitialImage = Nothing
        Me.picWorkflow.Location = New System.Drawing.Point(49, 144)
        Me.picWorkflow.Name = "picWorkflow"
        Me.picWorkflow.Size = New System.Drawing.Size(25, 25)
        Me.picWorkflow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picWorkflow.TabIndex = 52
        Me.picWorkflow.TabStop = False
        Me.picWorkflow.Visible = False
        '
        'picCross
        '
        Me.picCross.ErrorImage = Nothing
        Me.picCross.Image = CType(resources.GetObject("picCross.Image"), System.Drawing.Image)
        Me.picCross.InitialImage = Nothing
        Me.picCross.Location = New System.Drawing.Point(173, 144)
        Me.picCross.Name = "picCross"
        Me.picCross.Size = New System.Drawing.Size(25, 25)
        Me.picCross.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCross.TabIndex = 53
        Me.picCross.TabStop = False
        Me.picCross.Visible = False
        '
        'ucLizenz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picCross)
        Me.Controls.Add(Me.picWorkflow)
        Me.Controls.Add(Me.picAbsence)
        Me.Controls.Add(Me.picTimeCatcher)
        Me.Controls.Add(Me.picTick)
        Me.Controls.Add(Me.picSMS)
        Me.Controls.Add(Me.grdLizenz)
        Me.Controls.Add(Me.txtLizenzKey)
        Me.Controls.Add(Me.lblModule)
        Me.Controls.Add(Me.txtLizenznehmer)
        Me.Controls.Add(Me.txtVersionMinor)
        Me.Controls.Add(Me.txtVersionMajor)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblLizenznehmer)
        Me.Controls.Add(Me.lblLizenzKey)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucLizenz"
        Me.Size = New System.Drawing.Size(390, 188)
        CType(Me.grdLizenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTick, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTimeCatcher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAbsence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWorkflow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCross, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLizenznehmer As System.Windows.Forms.TextBox
    Friend WithEvents txtVersionMinor As System.Windows.Forms.TextBox
    Friend WithEvents txtVersionMajor As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtLizenzKey As System.Windows.Forms.TextBox
    Friend WithEvents lblLizenzKey As System.Windows.Forms.Label
    Friend WithEvents lblLizenznehmer As System.Windows.Forms.Label
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents grdLizenz As System.Windows.Forms.DataGridView
    Friend WithEvents colIcon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colModul As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLizenz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOK As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents picSMS As System.Windows.Forms.PictureBox
    Friend WithEvents picTick As System.Windows.Forms.PictureBox
    Friend WithEvents picTimeCatcher As System.Windows.Forms.PictureBox
    Friend WithEvents picAbsence As System.Windows.Forms.PictureBox
    Friend WithEvents picWorkflow As System.Windows.Forms.PictureBox
    Friend WithEvents picCross As System.Windows.Forms.PictureBox

End Class
