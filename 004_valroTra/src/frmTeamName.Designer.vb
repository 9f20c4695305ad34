<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeamName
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
        Me.lblTeamName = New System.Windows.Forms.Label()
        Me.txtTeamName = New System.Windows.Forms.TextBox()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTeamName
        '
        Me.lblTeamName.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblTeamName.Location = New System.Drawing.Point(12, 9)
        Me.lblTeamName.Name = "lblTeamName"
        Me.lblTeamName.Size = New System.Drawing.Size(157, 24)
        Me.lblTeamName.TabIndex = 2
        Me.lblTeamName.Text = "<TeamName>"
        Me.lblTeamName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTeamName
        '
        Me.txtTeamName.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtTeamName.Location = New System.Drawing.Point(15, 36)
        Me.txtTeamName.Name = "txtTeamName"
        Me.txtTeamName.Size = New System.Drawing.Size(300, 20)
        Me.txtTeamName.TabIndex = 0
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(12, 70)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(306, 35)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.Text = "<Speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'frmTeamName
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(330, 117)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.txtTeamName)
        Me.Controls.Add(Me.lblTeamName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTeamName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<TeamName - Konfiguration>"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTeamName As System.Windows.Forms.Label
    Friend WithEvents txtTeamName As System.Windows.Forms.TextBox
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
End Class
