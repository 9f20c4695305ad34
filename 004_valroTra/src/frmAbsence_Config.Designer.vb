<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbsence_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbsence_Config))
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.tabConfig = New System.Windows.Forms.TabControl()
        Me.pagGeneral = New System.Windows.Forms.TabPage()
        Me.picDataStorage = New System.Windows.Forms.PictureBox()
        Me.grpDataStorage = New System.Windows.Forms.GroupBox()
        Me.txtConnectionString = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.lblConnectionString = New System.Windows.Forms.Label()
        Me.optSQL = New System.Windows.Forms.RadioButton()
        Me.optOL = New System.Windows.Forms.RadioButton()
        Me.picFeiertage = New System.Windows.Forms.PictureBox()
        Me.grpFeiertage = New System.Windows.Forms.GroupBox()
        Me.chkSundayIsNotWorkDay = New System.Windows.Forms.CheckBox()
        Me.chkSaturdayIsNotWorkDay = New System.Windows.Forms.CheckBox()
        Me.btnFeiertage_EditFile = New System.Windows.Forms.Button()
        Me.btnFeiertage_FileBrowser = New System.Windows.Forms.Button()
        Me.txtHolidayFile = New System.Windows.Forms.TextBox()
        Me.picAnzeigeEinstellungen = New System.Windows.Forms.PictureBox()
        Me.grpAnzeigeEinstellungen = New System.Windows.Forms.GroupBox()
        Me.chkCalcUntilEndOfYear = New System.Windows.Forms.CheckBox()
        Me.btnSpeicherPfad = New System.Windows.Forms.Button()
        Me.txtSpeicherpfad = New System.Windows.Forms.TextBox()
        Me.lblSpeicherPfad = New System.Windows.Forms.Label()
        Me.lblDaysToScroll = New System.Windows.Forms.Label()
        Me.udDaysToScroll = New System.Windows.Forms.NumericUpDown()
        Me.chkShowAndProcessGarnovexWorkflowAppointments = New System.Windows.Forms.CheckBox()
        Me.lblOnStartViewDaysBeforeToday = New System.Windows.Forms.Label()
        Me.udOnStartViewDaysBeforeToday = New System.Windows.Forms.NumericUpDown()
        Me.lblOnStartViewPersons = New System.Windows.Forms.Label()
        Me.udOnStartViewPersons = New System.Windows.Forms.NumericUpDown()
        Me.pagPersonnel = New System.Windows.Forms.TabPage()
        Me.picPersonal = New System.Windows.Forms.PictureBox()
        Me.grpPersonal = New System.Windows.Forms.GroupBox()
        Me.btnPersDelete = New System.Windows.Forms.Button()
        Me.btnPersAdd = New System.Windows.Forms.Button()
        Me.btnPersEdit = New System.Windows.Forms.Button()
        Me.grdPersonal = New System.Windows.Forms.DataGridView()
        Me.colPerson = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPersNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAbteilung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pagAbsence = New System.Windows.Forms.TabPage()
        Me.picAbwesenheitenDefinition = New System.Windows.Forms.PictureBox()
        Me.grpAbwesenheitenDefinition = New System.Windows.Forms.GroupBox()
        Me.btnAbsenceRefresh = New System.Windows.Forms.Button()
        Me.btnAbsenceEdit = New System.Windows.Forms.Button()
        Me.grdAbwesenheitenDefinition = New System.Windows.Forms.DataGridView()
        Me.colColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAbwesenheit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKalender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUrlaubsberechnung = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.picAbwesenheitenDatei = New System.Windows.Forms.PictureBox()
        Me.grpAbwesenheitenDatei = New System.Windows.Forms.GroupBox()
        Me.chkUseGarnovexWorkflowFile = New System.Windows.Forms.CheckBox()
        Me.btnAbwesenheiten_EditFile = New System.Windows.Forms.Button()
        Me.btnAbwesenheiten_FileBrowser = New System.Windows.Forms.Button()
        Me.txtKindsOfAbsenceFile = New System.Windows.Forms.TextBox()
        Me.objOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.objSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.objFolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.tabConfig.SuspendLayout()
        Me.pagGeneral.SuspendLayout()
        CType(Me.picDataStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataStorage.SuspendLayout()
        CType(Me.picFeiertage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFeiertage.SuspendLayout()
        CType(Me.picAnzeigeEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAnzeigeEinstellungen.SuspendLayout()
        CType(Me.udDaysToScroll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udOnStartViewDaysBeforeToday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udOnStartViewPersons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagPersonnel.SuspendLayout()
        CType(Me.picPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPersonal.SuspendLayout()
        CType(Me.grdPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagAbsence.SuspendLayout()
        CType(Me.picAbwesenheitenDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAbwesenheitenDefinition.SuspendLayout()
        CType(Me.grdAbwesenheitenDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAbwesenheitenDatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAbwesenheitenDatei.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(511, 471)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(221, 43)
        Me.btnSpeichern.TabIndex = 18
        Me.btnSpeichern.Text = "<Konfiguration speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'tabConfig
        '
        Me.tabConfig.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabConfig.Controls.Add(Me.pagGeneral)
        Me.tabConfig.Controls.Add(Me.pagPersonnel)
        Me.tabConfig.Controls.Add(Me.pagAbsence)
        Me.tabConfig.HotTrack = True
        Me.tabConfig.ItemSize = New System.Drawing.Size(160, 20)
        Me.tabConfig.Location = New System.Drawing.Point(12, 12)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.SelectedIndex = 0
        Me.tabConfig.Size = New System.Drawing.Size(720, 445)
        Me.tabConfig.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabConfig.TabIndex = 25
        '
        'pagGeneral
        '
        Me.pagGeneral.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pagGeneral.Controls.Add(Me.picDataStorage)
        Me.pagGeneral.Controls.Add(Me.grpDataStorage)
        Me.pagGeneral.Controls.Add(Me.picFeiertage)
        Me.pagGeneral.Controls.Add(Me.grpFeiertage)
        Me.pagGeneral.Controls.Add(Me.picAnzeigeEinstellungen)
        Me.pagGeneral.Controls.Add(Me.grpAnzeigeEinstellungen)
        Me.pagGeneral.Location = New System.Drawing.Point(4, 24)
        Me.pagGeneral.Name = "pagGeneral"
        Me.pagGeneral.Size = New System.Drawing.Size(712, 417)
        Me.pagGeneral.TabIndex = 2
        Me.pagGeneral.Text = "<Allgemeines>"
        '
        'picDataStorage
        '
        Me.picDataStorage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picDataStorage.Image = CType(resources.GetObject("picDataStorage.Image"), System.Drawing.Image)
        Me.picDataStorage.Location = New System.Drawing.Point(682, 8)
        Me.picDataStorage.Name = "picDataStorage"
        Me.picDataStorage.Size = New System.Drawing.Size(25, 25)
        Me.picDataStorage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picDataStorage.TabIndex = 45
        Me.picDataStorage.TabStop = False
        '
        'grpDataStorage
        '
        Me.grpDataStorage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDataStorage.Controls.Add(Me.txtConnectionString)
        Me.grpDataStorage.Controls.Add(Me.btnTest)
        Me.grpDataStorage.Controls.Add(Me.lblConnectionString)
        Me.grpDataStorage.Controls.Add(Me.optSQL)
        Me.grpDataStorage.Controls.Add(Me.optOL)
        Me.grpDataStorage.Location = New System.Drawing.Point(7, 8)
        Me.grpDataStorage.Name = "grpDataStorage"
        Me.grpDataStorage.Size = New System.Drawing.Size(669, 115)
        Me.grpDataStorage.TabIndex = 44
        Me.grpDataStorage.TabStop = False
        Me.grpDataStorage.Text = "<Datenspeicher>"
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionString.Location = New System.Drawing.Point(36, 82)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(524, 20)
        Me.txtConnectionString.TabIndex = 2
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.Location = New System.Drawing.Point(566, 79)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(90, 24)
        Me.btnTest.TabIndex = 4
        Me.btnTest.Text = "<Test>"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'lblConnectionString
        '
        Me.lblConnectionString.AutoSize = True
        Me.lblConnectionString.Location = New System.Drawing.Point(33, 66)
        Me.lblConnectionString.Name = "lblConnectionString"
        Me.lblConnectionString.Size = New System.Drawing.Size(101, 14)
        Me.lblConnectionString.TabIndex = 3
        Me.lblConnectionString.Text = "<ConnectionString>"
        '
        'optSQL
        '
        Me.optSQL.AutoSize = True
        Me.optSQL.Location = New System.Drawing.Point(16, 42)
        Me.optSQL.Name = "optSQL"
        Me.optSQL.Size = New System.Drawing.Size(111, 17)
        Me.optSQL.TabIndex = 1
        Me.optSQL.TabStop = True
        Me.optSQL.Text = "<MS-SQL Server>"
        Me.optSQL.UseVisualStyleBackColor = True
        '
        'optOL
        '
        Me.optOL.AutoSize = True
        Me.optOL.Location = New System.Drawing.Point(16, 19)
        Me.optOL.Name = "optOL"
        Me.optOL.Size = New System.Drawing.Size(497, 17)
        Me.optOL.TabIndex = 0
        Me.optOL.TabStop = True
        Me.optOL.Text = "<Outlook-Kalender (nicht geeignet für große Datenmengen, empfohlen zur Evaluierun" & _
            "g des AddIns)>"
        Me.optOL.UseVisualStyleBackColor = True
        '
        'picFeiertage
        '
        Me.picFeiertage.Image = CType(resources.GetObject("picFeiertage.Image"), System.Drawing.Image)
        Me.picFeiertage.Location = New System.Drawing.Point(681, 327)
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
        Me.grpFeiertage.Location = New System.Drawing.Point(7, 327)
        Me.grpFeiertage.Name = "grpFeiertage"
        Me.grpFeiertage.Size = New System.Drawing.Size(668, 87)
        Me.grpFeiertage.TabIndex = 42
        Me.grpFeiertage.TabStop = False
        Me.grpFeiertage.Text = "<Feiertage>"
        '
        'chkSundayIsNotWorkDay
        '
        Me.chkSundayIsNotWorkDay.AutoSize = True
        Me.chkSundayIsNotWorkDay.Location = New System.Drawing.Point(6, 62)
        Me.chkSundayIsNotWorkDay.Name = "chkSundayIsNotWorkDay"
        Me.chkSundayIsNotWorkDay.Size = New System.Drawing.Size(164, 17)
        Me.chkSundayIsNotWorkDay.TabIndex = 31
        Me.chkSundayIsNotWorkDay.Text = "<Sonntag ist kein Arbeitstag>"
        Me.chkSundayIsNotWorkDay.UseVisualStyleBackColor = True
        '
        'chkSaturdayIsNotWorkDay
        '
        Me.chkSaturdayIsNotWorkDay.AutoSize = True
        Me.chkSaturdayIsNotWorkDay.Location = New System.Drawing.Point(6, 43)
        Me.chkSaturdayIsNotWorkDay.Name = "chkSaturdayIsNotWorkDay"
        Me.chkSaturdayIsNotWorkDay.Size = New System.Drawing.Size(165, 17)
        Me.chkSaturdayIsNotWorkDay.TabIndex = 30
        Me.chkSaturdayIsNotWorkDay.Text = "<Samstag ist kein Arbeitstag>"
        Me.chkSaturdayIsNotWorkDay.UseVisualStyleBackColor = True
        '
        'btnFeiertage_EditFile
        '
        Me.btnFeiertage_EditFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFeiertage_EditFile.Image = CType(resources.GetObject("btnFeiertage_EditFile.Image"), System.Drawing.Image)
        Me.btnFeiertage_EditFile.Location = New System.Drawing.Point(638, 17)
        Me.btnFeiertage_EditFile.Name = "btnFeiertage_EditFile"
        Me.btnFeiertage_EditFile.Size = New System.Drawing.Size(24, 24)
        Me.btnFeiertage_EditFile.TabIndex = 20
        Me.btnFeiertage_EditFile.UseVisualStyleBackColor = True
        '
        'btnFeiertage_FileBrowser
        '
        Me.btnFeiertage_FileBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFeiertage_FileBrowser.Image = CType(resources.GetObject("btnFeiertage_FileBrowser.Image"), System.Drawing.Image)
        Me.btnFeiertage_FileBrowser.Location = New System.Drawing.Point(614, 17)
        Me.btnFeiertage_FileBrowser.Name = "btnFeiertage_FileBrowser"
        Me.btnFeiertage_FileBrowser.Size = New System.Drawing.Size(24, 24)
        Me.btnFeiertage_FileBrowser.TabIndex = 19
        Me.btnFeiertage_FileBrowser.UseVisualStyleBackColor = True
        '
        'txtHolidayFile
        '
        Me.txtHolidayFile.Location = New System.Drawing.Point(6, 19)
        Me.txtHolidayFile.Name = "txtHolidayFile"
        Me.txtHolidayFile.ReadOnly = True
        Me.txtHolidayFile.Size = New System.Drawing.Size(602, 20)
        Me.txtHolidayFile.TabIndex = 18
        '
        'picAnzeigeEinstellungen
        '
        Me.picAnzeigeEinstellungen.Image = CType(resources.GetObject("picAnzeigeEinstellungen.Image"), System.Drawing.Image)
        Me.picAnzeigeEinstellungen.Location = New System.Drawing.Point(681, 133)
        Me.picAnzeigeEinstellungen.Name = "picAnzeigeEinstellungen"
        Me.picAnzeigeEinstellungen.Size = New System.Drawing.Size(25, 25)
        Me.picAnzeigeEinstellungen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAnzeigeEinstellungen.TabIndex = 34
        Me.picAnzeigeEinstellungen.TabStop = False
        '
        'grpAnzeigeEinstellungen
        '
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.chkCalcUntilEndOfYear)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.btnSpeicherPfad)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.txtSpeicherpfad)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.lblSpeicherPfad)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.lblDaysToScroll)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.udDaysToScroll)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.chkShowAndProcessGarnovexWorkflowAppointments)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.lblOnStartViewDaysBeforeToday)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.udOnStartViewDaysBeforeToday)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.lblOnStartViewPersons)
        Me.grpAnzeigeEinstellungen.Controls.Add(Me.udOnStartViewPersons)
        Me.grpAnzeigeEinstellungen.Location = New System.Drawing.Point(7, 133)
        Me.grpAnzeigeEinstellungen.Name = "grpAnzeigeEinstellungen"
        Me.grpAnzeigeEinstellungen.Size = New System.Drawing.Size(668, 184)
        Me.grpAnzeigeEinstellungen.TabIndex = 3
        Me.grpAnzeigeEinstellungen.TabStop = False
        Me.grpAnzeigeEinstellungen.Text = "<Anzeige-Einstellungen>"
        '
        'chkCalcUntilEndOfYear
        '
        Me.chkCalcUntilEndOfYear.AutoSize = True
        Me.chkCalcUntilEndOfYear.Location = New System.Drawing.Point(11, 97)
        Me.chkCalcUntilEndOfYear.Name = "chkCalcUntilEndOfYear"
        Me.chkCalcUntilEndOfYear.Size = New System.Drawing.Size(206, 17)
        Me.chkCalcUntilEndOfYear.TabIndex = 22
        Me.chkCalcUntilEndOfYear.Text = "<Statistikberechnung bis Jahresende>"
        Me.chkCalcUntilEndOfYear.UseVisualStyleBackColor = True
        '
        'btnSpeicherPfad
        '
        Me.btnSpeicherPfad.Image = CType(resources.GetObject("btnSpeicherPfad.Image"), System.Drawing.Image)
        Me.btnSpeicherPfad.Location = New System.Drawing.Point(638, 151)
        Me.btnSpeicherPfad.Name = "btnSpeicherPfad"
        Me.btnSpeicherPfad.Size = New System.Drawing.Size(24, 24)
        Me.btnSpeicherPfad.TabIndex = 21
        Me.btnSpeicherPfad.UseVisualStyleBackColor = True
        '
        'txtSpeicherpfad
        '
        Me.txtSpeicherpfad.Location = New System.Drawing.Point(11, 153)
        Me.txtSpeicherpfad.Name = "txtSpeicherpfad"
        Me.txtSpeicherpfad.ReadOnly = True
        Me.txtSpeicherpfad.Size = New System.Drawing.Size(621, 20)
        Me.txtSpeicherpfad.TabIndex = 11
        '
        'lblSpeicherPfad
        '
        Me.lblSpeicherPfad.AutoSize = True
        Me.lblSpeicherPfad.Location = New System.Drawing.Point(8, 138)
        Me.lblSpeicherPfad.Name = "lblSpeicherPfad"
        Me.lblSpeicherPfad.Size = New System.Drawing.Size(388, 14)
        Me.lblSpeicherPfad.TabIndex = 10
        Me.lblSpeicherPfad.Text = "<Verzeichnis-Pfad für die Speicherung der Jahres- und Zwischenabschlüsse>"
        '
        'lblDaysToScroll
        '
        Me.lblDaysToScroll.AutoSize = True
        Me.lblDaysToScroll.Location = New System.Drawing.Point(61, 73)
        Me.lblDaysToScroll.Name = "lblDaysToScroll"
        Me.lblDaysToScroll.Size = New System.Drawing.Size(352, 14)
        Me.lblDaysToScroll.TabIndex = 9
        Me.lblDaysToScroll.Text = "<Tages-Intervall beim vor- bzw. zurückschalten des Anzeigebereiches>"
        '
        'udDaysToScroll
        '
        Me.udDaysToScroll.Location = New System.Drawing.Point(11, 71)
        Me.udDaysToScroll.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.udDaysToScroll.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udDaysToScroll.Name = "udDaysToScroll"
        Me.udDaysToScroll.Size = New System.Drawing.Size(44, 20)
        Me.udDaysToScroll.TabIndex = 8
        Me.udDaysToScroll.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udDaysToScroll.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkShowAndProcessGarnovexWorkflowAppointments
        '
        Me.chkShowAndProcessGarnovexWorkflowAppointments.AutoSize = True
        Me.chkShowAndProcessGarnovexWorkflowAppointments.Location = New System.Drawing.Point(11, 117)
        Me.chkShowAndProcessGarnovexWorkflowAppointments.Name = "chkShowAndProcessGarnovexWorkflowAppointments"
        Me.chkShowAndProcessGarnovexWorkflowAppointments.Size = New System.Drawing.Size(261, 17)
        Me.chkShowAndProcessGarnovexWorkflowAppointments.TabIndex = 7
        Me.chkShowAndProcessGarnovexWorkflowAppointments.Text = "<zeige und verarbeite Termine von garnovexWorkflow>"
        Me.chkShowAndProcessGarnovexWorkflowAppointments.UseVisualStyleBackColor = True
        '
        'lblOnStartViewDaysBeforeToday
        '
        Me.lblOnStartViewDaysBeforeToday.AutoSize = True
        Me.lblOnStartViewDaysBeforeToday.Location = New System.Drawing.Point(61, 47)
        Me.lblOnStartViewDaysBeforeToday.Name = "lblOnStartViewDaysBeforeToday"
        Me.lblOnStartViewDaysBeforeToday.Size = New System.Drawing.Size(405, 14)
        Me.lblOnStartViewDaysBeforeToday.TabIndex = 6
        Me.lblOnStartViewDaysBeforeToday.Text = "<Tage vor dem aktuellen Datum beginnt die Anzeige beim öffnen von garnovexAbsende>"
        '
        'udOnStartViewDaysBeforeToday
        '
        Me.udOnStartViewDaysBeforeToday.Location = New System.Drawing.Point(11, 45)
        Me.udOnStartViewDaysBeforeToday.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.udOnStartViewDaysBeforeToday.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udOnStartViewDaysBeforeToday.Name = "udOnStartViewDaysBeforeToday"
        Me.udOnStartViewDaysBeforeToday.Size = New System.Drawing.Size(44, 20)
        Me.udOnStartViewDaysBeforeToday.TabIndex = 5
        Me.udOnStartViewDaysBeforeToday.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udOnStartViewDaysBeforeToday.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'lblOnStartViewPersons
        '
        Me.lblOnStartViewPersons.AutoSize = True
        Me.lblOnStartViewPersons.Location = New System.Drawing.Point(61, 21)
        Me.lblOnStartViewPersons.Name = "lblOnStartViewPersons"
        Me.lblOnStartViewPersons.Size = New System.Drawing.Size(306, 14)
        Me.lblOnStartViewPersons.TabIndex = 4
        Me.lblOnStartViewPersons.Text = "<Mitarbeiter werden beim öffnen von garnovexAbsence angezeigt>"
        '
        'udOnStartViewPersons
        '
        Me.udOnStartViewPersons.Location = New System.Drawing.Point(11, 19)
        Me.udOnStartViewPersons.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.udOnStartViewPersons.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udOnStartViewPersons.Name = "udOnStartViewPersons"
        Me.udOnStartViewPersons.Size = New System.Drawing.Size(44, 20)
        Me.udOnStartViewPersons.TabIndex = 3
        Me.udOnStartViewPersons.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udOnStartViewPersons.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'pagPersonnel
        '
        Me.pagPersonnel.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pagPersonnel.Controls.Add(Me.picPersonal)
        Me.pagPersonnel.Controls.Add(Me.grpPersonal)
        Me.pagPersonnel.Location = New System.Drawing.Point(4, 24)
        Me.pagPersonnel.Name = "pagPersonnel"
        Me.pagPersonnel.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPersonnel.Size = New System.Drawing.Size(712, 417)
        Me.pagPersonnel.TabIndex = 0
        Me.pagPersonnel.Text = "<Personal>"
        '
        'picPersonal
        '
        Me.picPersonal.Image = CType(resources.GetObject("picPersonal.Image"), System.Drawing.Image)
        Me.picPersonal.Location = New System.Drawing.Point(681, 6)
        Me.picPersonal.Name = "picPersonal"
        Me.picPersonal.Size = New System.Drawing.Size(25, 25)
        Me.picPersonal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picPersonal.TabIndex = 36
        Me.picPersonal.TabStop = False
        '
        'grpPersonal
        '
        Me.grpPersonal.Controls.Add(Me.btnPersDelete)
        Me.grpPersonal.Controls.Add(Me.btnPersAdd)
        Me.grpPersonal.Controls.Add(Me.btnPersEdit)
        Me.grpPersonal.Controls.Add(Me.grdPersonal)
        Me.grpPersonal.Location = New System.Drawing.Point(6, 6)
        Me.grpPersonal.Name = "grpPersonal"
        Me.grpPersonal.Size = New System.Drawing.Size(669, 405)
        Me.grpPersonal.TabIndex = 33
        Me.grpPersonal.TabStop = False
        Me.grpPersonal.Text = "<Personal>"
        '
        'btnPersDelete
        '
        Me.btnPersDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPersDelete.Image = CType(resources.GetObject("btnPersDelete.Image"), System.Drawing.Image)
        Me.btnPersDelete.Location = New System.Drawing.Point(587, 12)
        Me.btnPersDelete.Name = "btnPersDelete"
        Me.btnPersDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnPersDelete.TabIndex = 38
        Me.btnPersDelete.UseVisualStyleBackColor = True
        '
        'btnPersAdd
        '
        Me.btnPersAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPersAdd.Image = CType(resources.GetObject("btnPersAdd.Image"), System.Drawing.Image)
        Me.btnPersAdd.Location = New System.Drawing.Point(613, 12)
        Me.btnPersAdd.Name = "btnPersAdd"
        Me.btnPersAdd.Size = New System.Drawing.Size(24, 24)
        Me.btnPersAdd.TabIndex = 37
        Me.btnPersAdd.UseVisualStyleBackColor = True
        '
        'btnPersEdit
        '
        Me.btnPersEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPersEdit.Image = CType(resources.GetObject("btnPersEdit.Image"), System.Drawing.Image)
        Me.btnPersEdit.Location = New System.Drawing.Point(639, 12)
        Me.btnPersEdit.Name = "btnPersEdit"
        Me.btnPersEdit.Size = New System.Drawing.Size(24, 24)
        Me.btnPersEdit.TabIndex = 36
        Me.btnPersEdit.UseVisualStyleBackColor = True
        '
        'grdPersonal
        '
        Me.grdPersonal.AllowUserToAddRows = False
        Me.grdPersonal.AllowUserToDeleteRows = False
        Me.grdPersonal.AllowUserToOrderColumns = True
        Me.grdPersonal.AllowUserToResizeColumns = False
        Me.grdPersonal.AllowUserToResizeRows = False
        Me.grdPersonal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPersonal.BackgroundColor = System.Drawing.Color.White
        Me.grdPersonal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdPersonal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPersonal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPerson, Me.colPersNr, Me.colAbteilung})
        Me.grdPersonal.Location = New System.Drawing.Point(6, 42)
        Me.grdPersonal.MultiSelect = False
        Me.grdPersonal.Name = "grdPersonal"
        Me.grdPersonal.ReadOnly = True
        Me.grdPersonal.RowHeadersWidth = 30
        Me.grdPersonal.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdPersonal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPersonal.Size = New System.Drawing.Size(657, 354)
        Me.grdPersonal.TabIndex = 21
        '
        'colPerson
        '
        Me.colPerson.HeaderText = "<Name>"
        Me.colPerson.Name = "colPerson"
        Me.colPerson.ReadOnly = True
        Me.colPerson.Width = 200
        '
        'colPersNr
        '
        Me.colPersNr.HeaderText = "<PersNr>"
        Me.colPersNr.Name = "colPersNr"
        Me.colPersNr.ReadOnly = True
        Me.colPersNr.Width = 150
        '
        'colAbteilung
        '
        Me.colAbteilung.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAbteilung.HeaderText = "<Abteilung>"
        Me.colAbteilung.Name = "colAbteilung"
        Me.colAbteilung.ReadOnly = True
        Me.colAbteilung.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAbteilung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'pagAbsence
        '
        Me.pagAbsence.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pagAbsence.Controls.Add(Me.picAbwesenheitenDefinition)
        Me.pagAbsence.Controls.Add(Me.grpAbwesenheitenDefinition)
        Me.pagAbsence.Controls.Add(Me.picAbwesenheitenDatei)
        Me.pagAbsence.Controls.Add(Me.grpAbwesenheitenDatei)
        Me.pagAbsence.Location = New System.Drawing.Point(4, 24)
        Me.pagAbsence.Name = "pagAbsence"
        Me.pagAbsence.Padding = New System.Windows.Forms.Padding(3)
        Me.pagAbsence.Size = New System.Drawing.Size(712, 417)
        Me.pagAbsence.TabIndex = 1
        Me.pagAbsence.Text = "<Abwesenheiten>"
        '
        'picAbwesenheitenDefinition
        '
        Me.picAbwesenheitenDefinition.Image = CType(resources.GetObject("picAbwesenheitenDefinition.Image"), System.Drawing.Image)
        Me.picAbwesenheitenDefinition.Location = New System.Drawing.Point(681, 93)
        Me.picAbwesenheitenDefinition.Name = "picAbwesenheitenDefinition"
        Me.picAbwesenheitenDefinition.Size = New System.Drawing.Size(25, 25)
        Me.picAbwesenheitenDefinition.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAbwesenheitenDefinition.TabIndex = 35
        Me.picAbwesenheitenDefinition.TabStop = False
        '
        'grpAbwesenheitenDefinition
        '
        Me.grpAbwesenheitenDefinition.Controls.Add(Me.btnAbsenceRefresh)
        Me.grpAbwesenheitenDefinition.Controls.Add(Me.btnAbsenceEdit)
        Me.grpAbwesenheitenDefinition.Controls.Add(Me.grdAbwesenheitenDefinition)
        Me.grpAbwesenheitenDefinition.Location = New System.Drawing.Point(6, 93)
        Me.grpAbwesenheitenDefinition.Name = "grpAbwesenheitenDefinition"
        Me.grpAbwesenheitenDefinition.Size = New System.Drawing.Size(669, 318)
        Me.grpAbwesenheitenDefinition.TabIndex = 34
        Me.grpAbwesenheitenDefinition.TabStop = False
        Me.grpAbwesenheitenDefinition.Text = "<Abwesenheiten-Definition>"
        '
        'btnAbsenceRefresh
        '
        Me.btnAbsenceRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbsenceRefresh.Image = CType(resources.GetObject("btnAbsenceRefresh.Image"), System.Drawing.Image)
        Me.btnAbsenceRefresh.Location = New System.Drawing.Point(615, 11)
        Me.btnAbsenceRefresh.Name = "btnAbsenceRefresh"
        Me.btnAbsenceRefresh.Size = New System.Drawing.Size(24, 24)
        Me.btnAbsenceRefresh.TabIndex = 40
        Me.btnAbsenceRefresh.UseVisualStyleBackColor = True
        '
        'btnAbsenceEdit
        '
        Me.btnAbsenceEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbsenceEdit.Image = CType(resources.GetObject("btnAbsenceEdit.Image"), System.Drawing.Image)
        Me.btnAbsenceEdit.Location = New System.Drawing.Point(641, 11)
        Me.btnAbsenceEdit.Name = "btnAbsenceEdit"
        Me.btnAbsenceEdit.Size = New System.Drawing.Size(24, 24)
        Me.btnAbsenceEdit.TabIndex = 39
        Me.btnAbsenceEdit.UseVisualStyleBackColor = True
        '
        'grdAbwesenheitenDefinition
        '
        Me.grdAbwesenheitenDefinition.AllowUserToAddRows = False
        Me.grdAbwesenheitenDefinition.AllowUserToDeleteRows = False
        Me.grdAbwesenheitenDefinition.AllowUserToResizeColumns = False
        Me.grdAbwesenheitenDefinition.AllowUserToResizeRows = False
        Me.grdAbwesenheitenDefinition.BackgroundColor = System.Drawing.Color.White
        Me.grdAbwesenheitenDefinition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdAbwesenheitenDefinition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAbwesenheitenDefinition.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colColor, Me.colAbwesenheit, Me.colKalender, Me.colUrlaubsberechnung})
        Me.grdAbwesenheitenDefinition.Location = New System.Drawing.Point(6, 43)
        Me.grdAbwesenheitenDefinition.MultiSelect = False
        Me.grdAbwesenheitenDefinition.Name = "grdAbwesenheitenDefinition"
        Me.grdAbwesenheitenDefinition.ReadOnly = True
        Me.grdAbwesenheitenDefinition.RowHeadersWidth = 30
        Me.grdAbwesenheitenDefinition.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdAbwesenheitenDefinition.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAbwesenheitenDefinition.Size = New System.Drawing.Size(657, 266)
        Me.grdAbwesenheitenDefinition.TabIndex = 0
        '
        'colColor
        '
        Me.colColor.HeaderText = "<Farbe>"
        Me.colColor.Name = "colColor"
        Me.colColor.ReadOnly = True
        Me.colColor.Width = 60
        '
        'colAbwesenheit
        '
        Me.colAbwesenheit.HeaderText = "<Abwesenheit>"
        Me.colAbwesenheit.Name = "colAbwesenheit"
        Me.colAbwesenheit.ReadOnly = True
        Me.colAbwesenheit.Width = 170
        '
        'colKalender
        '
        Me.colKalender.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colKalender.HeaderText = "<Kalender>"
        Me.colKalender.Name = "colKalender"
        Me.colKalender.ReadOnly = True
        Me.colKalender.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKalender.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colUrlaubsberechnung
        '
        Me.colUrlaubsberechnung.HeaderText = "<Urlaubsrelevant>"
        Me.colUrlaubsberechnung.Name = "colUrlaubsberechnung"
        Me.colUrlaubsberechnung.ReadOnly = True
        Me.colUrlaubsberechnung.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'picAbwesenheitenDatei
        '
        Me.picAbwesenheitenDatei.Image = CType(resources.GetObject("picAbwesenheitenDatei.Image"), System.Drawing.Image)
        Me.picAbwesenheitenDatei.Location = New System.Drawing.Point(681, 6)
        Me.picAbwesenheitenDatei.Name = "picAbwesenheitenDatei"
        Me.picAbwesenheitenDatei.Size = New System.Drawing.Size(25, 25)
        Me.picAbwesenheitenDatei.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAbwesenheitenDatei.TabIndex = 33
        Me.picAbwesenheitenDatei.TabStop = False
        '
        'grpAbwesenheitenDatei
        '
        Me.grpAbwesenheitenDatei.Controls.Add(Me.chkUseGarnovexWorkflowFile)
        Me.grpAbwesenheitenDatei.Controls.Add(Me.btnAbwesenheiten_EditFile)
        Me.grpAbwesenheitenDatei.Controls.Add(Me.btnAbwesenheiten_FileBrowser)
        Me.grpAbwesenheitenDatei.Controls.Add(Me.txtKindsOfAbsenceFile)
        Me.grpAbwesenheitenDatei.Location = New System.Drawing.Point(6, 6)
        Me.grpAbwesenheitenDatei.Name = "grpAbwesenheitenDatei"
        Me.grpAbwesenheitenDatei.Size = New System.Drawing.Size(669, 79)
        Me.grpAbwesenheitenDatei.TabIndex = 32
        Me.grpAbwesenheitenDatei.TabStop = False
        Me.grpAbwesenheitenDatei.Text = "<Abwesenheiten-Datei>"
        '
        'chkUseGarnovexWorkflowFile
        '
        Me.chkUseGarnovexWorkflowFile.AutoSize = True
        Me.chkUseGarnovexWorkflowFile.Location = New System.Drawing.Point(6, 19)
        Me.chkUseGarnovexWorkflowFile.Name = "chkUseGarnovexWorkflowFile"
        Me.chkUseGarnovexWorkflowFile.Size = New System.Drawing.Size(490, 17)
        Me.chkUseGarnovexWorkflowFile.TabIndex = 21
        Me.chkUseGarnovexWorkflowFile.Text = "<garnovexAbsence benutzt die Antragsarten-Datei von garnovexWorkflow zur Definition von Abw" & _
            "esenheiten>"
        Me.chkUseGarnovexWorkflowFile.UseVisualStyleBackColor = True
        '
        'btnAbwesenheiten_EditFile
        '
        Me.btnAbwesenheiten_EditFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbwesenheiten_EditFile.Image = CType(resources.GetObject("btnAbwesenheiten_EditFile.Image"), System.Drawing.Image)
        Me.btnAbwesenheiten_EditFile.Location = New System.Drawing.Point(639, 45)
        Me.btnAbwesenheiten_EditFile.Name = "btnAbwesenheiten_EditFile"
        Me.btnAbwesenheiten_EditFile.Size = New System.Drawing.Size(24, 24)
        Me.btnAbwesenheiten_EditFile.TabIndex = 20
        Me.btnAbwesenheiten_EditFile.UseVisualStyleBackColor = True
        '
        'btnAbwesenheiten_FileBrowser
        '
        Me.btnAbwesenheiten_FileBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbwesenheiten_FileBrowser.Image = CType(resources.GetObject("btnAbwesenheiten_FileBrowser.Image"), System.Drawing.Image)
        Me.btnAbwesenheiten_FileBrowser.Location = New System.Drawing.Point(615, 45)
        Me.btnAbwesenheiten_FileBrowser.Name = "btnAbwesenheiten_FileBrowser"
        Me.btnAbwesenheiten_FileBrowser.Size = New System.Drawing.Size(24, 24)
        Me.btnAbwesenheiten_FileBrowser.TabIndex = 19
        Me.btnAbwesenheiten_FileBrowser.UseVisualStyleBackColor = True
        '
        'txtKindsOfAbsenceFile
        '
        Me.txtKindsOfAbsenceFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKindsOfAbsenceFile.Location = New System.Drawing.Point(6, 47)
        Me.txtKindsOfAbsenceFile.Name = "txtKindsOfAbsenceFile"
        Me.txtKindsOfAbsenceFile.ReadOnly = True
        Me.txtKindsOfAbsenceFile.Size = New System.Drawing.Size(603, 20)
        Me.txtKindsOfAbsenceFile.TabIndex = 18
        '
        'objOpenFileDialog
        '
        Me.objOpenFileDialog.DefaultExt = "txt"
        Me.objOpenFileDialog.Filter = "KindsOfAbsenceFile|*.txt"
        '
        'objSaveFileDialog
        '
        Me.objSaveFileDialog.DefaultExt = "txt"
        Me.objSaveFileDialog.Filter = "KindsOfAbsenceFile|*.txt"
        '
        'frmAbsence_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(744, 526)
        Me.Controls.Add(Me.tabConfig)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAbsence_Config"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "<garnovexAbsence - Konfiguration>"
        Me.tabConfig.ResumeLayout(False)
        Me.pagGeneral.ResumeLayout(False)
        CType(Me.picDataStorage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataStorage.ResumeLayout(False)
        Me.grpDataStorage.PerformLayout()
        CType(Me.picFeiertage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFeiertage.ResumeLayout(False)
        Me.grpFeiertage.PerformLayout()
        CType(Me.picAnzeigeEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAnzeigeEinstellungen.ResumeLayout(False)
        Me.grpAnzeigeEinstellungen.PerformLayout()
        CType(Me.udDaysToScroll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udOnStartViewDaysBeforeToday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udOnStartViewPersons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagPersonnel.ResumeLayout(False)
        CType(Me.picPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPersonal.ResumeLayout(False)
        CType(Me.grdPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagAbsence.ResumeLayout(False)
        CType(Me.picAbwesenheitenDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAbwesenheitenDefinition.ResumeLayout(False)
        CType(Me.grdAbwesenheitenDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAbwesenheitenDatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAbwesenheitenDatei.ResumeLayout(False)
        Me.grpAbwesenheitenDatei.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents tabConfig As System.Windows.Forms.TabControl
    Friend WithEvents pagPersonnel As System.Windows.Forms.TabPage
    Friend WithEvents pagAbsence As System.Windows.Forms.TabPage
    Friend WithEvents pagGeneral As System.Windows.Forms.TabPage
    Friend WithEvents grpAbwesenheitenDatei As System.Windows.Forms.GroupBox
    Friend WithEvents btnAbwesenheiten_EditFile As System.Windows.Forms.Button
    Friend WithEvents btnAbwesenheiten_FileBrowser As System.Windows.Forms.Button
    Friend WithEvents txtKindsOfAbsenceFile As System.Windows.Forms.TextBox
    Friend WithEvents chkUseGarnovexWorkflowFile As System.Windows.Forms.CheckBox
    Friend WithEvents picAbwesenheitenDefinition As System.Windows.Forms.PictureBox
    Friend WithEvents grpAbwesenheitenDefinition As System.Windows.Forms.GroupBox
    Friend WithEvents picAbwesenheitenDatei As System.Windows.Forms.PictureBox
    Friend WithEvents grdAbwesenheitenDefinition As System.Windows.Forms.DataGridView
    Friend WithEvents colColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAbwesenheit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKalender As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUrlaubsberechnung As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grpPersonal As System.Windows.Forms.GroupBox
    Friend WithEvents grdPersonal As System.Windows.Forms.DataGridView
    Friend WithEvents colPerson As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPersNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAbteilung As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents picPersonal As System.Windows.Forms.PictureBox
    Friend WithEvents btnPersDelete As System.Windows.Forms.Button
    Friend WithEvents btnPersAdd As System.Windows.Forms.Button
    Friend WithEvents btnPersEdit As System.Windows.Forms.Button
    Friend WithEvents objOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents objSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnAbsenceRefresh As System.Windows.Forms.Button
    Friend WithEvents btnAbsenceEdit As System.Windows.Forms.Button
    Friend WithEvents picAnzeigeEinstellungen As System.Windows.Forms.PictureBox
    Friend WithEvents grpAnzeigeEinstellungen As System.Windows.Forms.GroupBox
    Friend WithEvents lblOnStartViewDaysBeforeToday As System.Windows.Forms.Label
    Friend WithEvents udOnStartViewDaysBeforeToday As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOnStartViewPersons As System.Windows.Forms.Label
    Friend WithEvents udOnStartViewPersons As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkShowAndProcessGarnovexWorkflowAppointments As System.Windows.Forms.CheckBox
    Friend WithEvents lblDaysToScroll As System.Windows.Forms.Label
    Friend WithEvents udDaysToScroll As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSpeicherPfad As System.Windows.Forms.Label
    Friend WithEvents btnSpeicherPfad As System.Windows.Forms.Button
    Friend WithEvents txtSpeicherpfad As System.Windows.Forms.TextBox
    Friend WithEvents objFolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents picFeiertage As System.Windows.Forms.PictureBox
    Friend WithEvents grpFeiertage As System.Windows.Forms.GroupBox
    Friend WithEvents chkSundayIsNotWorkDay As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaturdayIsNotWorkDay As System.Windows.Forms.CheckBox
    Friend WithEvents btnFeiertage_EditFile As System.Windows.Forms.Button
    Friend WithEvents btnFeiertage_FileBrowser As System.Windows.Forms.Button
    Friend WithEvents txtHolidayFile As System.Windows.Forms.TextBox
    Friend WithEvents chkCalcUntilEndOfYear As System.Windows.Forms.CheckBox
    Friend WithEvents picDataStorage As System.Windows.Forms.PictureBox
    Friend WithEvents grpDataStorage As System.Windows.Forms.GroupBox
    Friend WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents lblConnectionString As System.Windows.Forms.Label
    Friend WithEvents optSQL As System.Windows.Forms.RadioButton
    Friend WithEvents optOL As System.Windows.Forms.RadioButton
End Class
