' Holds per-person account values (working days, daily working time, annual and remaining holiday)
' as strings keyed by name and number, and reads and writes them as XML with XmlSerializer under
' the root element PersonalAccountsData. LoadData builds an instance from a file and records that
' file in a shared field, which SetCurrentData later saves to, so LoadData must run first. The
' getters return the value of the first entry whose name and number match, or a fixed default.
' Both grid methods replace the whole list with the rows of a DataGridView and then save.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class clsPersonalAccountsData

    Private _personalaccountsdata As New List(Of PersonalAccountsData)()

    ''' <summary>
    ''' Shared by all instances; each LoadData call sets it, and SetCurrentData uses it as the save
    ''' target.
    ''' </summary>
    Private Shared _filename As String

    ''' <summary>
    ''' Serializes this whole object, through the PersonalAccountsData property, to filename. Errors
    ''' go to HandleExeption, and the writer is closed in every case.
    ''' </summary>
    Friend Sub SaveData(filename As String)


        Dim writer As XmlWriter = Nothing
        Dim xs As XmlSerializer

        Try

            writer = New XmlTextWriter(filename, New System.Text.UTF8Encoding())

            Dim xRoot As New XmlRootAttribute("PersonalAccountsData")
            xs = New XmlSerializer(GetType(clsPersonalAccountsData), xRoot)

            xs.Serialize(writer, Me)

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try

    End Sub

    Public Shared Function LoadData(filename As String) As clsPersonalAccountsData

        _filename = filename

        Dim fs As FileStream = Nothing
        Dim xs As XmlSerializer
        Dim xRoot As XmlRootAttribute
        Dim personalaccounts As clsPersonalAccountsData

        Try

            fs = New FileStream(filename, FileMode.Open, FileAccess.Read)

            xRoot = New XmlRootAttribute("PersonalAccountsData")
            xs = New XmlSerializer(GetType(clsPersonalAccountsData), xRoot)

            personalaccounts = DirectCast(xs.Deserialize(fs), clsPersonalAccountsData)

        Catch ex As InvalidOperationException
            personalaccounts = New clsPersonalAccountsData()
        Catch ex As Exception
            HandleExeption(ex)
            personalaccounts = New clsPersonalAccountsData()
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try

        Return personalaccounts

    End Function

    ''' <summary>
    ''' The getter returns an array copy, so changing that array does not alter the list. The setter
    ''' appends rather than replaces; the serializer sets it once on a new, empty instance, but a
    ''' second assignment would add duplicates.
    ''' </summary>
    <XmlElement("PersonalAccountsData")>
    Public Property PersonalAccountsData() As PersonalAccountsData()
        Get
            Return Me._personalaccountsdata.ToArray()
        End Get
        Set(ByVal value As PersonalAccountsData())
            Me._personalaccountsdata.AddRange(value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored text of the first entry with the same name and number; otherwise, and
    ''' also after an error, it returns the default from clsDateAndTime.
    ''' </summary>
    Friend Function GetWorkingDays(PersName As String, PersNr As String) As String
        Dim dateandtime As New clsDateAndTime

        Try

            For Each pad As PersonalAccountsData In Me._personalaccountsdata
                If pad.PersName = PersName AndAlso pad.PersNumber = PersNr Then
                    Return pad.WorkingDays
                End If
            Next

            Return dateandtime.DefaultWorkingDays
        Catch ex As Exception
            HandleExeption(ex)
            Return dateandtime.DefaultWorkingDays
        Finally
            dateandtime = Nothing
        End Try
    End Function

    ''' <summary>
    ''' A person with no entry gets 30 days, but an error returns 0 days, so the two cases give
    ''' different results.
    ''' </summary>
    Friend Function GetAnnualHoliday(PersName As String, PersNr As String) As String
        Const cDefault As String = "+30d 0h 0m"
        Try
            For Each pad As PersonalAccountsData In Me._personalaccountsdata
                If pad.PersName = PersName AndAlso pad.PersNumber = PersNr Then
                    Return pad.AnnualHoliday
                End If
            Next
            Return cDefault
        Catch ex As Exception
            HandleExeption(ex)
            Return "+0d 0h 0m"
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 days both when no entry matches and on error.
    ''' </summary>
    Friend Function GetRemainingHoliday(PersName As String, PersNr As String) As String
        Try
            For Each pad As PersonalAccountsData In Me._personalaccountsdata
                If pad.PersName = PersName AndAlso pad.PersNumber = PersNr Then
                    Return pad.RemainingHoliday
                End If
            Next
            Return "+0d 0h 0m"
        Catch ex As Exception
            HandleExeption(ex)
            Return "+0d 0h 0m"
        End Try
    End Function


    ''' <summary>
    ''' A person with no entry gets 8 hours, while an error returns 0 hours.
    ''' </summary>
    Friend Function GetDailyWorkingTime(PersName As String, PersNr As String) As String
        Const cDefault As String = "+8h 0m"
        Try
            For Each pad As PersonalAccountsData In Me._personalaccountsdata
                If pad.PersName = PersName AndAlso pad.PersNumber = PersNr Then
                    Return pad.DailyWorkingTime
                End If
            Next
            Return cDefault
        Catch ex As Exception
            HandleExeption(ex)
            Return "+0h 0m"
        End Try
    End Function

    ''' <summary>
    ''' Each grid row becomes one entry. Cell 0 holds name and number together and is split by
    ''' GetPersonNameFromValue and GetPersonNumberFromValue, and cells 1 to 4 give working days,
    ''' daily working time, annual holiday and remaining holiday. An empty cell makes ToString fail,
    ''' which leaves the list partly rebuilt and unsaved.
    ''' </summary>
    Friend Sub SetCurrentData(ByRef ctrl As System.Windows.Forms.DataGridView)
        Dim row As DataGridViewRow
        Dim personalaccount As PersonalAccountsData


        Try

            ' Clearing first makes the grid the complete new content, so entries not shown in the
            ' grid are dropped.
            Me._personalaccountsdata.Clear()

            For Each row In ctrl.Rows

                personalaccount = New PersonalAccountsData
                personalaccount.PersName = GetPersonNameFromValue(row.Cells.Item(0).Value.ToString())
                personalaccount.PersNumber = GetPersonNumberFromValue(row.Cells.Item(0).Value.ToString())
                personalaccount.WorkingDays = row.Cells.Item(1).Value.ToString()
                personalaccount.DailyWorkingTime = row.Cells.Item(2).Value.ToString()
                personalaccount.AnnualHoliday = row.Cells.Item(3).Value.ToString()
                personalaccount.RemainingHoliday = row.Cells.Item(4).Value.ToString()

                Me._personalaccountsdata.Add(personalaccount)

            Next

            ' Saves to the file from the last LoadData call, not to the settings path.
            SaveData(clsPersonalAccountsData._filename)

        Catch ex As Exception
            HandleExeption(ex)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Save data from datagridview with one entry and changes therein to XML
    ''' and set it as current XML
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Friend Sub TransferDataToNewCurrent(ByRef ctrl As System.Windows.Forms.DataGridView)
        Dim row As DataGridViewRow
        Dim personalaccount As PersonalAccountsData


        Try

            Me._personalaccountsdata.Clear()

            For Each row In ctrl.Rows
                personalaccount = New PersonalAccountsData
                personalaccount.PersName = GetPersonNameFromValue(row.Cells.Item(0).Value.ToString())
                personalaccount.PersNumber = GetPersonNumberFromValue(row.Cells.Item(0).Value.ToString())
                personalaccount.WorkingDays = row.Cells.Item(1).Value.ToString()
                personalaccount.DailyWorkingTime = row.Cells.Item(2).Value.ToString()
                personalaccount.AnnualHoliday = row.Cells.Item(3).Value.ToString()
                ' Remaining holiday comes from cell 6 here, not from cell 4 as in SetCurrentData.
                personalaccount.RemainingHoliday = row.Cells.Item(6).Value.ToString()
                Me._personalaccountsdata.Add(personalaccount)
            Next
            ' Writes to the file named in settings rather than to the shared file name from
            ' LoadData, which is left unchanged.
            SaveData(modSettings.PersonalAccountsDataFile)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            row = Nothing
            personalaccount = Nothing
        End Try
    End Sub



