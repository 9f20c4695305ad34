' Keeps a list of appointment actions in an XML file that carries its own schema, and edits that
' list through a dialog. The constructor finds or creates the file through CreateNew, loads the
' "AppointmentAction" table, and adds the "Anonym" column to files that lack it. FillDataGridView
' binds the table to a grid by column position. AddItem inserts a blank row and hands it to
' EditItem; EditItem and DeleteItem find rows by their ID text and rewrite the whole file after
' each change. GetActionForID returns every row for one appointment type, so one type can carry
' several actions.
Imports System.IO
Imports ObroVik.MSO

Class clsApptAction

    ''' <summary>
    ''' Supplies the localized grid header texts. It is taken from the running add-in instance when
    ''' one exists, otherwise a new instance is made.
    ''' </summary>
    Dim objLang As clsLanguages

    ''' <summary>
    ''' The loaded DataSet and its single action table. Both stay Nothing when no data file could be
    ''' found or created.
    ''' </summary>
    Dim dsActions As DataSet = Nothing
    Dim dtActions As DataTable = Nothing
    ''' <summary>
    ''' Path of the XML file that every change is written back to.
    ''' </summary>
    Dim strDataFile As String = Nothing
    ''' <summary>
    ''' True only while AddItem runs EditItem, so that a cancelled dialog removes the row just
    ''' added.
    ''' </summary>
    Dim blnNewItem As Boolean = False

    Public Sub New()
        If OBDELIXAddinModule.CurrentInstance Is Nothing Then
            objLang = New clsLanguages
        Else
            objLang = DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        End If

        ' The configured path is tried first. When it is missing or names no existing file,
        ' CreateNew supplies a path and records it in the settings.
        strDataFile = AppointmentActionFile

        If strDataFile Is Nothing OrElse File.Exists(strDataFile) = False Then CreateNew()
        ' CreateNew clears the path when it fails, so the object then holds no table and later
        ' calls meet dtActions as Nothing.
        If strDataFile Is Nothing Then Return

        dsActions = New DataSet
        ' ReadSchema reads the schema stored with the data, so the Boolean types of PubData and
        ' Anonym survive each load and save.
        dsActions.ReadXml(strDataFile, XmlReadMode.ReadSchema)
        dtActions = dsActions.Tables("AppointmentAction")

        ' Upgrades files written before the "Anonym" column existed. With the seven older columns
        ' in place the new one lands at index 7, which the loop fills with False, and the file is
        ' saved at once so the upgrade runs only once.
        If Not dtActions.Columns.Contains("Anonym") Then
            dtActions.Columns.Add("Anonym", Type.GetType("System.Boolean"))
            For Each row As DataRow In dtActions.Rows
                row(7) = False
            Next
            dtActions.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        End If
    End Sub

    ''' <summary>
    ''' Falls back to a fixed file in the user's local application data folder. It reuses that file
    ''' if it exists, otherwise it writes an empty table with the eight-column schema, and in both
    ''' cases it records the path in the settings. On any exception all three fields are reset to
    ''' Nothing.
    ''' </summary>
    Private Sub CreateNew()

        Dim NewRow As DataRow = Nothing

        Try
            strDataFile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\garnovexWorkflowAppointmentAktion.xml"
            ' An existing file at this fixed path is kept and stored as the setting.
            If File.Exists(strDataFile) Then
                modSettings.AppointmentActionFile = strDataFile
                Exit Sub
            End If
            dsActions = New DataSet("ActionList")
            dtActions = New DataTable("AppointmentAction")
            dtActions.Columns.Add("ID", Type.GetType("System.String"))
            dtActions.Columns.Add("AppTypeID", Type.GetType("System.String"))
            dtActions.Columns.Add("AppTypeName", Type.GetType("System.String"))
            dtActions.Columns.Add("CalPath", Type.GetType("System.String"))
            dtActions.Columns.Add("CalEntryID", Type.GetType("System.String"))
            dtActions.Columns.Add("CalStoreID", Type.GetType("System.String"))
            dtActions.Columns.Add("PubData", Type.GetType("System.Boolean"))
            ' Column order matters, because the grid setup and EditItem address columns by indexes
            ' 0 to 7; a new column has to go at the end.
            dtActions.Columns.Add("Anonym", Type.GetType("System.Boolean"))
            dsActions.Tables.Add(dtActions)
            dtActions.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
            modSettings.AppointmentActionFile = strDataFile
        Catch ex As Exception
            dsActions = Nothing
            dtActions = Nothing
            strDataFile = Nothing
        Finally
            NewRow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid to the table and styles it by position: indexes 0 to 5 are text aligned left
    ''' and 6 to 7 are the centered flag cells. Columns are cleared first so that no columns from an
    ''' earlier binding remain, and the grid stays empty when no table is loaded.
    ''' </summary>
    Friend Sub FillDataGridView(ByRef dgView As DataGridView)

        Dim dgvCStyle As DataGridViewCellStyle = Nothing
        Dim dgvCBStyle As DataGridViewCellStyle = Nothing

        Try
            dgView.Columns.Clear()

            If dtActions Is Nothing Then Exit Sub

            dgView.DataSource = dtActions

            dgvCStyle = New DataGridViewCellStyle
            dgvCStyle.BackColor = Color.White
            dgvCStyle.ForeColor = Color.Black
            dgvCStyle.SelectionBackColor = Color.SteelBlue
            dgvCStyle.SelectionForeColor = Color.White
            dgvCStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Binding creates one grid column per table column in table order, so grid index i is
            ' the table column at the same position.
            For i As Integer = 0 To 5
                dgView.Columns(i).DefaultCellStyle = dgvCStyle
                dgView.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            dgvCBStyle = New DataGridViewCellStyle
            dgvCBStyle.BackColor = Color.White
            dgvCBStyle.ForeColor = Color.Black
            dgvCBStyle.SelectionBackColor = Color.SteelBlue
            dgvCBStyle.SelectionForeColor = Color.White
            dgvCBStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            For i As Integer = 6 To 7
                dgView.Columns(i).DefaultCellStyle = dgvCBStyle
                dgView.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' ID, AppTypeID and the entry and store IDs at 4 and 5 stay bound but hidden. Only the
            ' type name, the calendar path and the two flags are shown.
            dgView.Columns(0).Visible = False
            dgView.Columns(1).Visible = False

            dgView.Columns(2).Width = 170
            dgView.Columns(2).HeaderText = objLang.garnovexWorkflow.TXT0004
            dgView.Columns(2).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(3).Width = 190
            dgView.Columns(3).HeaderText = objLang.garnovexWorkflow.TXT0089
            ' The calendar path header gains a suffix when the storage setting equals "SQL".
            If DataStorage_garnovexAbsence = "SQL" Then dgView.Columns(3).HeaderText &= " / MS-SQL Server"
            dgView.Columns(3).SortMode = DataGridViewColumnSortMode.Automatic
            ' Fill gives this column the width left over by the fixed-width columns.
            dgView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            dgView.Columns(4).Visible = False
            dgView.Columns(5).Visible = False

            dgView.Columns(6).Width = 50
            dgView.Columns(6).HeaderText = objLang.garnovexWorkflow.TXT0090

            dgView.Columns(7).Width = 55
            dgView.Columns(7).HeaderText = objLang.garnovexWorkflow.TXT0123

        Catch ex As Exception
            ' Any failure, for example a table with fewer than eight columns, leaves the grid with
            ' no columns instead of a partly styled one.
            dgView.Columns.Clear()
        Finally
            dgvCStyle = Nothing
            dgvCBStyle = Nothing
        End Try
    End Sub

    Friend Sub AddItem()
        ' IDs are the current time to the second; a time of 14:07:09 makes the ID end in "140709".
        ' Two adds in the same second give two rows the same ID, and the ID lookups then reach
        ' only the first of them.
        Dim strID As String = Format(Date.Now, "yyyyMMddHHmmss")
        ' Needs a loaded table and runs outside a Try. The row exists before the dialog opens, so
        ' EditItem removes it again when the dialog is cancelled.
        Dim NewRow As DataRow = dtActions.Rows.Add()
        NewRow("ID") = strID
        NewRow("AppTypeID") = String.Empty
        NewRow("AppTypeName") = String.Empty
        NewRow("CalPath") = String.Empty
        NewRow("CalEntryID") = String.Empty
        NewRow("CalStoreID") = String.Empty
        NewRow("PubData") = False
        NewRow("Anonym") = False
        blnNewItem = True
        EditItem(strID)
        ' EditItem catches its own errors, so control always returns here and the flag is cleared.
        blnNewItem = False
    End Sub

    ''' <summary>
    ''' Finds the first row whose first column equals id as text and copies its fields into the
    ''' dialog. The fields are written back only when the dialog reports IsSaved. An empty table or
    ''' an unknown id returns before any dialog opens.
    ''' </summary>
    Friend Sub EditItem(id As String)

        Dim objFrm As frmApptAction = Nothing
        Dim i As Integer = 0
        Dim n As Integer = -1

        Try
            If dtActions.Rows.Count = 0 Then Exit Sub

            For i = 0 To dtActions.Rows.Count - 1
                If dtActions.Rows(i).Item(0).ToString = id Then
                    n = i
                    Exit For
                End If
            Next
            If n < 0 Then Exit Sub

            objFrm = New frmApptAction
            objFrm.ApptTypeID = dtActions.Rows(n).Item(1).ToString
            objFrm.ApptTypeName = dtActions.Rows(n).Item(2).ToString
            objFrm.CalPath = dtActions.Rows(n).Item(3).ToString
            objFrm.CalEntryID = dtActions.Rows(n).Item(4).ToString
            objFrm.CalStoreID = dtActions.Rows(n).Item(5).ToString
            ' The flags pass as raw cell values; rows from AddItem or from the Anonym upgrade hold
            ' False there.
            objFrm.PubData = dtActions.Rows(n).Item(6)
            objFrm.Anonym = dtActions.Rows(n).Item(7)
            objFrm.ShowDialog()

            If objFrm.IsSaved Then
                dtActions.Rows(n).Item(1) = objFrm.ApptTypeID
                dtActions.Rows(n).Item(2) = objFrm.ApptTypeName
                dtActions.Rows(n).Item(3) = objFrm.CalPath
                dtActions.Rows(n).Item(4) = objFrm.CalEntryID
                dtActions.Rows(n).Item(5) = objFrm.CalStoreID
                dtActions.Rows(n).Item(6) = objFrm.PubData
                dtActions.Rows(n).Item(7) = objFrm.Anonym
            ElseIf blnNewItem Then
                ' AddItem appended the new row at the end, so the last index is that row.
                dtActions.Rows.RemoveAt(dtActions.Rows.Count - 1)
            End If

            ' The file is written whether or not the dialog saved; a row just added by AddItem is
            ' removed first when the dialog was not saved. Exceptions here are shown to the user.
            dsActions.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            If objFrm IsNot Nothing Then objFrm.Dispose()
            objFrm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first row with a matching ID and rewrites the file. An empty table or an unknown
    ''' id leaves both the table and the file unchanged.
    ''' </summary>
    Friend Sub DeleteItem(id As String)

        Dim i As Integer = 0
        Dim n As Integer = -1

        Try
            If dtActions.Rows.Count = 0 Then Exit Sub

            For i = 0 To dtActions.Rows.Count - 1
                If dtActions.Rows(i).Item(0).ToString = id Then
                    n = i
                    Exit For
                End If
            Next
            If n < 0 Then Exit Sub

            dtActions.Rows.RemoveAt(n)
            dsActions.WriteXml(strDataFile, XmlWriteMode.WriteSchema)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Collects every row whose AppTypeID equals the given text, in table order. The list is empty
    ''' when nothing matches or the table is empty. The entries are the table's own DataRow objects,
    ''' so changes made to them change the table.
    ''' </summary>
    Friend Function GetActionForID(AppTypeID As String) As List(Of DataRow)

        Dim i As Integer = 0
        Dim lstRows As New List(Of DataRow)

        Try
            If dtActions.Rows.Count = 0 Then Return lstRows

            For i = 0 To (dtActions.Rows.Count - 1)
                If dtActions.Rows(i).Item("AppTypeID").ToString = AppTypeID Then lstRows.Add(dtActions.Rows(i))
            Next

        Catch ex As Exception

        End Try

        Return lstRows

    End Function
End Class
