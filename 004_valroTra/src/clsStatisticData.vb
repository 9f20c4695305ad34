''' <summary>
''' Keeps running totals of absence days and minutes per person and per absence type, and turns them
''' into display strings. AddStatisticData merges entries that match on all four keys (name, number,
''' absence ID and absence name) by adding to the existing totals. GetStatisticData reads one
''' combination. GetTakenHoliday adds up every absence type whose list row is marked ForCalc.
''' </summary>
Public Class clsStatisticData
    Private _statisticdata As New List(Of StatisticData)

    Friend Sub AddStatisticData(ByVal PersName As String, ByVal PersNr As String, ByVal AbsID As String, ByVal AbsName As String, ByVal Days As Integer, ByVal Minutes As Integer)
        Try

            Dim SD As StatisticData
            For Each SD In _statisticdata
                If SD.PersName = PersName AndAlso
                        SD.PersNumber = PersNr AndAlso
                        SD.AbsenceID = AbsID AndAlso
                        SD.AbsenceName = AbsName Then
                    ' StatisticData is a class, so this changes the object already in the list,
                    ' and the totals build up without replacing the entry.
                    SD.Days = SD.Days + Days
                    SD.Minutes = SD.Minutes + Minutes
                    Return
                End If
            Next
            SD = New StatisticData
            SD.PersName = PersName
            SD.PersNumber = PersNr
            SD.AbsenceID = AbsID
            SD.AbsenceName = AbsName
            SD.Days = Days
            SD.Minutes = Minutes
            _statisticdata.Add(SD)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
        End Try
    End Sub

    Friend Function GetStatisticData(ByVal PersName As String, ByVal PersNr As String, ByVal AbsID As String, ByVal AbsName As String) As String
        Dim Data As String = "+0d 0h 0m"
        Try
            Dim SD As StatisticData
            For Each SD In _statisticdata
                If SD.PersName = PersName AndAlso
                            SD.PersNumber = PersNr AndAlso
                            SD.AbsenceID = AbsID AndAlso
                            SD.AbsenceName = AbsName Then
                    ' For example, Days 3 and Minutes -90 give "-3d 0h 90m". The hours part is
                    ' always 0, and the sign is always "-", whatever the sign of the stored
                    ' values.
                    Data = "-" & Math.Abs(SD.Days) & "d" & " " & "0h" & " " & Math.Abs(SD.Minutes) & "m"
                    ' Leaves the Try and skips the reset below, so Finally returns the matched
                    ' text. With no match, or on an error, the result is "+0d 0h 0m".
                    Exit Try
                End If
            Next
            Data = "+0d 0h 0m"
        Catch ex As Exception
            HandleExeption(ex)
            Data = "+0d 0h 0m"
        Finally
            GetStatisticData = Data
        End Try

    End Function

    Friend Function GetTakenHoliday(ByVal PersName As String, ByVal PersNr As String) As String
        Dim clsAbsDsgnConfig As New clsAbsenceDesignAndConfig
        Dim clsDT As New clsDateAndTime
        Dim Days As Integer
        Dim Minutes As Integer
        Try
            For Each rowAbsence As DataRow In clsAbsDsgnConfig.GetAbsenceList.Rows
                ' Only absence types whose ForCalc column converts to True count; an entry must
                ' also match both the person and that type's ID and name.
                If CType(rowAbsence.Item("ForCalc"), Boolean) Then
                    Dim PSID As String = rowAbsence.Item("AbsenceID").ToString
                    Dim AbsName As String = rowAbsence.Item("AbsenceName").ToString
                    For Each SD As StatisticData In _statisticdata
                        If SD.PersName = PersName AndAlso
                                SD.PersNumber = PersNr AndAlso
                                SD.AbsenceID = PSID AndAlso
                                SD.AbsenceName = AbsName Then
                            Days += SD.Days
                            Minutes += SD.Minutes
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            ' Runs in Finally, so a result is returned even after an error, built from whatever
            ' had been added up so far. Days and minutes are negated, the hours argument is passed
            ' as 0, and the formatting is left to GetFormattedValue.
            GetTakenHoliday = clsDT.GetFormattedValue(Days * -1, 0, Minutes * -1)
            clsDT = Nothing
        End Try
    End Function

End Class

Public Class StatisticData
    Public PersName As String = String.Empty
    Public PersNumber As String = String.Empty
    Public AbsenceID As String = String.Empty
    Public AbsenceName As String = String.Empty
    Public Days As Integer = 0
    Public Minutes As Integer = 0
End Class
