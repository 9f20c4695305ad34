Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSMS_Config
	Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code"

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSMS_Config))
        Me.lblLandesvorwahl = New System.Windows.Forms.Label()
        Me.txtLandesvorwahl = New System.Windows.Forms.TextBox()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.picLandesvorwahl = New System.Windows.Forms.PictureBox()
        CType(Me.picLandesvorwahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLandesvorwahl
        '
        Me.lblLandesvorwahl.Location = New System.Drawing.Point(15, 23)
        Me.lblLandesvorwahl.Name = "lblLandesvorwahl"
        Me.lblLandesvorwahl.Size = New System.Drawing.Size(127, 22)
        Me.lblLandesvorwahl.TabIndex = 16
        Me.lblLandesvorwahl.Text = "<Landesvorwahl>"
        Me.lblLandesvorwahl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLandesvorwahl
        '
        Me.txtLandesvorwahl.Location = New System.Drawing.Point(148, 23)
        Me.txtLandesvorwahl.Name = "txtLandesvorwahl"
        Me.txtLandesvorwahl.Size = New System.Drawing.Size(60, 20)
        Me.txtLandesvorwahl.TabIndex = 17
        Me.txtLandesvorwahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSpeichern
        '
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(18, 64)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(221, 43)
        Me.btnSpeichern.TabIndex = 18
        Me.btnSpeichern.Text = "<Konfiguration speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'picLandesvorwahl
        '
        Me.picLandesvorwahl.Image = CType(resources.GetObject("picLandesvorwahl.Image"), System.Drawing.Image)
        Me.picLandesvorwahl.Location = New System.Drawing.Point(214, 19)
        Me.picLandesvorwahl.Name = "picLandesvorwahl"
        Me.picLandesvorwahl.Size = New System.Drawing.Size(25, 27)
        Me.picLandesvorwahl.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLandesvorwahl.TabIndex = 24
        Me.picLandesvorwahl.TabStop = False
        '
        'frmSMS_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(260, 126)
        Me.Controls.Add(Me.picLandesvorwahl)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.txtLandesvorwahl)
        Me.Controls.Add(Me.lblLandesvorwahl)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSMS_Config"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "<garnovexSMS - Konfiguration>"
        CType(Me.picLandesvorwahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLandesvorwahl As System.Windows.Forms.Label
    Friend WithEvents txtLandesvorwahl As System.Windows.Forms.TextBox
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents picLandesvorwahl As System.Windows.Forms.PictureBox
#End Region
End Class
