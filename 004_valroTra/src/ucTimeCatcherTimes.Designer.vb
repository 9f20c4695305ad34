<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTimeCatcherTimes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTimeCatcherTimes))
        Me.grdTimes = New System.Windows.Forms.DataGridView()
        Me.mnuMainMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtMenuModeInfo = New System.Windows.Forms.ToolStripTextBox()
        Me.mnuStatistic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLastTimes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLastTimes20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLastTimes50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLastTimes200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLastTimes500 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboResource1 = New System.Windows.Forms.ComboBox()
        Me.txtDescription1 = New System.Windows.Forms.TextBox()
        Me.cboResource3_1 = New System.Windows.Forms.ComboBox()
        Me.cboResource2_1 = New System.Windows.Forms.ComboBox()
        Me.lblResource1 = New System.Windows.Forms.Label()
        Me.txtDescription2 = New System.Windows.Forms.TextBox()
        Me.txtStartTime = New System.Windows.Forms.TextBox()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.cboResource3_2 = New System.Windows.Forms.ComboBox()
        Me.cboResource2_2 = New System.Windows.Forms.ComboBox()
        Me.txtEndTime = New System.Windows.Forms.TextBox()
        Me.lblDescription2 = New System.Windows.Forms.Label()
        Me.lblResource3_2 = New System.Windows.Forms.Label()
        Me.lblResource2_2 = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblDescription1 = New System.Windows.Forms.Label()
        Me.lblResource3_1 = New System.Windows.Forms.Label()
        Me.lblResource2_1 = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        CType(Me.grdTimes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuMainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdTimes
        '
        Me.grdTimes.AllowUserToAddRows = False
        Me.grdTimes.AllowUserToDeleteRows = False
        Me.grdTimes.AllowUserToResizeRows = False
        Me.grdTimes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTimes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.grdTimes.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.grdTimes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdTimes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdTimes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdTimes.Location = New System.Drawing.Point(0, 136)
        Me.grdTimes.Name = "grdTimes"
        Me.grdTimes.RowHeadersVisible = False
        Me.grdTimes.RowHeadersWidth = 25
        Me.grdTimes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTimes.Size = New System.Drawing.Size(900, 364)
        Me.grdTimes.TabIndex = 14
        Me.grdTimes.TabStop = False
        '
        'mnuMainMenu
        '
        Me.mnuMainMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.mnuMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuSave, Me.mnuCopy, Me.mnuDelete, Me.txtMenuModeInfo, Me.mnuStatistic, Me.mnuLastTimes, Me.mnuConfig})
        Me.mnuMainMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMainMenu.Name = "mnuMainMenu"
        Me.mnuMainMenu.Size = New System.Drawing.Size(900, 24)
        Me.mnuMainMenu.TabIndex = 26
        Me.mnuMainMenu.Text = "MenuStrip1"
        '
        'mnuNew
        '
        Me.mnuNew.Image = CType(resources.GetObject("mnuNew.Image"), System.Drawing.Image)
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(75, 20)
        Me.mnuNew.Text = "<New>"
        '
        'mnuSave
        '
        Me.mnuSave.Image = CType(resources.GetObject("mnuSave.Image"), System.Drawing.Image)
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(75, 20)
        Me.mnuSave.Text = "<Save>"
        '
        'mnuCopy
        '
        Me.mnuCopy.Image = CType(resources.GetObject("mnuCopy.Image"), System.Drawing.Image)
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(79, 20)
        Me.mnuCopy.Text = "<Copy>"
        '
        'mnuDelete
        '
        Me.mnuDelete.Image = CType(resources.GetObject("mnuDelete.Image"), System.Drawing.Image)
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(84, 20)
        Me.mnuDelete.Text = "<Delete>"
        '
        'txtMenuModeInfo
        '
        Me.txtMenuModeInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtMenuModeInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtMenuModeInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMenuModeInfo.Enabled = False
        Me.txtMenuModeInfo.Name = "txtMenuModeInfo"
        Me.txtMenuModeInfo.Size = New System.Drawing.Size(180, 20)
        Me.txtMenuModeInfo.Text = "<ModeInfo>"
        Me.txtMenuModeInfo.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mnuStatistic
        '
        Me.mnuStatistic.Image = CType(resources.GetObject("mnuStatistic.Image"), System.Drawing.Image)
        Me.mnuStatistic.Name = "mnuStatistic"
        Me.mnuStatistic.Size = New System.Drawing.Size(92, 20)
        Me.mnuStatistic.Text = "<Statistik>"
        '
        'mnuLastTimes
        '
        Me.mnuLastTimes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLastTimes20, Me.mnuLastTimes50, Me.mnuLastTimes200, Me.mnuLastTimes500})
        Me.mnuLastTimes.Image = CType(resources.GetObject("mnuLastTimes.Image"), System.Drawing.Image)
        Me.mnuLastTimes.Name = "mnuLastTimes"
        Me.mnuLastTimes.Size = New System.Drawing.Size(104, 20)
        Me.mnuLastTimes.Text = "<LastTimes>"
        '
        'mnuLastTimes20
        '
        Me.mnuLastTimes20.Image = CType(resources.GetObject("mnuLastTimes20.Image"), System.Drawing.Image)
        Me.mnuLastTimes20.Name = "mnuLastTimes20"
        Me.mnuLastTimes20.Size = New System.Drawing.Size(132, 22)
        Me.mnuLastTimes20.Tag = "20"
        Me.mnuLastTimes20.Text = "<Last 20>"
        '
        'mnuLastTimes50
        '
        Me.mnuLastTimes50.Name = "mnuLastTimes50"
        Me.mnuLastTimes50.Size = New System.Drawing.Size(132, 22)
        Me.mnuLastTimes50.Tag = "50"
        Me.mnuLastTimes50.Text = "<Last 50>"
        '
        'mnuLastTimes200
        '
        Me.mnuLastTimes200.Name = "mnuLastTimes200"
        Me.mnuLastTimes200.Size = New System.Drawing.Size(132, 22)
        Me.mnuLastTimes200.Tag = "200"
        Me.mnuLastTimes200.Text = "<Last 200>"
        '
        'mnuLastTimes500
        '
        Me.mnuLastTimes500.Name = "mnuLastTimes500"
        Me.mnuLastTimes500.Size = New System.Drawing.Size(132, 22)
        Me.mnuLastTimes500.Tag = "500"
        Me.mnuLastTimes500.Text = "<Last 500>"
        '
        'mnuConfig
        '
        Me.mnuConfig.Image = CType(resources.GetObject("mnuConfig.Image"), System.Drawing.Image)
        Me.mnuConfig.Name = "mnuConfig"
        Me.mnuConfig.Size = New System.Drawing.Size(87, 20)
        Me.mnuConfig.Text = "<Config>"
        '
        'cboResource1
        '
        Me.cboResource1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboResource1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboResource1.DisplayMember = "Resource1"
        Me.cboResource1.FormattingEnabled = True
        Me.cboResource1.Location = New System.Drawing.Point(12, 54)
        Me.cboResource1.Name = "cboResource1"
        Me.cboResource1.Size = New System.Drawing.Size(180, 21)
        Me.cboResource1.TabIndex = 0
        Me.cboResource1.ValueMember = "Resource1"
        '
        'txtDescription1
        '
        Me.txtDescription1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription1.Location = New System.Drawing.Point(600, 54)
        Me.txtDescription1.Name = "txtDescription1"
        Me.txtDescription1.Size = New System.Drawing.Size(285, 20)
        Me.txtDescription1.TabIndex = 8
        Me.txtDescription1.WordWrap = False
        '
        'cboResource3_1
        '
        Me.cboResource3_1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboResource3_1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboResource3_1.DisplayMember = "Resource3_1"
        Me.cboResource3_1.FormattingEnabled = True
        Me.cboResource3_1.Location = New System.Drawing.Point(404, 54)
        Me.cboResource3_1.Name = "cboResource3_1"
        Me.cboResource3_1.Size = New System.Drawing.Size(180, 21)
        Me.cboResource3_1.TabIndex = 6
        Me.cboResource3_1.ValueMember = "Resource3_1"
        '
        'cboResource2_1
        '
        Me.cboResource2_1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboResource2_1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboResource2_1.DisplayMember = "Resource2_1"
        Me.cboResource2_1.FormattingEnabled = True
        Me.cboResource2_1.Location = New System.Drawing.Point(208, 54)
        Me.cboResource2_1.Name = "cboResource2_1"
        Me.cboResource2_1.Size = New System.Drawing.Size(180, 21)
        Me.cboResource2_1.TabIndex = 4
        Me.cboResource2_1.ValueMember = "Resource2_1"
        '
        'lblResource1
        '
        Me.lblResource1.AutoSize = True
        Me.lblResource1.BackColor = System.Drawing.Color.Transparent
        Me.lblResource1.Location = New System.Drawing.Point(9, 38)
        Me.lblResource1.Name = "lblResource1"
        Me.lblResource1.Size = New System.Drawing.Size(71, 13)
        Me.lblResource1.TabIndex = 30
        Me.lblResource1.Text = "<Resource1>"
        '
        'txtDescription2
        '
        Me.txtDescription2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription2.Location = New System.Drawing.Point(600, 97)
        Me.txtDescription2.Name = "txtDescription2"
        Me.txtDescription2.Size = New System.Drawing.Size(285, 20)
        Me.txtDescription2.TabIndex = 9
        '
        'txtStartTime
        '
        Me.txtStartTime.Location = New System.Drawing.Point(96, 98)
        Me.txtStartTime.Name = "txtStartTime"
        Me.txtStartTime.Size = New System.Drawing.Size(40, 20)
        Me.txtStartTime.TabIndex = 2
        Me.txtStartTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(12, 98)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(70, 20)
        Me.txtDate.TabIndex = 1
        Me.txtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboResource3_2
        '
        Me.cboResource3_2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboResource3_2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboResource3_2.DisplayMember = "Resource3_2"
        Me.cboResource3_2.FormattingEnabled = True
        Me.cboResource3_2.Location = New System.Drawing.Point(404, 97)
        Me.cboResource3_2.Name = "cboResource3_2"
        Me.cboResource3_2.Size = New System.Drawing.Size(180, 21)
        Me.cboResource3_2.TabIndex = 7
        Me.cboResource3_2.ValueMember = "Resource3_2"
        '
        'cboResource2_2
        '
        Me.cboResource2_2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboResource2_2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboResource2_2.DisplayMember = "Resource2_2"
        Me.cboResource2_2.FormattingEnabled = True
        Me.cboResource2_2.Location = New System.Drawing.Point(208, 98)
        Me.cboResource2_2.Name = "cboResource2_2"
        Me.cboResource2_2.Size = New System.Drawing.Size(180, 21)
        Me.cboResource2_2.TabIndex = 5
        Me.cboResource2_2.ValueMember = "Resource2_2"
        '
        'txtEndTime
        '
        Me.txtEndTime.Location = New System.Drawing.Point(152, 98)
        Me.txtEndTime.Name = "txtEndTime"
        Me.txtEndTime.Size = New System.Drawing.Size(40, 20)
        Me.txtEndTime.TabIndex = 3
        Me.txtEndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDescription2
        '
        Me.lblDescription2.AutoSize = True
        Me.lblDescription2.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription2.Location = New System.Drawing.Point(597, 82)
        Me.lblDescription2.Name = "lblDescription2"
        Me.lblDescription2.Size = New System.Drawing.Size(84, 13)
        Me.lblDescription2.TabIndex = 46
        Me.lblDescription2.Text = "<Description_2>"
        '
        'lblResource3_2
        '
        Me.lblResource3_2.AutoSize = True
        Me.lblResource3_2.BackColor = System.Drawing.Color.Transparent
        Me.lblResource3_2.Location = New System.Drawing.Point(401, 82)
        Me.lblResource3_2.Name = "lblResource3_2"
        Me.lblResource3_2.Size = New System.Drawing.Size(83, 13)
        Me.lblResource3_2.TabIndex = 45
        Me.lblResource3_2.Text = "<Resource3_2>"
        '
        'lblResource2_2
        '
        Me.lblResource2_2.AutoSize = True
        Me.lblResource2_2.BackColor = System.Drawing.Color.Transparent
        Me.lblResource2_2.Location = New System.Drawing.Point(205, 82)
        Me.lblResource2_2.Name = "lblResource2_2"
        Me.lblResource2_2.Size = New System.Drawing.Size(83, 13)
        Me.lblResource2_2.TabIndex = 44
        Me.lblResource2_2.Text = "<Resource2_2>"
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.BackColor = System.Drawing.Color.Transparent
        Me.lblEnd.Location = New System.Drawing.Point(150, 82)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(38, 13)
        Me.lblEnd.TabIndex = 43
        Me.lblEnd.Text = "<End>"
        '
        'lblDescription1
        '
        Me.lblDescription1.AutoSize = True
        Me.lblDescription1.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription1.Location = New System.Drawing.Point(597, 38)
        Me.lblDescription1.Name = "lblDescription1"
        Me.lblDescription1.Size = New System.Drawing.Size(84, 13)
        Me.lblDescription1.TabIndex = 42
        Me.lblDescription1.Text = "<Description_1>"
        '
        'lblResource3_1
        '
        Me.lblResource3_1.AutoSize = True
        Me.lblResource3_1.BackColor = System.Drawing.Color.Transparent
        Me.lblResource3_1.Location = New System.Drawing.Point(401, 38)
        Me.lblResource3_1.Name = "lblResource3_1"
        Me.lblResource3_1.Size = New System.Drawing.Size(83, 13)
        Me.lblResource3_1.TabIndex = 41
        Me.lblResource3_1.Text = "<Resource3_1>"
        '
        'lblResource2_1
        '
        Me.lblResource2_1.AutoSize = True
        Me.lblResource2_1.BackColor = System.Drawing.Color.Transparent
        Me.lblResource2_1.Location = New System.Drawing.Point(205, 38)
        Me.lblResource2_1.Name = "lblResource2_1"
        Me.lblResource2_1.Size = New System.Drawing.Size(83, 13)
        Me.lblResource2_1.TabIndex = 40
        Me.lblResource2_1.Text = "<Resource2_1>"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Location = New System.Drawing.Point(9, 82)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(42, 13)
        Me.lblDate.TabIndex = 33
        Me.lblDate.Text = "<Date>"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.BackColor = System.Drawing.Color.Transparent
        Me.lblStart.Location = New System.Drawing.Point(93, 82)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(41, 13)
        Me.lblStart.TabIndex = 37
        Me.lblStart.Text = "<Start>"
        '
        'ucTimeCatcherTimes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.cboResource1)
        Me.Controls.Add(Me.txtDescription1)
        Me.Controls.Add(Me.cboResource3_1)
        Me.Controls.Add(Me.cboResource2_1)
        Me.Controls.Add(Me.lblResource1)
        Me.Controls.Add(Me.txtDescription2)
        Me.Controls.Add(Me.txtStartTime)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.cboResource3_2)
        Me.Controls.Add(Me.cboResource2_2)
        Me.Controls.Add(Me.txtEndTime)
        Me.Controls.Add(Me.lblDescription2)
        Me.Controls.Add(Me.lblResource3_2)
        Me.Controls.Add(Me.lblResource2_2)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblDescription1)
        Me.Controls.Add(Me.lblResource3_1)
        Me.Controls.Add(Me.lblResource2_1)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.mnuMainMenu)
        Me.Controls.Add(Me.grdTimes)
        Me.Name = "ucTimeCatcherTimes"
        Me.Size = New System.Drawing.Size(900, 500)
        CType(Me.grdTimes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuMainMenu.ResumeLayout(False)
        Me.mnuMainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTimes As System.Windows.Forms.DataGridView
    Friend WithEvents mnuMainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtMenuModeInfo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents mnuStatistic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLastTimes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLastTimes20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLastTimes50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLastTimes200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLastTimes500 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboResource1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtDescription1 As System.Windows.Forms.TextBox
    Friend WithEvents cboResource3_1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboResource2_1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblResource1 As System.Windows.Forms.Label
    Friend WithEvents txtDescription2 As System.Windows.Forms.TextBox
    Friend WithEvents txtStartTime As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents cboResource3_2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboResource2_2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtEndTime As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription2 As System.Windows.Forms.Label
    Friend WithEvents lblResource3_2 As System.Windows.Forms.Label
    Friend WithEvents lblResource2_2 As System.Windows.Forms.Label
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblDescription1 As System.Windows.Forms.Label
    Friend WithEvents lblResource3_1 As System.Windows.Forms.Label
    Friend WithEvents lblResource2_1 As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label

End Class
