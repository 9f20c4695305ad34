<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEMailAction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEMailAction))
        Me.cboAntragsart = New System.Windows.Forms.ComboBox()
        Me.lblAntragsart = New System.Windows.Forms.Label()
        Me.lblEmpfänger = New System.Windows.Forms.Label()
        Me.chkAntragsdaten = New System.Windows.Forms.CheckBox()
        Me.lblAntragsdaten = New System.Windows.Forms.Label()
        Me.picAntragsdaten = New System.Windows.Forms.PictureBox()
        Me.picEmpfänger = New System.Windows.Forms.PictureBox()
        Me.picAntragsart = New System.Windows.Forms.PictureBox()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.txtEmpfänger = New System.Windows.Forms.TextBox()
        Me.btnEmpfänger = New System.Windows.Forms.Button()
        CType(Me.picAntragsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmpfänger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblAntragsart.Size = New System.Drawing.Size(134, 24)
        Me.lblAntragsart.TabIndex = 18
        Me.lblAntragsart.Text = "<Antragsart>"
        Me.lblAntragsart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEmpfänger
        '
        Me.lblEmpfänger.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblEmpfänger.Location = New System.Drawing.Point(12, 58)
        Me.lblEmpfänger.Name = "lblEmpfänger"
        Me.lblEmpfänger.Size = New System.Drawing.Size(157, 24)
        Me.lblEmpfänger.TabIndex = 20
        Me.lblEmpfänger.Text = "<Empfänger (EMail)>"
        Me.lblEmpfänger.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAntragsdaten
        '
        Me.chkAntragsdaten.AutoSize = True
        Me.chkAntragsdaten.Location = New System.Drawing.Point(15, 129)
        Me.chkAntragsdaten.Name = "chkAntragsdaten"
        Me.chkAntragsdaten.Size = New System.Drawing.Size(142, 18)
        Me.chkAntragsdaten.TabIndex = 21
        Me.chkAntragsdaten.Text = "<Daten veröffentlichen>"
        Me.chkAntragsdaten.UseVisualStyleBackColor = True
        '
        'lblAntragsdaten
        '
        Me.lblAntragsdaten.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAntragsdaten.Location = New System.Drawing.Point(12, 107)
        Me.lblAntragsdaten.Name = "lblAntragsdaten"
        Me.lblAntragsdaten.Size = New System.Drawing.Size(157, 24)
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
        'picEmpfänger
        '
        Me.picEmpfänger.Image = CType(resources.GetObject("picEmpfänger.Image"), System.Drawing.Image)
        Me.picEmpfänger.Location = New System.Drawing.Point(287, 75)
        Me.picEmpfänger.Name = "picEmpfänger"
        Me.picEmpfänger.Size = New System.Drawing.Size(25, 27)
        Me.picEmpfänger.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picEmpfänger.TabIndex = 41
        Me.picEmpfänger.TabStop = False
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
        Me.btnSpeichern.Location = New System.Drawing.Point(15, 165)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(297, 43)
        Me.btnSpeichern.TabIndex = 43
        Me.btnSpeichern.Text = "<Konfiguration speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'txtEmpfänger
        '
        Me.txtEmpfänger.BackColor = System.Drawing.Color.White
        Me.txtEmpfänger.Location = New System.Drawing.Point(15, 78)
        Me.txtEmpfänger.Name = "txtEmpfänger"
        Me.txtEmpfänger.Size = New System.Drawing.Size(236, 20)
        Me.txtEmpfänger.TabIndex = 45
        '
        'btnEmpfänger
        '
        Me.btnEmpfänger.Image = CType(resources.GetObject("btnEmpfänger.Image"), System.Drawing.Image)
        Me.btnEmpfänger.Location = New System.Drawing.Point(257, 76)
        Me.btnEmpfänger.Name = "btnEmpfänger"
        Me.btnEmpfänger.Size = New System.Drawing.Size(24, 24)
        Me.btnEmpfänger.TabIndex = 46
        Me.btnEmpfänger.UseVisualStyleBackColor = True
        '
        'frmEMailAction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(330, 228)
        Me.Controls.Add(Me.btnEmpfänger)
        Me.Controls.Add(Me.txtEmpfänger)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.picAntragsart)
        Me.Controls.Add(Me.picEmpfänger)
        Me.Controls.Add(Me.picAntragsdaten)
        Me.Controls.Add(Me.chkAntragsdaten)
        Me.Controls.Add(Me.lblAntragsdaten)
        Me.Controls.Add(Me.lblEmpfänger)
        Me.Controls.Add(Me.cboAntragsart)
        Me.Controls.Add(Me.lblAntragsart)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEMailAction"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<EMailAction-Konfiguration>"
        CType(Me.picAntragsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmpfänger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAntragsart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboAntragsart As System.Windows.Forms.ComboBox
    Friend WithEvents lblAntragsart As System.Windows.Forms.Label
    Friend WithEvents lblEmpfänger As System.Windows.Forms.Label
    Friend WithEvents chkAntragsdaten As System.Windows.Forms.CheckBox
    Friend WithEvents lblAntragsdaten As System.Windows.Forms.Label
    Friend WithEvents picAntragsdaten As System.Windows.Forms.PictureBox
    Friend WithEvents picEmpfänger As System.Windows.Forms.PictureBox
    Friend WithEvents picAntragsart As System.Windows.Forms.PictureBox
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents txtEmpfänger As System.Windows.Forms.TextBox
    Friend WithEvents btnEmpfänger As System.Windows.Forms.Button
End Class
