Imports System.IO
Imports ObroVik.MSO

''' <summary>
''' Working days and holidays. The holidays come from the file named by HolidayListFile: one date per
''' line in the computer's date format (yyyy-MM-dd is read everywhere), optionally followed by "|" and
''' the holiday's name; blank lines are skipped. Saturday and Sunday are working days only when
''' SaturdayIsWorkDay or SundayIsWorkDay is set. Both are read once, when the instance is made.
''' </summary>
Public Class clsHoliday

    Private objLang As clsLanguages
    Private _holidays As New List(Of Date)
    Private _saturdayisworkday As Boolean
    Private _sundayisworkday As Boolean

    ' The working-day list last asked for and the day names it allows, so a statistic that asks
    ' for the same person's days again and again parses them once.
    Private _lastworkingdays As String = Nothing
    Private _lastdaynames As New List(Of String)

    Public Sub New()
        If OBDELIXAddinModule.CurrentInstance Is Nothing Then
            objLang = New clsLanguages
        Else
            objLang = DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        End If

        _saturdayisworkday = SaturdayIsWorkDay
        _sundayisworkday = SundayIsWorkDay
        LoadHolidays(HolidayListFile)
    End Sub

    ''' <summary>
    ''' A value that is no date is reported with General.TXT0030 and skipped; the other lines still
    ''' count. A missing file gives no holidays.
    ''' </summary>
    Private Sub LoadHolidays(ByVal file As String)
        Dim strDate As String

        Try
            If file Is Nothing OrElse Not IO.File.Exists(file) Then Exit Sub

            For Each strLine As String In IO.File.ReadAllLines(file)
                strDate = strLine.Split("|"c)(0).Trim
                If strDate.Length = 0 Then Continue For

                If IsDate(strDate) Then
                    _holidays.Add(CDate(strDate).Date)
                Else
                    MessageBox.Show(objLang.General.TXT0030.Replace("1%", strDate), strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Next
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' False for a holiday, and for Saturday or Sunday unless the setting makes it a working day.
    ''' </summary>
    Friend Function IsWorkday(ByVal day As Date) As Boolean
        If _holidays.Contains(day.Date) Then Return False

        Select Case day.DayOfWeek
            Case DayOfWeek.Saturday
                Return _saturdayisworkday
            Case DayOfWeek.Sunday
                Return _sundayisworkday
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' As IsWorkday(day), and the day must also be one of a person's working days, a list such as
    ''' "Mo,Di,Mi,Do,Fr" of the garnovexAbsence weekday texts that clsDateAndTime reads. A list that
    ''' clsDateAndTime rejects allows no day.
    ''' </summary>
    Friend Function IsWorkday(ByVal day As Date, ByVal workingdays As String) As Boolean
        If Not IsWorkday(day) Then Return False
        Return GetDayNames(workingdays).Contains(GetDayName(day))
    End Function

    ''' <summary>
    ''' Counts the days from startdate to enddate, both included, that are working days by
    ''' IsWorkday(day, workingdays). An end before the start gives 0.
    ''' </summary>
    Friend Function GetWorkDays(ByVal startdate As Date, ByVal enddate As Date, ByVal workingdays As String) As Integer
        Dim days As Integer = 0
        Dim day As Date = startdate.Date

        While day <= enddate.Date
            If IsWorkday(day, workingdays) Then days += 1
            day = day.AddDays(1)
        End While

        Return days
    End Function

    ''' <summary>
    ''' Hands the holidays to a scheduler, which marks them in its views.
    ''' </summary>
    Friend Sub FillHolidays(ByVal sch As DevExpress.XtraScheduler.SchedulerControl)
        sch.Holidays.Clear()
        sch.Holidays.AddRange(_holidays)
    End Sub

    Private Function GetDayName(ByVal day As Date) As String
        Select Case day.DayOfWeek
            Case DayOfWeek.Monday
                Return objLang.garnovexAbsence.TXT0131.ToLower
            Case DayOfWeek.Tuesday
                Return objLang.garnovexAbsence.TXT0132.ToLower
            Case DayOfWeek.Wednesday
                Return objLang.garnovexAbsence.TXT0133.ToLower
            Case DayOfWeek.Thursday
                Return objLang.garnovexAbsence.TXT0134.ToLower
            Case DayOfWeek.Friday
                Return objLang.garnovexAbsence.TXT0135.ToLower
            Case DayOfWeek.Saturday
                Return objLang.garnovexAbsence.TXT0136.ToLower
            Case Else
                Return objLang.garnovexAbsence.TXT0137.ToLower
        End Select
    End Function

    ''' <summary>
    ''' The lower-case day names of a working-day list, parsed and put in order by clsDateAndTime.
    ''' </summary>
    Private Function GetDayNames(ByVal workingdays As String) As List(Of String)
        Dim objDateAndTime As clsDateAndTime

        If workingdays <> _lastworkingdays Then
            _lastworkingdays = workingdays
            _lastdaynames = New List(Of String)
            objDateAndTime = New clsDateAndTime
            If objDateAndTime.IsValidWorkingDays(workingdays, False) Then
                _lastdaynames.AddRange(objDateAndTime.GetFormattedWorkingDays().ToLower.Split(","c))
            End If
        End If

        Return _lastdaynames
    End Function

End Class
