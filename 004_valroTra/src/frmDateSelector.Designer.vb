<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDateSelector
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.Calendar = New DevExpress.XtraScheduler.DateNavigator
        Me.lblWorkDays = New System.Windows.Forms.Label
        Me.lblWeekDays = New System.Windows.Forms.Label
        CType(Me.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.btnOK.Location = New System.Drawing.Point(574, 428)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(150, 40)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Calendar
        '
        Me.Calendar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Calendar.DateTime = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.Calendar.Location = New System.Drawing.Point(12, 12)
        Me.Calendar.LookAndFeel.SkinName = "Blue"
        Me.Calendar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Calendar.Name = "Calendar"
        Me.Calendar.ShowTodayButton = False
        Me.Calendar.Size = New System.Drawing.Size(712, 404)
        Me.Calendar.TabIndex = 15
        '
        'lblWorkDays
        '
        Me.lblWorkDays.AutoSize = True
        Me.lblWorkDays.Location = New System.Drawing.Point(12, 428)
        Me.lblWorkDays.Name = "lblWorkDays"
        Me.lblWorkDays.Size = New System.Drawing.Size(75, 14)
        Me.lblWorkDays.TabIndex = 16
        Me.lblWorkDays.Text = "<Arbeitstage>"
        '
        'lblWeekDays
        '
        Me.lblWeekDays.AutoSize = True
        Me.lblWeekDays.Location = New System.Drawing.Point(12, 446)
        Me.lblWeekDays.Name = "lblWeekDays"
        Me.lblWeekDays.Size = New System.Drawing.Size(80, 14)
        Me.lblWeekDays.TabIndex = 17
        Me.lblWeekDays.Text = "<Wochentage>"
        '
        'frmDateSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(736, 480)
        Me.Controls.Add(Me.lblWeekDays)
        Me.Controls.Add(Me.lblWorkDays)
        Me.Controls.Add(Me.Calendar)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDateSelector"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Calendar As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents lblWorkDays As System.Windows.Forms.Label
    Friend WithEvents lblWeekDays As System.Windows.Forms.Label
End Class
