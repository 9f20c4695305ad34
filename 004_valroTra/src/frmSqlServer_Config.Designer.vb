<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSqlServer_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSqlServer_Config))
        Me.txtConnectionString = New System.Windows.Forms.TextBox
        Me.lblConnectionString = New System.Windows.Forms.Label
        Me.lblTest1 = New System.Windows.Forms.Label
        Me.lblTest2 = New System.Windows.Forms.Label
        Me.lblTest3 = New System.Windows.Forms.Label
        Me.picTest1 = New System.Windows.Forms.PictureBox
        Me.picTest2 = New System.Windows.Forms.PictureBox
        Me.picTest3 = New System.Windows.Forms.PictureBox
        Me.btnCreateDatabase = New System.Windows.Forms.Button
        Me.btnCreateTablesAndProcedures = New System.Windows.Forms.Button
        Me.btnTest = New System.Windows.Forms.Button
        Me.picAnimation = New System.Windows.Forms.PictureBox
        Me.picAnimationBG = New System.Windows.Forms.PictureBox
        Me.picCross = New System.Windows.Forms.PictureBox
        Me.picTick = New System.Windows.Forms.PictureBox
        Me.picHelp = New System.Windows.Forms.PictureBox
        CType(Me.picTest1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTest2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTest3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAnimation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAnimationBG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCross, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTick, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Location = New System.Drawing.Point(15, 25)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(559, 20)
        Me.txtConnectionString.TabIndex = 1
        Me.txtConnectionString.Text = "Data Source=<Server>\<Instanz>;Initial Catalog=garnovexTimeCatcher;Integrated Security" & _
            "=True"
        '
        'lblConnectionString
        '
        Me.lblConnectionString.AutoSize = True
        Me.lblConnectionString.Location = New System.Drawing.Point(12, 9)
        Me.lblConnectionString.Name = "lblConnectionString"
        Me.lblConnectionString.Size = New System.Drawing.Size(100, 13)
        Me.lblConnectionString.TabIndex = 6
        Me.lblConnectionString.Text = "<ConnectionString>"
        '
        'lblTest1
        '
        Me.lblTest1.AutoSize = True
        Me.lblTest1.Location = New System.Drawing.Point(167, 84)
        Me.lblTest1.Name = "lblTest1"
        Me.lblTest1.Size = New System.Drawing.Size(124, 13)
        Me.lblTest1.TabIndex = 8
        Me.lblTest1.Text = "<SQL Server erreichbar>"
        '
        'lblTest2
        '
        Me.lblTest2.AutoSize = True
        Me.lblTest2.Location = New System.Drawing.Point(167, 115)
        Me.lblTest2.Name = "lblTest2"
        Me.lblTest2.Size = New System.Drawing.Size(126, 13)
        Me.lblTest2.TabIndex = 9
        Me.lblTest2.Text = "<Datenbank vorhanden>"
        '
        'lblTest3
        '
        Me.lblTest3.AutoSize = True
        Me.lblTest3.Location = New System.Drawing.Point(167, 146)
        Me.lblTest3.Name = "lblTest3"
        Me.lblTest3.Size = New System.Drawing.Size(173, 13)
        Me.lblTest3.TabIndex = 10
        Me.lblTest3.Text = "<Tabellen/Prozeduren vorhanden>"
        '
        'picTest1
        '
        Me.picTest1.ErrorImage = Nothing
        Me.picTest1.Image = CType(resources.GetObject("picTest1.Image"), System.Drawing.Image)
        Me.picTest1.InitialImage = Nothing
        Me.picTest1.Location = New System.Drawing.Point(136, 78)
        Me.picTest1.Name = "picTest1"
        Me.picTest1.Size = New System.Drawing.Size(25, 25)
        Me.picTest1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTest1.TabIndex = 40
        Me.picTest1.TabStop = False
        '
        'picTest2
        '
        Me.picTest2.ErrorImage = Nothing
        Me.picTest2.Image = CType(resources.GetObject("picTest2.Image"), System.Drawing.Image)
        Me.picTest2.InitialImage = Nothing
        Me.picTest2.Location = New System.Drawing.Point(136, 109)
        Me.picTest2.Name = "picTest2"
        Me.picTest2.Size = New System.Drawing.Size(25, 25)
        Me.picTest2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTest2.TabIndex = 41
        Me.picTest2.TabStop = False
        '
        'picTest3
        '
        Me.picTest3.ErrorImage = Nothing
        Me.picTest3.Image = CType(resources.GetObject("picTest3.Image"), System.Drawing.Image)
        Me.picTest3.InitialImage = Nothing
        Me.picTest3.Location = New System.Drawing.Point(136, 140)
        Me.picTest3.Name = "picTest3"
        Me.picTest3.Size = New System.Drawing.Size(25, 25)
        Me.picTest3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTest3.TabIndex = 42
        Me.picTest3.TabStop = False
        '
        'btnCreateDatabase
        '
        Me.btnCreateDatabase.Location = New System.Drawing.Point(368, 109)
        Me.btnCreateDatabase.Name = "btnCreateDatabase"
        Me.btnCreateDatabase.Size = New System.Drawing.Size(206, 25)
        Me.btnCreateDatabase.TabIndex = 2
        Me.btnCreateDatabase.Text = "<Datenbank jetzt anlegen>"
        Me.btnCreateDatabase.UseVisualStyleBackColor = True
        Me.btnCreateDatabase.Visible = False
        '
        'btnCreateTablesAndProcedures
        '
        Me.btnCreateTablesAndProcedures.Location = New System.Drawing.Point(368, 140)
        Me.btnCreateTablesAndProcedures.Name = "btnCreateTablesAndProcedures"
        Me.btnCreateTablesAndProcedures.Size = New System.Drawing.Size(206, 25)
        Me.btnCreateTablesAndProcedures.TabIndex = 3
        Me.btnCreateTablesAndProcedures.Text = "<Tabellen/Prozeduren jetzt anlegen>"
        Me.btnCreateTablesAndProcedures.UseVisualStyleBackColor = True
        Me.btnCreateTablesAndProcedures.Visible = False
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(580, 22)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(62, 25)
        Me.btnTest.TabIndex = 0
        Me.btnTest.Text = "<Test>"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'picAnimation
        '
        Me.picAnimation.ErrorImage = Nothing
        Me.picAnimation.Image = CType(resources.GetObject("picAnimation.Image"), System.Drawing.Image)
        Me.picAnimation.InitialImage = Nothing
        Me.picAnimation.Location = New System.Drawing.Point(35, 94)
        Me.picAnimation.Name = "picAnimation"
        Me.picAnimation.Size = New System.Drawing.Size(55, 55)
        Me.picAnimation.TabIndex = 43
        Me.picAnimation.TabStop = False
        Me.picAnimation.Visible = False
        '
        'picAnimationBG
        '
        Me.picAnimationBG.ErrorImage = Nothing
        Me.picAnimationBG.Image = CType(resources.GetObject("picAnimationBG.Image"), System.Drawing.Image)
        Me.picAnimationBG.InitialImage = Nothing
        Me.picAnimationBG.Location = New System.Drawing.Point(15, 74)
        Me.picAnimationBG.Name = "picAnimationBG"
        Me.picAnimationBG.Size = New System.Drawing.Size(95, 95)
        Me.picAnimationBG.TabIndex = 44
        Me.picAnimationBG.TabStop = False
        Me.picAnimationBG.Visible = False
        '
        'picCross
        '
        Me.picCross.ErrorImage = Nothing
        Me.picCross.Image = CType(resources.GetObject("picCross.Image"), System.Drawing.Image)
        Me.picCross.InitialImage = Nothing
        Me.picCross.Location = New System.Drawing.Point(77, 173)
        Me.picCross.Name = "picCross"
        Me.picCross.Size = New System.Drawing.Size(25, 25)
        Me.picCross.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCross.TabIndex = 45
        Me.picCross.TabStop = False
        Me.picCross.Visible = False
        '
        'picTick
        '
        Me.picTick.ErrorImage = Nothing
        Me.picTick.Image = CType(resources.GetObject("picTick.Image"), System.Drawing.Image)
        Me.picTick.InitialImage = Nothing
        Me.picTick.Location = New System.Drawing.Point(46, 173)
        Me.picTick.Name = "picTick"
        Me.picTick.Size = New System.Drawing.Size(25, 25)
        Me.picTick.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTick.TabIndex = 46
        Me.picTick.TabStop = False
        Me.picTick.Visible = False
        '
        'picHelp
        '
        Me.picHelp.ErrorImage = Nothing
        Me.picHelp.Image = CType(resources.GetObject("picHelp.Image"), System.Drawing.Image)
        Me.picHelp.InitialImage = Nothing
        Me.picHelp.Location = New System.Drawing.Point(15, 173)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.Size = New System.Drawing.Size(25, 25)
        Me.picHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picHelp.TabIndex = 47
        Me.picHelp.TabStop = False
        Me.picHelp.Visible = False
        '
        'frmSqlServer_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(654, 199)
        Me.Controls.Add(Me.picHelp)
        Me.Controls.Add(Me.picTick)
        Me.Controls.Add(Me.picCross)
        Me.Controls.Add(Me.picAnimation)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnCreateTablesAndProcedures)
        Me.Controls.Add(Me.btnCreateDatabase)
        Me.Controls.Add(Me.picTest3)
        Me.Controls.Add(Me.picTest2)
        Me.Controls.Add(Me.picTest1)
        Me.Controls.Add(Me.lblTest3)
        Me.Controls.Add(Me.lblTest2)
        Me.Controls.Add(Me.lblTest1)
        Me.Controls.Add(Me.txtConnectionString)
        Me.Controls.Add(Me.lblConnectionString)
        Me.Controls.Add(Me.picAnimationBG)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSqlServer_Config"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "<SQL Server - Configuration>"
        CType(Me.picTest1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTest2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTest3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAnimation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAnimationBG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCross, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTick, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents lblConnectionString As System.Windows.Forms.Label
    Friend WithEvents lblTest1 As System.Windows.Forms.Label
    Friend WithEvents lblTest2 As System.Windows.Forms.Label
    Friend WithEvents lblTest3 As System.Windows.Forms.Label
    Friend WithEvents picTest1 As System.Windows.Forms.PictureBox
    Friend WithEvents picTest2 As System.Windows.Forms.PictureBox
    Friend WithEvents picTest3 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCreateDatabase As System.Windows.Forms.Button
    Friend WithEvents btnCreateTablesAndProcedures As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents picAnimation As System.Windows.Forms.PictureBox
    Friend WithEvents picAnimationBG As System.Windows.Forms.PictureBox
    Friend WithEvents picCross As System.Windows.Forms.PictureBox
    Friend WithEvents picTick As System.Windows.Forms.PictureBox
    Friend WithEvents picHelp As System.Windows.Forms.PictureBox
End Class
