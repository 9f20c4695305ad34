' Keeps a list of e-mail actions, each naming a recipient address and name for an appointment
' type, in an XML file that carries its own schema. The constructor finds or creates the file
' through CreateNew and loads the "EMailAction" table. FillDataGridView shows that table by column
' position, and AddItem, EditItem and DeleteItem change it and rewrite the whole file after each
' change. GetActionForID gathers all rows for one appointment type, and errors in editing,
' deleting and lookup are passed to HandleExeption.
Imports System.IO
Imports System.Xml
Imports ObroVik.MSO

Public Class clsEmailAction

    ''' <summary>
    ''' Source of the localized grid header texts. It comes from the running add-in instance when
    ''' there is one, otherwise a new instance is made.
    ''' </summary>
    Dim objLang As clsLanguages

    ''' <summary>
    ''' Both stay Nothing when no data file could be found or created.
    ''' </summary>
    Dim dsActions As DataSet = Nothing
    Dim dtActions As DataTable = Nothing
    Dim strDataFile As String = Nothing
    ''' <summary>
    ''' True only while AddItem runs EditItem, so that a cancelled dialog drops the new row.
    ''' </summary>
    Dim blnNewItem As Boolean = False

    Public Sub New()
        If OBDELIXAddinModule.CurrentInstance Is Nothing Then
            objLang = New clsLanguages
        Else
            objLang = DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        End If

        ' The configured path comes first, and CreateNew supplies one when it is missing or the
        ' file is absent.
        strDataFile = EMailActionFile

        If strDataFile Is Nothing OrElse File.Exists(strDataFile) = False Then CreateNew()
        ' CreateNew resets the path on failure, and the object is then left without a table.
        If strDataFile Is Nothing Then Exit Sub

        dsActions = New DataSet
        dsActions.ReadXml(strDataFile, XmlReadMode.ReadSchema)
        ' No column upgrade happens here, so the file has to hold an "EMailAction" table with the
        ' six columns in their created order.
        dtActions = dsActions.Tables("EMailAction")
    End Sub

    ''' <summary>
    ''' Uses a fixed file in the local application data folder. It keeps that file if it exists,
    ''' otherwise it writes an empty six-column table, and it records the path in the settings
    ''' either way. Any exception resets all three fields to Nothing.
    ''' </summary>
    Private Sub CreateNew()
        Dim NewRow As DataRow = Nothing

        Try
            strDataFile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\garnovexWorkflowEMailAktion.xml"
            ' Any file already at this fixed path is kept and used as the action file.
            If File.Exists(strDataFile) Then
                modSettings.EMailActionFile = strDataFile
                Exit Sub
            End If
            dsActions = New DataSet("ActionList")
            dtActions = New DataTable("EMailAction")
            dtActions.Columns.Add("ID", Type.GetType("System.String"))
            dtActions.Columns.Add("AppTypeID", Type.GetType("System.String"))
            dtActions.Columns.Add("AppTypeName", Type.GetType("System.String"))
            dtActions.Columns.Add("RecipEMail", Type.GetType("System.String"))
            dtActions.Columns.Add("RecipName", Type.GetType("System.String"))
            ' The grid setup and EditItem address these columns by indexes 0 to 5, so the order
            ' has to stay as it is.
            dtActions.Columns.Add("PubData", Type.GetType("System.Boolean"))
            dsActions.Tables.Add(dtActions)
            dtActions.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
            modSettings.EMailActionFile = strDataFile
        Catch ex As Exception
            dsActions = Nothing
            dtActions = Nothing
            strDataFile = Nothing
        Finally
            NewRow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Binds the table and styles columns by position: 0 to 4 as left-aligned text and 5 as the
    ''' centered PubData flag. Clearing first drops columns from an earlier binding, and with no
    ''' table loaded the grid stays empty.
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

            For i As Integer = 0 To 4
                dgView.Columns(i).DefaultCellStyle = dgvCStyle
                dgView.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            dgvCBStyle = New DataGridViewCellStyle
            dgvCBStyle.BackColor = Color.White
            dgvCBStyle.ForeColor = Color.Black
            dgvCBStyle.SelectionBackColor = Color.SteelBlue
            dgvCBStyle.SelectionForeColor = Color.White
            dgvCBStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The range 5 To 5 covers only the PubData column.
            For i As Integer = 5 To 5
                dgView.Columns(i).DefaultCellStyle = dgvCBStyle
                dgView.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' ID and AppTypeID stay bound but hidden. The visible columns are the type name, the
            ' recipient address, the recipient name and the flag.
            dgView.Columns(0).Visible = False
            dgView.Columns(1).Visible = False

            dgView.Columns(2).Width = 180
            dgView.Columns(2).HeaderText = objLang.garnovexWorkflow.TXT0004
            dgView.Columns(2).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(3).Width = 180
            dgView.Columns(3).HeaderText = objLang.garnovexWorkflow.TXT0091
            dgView.Columns(3).SortMode = DataGridViewColumnSortMode.Automatic
            ' Fill lets the address column take the width the fixed columns leave over.
            dgView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            dgView.Columns(4).Width = 150
            dgView.Columns(4).HeaderText = objLang.garnovexWorkflow.TXT0092
            dgView.Columns(4).SortMode = DataGridViewColumnSortMode.Automatic

            dgView.Columns(5).Width = 50
            dgView.Columns(5).HeaderText = objLang.garnovexWorkflow.TXT0090
        Catch ex As Exception
            ' A table with fewer than six columns, or any other failure, leaves the grid without
            ' columns.
            dgView.Columns.Clear()
        Finally
            dgvCStyle = Nothing
            dgvCBStyle = Nothing
        End Try
    End Sub

    Friend Sub AddItem()
        ' The ID is the time to the second, so 14:07:09 gives an ID ending in "140709". Two adds
        ' in the same second share an ID, and the lookups then find only the first of those rows.
        Dim strID As String = Format(Date.Now, "yyyyMMddHHmmss")
        ' Needs a loaded table, and this is outside any Try. The row is added before the
        ' dialog, and EditItem removes it again when the dialog is cancelled.
        Dim NewRow As DataRow = dtActions.Rows.Add()
        NewRow("ID") = strID
        NewRow("AppTypeID") = String.Empty
        NewRow("AppTypeName") = String.Empty
        NewRow("RecipEMail") = String.Empty
        NewRow("RecipName") = String.Empty
        NewRow("PubData") = False
        blnNewItem = True
        ' EditItem handles its own errors, so the flag is always cleared afterwards.
        EditItem(strID)
        blnNewItem = False
    End Sub

    ''' <summary>
    ''' Finds the first row whose ID text equals id, fills the dialog from it, and copies the values
    ''' back only when IsSaved is set. It does nothing for an empty table or an unknown id.
    ''' </summary>
    Friend Sub EditItem(id As String)

        Dim objFrm As frmEMailAction = Nothing
        Dim i As Integer = 0
        Dim n As Integer = -1

        Try
            If dtActions.Rows.Count = 0 Then Return

            For i = 0 To dtActions.Rows.Count - 1
                If dtActions.Rows(i).Item(0).ToString = id Then
                    n = i
                    Exit For
                End If
            Next
            If n < 0 Then Exit Sub

            objFrm = New frmEMailAction()
            objFrm.ApptTypeID = dtActions.Rows(n).Item(1).ToString
            objFrm.ApptTypeName = dtActions.Rows(n).Item(2).ToString
            objFrm.RecipEMail = dtActions.Rows(n).Item(3).ToString
            objFrm.RecipName = dtActions.Rows(n).Item(4).ToString
            ' PubData passes as the raw cell value, which AddItem sets to False.
            objFrm.PubData = dtActions.Rows(n).Item(5)
            objFrm.ShowDialog()

            If objFrm.IsSaved Then
                dtActions.Rows(n).Item(1) = objFrm.ApptTypeID
                dtActions.Rows(n).Item(2) = objFrm.ApptTypeName
                dtActions.Rows(n).Item(3) = objFrm.RecipEMail
                dtActions.Rows(n).Item(4) = objFrm.RecipName
                dtActions.Rows(n).Item(5) = objFrm.PubData
            ElseIf blnNewItem Then
                ' The new row from AddItem is the last one, so removing the last index drops it.
                dtActions.Rows.RemoveAt(dtActions.Rows.Count - 1)
            End If

            ' The file is rewritten even when the dialog was cancelled, so an unsaved new row is
            ' already gone before the write.
            dsActions.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            HandleExeption(ex)
        Finally
            If objFrm IsNot Nothing Then objFrm.Dispose()
            objFrm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first row with a matching ID and saves the file. An empty table or an unknown id
    ''' changes nothing, and errors are shown through HandleExeption.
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
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the table's own rows whose AppTypeID equals the given text, in table order. The list
    ''' is empty when nothing matches.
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
            ' Rows gathered before an error are still returned after it is reported.
            HandleExeption(ex)
        End Try

        Return lstRows

    End Function

End Class
