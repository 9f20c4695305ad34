<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkflowEntscheidung_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkflowEntscheidung_Config))
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.grpEinstellungen = New System.Windows.Forms.GroupBox()
        Me.chkNoMoreDeciderOnRefusal = New System.Windows.Forms.CheckBox()
        Me.chkMarkDecisonEmailAsImportant = New System.Windows.Forms.CheckBox()
        Me.grpAntragsarten = New System.Windows.Forms.GroupBox()
        Me.btnAntragsarten_EditFile = New System.Windows.Forms.Button()
        Me.btnAntragsarten_FileBrowser = New System.Windows.Forms.Button()
        Me.txtKindsOfApplicationFile = New System.Windows.Forms.TextBox()
        Me.grpAktionen = New System.Windows.Forms.GroupBox()
        Me.btnEMailDelete = New System.Windows.Forms.Button()
        Me.btnEMailAdd = New System.Windows.Forms.Button()
        Me.btnEMailEdit = New System.Windows.Forms.Button()
        Me.btnApptDelete = New System.Windows.Forms.Button()
        Me.btnApptAdd = New System.Windows.Forms.Button()
        Me.btnApptEdit = New System.Windows.Forms.Button()
        Me.grdEMails = New System.Windows.Forms.DataGridView()
        Me.chkEMailsVersenden = New System.Windows.Forms.CheckBox()
        Me.chkTermineEintragen = New System.Windows.Forms.CheckBox()
        Me.grdTermine = New System.Windows.Forms.DataGridView()
        Me.picAktionen = New System.Windows.Forms.PictureBox()
        Me.picAntragsarten = New System.Windows.Forms.PictureBox()
        Me.picEinstellungen = New System.Windows.Forms.PictureBox()
        Me.objOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.objSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.grpMarkierung = New System.Windows.Forms.GroupBox()
        Me.optNachverfolgung = New System.Windows.Forms.RadioButton()
        Me.optErledigt = New System.Windows.Forms.RadioButton()
        Me.optNichtMarkieren = New System.Windows.Forms.RadioButton()
        Me.picFeiertage = New System.Windows.Forms.PictureBox()
        Me.grpFeiertage = New System.Windows.Forms.GroupBox()
        Me.chkSundayIsNotWorkDay = New System.Windows.Forms.CheckBox()
        Me.chkSaturdayIsNotWorkDay = New System.Windows.Forms.CheckBox()
        Me.btnFeiertage_EditFile = New System.Windows.Forms.Button()
        Me.btnFeiertage_FileBrowser = New System.Windows.Forms.Button()
        Me.txtHolidayFile = New System.Windows.Forms.TextBox()
        Me.grpEinstellungen.SuspendLayout()
        Me.grpAntragsarten.SuspendLayout()
        Me.grpAktionen.SuspendLayout()
        CType(Me.grdEMails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTermine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAktionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAntragsarten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMarkierung.SuspendLayout()
        CType(Me.picFeiertage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFeiertage.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSpeichern
        '
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(12, 591)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(634, 43)
        Me.btnSpeichern.TabIndex = 18
        Me.btnSpeichern.Text = "<Konfiguration speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'grpEinstellungen
        '
        Me.grpEinstellungen.Controls.Add(Me.chkNoMoreDeciderOnRefusal)
        Me.grpEinstellungen.Controls.Add(Me.chkMarkDecisonEmailAsImportant)
        Me.grpEinstellungen.Location = New System.Drawing.Point(12, 12)
        Me.grpEinstellungen.Name = "grpEinstellungen"
        Me.grpEinstellungen.Size = New System.Drawing.Size(348, 86)
        Me.grpEinstellungen.TabIndex = 29
        Me.grpEinstellungen.TabStop = False
        Me.grpEinstellungen.Text = "<Einstellungen>"
        '
        'chkNoMoreDeciderOnRefusal
        '
        Me.chkNoMoreDeciderOnRefusal.AutoSize = True
        Me.chkNoMoreDeciderOnRefusal.Location = New System.Drawing.Point(12, 41)
        Me.chkNoMoreDeciderOnRefusal.Name = "chkNoMoreDeciderOnRefusal"
        Me.chkNoMoreDeciderOnRefusal.Size = New System.Drawing.Size(289, 18)
        Me.chkNoMoreDeciderOnRefusal.TabIndex = 29
        Me.chkNoMoreDeciderOnRefusal.Text = "<Bei Ablehnung keine weiteren Entscheider zulassen>"
        Me.chkNoMoreDeciderOnRefusal.UseVisualStyleBackColor = True
        '
        'chkMarkDecisonEmailAsImportant
        '
        Me.chkMarkDecisonEmailAsImportant.AutoSize = True
        Me.chkMarkDecisonEmailAsImportant.Location = New System.Drawing.Point(12, 19)
        Me.chkMarkDecisonEmailAsImportant.Name = "chkMarkDecisonEmailAsImportant"
        Me.chkMarkDecisonEmailAsImportant.Size = New System.Drawing.Size(271, 18)
        Me.chkMarkDecisonEmailAsImportant.TabIndex = 0
        Me.chkMarkDecisonEmailAsImportant.Text = "<Entscheidung (EMail) als ""Wichtig"" kennzeichnen>"
        Me.chkMarkDecisonEmailAsImportant.UseVisualStyleBackColor = True
        '
        'grpAntragsarten
        '
        Me.grpAntragsarten.Controls.Add(Me.btnAntragsarten_EditFile)
        Me.grpAntragsarten.Controls.Add(Me.btnAntragsarten_FileBrowser)
        Me.grpAntragsarten.Controls.Add(Me.txtKindsOfApplicationFile)
        Me.grpAntragsarten.Location = New System.Drawing.Point(12, 108)
        Me.grpAntragsarten.Name = "grpAntragsarten"
        Me.grpAntragsarten.Size = New System.Drawing.Size(603, 51)
        Me.grpAntragsarten.TabIndex = 31
        Me.grpAntragsarten.TabStop = False
        Me.grpAntragsarten.Text = "<Antragsarten>"
        '
        'btnAntragsarten_EditFile
        '
        Me.btnAntragsarten_EditFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAntragsarten_EditFile.Image = CType(resources.GetObject("btnAntragsarten_EditFile.Image"), System.Drawing.Image)
        Me.btnAntragsarten_EditFile.Location = New System.Drawing.Point(566, 17)
        Me.btnAntragsarten_EditFile.Name = "btnAntragsarten_EditFile"
        Me.btnAntragsarten_EditFile.Size = New System.Drawing.Size(24, 24)
        Me.btnAntragsarten_EditFile.TabIndex = 20
        Me.btnAntragsarten_EditFile.UseVisualStyleBackColor = True
        '
        'btnAntragsarten_FileBrowser
        '
        Me.btnAntragsarten_FileBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAntragsarten_FileBrowser.Image = CType(resources.GetObject("btnAntragsarten_FileBrowser.Image"), System.Drawing.Image)
        Me.btnAntragsarten_FileBrowser.Location = New System.Drawing.Point(540, 17)
        Me.btnAntragsarten_FileBrowser.Name = "btnAntragsarten_FileBrowser"
        Me.btnAntragsarten_FileBrowser.Size = New System.Drawing.Size(24, 24)
        Me.btnAntragsarten_FileBrowser.TabIndex = 19
        Me.btnAntragsarten_FileBrowser.UseVisualStyleBackColor = True
        '
        'txtKindsOfApplicationFile
        '
        Me.txtKindsOfApplicationFile.Location = New System.Drawing.Point(12, 19)
        Me.txtKindsOfApplicationFile.Name = "txtKindsOfApplicationFile"
        Me.txtKindsOfApplicationFile.Size = New System.Drawing.Size(522, 20)
        Me.txtKindsOfApplicationFile.TabIndex = 18
        '
        'grpAktionen
        '
        Me.grpAktionen.Controls.Add(Me.btnEMailDelete)
        Me.grpAktionen.Controls.Add(Me.btnEMailAdd)
        Me.grpAktionen.Controls.Add(Me.btnEMailEdit)
        Me.grpAktionen.Controls.Add(Me.btnApptDelete)
        Me.grpAktionen.Controls.Add(Me.btnApptAdd)
        Me.grpAktionen.Controls.Add(Me.btnApptEdit)
        Me.grpAktionen.Controls.Add(Me.grdEMails)
        Me.grpAktionen.Controls.Add(Me.chkEMailsVersenden)
        Me.grpAktionen.Controls.Add(Me.chkTermineEintragen)
        Me.grpAktionen.Controls.Add(Me.grdTermine)
        Me.grpAktionen.Location = New System.Drawing.Point(12, 266)
        Me.grpAktionen.Name = "grpAktionen"
        Me.grpAktionen.Size = New System.Drawing.Size(603, 309)
        Me.grpAktionen.TabIndex = 33
        Me.grpAktionen.TabStop = False
        Me.grpAktionen.Text = "<Aktionen>"
        '
        'btnEMailDelete
        '
        Me.btnEMailDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEMailDelete.Image = CType(resources.GetObject("btnEMailDelete.Image"), System.Drawing.Image)
        Me.btnEMailDelete.Location = New System.Drawing.Point(514, 157)
        Me.btnEMailDelete.Name = "btnEMailDelete"
        Me.btnEMailDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnEMailDelete.TabIndex = 38
        Me.btnEMailDelete.UseVisualStyleBackColor = True
        '
        'btnEMailAdd
        '
        Me.btnEMailAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEMailAdd.Image = CType(resources.GetObject("btnEMailAdd.Image"), System.Drawing.Image)
        Me.btnEMailAdd.Location = New System.Drawing.Point(540, 157)
        Me.btnEMailAdd.Name = "btnEMailAdd"
        Me.btnEMailAdd.Size = New System.Drawing.Size(24, 24)
        Me.btnEMailAdd.TabIndex = 37
        Me.btnEMailAdd.UseVisualStyleBackColor = True
        '
        'btnEMailEdit
        '
        Me.btnEMailEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEMailEdit.Image = CType(resources.GetObject("btnEMailEdit.Image"), System.Drawing.Image)
        Me.btnEMailEdit.Location = New System.Drawing.Point(566, 157)
        Me.btnEMailEdit.Name = "btnEMailEdit"
        Me.btnEMailEdit.Size = New System.Drawing.Size(24, 24)
        Me.btnEMailEdit.TabIndex = 36
        Me.btnEMailEdit.UseVisualStyleBackColor = True
        '
        'btnApptDelete
        '
        Me.btnApptDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApptDelete.Image = CType(resources.GetObject("btnApptDelete.Image"), System.Drawing.Image)
        Me.btnApptDelete.Location = New System.Drawing.Point(514, 13)
        Me.btnApptDelete.Name = "btnApptDelete"
        Me.btnApptDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnApptDelete.TabIndex = 35
        Me.btnApptDelete.UseVisualStyleBackColor = True
        '
        'btnApptAdd
        '
        Me.btnApptAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApptAdd.Image = CType(resources.GetObject("btnApptAdd.Image"), System.Drawing.Image)
        Me.btnApptAdd.Location = New System.Drawing.Point(540, 13)
        Me.btnApptAdd.Name = "btnApptAdd"
        Me.btnApptAdd.Size = New System.Drawing.Size(24, 24)
        Me.btnApptAdd.TabIndex = 34
        Me.btnApptAdd.UseVisualStyleBackColor = True
        '
        'btnApptEdit
        '
        Me.btnApptEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApptEdit.Image = CType(resources.GetObject("btnApptEdit.Image"), System.Drawing.Image)
        Me.btnApptEdit.Location = New System.Drawing.Point(566, 13)
        Me.btnApptEdit.Name = "btnApptEdit"
        Me.btnApptEdit.Size = New System.Drawing.Size(24, 24)
        Me.btnApptEdit.TabIndex = 33
        Me.btnApptEdit.UseVisualStyleBackColor = True
        '
        'grdEMails
        '
        Me.grdEMails.AllowUserToAddRows = False
        Me.grdEMails.AllowUserToDeleteRows = False
        Me.grdEMails.AllowUserToResizeColumns = False
        Me.grdEMails.AllowUserToResizeRows = False
        Me.grdEMails.BackgroundColor = System.Drawing.Color.White
        Me.grdEMails.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdEMails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdEMails.Location = New System.Drawing.Point(12, 183)
        Me.grdEMails.MultiSelect = False
        Me.grdEMails.Name = "grdEMails"
        Me.grdEMails.ReadOnly = True
        Me.grdEMails.RowHeadersWidth = 30
        Me.grdEMails.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdEMails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdEMails.Size = New System.Drawing.Size(578, 112)
        Me.grdEMails.TabIndex = 32
        '
        'chkEMailsVersenden
        '
        Me.chkEMailsVersenden.AutoSize = True
        Me.chkEMailsVersenden.Location = New System.Drawing.Point(12, 163)
        Me.chkEMailsVersenden.Name = "chkEMailsVersenden"
        Me.chkEMailsVersenden.Size = New System.Drawing.Size(226, 18)
        Me.chkEMailsVersenden.TabIndex = 31
        Me.chkEMailsVersenden.Text = "<bei Genehmigung eine EMail versenden>"
        Me.chkEMailsVersenden.UseVisualStyleBackColor = True
        '
        'chkTermineEintragen
        '
        Me.chkTermineEintragen.AutoSize = True
        Me.chkTermineEintragen.Location = New System.Drawing.Point(12, 19)
        Me.chkTermineEintragen.Name = "chkTermineEintragen"
        Me.chkTermineEintragen.Size = New System.Drawing.Size(292, 18)
        Me.chkTermineEintragen.TabIndex = 30
        Me.chkTermineEintragen.Text = "<bei Genehmigung einen Termin im Kalender eintragen>"
        Me.chkTermineEintragen.UseVisualStyleBackColor = True
        '
        'grdTermine
        '
        Me.grdTermine.AllowUserToAddRows = False
        Me.grdTermine.AllowUserToDeleteRows = False
        Me.grdTermine.AllowUserToResizeColumns = False
        Me.grdTermine.AllowUserToResizeRows = False
        Me.grdTermine.BackgroundColor = System.Drawing.Color.White
        Me.grdTermine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdTermine.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTermine.Location = New System.Drawing.Point(12, 39)
        Me.grdTermine.MultiSelect = False
        Me.grdTermine.Name = "grdTermine"
        Me.grdTermine.ReadOnly = True
        Me.grdTermine.RowHeadersWidth = 30
        Me.grdTermine.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdTermine.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTermine.Size = New System.Drawing.Size(578, 112)
        Me.grdTermine.TabIndex = 0
        '
        'picAktionen
        '
        Me.picAktionen.Image = CType(resources.GetObject("picAktionen.Image"), System.Drawing.Image)
        Me.picAktionen.Location = New System.Drawing.Point(621, 266)
        Me.picAktionen.Name = "picAktionen"
        Me.picAktionen.Size = New System.Drawing.Size(25, 27)
        Me.picAktionen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAktionen.TabIndex = 37
        Me.picAktionen.TabStop = False
        '
        'picAntragsarten
        '
        Me.picAntragsarten.Image = CType(resources.GetObject("picAntragsarten.Image"), System.Drawing.Image)
        Me.picAntragsarten.Location = New System.Drawing.Point(621, 108)
        Me.picAntragsarten.Name = "picAntragsarten"
        Me.picAntragsarten.Size = New System.Drawing.Size(25, 27)
        Me.picAntragsarten.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAntragsarten.TabIndex = 38
        Me.picAntragsarten.TabStop = False
        '
        'picEinstellungen
        '
        Me.picEinstellungen.Image = CType(resources.GetObject("picEinstellungen.Image"), System.Drawing.Image)
        Me.picEinstellungen.Location = New System.Drawing.Point(621, 12)
        Me.picEinstellungen.Name = "picEinstellungen"
        Me.picEinstellungen.Size = New System.Drawing.Size(25, 27)
        Me.picEinstellungen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picEinstellungen.TabIndex = 39
        Me.picEinstellungen.TabStop = False
        '
        'objOpenFileDialog
        '
        Me.objOpenFileDialog.DefaultExt = "txt"
        Me.objOpenFileDialog.Filter = "KindsOfApplicationFile|*.txt"
        '
        'objSaveFileDialog
        '
        Me.objSaveFileDialog.DefaultExt = "txt"
        Me.objSaveFileDialog.Filter = "KindsOfApplicationFile|*.txt"
        '
        'grpMarkierung
        '
        Me.grpMarkierung.Controls.Add(Me.optNachverfolgung)
        Me.grpMarkierung.Controls.Add(Me.optErledigt)
        Me.grpMarkierung.Controls.Add(Me.optNichtMarkieren)
        Me.grpMarkierung.Location = New System.Drawing.Point(371, 12)
        Me.grpMarkierung.Name = "grpMarkierung"
        Me.grpMarkierung.Size = New System.Drawing.Size(244, 86)
        Me.grpMarkierung.TabIndex = 40
        Me.grpMarkierung.TabStop = False
        Me.grpMarkierung.Text = "<Markierung der entschiedenen Anträge>"
        '
        'optNachverfolgung
        '
        Me.optNachverfolgung.AutoSize = True
        Me.optNachverfolgung.Location = New System.Drawing.Point(10, 59)
        Me.optNachverfolgung.Name = "optNachverfolgung"
        Me.optNachverfolgung.Size = New System.Drawing.Size(181, 18)
        Me.optNachverfolgung.TabIndex = 36
        Me.optNachverfolgung.Text = "<für Nachverfolgung markieren>"
        Me.optNachverfolgung.UseVisualStyleBackColor = True
        '
        'optErledigt
        '
        Me.optErledigt.AutoSize = True
        Me.optErledigt.Checked = True
        Me.optErledigt.Cursor = System.Windows.Forms.Cursors.Default
        Me.optErledigt.Location = New System.Drawing.Point(10, 39)
        Me.optErledigt.Name = "optErledigt"
        Me.optErledigt.Size = New System.Drawing.Size(139, 18)
        Me.optErledigt.TabIndex = 35
        Me.optErledigt.TabStop = True
        Me.optErledigt.Text = "<als erledigt markieren>"
        Me.optErledigt.UseVisualStyleBackColor = True
        '
        'optNichtMarkieren
        '
        Me.optNichtMarkieren.AutoSize = True
        Me.optNichtMarkieren.Location = New System.Drawing.Point(10, 19)
        Me.optNichtMarkieren.Name = "optNichtMarkieren"
        Me.optNichtMarkieren.Size = New System.Drawing.Size(110, 18)
        Me.optNichtMarkieren.TabIndex = 34
        Me.optNichtMarkieren.Text = "<nicht markieren>"
        Me.optNichtMarkieren.UseVisualStyleBackColor = True
        '
        'picFeiertage
        '
        Me.picFeiertage.Image = CType(resources.GetObject("picFeiertage.Image"), System.Drawing.Image)
        Me.picFeiertage.Location = New System.Drawing.Point(621, 169)
        Me.picFeiertage.Name = "picFeiertage"
        Me.picFeiertage.Size = New System.Drawing.Size(25, 27)
        Me.picFeiertage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFeiertage.TabIndex = 43
        Me.picFeiertage.TabStop = False
        '
        'grpFeiertage
        '
        Me.grpFeiertage.Controls.Add(Me.chkSundayIsNotWorkDay)
        Me.grpFeiertage.Controls.Add(Me.chkSaturdayIsNotWorkDay)
        Me.grpFeiertage.Controls.Add(Me.btnFeiertage_EditFile)
        Me.grpFeiertage.Controls.Add(Me.btnFeiertage_FileBrowser)
        Me.grpFeiertage.Controls.Add(Me.txtHolidayFile)
        Me.grpFeiertage.Location = New System.Drawing.Point(12, 169)
        Me.grpFeiertage.Name = "grpFeiertage"
        Me.grpFeiertage.Size = New System.Drawing.Size(603, 87)
        Me.grpFeiertage.TabIndex = 42
        Me.grpFeiertage.TabStop = False
        Me.grpFeiertage.Text = "<Feiertage>"
        '
        'chkSundayIsNotWorkDay
        '
        Me.chkSundayIsNotWorkDay.AutoSize = True
        Me.chkSundayIsNotWorkDay.Location = New System.Drawing.Point(12, 63)
        Me.chkSundayIsNotWorkDay.Name = "chkSundayIsNotWorkDay"
        Me.chkSundayIsNotWorkDay.Size = New System.Drawing.Size(167, 18)
        Me.chkSundayIsNotWorkDay.TabIndex = 31
        Me.chkSundayIsNotWorkDay.Text = "<Sonntag ist kein Arbeitstag>"
        Me.chkSundayIsNotWorkDay.UseVisualStyleBackColor = True
        '
        'chkSaturdayIsNotWorkDay
        '
        Me.chkSaturdayIsNotWorkDay.AutoSize = True
        Me.chkSaturdayIsNotWorkDay.Location = New System.Drawing.Point(12, 43)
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
        Me.btnFeiertage_EditFile.Location = New System.Drawing.Point(566, 17)
        Me.btnFeiertage_EditFile.Name = "btnFeiertage_EditFile"
        Me.btnFeiertage_EditFile.Size = New System.Drawing.Size(24, 24)
        Me.btnFeiertage_EditFile.TabIndex = 20
        Me.btnFeiertage_EditFile.UseVisualStyleBackColor = True
        '
        'btnFeiertage_FileBrowser
        '
        Me.btnFeiertage_FileBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFeiertage_FileBrowser.Image = CType(resources.GetObject("btnFeiertage_FileBrowser.Image"), System.Drawing.Image)
        Me.btnFeiertage_FileBrowser.Location = New System.Drawing.Point(542, 17)
        Me.btnFeiertage_FileBrowser.Name = "btnFeiertage_FileBrowser"
        Me.btnFeiertage_FileBrowser.Size = New System.Drawing.Size(24, 24)
        Me.btnFeiertage_FileBrowser.TabIndex = 19
        Me.btnFeiertage_FileBrowser.UseVisualStyleBackColor = True
        '
        'txtHolidayFile
        '
        Me.txtHolidayFile.Location = New System.Drawing.Point(12, 19)
        Me.txtHolidayFile.Name = "txtHolidayFile"
        Me.txtHolidayFile.Size = New System.Drawing.Size(522, 20)
        Me.txtHolidayFile.TabIndex = 18
        '
        'frmWorkflowEntscheidung_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(660, 647)
        Me.Controls.Add(Me.picFeiertage)
        Me.Controls.Add(Me.grpFeiertage)
        Me.Controls.Add(Me.grpMarkierung)
        Me.Controls.Add(Me.picEinstellungen)
        Me.Controls.Add(Me.picAntragsarten)
        Me.Controls.Add(Me.picAktionen)
        Me.Controls.Add(Me.grpAktionen)
        Me.Controls.Add(Me.grpAntragsarten)
        Me.Controls.Add(Me.grpEinstellungen)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWorkflowEntscheidung_Config"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "<garnovexWorkflow - Konfiguration>"
        Me.grpEinstellungen.ResumeLayout(False)
        Me.grpEinstellungen.PerformLayout()
        Me.grpAntragsarten.ResumeLayout(False)
        Me.grpAntragsarten.PerformLayout()
        Me.grpAktionen.ResumeLayout(False)
        Me.grpAktionen.PerformLayout()
        CType(Me.grdEMails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTermine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAktionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAntragsarten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMarkierung.ResumeLayout(False)
        Me.grpMarkierung.PerformLayout()
        CType(Me.picFeiertage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFeiertage.ResumeLayout(False)
        Me.grpFeiertage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents grpEinstellungen As System.Windows.Forms.GroupBox
    Friend WithEvents chkMarkDecisonEmailAsImportant As System.Windows.Forms.CheckBox
    Friend WithEvents grpAntragsarten As System.Windows.Forms.GroupBox
    Friend WithEvents grpAktionen As System.Windows.Forms.GroupBox
    Friend WithEvents txtKindsOfApplicationFile As System.Windows.Forms.TextBox
    Friend WithEvents btnAntragsarten_FileBrowser As System.Windows.Forms.Button
    Friend WithEvents picAktionen As System.Windows.Forms.PictureBox
    Friend WithEvents picAntragsarten As System.Windows.Forms.PictureBox
    Friend WithEvents picEinstellungen As System.Windows.Forms.PictureBox
    Friend WithEvents btnAntragsarten_EditFile As System.Windows.Forms.Button
    Friend WithEvents objOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents objSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkNoMoreDeciderOnRefusal As System.Windows.Forms.CheckBox
    Friend WithEvents chkTermineEintragen As System.Windows.Forms.CheckBox
    Friend WithEvents grdTermine As System.Windows.Forms.DataGridView
    Friend WithEvents grpMarkierung As System.Windows.Forms.GroupBox
    Friend WithEvents optNachverfolgung As System.Windows.Forms.RadioButton
    Friend WithEvents optErledigt As System.Windows.Forms.RadioButton
    Friend WithEvents optNichtMarkieren As System.Windows.Forms.RadioButton
    Friend WithEvents grdEMails As System.Windows.Forms.DataGridView
    Friend WithEvents chkEMailsVersenden As System.Windows.Forms.CheckBox
    Friend WithEvents btnApptDelete As System.Windows.Forms.Button
    Friend WithEvents btnApptAdd As System.Windows.Forms.Button
    Friend WithEvents btnApptEdit As System.Windows.Forms.Button
    Friend WithEvents btnEMailDelete As System.Windows.Forms.Button
    Friend WithEvents btnEMailAdd As System.Windows.Forms.Button
    Friend WithEvents btnEMailEdit As System.Windows.Forms.Button
    Friend WithEvents picFeiertage As System.Windows.Forms.PictureBox
    Friend WithEvents grpFeiertage As System.Windows.Forms.GroupBox
    Friend WithEvents chkSundayIsNotWorkDay As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaturdayIsNotWorkDay As System.Windows.Forms.CheckBox
    Friend WithEvents btnFeiertage_EditFile As System.Windows.Forms.Button
    Friend WithEvents btnFeiertage_FileBrowser As System.Windows.Forms.Button
    Friend WithEvents txtHolidayFile As System.Windows.Forms.TextBox
End Class
