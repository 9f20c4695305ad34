<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAbsenceStatistic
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAbsenceStatistic))
        Dim DataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ctrlSplitStatistic = New DevExpress.XtraEditors.SplitContainerControl
        Me.ctrlSplitManagement = New DevExpress.XtraEditors.SplitContainerControl
        Me.ctrlSplitCorrection = New DevExpress.XtraEditors.SplitContainerControl
        Me.panManagementBackground = New System.Windows.Forms.Panel
        Me.lblManagement = New System.Windows.Forms.Label
        Me.lbxAccounts = New System.Windows.Forms.ListBox
        Me.mnuAbschluss = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAbschlussLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.panCorrection = New System.Windows.Forms.Panel
        Me.mnuKorrektur = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuKorrekturNeu = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKorrekturLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKorrekturBearbeiten = New System.Windows.Forms.ToolStripMenuItem
        Me.lbxCorretion = New System.Windows.Forms.ListBox
        Me.lblCorrection = New System.Windows.Forms.Label
        Me.grdStatistic = New System.Windows.Forms.DataGridView
        Me.mnuAbsenceStatistic = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCalendar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatistic = New System.Windows.Forms.ToolStripMenuItem
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuManagement = New System.Windows.Forms.ToolStripMenuItem
        Me.sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuConfig = New System.Windows.Forms.ToolStripMenuItem
        Me.sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportHTML = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportCSV = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFinalize = New System.Windows.Forms.ToolStripMenuItem
        Me.panStatisticBackground = New System.Windows.Forms.Panel
        Me.dtmStartDateSelector = New DevExpress.XtraEditors.DateEdit
        Me.dtmEndDateSelector = New DevExpress.XtraEditors.DateEdit
        Me.lblStatisticPeriod = New System.Windows.Forms.Label
        Me.ctrlSplitPersonal = New DevExpress.XtraEditors.SplitContainerControl
        Me.ctrlSplitActive = New DevExpress.XtraEditors.SplitContainerControl
        Me.clbActive = New System.Windows.Forms.CheckedListBox
        Me.clbPersonal = New System.Windows.Forms.CheckedListBox
        Me.clbSection = New System.Windows.Forms.CheckedListBox
        CType(Me.ctrlSplitStatistic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitStatistic.SuspendLayout()
        CType(Me.ctrlSplitManagement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitManagement.SuspendLayout()
        CType(Me.ctrlSplitCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitCorrection.SuspendLayout()
        Me.panManagementBackground.SuspendLayout()
        Me.mnuAbschluss.SuspendLayout()
        Me.panCorrection.SuspendLayout()
        Me.mnuKorrektur.SuspendLayout()
        CType(Me.grdStatistic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuAbsenceStatistic.SuspendLayout()
        Me.panStatisticBackground.SuspendLayout()
        CType(Me.dtmStartDateSelector.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtmStartDateSelector.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtmEndDateSelector.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtmEndDateSelector.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctrlSplitPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitPersonal.SuspendLayout()
        CType(Me.ctrlSplitActive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitActive.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctrlSplitStatistic
        '
        Me.ctrlSplitStatistic.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctrlSplitStatistic.Appearance.Options.UseBackColor = True
        Me.ctrlSplitStatistic.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
        Me.ctrlSplitStatistic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlSplitStatistic.Location = New System.Drawing.Point(0, 0)
        Me.ctrlSplitStatistic.LookAndFeel.SkinName = "iMaginary"
        Me.ctrlSplitStatistic.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ctrlSplitStatistic.Name = "ctrlSplitStatistic"
        '
        'ctrlSplitStatistic.Panel1
        '
        Me.ctrlSplitStatistic.Panel1.Controls.Add(Me.ctrlSplitManagement)
        Me.ctrlSplitStatistic.Panel1.Text = "Panel1"
        '
        'ctrlSplitStatistic.Panel2
        '
        Me.ctrlSplitStatistic.Panel2.Controls.Add(Me.ctrlSplitPersonal)
        Me.ctrlSplitStatistic.Panel2.Text = "Panel2"
        Me.ctrlSplitStatistic.Size = New System.Drawing.Size(800, 600)
        Me.ctrlSplitStatistic.SplitterPosition = 630
        Me.ctrlSplitStatistic.TabIndex = 9
        Me.ctrlSplitStatistic.Text = "SplitContainerControl1"
        '
        'ctrlSplitManagement
        '
        Me.ctrlSplitManagement.Appearance.BackColor = System.Drawing.Color.White
        Me.ctrlSplitManagement.Appearance.Options.UseBackColor = True
        Me.ctrlSplitManagement.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel1
        Me.ctrlSplitManagement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlSplitManagement.Location = New System.Drawing.Point(0, 0)
        Me.ctrlSplitManagement.LookAndFeel.SkinName = "iMaginary"
        Me.ctrlSplitManagement.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ctrlSplitManagement.Name = "ctrlSplitManagement"
        '
        'ctrlSplitManagement.Panel1
        '
        Me.ctrlSplitManagement.Panel1.Controls.Add(Me.ctrlSplitCorrection)
        Me.ctrlSplitManagement.Panel1.Text = "Panel1"
        '
        'ctrlSplitManagement.Panel2
        '
        Me.ctrlSplitManagement.Panel2.Controls.Add(Me.grdStatistic)
        Me.ctrlSplitManagement.Panel2.Controls.Add(Me.panStatisticBackground)
        Me.ctrlSplitManagement.Panel2.Text = "Panel2"
        Me.ctrlSplitManagement.Size = New System.Drawing.Size(630, 600)
        Me.ctrlSplitManagement.SplitterPosition = 170
        Me.ctrlSplitManagement.TabIndex = 10
        Me.ctrlSplitManagement.Text = "SplitContainerControl1"
        '
        'ctrlSplitCorrection
        '
        Me.ctrlSplitCorrection.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctrlSplitCorrection.Appearance.Options.UseBackColor = True
        Me.ctrlSplitCorrection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlSplitCorrection.Horizontal = False
        Me.ctrlSplitCorrection.Location = New System.Drawing.Point(0, 0)
        Me.ctrlSplitCorrection.LookAndFeel.SkinName = "iMaginary"
        Me.ctrlSplitCorrection.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ctrlSplitCorrection.Name = "ctrlSplitCorrection"
        '
        'ctrlSplitCorrection.Panel1
        '
        Me.ctrlSplitCorrection.Panel1.Controls.Add(Me.panManagementBackground)
        Me.ctrlSplitCorrection.Panel1.Text = "Panel1"
        '
        'ctrlSplitCorrection.Panel2
        '
        Me.ctrlSplitCorrection.Panel2.Controls.Add(Me.panCorrection)
        Me.ctrlSplitCorrection.Panel2.Text = "Panel2"
        Me.ctrlSplitCorrection.Size = New System.Drawing.Size(170, 600)
        Me.ctrlSplitCorrection.SplitterPosition = 300
        Me.ctrlSplitCorrection.TabIndex = 1
        Me.ctrlSplitCorrection.Text = "SplitContainerControl1"
        '
        'panManagementBackground
        '
        Me.panManagementBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panManagementBackground.Controls.Add(Me.lblManagement)
        Me.panManagementBackground.Controls.Add(Me.lbxAccounts)
        Me.panManagementBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panManagementBackground.Location = New System.Drawing.Point(0, 0)
        Me.panManagementBackground.Name = "panManagementBackground"
        Me.panManagementBackground.Size = New System.Drawing.Size(170, 300)
        Me.panManagementBackground.TabIndex = 0
        '
        'lblManagement
        '
        Me.lblManagement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblManagement.Font = New System.Drawing.Font("Microsoft JhengHei", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblManagement.ForeColor = System.Drawing.Color.Black
        Me.lblManagement.Location = New System.Drawing.Point(0, 8)
        Me.lblManagement.Name = "lblManagement"
        Me.lblManagement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblManagement.Size = New System.Drawing.Size(170, 24)
        Me.lblManagement.TabIndex = 14
        Me.lblManagement.Text = "<Abschlüsse>"
        Me.lblManagement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbxAccounts
        '
        Me.lbxAccounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbxAccounts.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbxAccounts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbxAccounts.ContextMenuStrip = Me.mnuAbschluss
        Me.lbxAccounts.FormattingEnabled = True
        Me.lbxAccounts.IntegralHeight = False
        Me.lbxAccounts.Location = New System.Drawing.Point(0, 40)
        Me.lbxAccounts.Name = "lbxAccounts"
        Me.lbxAccounts.Size = New System.Drawing.Size(170, 260)
        Me.lbxAccounts.TabIndex = 0
        '
        'mnuAbschluss
        '
        Me.mnuAbschluss.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbschlussLöschen})
        Me.mnuAbschluss.Name = "mnuAbschluss"
        Me.mnuAbschluss.Size = New System.Drawing.Size(135, 26)
        '
        'mnuAbschlussLöschen
        '
        Me.mnuAbschlussLöschen.Image = CType(resources.GetObject("mnuAbschlussLöschen.Image"), System.Drawing.Image)
        Me.mnuAbschlussLöschen.Name = "mnuAbschlussLöschen"
        Me.mnuAbschlussLöschen.Size = New System.Drawing.Size(134, 22)
        Me.mnuAbschlussLöschen.Text = "<Löschen>"
        '
        'panCorrection
        '
        Me.panCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panCorrection.ContextMenuStrip = Me.mnuKorrektur
        Me.panCorrection.Controls.Add(Me.lbxCorretion)
        Me.panCorrection.Controls.Add(Me.lblCorrection)
        Me.panCorrection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCorrection.Location = New System.Drawing.Point(0, 0)
        Me.panCorrection.Name = "panCorrection"
        Me.panCorrection.Size = New System.Drawing.Size(170, 292)
        Me.panCorrection.TabIndex = 1
        '
        'mnuKorrektur
        '
        Me.mnuKorrektur.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKorrekturNeu, Me.mnuKorrekturLöschen, Me.mnuKorrekturBearbeiten})
        Me.mnuKorrektur.Name = "mnuKorrektur"
        Me.mnuKorrektur.Size = New System.Drawing.Size(153, 92)
        '
        'mnuKorrekturNeu
        '
        Me.mnuKorrekturNeu.Image = CType(resources.GetObject("mnuKorrekturNeu.Image"), System.Drawing.Image)
        Me.mnuKorrekturNeu.Name = "mnuKorrekturNeu"
        Me.mnuKorrekturNeu.Size = New System.Drawing.Size(152, 22)
        Me.mnuKorrekturNeu.Text = "<Neu>"
        '
        'mnuKorrekturLöschen
        '
        Me.mnuKorrekturLöschen.Image = CType(resources.GetObject("mnuKorrekturLöschen.Image"), System.Drawing.Image)
        Me.mnuKorrekturLöschen.Name = "mnuKorrekturLöschen"
        Me.mnuKorrekturLöschen.Size = New System.Drawing.Size(152, 22)
        Me.mnuKorrekturLöschen.Text = "<Löschen>"
        '
        'mnuKorrekturBearbeiten
        '
        Me.mnuKorrekturBearbeiten.Image = CType(resources.GetObject("mnuKorrekturBearbeiten.Image"), System.Drawing.Image)
        Me.mnuKorrekturBearbeiten.Name = "mnuKorrekturBearbeiten"
        Me.mnuKorrekturBearbeiten.Size = New System.Drawing.Size(152, 22)
        Me.mnuKorrekturBearbeiten.Text = "<Bearbeiten>"
        '
        'lbxCorretion
        '
        Me.lbxCorretion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbxCorretion.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbxCorretion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbxCorretion.ContextMenuStrip = Me.mnuKorrektur
        Me.lbxCorretion.FormattingEnabled = True
        Me.lbxCorretion.IntegralHeight = False
        Me.lbxCorretion.Location = New System.Drawing.Point(0, 40)
        Me.lbxCorretion.Name = "lbxCorretion"
        Me.lbxCorretion.Size = New System.Drawing.Size(170, 252)
        Me.lbxCorretion.TabIndex = 16
        '
        'lblCorrection
        '
        Me.lblCorrection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCorrection.Font = New System.Drawing.Font("Microsoft JhengHei", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorrection.ForeColor = System.Drawing.Color.Black
        Me.lblCorrection.Location = New System.Drawing.Point(0, 8)
        Me.lblCorrection.Name = "lblCorrection"
        Me.lblCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCorrection.Size = New System.Drawing.Size(170, 24)
        Me.lblCorrection.TabIndex = 15
        Me.lblCorrection.Text = "<Korrekturen>"
        Me.lblCorrection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdStatistic
        '
        Me.grdStatistic.AllowUserToAddRows = False
        Me.grdStatistic.AllowUserToDeleteRows = False
        Me.grdStatistic.AllowUserToResizeColumns = False
        Me.grdStatistic.AllowUserToResizeRows = False
        DataGridViewCellStyle.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.grdStatistic.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle
        Me.grdStatistic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdStatistic.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdStatistic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdStatistic.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStatistic.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.grdStatistic.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdStatistic.ContextMenuStrip = Me.mnuAbsenceStatistic
        Me.grdStatistic.GridColor = System.Drawing.Color.Silver
        Me.grdStatistic.Location = New System.Drawing.Point(0, 40)
        Me.grdStatistic.MultiSelect = False
        Me.grdStatistic.Name = "grdStatistic"
        Me.grdStatistic.RowHeadersVisible = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.grdStatistic.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdStatistic.Size = New System.Drawing.Size(452, 560)
        Me.grdStatistic.TabIndex = 14
        '
        'mnuAbsenceStatistic
        '
        Me.mnuAbsenceStatistic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCalendar, Me.mnuStatistic, Me.sep1, Me.mnuFilter, Me.mnuManagement, Me.sep2, Me.mnuConfig, Me.sep3, Me.mnuExport, Me.mnuRefresh, Me.mnuFinalize})
        Me.mnuAbsenceStatistic.Name = "mnuAbsenceCalendar"
        Me.mnuAbsenceStatistic.Size = New System.Drawing.Size(199, 198)
        '
        'mnuCalendar
        '
        Me.mnuCalendar.Image = CType(resources.GetObject("mnuCalendar.Image"), System.Drawing.Image)
        Me.mnuCalendar.Name = "mnuCalendar"
        Me.mnuCalendar.Size = New System.Drawing.Size(198, 22)
        Me.mnuCalendar.Text = "<Kalender>"
        '
        'mnuStatistic
        '
        Me.mnuStatistic.Enabled = False
        Me.mnuStatistic.Image = CType(resources.GetObject("mnuStatistic.Image"), System.Drawing.Image)
        Me.mnuStatistic.Name = "mnuStatistic"
        Me.mnuStatistic.Size = New System.Drawing.Size(198, 22)
        Me.mnuStatistic.Text = "<Statistik>"
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(195, 6)
        '
        'mnuFilter
        '
        Me.mnuFilter.Image = CType(resources.GetObject("mnuFilter.Image"), System.Drawing.Image)
        Me.mnuFilter.Name = "mnuFilter"
        Me.mnuFilter.Size = New System.Drawing.Size(198, 22)
        Me.mnuFilter.Text = "<Filter>"
        '
        'mnuManagement
        '
        Me.mnuManagement.Image = CType(resources.GetObject("mnuManagement.Image"), System.Drawing.Image)
        Me.mnuManagement.Name = "mnuManagement"
        Me.mnuManagement.Size = New System.Drawing.Size(198, 22)
        Me.mnuManagement.Text = "<Verwaltung>"
        '
        'sep2
        '
        Me.sep2.Name = "sep2"
        Me.sep2.Size = New System.Drawing.Size(195, 6)
        '
        'mnuConfig
        '
        Me.mnuConfig.Image = CType(resources.GetObject("mnuConfig.Image"), System.Drawing.Image)
        Me.mnuConfig.Name = "mnuConfig"
        Me.mnuConfig.Size = New System.Drawing.Size(198, 22)
        Me.mnuConfig.Text = "<Konfiguration>"
        '
        'sep3
        '
        Me.sep3.Name = "sep3"
        Me.sep3.Size = New System.Drawing.Size(195, 6)
        '
        'mnuExport
        '
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportHTML, Me.mnuExportCSV})
        Me.mnuExport.Image = CType(resources.GetObject("mnuExport.Image"), System.Drawing.Image)
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(198, 22)
        Me.mnuExport.Text = "<Exportieren/Drucken>"
        '
        'mnuExportHTML
        '
        Me.mnuExportHTML.Image = CType(resources.GetObject("mnuExportHTML.Image"), System.Drawing.Image)
        Me.mnuExportHTML.Name = "mnuExportHTML"
        Me.mnuExportHTML.Size = New System.Drawing.Size(107, 22)
        Me.mnuExportHTML.Text = "HTML"
        '
        'mnuExportCSV
        '
        Me.mnuExportCSV.Image = CType(resources.GetObject("mnuExportCSV.Image"), System.Drawing.Image)
        Me.mnuExportCSV.Name = "mnuExportCSV"
        Me.mnuExportCSV.Size = New System.Drawing.Size(107, 22)
        Me.mnuExportCSV.Text = "CSV"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = CType(resources.GetObject("mnuRefresh.Image"), System.Drawing.Image)
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(198, 22)
        Me.mnuRefresh.Text = "<Aktualisieren>"
        '
        'mnuFinalize
        '
        Me.mnuFinalize.Image = CType(resources.GetObject("mnuFinalize.Image"), System.Drawing.Image)
        Me.mnuFinalize.Name = "mnuFinalize"
        Me.mnuFinalize.Size = New System.Drawing.Size(198, 22)
        Me.mnuFinalize.Text = "<Abschließen>"
        '
        'panStatisticBackground
        '
        Me.panStatisticBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panStatisticBackground.Controls.Add(Me.dtmStartDateSelector)
        Me.panStatisticBackground.Controls.Add(Me.dtmEndDateSelector)
        Me.panStatisticBackground.Controls.Add(Me.lblStatisticPeriod)
        Me.panStatisticBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panStatisticBackground.Location = New System.Drawing.Point(0, 0)
        Me.panStatisticBackground.Name = "panStatisticBackground"
        Me.panStatisticBackground.Size = New System.Drawing.Size(452, 600)
        Me.panStatisticBackground.TabIndex = 15
        '
        'dtmStartDateSelector
        '
        Me.dtmStartDateSelector.EditValue = Nothing
        Me.dtmStartDateSelector.Location = New System.Drawing.Point(10, 12)
        Me.dtmStartDateSelector.Name = "dtmStartDateSelector"
        Me.dtmStartDateSelector.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmStartDateSelector.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dtmStartDateSelector.Properties.Appearance.Options.UseBackColor = True
        Me.dtmStartDateSelector.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtmStartDateSelector.Properties.LookAndFeel.SkinName = "Blue"
        Me.dtmStartDateSelector.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dtmStartDateSelector.Properties.ShowToday = False
        Me.dtmStartDateSelector.Properties.ShowWeekNumbers = True
        Me.dtmStartDateSelector.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmStartDateSelector.Properties.VistaEditTime = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmStartDateSelector.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtmStartDateSelector.Size = New System.Drawing.Size(15, 20)
        Me.dtmStartDateSelector.TabIndex = 21
        '
        'dtmEndDateSelector
        '
        Me.dtmEndDateSelector.EditValue = Nothing
        Me.dtmEndDateSelector.Location = New System.Drawing.Point(284, 12)
        Me.dtmEndDateSelector.Name = "dtmEndDateSelector"
        Me.dtmEndDateSelector.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmEndDateSelector.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dtmEndDateSelector.Properties.Appearance.Options.UseBackColor = True
        Me.dtmEndDateSelector.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtmEndDateSelector.Properties.LookAndFeel.SkinName = "Blue"
        Me.dtmEndDateSelector.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dtmEndDateSelector.Properties.ShowToday = False
        Me.dtmEndDateSelector.Properties.ShowWeekNumbers = True
        Me.dtmEndDateSelector.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmEndDateSelector.Properties.VistaEditTime = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtmEndDateSelector.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtmEndDateSelector.Size = New System.Drawing.Size(15, 20)
        Me.dtmEndDateSelector.TabIndex = 20
        '
        'lblStatisticPeriod
        '
        Me.lblStatisticPeriod.Font = New System.Drawing.Font("Microsoft JhengHei", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatisticPeriod.ForeColor = System.Drawing.Color.Black
        Me.lblStatisticPeriod.Location = New System.Drawing.Point(26, 10)
        Me.lblStatisticPeriod.Name = "lblStatisticPeriod"
        Me.lblStatisticPeriod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatisticPeriod.Size = New System.Drawing.Size(256, 24)
        Me.lblStatisticPeriod.TabIndex = 13
        Me.lblStatisticPeriod.Text = "<01.01.2009 - 31.12.2009>"
        Me.lblStatisticPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctrlSplitPersonal
        '
        Me.ctrlSplitPersonal.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctrlSplitPersonal.Appearance.Options.UseBackColor = True
        Me.ctrlSplitPersonal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlSplitPersonal.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.None
        Me.ctrlSplitPersonal.Horizontal = False
        Me.ctrlSplitPersonal.Location = New System.Drawing.Point(0, 0)
        Me.ctrlSplitPersonal.LookAndFeel.SkinName = "iMaginary"
        Me.ctrlSplitPersonal.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ctrlSplitPersonal.Name = "ctrlSplitPersonal"
        '
        'ctrlSplitPersonal.Panel1
        '
        Me.ctrlSplitPersonal.Panel1.Controls.Add(Me.ctrlSplitActive)
        Me.ctrlSplitPersonal.Panel1.Text = "Panel1"
        '
        'ctrlSplitPersonal.Panel2
        '
        Me.ctrlSplitPersonal.Panel2.Controls.Add(Me.clbSection)
        Me.ctrlSplitPersonal.Panel2.Text = "Panel2"
        Me.ctrlSplitPersonal.Size = New System.Drawing.Size(162, 600)
        Me.ctrlSplitPersonal.SplitterPosition = 295
        Me.ctrlSplitPersonal.TabIndex = 0
        '
        'ctrlSplitActive
        '
        Me.ctrlSplitActive.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctrlSplitActive.Appearance.Options.UseBackColor = True
        Me.ctrlSplitActive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlSplitActive.Horizontal = False
        Me.ctrlSplitActive.Location = New System.Drawing.Point(0, 0)
        Me.ctrlSplitActive.LookAndFeel.SkinName = "iMaginary"
        Me.ctrlSplitActive.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ctrlSplitActive.Name = "ctrlSplitActive"
        '
        'ctrlSplitActive.Panel1
        '
        Me.ctrlSplitActive.Panel1.Controls.Add(Me.clbActive)
        Me.ctrlSplitActive.Panel1.Text = "Panel1"
        '
        'ctrlSplitActive.Panel2
        '
        Me.ctrlSplitActive.Panel2.Controls.Add(Me.clbPersonal)
        Me.ctrlSplitActive.Panel2.Text = "Panel2"
        Me.ctrlSplitActive.Size = New System.Drawing.Size(162, 295)
        Me.ctrlSplitActive.SplitterPosition = 60
        Me.ctrlSplitActive.TabIndex = 2
        Me.ctrlSplitActive.Text = "SplitContainerControl1"
        '
        'clbActive
        '
        Me.clbActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clbActive.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.clbActive.CheckOnClick = True
        Me.clbActive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbActive.FormattingEnabled = True
        Me.clbActive.Location = New System.Drawing.Point(0, 0)
        Me.clbActive.Name = "clbActive"
        Me.clbActive.Size = New System.Drawing.Size(162, 60)
        Me.clbActive.TabIndex = 2
        '
        'clbPersonal
        '
        Me.clbPersonal.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clbPersonal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.clbPersonal.CheckOnClick = True
        Me.clbPersonal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbPersonal.FormattingEnabled = True
        Me.clbPersonal.IntegralHeight = False
        Me.clbPersonal.Location = New System.Drawing.Point(0, 0)
        Me.clbPersonal.Name = "clbPersonal"
        Me.clbPersonal.Size = New System.Drawing.Size(162, 227)
        Me.clbPersonal.TabIndex = 1
        '
        'clbSection
        '
        Me.clbSection.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.clbSection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.clbSection.CheckOnClick = True
        Me.clbSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbSection.FormattingEnabled = True
        Me.clbSection.IntegralHeight = False
        Me.clbSection.Location = New System.Drawing.Point(0, 0)
        Me.clbSection.Name = "clbSection"
        Me.clbSection.Size = New System.Drawing.Size(162, 297)
        Me.clbSection.TabIndex = 1
        '
        'ucAbsenceStatistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.ctrlSplitStatistic)
        Me.Name = "ucAbsenceStatistic"
        Me.Size = New System.Drawing.Size(800, 600)
        CType(Me.ctrlSplitStatistic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitStatistic.ResumeLayout(False)
        CType(Me.ctrlSplitManagement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitManagement.ResumeLayout(False)
        CType(Me.ctrlSplitCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitCorrection.ResumeLayout(False)
        Me.panManagementBackground.ResumeLayout(False)
        Me.mnuAbschluss.ResumeLayout(False)
        Me.panCorrection.ResumeLayout(False)
        Me.mnuKorrektur.ResumeLayout(False)
        CType(Me.grdStatistic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuAbsenceStatistic.ResumeLayout(False)
        Me.panStatisticBackground.ResumeLayout(False)
        CType(Me.dtmStartDateSelector.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtmStartDateSelector.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtmEndDateSelector.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtmEndDateSelector.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctrlSplitPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitPersonal.ResumeLayout(False)
        CType(Me.ctrlSplitActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitActive.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctrlSplitStatistic As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents ctrlSplitPersonal As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents ctrlSplitActive As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents clbActive As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbPersonal As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbSection As System.Windows.Forms.CheckedListBox
    Friend WithEvents mnuAbsenceStatistic As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatistic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManagement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctrlSplitManagement As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents panStatisticBackground As System.Windows.Forms.Panel
    Friend WithEvents lblStatisticPeriod As System.Windows.Forms.Label
    Friend WithEvents grdStatistic As System.Windows.Forms.DataGridView
    Friend WithEvents ctrlSplitCorrection As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents panManagementBackground As System.Windows.Forms.Panel
    Friend WithEvents panCorrection As System.Windows.Forms.Panel
    Friend WithEvents lbxAccounts As System.Windows.Forms.ListBox
    Friend WithEvents lblManagement As System.Windows.Forms.Label
    Friend WithEvents lblCorrection As System.Windows.Forms.Label
    Friend WithEvents mnuAbschluss As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAbschlussLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKorrektur As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuKorrekturNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKorrekturLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKorrekturBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbxCorretion As System.Windows.Forms.ListBox
    Friend WithEvents mnuFinalize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dtmEndDateSelector As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtmStartDateSelector As DevExpress.XtraEditors.DateEdit

End Class
