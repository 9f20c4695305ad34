' Lists accounting periods and shows them in a ListBox, latest first. Each XML file in
' PersonalAccountsDataPath whose name encodes a start and end date becomes a row, read through
' GetStartDate and GetEndDate; a file whose dates cannot be read is left out. One open period that
' follows the latest row is then appended and kept in _startdate and _enddate. It starts the day
' after the latest end, or on 1 January of the current year when there are no rows, and
' GetNextAccountsEnddate works out where it ends.
Imports System.Windows.Forms

Public Class clsAccounts

#Region " ------------------------------------------- Private Variables ---------------------------------------------"

    ''' <summary>
    ''' One row per period: StartDate, EndDate, FileName (full path) and DisplayValue. SortList
    ''' replaces this table with a sorted copy, so any reference taken earlier no longer points at
    ''' the current table.
    ''' </summary>
    Private _accountslist As DataTable
    Private _startdate As Date
    Private _enddate As Date

#End Region

#Region " ------------------------------------------- Constructor ---------------------------------------------------"

    Public Sub New()
        Dim accounstfile_info As IO.FileInfo
        Dim accounstslist_line() As Object
        Try
            ' db anlegen
            _accountslist = New DataTable("AccountsList")
            _accountslist.Columns.Add("StartDate", GetType(Date))
            _accountslist.Columns.Add("EndDate", GetType(Date))
            _accountslist.Columns.Add("FileName", GetType(String))
            _accountslist.Columns.Add("DisplayValue", GetType(String))

            ' Dateien einlesen
            Dim accountsfiles() As String
            Dim pathAccounts As String = PersonalAccountsDataPath
            ' If the folder cannot be read, control jumps to the outer Catch before the open
            ' period is appended, so the table stays empty.
            accountsfiles = IO.Directory.GetFiles(pathAccounts, "garnovexAbsence_PersonalAccountsData_*_*.xml", IO.SearchOption.TopDirectoryOnly)

            ' Daten aus Dateien @accountslist laden
            For Each AccountsFile As String In accountsfiles
                accounstfile_info = New IO.FileInfo(AccountsFile)

                Try
                    ' Four slots in the order of the four columns added above, because Rows.Add
                    ' maps the values by position.
                    accounstslist_line = New Object(3) {}
                    accounstslist_line.SetValue(GetStartDate(accounstfile_info.Name), 0)
                    accounstslist_line.SetValue(GetEndDate(accounstfile_info.Name), 1)
                    accounstslist_line.SetValue(AccountsFile, 2)
                    ' A file covering 1 Jan to 31 Dec shows both dates in the current culture's
                    ' short date format, joined by " - ".
                    accounstslist_line.SetValue(FormatDateTime(CType(accounstslist_line(0).ToString, Date), DateFormat.ShortDate) & " - " &
                                                FormatDateTime(CType(accounstslist_line(1).ToString, Date), DateFormat.ShortDate), 3)
                    _accountslist.Rows.Add(accounstslist_line)
                Catch ex As Exception
                    HandleExeption(ex)
                End Try

            Next

            ' nächsten Kontostand anfügen AccountList abschließen
            _startdate = GetNextAccountsStartdate()
            ' GetNextAccountsEnddate calls GetNextAccountsStartdate again, so the list is sorted a
            ' second time here.
            _enddate = GetNextAccountsEnddate()

            accounstslist_line = New Object(3) {}
            accounstslist_line.SetValue(_startdate, 0)
            accounstslist_line.SetValue(_enddate, 1)
            ' The open period points at PersonalAccountsDataFile instead of a dated file. Its
            ' display text ends with " -" because it has no end yet.
            accounstslist_line.SetValue(PersonalAccountsDataFile, 2)
            accounstslist_line.SetValue(FormatDateTime(CType(accounstslist_line(0).ToString, Date), DateFormat.ShortDate) & " -", 3)
            _accountslist.Rows.Add(accounstslist_line)

        Catch ex As Exception
            HandleExeption(ex)

        Finally
            accounstslist_line = Nothing
            accounstfile_info = Nothing

        End Try
    End Sub

#End Region

#Region " ------------------------------------------- Public Functions / Subs ---------------------------------------"

    Friend Sub FillList(ByRef ctrl As ListBox)
        Try
            ' sortieren
            SortList()

            ' control füllen
            ctrl.Items.Clear()
            For Each row As DataRow In _accountslist.Rows
                ' Key carries the file path and Value the display text; DisplayMember and
                ' ValueMember below bind to these two.
                ctrl.Items.Add(New KeyValuePair(Of String, String)(row("FileName").ToString, row("DisplayValue").ToString))
            Next
            ctrl.DisplayMember = "Value"
            ctrl.ValueMember = "Key"
            ' The open period starts the day after the latest file end, and its end is raised to
            ' at least its start, so after the descending sort index 0 selects it. On an empty
            ' list this line throws, and the Catch reports it.
            ctrl.SelectedIndex = 0

        Catch ex As Exception
            HandleExeption(ex)

        End Try
    End Sub


    ''' <summary>
    ''' On a parse failure the date parts stay 0. HandleExeption reports the error, then New Date
    ''' throws ArgumentOutOfRangeException to the caller, and the constructor skips that file.
    ''' </summary>
    Friend Function GetStartDate(filename As String) As Date
        Dim vyear, vmonth, vday As Integer
        Try

            ' Characters 37-44 of the name, after "garnovexAbsence_PersonalAccountsData_", are read
            ' as yyyyMMdd. A name that is too short or not numeric there does not give a valid date.
            vyear = CType(filename.Substring(37, 4), Integer)
            vmonth = CType(filename.Substring(41, 2), Integer)
            vday = CType(filename.Substring(43, 2), Integer)
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        Return New Date(vyear, vmonth, vday)

    End Function


    ''' <summary>
    ''' Start of the open period, as computed by the constructor.
    ''' </summary>
    Friend Function GetStartDate() As Date
        GetStartDate = _startdate
    End Function

    ''' <summary>
    ''' Fails the same way as the start-date overload.
    ''' </summary>
    Friend Function GetEndDate(filename As String) As Date
        Dim vyear, vmonth, vday As Integer
        Try

            ' Characters 46-53 of the name hold the end date as yyyyMMdd, one character after the
            ' start date.
            vyear = CType(filename.Substring(46, 4), Integer)
            vmonth = CType(filename.Substring(50, 2), Integer)
            vday = CType(filename.Substring(52, 2), Integer)
        Catch ex As Exception
            HandleExeption(ex)
        End Try

        Return New Date(vyear, vmonth, vday)
    End Function

    Friend Function GetEndDate() As Date
        GetEndDate = _enddate
    End Function
#End Region

#Region " ------------------------------------------- Private Functions ---------------------------------------------"

    Private Function GetNextAccountsStartdate() As Date
        Dim returnvalue As Date
        Try

            SortList()

            ' After sorting by EndDate descending, row 0 holds the latest end. For example, a
            ' latest end of 31 Dec 2023 gives a start of 1 Jan 2024. IsDate also rejects an empty
            ' (DBNull) end.
            If _accountslist.Rows.Count > 0 Then
                ' letztes EndDate in _accountlist holen
                If IsDate(_accountslist.Rows(0)("EndDate")) Then                                     ' letztes EndDate + 1 Tag
                    returnvalue = CType(_accountslist.Rows(0)("EndDate"), Date)
                    returnvalue = returnvalue.AddDays(1)
                Else
                    returnvalue = New Date(Date.Today.Year, 1, 1)                                                   ' Jahresanfang
                End If
            Else
                returnvalue = New Date(Date.Today.Year, 1, 1)                                                       ' kein Eintrag -> Jahresanfang
            End If

        Catch ex As Exception
            HandleExeption(ex)

        End Try

        Return returnvalue
    End Function

    ''' <summary>
    ''' The period ends on 31 Dec of the start year when CalcUntilEndOfYear is set; otherwise it
    ''' ends on the last day of the current month, placed in the start year.
    ''' </summary>
    Private Function GetNextAccountsEnddate() As Date
        Dim startdate As Date
        Dim returnvalue As Date
        Try

            startdate = GetNextAccountsStartdate()

            If CalcUntilEndOfYear Then
                returnvalue = New Date(startdate.Year, 12, 31)                                                      ' Jahresende
            Else
                returnvalue = New Date(startdate.Year, Date.Today.Month, Date.Today.Day)
                returnvalue = returnvalue.AddDays(1)
                ' Example with start year 2024: today 15 Mar gives 16 Mar, which is not day 1, so
                ' the Else branch gives 1 Mar + 1 month - 1 day = 31 Mar 2024. Today 31 Mar gives
                ' 1 Apr, which is day 1, so stepping back one day also gives 31 Mar.
                If returnvalue.Day = 1 Then
                    returnvalue = returnvalue.AddDays(-1)                                                           ' heute ist der Monatsletzte
                Else
                    returnvalue = New Date(returnvalue.Year, returnvalue.Month, 1)                                  ' bis Monatsende
                    returnvalue = returnvalue.AddMonths(1)
                    returnvalue = returnvalue.AddDays(-1)
                End If
            End If

            ' endest endet ausserhalb Geschäftsjahr
            If returnvalue < startdate Then
                ' For example, a start of 1 Jun 2024 with today in March would end on 31 Mar,
                ' before the start, so the year end is used instead.
                returnvalue = New Date(startdate.Year, 12, 31)
            End If

        Catch ex As Exception
            HandleExeption(ex)

        End Try

        Return returnvalue
    End Function


    ''' <summary>
    ''' Sorting the DefaultView and copying it with ToTable makes the physical row order match the
    ''' sort. GetNextAccountsStartdate and FillList depend on that order when they read rows by
    ''' index.
    ''' </summary>
    Private Sub SortList()
        Dim dv As DataView
        Try
            dv = _accountslist.DefaultView
            dv.Sort = "EndDate DESC"
            _accountslist = dv.ToTable

        Catch ex As Exception
            HandleExeption(ex)

        Finally
            dv = Nothing

        End Try
    End Sub

#End Region

End Class
