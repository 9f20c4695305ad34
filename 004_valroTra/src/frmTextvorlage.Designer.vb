<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextvorlage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTextvorlage))
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.cboAntragsart = New System.Windows.Forms.ComboBox()
        Me.lblAntragsart = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.picAntragsart = New System.Windows.Forms.PictureBox()
        Me.picText = New System.Windows.Forms.PictureBox()
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(12, 214)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(466, 43)
        Me.btnSpeichern.TabIndex = 44
        Me.btnSpeichern.Text = "<Textvorlage speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'cboAntragsart
        '
        Me.cboAntragsart.FormattingEnabled = True
        Me.cboAntragsart.Location = New System.Drawing.Point(15, 29)
        Me.cboAntragsart.Name = "cboAntragsart"
        Me.cboAntragsart.Size = New System.Drawing.Size(266, 21)
        Me.cboAntragsart.TabIndex = 45
        '
        'lblAntragsart
        '
        Me.lblAntragsart.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAntragsart.Location = New System.Drawing.Point(12, 9)
        Me.lblAntragsart.Name = "lblAntragsart"
        Me.lblAntragsart.Size = New System.Drawing.Size(134, 24)
        Me.lblAntragsart.TabIndex = 46
        Me.lblAntragsart.Text = "<Antragsart>"
        Me.lblAntragsart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText
        '
        Me.lblText.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblText.Location = New System.Drawing.Point(12, 58)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(157, 24)
        Me.lblText.TabIndex = 47
        Me.lblText.Text = "<Text>"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtText
        '
        Me.txtText.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtText.Location = New System.Drawing.Point(15, 79)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(432, 118)
        Me.txtText.TabIndex = 48
        '
        'picAntragsart
        '
        Me.picAntragsart.Image = CType(resources.GetObject("picAntragsart.Image"), System.Drawing.Image)
        Me.picAntragsart.Location = New System.Drawing.Point(454, 23)
        Me.picAntragsart.Name = "picAntragsart"
        Me.picAntragsart.Size = New System.Drawing.Size(25, 27)
        Me.picAntragsart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsart.TabIndex = 50
        Me.picAntragsart.TabStop = False
        '
        'picText
        '
        Me.picText.Image = CType(resources.GetObject("picText.Image"), System.Drawing.Image)
        Me.picText.Location = New System.Drawing.Point(453, 72)
        Me.picText.Name = "picText"
        Me.picText.Size = New System.Drawing.Size(25, 27)
        Me.picText.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picText.TabIndex = 49
        Me.picText.TabStop = False
        '
        'frmTextvorlage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(491, 269)
        Me.Controls.Add(Me.picAntragsart)
        Me.Controls.Add(Me.picText)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.cboAntragsart)
        Me.Controls.Add(Me.lblAntragsart)
        Me.Controls.Add(Me.btnSpeichern)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTextvorlage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Textvorlage bearbeiten>"
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents cboAntragsart As System.Windows.Forms.ComboBox
    Friend WithEvents lblAntragsart As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As TextBox
    Friend WithEvents picAntragsart As PictureBox
    Friend WithEvents picText As PictureBox
End Class
