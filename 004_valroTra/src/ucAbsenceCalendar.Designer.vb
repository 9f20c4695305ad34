<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAbsenceCalendar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAbsenceCalendar))
        Dim SchedulerColorSchema13 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema14 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema15 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema16 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema17 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema18 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema19 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema20 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema21 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema22 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema23 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim SchedulerColorSchema24 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        Dim TimeRuler13 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim TimeScaleYear3 As DevExpress.XtraScheduler.TimeScaleYear = New DevExpress.XtraScheduler.TimeScaleYear
        Dim TimeScaleQuarter1 As DevExpress.XtraScheduler.TimeScaleQuarter = New DevExpress.XtraScheduler.TimeScaleQuarter
        Dim TimeScaleMonth2 As DevExpress.XtraScheduler.TimeScaleMonth = New DevExpress.XtraScheduler.TimeScaleMonth
        Dim TimeScaleWeek2 As DevExpress.XtraScheduler.TimeScaleWeek = New DevExpress.XtraScheduler.TimeScaleWeek
        Dim TimeScaleDay4 As DevExpress.XtraScheduler.TimeScaleDay = New DevExpress.XtraScheduler.TimeScaleDay
        Dim TimeScaleHour6 As DevExpress.XtraScheduler.TimeScaleHour = New DevExpress.XtraScheduler.TimeScaleHour
        Dim TimeScaleFixedInterval5 As DevExpress.XtraScheduler.TimeScaleFixedInterval = New DevExpress.XtraScheduler.TimeScaleFixedInterval
        Dim TimeScaleFixedInterval6 As DevExpress.XtraScheduler.TimeScaleFixedInterval = New DevExpress.XtraScheduler.TimeScaleFixedInterval
        Dim TimeRuler14 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Me.mnuAbsenceCalendar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNewAbsence = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGoToDate = New System.Windows.Forms.ToolStripMenuItem
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCalendar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatistic = New System.Windows.Forms.ToolStripMenuItem
        Me.sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuConfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ctrlSplitCalendar = New DevExpress.XtraEditors.SplitContainerControl
        Me.ctrlHorScroll = New System.Windows.Forms.HScrollBar
        Me.ctrlTimelineView = New DevExpress.XtraScheduler.SchedulerControl
        Me.ctrlSplitPersonal = New DevExpress.XtraEditors.SplitContainerControl
        Me.ctrlSplitActive = New DevExpress.XtraEditors.SplitContainerControl
        Me.clbActive = New System.Windows.Forms.CheckedListBox
        Me.clbPersonal = New System.Windows.Forms.CheckedListBox
        Me.clbSection = New System.Windows.Forms.CheckedListBox
        Me.mnuAbsenceCalendar.SuspendLayout()
        CType(Me.ctrlSplitCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitCalendar.SuspendLayout()
        CType(Me.ctrlTimelineView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctrlSplitPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitPersonal.SuspendLayout()
        CType(Me.ctrlSplitActive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlSplitActive.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuAbsenceCalendar
        '
        Me.mnuAbsenceCalendar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewAbsence, Me.mnuGoToDate, Me.sep1, Me.mnuCalendar, Me.mnuStatistic, Me.sep2, Me.mnuFilter, Me.sep3, Me.mnuConfig, Me.mnuRefresh})
        Me.mnuAbsenceCalendar.Name = "mnuAbsenceCalendar"
        Me.mnuAbsenceCalendar.Size = New System.Drawing.Size(188, 198)
        '
        'mnuNewAbsence
        '
        Me.mnuNewAbsence.Image = CType(resources.GetObject("mnuNewAbsence.Image"), System.Drawing.Image)
        Me.mnuNewAbsence.Name = "mnuNewAbsence"
        Me.mnuNewAbsence.Size = New System.Drawing.Size(187, 22)
        Me.mnuNewAbsence.Text = "<neue Abwesenheit>"
        '
        'mnuGoToDate
        '
        Me.mnuGoToDate.Image = CType(My.Resources.Resources.table_go, System.Drawing.Image)
        Me.mnuGoToDate.Name = "mnuGoToDate"
        Me.mnuGoToDate.Size = New System.Drawing.Size(187, 22)
        Me.mnuGoToDate.Text = "<Geht zu Datum>"
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(184, 6)
        '
        'mnuCalendar
        '
        Me.mnuCalendar.Enabled = False
        Me.mnuCalendar.Image = CType(resources.GetObject("mnuCalendar.Image"), System.Drawing.Image)
        Me.mnuCalendar.Name = "mnuCalendar"
        Me.mnuCalendar.Size = New System.Drawing.Size(187, 22)
        Me.mnuCalendar.Text = "<Kalender>"
        '
        'mnuStatistic
        '
        Me.mnuStatistic.Image = CType(resources.GetObject("mnuStatistic.Image"), System.Drawing.Image)
        Me.mnuStatistic.Name = "mnuStatistic"
        Me.mnuStatistic.Size = New System.Drawing.Size(187, 22)
        Me.mnuStatistic.Text = "<Statistik>"
        '
        'sep2
        '
        Me.sep2.Name = "sep2"
        Me.sep2.Size = New System.Drawing.Size(184, 6)
        '
        'mnuFilter
        '
        Me.mnuFilter.Image = CType(resources.GetObject("mnuFilter.Image"), System.Drawing.Image)
        Me.mnuFilter.Name = "mnuFilter"
        Me.mnuFilter.Size = New System.Drawing.Size(187, 22)
        Me.mnuFilter.Text = "<Filter>"
        '
        'sep3
        '
        Me.sep3.Name = "sep3"
        Me.sep3.Size = New System.Drawing.Size(184, 6)
        '
        'mnuConfig
        '
        Me.mnuConfig.Image = CType(resources.GetObject("mnuConfig.Image"), System.Drawing.Image)
        Me.mnuConfig.Name = "mnuConfig"
        Me.mnuConfig.Size = New System.Drawing.Size(187, 22)
        Me.mnuConfig.Text = "<Konfiguration>"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = CType(resources.GetObject("mnuRefresh.Image"), System.Drawing.Image)
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(187, 22)
        Me.mnuRefresh.Text = "<Aktualisieren>"
        '
        'ctrlSplitCalendar
        '
        Me.ctrlSplitCalendar.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctrlSplitCalendar.Appearance.Options.UseBackColor = True
        Me.ctrlSplitCalendar.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
        Me.ctrlSplitCalendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlSplitCalendar.Location = New System.Drawing.Point(0, 0)
        Me.ctrlSplitCalendar.LookAndFeel.SkinName = "iMaginary"
        Me.ctrlSplitCalendar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ctrlSplitCalendar.Name = "ctrlSplitCalendar"
        '
        'ctrlSplitCalendar.Panel1
        '
        Me.ctrlSplitCalendar.Panel1.Controls.Add(Me.ctrlHorScroll)
        Me.ctrlSplitCalendar.Panel1.Controls.Add(Me.ctrlTimelineView)
        Me.ctrlSplitCalendar.Panel1.Text = "Panel1"
        '
        'ctrlSplitCalendar.Panel2
        '
        Me.ctrlSplitCalendar.Panel2.Controls.Add(Me.ctrlSplitPersonal)
        Me.ctrlSplitCalendar.Panel2.Text = "Panel2"
        Me.ctrlSplitCalendar.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        Me.ctrlSplitCalendar.Size = New System.Drawing.Size(800, 600)
        Me.ctrlSplitCalendar.SplitterPosition = 600
        Me.ctrlSplitCalendar.TabIndex = 8
        Me.ctrlSplitCalendar.Text = "SplitContainerControl1"
        '
        'ctrlHorScroll
        '
        Me.ctrlHorScroll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctrlHorScroll.LargeChange = 1
        Me.ctrlHorScroll.Location = New System.Drawing.Point(0, 583)
        Me.ctrlHorScroll.Maximum = 1
        Me.ctrlHorScroll.Minimum = -1
        Me.ctrlHorScroll.Name = "ctrlHorScroll"
        Me.ctrlHorScroll.Size = New System.Drawing.Size(800, 17)
        Me.ctrlHorScroll.TabIndex = 9
        '
        'ctrlTimelineView
        '
        Me.ctrlTimelineView.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Timeline
        Me.ctrlTimelineView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctrlTimelineView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ctrlTimelineView.ContextMenuStrip = Me.mnuAbsenceCalendar
        Me.ctrlTimelineView.GroupType = DevExpress.XtraScheduler.SchedulerGroupType.Resource
        Me.ctrlTimelineView.Location = New System.Drawing.Point(0, 0)
        Me.ctrlTimelineView.LookAndFeel.SkinName = "Blue"
        Me.ctrlTimelineView.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ctrlTimelineView.Name = "ctrlTimelineView"
        Me.ctrlTimelineView.OptionsCustomization.AllowAppointmentCopy = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.ctrlTimelineView.OptionsCustomization.AllowAppointmentCreate = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.ctrlTimelineView.OptionsCustomization.AllowAppointmentDelete = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.ctrlTimelineView.OptionsCustomization.AllowAppointmentDrag = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.ctrlTimelineView.OptionsCustomization.AllowAppointmentDragBetweenResources = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.ctrlTimelineView.OptionsCustomization.AllowAppointmentMultiSelect = False
        Me.ctrlTimelineView.OptionsCustomization.AllowAppointmentResize = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.ctrlTimelineView.OptionsCustomization.AllowInplaceEditor = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.ctrlTimelineView.OptionsView.NavigationButtons.Visibility = DevExpress.XtraScheduler.NavigationButtonVisibility.Never
        Me.ctrlTimelineView.OptionsView.ResourceHeaders.RotateCaption = False
        SchedulerColorSchema13.Cell = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(188, Byte), Integer))
        SchedulerColorSchema13.CellBorder = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(177, Byte), Integer))
        SchedulerColorSchema13.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(152, Byte), Integer))
        SchedulerColorSchema13.CellLight = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer))
        SchedulerColorSchema13.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(199, Byte), Integer))
        SchedulerColorSchema13.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(162, Byte), Integer))
        SchedulerColorSchema14.Cell = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(151, Byte), Integer))
        SchedulerColorSchema14.CellBorder = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(138, Byte), Integer))
        SchedulerColorSchema14.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(104, Byte), Integer))
        SchedulerColorSchema14.CellLight = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(188, Byte), Integer))
        SchedulerColorSchema14.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(180, Byte), Integer))
        SchedulerColorSchema14.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(162, Byte), Integer))
        SchedulerColorSchema15.Cell = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(191, Byte), Integer))
        SchedulerColorSchema15.CellBorder = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(181, Byte), Integer))
        SchedulerColorSchema15.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(152, Byte), Integer))
        SchedulerColorSchema15.CellLight = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer))
        SchedulerColorSchema15.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(219, Byte), Integer))
        SchedulerColorSchema15.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(161, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(204, Byte), Integer))
        SchedulerColorSchema16.Cell = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(161, Byte), Integer))
        SchedulerColorSchema16.CellBorder = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(149, Byte), Integer))
        SchedulerColorSchema16.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(122, Byte), Integer))
        SchedulerColorSchema16.CellLight = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(214, Byte), Integer))
        SchedulerColorSchema16.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(199, Byte), Integer))
        SchedulerColorSchema16.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(171, Byte), Integer))
        SchedulerColorSchema17.Cell = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(167, Byte), Integer))
        SchedulerColorSchema17.CellBorder = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(156, Byte), Integer))
        SchedulerColorSchema17.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(128, Byte), Integer))
        SchedulerColorSchema17.CellLight = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(209, Byte), Integer))
        SchedulerColorSchema17.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(195, Byte), Integer))
        SchedulerColorSchema17.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(145, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(173, Byte), Integer))
        SchedulerColorSchema18.Cell = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(127, Byte), Integer))
        SchedulerColorSchema18.CellBorder = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(113, Byte), Integer))
        SchedulerColorSchema18.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(71, Byte), Integer))
        SchedulerColorSchema18.CellLight = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(174, Byte), Integer))
        SchedulerColorSchema18.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(163, Byte), Integer))
        SchedulerColorSchema18.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(118, Byte), Integer))
        SchedulerColorSchema19.Cell = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(142, Byte), Integer))
        SchedulerColorSchema19.CellBorder = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(131, Byte), Integer))
        SchedulerColorSchema19.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(101, Byte), Integer))
        SchedulerColorSchema19.CellLight = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(201, Byte), Integer))
        SchedulerColorSchema19.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(189, Byte), Integer))
        SchedulerColorSchema19.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(166, Byte), Integer))
        SchedulerColorSchema20.Cell = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(132, Byte), Integer))
        SchedulerColorSchema20.CellBorder = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(122, Byte), Integer))
        SchedulerColorSchema20.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(89, Byte), Integer))
        SchedulerColorSchema20.CellLight = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(203, Byte), Integer))
        SchedulerColorSchema20.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(191, Byte), Integer))
        SchedulerColorSchema20.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(169, Byte), Integer))
        SchedulerColorSchema21.Cell = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer))
        SchedulerColorSchema21.CellBorder = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(187, Byte), Integer))
        SchedulerColorSchema21.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(153, Byte), Integer))
        SchedulerColorSchema21.CellLight = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        SchedulerColorSchema21.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(227, Byte), Integer))
        SchedulerColorSchema21.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(204, Byte), Integer))
        SchedulerColorSchema22.Cell = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(148, Byte), Integer), CType(CType(207, Byte), Integer))
        SchedulerColorSchema22.CellBorder = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(136, Byte), Integer), CType(CType(194, Byte), Integer))
        SchedulerColorSchema22.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(118, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(155, Byte), Integer))
        SchedulerColorSchema22.CellLight = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(236, Byte), Integer))
        SchedulerColorSchema22.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(230, Byte), Integer))
        SchedulerColorSchema22.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(216, Byte), Integer))
        SchedulerColorSchema23.Cell = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        SchedulerColorSchema23.CellBorder = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        SchedulerColorSchema23.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        SchedulerColorSchema23.CellLight = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        SchedulerColorSchema23.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        SchedulerColorSchema23.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(177, Byte), Integer))
        SchedulerColorSchema24.Cell = System.Drawing.SystemColors.Control
        SchedulerColorSchema24.CellBorder = System.Drawing.Color.LightGray
        SchedulerColorSchema24.CellBorderDark = System.Drawing.Color.Silver
        SchedulerColorSchema24.CellLight = System.Drawing.SystemColors.Window
        SchedulerColorSchema24.CellLightBorder = System.Drawing.Color.LightGray
        SchedulerColorSchema24.CellLightBorderDark = System.Drawing.Color.Silver
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema13)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema14)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema15)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema16)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema17)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema18)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema19)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema20)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema21)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema22)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema23)
        Me.ctrlTimelineView.ResourceColorSchemas.Add(SchedulerColorSchema24)
        Me.ctrlTimelineView.Size = New System.Drawing.Size(800, 582)
        Me.ctrlTimelineView.Start = New Date(2009, 5, 1, 0, 0, 0, 0)
        Me.ctrlTimelineView.TabIndex = 8
        Me.ctrlTimelineView.Text = "ctrlTimelineView"
        Me.ctrlTimelineView.Views.DayView.Enabled = False
        Me.ctrlTimelineView.Views.DayView.TimeRulers.Add(TimeRuler13)
        Me.ctrlTimelineView.Views.MonthView.Enabled = False
        Me.ctrlTimelineView.Views.TimelineView.Appearance.ResourceHeaderCaption.Options.UseTextOptions = True
        Me.ctrlTimelineView.Views.TimelineView.Appearance.ResourceHeaderCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.ctrlTimelineView.Views.TimelineView.Appearance.ResourceHeaderCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ctrlTimelineView.Views.TimelineView.DateTimeScrollbarVisible = False
        Me.ctrlTimelineView.Views.TimelineView.GroupSeparatorWidth = 1
        Me.ctrlTimelineView.Views.TimelineView.ResourcesPerPage = 4
        TimeScaleYear3.Enabled = False
        TimeScaleQuarter1.Enabled = False
        TimeScaleMonth2.DisplayFormat = "MMMM yyyy"
        TimeScaleWeek2.DisplayFormat = "dd.MM.yyyy"
        TimeScaleWeek2.Enabled = False
        TimeScaleDay4.DisplayFormat = "dd"
        TimeScaleDay4.Width = 21
        TimeScaleHour6.Enabled = False
        TimeScaleHour6.Width = 40
        TimeScaleFixedInterval5.DisplayName = "30 Minutes"
        TimeScaleFixedInterval5.Enabled = False
        TimeScaleFixedInterval5.MenuCaption = "30 Minutes"
        TimeScaleFixedInterval5.Value = System.TimeSpan.Parse("00:30:00")
        TimeScaleFixedInterval5.Width = 40
        TimeScaleFixedInterval6.DisplayName = "15 Minutes"
        TimeScaleFixedInterval6.Enabled = False
        TimeScaleFixedInterval6.MenuCaption = "15 Minutes"
        TimeScaleFixedInterval6.Width = 40
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleYear3)
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleQuarter1)
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleMonth2)
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleWeek2)
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleDay4)
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleHour6)
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleFixedInterval5)
        Me.ctrlTimelineView.Views.TimelineView.Scales.Add(TimeScaleFixedInterval6)
        Me.ctrlTimelineView.Views.TimelineView.SelectionBar.Visible = False
        Me.ctrlTimelineView.Views.WeekView.Enabled = False
        Me.ctrlTimelineView.Views.WorkWeekView.Enabled = False
        Me.ctrlTimelineView.Views.WorkWeekView.TimeRulers.Add(TimeRuler14)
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
        Me.ctrlSplitPersonal.Size = New System.Drawing.Size(0, 0)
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
        Me.ctrlSplitActive.Size = New System.Drawing.Size(0, 0)
        Me.ctrlSplitActive.SplitterPosition = 0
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
        Me.clbActive.Size = New System.Drawing.Size(0, 0)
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
        Me.clbPersonal.Size = New System.Drawing.Size(0, 0)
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
        Me.clbSection.Size = New System.Drawing.Size(0, 0)
        Me.clbSection.TabIndex = 1
        '
        'ucAbsenceCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ctrlSplitCalendar)
        Me.Name = "ucAbsenceCalendar"
        Me.Size = New System.Drawing.Size(800, 600)
        Me.mnuAbsenceCalendar.ResumeLayout(False)
        CType(Me.ctrlSplitCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitCalendar.ResumeLayout(False)
        CType(Me.ctrlTimelineView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctrlSplitPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitPersonal.ResumeLayout(False)
        CType(Me.ctrlSplitActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlSplitActive.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuAbsenceCalendar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNewAbsence As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatistic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctrlSplitCalendar As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents ctrlHorScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents ctrlTimelineView As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents ctrlSplitPersonal As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents clbSection As System.Windows.Forms.CheckedListBox
    Friend WithEvents ctrlSplitActive As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents clbActive As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbPersonal As System.Windows.Forms.CheckedListBox
    Friend WithEvents mnuFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGoToDate As System.Windows.Forms.ToolStripMenuItem

End Class
