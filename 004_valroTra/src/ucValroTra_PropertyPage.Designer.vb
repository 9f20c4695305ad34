<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucValroTra_PropertyPage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.grpSprache = New System.Windows.Forms.GroupBox()
        Me.lblSprache = New System.Windows.Forms.Label()
        Me.cboSprache = New System.Windows.Forms.ComboBox()
        Me.grpLizenz = New System.Windows.Forms.GroupBox()
        Me.lblLizenzdatei = New System.Windows.Forms.Label()
        Me.txtLizenzdatei = New System.Windows.Forms.TextBox()
        Me.btnLizenzdatei = New System.Windows.Forms.Button()
        Me.ucLizenz1 = New valroTra.ucLizenz()
        Me.grpEinstellungen = New System.Windows.Forms.GroupBox()
        Me.chkShowSMS = New System.Windows.Forms.CheckBox()
        Me.chkShowWorkflow = New System.Windows.Forms.CheckBox()
        Me.chkShowAbsence = New System.Windows.Forms.CheckBox()
        Me.chkShowTimeCatcher = New System.Windows.Forms.CheckBox()
        Me.chkFips = New System.Windows.Forms.CheckBox()
        Me.grpSprache.SuspendLayout()
        Me.grpLizenz.SuspendLayout()
        Me.grpEinstellungen.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSprache
        '
        Me.grpSprache.Controls.Add(Me.lblSprache)
        Me.grpSprache.Controls.Add(Me.cboSprache)
        Me.grpSprache.Location = New System.Drawing.Point(8, 6)
        Me.grpSprache.Name = "grpSprache"
        Me.grpSprache.Size = New System.Drawing.Size(484, 56)
        Me.grpSprache.TabIndex = 0
        Me.grpSprache.TabStop = False
        Me.grpSprache.Text = "<Sprache>"
        '
        'lblSprache
        '
        Me.lblSprache.Location = New System.Drawing.Point(10, 22)
        Me.lblSprache.Name = "lblSprache"
        Me.lblSprache.Size = New System.Drawing.Size(90, 21)
        Me.lblSprache.TabIndex = 0
        Me.lblSprache.Text = "<Name>"
        Me.lblSprache.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSprache
        '
        Me.cboSprache.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSprache.FormattingEnabled = True
        Me.cboSprache.Location = New System.Drawing.Point(106, 22)
        Me.cboSprache.Name = "cboSprache"
        Me.cboSprache.Size = New System.Drawing.Size(200, 21)
        Me.cboSprache.TabIndex = 1
        '
        'grpLizenz
        '
        Me.grpLizenz.Controls.Add(Me.lblLizenzdatei)
        Me.grpLizenz.Controls.Add(Me.txtLizenzdatei)
        Me.grpLizenz.Controls.Add(Me.btnLizenzdatei)
        Me.grpLizenz.Controls.Add(Me.ucLizenz1)
        Me.grpLizenz.Location = New System.Drawing.Point(8, 68)
        Me.grpLizenz.Name = "grpLizenz"
        Me.grpLizenz.Size = New System.Drawing.Size(484, 280)
        Me.grpLizenz.TabIndex = 1
        Me.grpLizenz.TabStop = False
        Me.grpLizenz.Text = "<Lizenz>"
        '
        'lblLizenzdatei
        '
        Me.lblLizenzdatei.Location = New System.Drawing.Point(10, 18)
        Me.lblLizenzdatei.Name = "lblLizenzdatei"
        Me.lblLizenzdatei.Size = New System.Drawing.Size(300, 18)
        Me.lblLizenzdatei.TabIndex = 0
        Me.lblLizenzdatei.Text = "<Lizenzdatei>"
        Me.lblLizenzdatei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLizenzdatei
        '
        Me.txtLizenzdatei.BackColor = System.Drawing.Color.White
        Me.txtLizenzdatei.Location = New System.Drawing.Point(13, 40)
        Me.txtLizenzdatei.Name = "txtLizenzdatei"
        Me.txtLizenzdatei.ReadOnly = True
        Me.txtLizenzdatei.Size = New System.Drawing.Size(310, 20)
        Me.txtLizenzdatei.TabIndex = 1
        '
        'btnLizenzdatei
        '
        Me.btnLizenzdatei.Location = New System.Drawing.Point(329, 38)
        Me.btnLizenzdatei.Name = "btnLizenzdatei"
        Me.btnLizenzdatei.Size = New System.Drawing.Size(145, 24)
        Me.btnLizenzdatei.TabIndex = 2
        Me.btnLizenzdatei.Text = "<Lizenz auswählen>"
        Me.btnLizenzdatei.UseVisualStyleBackColor = True
        '
        'ucLizenz1
        '
        Me.ucLizenz1.Location = New System.Drawing.Point(10, 72)
        Me.ucLizenz1.Name = "ucLizenz1"
        Me.ucLizenz1.Size = New System.Drawing.Size(464, 198)
        Me.ucLizenz1.TabIndex = 3
        '
        'grpEinstellungen
        '
        Me.grpEinstellungen.Controls.Add(Me.chkShowSMS)
        Me.grpEinstellungen.Controls.Add(Me.chkShowWorkflow)
        Me.grpEinstellungen.Controls.Add(Me.chkShowAbsence)
        Me.grpEinstellungen.Controls.Add(Me.chkShowTimeCatcher)
        Me.grpEinstellungen.Controls.Add(Me.chkFips)
        Me.grpEinstellungen.Location = New System.Drawing.Point(8, 354)
        Me.grpEinstellungen.Name = "grpEinstellungen"
        Me.grpEinstellungen.Size = New System.Drawing.Size(484, 138)
        Me.grpEinstellungen.TabIndex = 2
        Me.grpEinstellungen.TabStop = False
        Me.grpEinstellungen.Text = "<Einstellungen>"
        '
        'chkShowSMS
        '
        Me.chkShowSMS.Location = New System.Drawing.Point(13, 20)
        Me.chkShowSMS.Name = "chkShowSMS"
        Me.chkShowSMS.Size = New System.Drawing.Size(200, 20)
        Me.chkShowSMS.TabIndex = 0
        Me.chkShowSMS.Text = "garnovexSMS"
        Me.chkShowSMS.UseVisualStyleBackColor = True
        '
        'chkShowWorkflow
        '
        Me.chkShowWorkflow.Location = New System.Drawing.Point(13, 42)
        Me.chkShowWorkflow.Name = "chkShowWorkflow"
        Me.chkShowWorkflow.Size = New System.Drawing.Size(200, 20)
        Me.chkShowWorkflow.TabIndex = 1
        Me.chkShowWorkflow.Text = "garnovexWorkflow"
        Me.chkShowWorkflow.UseVisualStyleBackColor = True
        '
        'chkShowAbsence
        '
        Me.chkShowAbsence.Location = New System.Drawing.Point(13, 64)
        Me.chkShowAbsence.Name = "chkShowAbsence"
        Me.chkShowAbsence.Size = New System.Drawing.Size(200, 20)
        Me.chkShowAbsence.TabIndex = 2
        Me.chkShowAbsence.Text = "garnovexAbsence"
        Me.chkShowAbsence.UseVisualStyleBackColor = True
        '
        'chkShowTimeCatcher
        '
        Me.chkShowTimeCatcher.Location = New System.Drawing.Point(13, 86)
        Me.chkShowTimeCatcher.Name = "chkShowTimeCatcher"
        Me.chkShowTimeCatcher.Size = New System.Drawing.Size(200, 20)
        Me.chkShowTimeCatcher.TabIndex = 3
        Me.chkShowTimeCatcher.Text = "garnovexTimeCatcher"
        Me.chkShowTimeCatcher.UseVisualStyleBackColor = True
        '
        'chkFips
        '
        Me.chkFips.Location = New System.Drawing.Point(13, 110)
        Me.chkFips.Name = "chkFips"
        Me.chkFips.Size = New System.Drawing.Size(200, 20)
        Me.chkFips.TabIndex = 4
        Me.chkFips.Text = "FIPS"
        Me.chkFips.UseVisualStyleBackColor = True
        '
        'ucValroTra_PropertyPage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpEinstellungen)
        Me.Controls.Add(Me.grpLizenz)
        Me.Controls.Add(Me.grpSprache)
        Me.Name = "ucValroTra_PropertyPage"
        Me.Size = New System.Drawing.Size(500, 500)
        Me.grpSprache.ResumeLayout(False)
        Me.grpLizenz.ResumeLayout(False)
        Me.grpLizenz.PerformLayout()
        Me.grpEinstellungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpSprache As System.Windows.Forms.GroupBox
    Friend WithEvents lblSprache As System.Windows.Forms.Label
    Friend WithEvents cboSprache As System.Windows.Forms.ComboBox
    Friend WithEvents grpLizenz As System.Windows.Forms.GroupBox
    Friend WithEvents lblLizenzdatei As System.Windows.Forms.Label
    Friend WithEvents txtLizenzdatei As System.Windows.Forms.TextBox
    Friend WithEvents btnLizenzdatei As System.Windows.Forms.Button
    Friend WithEvents ucLizenz1 As valroTra.ucLizenz
    Friend WithEvents grpEinstellungen As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowSMS As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowWorkflow As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowAbsence As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTimeCatcher As System.Windows.Forms.CheckBox
    Friend WithEvents chkFips As System.Windows.Forms.CheckBox
End Class
