' Keeps a per-user table of absence kinds in an XML file with its schema. Each row holds a linked
' calendar folder (path, entry ID, store ID), a ForCalc flag and display colours plus border
' width. The constructor finds or creates the file, loads its "AbsenceList" table, then reconciles
' it with the absence kinds from GetKindsOfAbsence. Rows are identified by the pair AbsenceID plus
' AbsenceName, and the lookup methods scan for the first row matching both. Every add, edit,
' removal or sort writes the whole table straight back to strDataFile.
Option Explicit On
Imports System.IO
Imports System.Xml
Imports System
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Data
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class clsAbsenceDesignAndConfig

    ''' <summary>
    ''' Supplies the localized column header texts used by FillDataGridView.
    ''' </summary>
    Private objLang As clsLanguages
    ''' <summary>
    ''' dsAbsence is the dataset read from the file and dtAbsence is its "AbsenceList" table. Both
    ''' stay Nothing when CreateNew could not produce a file.
    ''' </summary>
    Dim dsAbsence As DataSet = Nothing
    Dim dtAbsence As DataTable = Nothing
    Dim strDataFile As String = Nothing

    ''' <summary>
    ''' Identifies one calendar folder by its entry ID and store ID; GetFolderIDs returns a list of
    ''' these pairs.
    ''' </summary>
    Friend Structure FolderIDs
        Friend EntryID As String
        Friend StoreID As String
    End Structure

    Public Sub New()
        ' When there is no current add-in instance, a fresh clsLanguages is built; otherwise the
        ' add-in's own language object is reused, so both share the same strings.
        If ObroVik.MSO.OBDELIXAddinModule.CurrentInstance Is Nothing Then
            objLang = New clsLanguages
        Else
            objLang = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, valroTra.OutlookAddIn).objLang
        End If

        'An DatenDatei anpassen
        strDataFile = AbsenceDesignAndConfigFile
        ' CreateNew either stores a valid path in strDataFile or sets it to Nothing on failure.
        ' That is why the Nothing check is repeated on the next line, leaving the object with no
        ' table.
        If strDataFile Is Nothing OrElse Not System.IO.File.Exists(strDataFile) Then CreateNew()
        If strDataFile Is Nothing Then Exit Sub

        'Datei öffnen
        dsAbsence = New DataSet
        ' ReadSchema restores the inline schema written with WriteSchema, so ForCalc comes back as
        ' Boolean and the colour columns as Int32 instead of strings.
        dsAbsence.ReadXml(strDataFile, XmlReadMode.ReadSchema)

        'Datei in die Dateitabelle laden
        Me.dtAbsence = Me.dsAbsence.Tables("AbsenceList")

        'frischlinge entdecken
        ' --> wenn in der frischlistendatei aufgenommen sind, die in der Absencedatei
        '     nicht mehr enthalten sind, dann übernehmen und in absencedatei aufnehmen
        'Veraltete feststellen
        ' --> wenn in der Absencedatei aufgenommen sind, die nicht mehr in der Frischlistendatei
        '     enthalten sind, dann löschen
        CheckDesignAndConfig()

    End Sub

    Private Sub CreateNew()
        Try
            strDataFile = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\garnovexAbsence_AbsenceDesignAndConfig.xml"
            ' The file sits at a fixed path under LocalApplicationData; any file already there is
            ' kept and stored as the setting.
            If System.IO.File.Exists(strDataFile) Then
                AbsenceDesignAndConfigFile = strDataFile
                Exit Sub
            End If

            ' Column order matters: FillDataGridView and EditItem address columns by index 0 to 9
            ' in exactly this order.
            dsAbsence = New DataSet("Absence")

            dtAbsence = New DataTable("AbsenceList")
            dtAbsence.Columns.Add("AbsenceID", GetType(System.String))
            dtAbsence.Columns.Add("AbsenceName", GetType(System.String))
            dtAbsence.Columns.Add("CalendarPath", GetType(System.String))
            dtAbsence.Columns.Add("CalendarEntryID", GetType(System.String))
            dtAbsence.Columns.Add("CalendarStoreID", GetType(System.String))
            dtAbsence.Columns.Add("ForCalc", GetType(System.Boolean))
            dtAbsence.Columns.Add("Backcolor", GetType(System.Int32))
            dtAbsence.Columns.Add("Textcolor", GetType(System.Int32))
            dtAbsence.Columns.Add("Bordercolor", GetType(System.Int32))
            dtAbsence.Columns.Add("Borderwidth", GetType(System.Int32))

            dsAbsence.Tables.Add(dtAbsence)

            ' Only the table and its schema are written. The constructor then reads the file into
            ' a new DataSet, so the objects built here are replaced.
            dtAbsence.WriteXml(strDataFile, XmlWriteMode.WriteSchema)

            AbsenceDesignAndConfigFile = strDataFile

        Catch ex As Exception
            ' Clearing all three fields signals failure to the constructor through strDataFile
            ' being Nothing.
            dsAbsence = Nothing
            dtAbsence = Nothing
            strDataFile = Nothing
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid to the table by column index, using CreateNew's order. It shows AbsenceName
    ''' (1), CalendarPath (2) and ForCalc (5) with localized headers and hides the ID and design
    ''' columns.
    ''' </summary>
    Friend Sub FillDataGridView(ByRef dgView As Windows.Forms.DataGridView)
        Try
            ' Clearing first means a missing table leaves an empty grid rather than columns from
            ' an earlier binding.
            dgView.Columns.Clear()
            If dtAbsence Is Nothing Then Exit Sub
            dgView.DataSource = dtAbsence

            dgView.Columns(0).Visible = False

            dgView.Columns(1).Width = 200
            dgView.Columns(1).HeaderText = objLang.garnovexAbsence.TXT0001
            dgView.Columns(1).SortMode = DataGridViewColumnSortMode.Automatic
            dgView.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgView.Columns(2).Width = 200
            dgView.Columns(2).HeaderText = objLang.garnovexAbsence.TXT0002
            dgView.Columns(2).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(3).Visible = False
            dgView.Columns(4).Visible = False

            dgView.Columns(5).Width = 100
            dgView.Columns(5).HeaderText = objLang.garnovexAbsence.TXT0003
            dgView.Columns(5).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(6).Visible = False
            dgView.Columns(7).Visible = False
            dgView.Columns(8).Visible = False
            dgView.Columns(9).Visible = False
            ' Set after the other columns are hidden: Mono sizes a fill column once, when it is set, from
            ' the columns visible then.
            dgView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Catch ex As Exception
            ' On any error the grid is left with no columns rather than a half-configured layout.
            dgView.Columns.Clear()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies IDs, calendar IDs and design values from the first row matching both ID and name.
    ''' CalendarPath and ForCalc are not copied. If no row matches or an error occurs, absInfo keeps
    ''' whatever it held before.
    ''' </summary>
    Friend Sub FillAbsenceItemInfo(ByRef absInfo As clsObjects.AbsenceItemInfo, _
                                   ByVal absenceid As String, _
                                   ByVal absencename As String)
        Dim dataRow As DataRow
        Try
            For Each dataRow In dtAbsence.Rows
                If dataRow.Item("AbsenceID").ToString = absenceid _
                AndAlso dataRow.Item("AbsenceName").ToString = absencename Then
                    absInfo.absenceid = dataRow.Item("AbsenceID").ToString
                    absInfo.absencename = dataRow.Item("AbsenceName").ToString
                    absInfo.entryid = dataRow.Item("CalendarEntryID").ToString
                    absInfo.storeid = dataRow.Item("CalendarStoreID").ToString
                    absInfo.backcolor = CInt(dataRow.Item("Backcolor"))
                    absInfo.textcolor = CInt(dataRow.Item("Textcolor"))
                    absInfo.bordercolor = CInt(dataRow.Item("Bordercolor"))
                    absInfo.borderwidth = CInt(dataRow.Item("Borderwidth"))
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        Finally
            dataRow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row with defaults: no calendar, ForCalc False, light steel blue fill, black text,
    ''' steel blue border of width 1. The file is rewritten on each call, so adding three new kinds
    ''' writes it three times.
    ''' </summary>
    Private Sub AddItem(ByVal id As String, _
                        ByVal name As String)
        Dim dataRow As DataRow = dtAbsence.Rows.Add
        dataRow.Item("AbsenceID") = id
        dataRow.Item("AbsenceName") = name
        dataRow.Item("CalendarPath") = String.Empty
        dataRow.Item("CalendarEntryID") = String.Empty
        dataRow.Item("CalendarStoreID") = String.Empty
        dataRow.Item("ForCalc") = False
        dataRow.Item("Backcolor") = Drawing.Color.LightSteelBlue.ToArgb
        dataRow.Item("Textcolor") = Drawing.Color.Black.ToArgb
        dataRow.Item("Bordercolor") = Drawing.Color.SteelBlue.ToArgb
        dataRow.Item("Borderwidth") = 1

        dtAbsence.WriteXml(strDataFile, XmlWriteMode.WriteSchema)

    End Sub

    ''' <summary>
    ''' Finds the first row whose AbsenceID alone equals id, ignoring the name. It shows the edit
    ''' dialog modally with that row's values and copies them back only when the dialog reports
    ''' IsSaved. Colours move between Color and ARGB integers in both directions.
    ''' </summary>
    Friend Sub EditItem(ByVal id As String)
        Dim frm As frmAbsence_AbsenceDesignAndConfig = Nothing
        Dim i As Integer = Nothing
        Dim index As Integer = -1
        Try
            ' With an empty table there is nothing to edit, so no dialog opens and nothing is
            ' written.
            If dtAbsence.Rows.Count = 0 Then Exit Sub

            Dim _rowcount As Integer = dtAbsence.Rows.Count

            For i = 0 To _rowcount - 1
                If dtAbsence.Rows(i).Item(0).ToString = id Then
                    index = i
                    Exit For
                End If
            Next

            ' An unknown id ends here: no dialog is shown and no write occurs.
            If index < 0 Then Exit Sub

            frm = New frmAbsence_AbsenceDesignAndConfig
            'load values
            frm.AbsenceID = dtAbsence.Rows(index).Item(0).ToString
            frm.AbsenceName = dtAbsence.Rows(index).Item(1).ToString

            frm.AbsenceCalendarPath = dtAbsence.Rows(index).Item(2).ToString
            frm.AbsenceCalenderEntryID = dtAbsence.Rows(index).Item(3).ToString
            frm.AbsenceCalenderStoreID = dtAbsence.Rows(index).Item(4).ToString
            frm.AbsenceForCalc = CBool(dtAbsence.Rows(index).Item(5))
            frm.AbsenceBackcolor = Drawing.Color.FromArgb(CInt(dtAbsence.Rows(index).Item(6)))
            frm.AbsenceTextcolor = Drawing.Color.FromArgb(CInt(dtAbsence.Rows(index).Item(7)))
            frm.AbsenceBordercolor = Drawing.Color.FromArgb(CInt(dtAbsence.Rows(index).Item(8)))
            frm.AbsenceBorderwidth = CInt(dtAbsence.Rows(index).Item(9))
            frm.ShowDialog()

            If frm.IsSaved Then
                dtAbsence.Rows(index).Item(0) = frm.AbsenceID
                dtAbsence.Rows(index).Item(1) = frm.AbsenceName

                dtAbsence.Rows(index).Item(2) = frm.AbsenceCalendarPath
                dtAbsence.Rows(index).Item(3) = frm.AbsenceCalenderEntryID
                dtAbsence.Rows(index).Item(4) = frm.AbsenceCalenderStoreID
                dtAbsence.Rows(index).Item(5) = frm.AbsenceForCalc
                dtAbsence.Rows(index).Item(6) = frm.AbsenceBackcolor.ToArgb
                dtAbsence.Rows(index).Item(7) = frm.AbsenceTextcolor.ToArgb
                dtAbsence.Rows(index).Item(8) = frm.AbsenceBordercolor.ToArgb
                dtAbsence.Rows(index).Item(9) = frm.AbsenceBorderwidth
            End If

            ' The file is rewritten even when the dialog was closed without saving; the row is
            ' then unchanged.
            dtAbsence.WriteXml(strDataFile, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            ' Errors are passed to HandleExeption. Finally always disposes the form, whether or
            ' not the dialog was shown.
            HandleExeption(ex)
        Finally
            If frm IsNot Nothing Then frm.Dispose()
            frm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reconciles the stored table with the list of absence kinds, which comes from a file chosen
    ''' by UseGarnovexWorkflowFile. The first pass adds list entries that are missing; the second
    ''' removes rows absent from the list. Example: list (1,Vacation),(2,Sick) against table
    ''' (1,Vacation),(3,Training) adds (2,Sick) and then removes (3,Training). Because matching uses
    ''' both ID and name, renaming a kind replaces its row, and the old row's colours and calendar
    ''' are lost.
    ''' </summary>
    Private Sub CheckDesignAndConfig()
        'Prüfen, ob alle Felder aus dem Fortschrittsplan in der Konfiguationstabelle
        'vorhanden sind. Ist dies der Fall, sind die Zeilen der Konfigurationstabellen
        'mit den Zeilen der Fortschrittsplandatei zu aktualisieren
        'Prüfen, ob die Konfiguration noch in Datenfile vorhanden ist. Ist dies nicht
        'der Fall, müssen die entsprechenden Zeilen in der Konfigrations- und der Designtabelle
        'gelöscht werden
        Dim dtAbsencelist As DataTable
        Dim dtrowAbsence, dtrowList As DataRow
        Dim Exists As Boolean
        Dim i As Integer

        Try
            'CheckBase
            If UseGarnovexWorkflowFile Then
                dtAbsencelist = GetKindsOfAbsence(KindsOfApplicationFile)
            Else
                dtAbsencelist = GetKindsOfAbsence(KindsOfAbsenceFile)
            End If

            'Durchlaufen der Liste
            For Each dtrowList In dtAbsencelist.Rows
                'Durchlaufen der Tabelle garnovexAbsence.AbsenceList
                Exists = False
                For Each dtrowAbsence In dtAbsence.Rows
                    If dtrowList.Item("AbsenceID").ToString = dtrowAbsence.Item("AbsenceID").ToString _
                    AndAlso dtrowList.Item("AbsenceName").ToString = dtrowAbsence.Item("AbsenceName").ToString Then
                        Exists = True
                        Exit For
                    End If
                Next
                If Not Exists Then
                    'Feld aus dem Feldplan übernehmen
                    AddItem(dtrowList.Item("AbsenceID").ToString, dtrowList.Item("AbsenceName").ToString)
                End If
            Next

            ' Walking backwards keeps RemoveAt from shifting the indexes of rows not yet checked.
            For i = dtAbsence.Rows.Count - 1 To 0 Step -1
                'Überprüfen, ob jede Zeile der Designtabelle ein entsprechende Zeile in der Liste hat
                'sonst löschen
                dtrowAbsence = Me.dtAbsence.Rows(i)
                Exists = False
                For Each dtrowList In dtAbsencelist.Rows
                    If dtrowList.Item("AbsenceID").ToString = dtrowAbsence.Item("AbsenceID").ToString _
                    AndAlso dtrowList.Item("AbsenceName").ToString = dtrowAbsence.Item("AbsenceName").ToString Then
                        Exists = True
                        Exit For
                    End If
                Next
                If Not Exists Then
                    Me.dtAbsence.Rows.RemoveAt(i)
                    ' Each removal is saved at once. An exception later in the loop is swallowed
                    ' and leaves the removals already made on disk.
                    dtAbsence.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
                End If
            Next

        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sorts by columnname and saves the file in that order, so later first-match lookups and edits
    ''' follow it. dtAbsence is replaced by a new, sorted table detached from dsAbsence. A grid
    ''' bound earlier through FillDataGridView keeps showing the old table until it is bound again.
    ''' </summary>
    Friend Sub SortDataTable(ByVal columnname As String, ByVal sortorder As String)
        Dim dv As DataView = Nothing

        Try
            ' The comparison ignores case, so "ascending" or "ASCENDING" gives ASC. Any other
            ' value, including "Descending" or an empty string, gives DESC.
            If sortorder.ToUpper = "Ascending".ToUpper Then
                sortorder = "ASC"
            Else
                sortorder = "DESC"
            End If

            dv = dtAbsence.DefaultView
            dv.Sort = columnname & " " & sortorder
            dtAbsence = dv.ToTable
            dtAbsence.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
        Finally
            ' Disposing the view happens in Finally, whether or not the sort succeeded.
            If dv IsNot Nothing Then dv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CalendarEntryID of the first row matching both ID and name. The result is
    ''' Nothing when no row matches or an error occurs, and an empty string when the row has no
    ''' calendar chosen yet.
    ''' </summary>
    Friend Function GetEntryID(ByVal absenceid As String, _
                               ByVal absencename As String) As String
        Dim dtrow As DataRow = Nothing
        Dim ret As String = Nothing
        Try
            For Each dtrow In dtAbsence.Rows
                If dtrow.Item("AbsenceID").ToString = absenceid _
                AndAlso dtrow.Item("AbsenceName").ToString = absencename Then
                    ret = dtrow.Item("CalendarEntryID").ToString
                    Exit For
                End If
            Next
        Catch ex As Exception
            ret = Nothing
        Finally
            dtrow = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Same lookup as GetEntryID but returns CalendarStoreID, with the same Nothing and
    ''' empty-string outcomes.
    ''' </summary>
    Friend Function GetStoreID(ByVal absenceid As String, _
                               ByVal absencename As String) As String
        Dim dtrow As DataRow = Nothing
        Dim ret As String = Nothing
        Try
            For Each dtrow In dtAbsence.Rows
                If dtrow.Item("AbsenceID").ToString = absenceid _
                AndAlso dtrow.Item("AbsenceName").ToString = absencename Then
                    ret = dtrow.Item("CalendarStoreID").ToString
                    Exit For
                End If
            Next
        Catch ex As Exception
            ret = Nothing
        Finally
            dtrow = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns the stored fill colour as an ARGB integer, or white when no row matches. On an
    ''' exception it returns 0 instead of the default.
    ''' </summary>
    Friend Function GetBackcolor(ByVal absenceid As String, _
                                 ByVal absencename As String) As Integer
        Dim dtrow As DataRow = Nothing
        Dim ret As Integer = Drawing.Color.White.ToArgb
        Try
            For Each dtrow In dtAbsence.Rows
                If dtrow.Item("AbsenceID").ToString = absenceid _
                AndAlso dtrow.Item("AbsenceName").ToString = absencename Then
                    ret = CInt(dtrow.Item("Backcolor"))
                    Exit For
                End If
            Next
        Catch ex As Exception
            ret = 0
        Finally
            dtrow = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns the stored text colour, black when no row matches, or 0 on an exception.
    ''' </summary>
    Friend Function GetTextcolor(ByVal absenceid As String, _
                                 ByVal absencename As String) As Integer
        Dim dtrow As DataRow = Nothing
        Dim ret As Integer = Drawing.Color.Black.ToArgb
        Try
            For Each dtrow In dtAbsence.Rows
                If dtrow.Item("AbsenceID").ToString = absenceid _
                AndAlso dtrow.Item("AbsenceName").ToString = absencename Then
                    ret = CInt(dtrow.Item("Textcolor"))
                    Exit For
                End If
            Next
        Catch ex As Exception
            ret = 0
        Finally
            dtrow = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns the stored border colour, black when no row matches, or 0 on an exception.
    ''' </summary>
    Friend Function GetBordercolor(ByVal absenceid As String, _
                                   ByVal absencename As String) As Integer
        Dim dtrow As DataRow = Nothing
        Dim ret As Integer = Drawing.Color.Black.ToArgb
        Try
            For Each dtrow In dtAbsence.Rows
                If dtrow.Item("AbsenceID").ToString = absenceid _
                AndAlso dtrow.Item("AbsenceName").ToString = absencename Then
                    ret = CInt(dtrow.Item("Bordercolor"))
                    Exit For
                End If
            Next
        Catch ex As Exception
            ret = 0
        Finally
            dtrow = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns the stored border width. When no row matches the default is 5, not the width 1 that
    ''' AddItem gives new rows. On an exception it returns 0.
    ''' </summary>
    Friend Function GetBorderwidth(ByVal absenceid As String, _
                                   ByVal absencename As String) As Integer
        Dim dtrow As DataRow = Nothing
        Dim ret As Integer = 5
        Try
            For Each dtrow In dtAbsence.Rows
                If dtrow.Item("AbsenceID").ToString = absenceid _
                AndAlso dtrow.Item("AbsenceName").ToString = absencename Then
                    ret = CInt(dtrow.Item("Borderwidth"))
                    Exit For
                End If
            Next
        Catch ex As Exception
            ret = 0
        Finally
            dtrow = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Collects the distinct calendar folders linked to any absence kind, skipping rows with no
    ''' entry ID. Example: rows (E1,S1), (E1,S1), ("",S2) and (E2,S1) yield [(E1,S1), (E2,S1)].
    ''' </summary>
    Friend Function GetFolderIDs() As List(Of FolderIDs)
        Dim structFolderIDs As New List(Of FolderIDs)
        Dim structFolderID As FolderIDs
        Dim dtrow As DataRow = Nothing
        Dim EntryID As String
        Dim StoreID As String
        Dim ForAdd As Boolean
        Dim i As Integer

        Try
            For Each dtrow In dtAbsence.Rows

                EntryID = dtrow.Item("CalendarEntryID").ToString
                StoreID = dtrow.Item("CalendarStoreID").ToString
                If EntryID.Length > 0 Then
                    ForAdd = True
                    If structFolderIDs.Count > 0 Then
                        For i = 0 To structFolderIDs.Count - 1
                            structFolderID = structFolderIDs.Item(i)
                            ' And binds tighter than Or, so this reads: (same entry and same
                            ' store) or empty entry or empty store. Either case stops the row from
                            ' being added.
                            If structFolderID.EntryID = EntryID And structFolderID.StoreID = StoreID _
                            Or EntryID.Length = 0 Or StoreID.Length = 0 Then
                                'Ordnerpfad kann nicht geholt werden, wenn EntryID oder StoreID nicht gegeben sind
                                'Entweder -	Kalender in Konfiguration noch nicht ausgewählt
                                '			oder	EntryID unbekannt -> Ordner wurde verschoben oder gelöscht
                                '			oder	StoreID unbekannt -> PST-Datei nicht mehr verfügbar
                                ForAdd = False
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ForAdd = False
                End If


                If ForAdd Then
                    structFolderID = New FolderIDs
                    structFolderID.EntryID = EntryID
                    structFolderID.StoreID = StoreID
                    structFolderIDs.Add(structFolderID)
                End If

            Next
            Return structFolderIDs

        Catch ex As Exception
            ' Callers must expect Nothing, not an empty list, when reading the table fails.
            Return Nothing
        Finally
            structFolderID = Nothing
            dtrow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the live table, not a copy, so caller edits change what this class saves on its next
    ''' write. After SortDataTable it is a different table object.
    ''' </summary>
    Friend Function GetAbsenceList() As DataTable
        Return dtAbsence
    End Function

    ''' <summary>
    ''' Returns the ForCalc flag of the first row matching both ID and name, or False when none
    ''' matches. On an error it reports through HandleExeption and returns Nothing, which a Boolean
    ''' receives as False.
    ''' </summary>
    Friend Function IsHolidayRelevant(ByVal AbsenseID As String, _
                                      ByVal AbsenceName As String) As Boolean
        'Bestimmt, ob der Abwesenheitsgrund für den Feiertag, bei dem es sich um AbsenseID, AbsenceName handelt
        'von Relevanz ist. Wenn einer Tag, der kein Wochenendtag ist, als Feiertag gilt, gilt er auch für alle
        'Mitarbeiter als Abwesenheit, für die auch der Abwesenheitsgrund definiert worden ist.
        'Wenn AbsenceID und AbsenceName vorn Anfang an der dem Abwesenheitsgrund des Feiertages übereinstimmen
        'so kann mit True zurückgekehrt werden.

        Dim dataRow As DataRow = Nothing
        Dim ret As Boolean = False

        Try
            For Each dataRow In dtAbsence.Rows
                If dataRow.Item("AbsenceID").ToString = AbsenseID _
                AndAlso dataRow.Item("AbsenceName").ToString = AbsenceName Then
                    ret = Convert.ToBoolean(dataRow.Item("ForCalc"))
                    Exit For
                End If
            Next
            Return ret
        Catch ex As Exception
            HandleExeption(ex)
            Return Nothing
        Finally
            dataRow = Nothing
        End Try

    End Function

End Class
