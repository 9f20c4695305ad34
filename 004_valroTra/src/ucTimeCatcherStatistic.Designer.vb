<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTimeCatcherStatistic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTimeCatcherStatistic))
        Me.mnuMainMenu = New System.Windows.Forms.MenuStrip
        Me.mnuTimePeriod = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDefaultReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportPDF = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportRTF = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportXLS = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportXLSX = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportCSV = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportHTML = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportTXT = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportBMP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTimes = New System.Windows.Forms.ToolStripMenuItem
        Me.pvtGrid = New DevExpress.XtraPivotGrid.PivotGridControl
        Me.mnuMainMenu.SuspendLayout()
        CType(Me.pvtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMainMenu
        '
        Me.mnuMainMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.mnuMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTimePeriod, Me.mnuReport, Me.mnuExport, Me.mnuTimes})
        Me.mnuMainMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMainMenu.Name = "mnuMainMenu"
        Me.mnuMainMenu.Size = New System.Drawing.Size(900, 24)
        Me.mnuMainMenu.TabIndex = 27
        Me.mnuMainMenu.Text = "MenuStrip1"
        '
        'mnuTimePeriod
        '
        Me.mnuTimePeriod.Image = CType(resources.GetObject("mnuTimePeriod.Image"), System.Drawing.Image)
        Me.mnuTimePeriod.Name = "mnuTimePeriod"
        Me.mnuTimePeriod.Size = New System.Drawing.Size(237, 20)
        Me.mnuTimePeriod.Text = "<TimePeriod  01.01.2000 - 31.01.2000>"
        '
        'mnuReport
        '
        Me.mnuReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReportSave, Me.mnuReportSaveAs, Me.mnuReportDelete, Me.ToolStripMenuItem1, Me.mnuDefaultReport})
        Me.mnuReport.Image = CType(resources.GetObject("mnuReport.Image"), System.Drawing.Image)
        Me.mnuReport.Name = "mnuReport"
        Me.mnuReport.Size = New System.Drawing.Size(86, 20)
        Me.mnuReport.Text = "<Report>"
        '
        'mnuReportSave
        '
        Me.mnuReportSave.Image = CType(resources.GetObject("mnuReportSave.Image"), System.Drawing.Image)
        Me.mnuReportSave.Name = "mnuReportSave"
        Me.mnuReportSave.Size = New System.Drawing.Size(152, 22)
        Me.mnuReportSave.Tag = "System"
        Me.mnuReportSave.Text = "<Save>"
        '
        'mnuReportSaveAs
        '
        Me.mnuReportSaveAs.Image = CType(resources.GetObject("mnuReportSaveAs.Image"), System.Drawing.Image)
        Me.mnuReportSaveAs.Name = "mnuReportSaveAs"
        Me.mnuReportSaveAs.Size = New System.Drawing.Size(152, 22)
        Me.mnuReportSaveAs.Tag = "System"
        Me.mnuReportSaveAs.Text = "<SaveAs>"
        '
        'mnuReportDelete
        '
        Me.mnuReportDelete.Image = CType(resources.GetObject("mnuReportDelete.Image"), System.Drawing.Image)
        Me.mnuReportDelete.Name = "mnuReportDelete"
        Me.mnuReportDelete.Size = New System.Drawing.Size(152, 22)
        Me.mnuReportDelete.Tag = "System"
        Me.mnuReportDelete.Text = "<Delete>"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        Me.ToolStripMenuItem1.Tag = "System"
        '
        'mnuDefaultReport
        '
        Me.mnuDefaultReport.Image = CType(resources.GetObject("mnuDefaultReport.Image"), System.Drawing.Image)
        Me.mnuDefaultReport.Name = "mnuDefaultReport"
        Me.mnuDefaultReport.Size = New System.Drawing.Size(152, 22)
        Me.mnuDefaultReport.Tag = "DefaultReport"
        Me.mnuDefaultReport.Text = "DefaultReport"
        '
        'mnuExport
        '
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportPDF, Me.mnuExportRTF, Me.mnuExportXLS, Me.mnuExportXLSX, Me.mnuExportCSV, Me.mnuExportHTML, Me.mnuExportTXT, Me.mnuExportBMP})
        Me.mnuExport.Image = CType(resources.GetObject("mnuExport.Image"), System.Drawing.Image)
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(114, 20)
        Me.mnuExport.Text = "<Export/Print>"
        '
        'mnuExportPDF
        '
        Me.mnuExportPDF.Image = CType(resources.GetObject("mnuExportPDF.Image"), System.Drawing.Image)
        Me.mnuExportPDF.Name = "mnuExportPDF"
        Me.mnuExportPDF.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportPDF.Text = "PDF"
        '
        'mnuExportRTF
        '
        Me.mnuExportRTF.Image = CType(resources.GetObject("mnuExportRTF.Image"), System.Drawing.Image)
        Me.mnuExportRTF.Name = "mnuExportRTF"
        Me.mnuExportRTF.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportRTF.Text = "RTF"
        '
        'mnuExportXLS
        '
        Me.mnuExportXLS.Image = CType(resources.GetObject("mnuExportXLS.Image"), System.Drawing.Image)
        Me.mnuExportXLS.Name = "mnuExportXLS"
        Me.mnuExportXLS.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportXLS.Text = "XLS"
        '
        'mnuExportXLSX
        '
        Me.mnuExportXLSX.Image = CType(resources.GetObject("mnuExportXLSX.Image"), System.Drawing.Image)
        Me.mnuExportXLSX.Name = "mnuExportXLSX"
        Me.mnuExportXLSX.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportXLSX.Text = "XLSX"
        '
        'mnuExportCSV
        '
        Me.mnuExportCSV.Image = CType(resources.GetObject("mnuExportCSV.Image"), System.Drawing.Image)
        Me.mnuExportCSV.Name = "mnuExportCSV"
        Me.mnuExportCSV.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportCSV.Text = "CSV"
        '
        'mnuExportHTML
        '
        Me.mnuExportHTML.Image = CType(resources.GetObject("mnuExportHTML.Image"), System.Drawing.Image)
        Me.mnuExportHTML.Name = "mnuExportHTML"
        Me.mnuExportHTML.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportHTML.Text = "HTML"
        '
        'mnuExportTXT
        '
        Me.mnuExportTXT.Image = CType(resources.GetObject("mnuExportTXT.Image"), System.Drawing.Image)
        Me.mnuExportTXT.Name = "mnuExportTXT"
        Me.mnuExportTXT.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportTXT.Text = "TXT"
        '
        'mnuExportBMP
        '
        Me.mnuExportBMP.Image = CType(resources.GetObject("mnuExportBMP.Image"), System.Drawing.Image)
        Me.mnuExportBMP.Name = "mnuExportBMP"
        Me.mnuExportBMP.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportBMP.Text = "BMP"
        '
        'mnuTimes
        '
        Me.mnuTimes.Image = CType(resources.GetObject("mnuTimes.Image"), System.Drawing.Image)
        Me.mnuTimes.Name = "mnuTimes"
        Me.mnuTimes.Size = New System.Drawing.Size(83, 20)
        Me.mnuTimes.Text = "<Times>"
        '
        'pvtGrid
        '
        Me.pvtGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pvtGrid.Location = New System.Drawing.Point(0, 24)
        Me.pvtGrid.LookAndFeel.SkinName = "Blue"
        Me.pvtGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pvtGrid.Name = "pvtGrid"
        Me.pvtGrid.Size = New System.Drawing.Size(900, 476)
        Me.pvtGrid.TabIndex = 28
        '
        'ucTimeCatcherStatistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.pvtGrid)
        Me.Controls.Add(Me.mnuMainMenu)
        Me.Name = "ucTimeCatcherStatistic"
        Me.Size = New System.Drawing.Size(900, 500)
        Me.mnuMainMenu.ResumeLayout(False)
        Me.mnuMainMenu.PerformLayout()
        CType(Me.pvtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTimes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTimePeriod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReportSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTXT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportXLS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportXLSX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportRTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportBMP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pvtGrid As DevExpress.XtraPivotGrid.PivotGridControl

End Class
