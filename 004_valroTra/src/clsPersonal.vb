' Keeps a list of people, each with an ID, name, number, section, team and active flag, in an XML
' file whose path is held in settings. The constructor loads that file once into a DataSet and
' DataTable, and every other method reads or changes them. The constructor calls CreateNew when
' the settings path is empty or the file is missing, and widens older five-column files with an
' empty team column. AddItem, EditItem, DeleteItem and SortDataTable each write the whole set back
' to the same file. Lookups find rows by ID, by name plus number, or by current row position.
Imports System.Data

Public Class clsPersonal

#Region "Declares"

    ''' <summary>
    ''' Supplies the localized column headers used by FillDataGridView.
    ''' </summary>
    Private objLang As clsLanguages

    Private dsPersonal As DataSet
    Private dtPersonal As DataTable

    ''' <summary>
    ''' Full path of the XML file; it is Nothing after CreateNew fails, which leaves the object
    ''' without a table.
    ''' </summary>
    Private strDataFile As String

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        Me.dsPersonal = Nothing
        Me.dtPersonal = Nothing
        strDataFile = Nothing

        ' Takes the language object from the running add-in instance when one exists, and
        ' otherwise builds its own.
        If ObroVik.MSO.OBDELIXAddinModule.CurrentInstance Is Nothing Then
            'Dont use classes.clsLanguages here. Use only this one because of inherited language-strings
            Me.objLang = New clsLanguages
        Else
            Me.objLang = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        End If

        ' CreateNew also runs when the stored path points to a file that no longer exists; it then
        ' switches to the fixed file in the local application data folder.
        Me.strDataFile = valroTra.modSettings.PersonalListFile
        If Me.strDataFile Is Nothing OrElse System.IO.File.Exists(Me.strDataFile) = False Then
            CreateNew()
        End If

        ' Reached with Nothing only when CreateNew failed; dsPersonal and dtPersonal then stay
        ' Nothing, so FillDataGridView returns with an empty grid.
        If Me.strDataFile Is Nothing Then Return

        ' The data is read from the file even when CreateNew has just built a set in memory, and
        ' that set is replaced.
        Me.dsPersonal = New DataSet
        ' ReadSchema restores the column types written with WriteSchema, so ID stays Integer and
        ' PersActive stays Boolean.
        Me.dsPersonal.ReadXml(strDataFile, XmlReadMode.ReadSchema)
        Me.dtPersonal = Me.dsPersonal.Tables("PersonalList")

        ' Setting ordinal 4 keeps the order ID, name, number, section, team, active that
        ' FillDataGridView, EditItem and the index getters rely on, and moves PersActive from
        ' position 4 to 5. Existing rows get an empty team, and the converted file is saved at
        ' once, so the conversion runs only once per file.
        If Me.dtPersonal.Columns.Count = 5 Then
            'Version 5.2 -> file does not contain team column (read as old and convert to new after reading)
            With Me.dtPersonal.Columns.Add("PersTeamName", GetType(String))
                .SetOrdinal(4)
            End With

            Dim dr As DataRow
            For Each dr In Me.dtPersonal.Rows
                dr(4) = String.Empty
            Next

            Me.dsPersonal.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        End If

    End Sub

#End Region

#Region "DataManagement"

    ''' <summary>
    ''' Creates an empty list file in the local application data folder and stores its path in
    ''' settings. An existing file there is kept and its path stored. On failure all three fields are reset to
    ''' Nothing, which the constructor checks.
    ''' </summary>
    Private Sub CreateNew()
        'Individual File
        Try
            strDataFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\garnovexAbsence_PersonalList.xml"
            If System.IO.File.Exists(strDataFile) Then
                modSettings.PersonalListFile = strDataFile
                Exit Sub
            End If

            ' The table is named PersonalList, which is the name the constructor looks up after
            ' reading the file back.
            Me.dsPersonal = New DataSet("Personal")
            Me.dtPersonal = New DataTable("PersonalList")

            With Me.dtPersonal.Columns
                .Add("ID", GetType(Integer))
                .Add("PersName", GetType(String))
                .Add("PersNumber", GetType(String))
                .Add("PersSection", GetType(String))
                .Add("PersTeamName", GetType(String))
                .Add("PersActive", GetType(Boolean))
            End With

            Me.dsPersonal.Tables.Add(Me.dtPersonal)
            ' WriteSchema stores the column types with the empty table, so the constructor's
            ' ReadXml gets typed columns.
            Me.dsPersonal.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
            modSettings.PersonalListFile = strDataFile

        Catch ex As Exception
            Me.dsPersonal = Nothing
            Me.dtPersonal = Nothing
            strDataFile = Nothing
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Binds the grid directly to dtPersonal, so edits made in the grid change the table, but
    ''' nothing here writes them to the file. Columns are addressed by position 0 to 5; the ID
    ''' column is hidden and the team column fills the remaining width. Any error clears the columns
    ''' again.
    ''' </summary>
    Friend Sub FillDataGridView(ByRef dgView As System.Windows.Forms.DataGridView)
        Try

            'Reset
            dgView.Columns.Clear()

            If Me.dtPersonal Is Nothing Then Return

            'Fill
            dgView.DataSource = Me.dtPersonal

            'Visiblity + Width + Header
            dgView.Columns(0).Visible = False

            dgView.Columns(1).Width = 150
            dgView.Columns(1).HeaderText = objLang.garnovexAbsence.TXT0006
            dgView.Columns(1).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(2).Width = 90
            dgView.Columns(2).HeaderText = objLang.garnovexAbsence.TXT0007
            dgView.Columns(2).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(3).Width = 120
            dgView.Columns(3).HeaderText = objLang.garnovexAbsence.TXT0008
            dgView.Columns(3).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(4).Width = 100
            dgView.Columns(4).HeaderText = objLang.garnovexAbsence.TXT0117
            dgView.Columns(4).SortMode = DataGridViewColumnSortMode.Automatic
            dgView.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            dgView.Columns(5).Width = 50
            dgView.Columns(5).HeaderText = objLang.garnovexAbsence.TXT0009
            dgView.Columns(5).SortMode = DataGridViewColumnSortMode.Automatic

        Catch ex As Exception
            dgView.Columns.Clear()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies the ID, name and number from the first row whose name and number both equal the
    ''' arguments into absInfo. When no row matches, absInfo is left as it was, and errors are
    ''' swallowed.
    ''' </summary>
    Friend Sub FillAbsenceItemInfo(ByRef absInfo As clsObjects.AbsenceItemInfo, personnumber As String, personname As String)
        Dim dr As DataRow
        Try

            For Each dr In Me.dtPersonal.Rows
                If dr.Item("PersName").ToString() = personname And dr.Item("PersNumber").ToString() = personnumber Then
                    'Found
                    With absInfo
                        .personid = CType(dr.Item("ID"), Integer)
                        .personname = dr.Item("PersName").ToString()
                        .personnumber = dr.Item("PersNumber").ToString()
                    End With
                    Exit For
                End If
            Next

        Catch ex As Exception
        Finally
            dr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The new row is added before the dialog opens, so it stays in the table even when the dialog
    ''' is not saved. EditItem writes it to the file in either case, and an unsaved row keeps empty
    ''' texts and inactive status.
    ''' </summary>
    Friend Sub AddItem()
        ' The ID is taken before the row is added, so the new blank row does not affect the
        ' result.
        Dim id As Integer = Me.GetNextID()

        Dim dr As DataRow = Me.dtPersonal.Rows.Add(New Object() {})
        With dr
            .Item("ID") = id
            .Item("PersName") = String.Empty
            .Item("PersNumber") = String.Empty
            .Item("PersSection") = String.Empty
            .Item("PersTeamName") = String.Empty
            .Item("PersActive") = False
        End With

        Me.EditItem(id)

    End Sub

    ''' <summary>
    ''' Finds the row whose first column equals id, loads its six values into a modal frmPersonal,
    ''' and copies the values back only when the form reports IsSaved. The file is written after
    ''' every dialog, saved or not, and errors are swallowed; the form is disposed in Finally.
    ''' </summary>
    Friend Sub EditItem(id As Integer)
        Dim frm As frmPersonal = Nothing
        Dim i As Integer = 0
        Dim idx As Integer = -1

        Try

            ' An empty table ends here without opening a dialog or writing the file.
            If Me.dtPersonal.Rows.Count = 0 Then Exit Sub

            For i = 0 To Me.dtPersonal.Rows.Count
                If CType(Me.dtPersonal.Rows(i)(0), Integer) = id Then
                    idx = i
                    Exit For
                End If
            Next

            If idx < 0 Then Exit Sub

            'Assign values
            frm = New frmPersonal
            frm.PersName = Me.dtPersonal.Rows(idx)(1).ToString()
            frm.PersNumber = Me.dtPersonal.Rows(idx)(2).ToString()
            frm.PersSection = Me.dtPersonal.Rows(idx)(3).ToString()
            frm.PersTeamName = Me.dtPersonal.Rows(idx)(4).ToString()
            frm.PersActive = CType(Me.dtPersonal.Rows(idx)(5), Boolean)

            frm.ShowDialog()

            If frm.IsSaved Then
                'Save changes to datatable
                Me.dtPersonal.Rows(idx)(1) = frm.PersName
                Me.dtPersonal.Rows(idx)(2) = frm.PersNumber
                Me.dtPersonal.Rows(idx)(3) = frm.PersSection
                Me.dtPersonal.Rows(idx)(4) = frm.PersTeamName
                Me.dtPersonal.Rows(idx)(5) = frm.PersActive
            End If

            Me.dsPersonal.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
        Finally
            If frm IsNot Nothing Then frm.Dispose()
            frm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes the row with the given ID and rewrites the file. An empty table returns without
    ''' writing, and errors are swallowed.
    ''' </summary>
    Friend Sub DeleteItem(id As Integer)
        Dim i As Integer = 0
        Dim idx As Integer = -1

        Try

            If Me.dtPersonal.Rows.Count = 0 Then Exit Sub

            For i = 0 To Me.dtPersonal.Rows.Count
                If CType(Me.dtPersonal.Rows(i)(0), Integer) = id Then
                    idx = i
                    Exit For
                End If
            Next

            If idx < 0 Then Exit Sub

            Me.dtPersonal.Rows.RemoveAt(idx)
            Me.dsPersonal.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns one more than the largest ID, whatever the row order. For IDs 1, 3, 2 the value goes
    ''' from 1 to 2 after ID 1, to 4 after ID 3, and stays 4 at ID 2. An empty table gives 1. IDs of
    ''' deleted highest rows are reused: with 1, 2, 3, deleting 3 gives 3 again.
    ''' </summary>
    Private Function GetNextID() As Integer
        'Get next free ID
        Dim i As Integer = 0
        Dim nextid As Integer = 1
        Try

            If dtPersonal.Rows.Count = 0 Then Exit Try

            For i = 0 To Me.dtPersonal.Rows.Count - 1
                If CType(Me.dtPersonal.Rows(i)(0), Integer) >= nextid Then
                    '>= is for the case, that the last two rows are removed, 
                    'so next free ID is equal count of rows (=last row - 1)
                    nextid = CType(Me.dtPersonal.Rows(i)(0), Integer) + 1
                Else
                    'Not >= nextid -> skip
                End If
            Next

        Catch ex As Exception
        Finally
            ' Assigned in Finally, so the value reached so far is returned even when a cell cannot
            ' be converted.
            GetNextID = nextid
        End Try
    End Function

    ''' <summary>
    ''' sortorder is compared with Ascending without regard to case; any other text sorts DESC.
    ''' columnname goes unchanged into the DataView sort expression, so PersName with Ascending
    ''' becomes "PersName ASC".
    ''' </summary>
    Friend Sub SortDataTable(columnname As String, sortorder As String)

        Dim dv As DataView = Nothing

        Try
            'Sort list
            If sortorder.ToUpper() = "Ascending".ToUpper() Then
                sortorder = "ASC"
            Else
                sortorder = "DESC"
            End If

            dv = Me.dtPersonal.DefaultView
            dv.Sort = columnname & " " & sortorder

            ' ToTable copies the rows in sorted order into a new table that replaces the old one
            ' in the dataset, so the row positions used by the index getters follow the new order.
            ' A table obtained earlier from GetPersonalList still refers to the old, unsorted
            ' table.
            Dim dtSorted As DataTable = dv.ToTable
            Me.dsPersonal.Tables.Remove(Me.dtPersonal)
            Me.dsPersonal.Tables.Add(dtSorted)
            Me.dtPersonal = dtSorted

            'Save
            Me.dtPersonal.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
        Finally
            If dv IsNot Nothing Then dv.Dispose()
        End Try
    End Sub

    Friend Function GetItemCount() As Integer
        Return Me.dtPersonal.Rows.Count
    End Function

    ''' <summary>
    ''' idx is a row position, not an ID; positions change after SortDataTable and DeleteItem, and
    ''' an out-of-range idx throws an exception to the caller.
    ''' </summary>
    Friend Function GetPersID(idx As Integer) As Integer
        Return CType(Me.dtPersonal.Rows(idx)(0), Integer)
    End Function

    ''' <summary>
    ''' Returns the ID of the first row that matches both name and number, -1 when no row matches,
    ''' and 0 when the search fails.
    ''' </summary>
    Friend Function GetPersID(personname As String, personnumber As String) As Integer
        Dim dr As DataRow
        Dim id As Integer = -1
        Try

            For Each dr In Me.dtPersonal.Rows
                If dr.Item("PersName").ToString() = personname And dr.Item("PersNumber").ToString() = personnumber Then
                    'Found
                    id = CType(dr.Item("ID"), Integer)
                    Exit For
                End If
            Next

        Catch ex As Exception
            id = 0
        Finally
            dr = Nothing
        End Try
        Return id
    End Function

    Friend Function GetPersName(idx As Integer) As String
        Return Me.dtPersonal.Rows(idx)(1).ToString()
    End Function

    Friend Function GetPersNumber(idx As Integer) As String
        Return Me.dtPersonal.Rows(idx)(2).ToString()
    End Function

    Friend Function GetPersSection(idx As Integer) As String
        Return Me.dtPersonal.Rows(idx)(3).ToString()
    End Function

    Friend Function GetPersTeamName(idx As Integer) As String
        Return Me.dtPersonal.Rows(idx)(4).ToString()
    End Function

    Friend Function GetPersActive(idx As Integer) As Boolean
        Return CType(Me.dtPersonal.Rows(idx)(5), Boolean)
    End Function

    ''' <summary>
    ''' Appends the number in brackets only when it is not empty: name X with number 42 gives "X
    ''' (42)", and with no number just "X".
    ''' </summary>
    Friend Function GetPersNameAndNumber(idx As Integer) As String
        If Me.dtPersonal.Rows(idx)(2).ToString().Length > 0 Then
            Return Me.dtPersonal.Rows(idx)(1).ToString() & " (" & Me.dtPersonal.Rows(idx)(2).ToString() & ")"
        Else
            Return Me.dtPersonal.Rows(idx)(1).ToString()
        End If
    End Function

#End Region

#Region "Special functions"

    ''' <summary>
    ''' Returns the live table, not a copy, so changes made through it reach the rows that the next
    ''' save writes.
    ''' </summary>
    Friend Function GetPersonalList() As DataTable
        Return Me.dtPersonal
    End Function

#End Region

End Class
