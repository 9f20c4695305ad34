' Parses, checks and formats three kinds of text: signed durations written as days, hours and
' minutes; daily working times written as hours and minutes; and comma-separated lists of
' localized weekday names. Every parse routine writes its results into the shared fields, which
' are the sign, day, hour and minute values, the weekday flags and _valid. The public methods read
' those fields right after calling a parse routine, so each call overwrites what the previous one
' left. Durations are turned into signed minute totals using the length of one working day, which
' lets them be added and then written back as normalized day-hour-minute text.
Imports System.Text.RegularExpressions
Imports System.collections.generic
Imports ObroVik.MSO


Public Class clsDateAndTime
    ''' <summary>
    ''' Source of every weekday name and message text used here; it is set once in the constructor.
    ''' </summary>
    Dim objLang As clsLanguages
    ''' <summary>
    ''' Only ever "+" or "-", because the parse patterns allow at most one sign character.
    ''' </summary>
    Private _sign As String = "+"
    Private _days As Int32 = 0
    Private _hours As Int32 = 0
    Private _mins As Int32 = 0
    ''' <summary>
    ''' Set by SplitWorkingDays from the texts TXT0131 to TXT0137, mapped to these flags in that
    ''' order, and read back by GetFormattedWorkingDays.
    ''' </summary>
    Private _monday As Boolean = False
    Private _tuesday As Boolean = False
    Private _wednesday As Boolean = False
    Private _thuesday As Boolean = False
    Private _friday As Boolean = False
    Private _saturday As Boolean = False
    Private _sunday As Boolean = False
    ''' <summary>
    ''' Outcome of the most recent parse of any kind; the IsValid functions return it directly.
    ''' </summary>
    Private _valid As Boolean = True

    Sub New()
        ' Uses the language object of the running add-in instance when there is one, so texts
        ' match it; otherwise it builds a separate clsLanguages.
        If OBDELIXAddinModule.currentinstance Is Nothing Then
            objLang = New clsLanguages
        Else
            objLang = CType(OBDELIXAddinModule.currentinstance, valroTra.OutlookAddIn).objLang
        End If
    End Sub


    ''' <summary>
    ''' The first five weekday texts, which SplitWorkingDays maps to Monday through Friday, joined
    ''' by commas. The weekday formatters return this when they throw.
    ''' </summary>
    ReadOnly Property DefaultWorkingDays() As String
        Get
            Return objLang.garnovexAbsence.TXT0131 & "," & _
                objLang.garnovexAbsence.TXT0132 & "," & _
                objLang.garnovexAbsence.TXT0133 & "," & _
                objLang.garnovexAbsence.TXT0134 & "," & _
                objLang.garnovexAbsence.TXT0135
        End Get
    End Property

    Private Sub SplitValue(ByVal value As String)
        Dim oRegEx As Regex
        Dim oMatch As Match

        Try

            ' The sign group contains ^, so a match must begin at the first character with an
            ' optional sign followed by a digit; a leading space or letter fails. Separators are
            ' any run of non-digits and the groups are positional, so "+1d 2h 30m" and "1:2:30"
            ' both give 1, 2 and 30, while "1d 30m" reads 30 as hours. Nothing anchors the end, so
            ' trailing text is ignored.
            oRegEx = New Regex("(?<sign>^[+-]{0,1})(?<days>[0-9]{1,})(?<sep1>[^0-9]{0,})(?<hours>[0-9]{0,})(?<sep2>[^0-9]{0,})(?<mins>[0-9]{0,})(?<sep3>[^0-9]{0,})", RegexOptions.IgnoreCase)


            oMatch = oRegEx.Match(value)
            _valid = oMatch.Success
            ' A failed match zeroes every parsed value, so a formatter that reads the fields
            ' afterwards prints "+0d 0h 0m".
            If Not _valid Then
                _sign = "+"
                _days = 0
                _hours = 0
                _mins = 0
                Exit Sub
            End If
            If oMatch.Groups("sign").ToString.Trim.Length = 0 Then
                _sign = "+"
            Else
                _sign = oMatch.Groups("sign").ToString.Trim
            End If

            If oMatch.Groups("days").ToString.Trim.Length = 0 Then
                _days = 0
            Else
                ' A digit run too long for Int32 makes CInt throw. The catch then sets
                ' _valid False, with the fields parsed so far already updated.
                _days = CInt(oMatch.Groups("days").ToString.Trim)
            End If

            If oMatch.Groups("hours").ToString.Trim.Length = 0 Then
                _hours = 0
            Else
                _hours = CInt(oMatch.Groups("hours").ToString.Trim)
            End If
            If oMatch.Groups("mins").ToString.Trim.Length = 0 Then
                _mins = 0
            Else
                _mins = CInt(oMatch.Groups("mins").ToString.Trim)
            End If

        Catch ex As Exception
            HandleExeption(ex)
            _valid = False
        Finally
            oRegEx = Nothing
            oMatch = Nothing
        End Try


    End Sub
    Private Sub SplitWorkingTime(ByVal value As String)
        Dim oRegEx As Regex
        Dim oMatch As Match

        Try

            ' Uses the same anchoring as SplitValue but has no days group: "8:30" gives 8 hours
            ' and 30 minutes, and "7h" gives 7 hours.
            oRegEx = New Regex("(?<sign>^[+-]{0,1})(?<hours>[0-9]{1,})(?<sep1>[^0-9]{0,})(?<mins>[0-9]{0,})(?<sep2>[^0-9]{0,})", RegexOptions.IgnoreCase)


            oMatch = oRegEx.Match(value)
            _valid = oMatch.Success
            ' A failed match also clears _days, while a successful match leaves _days as an
            ' earlier SplitValue set it.
            If Not _valid Then
                _sign = "+"
                _days = 0
                _hours = 0
                _mins = 0
                Exit Sub
            End If
            If oMatch.Groups("sign").ToString.Trim.Length = 0 Then
                _sign = "+"
            Else
                _sign = oMatch.Groups("sign").ToString.Trim
            End If

            If oMatch.Groups("hours").ToString.Trim.Length = 0 Then
                _hours = 0
            Else
                _hours = CInt(oMatch.Groups("hours").ToString.Trim)
            End If
            If oMatch.Groups("mins").ToString.Trim.Length = 0 Then
                _mins = 0
            Else
                _mins = CInt(oMatch.Groups("mins").ToString.Trim)
            End If

        Catch ex As Exception
            HandleExeption(ex)
            _valid = False
        Finally
            oRegEx = Nothing
            oMatch = Nothing
        End Try


    End Sub
    Private Sub SplitWorkingDays(ByVal value As String)

        Try
            ' Empty input fails before the flags are cleared, so the flags from the previous call
            ' survive.
            If String.IsNullOrEmpty(value) Then
                _valid = False
                Exit Sub
            End If
            _monday = False
            _tuesday = False
            _wednesday = False
            _thuesday = False
            _friday = False
            _saturday = False
            _sunday = False

            ' Entries are compared case-insensitively but are not trimmed, so a space after a
            ' comma stops the next entry from matching. A duplicate entry just sets the same flag
            ' again.
            For Each day As String In value.Split(",".ToCharArray)
                Select Case day.ToLower
                    Case objLang.garnovexAbsence.TXT0131.ToLower
                        _monday = True
                    Case objLang.garnovexAbsence.TXT0132.ToLower
                        _tuesday = True
                    Case objLang.garnovexAbsence.TXT0133.ToLower
                        _wednesday = True
                    Case objLang.garnovexAbsence.TXT0134.ToLower
                        _thuesday = True
                    Case objLang.garnovexAbsence.TXT0135.ToLower
                        _friday = True
                    Case objLang.garnovexAbsence.TXT0136.ToLower
                        _saturday = True
                    Case objLang.garnovexAbsence.TXT0137.ToLower
                        _sunday = True
                    ' An unknown entry ends the loop with _valid False and keeps the flags already
                    ' set by earlier entries.
                    Case Else
                        _valid = False
                        Exit Sub
                End Select
            Next
            _valid = True
        Catch ex As Exception
            HandleExeption(ex)
            _valid = False
        End Try

    End Sub

    ''' <summary>
    ''' Parses with SplitValue. On failure, when showmessage is True, it shows TXT0004 with %1
    ''' replaced by the raw input. The parsed parts stay in the fields for the next caller.
    ''' </summary>
    Friend Function IsValidValue(ByVal value As String, ByVal showmessage As Boolean) As Boolean
        Try
            SplitValue(value)

            If Not _valid And showmessage Then
                Dim msg As String
                msg = objLang.garnovexAbsence.TXT0004
                msg = msg.Replace("%1", value)
                System.Windows.Forms.MessageBox.Show(msg, valroTra.strMessagesBoxCaption, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally

        End Try
        Return _valid
    End Function

    ''' <summary>
    ''' Same flow as IsValidValue, but it parses with SplitWorkingTime, which has no days part.
    ''' </summary>
    Friend Function IsValidWorkingTime(ByVal value As String, ByVal showmessage As Boolean) As Boolean
        Try
            SplitWorkingTime(value)

            If Not _valid And showmessage Then
                Dim msg As String
                msg = objLang.garnovexAbsence.TXT0004
                msg = msg.Replace("%1", value)
                System.Windows.Forms.MessageBox.Show(msg, valroTra.strMessagesBoxCaption, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally

        End Try
        Return _valid
    End Function


    ''' <summary>
    ''' Same flow again, using the weekday-list parser and its flags.
    ''' </summary>
    Friend Function IsValidWorkingDays(ByVal value As String, ByVal showmessage As Boolean) As Boolean
        Try
            SplitWorkingDays(value)

            If Not _valid And showmessage Then
                Dim msg As String
                msg = objLang.garnovexAbsence.TXT0004
                msg = msg.Replace("%1", value)
                System.Windows.Forms.MessageBox.Show(msg, valroTra.strMessagesBoxCaption, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally

        End Try
        Return _valid
    End Function


    ''' <summary>
    ''' Echoes the parsed parts without normalizing them, so "-2:75:7" gives "-2d 75h 7m".
    ''' </summary>
    Friend Function GetFormattedValue(ByVal value As String) As String

        Try
            SplitValue(value)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
        Return _sign & CStr(_days) & "d " & CStr(_hours) & "h " & CStr(_mins) & "m"
    End Function

    ''' <summary>
    ''' Normalizes by converting to signed minutes and back. With a working day of "8" (480
    ''' minutes), "1d 10h" becomes 480 + 600 = 1080 minutes and then "+2d 2h 0m".
    ''' </summary>
    Friend Function GetFormattedValue(ByVal value As String, ByVal dailyworkingtime As String) As String
        Dim day As Int32 = 0
        Dim formatted As String = "+0d 0h 0m"
        Dim minutes As Int32 = 0
        Try

            minutes = GetMinutesFromValue(value, dailyworkingtime)

            formatted = GetFormattedValue(minutes, dailyworkingtime)

        Catch ex As Exception
            HandleExeption(ex)
            formatted = "+0d 0h 0m"
        Finally
        End Try
        Return formatted

    End Function


    ''' <summary>
    ''' Splits the absolute total into whole working days, then hours, then minutes, and prefixes
    ''' the sign of the original total. With a daily time of "7:30" (450 minutes), -1000 gives 2
    ''' days with 100 left, which is 1h 40m, so the result is "-2d 1h 40m". A daily time that parses
    ''' to zero makes the integer division throw, and the catch block returns "+0d 0h 0m".
    ''' </summary>
    Friend Function GetFormattedValue(ByVal minutes As Int32, ByVal dailyworkingtime As String) As String
        Dim day As Int32 = 0
        Dim hour As Int32 = 0
        Dim formatted As String = "+0d 0h 0m"
        Dim min As Int32 = 0
        Dim minutesdivident As Int32 = 0
        min = Math.Abs(minutes)
        Try
            SplitWorkingTime(dailyworkingtime)

            minutesdivident = _hours * 60 + _mins

            If min \ minutesdivident > 0 Then
                day = min \ minutesdivident
                min = min Mod minutesdivident
            End If
            If min \ 60 > 0 Then
                hour = min \ 60
                min = min Mod 60
            End If


            formatted = CStr(day) & "d " & CStr(hour) & "h " & CStr(min) & "m"
            If minutes < 0 Then
                formatted = "-" & formatted

            Else
                formatted = "+" & formatted

            End If

        Catch ex As Exception
            HandleExeption(ex)
            formatted = "+0d 0h 0m"
        Finally
        End Try
        Return formatted

    End Function

    ''' <summary>
    ''' Any negative argument makes the whole result negative. Hours are folded into minutes and
    ''' split again, but days are never carried because no working-day length is known. For example,
    ''' (1, 2, 75) gives 75 + 120 = 195 minutes, which prints as "+1d 3h 15m".
    ''' </summary>
    Friend Function GetFormattedValue(ByVal days As int32, ByVal hours As Int32, ByVal minutes As Int32) As String

        Dim formatted As String = "+"

        Try
            If days < 0 Or hours < 0 Or minutes < 0 Then
                formatted = "-"
            Else
                formatted = "+"
            End If
            days = Math.Abs(days)
            hours = Math.Abs(hours)
            minutes = math.Abs(minutes)
            minutes += hours * 60
            If minutes \ 60 > 0 Then
                hours = minutes \ 60
                minutes = minutes Mod 60
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
        Return formatted & CStr(days) & "d " & CStr(hours) & "h " & CStr(minutes) & "m"

    End Function

    ''' <summary>
    ''' Drops the sign and has no days part: 135 and -135 both give "2h 15m".
    ''' </summary>
    Friend Function GetFormattedValue(ByVal minutes As Int32) As String
        Dim hour As Int32 = 0

        Try
            minutes = Math.Abs(minutes)
            If minutes \ 60 > 0 Then
                hour = minutes \ 60
                minutes = minutes Mod 60
            End If
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
        Return CStr(hour) & "h " & CStr(minutes) & "m"

    End Function

    ''' <summary>
    ''' Keeps the parsed sign, so "-8:30" gives "-8h 30m"; input that does not match gives "+0h 0m".
    ''' </summary>
    Friend Function GetFormattedWorkingTime(ByVal value As String) As String

        Try
            SplitWorkingTime(value)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
        Return _sign & CStr(_hours) & "h " & CStr(_mins) & "m"
    End Function


    ''' <summary>
    ''' Builds the list from the flags left by the last SplitWorkingDays, always in TXT0131 to
    ''' TXT0137 order, with each day once and in the language object's own casing, then strips the
    ''' trailing comma. If no flag is set, the result is an empty string.
    ''' </summary>
    Friend Function GetFormattedWorkingDays() As String
        Dim formatted As New Text.StringBuilder

        Try
            If _monday Then formatted.Append(objLang.garnovexAbsence.TXT0131 & ",")
            If _tuesday Then formatted.Append(objLang.garnovexAbsence.TXT0132 & ",")
            If _wednesday Then formatted.Append(objLang.garnovexAbsence.TXT0133 & ",")
            If _thuesday Then formatted.Append(objLang.garnovexAbsence.TXT0134 & ",")
            If _friday Then formatted.Append(objLang.garnovexAbsence.TXT0135 & ",")
            If _saturday Then formatted.Append(objLang.garnovexAbsence.TXT0136 & ",")
            If _sunday Then formatted.Append(objLang.garnovexAbsence.TXT0137 & ",")

            Return formatted.ToString.TrimEnd(",".ToCharArray)
        Catch ex As Exception
            HandleExeption(ex)
            Return DefaultWorkingDays
        Finally
            formatted = Nothing
        End Try


    End Function

    ''' <summary>
    ''' The flags are formatted even when parsing fails. An unknown entry yields the days accepted
    ''' before it, and empty input yields the days from the previous call.
    ''' </summary>
    Friend Function GetFormattedWorkingDays(ByVal value As String) As String
        Dim formatted As New Text.StringBuilder
        Try
            SplitWorkingDays(value)
            Return GetFormattedWorkingDays()
        Catch ex As Exception
            HandleExeption(ex)
            Return DefaultWorkingDays
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Both values are converted with the same working-day length before they are added. With a
    ''' daily time of "8", "+1d 2h" is 600 and "-0d 3h" is -180, so the sum 420 prints as "+0d 7h
    ''' 0m".
    ''' </summary>
    Friend Function AddValue(ByVal value1 As String, ByVal value2 As String, ByVal dailyworkingtime As String) As String

        Dim day1 As Int32

        Dim day2 As Int32
        Dim formatted As String = "+0d 0h 0m"

        Try
            day1 = GetMinutesFromValue(value1, dailyworkingtime)
            day2 = GetMinutesFromValue(value2, dailyworkingtime)

            formatted = GetFormattedValue(day1 + day2, dailyworkingtime)

        Catch ex As Exception
            HandleExeption(ex)
            formatted = "+0d 0h 0m"
        Finally
        End Try
        Return formatted

    End Function

    Friend Function GetMinutesFromValue(ByVal value As String, ByVal dailyworkingtime As String) As Int32
        Dim mindailyworkingtime As Int32

        Dim outvalue As Int32

        Try

            ' The working day must be parsed first and its length copied to a local, because
            ' SplitValue then overwrites _hours and _mins. For example, daily "8:30" is 510
            ' minutes, so "-1d 2h 5m" gives -(510 + 120 + 5) = -635.
            SplitWorkingTime(dailyworkingtime)
            mindailyworkingtime = _hours * 60 + _mins

            SplitValue(value)
            outvalue = _days * mindailyworkingtime + _hours * 60 + _mins
            If _sign = "-" Then
                outvalue = outvalue * -1
            End If
        Catch ex As Exception
            HandleExeption(ex)
            outvalue = 0
        Finally
        End Try
        Return outvalue

    End Function

    Friend Function GetMinutesFromWorkingtime(ByVal workingtime As String) As Int32

        Try
            ' The parsed sign is ignored, so "-8" and "8" both give 480.
            SplitWorkingTime(workingtime)


            Return _hours * 60 + _mins

        Catch ex As Exception
            HandleExeption(ex)
            Return 0
        End Try

    End Function


End Class
