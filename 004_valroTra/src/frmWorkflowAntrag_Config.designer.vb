<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkflowAntrag_Config
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkflowAntrag_Config))
        Me.grpAktionen = New System.Windows.Forms.GroupBox()
        Me.chkRemoveAppointmentFromPrivateCalendar = New System.Windows.Forms.CheckBox()
        Me.chkChangeAppointmentStateToBusy = New System.Windows.Forms.CheckBox()
        Me.chkCreateAppointmentInPrivateCalendar = New System.Windows.Forms.CheckBox()
        Me.grpEinstellungen = New System.Windows.Forms.GroupBox()
        Me.txtRememberAfterXDays = New System.Windows.Forms.NumericUpDown()
        Me.lblWochentagen = New System.Windows.Forms.Label()
        Me.lblErinnerungNach = New System.Windows.Forms.Label()
        Me.chkMarkApplicationEmailAsImportant = New System.Windows.Forms.CheckBox()
        Me.grpAntragsarten = New System.Windows.Forms.GroupBox()
        Me.btnAntragsarten_EditFile = New System.Windows.Forms.Button()
        Me.btnAntragsarten_FileBrowser = New System.Windows.Forms.Button()
        Me.txtKindsOfApplicationFile = New System.Windows.Forms.TextBox()
        Me.grpTextvorlage = New System.Windows.Forms.GroupBox()
        Me.btnTextvorlageDelete = New System.Windows.Forms.Button()
        Me.btnTextvorlageAdd = New System.Windows.Forms.Button()
        Me.btnTextvorlageEdit = New System.Windows.Forms.Button()
        Me.tabTextvorlage = New System.Windows.Forms.TabControl()
        Me.pagFuerAlle = New System.Windows.Forms.TabPage()
        Me.txtCommenttextTemplate = New System.Windows.Forms.TextBox()
        Me.pagJeAntragsart = New System.Windows.Forms.TabPage()
        Me.grdTextTemplate = New System.Windows.Forms.DataGridView()
        Me.picAktionen = New System.Windows.Forms.PictureBox()
        Me.picTextvorlage = New System.Windows.Forms.PictureBox()
        Me.picAntragsarten = New System.Windows.Forms.PictureBox()
        Me.picEinstellungen = New System.Windows.Forms.PictureBox()
        Me.picFeiertage = New System.Windows.Forms.PictureBox()
        Me.grpFeiertage = New System.Windows.Forms.GroupBox()
        Me.chkSundayIsNotWorkDay = New System.Windows.Forms.CheckBox()
        Me.chkSaturdayIsNotWorkDay = New System.Windows.Forms.CheckBox()
        Me.btnFeiertage_EditFile = New System.Windows.Forms.Button()
        Me.btnFeiertage_FileBrowser = New System.Windows.Forms.Button()
        Me.txtHolidayFile = New System.Windows.Forms.TextBox()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.grpAktionen.SuspendLayout()
        Me.grpEinstellungen.SuspendLayout()
        CType(Me.txtRememberAfterXDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAntragsarten.SuspendLayout()
        Me.grpTextvorlage.SuspendLayout()
        Me.tabTextvorlage.SuspendLayout()
        Me.pagFuerAlle.SuspendLayout()
        Me.pagJeAntragsart.SuspendLayout()
        CType(Me.grdTextTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAktionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTextvorlage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAntragsarten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFeiertage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFeiertage.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAktionen
        '
        Me.grpAktionen.Controls.Add(Me.chkRemoveAppointmentFromPrivateCalendar)
        Me.grpAktionen.Controls.Add(Me.chkChangeAppointmentStateToBusy)
        Me.grpAktionen.Controls.Add(Me.chkCreateAppointmentInPrivateCalendar)
        Me.grpAktionen.Location = New System.Drawing.Point(12, 12)
        Me.grpAktionen.Name = "grpAktionen"
        Me.grpAktionen.Size = New System.Drawing.Size(367, 93)
        Me.grpAktionen.TabIndex = 28
        Me.grpAktionen.TabStop = False
        Me.grpAktionen.Text = "<Aktionen>"
        '
        'chkRemoveAppointmentFromPrivateCalendar
        '
        Me.chkRemoveAppointmentFromPrivateCalendar.AutoSize = True
        Me.chkRemoveAppointmentFromPrivateCalendar.Enabled = False
        Me.chkRemoveAppointmentFromPrivateCalendar.Location = New System.Drawing.Point(33, 63)
        Me.chkRemoveAppointmentFromPrivateCalendar.Name = "chkRemoveAppointmentFromPrivateCalendar"
        Me.chkRemoveAppointmentFromPrivateCalendar.Size = New System.Drawing.Size(294, 18)
        Me.chkRemoveAppointmentFromPrivateCalendar.TabIndex = 30
        Me.chkRemoveAppointmentFromPrivateCalendar.Text = "<bei Ablehnung den Termin aus dem Kalender löschen>"
        Me.chkRemoveAppointmentFromPrivateCalendar.UseVisualStyleBackColor = True
        '
        'chkChangeAppointmentStateToBusy
        '
        Me.chkChangeAppointmentStateToBusy.AutoSize = True
        Me.chkChangeAppointmentStateToBusy.Enabled = False
        Me.chkChangeAppointmentStateToBusy.Location = New System.Drawing.Point(33, 41)
        Me.chkChangeAppointmentStateToBusy.Name = "chkChangeAppointmentStateToBusy"
        Me.chkChangeAppointmentStateToBusy.Size = New System.Drawing.Size(298, 18)
        Me.chkChangeAppointmentStateToBusy.TabIndex = 29
        Me.chkChangeAppointmentStateToBusy.Text = "<bei Genehmigung den Termin auf ""Abwesend"" ändern>"
        Me.chkChangeAppointmentStateToBusy.UseVisualStyleBackColor = True
        '
        'chkCreateAppointmentInPrivateCalendar
        '
        Me.chkCreateAppointmentInPrivateCalendar.AutoSize = True
        Me.chkCreateAppointmentInPrivateCalendar.Location = New System.Drawing.Point(12, 19)
        Me.chkCreateAppointmentInPrivateCalendar.Name = "chkCreateAppointmentInPrivateCalendar"
        Me.chkCreateAppointmentInPrivateCalendar.Size = New System.Drawing.Size(238, 18)
        Me.chkCreateAppointmentInPrivateCalendar.TabIndex = 28
        Me.chkCreateAppointmentInPrivateCalendar.Text = "<Termin in den privaten Kalender eintragen>"
        Me.chkCreateAppointmentInPrivateCalendar.UseVisualStyleBackColor = True
        '
        'grpEinstellungen
        '
        Me.grpEinstellungen.Controls.Add(Me.txtRememberAfterXDays)
        Me.grpEinstellungen.Controls.Add(Me.lblWochentagen)
        Me.grpEinstellungen.Controls.Add(Me.lblErinnerungNach)
        Me.grpEinstellungen.Controls.Add(Me.chkMarkApplicationEmailAsImportant)
        Me.grpEinstellungen.Location = New System.Drawing.Point(12, 111)
        Me.grpEinstellungen.Name = "grpEinstellungen"
        Me.grpEinstellungen.Size = New System.Drawing.Size(367, 73)
        Me.grpEinstellungen.TabIndex = 29
        Me.grpEinstellungen.TabStop = False
        Me.grpEinstellungen.Text = "<Einstellungen>"
        '
        'txtRememberAfterXDays
        '
        Me.txtRememberAfterXDays.Location = New System.Drawing.Point(118, 43)
        Me.txtRememberAfterXDays.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.txtRememberAfterXDays.Name = "txtRememberAfterXDays"
        Me.txtRememberAfterXDays.Size = New System.Drawing.Size(44, 20)
        Me.txtRememberAfterXDays.TabIndex = 21
        Me.txtRememberAfterXDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblWochentagen
        '
        Me.lblWochentagen.Location = New System.Drawing.Point(168, 43)
        Me.lblWochentagen.Name = "lblWochentagen"
        Me.lblWochentagen.Size = New System.Drawing.Size(139, 18)
        Me.lblWochentagen.TabIndex = 20
        Me.lblWochentagen.Text = "<Wochentagen>"
        Me.lblWochentagen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblErinnerungNach
        '
        Me.lblErinnerungNach.Location = New System.Drawing.Point(9, 43)
        Me.lblErinnerungNach.Name = "lblErinnerungNach"
        Me.lblErinnerungNach.Size = New System.Drawing.Size(117, 18)
        Me.lblErinnerungNach.TabIndex = 19
        Me.lblErinnerungNach.Text = "<Erinnerung nach>"
        Me.lblErinnerungNach.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMarkApplicationEmailAsImportant
        '
        Me.chkMarkApplicationEmailAsImportant.AutoSize = True
        Me.chkMarkApplicationEmailAsImportant.Location = New System.Drawing.Point(12, 19)
        Me.chkMarkApplicationEmailAsImportant.Name = "chkMarkApplicationEmailAsImportant"
        Me.chkMarkApplicationEmailAsImportant.Size = New System.Drawing.Size(239, 18)
        Me.chkMarkApplicationEmailAsImportant.TabIndex = 0
        Me.chkMarkApplicationEmailAsImportant.Text = "<Antrag (EMail) als ""Wichtig"" kennzeichnen>"
        Me.chkMarkApplicationEmailAsImportant.UseVisualStyleBackColor = True
        '
        'grpAntragsarten
        '
        Me.grpAntragsarten.Controls.Add(Me.btnAntragsarten_EditFile)
        Me.grpAntragsarten.Controls.Add(Me.btnAntragsarten_FileBrowser)
        Me.grpAntragsarten.Controls.Add(Me.txtKindsOfApplicationFile)
        Me.grpAntragsarten.Location = New System.Drawing.Point(12, 190)
        Me.grpAntragsarten.Name = "grpAntragsarten"
        Me.grpAntragsarten.Size = New System.Drawing.Size(367, 51)
        Me.grpAntragsarten.TabIndex = 31
        Me.grpAntragsarten.TabStop = False
        Me.grpAntragsarten.Text = "<Antragsarten>"
        '
        'btnAntragsarten_EditFile
        '
        Me.btnAntragsarten_EditFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAntragsarten_EditFile.Image = CType(resources.GetObject("btnAntragsarten_EditFile.Image"), System.Drawing.Image)
        Me.btnAntragsarten_EditFile.Location = New System.Drawing.Point(337, 17)
        Me.btnAntragsarten_EditFile.Name = "btnAntragsarten_EditFile"
        Me.btnAntragsarten_EditFile.Size = New System.Drawing.Size(24, 24)
        Me.btnAntragsarten_EditFile.TabIndex = 20
        Me.btnAntragsarten_EditFile.UseVisualStyleBackColor = True
        '
        'btnAntragsarten_FileBrowser
        '
        Me.btnAntragsarten_FileBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAntragsarten_FileBrowser.Image = CType(resources.GetObject("btnAntragsarten_FileBrowser.Image"), System.Drawing.Image)
        Me.btnAntragsarten_FileBrowser.Location = New System.Drawing.Point(313, 17)
        Me.btnAntragsarten_FileBrowser.Name = "btnAntragsarten_FileBrowser"
        Me.btnAntragsarten_FileBrowser.Size = New System.Drawing.Size(24, 24)
        Me.btnAntragsarten_FileBrowser.TabIndex = 19
        Me.btnAntragsarten_FileBrowser.UseVisualStyleBackColor = True
        '
        'txtKindsOfApplicationFile
        '
        Me.txtKindsOfApplicationFile.Location = New System.Drawing.Point(6, 19)
        Me.txtKindsOfApplicationFile.Name = "txtKindsOfApplicationFile"
        Me.txtKindsOfApplicationFile.Size = New System.Drawing.Size(301, 20)
        Me.txtKindsOfApplicationFile.TabIndex = 18
        '
        'grpTextvorlage
        '
        Me.grpTextvorlage.Controls.Add(Me.btnTextvorlageDelete)
        Me.grpTextvorlage.Controls.Add(Me.btnTextvorlageAdd)
        Me.grpTextvorlage.Controls.Add(Me.btnTextvorlageEdit)
        Me.grpTextvorlage.Controls.Add(Me.tabTextvorlage)
        Me.grpTextvorlage.Location = New System.Drawing.Point(441, 12)
        Me.grpTextvorlage.Name = "grpTextvorlage"
        Me.grpTextvorlage.Size = New System.Drawing.Size(367, 322)
        Me.grpTextvorlage.TabIndex = 33
        Me.grpTextvorlage.TabStop = False
        Me.grpTextvorlage.Text = "<Textvorlage>"
        '
        'btnTextvorlageDelete
        '
        Me.btnTextvorlageDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTextvorlageDelete.Image = CType(resources.GetObject("btnTextvorlageDelete.Image"), System.Drawing.Image)
        Me.btnTextvorlageDelete.Location = New System.Drawing.Point(285, 12)
        Me.btnTextvorlageDelete.Name = "btnTextvorlageDelete"
        Me.btnTextvorlageDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnTextvorlageDelete.TabIndex = 41
        Me.btnTextvorlageDelete.UseVisualStyleBackColor = True
        Me.btnTextvorlageDelete.Visible = False
        '
        'btnTextvorlageAdd
        '
        Me.btnTextvorlageAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTextvorlageAdd.Image = CType(resources.GetObject("btnTextvorlageAdd.Image"), System.Drawing.Image)
        Me.btnTextvorlageAdd.Location = New System.Drawing.Point(311, 12)
        Me.btnTextvorlageAdd.Name = "btnTextvorlageAdd"
        Me.btnTextvorlageAdd.Size = New System.Drawing.Size(24, 24)
        Me.btnTextvorlageAdd.TabIndex = 40
        Me.btnTextvorlageAdd.UseVisualStyleBackColor = True
        Me.btnTextvorlageAdd.Visible = False
        '
        'btnTextvorlageEdit
        '
        Me.btnTextvorlageEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTextvorlageEdit.Image = CType(resources.GetObject("btnTextvorlageEdit.Image"), System.Drawing.Image)
        Me.btnTextvorlageEdit.Location = New System.Drawing.Point(337, 12)
        Me.btnTextvorlageEdit.Name = "btnTextvorlageEdit"
        Me.btnTextvorlageEdit.Size = New System.Drawing.Size(24, 24)
        Me.btnTextvorlageEdit.TabIndex = 39
        Me.btnTextvorlageEdit.UseVisualStyleBackColor = True
        Me.btnTextvorlageEdit.Visible = False
        '
        'tabTextvorlage
        '
        Me.tabTextvorlage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTextvorlage.Controls.Add(Me.pagFuerAlle)
        Me.tabTextvorlage.Controls.Add(Me.pagJeAntragsart)
        Me.tabTextvorlage.Location = New System.Drawing.Point(6, 17)
        Me.tabTextvorlage.Name = "tabTextvorlage"
        Me.tabTextvorlage.SelectedIndex = 0
        Me.tabTextvorlage.Size = New System.Drawing.Size(355, 299)
        Me.tabTextvorlage.TabIndex = 42
        '
        'pagFuerAlle
        '
        Me.pagFuerAlle.Controls.Add(Me.txtCommenttextTemplate)
        Me.pagFuerAlle.Location = New System.Drawing.Point(4, 23)
        Me.pagFuerAlle.Name = "pagFuerAlle"
        Me.pagFuerAlle.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFuerAlle.Size = New System.Drawing.Size(347, 272)
        Me.pagFuerAlle.TabIndex = 0
        Me.pagFuerAlle.Text = "<für alle Antragsarten>"
        Me.pagFuerAlle.UseVisualStyleBackColor = True
        '
        'txtCommenttextTemplate
        '
        Me.txtCommenttextTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCommenttextTemplate.Location = New System.Drawing.Point(3, 3)
        Me.txtCommenttextTemplate.Multiline = True
        Me.txtCommenttextTemplate.Name = "txtCommenttextTemplate"
        Me.txtCommenttextTemplate.Size = New System.Drawing.Size(341, 266)
        Me.txtCommenttextTemplate.TabIndex = 0
        '
        'pagJeAntragsart
        '
        Me.pagJeAntragsart.Controls.Add(Me.grdTextTemplate)
        Me.pagJeAntragsart.Location = New System.Drawing.Point(4, 23)
        Me.pagJeAntragsart.Name = "pagJeAntragsart"
        Me.pagJeAntragsart.Padding = New System.Windows.Forms.Padding(3)
        Me.pagJeAntragsart.Size = New System.Drawing.Size(347, 272)
        Me.pagJeAntragsart.TabIndex = 1
        Me.pagJeAntragsart.Text = "<je Antragsart>"
        Me.pagJeAntragsart.UseVisualStyleBackColor = True
        '
        'grdTextTemplate
        '
        Me.grdTextTemplate.AllowUserToAddRows = False
        Me.grdTextTemplate.AllowUserToDeleteRows = False
        Me.grdTextTemplate.AllowUserToResizeColumns = False
        Me.grdTextTemplate.AllowUserToResizeRows = False
        Me.grdTextTemplate.BackgroundColor = System.Drawing.Color.White
        Me.grdTextTemplate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdTextTemplate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTextTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTextTemplate.Location = New System.Drawing.Point(3, 3)
        Me.grdTextTemplate.MultiSelect = False
        Me.grdTextTemplate.Name = "grdTextTemplate"
        Me.grdTextTemplate.ReadOnly = True
        Me.grdTextTemplate.RowHeadersWidth = 30
        Me.grdTextTemplate.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdTextTemplate.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTextTemplate.Size = New System.Drawing.Size(341, 266)
        Me.grdTextTemplate.TabIndex = 2
        '
        'picAktionen
        '
        Me.picAktionen.Image = CType(resources.GetObject("picAktionen.Image"), System.Drawing.Image)
        Me.picAktionen.Location = New System.Drawing.Point(385, 14)
        Me.picAktionen.Name = "picAktionen"
        Me.picAktionen.Size = New System.Drawing.Size(25, 27)
        Me.picAktionen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAktionen.TabIndex = 36
        Me.picAktionen.TabStop = False
        '
        'picTextvorlage
        '
        Me.picTextvorlage.Image = CType(resources.GetObject("picTextvorlage.Image"), System.Drawing.Image)
        Me.picTextvorlage.Location = New System.Drawing.Point(814, 12)
        Me.picTextvorlage.Name = "picTextvorlage"
        Me.picTextvorlage.Size = New System.Drawing.Size(25, 27)
        Me.picTextvorlage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTextvorlage.TabIndex = 37
        Me.picTextvorlage.TabStop = False
        '
        'picAntragsarten
        '
        Me.picAntragsarten.Image = CType(resources.GetObject("picAntragsarten.Image"), System.Drawing.Image)
        Me.picAntragsarten.Location = New System.Drawing.Point(385, 192)
        Me.picAntragsarten.Name = "picAntragsarten"
        Me.picAntragsarten.Size = New System.Drawing.Size(25, 27)
        Me.picAntragsarten.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsarten.TabIndex = 38
        Me.picAntragsarten.TabStop = False
        '
        'picEinstellungen
        '
        Me.picEinstellungen.Image = CType(resources.GetObject("picEinstellungen.Image"), System.Drawing.Image)
        Me.picEinstellungen.Location = New System.Drawing.Point(385, 113)
        Me.picEinstellungen.Name = "picEinstellungen"
        Me.picEinstellungen.Size = New System.Drawing.Size(25, 27)
        Me.picEinstellungen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picEinstellungen.TabIndex = 39
        Me.picEinstellungen.TabStop = False
        '
        'picFeiertage
        '
        Me.picFeiertage.Image = CType(resources.GetObject("picFeiertage.Image"), System.Drawing.Image)
        Me.picFeiertage.Location = New System.Drawing.Point(385, 247)
        Me.picFeiertage.Name = "picFeiertage"
        Me.picFeiertage.Size = New System.Drawing.Size(25, 27)
        Me.picFeiertage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFeiertage.TabIndex = 41
        Me.picFeiertage.TabStop = False
        '
        'grpFeiertage
        '
        Me.grpFeiertage.Controls.Add(Me.chkSundayIsNotWorkDay)
        Me.grpFeiertage.Controls.Add(Me.chkSaturdayIsNotWorkDay)
        Me.grpFeiertage.Controls.Add(Me.btnFeiertage_EditFile)
        Me.grpFeiertage.Controls.Add(Me.btnFeiertage_FileBrowser)
        Me.grpFeiertage.Controls.Add(Me.txtHolidayFile)
        Me.grpFeiertage.Location = New System.Drawing.Point(12, 247)
        Me.grpFeiertage.Name = "grpFeiertage"
        Me.grpFeiertage.Size = New System.Drawing.Size(367, 87)
        Me.grpFeiertage.TabIndex = 40
        Me.grpFeiertage.TabStop = False
        Me.grpFeiertage.Text = "<Feiertage>"
        '
        'chkSundayIsNotWorkDay
        '
        Me.chkSundayIsNotWorkDay.AutoSize = True
        Me.chkSundayIsNotWorkDay.Location = New System.Drawing.Point(6, 62)
        Me.chkSundayIsNotWorkDay.Name = "chkSundayIsNotWorkDay"
        Me.chkSundayIsNotWorkDay.Size = New System.Drawing.Size(167, 18)
        Me.chkSundayIsNotWorkDay.TabIndex = 31
        Me.chkSundayIsNotWorkDay.Text = "<Sonntag ist kein Arbeitstag>"
        Me.chkSundayIsNotWorkDay.UseVisualStyleBackColor = True
        '
        'chkSaturdayIsNotWorkDay
        '
        Me.chkSaturdayIsNotWorkDay.AutoSize = True
        Me.chkSaturdayIsNotWorkDay.Location = New System.Drawing.Point(6, 43)
        Me.chkSaturdayIsNotWorkDay.Name = "chkSaturdayIsNotWorkDay"
        Me.chkSaturdayIsNotWorkDay.Size = New System.Drawing.Size(169, 18)
        Me.chkSaturdayIsNotWorkDay.TabIndex = 30
        Me.chkSaturdayIsNotWorkDay.Text = "<Samstag ist kein Arbeitstag>"
        Me.chkSaturdayIsNotWorkDay.UseVisualStyleBackColor = True
        '
        'btnFeiertage_EditFile
        '
        Me.btnFeiertage_EditFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFeiertage_EditFile.Image = CType(resources.GetObject("btnFeiertage_EditFile.Image"), System.Drawing.Image)
        Me.btnFeiertage_EditFile.Location = New System.Drawing.Point(337, 17)
        Me.btnFeiertage_EditFile.Name = "btnFeiertage_EditFile"
        Me.btnFeiertage_EditFile.Size = New System.Drawing.Size(24, 24)
        Me.btnFeiertage_EditFile.TabIndex = 20
        Me.btnFeiertage_EditFile.UseVisualStyleBackColor = True
        '
        'btnFeiertage_FileBrowser
        '
        Me.btnFeiertage_FileBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFeiertage_FileBrowser.Image = CType(resources.GetObject("btnFeiertage_FileBrowser.Image"), System.Drawing.Image)
        Me.btnFeiertage_FileBrowser.Location = New System.Drawing.Point(313, 17)
        Me.btnFeiertage_FileBrowser.Name = "btnFeiertage_FileBrowser"
        Me.btnFeiertage_FileBrowser.Size = New System.Drawing.Size(24, 24)
        Me.btnFeiertage_FileBrowser.TabIndex = 19
        Me.btnFeiertage_FileBrowser.UseVisualStyleBackColor = True
        '
        'txtHolidayFile
        '
        Me.txtHolidayFile.Location = New System.Drawing.Point(6, 19)
        Me.txtHolidayFile.Name = "txtHolidayFile"
        Me.txtHolidayFile.Size = New System.Drawing.Size(301, 20)
        Me.txtHolidayFile.TabIndex = 18
        '
        'btnSpeichern
        '
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(12, 350)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(827, 43)
        Me.btnSpeichern.TabIndex = 44
        Me.btnSpeichern.Text = "<Konfiguration speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'frmWorkflowAntrag_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(857, 407)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.picFeiertage)
        Me.Controls.Add(Me.grpFeiertage)
        Me.Controls.Add(Me.picEinstellungen)
        Me.Controls.Add(Me.picAntragsarten)
        Me.Controls.Add(Me.picTextvorlage)
        Me.Controls.Add(Me.picAktionen)
        Me.Controls.Add(Me.grpTextvorlage)
        Me.Controls.Add(Me.grpAntragsarten)
        Me.Controls.Add(Me.grpEinstellungen)
        Me.Controls.Add(Me.grpAktionen)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWorkflowAntrag_Config"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "<garnovexWorkflow - Konfiguration>"
        Me.grpAktionen.ResumeLayout(False)
        Me.grpAktionen.PerformLayout()
        Me.grpEinstellungen.ResumeLayout(False)
        Me.grpEinstellungen.PerformLayout()
        CType(Me.txtRememberAfterXDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAntragsarten.ResumeLayout(False)
        Me.grpAntragsarten.PerformLayout()
        Me.grpTextvorlage.ResumeLayout(False)
        Me.tabTextvorlage.ResumeLayout(False)
        Me.pagFuerAlle.ResumeLayout(False)
        Me.pagFuerAlle.PerformLayout()
        Me.pagJeAntragsart.ResumeLayout(False)
        CType(Me.grdTextTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAktionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTextvorlage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAntragsarten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFeiertage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFeiertage.ResumeLayout(False)
        Me.grpFeiertage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpAktionen As System.Windows.Forms.GroupBox
    Friend WithEvents chkRemoveAppointmentFromPrivateCalendar As System.Windows.Forms.CheckBox
    Friend WithEvents chkChangeAppointmentStateToBusy As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateAppointmentInPrivateCalendar As System.Windows.Forms.CheckBox
    Friend WithEvents grpEinstellungen As System.Windows.Forms.GroupBox
    Friend WithEvents chkMarkApplicationEmailAsImportant As System.Windows.Forms.CheckBox
    Friend WithEvents lblErinnerungNach As System.Windows.Forms.Label
    Friend WithEvents lblWochentagen As System.Windows.Forms.Label
    Friend WithEvents grpAntragsarten As System.Windows.Forms.GroupBox
    Friend WithEvents grpTextvorlage As System.Windows.Forms.GroupBox
    Friend WithEvents txtKindsOfApplicationFile As System.Windows.Forms.TextBox
    Friend WithEvents picAktionen As System.Windows.Forms.PictureBox
    Friend WithEvents btnAntragsarten_FileBrowser As System.Windows.Forms.Button
    Friend WithEvents picTextvorlage As System.Windows.Forms.PictureBox
    Friend WithEvents picAntragsarten As System.Windows.Forms.PictureBox
    Friend WithEvents picEinstellungen As System.Windows.Forms.PictureBox
    Friend WithEvents btnAntragsarten_EditFile As System.Windows.Forms.Button
    Friend WithEvents txtRememberAfterXDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents picFeiertage As System.Windows.Forms.PictureBox
    Friend WithEvents grpFeiertage As System.Windows.Forms.GroupBox
    Friend WithEvents btnFeiertage_EditFile As System.Windows.Forms.Button
    Friend WithEvents btnFeiertage_FileBrowser As System.Windows.Forms.Button
    Friend WithEvents txtHolidayFile As System.Windows.Forms.TextBox
    Friend WithEvents chkSundayIsNotWorkDay As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaturdayIsNotWorkDay As System.Windows.Forms.CheckBox
    Friend WithEvents btnTextvorlageDelete As System.Windows.Forms.Button
    Friend WithEvents btnTextvorlageAdd As System.Windows.Forms.Button
    Friend WithEvents btnTextvorlageEdit As System.Windows.Forms.Button
    Friend WithEvents tabTextvorlage As System.Windows.Forms.TabControl
    Friend WithEvents pagFuerAlle As System.Windows.Forms.TabPage
    Friend WithEvents pagJeAntragsart As System.Windows.Forms.TabPage
    Friend WithEvents grdTextTemplate As System.Windows.Forms.DataGridView
    Friend WithEvents txtCommenttextTemplate As System.Windows.Forms.TextBox
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
End Class
