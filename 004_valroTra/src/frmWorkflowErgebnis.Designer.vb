Partial Class frmWorkflowErgebnis

#Region " Vom Forms-Designer generierter Code "

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  'WICHTIG: Der folgende Code wird vom Windows Form-Designer benötigt.
  'Er kann mit dem Windows Form-Designer bearbeitet werden.  
  'Die Bearbeitung mit dem Code-Editor ist nicht möglich.
  Friend WithEvents panEingabe As System.Windows.Forms.Panel
  Friend WithEvents txtAntragshistorie As System.Windows.Forms.TextBox
  Friend WithEvents lblAntragshistorie As System.Windows.Forms.Label
  Friend WithEvents picAbgelehnt As System.Windows.Forms.PictureBox
  Friend WithEvents picGenehmigt As System.Windows.Forms.PictureBox
  Friend WithEvents lblErgebnis As System.Windows.Forms.Label
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkflowErgebnis))
    Me.panEingabe = New System.Windows.Forms.Panel()
    Me.lblErgebnis = New System.Windows.Forms.Label()
    Me.picAbgelehnt = New System.Windows.Forms.PictureBox()
    Me.picGenehmigt = New System.Windows.Forms.PictureBox()
    Me.txtAntragshistorie = New System.Windows.Forms.TextBox()
    Me.lblAntragshistorie = New System.Windows.Forms.Label()
    Me.panEingabe.SuspendLayout()
    CType(Me.picAbgelehnt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picGenehmigt, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'panEingabe
    '
    Me.panEingabe.BackColor = System.Drawing.Color.Transparent
    Me.panEingabe.Controls.Add(Me.lblErgebnis)
    Me.panEingabe.Controls.Add(Me.picAbgelehnt)
    Me.panEingabe.Controls.Add(Me.picGenehmigt)
    Me.panEingabe.Controls.Add(Me.txtAntragshistorie)
    Me.panEingabe.Controls.Add(Me.lblAntragshistorie)
    Me.panEingabe.Location = New System.Drawing.Point(12, 12)
    Me.panEingabe.Name = "panEingabe"
    Me.panEingabe.Size = New System.Drawing.Size(506, 474)
    Me.panEingabe.TabIndex = 17
    '
    'lblErgebnis
    '
    Me.lblErgebnis.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.lblErgebnis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.lblErgebnis.Location = New System.Drawing.Point(52, 19)
    Me.lblErgebnis.Name = "lblErgebnis"
    Me.lblErgebnis.Size = New System.Drawing.Size(432, 23)
    Me.lblErgebnis.TabIndex = 30
    Me.lblErgebnis.Text = "<Ihr Antrag wurde abgelehnt>"
    '
    'picAbgelehnt
    '
    Me.picAbgelehnt.Image = CType(resources.GetObject("picAbgelehnt.Image"), System.Drawing.Image)
    Me.picAbgelehnt.Location = New System.Drawing.Point(22, 15)
    Me.picAbgelehnt.Name = "picAbgelehnt"
    Me.picAbgelehnt.Size = New System.Drawing.Size(24, 24)
    Me.picAbgelehnt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.picAbgelehnt.TabIndex = 29
    Me.picAbgelehnt.TabStop = False
    '
    'picGenehmigt
    '
    Me.picGenehmigt.Image = CType(resources.GetObject("picGenehmigt.Image"), System.Drawing.Image)
    Me.picGenehmigt.Location = New System.Drawing.Point(22, 15)
    Me.picGenehmigt.Name = "picGenehmigt"
    Me.picGenehmigt.Size = New System.Drawing.Size(24, 24)
    Me.picGenehmigt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.picGenehmigt.TabIndex = 28
    Me.picGenehmigt.TabStop = False
    '
    'txtAntragshistorie
    '
    Me.txtAntragshistorie.BackColor = System.Drawing.Color.WhiteSmoke
    Me.txtAntragshistorie.Font = New System.Drawing.Font("Arial", 8.25!)
    Me.txtAntragshistorie.Location = New System.Drawing.Point(22, 80)
    Me.txtAntragshistorie.Multiline = True
    Me.txtAntragshistorie.Name = "txtAntragshistorie"
    Me.txtAntragshistorie.ReadOnly = True
    Me.txtAntragshistorie.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtAntragshistorie.Size = New System.Drawing.Size(462, 372)
    Me.txtAntragshistorie.TabIndex = 17
    '
    'lblAntragshistorie
    '
    Me.lblAntragshistorie.BackColor = System.Drawing.Color.Transparent
    Me.lblAntragshistorie.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblAntragshistorie.Location = New System.Drawing.Point(19, 62)
    Me.lblAntragshistorie.Name = "lblAntragshistorie"
    Me.lblAntragshistorie.Size = New System.Drawing.Size(197, 22)
    Me.lblAntragshistorie.TabIndex = 15
    Me.lblAntragshistorie.Text = "<Antragshistorie>"
    Me.lblAntragshistorie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'frmWorkflowErgebnis
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(548, 515)
    Me.Controls.Add(Me.panEingabe)
    Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.Location = New System.Drawing.Point(0, 0)
    Me.Name = "frmWorkflowErgebnis"
    Me.Text = "frmWorkflowErgebnis"
    Me.panEingabe.ResumeLayout(False)
    Me.panEingabe.PerformLayout()
    CType(Me.picAbgelehnt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picGenehmigt, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
