<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLizenz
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
        Me.ucLizenz1 = New valroTra.ucLizenz()
        Me.btnLaden = New System.Windows.Forms.Button()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ucLizenz1
        '
        Me.ucLizenz1.Location = New System.Drawing.Point(6, 6)
        Me.ucLizenz1.Name = "ucLizenz1"
        Me.ucLizenz1.Size = New System.Drawing.Size(390, 188)
        Me.ucLizenz1.TabIndex = 0
        '
        'btnLaden
        '
        Me.btnLaden.Location = New System.Drawing.Point(12, 202)
        Me.btnLaden.Name = "btnLaden"
        Me.btnLaden.Size = New System.Drawing.Size(185, 30)
        Me.btnLaden.TabIndex = 1
        Me.btnLaden.Text = "<Lizenz auswählen>"
        Me.btnLaden.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(205, 202)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(185, 30)
        Me.btnSpeichern.TabIndex = 2
        Me.btnSpeichern.Text = "Lizenz speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'frmLizenz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(402, 244)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnLaden)
        Me.Controls.Add(Me.ucLizenz1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLizenz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Lizenz>"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ucLizenz1 As valroTra.ucLizenz
    Friend WithEvents btnLaden As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
End Class
