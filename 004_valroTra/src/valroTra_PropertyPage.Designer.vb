Partial Class valroTra_PropertyPage
    Inherits ObroVik.MSO.OBDELIXOlPropertyPage

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UcValroTra_PropertyPage1 As ucValroTra_PropertyPage

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UcValroTra_PropertyPage1 = New valroTra.ucValroTra_PropertyPage()
        Me.SuspendLayout()
        '
        'UcValroTra_PropertyPage1
        '
        Me.UcValroTra_PropertyPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcValroTra_PropertyPage1.Location = New System.Drawing.Point(0, 0)
        Me.UcValroTra_PropertyPage1.Name = "UcValroTra_PropertyPage1"
        Me.UcValroTra_PropertyPage1.Size = New System.Drawing.Size(500, 500)
        Me.UcValroTra_PropertyPage1.TabIndex = 0
        '
        'valroTra_PropertyPage
        '
        Me.Controls.Add(Me.UcValroTra_PropertyPage1)
        Me.Name = "valroTra_PropertyPage"
        Me.Size = New System.Drawing.Size(500, 500)
        Me.ResumeLayout(False)

    End Sub

End Class
