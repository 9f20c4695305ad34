''' <summary>
''' Formats a numeric argument holding a count of minutes as hours and minutes: 135 gives Fix(135 /
''' 60) = 2 hours and 135 Mod 60 = 15 minutes, so "2h 15m", and 5 gives "0h 05m". GetFormat hands
''' back this same object as the formatter, and any non-numeric argument yields "0h 0m".
''' </summary>
Public Class clsHourMinuteFormatter
    Implements IFormatProvider, ICustomFormatter
    Public Function GetFormat(formatType As Type) As Object Implements System.IFormatProvider.GetFormat
        If formatType Is GetType(ICustomFormatter) Then
            Return Me
        End If

        Return Nothing
    End Function

    Public Function Format(format1 As String, arg As Object, formatProvider As IFormatProvider) As String Implements System.ICustomFormatter.Format
        Dim hours As Integer

        If (IsNumeric(arg)) Then
            Dim time1 As Integer = CInt(arg)
            Dim minutes As Integer

            If (time1 >= 60) Then hours = CInt(Fix(time1 / 60))

            minutes = time1 Mod 60

            Return hours & "h " & minutes.ToString.PadLeft(2, Convert.ToChar("0")) & "m"
        Else
            Return "0h 0m"
        End If
    End Function
End Class
