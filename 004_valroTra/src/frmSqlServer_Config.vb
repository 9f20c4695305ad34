' Lets the user enter and test a SQL Server connection string from a dialog, and create the
' database or its tables and procedures when a check fails. Each action builds a new
' clsSqlServerTester from the text box and the module given to the constructor. It runs one of the
' tester's methods on a background thread and pumps UI messages until that thread ends. Only after
' the thread ends does it read the tester's result flags and set the tick and cross images. Load
' must run first, because it sets objLang, which the create actions use for their error messages.
Imports ObroVik.MSO
Imports System.Threading

Public Class frmSqlServer_Config

    ''' <summary>
    ''' Worker thread of the current action; it is replaced on each run.
    ''' </summary>
    Dim thr As Thread
    ''' <summary>
    ''' Tester from the most recent action; its result flags are read only after the thread running
    ''' it has ended.
    ''' </summary>
    Dim chk As clsSqlServerTester
    Dim objLang As clsLanguages
    ''' <summary>
    ''' Module passed to every tester this dialog builds; it is set once in the constructor.
    ''' </summary>
    Dim mdl As clsSqlServerTester.enuModul


    Public Sub New(ByVal Modul As clsSqlServerTester.enuModul)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.mdl = Modul

    End Sub

    Private Sub frmSqlServer_Config_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try


            objLang = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
            Me.Text = objLang.garnovexTimeCatcher.TXT0060
            Me.lblConnectionString.Text = objLang.garnovexTimeCatcher.TXT0039
            Me.btnTest.Text = objLang.garnovexTimeCatcher.TXT0040
            Me.lblTest1.Text = objLang.garnovexTimeCatcher.TXT0061
            Me.lblTest2.Text = objLang.garnovexTimeCatcher.TXT0062
            Me.lblTest3.Text = objLang.garnovexTimeCatcher.TXT0063
            Me.btnCreateDatabase.Text = objLang.garnovexTimeCatcher.TXT0064
            Me.btnCreateTablesAndProcedures.Text = objLang.garnovexTimeCatcher.TXT0065

            ' Fills the text box from the shared setting, so the dialog opens with the stored
            ' connection string.
            Me.txtConnectionString.Text = SqlServerConnectionString


        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        ' Only Test writes the edited text back to the shared setting; the create buttons use the
        ' text box as it is without storing it.
        SqlServerConnectionString = Me.txtConnectionString.Text
        StartSqlTest()
    End Sub

    Private Sub btnCreateDatabase_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateDatabase.Click
        CreateDatabase()
    End Sub

    Private Sub btnCreateTablesAndProcedures_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateTablesAndProcedures.Click
        CreateTablesAndProcedures()
    End Sub

    ''' <summary>
    ''' The checks form a chain: indicators reset to the help image, and each later check is shown
    ''' only if the earlier one passed. The first failure shows a cross, reveals the matching create
    ''' button (not for a failed connection) and leaves later indicators on the help image.
    ''' </summary>
    Private Sub StartSqlTest()
        Try
            Me.picAnimationBG.Visible = True
            Me.picAnimation.Visible = True
            ' Disabling Test and hiding both create buttons stops another action from starting
            ' through the message pumping below.
            Me.btnTest.Enabled = False
            Me.picTest1.Image = Me.picHelp.Image
            Me.picTest2.Image = Me.picHelp.Image
            Me.picTest3.Image = Me.picHelp.Image
            Me.btnCreateDatabase.Visible = False
            Me.btnCreateTablesAndProcedures.Visible = False

            chk = New clsSqlServerTester(Me.txtConnectionString.Text, Me.mdl)
            thr = New Thread(AddressOf chk.StartCheck)
            thr.IsBackground = True
            thr.Start()

            ' Waits for the worker while Application.DoEvents keeps the form painting and the
            ' animation visible.
            While thr.IsAlive
                Application.DoEvents()
            End While

            Me.picAnimationBG.Visible = False
            Me.picAnimation.Visible = False
            Me.btnTest.Enabled = True

            If chk.SqlServerConnectionIsOK Then
                Me.picTest1.Image = Me.picTick.Image
            Else
                Me.picTest1.Image = Me.picCross.Image
                Exit Sub
            End If

            If chk.DatabaseAvailabilityIsOK Then
                Me.picTest2.Image = Me.picTick.Image
            Else
                Me.picTest2.Image = Me.picCross.Image
                Me.btnCreateDatabase.Visible = True
                Exit Sub
            End If

            If chk.TablesAndProceduresAvailabilityIsOK Then
                Me.picTest3.Image = Me.picTick.Image
            Else
                Me.picTest3.Image = Me.picCross.Image
                Me.btnCreateTablesAndProcedures.Visible = True
                Exit Sub
            End If


        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the database and then runs the full check again on the same tester, so the flags
    ''' reflect the state after creation. picTest1 is not updated here.
    ''' </summary>
    Private Sub CreateDatabase()
        Try

            Me.picAnimationBG.Visible = True
            Me.picAnimation.Visible = True
            Me.btnTest.Enabled = False
            Me.btnCreateDatabase.Visible = False
            Me.btnCreateTablesAndProcedures.Visible = False

            chk = New clsSqlServerTester(Me.txtConnectionString.Text, Me.mdl)
            thr = New Thread(AddressOf chk.CreateDatabase)
            thr.IsBackground = True
            thr.Start()

            While thr.IsAlive
                Application.DoEvents()
            End While

            ' Second run on the same tester object, after creation has finished.
            thr = New Thread(AddressOf chk.StartCheck)
            thr.IsBackground = True
            thr.Start()

            While thr.IsAlive
                Application.DoEvents()
            End While

            Me.picAnimationBG.Visible = False
            Me.picAnimation.Visible = False
            Me.btnTest.Enabled = True


            If chk.DatabaseAvailabilityIsOK Then
                Me.picTest2.Image = Me.picTick.Image
            Else
                Me.picTest2.Image = Me.picCross.Image
                ' If the database is still unavailable after creation, Test stays disabled and an
                ' error message is shown.
                Me.btnTest.Enabled = False
                MessageBox.Show(objLang.garnovexTimeCatcher.TXT0066, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If chk.TablesAndProceduresAvailabilityIsOK Then
                Me.picTest3.Image = Me.picTick.Image
            Else
                Me.picTest3.Image = Me.picCross.Image
                Me.btnCreateTablesAndProcedures.Visible = True
                Exit Sub
            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as CreateDatabase, for the tables and procedures; only the third indicator is
    ''' updated afterwards.
    ''' </summary>
    Private Sub CreateTablesAndProcedures()
        Try

            Me.picAnimationBG.Visible = True
            Me.picAnimation.Visible = True
            Me.btnTest.Enabled = False
            Me.btnCreateDatabase.Visible = False
            Me.btnCreateTablesAndProcedures.Visible = False

            chk = New clsSqlServerTester(Me.txtConnectionString.Text, Me.mdl)
            thr = New Thread(AddressOf chk.CreateTablesAndProcedures)
            thr.IsBackground = True
            thr.Start()

            While thr.IsAlive
                Application.DoEvents()
            End While

            thr = New Thread(AddressOf chk.StartCheck)
            thr.IsBackground = True
            thr.Start()

            While thr.IsAlive
                Application.DoEvents()
            End While

            Me.picAnimationBG.Visible = False
            Me.picAnimation.Visible = False
            Me.btnTest.Enabled = True


            If chk.TablesAndProceduresAvailabilityIsOK Then
                Me.picTest3.Image = Me.picTick.Image
            Else
                Me.picTest3.Image = Me.picCross.Image
                ' If the tables and procedures are still unavailable, Test stays disabled and an
                ' error message is shown.
                Me.btnTest.Enabled = False
                MessageBox.Show(objLang.garnovexTimeCatcher.TXT0067, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

End Class
