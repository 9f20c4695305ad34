<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbsenceMain
    Inherits ObroVik.OL.OBDELIXOlForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ucAbsenceCalendar = New valroTra.ucAbsenceCalendar()
        Me.ucAbsenceStatistic = New valroTra.ucAbsenceStatistic()
        Me.SuspendLayout()
        '
        'ucAbsenceCalendar
        '
        Me.ucAbsenceCalendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucAbsenceCalendar.Location = New System.Drawing.Point(0, 0)
        Me.ucAbsenceCalendar.Name = "ucAbsenceCalendar"
        Me.ucAbsenceCalendar.Size = New System.Drawing.Size(800, 600)
        Me.ucAbsenceCalendar.TabIndex = 1
        Me.ucAbsenceCalendar.Visible = False
        '
        'ucAbsenceStatistic
        '
        Me.ucAbsenceStatistic.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ucAbsenceStatistic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucAbsenceStatistic.Location = New System.Drawing.Point(0, 0)
        Me.ucAbsenceStatistic.Name = "ucAbsenceStatistic"
        Me.ucAbsenceStatistic.Size = New System.Drawing.Size(800, 600)
        Me.ucAbsenceStatistic.TabIndex = 0
        Me.ucAbsenceStatistic.Visible = False
        '
        'frmAbsenceMain
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.ucAbsenceCalendar)
        Me.Controls.Add(Me.ucAbsenceStatistic)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmAbsenceMain"
        Me.Text = "garnovexAbsence"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ucAbsenceStatistic As valroTra.ucAbsenceStatistic
    Private WithEvents ucAbsenceCalendar As valroTra.ucAbsenceCalendar
End Class
