<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPersonal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPersonal))
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblPersNr = New System.Windows.Forms.Label()
        Me.lblAbteilung = New System.Windows.Forms.Label()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnName = New System.Windows.Forms.Button()
        Me.cboAbteilung = New System.Windows.Forms.ComboBox()
        Me.txtPersNr = New System.Windows.Forms.TextBox()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblTeam = New System.Windows.Forms.Label()
        Me.grdTeamName = New System.Windows.Forms.DataGridView()
        Me.btnTeamDelete = New System.Windows.Forms.Button()
        Me.btnTeamAdd = New System.Windows.Forms.Button()
        Me.btnTeamEdit = New System.Windows.Forms.Button()
        Me.colTeamName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdTeamName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblName.Location = New System.Drawing.Point(12, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(134, 24)
        Me.lblName.TabIndex = 18
        Me.lblName.Text = "<Name>"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPersNr
        '
        Me.lblPersNr.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblPersNr.Location = New System.Drawing.Point(12, 58)
        Me.lblPersNr.Name = "lblPersNr"
        Me.lblPersNr.Size = New System.Drawing.Size(157, 24)
        Me.lblPersNr.TabIndex = 20
        Me.lblPersNr.Text = "<PersNr>"
        Me.lblPersNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAbteilung
        '
        Me.lblAbteilung.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblAbteilung.Location = New System.Drawing.Point(12, 107)
        Me.lblAbteilung.Name = "lblAbteilung"
        Me.lblAbteilung.Size = New System.Drawing.Size(157, 24)
        Me.lblAbteilung.TabIndex = 22
        Me.lblAbteilung.Text = "<Abteilung>"
        Me.lblAbteilung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.AutoSize = True
        Me.btnSpeichern.Location = New System.Drawing.Point(15, 208)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(564, 43)
        Me.btnSpeichern.TabIndex = 4
        Me.btnSpeichern.Text = "<Speichern>"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.White
        Me.txtName.Location = New System.Drawing.Point(15, 27)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(236, 20)
        Me.txtName.TabIndex = 0
        '
        'btnName
        '
        Me.btnName.Image = CType(resources.GetObject("btnName.Image"), System.Drawing.Image)
        Me.btnName.Location = New System.Drawing.Point(257, 25)
        Me.btnName.Name = "btnName"
        Me.btnName.Size = New System.Drawing.Size(24, 24)
        Me.btnName.TabIndex = 1
        Me.btnName.UseVisualStyleBackColor = True
        '
        'cboAbteilung
        '
        Me.cboAbteilung.FormattingEnabled = True
        Me.cboAbteilung.Location = New System.Drawing.Point(15, 126)
        Me.cboAbteilung.Name = "cboAbteilung"
        Me.cboAbteilung.Size = New System.Drawing.Size(266, 22)
        Me.cboAbteilung.TabIndex = 3
        '
        'txtPersNr
        '
        Me.txtPersNr.Location = New System.Drawing.Point(15, 77)
        Me.txtPersNr.Name = "txtPersNr"
        Me.txtPersNr.Size = New System.Drawing.Size(266, 20)
        Me.txtPersNr.TabIndex = 2
        '
        'chkActive
        '
        Me.chkActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(15, 174)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(117, 18)
        Me.chkActive.TabIndex = 43
        Me.chkActive.Text = "<aktives Personal>"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblStatus.Location = New System.Drawing.Point(15, 160)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(154, 18)
        Me.lblStatus.TabIndex = 44
        Me.lblStatus.Text = "<Status>"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTeam
        '
        Me.lblTeam.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblTeam.Location = New System.Drawing.Point(310, 9)
        Me.lblTeam.Name = "lblTeam"
        Me.lblTeam.Size = New System.Drawing.Size(157, 24)
        Me.lblTeam.TabIndex = 48
        Me.lblTeam.Text = "<Team>"
        Me.lblTeam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdTeamName
        '
        Me.grdTeamName.AllowUserToAddRows = False
        Me.grdTeamName.AllowUserToDeleteRows = False
        Me.grdTeamName.AllowUserToResizeColumns = False
        Me.grdTeamName.AllowUserToResizeRows = False
        Me.grdTeamName.BackgroundColor = System.Drawing.Color.White
        Me.grdTeamName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdTeamName.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTeamName.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTeamName})
        Me.grdTeamName.Location = New System.Drawing.Point(313, 27)
        Me.grdTeamName.MultiSelect = False
        Me.grdTeamName.Name = "grdTeamName"
        Me.grdTeamName.ReadOnly = True
        Me.grdTeamName.RowHeadersWidth = 30
        Me.grdTeamName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdTeamName.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTeamName.Size = New System.Drawing.Size(266, 165)
        Me.grdTeamName.TabIndex = 49
        '
        'btnTeamDelete
        '
        Me.btnTeamDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTeamDelete.Image = CType(resources.GetObject("btnTeamDelete.Image"), System.Drawing.Image)
        Me.btnTeamDelete.Location = New System.Drawing.Point(503, 2)
        Me.btnTeamDelete.Name = "btnTeamDelete"
        Me.btnTeamDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnTeamDelete.TabIndex = 52
        Me.btnTeamDelete.UseVisualStyleBackColor = True
        '
        'btnTeamAdd
        '
        Me.btnTeamAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTeamAdd.Image = CType(resources.GetObject("btnTeamAdd.Image"), System.Drawing.Image)
        Me.btnTeamAdd.Location = New System.Drawing.Point(529, 2)
        Me.btnTeamAdd.Name = "btnTeamAdd"
        Me.btnTeamAdd.Size = New System.Drawing.Size(24, 24)
        Me.btnTeamAdd.TabIndex = 51
        Me.btnTeamAdd.UseVisualStyleBackColor = True
        '
        'btnTeamEdit
        '
        Me.btnTeamEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTeamEdit.Image = CType(resources.GetObject("btnTeamEdit.Image"), System.Drawing.Image)
        Me.btnTeamEdit.Location = New System.Drawing.Point(555, 2)
        Me.btnTeamEdit.Name = "btnTeamEdit"
        Me.btnTeamEdit.Size = New System.Drawing.Size(24, 24)
        Me.btnTeamEdit.TabIndex = 50
        Me.btnTeamEdit.UseVisualStyleBackColor = True
        '
        'colTeamName
        '
        Me.colTeamName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colTeamName.HeaderText = "<TeamName>"
        Me.colTeamName.Name = "colTeamName"
        Me.colTeamName.ReadOnly = True
        '
        'frmPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(596, 266)
        Me.Controls.Add(Me.btnTeamDelete)
        Me.Controls.Add(Me.btnTeamAdd)
        Me.Controls.Add(Me.btnTeamEdit)
        Me.Controls.Add(Me.grdTeamName)
        Me.Controls.Add(Me.lblTeam)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtPersNr)
        Me.Controls.Add(Me.cboAbteilung)
        Me.Controls.Add(Me.btnName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.lblAbteilung)
        Me.Controls.Add(Me.lblPersNr)
        Me.Controls.Add(Me.lblName)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmPersonal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<Personal-Konfiguration>"
        CType(Me.grdTeamName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblPersNr As System.Windows.Forms.Label
    Friend WithEvents lblAbteilung As System.Windows.Forms.Label
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnName As System.Windows.Forms.Button
    Friend WithEvents cboAbteilung As System.Windows.Forms.ComboBox
    Friend WithEvents txtPersNr As System.Windows.Forms.TextBox
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblTeam As System.Windows.Forms.Label
    Friend WithEvents grdTeamName As System.Windows.Forms.DataGridView
    Friend WithEvents btnTeamDelete As System.Windows.Forms.Button
    Friend WithEvents btnTeamAdd As System.Windows.Forms.Button
    Friend WithEvents btnTeamEdit As System.Windows.Forms.Button
    Friend WithEvents colTeamName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
