<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeCatcherMain
    Inherits ObroVik.OL.OBDELIXOlForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ucTimeCatcherTimes As valroTra.ucTimeCatcherTimes

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ucTimeCatcherTimes = New valroTra.ucTimeCatcherTimes()
        Me.ucTimeCatcherStatistic = New valroTra.ucTimeCatcherStatistic()
        Me.SuspendLayout()
        '
        'ucTimeCatcherTimes
        '
        Me.ucTimeCatcherTimes.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ucTimeCatcherTimes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucTimeCatcherTimes.Location = New System.Drawing.Point(0, 0)
        Me.ucTimeCatcherTimes.Name = "ucTimeCatcherTimes"
        Me.ucTimeCatcherTimes.Size = New System.Drawing.Size(900, 500)
        Me.ucTimeCatcherTimes.TabIndex = 0
        '
        'ucTimeCatcherStatistic
        '
        Me.ucTimeCatcherStatistic.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ucTimeCatcherStatistic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucTimeCatcherStatistic.Location = New System.Drawing.Point(0, 0)
        Me.ucTimeCatcherStatistic.Name = "ucTimeCatcherStatistic"
        Me.ucTimeCatcherStatistic.Size = New System.Drawing.Size(900, 500)
        Me.ucTimeCatcherStatistic.TabIndex = 1
        '
        'frmTimeCatcherMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(900, 500)
        Me.Controls.Add(Me.ucTimeCatcherTimes)
        Me.Controls.Add(Me.ucTimeCatcherStatistic)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmTimeCatcherMain"
        Me.Text = "frmTimeCatcherMain"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ucTimeCatcherStatistic As valroTra.ucTimeCatcherStatistic
End Class
