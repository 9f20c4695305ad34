' Keeps a list of CorrectionData records, stores it as XML under the root element CorrectionData,
' and sums the duration texts of matching records over a period. LoadData deserializes a file and
' remembers its path in the Shared _filename. EditItem and RemoveItem save back to that path after
' each change, so LoadData has to run before they are used. FillList shows the records newest
' first, keyed by their list index, which is the index EditItem and RemoveItem take. Duration
' texts such as "+0d 0h 0m" are added and formatted through clsDateAndTime.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Windows.Forms

Public Class clsCorrection

#Region " ------------------------------------------- Private Variables ---------------------------------------------"

    ''' <summary>
    ''' The serializer sees this list only through the CorrectionData property.
    ''' </summary>
    Private _correctiondata As List(Of CorrectionData)
    ''' <summary>
    ''' Shared by all instances and set only by LoadData, before the file is opened. Every later
    ''' save from any instance writes to this path.
    ''' </summary>
    Private Shared _filename As String

#End Region

#Region " ------------------------------------------- Constructor ---------------------------------------------------"

    Public Sub New()
        _correctiondata = New List(Of CorrectionData)

    End Sub

#End Region

#Region " ------------------------------------------- Public Functions / Subs ---------------------------------------"

    ''' <summary>
    ''' XmlSerializer writes only the public read/write members, here just the CorrectionData
    ''' property, with each record as a CorrectionData element under the CorrectionData root. The
    ''' Finally closes the writer even when serialization fails.
    ''' </summary>
    Friend Sub SaveData(filename As String)
        Dim myXmlTextWriter As XmlWriter = Nothing
        Try
            ' Korrekturdaten @filename schreiben
            myXmlTextWriter = New XmlTextWriter(filename, New System.Text.UTF8Encoding)
            Dim xmlRoot As XmlRootAttribute
            xmlRoot = New XmlRootAttribute("CorrectionData")
            Dim xmlSerial As XmlSerializer = New XmlSerializer(GetType(clsCorrection), xmlRoot)
            xmlSerial.Serialize(myXmlTextWriter, Me)

        Catch ex As Exception
            HandleExeption(ex)

        Finally
            ' Verbindung schliessen
            If myXmlTextWriter IsNot Nothing Then myXmlTextWriter.Close()

        End Try

    End Sub

    ''' <summary>
    ''' A malformed file makes Deserialize throw InvalidOperationException, which returns an empty
    ''' list without a report; other errors, such as a missing file, are reported first. Because
    ''' _filename is already set, the next save creates or overwrites that path.
    ''' </summary>
    Public Shared Function LoadData(filename As String) As clsCorrection
        Dim fs As FileStream = Nothing
        Dim xmlSerial As XmlSerializer
        Dim xmlRoot As XmlRootAttribute
        Try
            ' FileStream öffnen
            _filename = filename
            fs = New FileStream(filename, FileMode.Open, FileAccess.Read)

            ' xml laden
            xmlRoot = New XmlRootAttribute("CorrectionData")
            xmlSerial = New XmlSerializer(GetType(clsCorrection), xmlRoot)
            Return CType(xmlSerial.Deserialize(fs), clsCorrection)

        Catch ex As InvalidOperationException
            ' Datei nicht lesbar, also neu anlegen
            Return New clsCorrection

        Catch ex As Exception
            HandleExeption(ex)
            Return New clsCorrection

        Finally
            If fs IsNot Nothing Then fs.Close()

        End Try

    End Function

    ''' <summary>
    ''' Get returns a new array, so adding or removing entries in it does not change the list. Set
    ''' appends instead of replacing, which on a freshly created instance during deserialization
    ''' gives exactly the file's records.
    ''' </summary>
    <XmlElement("CorrectionData")> _
    Public Property CorrectionData As CorrectionData()
        Get
            Return _correctiondata.ToArray
        End Get
        Set(value As CorrectionData())
            If Not value Is Nothing Then _correctiondata.AddRange(value)
        End Set
    End Property

    Friend Sub FillList(ByRef ctrl As ListBox)
        Try
            ctrl.Items.Clear()

            ' Liste sortieren
            SortList()

            ' Liste in Control anzeigen
            Dim CorrData As CorrectionData
            Dim idx As Integer
            Dim showvalue As String
            ' Sorting first makes each index match the order shown, so EditItem and RemoveItem can
            ' take the selected item's Key. IndexOf finds this very record, because CorrectionData
            ' does not override Equals.
            For Each CorrData In _correctiondata
                idx = _correctiondata.IndexOf(CorrData)
                showvalue = CorrData.CorrDate & "   " & CorrData.CorrValue & "   " & CorrData.PersName
                ctrl.Items.Add(New KeyValuePair(Of Integer, String)(idx, showvalue))
            Next
            ' No ValueMember is set, so callers read the index from the Key of the KeyValuePair
            ' item.
            ctrl.DisplayMember = "Value"

        Catch ex As Exception
            HandleExeption(ex)

        End Try

    End Sub

    Friend Sub AddItem()
        Try
            ' neuen Listenpunkt anlegen
            Dim newCorrData As New CorrectionData
            newCorrData.PersName = String.Empty
            newCorrData.PersNumber = String.Empty
            newCorrData.AbsenceID = String.Empty
            newCorrData.AbsenceName = String.Empty
            newCorrData.CorrDate = Date.Today
            newCorrData.CorrValue = "+0d 0h 0m"
            newCorrData.CorrNote = String.Empty
            newCorrData.EditName = GetCurrentUserName()
            newCorrData.EditDate = Date.Today
            _correctiondata.Add(newCorrData)                                    ' @newCorrData hinzufügen

            ' Eigenschaften bearbeiten
            Dim idx As Integer = _correctiondata.IndexOf(newCorrData)             'Index des Eintrags in @_correctiondata ermitteln
            ' Passing True makes a cancelled dialog remove the new record again.
            EditItem(idx, True)

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the fields into the dialog and copies them back only when IsSaved is True, so
    ''' cancelling leaves the record as it was. The list is saved to _filename in both cases. An idx
    ''' out of range throws before the dialog opens, and the Catch reports it.
    ''' </summary>
    Friend Sub EditItem(idx As Integer, Optional delete_if_not_is_saved As Boolean = False)
        Dim frmDetail As frmCorrection = Nothing

        Try
            ' Felder des Eintrags holen
            Dim treenodecorrdata As CorrectionData
            treenodecorrdata = _correctiondata(idx)

            frmDetail = New frmCorrection

            frmDetail.PersName = treenodecorrdata.PersName
            frmDetail.PersNumber = treenodecorrdata.PersNumber
            frmDetail.AbsenceID = treenodecorrdata.AbsenceID
            frmDetail.AbsenceName = treenodecorrdata.AbsenceName
            frmDetail.CorrDate = treenodecorrdata.CorrDate
            frmDetail.CorrValue = treenodecorrdata.CorrValue
            frmDetail.CorrNote = treenodecorrdata.CorrNote
            frmDetail.EditName = treenodecorrdata.EditName
            frmDetail.EditDate = treenodecorrdata.EditDate

            ' Forms aufrufen
            frmDetail.ShowDialog()

            ' Felder zurückschreiben
            If frmDetail.IsSaved Then
                treenodecorrdata.PersName = frmDetail.PersName
                treenodecorrdata.PersNumber = frmDetail.PersNumber
                treenodecorrdata.AbsenceID = frmDetail.AbsenceID
                treenodecorrdata.AbsenceName = frmDetail.AbsenceName
                treenodecorrdata.CorrDate = frmDetail.CorrDate
                treenodecorrdata.CorrValue = frmDetail.CorrValue
                treenodecorrdata.CorrNote = frmDetail.CorrNote
                treenodecorrdata.EditName = frmDetail.EditName
                treenodecorrdata.EditDate = frmDetail.EditDate
            Else
                ' Wert nicht übernehmen
                If delete_if_not_is_saved Then
                    ' Only the AddItem path asks for this, to drop the unsaved new record.
                    _correctiondata.RemoveAt(idx)
                End If
            End If

            ' sichern
            SaveData(_filename)

        Catch ex As Exception
            HandleExeption(ex)

        Finally
            If frmDetail IsNot Nothing Then frmDetail.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' An invalid idx throws in RemoveAt, so nothing is saved.
    ''' </summary>
    Friend Sub RemoveItem(idx As Integer)
        Try
            ' Punkt löschen
            _correctiondata.RemoveAt(idx)

            ' sichern
            SaveData(_filename)

        Catch ex As Exception
            HandleExeption(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Sums CorrValue over records that match all four identifiers and whose CorrDate lies between
    ''' startdate and enddate inclusive, comparing full date and time. With no match, the result is
    ''' the formatted zero value.
    ''' </summary>
    Friend Function GetCorrectionValue(PersName As String, PersNr As String, AbsID As String, AbsName As String, startdate As Date, enddate As Date, dailyworkingtime As String) As String
        Dim workingdate As New clsDateAndTime
        Dim corrdata As CorrectionData
        Dim line_value As String
        Dim account_value As String = "+0d 0h 0m"
        Try

            For Each corrdata In _correctiondata

                If corrdata.PersName = PersName AndAlso
                   corrdata.PersNumber = PersNr AndAlso
                   corrdata.AbsenceID = AbsID AndAlso
                   corrdata.AbsenceName = AbsName AndAlso
                   corrdata.CorrDate >= startdate AndAlso
                   corrdata.CorrDate <= enddate Then

                    line_value = corrdata.CorrValue
                    account_value = workingdate.AddValue(account_value, line_value, dailyworkingtime)

                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
            ' Resets the total to zero so a partial sum is never returned; the Finally formats
            ' whatever total is left.
            account_value = "+0d 0h 0m"

        Finally
            GetCorrectionValue = workingdate.GetFormattedValue(account_value, dailyworkingtime)
            workingdate = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Unlike GetCorrectionValue, this matches on person and date only, then keeps records of any
    ''' absence type that clsAbsenceDesignAndConfig reports as holiday-relevant.
    ''' </summary>
    Friend Function GetHolidayRelevantValue(PersName As String, PersNr As String, startdate As Date, enddate As Date, dailyworkingtime As String) As String
        Dim calcclass As New clsDateAndTime
        Dim absclass As New clsAbsenceDesignAndConfig
        Dim corrdata As CorrectionData
        Dim line_value As String
        Dim account_value As String = "+0d 0h 0m"
        Try

            For Each corrdata In _correctiondata

                If corrdata.PersName = PersName AndAlso
                   corrdata.PersNumber = PersNr AndAlso
                   corrdata.CorrDate >= startdate AndAlso
                   corrdata.CorrDate <= enddate Then

                    If absclass.IsHolidayRelevant(corrdata.AbsenceID, corrdata.AbsenceName) Then
                        line_value = corrdata.CorrValue
                        account_value = calcclass.AddValue(account_value, line_value, dailyworkingtime)
                    End If

                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
            account_value = "+0d 0h 0m"

        Finally
            GetHolidayRelevantValue = calcclass.GetFormattedValue(account_value, dailyworkingtime)
            calcclass = Nothing
            absclass = Nothing

        End Try
    End Function

    Private Sub SortList()
        Try
            ' Puts the newest CorrDate first by swapping the comparison operands. List.Sort is not
            ' stable, so records with equal dates may change order, and so change index, between
            ' calls.
            _correctiondata.Sort(Function(date1, date2) date2.CorrDate.CompareTo(date1.CorrDate))

        Catch ex As Exception
            HandleExeption(ex)

        End Try
    End Sub

#End Region

End Class
