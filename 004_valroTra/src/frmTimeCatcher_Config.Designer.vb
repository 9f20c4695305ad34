<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeCatcher_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimeCatcher_Config))
        Me.btnSave = New System.Windows.Forms.Button()
        Me.pagTimesAndStatistic = New System.Windows.Forms.TabPage()
        Me.grpDataAccess = New System.Windows.Forms.GroupBox()
        Me.chkShowOthersTimesAlso = New System.Windows.Forms.CheckBox()
        Me.chkEditOthersTimesAlso = New System.Windows.Forms.CheckBox()
        Me.picTimes = New System.Windows.Forms.PictureBox()
        Me.grpStatistic = New System.Windows.Forms.GroupBox()
        Me.btnSpeicherPfad2 = New System.Windows.Forms.Button()
        Me.txtStatisticReportExportPath = New System.Windows.Forms.TextBox()
        Me.lblStatisticReportExportPath = New System.Windows.Forms.Label()
        Me.btnSpeicherPfad1 = New System.Windows.Forms.Button()
        Me.txtStatisticReportPath = New System.Windows.Forms.TextBox()
        Me.lblStatisticReportLayoutPath = New System.Windows.Forms.Label()
        Me.grpTimes = New System.Windows.Forms.GroupBox()
        Me.chkAutoSave = New System.Windows.Forms.CheckBox()
        Me.chkBoundResource3Only = New System.Windows.Forms.CheckBox()
        Me.chkBoundResource2Only = New System.Windows.Forms.CheckBox()
        Me.chkOwnResourcesOnly = New System.Windows.Forms.CheckBox()
        Me.chkCopyWithNextTime = New System.Windows.Forms.CheckBox()
        Me.picStatistic = New System.Windows.Forms.PictureBox()
        Me.picUserAndDataAccess = New System.Windows.Forms.PictureBox()
        Me.grpUser = New System.Windows.Forms.GroupBox()
        Me.txtThis = New System.Windows.Forms.TextBox()
        Me.optThis = New System.Windows.Forms.RadioButton()
        Me.optWindows = New System.Windows.Forms.RadioButton()
        Me.optOutlook = New System.Windows.Forms.RadioButton()
        Me.picDataStorage = New System.Windows.Forms.PictureBox()
        Me.grpResAndDesc = New System.Windows.Forms.GroupBox()
        Me.txtDesc2 = New System.Windows.Forms.TextBox()
        Me.chkDesc2 = New System.Windows.Forms.CheckBox()
        Me.txtDesc1 = New System.Windows.Forms.TextBox()
        Me.chkDesc1 = New System.Windows.Forms.CheckBox()
        Me.txtRes3_2 = New System.Windows.Forms.TextBox()
        Me.chkRes3_2 = New System.Windows.Forms.CheckBox()
        Me.txtRes3_1 = New System.Windows.Forms.TextBox()
        Me.chkRes3_1 = New System.Windows.Forms.CheckBox()
        Me.txtRes2_2 = New System.Windows.Forms.TextBox()
        Me.chkRes2_2 = New System.Windows.Forms.CheckBox()
        Me.txtRes2_1 = New System.Windows.Forms.TextBox()
        Me.chkRes2_1 = New System.Windows.Forms.CheckBox()
        Me.txtRes1 = New System.Windows.Forms.TextBox()
        Me.chkRes1 = New System.Windows.Forms.CheckBox()
        Me.picPersonal = New System.Windows.Forms.PictureBox()
        Me.grpDataStorage = New System.Windows.Forms.GroupBox()
        Me.txtConnectionString = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.lblConnectionString = New System.Windows.Forms.Label()
        Me.optSQL = New System.Windows.Forms.RadioButton()
        Me.optXML = New System.Windows.Forms.RadioButton()
        Me.tabConfig = New System.Windows.Forms.TabControl()
        Me.pagGeneral = New System.Windows.Forms.TabPage()
        Me.picResAndDesc = New System.Windows.Forms.PictureBox()
        Me.objFolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.pagTimesAndStatistic.SuspendLayout()
        Me.grpDataAccess.SuspendLayout()
        CType(Me.picTimes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStatistic.SuspendLayout()
        Me.grpTimes.SuspendLayout()
        CType(Me.picStatistic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUserAndDataAccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUser.SuspendLayout()
        CType(Me.picDataStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpResAndDesc.SuspendLayout()
        CType(Me.picPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataStorage.SuspendLayout()
        Me.tabConfig.SuspendLayout()
        Me.pagGeneral.SuspendLayout()
        CType(Me.picResAndDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(511, 471)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(221, 43)
        Me.btnSave.TabIndex = 19
        Me.btnSave.Text = "<Konfiguration speichern>"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'pagTimesAndStatistic
        '
        Me.pagTimesAndStatistic.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pagTimesAndStatistic.Controls.Add(Me.grpDataAccess)
        Me.pagTimesAndStatistic.Controls.Add(Me.picTimes)
        Me.pagTimesAndStatistic.Controls.Add(Me.grpStatistic)
        Me.pagTimesAndStatistic.Controls.Add(Me.grpTimes)
        Me.pagTimesAndStatistic.Controls.Add(Me.picStatistic)
        Me.pagTimesAndStatistic.Controls.Add(Me.picUserAndDataAccess)
        Me.pagTimesAndStatistic.Controls.Add(Me.grpUser)
        Me.pagTimesAndStatistic.Location = New System.Drawing.Point(4, 24)
        Me.pagTimesAndStatistic.Name = "pagTimesAndStatistic"
        Me.pagTimesAndStatistic.Padding = New System.Windows.Forms.Padding(3)
        Me.pagTimesAndStatistic.Size = New System.Drawing.Size(712, 417)
        Me.pagTimesAndStatistic.TabIndex = 1
        Me.pagTimesAndStatistic.Text = "<Times and Statistic>"
        '
        'grpDataAccess
        '
        Me.grpDataAccess.Controls.Add(Me.chkShowOthersTimesAlso)
        Me.grpDataAccess.Controls.Add(Me.chkEditOthersTimesAlso)
        Me.grpDataAccess.Location = New System.Drawing.Point(374, 6)
        Me.grpDataAccess.Name = "grpDataAccess"
        Me.grpDataAccess.Size = New System.Drawing.Size(301, 98)
        Me.grpDataAccess.TabIndex = 54
        Me.grpDataAccess.TabStop = False
        Me.grpDataAccess.Text = "<DataAccess>"
        '
        'chkShowOthersTimesAlso
        '
        Me.chkShowOthersTimesAlso.AutoSize = True
        Me.chkShowOthersTimesAlso.Location = New System.Drawing.Point(14, 20)
        Me.chkShowOthersTimesAlso.Name = "chkShowOthersTimesAlso"
        Me.chkShowOthersTimesAlso.Size = New System.Drawing.Size(208, 17)
        Me.chkShowOthersTimesAlso.TabIndex = 55
        Me.chkShowOthersTimesAlso.Text = "<User darf auch fremde Zeiten sehen>"
        Me.chkShowOthersTimesAlso.UseVisualStyleBackColor = True
        '
        'chkEditOthersTimesAlso
        '
        Me.chkEditOthersTimesAlso.AutoSize = True
        Me.chkEditOthersTimesAlso.Location = New System.Drawing.Point(14, 42)
        Me.chkEditOthersTimesAlso.Name = "chkEditOthersTimesAlso"
        Me.chkEditOthersTimesAlso.Size = New System.Drawing.Size(278, 17)
        Me.chkEditOthersTimesAlso.TabIndex = 54
        Me.chkEditOthersTimesAlso.Text = "<User darf auch fremde Zeiten eingeben/bearbeiten>"
        Me.chkEditOthersTimesAlso.UseVisualStyleBackColor = True
        '
        'picTimes
        '
        Me.picTimes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picTimes.Image = CType(resources.GetObject("picTimes.Image"), System.Drawing.Image)
        Me.picTimes.Location = New System.Drawing.Point(681, 120)
        Me.picTimes.Name = "picTimes"
        Me.picTimes.Size = New System.Drawing.Size(25, 25)
        Me.picTimes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTimes.TabIndex = 51
        Me.picTimes.TabStop = False
        '
        'grpStatistic
        '
        Me.grpStatistic.Controls.Add(Me.btnSpeicherPfad2)
        Me.grpStatistic.Controls.Add(Me.txtStatisticReportExportPath)
        Me.grpStatistic.Controls.Add(Me.lblStatisticReportExportPath)
        Me.grpStatistic.Controls.Add(Me.btnSpeicherPfad1)
        Me.grpStatistic.Controls.Add(Me.txtStatisticReportPath)
        Me.grpStatistic.Controls.Add(Me.lblStatisticReportLayoutPath)
        Me.grpStatistic.Location = New System.Drawing.Point(6, 300)
        Me.grpStatistic.Name = "grpStatistic"
        Me.grpStatistic.Size = New System.Drawing.Size(669, 111)
        Me.grpStatistic.TabIndex = 50
        Me.grpStatistic.TabStop = False
        Me.grpStatistic.Text = "<Statistic>"
        '
        'btnSpeicherPfad2
        '
        Me.btnSpeicherPfad2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeicherPfad2.Image = CType(resources.GetObject("btnSpeicherPfad2.Image"), System.Drawing.Image)
        Me.btnSpeicherPfad2.Location = New System.Drawing.Point(635, 77)
        Me.btnSpeicherPfad2.Name = "btnSpeicherPfad2"
        Me.btnSpeicherPfad2.Size = New System.Drawing.Size(24, 24)
        Me.btnSpeicherPfad2.TabIndex = 25
        Me.btnSpeicherPfad2.UseVisualStyleBackColor = True
        '
        'txtStatisticReportExportPath
        '
        Me.txtStatisticReportExportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatisticReportExportPath.Location = New System.Drawing.Point(15, 80)
        Me.txtStatisticReportExportPath.Name = "txtStatisticReportExportPath"
        Me.txtStatisticReportExportPath.ReadOnly = True
        Me.txtStatisticReportExportPath.Size = New System.Drawing.Size(614, 20)
        Me.txtStatisticReportExportPath.TabIndex = 23
        '
        'lblStatisticReportExportPath
        '
        Me.lblStatisticReportExportPath.AutoSize = True
        Me.lblStatisticReportExportPath.Location = New System.Drawing.Point(12, 64)
        Me.lblStatisticReportExportPath.Name = "lblStatisticReportExportPath"
        Me.lblStatisticReportExportPath.Size = New System.Drawing.Size(140, 13)
        Me.lblStatisticReportExportPath.TabIndex = 24
        Me.lblStatisticReportExportPath.Text = "<StatisticReportExportPath>"
        '
        'btnSpeicherPfad1
        '
        Me.btnSpeicherPfad1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeicherPfad1.Image = CType(resources.GetObject("btnSpeicherPfad1.Image"), System.Drawing.Image)
        Me.btnSpeicherPfad1.Location = New System.Drawing.Point(635, 35)
        Me.btnSpeicherPfad1.Name = "btnSpeicherPfad1"
        Me.btnSpeicherPfad1.Size = New System.Drawing.Size(24, 24)
        Me.btnSpeicherPfad1.TabIndex = 22
        Me.btnSpeicherPfad1.UseVisualStyleBackColor = True
        '
        'txtStatisticReportPath
        '
        Me.txtStatisticReportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatisticReportPath.Location = New System.Drawing.Point(15, 38)
        Me.txtStatisticReportPath.Name = "txtStatisticReportPath"
        Me.txtStatisticReportPath.ReadOnly = True
        Me.txtStatisticReportPath.Size = New System.Drawing.Size(614, 20)
        Me.txtStatisticReportPath.TabIndex = 4
        '
        'lblStatisticReportLayoutPath
        '
        Me.lblStatisticReportLayoutPath.AutoSize = True
        Me.lblStatisticReportLayoutPath.Location = New System.Drawing.Point(12, 22)
        Me.lblStatisticReportLayoutPath.Name = "lblStatisticReportLayoutPath"
        Me.lblStatisticReportLayoutPath.Size = New System.Drawing.Size(142, 13)
        Me.lblStatisticReportLayoutPath.TabIndex = 5
        Me.lblStatisticReportLayoutPath.Text = "<StatisticReportLayoutPath>"
        '
        'grpTimes
        '
        Me.grpTimes.Controls.Add(Me.chkAutoSave)
        Me.grpTimes.Controls.Add(Me.chkBoundResource3Only)
        Me.grpTimes.Controls.Add(Me.chkBoundResource2Only)
        Me.grpTimes.Controls.Add(Me.chkOwnResourcesOnly)
        Me.grpTimes.Controls.Add(Me.chkCopyWithNextTime)
        Me.grpTimes.Location = New System.Drawing.Point(6, 120)
        Me.grpTimes.Name = "grpTimes"
        Me.grpTimes.Size = New System.Drawing.Size(669, 164)
        Me.grpTimes.TabIndex = 49
        Me.grpTimes.TabStop = False
        Me.grpTimes.Text = "<Times>"
        '
        'chkAutoSave
        '
        Me.chkAutoSave.AutoSize = True
        Me.chkAutoSave.Location = New System.Drawing.Point(15, 134)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.Size = New System.Drawing.Size(403, 17)
        Me.chkAutoSave.TabIndex = 51
        Me.chkAutoSave.Text = "<AutoSave (Automatisches Speichern bei verlassen des letzten Eingabefeldes)>"
        Me.chkAutoSave.UseVisualStyleBackColor = True
        '
        'chkBoundResource3Only
        '
        Me.chkBoundResource3Only.AutoSize = True
        Me.chkBoundResource3Only.Location = New System.Drawing.Point(15, 68)
        Me.chkBoundResource3Only.Name = "chkBoundResource3Only"
        Me.chkBoundResource3Only.Size = New System.Drawing.Size(366, 17)
        Me.chkBoundResource3Only.TabIndex = 50
        Me.chkBoundResource3Only.Text = "<Auswahlliste 'Resource3_2' ist an Resource 'Resource3_1' gebunden>"
        Me.chkBoundResource3Only.UseVisualStyleBackColor = True
        '
        'chkBoundResource2Only
        '
        Me.chkBoundResource2Only.AutoSize = True
        Me.chkBoundResource2Only.Location = New System.Drawing.Point(15, 45)
        Me.chkBoundResource2Only.Name = "chkBoundResource2Only"
        Me.chkBoundResource2Only.Size = New System.Drawing.Size(366, 17)
        Me.chkBoundResource2Only.TabIndex = 49
        Me.chkBoundResource2Only.Text = "<Auswahlliste 'Resource2_2' ist an Resource 'Resource2_1' gebunden>"
        Me.chkBoundResource2Only.UseVisualStyleBackColor = True
        '
        'chkOwnResourcesOnly
        '
        Me.chkOwnResourcesOnly.AutoSize = True
        Me.chkOwnResourcesOnly.Location = New System.Drawing.Point(15, 22)
        Me.chkOwnResourcesOnly.Name = "chkOwnResourcesOnly"
        Me.chkOwnResourcesOnly.Size = New System.Drawing.Size(260, 17)
        Me.chkOwnResourcesOnly.TabIndex = 48
        Me.chkOwnResourcesOnly.Text = "<Auswahllisten nur mit eigenen Resourcen füllen>"
        Me.chkOwnResourcesOnly.UseVisualStyleBackColor = True
        '
        'chkCopyWithNextTime
        '
        Me.chkCopyWithNextTime.AutoSize = True
        Me.chkCopyWithNextTime.Location = New System.Drawing.Point(15, 111)
        Me.chkCopyWithNextTime.Name = "chkCopyWithNextTime"
        Me.chkCopyWithNextTime.Size = New System.Drawing.Size(423, 17)
        Me.chkCopyWithNextTime.TabIndex = 47
        Me.chkCopyWithNextTime.Text = "<Beim kopieren von Zeiten den neuen Datensatz immer mit aktueller Zeit speichern>"
        Me.chkCopyWithNextTime.UseVisualStyleBackColor = True
        '
        'picStatistic
        '
        Me.picStatistic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picStatistic.Image = CType(resources.GetObject("picStatistic.Image"), System.Drawing.Image)
        Me.picStatistic.Location = New System.Drawing.Point(681, 300)
        Me.picStatistic.Name = "picStatistic"
        Me.picStatistic.Size = New System.Drawing.Size(25, 25)
        Me.picStatistic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picStatistic.TabIndex = 48
        Me.picStatistic.TabStop = False
        '
        'picUserAndDataAccess
        '
        Me.picUserAndDataAccess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picUserAndDataAccess.Image = CType(resources.GetObject("picUserAndDataAccess.Image"), System.Drawing.Image)
        Me.picUserAndDataAccess.Location = New System.Drawing.Point(681, 6)
        Me.picUserAndDataAccess.Name = "picUserAndDataAccess"
        Me.picUserAndDataAccess.Size = New System.Drawing.Size(25, 25)
        Me.picUserAndDataAccess.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picUserAndDataAccess.TabIndex = 39
        Me.picUserAndDataAccess.TabStop = False
        '
        'grpUser
        '
        Me.grpUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUser.Controls.Add(Me.txtThis)
        Me.grpUser.Controls.Add(Me.optThis)
        Me.grpUser.Controls.Add(Me.optWindows)
        Me.grpUser.Controls.Add(Me.optOutlook)
        Me.grpUser.Location = New System.Drawing.Point(6, 6)
        Me.grpUser.Name = "grpUser"
        Me.grpUser.Size = New System.Drawing.Size(352, 98)
        Me.grpUser.TabIndex = 25
        Me.grpUser.TabStop = False
        Me.grpUser.Text = "<Benutzer>"
        '
        'txtThis
        '
        Me.txtThis.Location = New System.Drawing.Point(189, 64)
        Me.txtThis.Name = "txtThis"
        Me.txtThis.Size = New System.Drawing.Size(153, 20)
        Me.txtThis.TabIndex = 10
        '
        'optThis
        '
        Me.optThis.AutoSize = True
        Me.optThis.Location = New System.Drawing.Point(15, 65)
        Me.optThis.Name = "optThis"
        Me.optThis.Size = New System.Drawing.Size(168, 17)
        Me.optThis.TabIndex = 2
        Me.optThis.TabStop = True
        Me.optThis.Text = "<folgenden Namen benutzen>"
        Me.optThis.UseVisualStyleBackColor = True
        '
        'optWindows
        '
        Me.optWindows.AutoSize = True
        Me.optWindows.Location = New System.Drawing.Point(15, 42)
        Me.optWindows.Name = "optWindows"
        Me.optWindows.Size = New System.Drawing.Size(227, 17)
        Me.optWindows.TabIndex = 1
        Me.optWindows.TabStop = True
        Me.optWindows.Text = "<Windows-Anmeldename benutzen -> 1%>"
        Me.optWindows.UseVisualStyleBackColor = True
        '
        'optOutlook
        '
        Me.optOutlook.AutoSize = True
        Me.optOutlook.Location = New System.Drawing.Point(15, 19)
        Me.optOutlook.Name = "optOutlook"
        Me.optOutlook.Size = New System.Drawing.Size(221, 17)
        Me.optOutlook.TabIndex = 0
        Me.optOutlook.TabStop = True
        Me.optOutlook.Text = "<Outlook-Postfachname benutzen -> 1%>"
        Me.optOutlook.UseVisualStyleBackColor = True
        '
        'picDataStorage
        '
        Me.picDataStorage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picDataStorage.Image = CType(resources.GetObject("picDataStorage.Image"), System.Drawing.Image)
        Me.picDataStorage.Location = New System.Drawing.Point(681, 6)
        Me.picDataStorage.Name = "picDataStorage"
        Me.picDataStorage.Size = New System.Drawing.Size(25, 25)
        Me.picDataStorage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picDataStorage.TabIndex = 40
        Me.picDataStorage.TabStop = False
        '
        'grpResAndDesc
        '
        Me.grpResAndDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpResAndDesc.Controls.Add(Me.txtDesc2)
        Me.grpResAndDesc.Controls.Add(Me.chkDesc2)
        Me.grpResAndDesc.Controls.Add(Me.txtDesc1)
        Me.grpResAndDesc.Controls.Add(Me.chkDesc1)
        Me.grpResAndDesc.Controls.Add(Me.txtRes3_2)
        Me.grpResAndDesc.Controls.Add(Me.chkRes3_2)
        Me.grpResAndDesc.Controls.Add(Me.txtRes3_1)
        Me.grpResAndDesc.Controls.Add(Me.chkRes3_1)
        Me.grpResAndDesc.Controls.Add(Me.txtRes2_2)
        Me.grpResAndDesc.Controls.Add(Me.chkRes2_2)
        Me.grpResAndDesc.Controls.Add(Me.txtRes2_1)
        Me.grpResAndDesc.Controls.Add(Me.chkRes2_1)
        Me.grpResAndDesc.Controls.Add(Me.txtRes1)
        Me.grpResAndDesc.Controls.Add(Me.chkRes1)
        Me.grpResAndDesc.Location = New System.Drawing.Point(6, 132)
        Me.grpResAndDesc.Name = "grpResAndDesc"
        Me.grpResAndDesc.Size = New System.Drawing.Size(669, 190)
        Me.grpResAndDesc.TabIndex = 39
        Me.grpResAndDesc.TabStop = False
        Me.grpResAndDesc.Text = "<Resourcen und Texte>"
        '
        'txtDesc2
        '
        Me.txtDesc2.Location = New System.Drawing.Point(134, 157)
        Me.txtDesc2.Name = "txtDesc2"
        Me.txtDesc2.Size = New System.Drawing.Size(140, 20)
        Me.txtDesc2.TabIndex = 13
        '
        'chkDesc2
        '
        Me.chkDesc2.AutoSize = True
        Me.chkDesc2.Location = New System.Drawing.Point(16, 160)
        Me.chkDesc2.Name = "chkDesc2"
        Me.chkDesc2.Size = New System.Drawing.Size(97, 17)
        Me.chkDesc2.TabIndex = 12
        Me.chkDesc2.Text = "<Description2>"
        Me.chkDesc2.UseVisualStyleBackColor = True
        '
        'txtDesc1
        '
        Me.txtDesc1.Location = New System.Drawing.Point(134, 134)
        Me.txtDesc1.Name = "txtDesc1"
        Me.txtDesc1.Size = New System.Drawing.Size(140, 20)
        Me.txtDesc1.TabIndex = 11
        '
        'chkDesc1
        '
        Me.chkDesc1.AutoSize = True
        Me.chkDesc1.Location = New System.Drawing.Point(16, 137)
        Me.chkDesc1.Name = "chkDesc1"
        Me.chkDesc1.Size = New System.Drawing.Size(97, 17)
        Me.chkDesc1.TabIndex = 10
        Me.chkDesc1.Text = "<Description1>"
        Me.chkDesc1.UseVisualStyleBackColor = True
        '
        'txtRes3_2
        '
        Me.txtRes3_2.Location = New System.Drawing.Point(134, 111)
        Me.txtRes3_2.Name = "txtRes3_2"
        Me.txtRes3_2.Size = New System.Drawing.Size(140, 20)
        Me.txtRes3_2.TabIndex = 9
        '
        'chkRes3_2
        '
        Me.chkRes3_2.AutoSize = True
        Me.chkRes3_2.Location = New System.Drawing.Point(16, 114)
        Me.chkRes3_2.Name = "chkRes3_2"
        Me.chkRes3_2.Size = New System.Drawing.Size(102, 17)
        Me.chkRes3_2.TabIndex = 8
        Me.chkRes3_2.Text = "<Resource3_2>"
        Me.chkRes3_2.UseVisualStyleBackColor = True
        '
        'txtRes3_1
        '
        Me.txtRes3_1.Location = New System.Drawing.Point(134, 88)
        Me.txtRes3_1.Name = "txtRes3_1"
        Me.txtRes3_1.Size = New System.Drawing.Size(140, 20)
        Me.txtRes3_1.TabIndex = 7
        '
        'chkRes3_1
        '
        Me.chkRes3_1.AutoSize = True
        Me.chkRes3_1.Location = New System.Drawing.Point(16, 91)
        Me.chkRes3_1.Name = "chkRes3_1"
        Me.chkRes3_1.Size = New System.Drawing.Size(102, 17)
        Me.chkRes3_1.TabIndex = 6
        Me.chkRes3_1.Text = "<Resource3_1>"
        Me.chkRes3_1.UseVisualStyleBackColor = True
        '
        'txtRes2_2
        '
        Me.txtRes2_2.Location = New System.Drawing.Point(134, 65)
        Me.txtRes2_2.Name = "txtRes2_2"
        Me.txtRes2_2.Size = New System.Drawing.Size(140, 20)
        Me.txtRes2_2.TabIndex = 5
        '
        'chkRes2_2
        '
        Me.chkRes2_2.AutoSize = True
        Me.chkRes2_2.Location = New System.Drawing.Point(16, 68)
        Me.chkRes2_2.Name = "chkRes2_2"
        Me.chkRes2_2.Size = New System.Drawing.Size(102, 17)
        Me.chkRes2_2.TabIndex = 4
        Me.chkRes2_2.Text = "<Resource2_2>"
        Me.chkRes2_2.UseVisualStyleBackColor = True
        '
        'txtRes2_1
        '
        Me.txtRes2_1.Location = New System.Drawing.Point(134, 42)
        Me.txtRes2_1.Name = "txtRes2_1"
        Me.txtRes2_1.Size = New System.Drawing.Size(140, 20)
        Me.txtRes2_1.TabIndex = 3
        '
        'chkRes2_1
        '
        Me.chkRes2_1.AutoSize = True
        Me.chkRes2_1.Location = New System.Drawing.Point(16, 45)
        Me.chkRes2_1.Name = "chkRes2_1"
        Me.chkRes2_1.Size = New System.Drawing.Size(102, 17)
        Me.chkRes2_1.TabIndex = 2
        Me.chkRes2_1.Text = "<Resource2_1>"
        Me.chkRes2_1.UseVisualStyleBackColor = True
        '
        'txtRes1
        '
        Me.txtRes1.Location = New System.Drawing.Point(134, 19)
        Me.txtRes1.Name = "txtRes1"
        Me.txtRes1.Size = New System.Drawing.Size(140, 20)
        Me.txtRes1.TabIndex = 1
        '
        'chkRes1
        '
        Me.chkRes1.AutoSize = True
        Me.chkRes1.Location = New System.Drawing.Point(16, 22)
        Me.chkRes1.Name = "chkRes1"
        Me.chkRes1.Size = New System.Drawing.Size(90, 17)
        Me.chkRes1.TabIndex = 0
        Me.chkRes1.Text = "<Resource1>"
        Me.chkRes1.UseVisualStyleBackColor = True
        '
        'picPersonal
        '
        Me.picPersonal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPersonal.Image = CType(resources.GetObject("picPersonal.Image"), System.Drawing.Image)
        Me.picPersonal.Location = New System.Drawing.Point(2208, 15)
        Me.picPersonal.Name = "picPersonal"
        Me.picPersonal.Size = New System.Drawing.Size(25, 25)
        Me.picPersonal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picPersonal.TabIndex = 38
        Me.picPersonal.TabStop = False
        '
        'grpDataStorage
        '
        Me.grpDataStorage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDataStorage.Controls.Add(Me.txtConnectionString)
        Me.grpDataStorage.Controls.Add(Me.btnTest)
        Me.grpDataStorage.Controls.Add(Me.lblConnectionString)
        Me.grpDataStorage.Controls.Add(Me.optSQL)
        Me.grpDataStorage.Controls.Add(Me.optXML)
        Me.grpDataStorage.Location = New System.Drawing.Point(6, 6)
        Me.grpDataStorage.Name = "grpDataStorage"
        Me.grpDataStorage.Size = New System.Drawing.Size(669, 115)
        Me.grpDataStorage.TabIndex = 1
        Me.grpDataStorage.TabStop = False
        Me.grpDataStorage.Text = "<Daten speichern in ...>"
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
        Me.lblConnectionString.Size = New System.Drawing.Size(100, 13)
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
        'optXML
        '
        Me.optXML.AutoSize = True
        Me.optXML.Location = New System.Drawing.Point(16, 19)
        Me.optXML.Name = "optXML"
        Me.optXML.Size = New System.Drawing.Size(465, 17)
        Me.optXML.TabIndex = 0
        Me.optXML.TabStop = True
        Me.optXML.Text = "<XML-Datei (nicht geeignet für große Datenmengen, empfohlen zur Evaluierung des Ad" & _
            "dIns)>"
        Me.optXML.UseVisualStyleBackColor = True
        '
        'tabConfig
        '
        Me.tabConfig.Controls.Add(Me.pagGeneral)
        Me.tabConfig.Controls.Add(Me.pagTimesAndStatistic)
        Me.tabConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabConfig.HotTrack = True
        Me.tabConfig.ItemSize = New System.Drawing.Size(160, 20)
        Me.tabConfig.Location = New System.Drawing.Point(12, 12)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.SelectedIndex = 0
        Me.tabConfig.Size = New System.Drawing.Size(720, 445)
        Me.tabConfig.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabConfig.TabIndex = 42
        '
        'pagGeneral
        '
        Me.pagGeneral.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pagGeneral.Controls.Add(Me.picResAndDesc)
        Me.pagGeneral.Controls.Add(Me.picDataStorage)
        Me.pagGeneral.Controls.Add(Me.grpResAndDesc)
        Me.pagGeneral.Controls.Add(Me.picPersonal)
        Me.pagGeneral.Controls.Add(Me.grpDataStorage)
        Me.pagGeneral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pagGeneral.Location = New System.Drawing.Point(4, 24)
        Me.pagGeneral.Name = "pagGeneral"
        Me.pagGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.pagGeneral.Size = New System.Drawing.Size(712, 417)
        Me.pagGeneral.TabIndex = 2
        Me.pagGeneral.Text = "<General>"
        '
        'picResAndDesc
        '
        Me.picResAndDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picResAndDesc.Image = CType(resources.GetObject("picResAndDesc.Image"), System.Drawing.Image)
        Me.picResAndDesc.Location = New System.Drawing.Point(681, 132)
        Me.picResAndDesc.Name = "picResAndDesc"
        Me.picResAndDesc.Size = New System.Drawing.Size(25, 25)
        Me.picResAndDesc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picResAndDesc.TabIndex = 41
        Me.picResAndDesc.TabStop = False
        '
        'frmTimeCatcher_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(744, 526)
        Me.Controls.Add(Me.tabConfig)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTimeCatcher_Config"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<garnovexTimeCatcher - Konfiguration>"
        Me.pagTimesAndStatistic.ResumeLayout(False)
        Me.grpDataAccess.ResumeLayout(False)
        Me.grpDataAccess.PerformLayout()
        CType(Me.picTimes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStatistic.ResumeLayout(False)
        Me.grpStatistic.PerformLayout()
        Me.grpTimes.ResumeLayout(False)
        Me.grpTimes.PerformLayout()
        CType(Me.picStatistic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUserAndDataAccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUser.ResumeLayout(False)
        Me.grpUser.PerformLayout()
        CType(Me.picDataStorage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResAndDesc.ResumeLayout(False)
        Me.grpResAndDesc.PerformLayout()
        CType(Me.picPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataStorage.ResumeLayout(False)
        Me.grpDataStorage.PerformLayout()
        Me.tabConfig.ResumeLayout(False)
        Me.pagGeneral.ResumeLayout(False)
        CType(Me.picResAndDesc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents pagTimesAndStatistic As System.Windows.Forms.TabPage
    Friend WithEvents picTimes As System.Windows.Forms.PictureBox
    Friend WithEvents grpStatistic As System.Windows.Forms.GroupBox
    Friend WithEvents txtStatisticReportPath As System.Windows.Forms.TextBox
    Friend WithEvents lblStatisticReportLayoutPath As System.Windows.Forms.Label
    Friend WithEvents grpTimes As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoundResource3Only As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoundResource2Only As System.Windows.Forms.CheckBox
    Friend WithEvents chkOwnResourcesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkCopyWithNextTime As System.Windows.Forms.CheckBox
    Friend WithEvents picStatistic As System.Windows.Forms.PictureBox
    Friend WithEvents picUserAndDataAccess As System.Windows.Forms.PictureBox
    Friend WithEvents grpUser As System.Windows.Forms.GroupBox
    Friend WithEvents txtThis As System.Windows.Forms.TextBox
    Friend WithEvents optThis As System.Windows.Forms.RadioButton
    Friend WithEvents optWindows As System.Windows.Forms.RadioButton
    Friend WithEvents optOutlook As System.Windows.Forms.RadioButton
    Friend WithEvents tabConfig As System.Windows.Forms.TabControl
    Friend WithEvents grpDataAccess As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowOthersTimesAlso As System.Windows.Forms.CheckBox
    Friend WithEvents chkEditOthersTimesAlso As System.Windows.Forms.CheckBox
    Friend WithEvents btnSpeicherPfad1 As System.Windows.Forms.Button
    Friend WithEvents objFolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnSpeicherPfad2 As System.Windows.Forms.Button
    Friend WithEvents txtStatisticReportExportPath As System.Windows.Forms.TextBox
    Friend WithEvents lblStatisticReportExportPath As System.Windows.Forms.Label
    Friend WithEvents picDataStorage As System.Windows.Forms.PictureBox
    Friend WithEvents grpResAndDesc As System.Windows.Forms.GroupBox
    Friend WithEvents txtDesc2 As System.Windows.Forms.TextBox
    Friend WithEvents chkDesc2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDesc1 As System.Windows.Forms.TextBox
    Friend WithEvents chkDesc1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRes3_2 As System.Windows.Forms.TextBox
    Friend WithEvents chkRes3_2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRes3_1 As System.Windows.Forms.TextBox
    Friend WithEvents chkRes3_1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRes2_2 As System.Windows.Forms.TextBox
    Friend WithEvents chkRes2_2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRes2_1 As System.Windows.Forms.TextBox
    Friend WithEvents chkRes2_1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRes1 As System.Windows.Forms.TextBox
    Friend WithEvents chkRes1 As System.Windows.Forms.CheckBox
    Friend WithEvents picPersonal As System.Windows.Forms.PictureBox
    Friend WithEvents grpDataStorage As System.Windows.Forms.GroupBox
    Friend WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents lblConnectionString As System.Windows.Forms.Label
    Friend WithEvents optSQL As System.Windows.Forms.RadioButton
    Friend WithEvents optXML As System.Windows.Forms.RadioButton
    Friend WithEvents pagGeneral As System.Windows.Forms.TabPage
    Friend WithEvents picResAndDesc As System.Windows.Forms.PictureBox
End Class
