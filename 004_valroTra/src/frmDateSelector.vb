''' <summary>
''' Lets the user pick a date range on a calendar and reports its calendar day count and working day
''' count. The range is set with two clicks. Calendar_MouseClick rebuilds the calendar selection
''' from them, and ShowDaysInfo reads it back into ordered start and end dates and computes both
''' counts. Holidays come from clsHoliday through a hidden scheduler control. After the form closes,
''' the caller reads the results through the getters and IsCancel.
''' </summary>
Public Class frmDateSelector

#Region " Declarations "

    Private _clsHol As clsHoliday
    Private _startdate As DateTime
    Private _enddate As DateTime
    Private _workdays As Integer = 0
    Private _weekdays As Integer = 0
    ''' <summary>
    ''' Stays True unless OK is pressed, so closing the form any other way reports a cancel.
    ''' </summary>
    Private _iscancel As Boolean = True
    ''' <summary>
    ''' Drives the two-click selection: the first click sets the start, the second sets the end, and
    ''' a third click starts a new range.
    ''' </summary>
    Private _clickstate As enumClickState = enumClickState.NoSelection
    Private objLang As clsLanguages = DirectCast(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang

    Private Enum enumClickState
        NoSelection
        StartDateSelected
        EndDateSelected
    End Enum

#End Region

#Region " Events "

    Private Sub frmDateSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = objLang.General.TXT0026
            Calendar.DateTime = Date.Today.AddMonths(12)
            Calendar.DateTime = Date.Today

            ' This scheduler is never shown. It only carries the holidays for the calendar and is
            ' disposed together with the form.
            Dim sch As New DevExpress.XtraScheduler.SchedulerControl
            AddHandler Me.Disposed, Sub(s As Object, args As System.EventArgs) sch.Dispose()

            _clsHol = New clsHoliday
            _clsHol.FillHolidays(sch)
            Calendar.SchedulerControl = sch

            ShowDaysInfo()
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        Finally
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        _iscancel = False
        Me.Close()
    End Sub

    Private Sub Calendar_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Calendar.MouseClick
        Dim info As DevExpress.XtraEditors.Calendar.CalendarHitInfo
        Try
            info = Calendar.GetHitInfo(e)
            ' Clicks that hit no calendar element leave the click state unchanged.
            If info.HitObject Is Nothing = False Then
                If _clickstate = enumClickState.StartDateSelected Then
                    _enddate = info.HitDate
                    _clickstate = enumClickState.EndDateSelected
                Else
                    _startdate = info.HitDate
                    _clickstate = enumClickState.StartDateSelected
                End If
            End If

            ' The dates are added one by one from the earlier to the later date. For start the
            ' 10th and end the 7th, x is 3 and the 7th to the 10th are selected.
            If _clickstate = enumClickState.EndDateSelected Then
                Calendar.Selection.Clear()
                If _startdate > _enddate Then
                    Dim x As Integer = (_startdate.Subtract(_enddate)).Days
                    For i As Integer = 0 To x
                        Calendar.Selection.Add(_enddate.Date.AddDays(i))
                    Next
                Else
                    Dim x As Integer = (_enddate.Subtract(_startdate)).Days
                    For i As Integer = 0 To x
                        Calendar.Selection.Add(_startdate.Date.AddDays(i))
                    Next
                End If
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        Finally
            ' Runs in Finally so the labels are refreshed even when the click handling failed.
            ShowDaysInfo()
            info = Nothing
        End Try
    End Sub

#End Region

#Region " Methods "

    Friend Function GetStartDate() As Date
        Return _startdate
    End Function

    Friend Function GetEndDate() As Date
        Return _enddate
    End Function

    Friend Function GetWorkDays() As Integer
        Return _workdays
    End Function

    Friend Function GetWeekDays() As Integer
        Return _weekdays
    End Function

    Friend Function IsCancel() As Boolean
        Return _iscancel
    End Function

    Private Sub ShowDaysInfo()
        Try
            ' Reorders the selection so that _startdate is never after _enddate, whichever
            ' direction the user clicked in.
            If Calendar.SelectionStart > Calendar.SelectionEnd Then
                _startdate = Calendar.SelectionEnd
                _enddate = Calendar.SelectionStart

            Else
                _startdate = Calendar.SelectionStart
                _enddate = Calendar.SelectionEnd
            End If

            ' Counts both ends of the range, so the 7th to the 10th gives 3 + 1 = 4 days.
            _weekdays = CInt(DateDiff(DateInterval.Day, _startdate, _enddate)) + 1
            _workdays = _clsHol.GetWorkDays(_startdate, _enddate, objLang.garnovexAbsence.TXT0138)

            ' Counts are shown only once both ends have been chosen. Until then the labels stay
            ' empty, although the fields are still updated.
            If _clickstate = enumClickState.EndDateSelected Then
                lblWorkDays.Text = CStr(_workdays) + " " & objLang.General.TXT0018
                lblWeekDays.Text = CStr(_weekdays) + " " & objLang.General.TXT0019
            Else
                lblWorkDays.Text = String.Empty
                lblWeekDays.Text = String.Empty
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        Finally
        End Try
    End Sub

#End Region

End Class