End Class


''' <summary>
''' Defaults for a new entry are Monday to Friday, 8 hours a day, 30 days annual and 0 remaining. Elements
''' missing from the XML keep these values.
''' </summary>
<Serializable()>
Public Class PersonalAccountsData

    Public Sub New()
        Me.PersName = String.Empty
        Me.PersNumber = String.Empty
        ' A new clsDateAndTime supplies the same working-days default that GetWorkingDays falls
        ' back to.
        Me.WorkingDays = New clsDateAndTime().DefaultWorkingDays
        Me.AnnualHoliday = "+30d 0h 0m"
        Me.RemainingHoliday = "+0d 0h 0m"
        Me.DailyWorkingTime = "+8h 0m"
    End Sub

    ''' <summary>
    ''' Each field is written as an element of the same name inside every PersonalAccountsData
    ''' element. Values are kept as text such as "+8h 0m" and are not parsed here.
    ''' </summary>
    <XmlElement("PersName")>
    Public PersName As String

    <XmlElement("PersNumber")>
    Public PersNumber As String

    <XmlElement("WorkingDays")>
    Public WorkingDays As String

    <XmlElement("AnnualHoliday")>
    Public AnnualHoliday As String

    <XmlElement("RemainingHoliday")>
    Public RemainingHoliday As String

    <XmlElement("DailyWorkingTime")>
    Public DailyWorkingTime As String

End Class
