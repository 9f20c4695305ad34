''' <summary>
''' Switches one window between a times control and a statistics control, keeping only one visible
''' at a time. Load takes the language object from the running add-in and gives this form to both
''' controls. Shown then opens the times view, whose title needs that language object.
''' </summary>
Public Class frmTimeCatcherMain
    Private objLang As clsLanguages
    Private myDataAdapter As IDataAdapter = Nothing

    Private Sub frmTimeCatcherMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        objLang = TryCast(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        Me.ucTimeCatcherTimes.SetParentForm(Me)
        Me.ucTimeCatcherStatistic.SetParentForm(Me)
    End Sub

    Private Sub frmTimeCatcherMain_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' The times view is the default on first display.
        Me.ShowTimes()
    End Sub

    Friend Sub ShowTimes()
        Try
            Me.Text = "garnovexTimeCatcher - " & Me.objLang.garnovexTimeCatcher.TXT0001
            Me.ucTimeCatcherTimes.Visible = True
            Me.ucTimeCatcherStatistic.Visible = False
        Catch ex As Exception
            ' Errors go to HandleExeption instead of reaching the caller.
            HandleExeption(ex)
        End Try
    End Sub

    Friend Sub ShowStatistic()
        Try
            Me.Text = "garnovexTimeCatcher " & Me.objLang.garnovexTimeCatcher.TXT0002
            Me.ucTimeCatcherTimes.Visible = False
            Me.ucTimeCatcherStatistic.Visible = True
            ' The report reloads each time the statistics view opens.
            Me.ucTimeCatcherStatistic.LoadReport()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The value is only stored here, and this form never sets or reads it itself.
    ''' </summary>
    Friend Property DataAdapter As IDataAdapter
        Get
            Return Me.myDataAdapter
        End Get
        Set(ByVal value As IDataAdapter)
            Me.myDataAdapter = value
        End Set
    End Property

    Friend Property Lang As clsLanguages
        Get
            Return Me.objLang
        End Get
        Set(ByVal value As clsLanguages)
            Me.objLang = value
        End Set
    End Property
End Class
