Imports System.IO
Imports ObroVik.MSO

''' <summary>
''' The comment text templates per kind of application. They are kept in the XML file named by
''' CommenttextTemplateFile: DataSet "TemplateList", table "CommentTextTemplate" with the columns ID
''' (yyyyMMddHHmmss), AppTypeID, AppTypeName and Commenttext. frmWorkflowAntrag adds the texts of
''' the chosen kind below the general template.
''' </summary>
Class clsTextvorlage

    Dim objLang As clsLanguages

    Dim dsTemplates As DataSet = Nothing
    Dim dtTemplates As DataTable = Nothing
    Dim strDataFile As String = Nothing

    Public Sub New()
        If OBDELIXAddinModule.CurrentInstance Is Nothing Then
            objLang = New clsLanguages
        Else
            objLang = DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        End If

        strDataFile = CommenttextTemplateFile

        ' A missing setting or file triggers CreateNew. If that fails it clears strDataFile and the
        ' instance keeps no table.
        If strDataFile Is Nothing OrElse File.Exists(strDataFile) = False Then CreateNew()
        If strDataFile Is Nothing Then Return

        dsTemplates = New DataSet
        dsTemplates.ReadXml(strDataFile, XmlReadMode.ReadSchema)
        dtTemplates = dsTemplates.Tables("CommentTextTemplate")
    End Sub

    Private Sub CreateNew()
        Try
            strDataFile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\garnovexWorkflowTextvorlage.xml"
            If File.Exists(strDataFile) Then
                modSettings.CommenttextTemplateFile = strDataFile
                Exit Sub
            End If
            dsTemplates = New DataSet("TemplateList")
            dtTemplates = New DataTable("CommentTextTemplate")
            dtTemplates.Columns.Add("ID", Type.GetType("System.String"))
            dtTemplates.Columns.Add("AppTypeID", Type.GetType("System.String"))
            dtTemplates.Columns.Add("AppTypeName", Type.GetType("System.String"))
            dtTemplates.Columns.Add("Commenttext", Type.GetType("System.String"))
            dsTemplates.Tables.Add(dtTemplates)
            dtTemplates.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
            modSettings.CommenttextTemplateFile = strDataFile
        Catch ex As Exception
            dsTemplates = Nothing
            dtTemplates = Nothing
            strDataFile = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid to the table. ID and AppTypeID stay hidden; the ID column is what the
    ''' Edit and Delete buttons read from the selected row. Mono makes the columns again when the
    ''' grid is first shown on its tab page, so they are laid out after each binding.
    ''' </summary>
    Friend Sub FillDataGridView(ByRef dgView As DataGridView)
        Try
            dgView.Columns.Clear()

            If dtTemplates Is Nothing Then Exit Sub

            RemoveHandler dgView.DataBindingComplete, AddressOf SetColumns
            AddHandler dgView.DataBindingComplete, AddressOf SetColumns
            dgView.DataSource = dtTemplates
            SetColumns(dgView, Nothing)

        Catch ex As Exception
            dgView.Columns.Clear()
        End Try
    End Sub

    Private Sub SetColumns(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs)
        Dim dgView As DataGridView = DirectCast(sender, DataGridView)

        dgView.Columns("ID").Visible = False
        dgView.Columns("AppTypeID").Visible = False

        dgView.Columns("AppTypeName").Width = 120
        dgView.Columns("AppTypeName").HeaderText = objLang.garnovexWorkflow.TXT0004

        dgView.Columns("Commenttext").HeaderText = objLang.garnovexWorkflow.TXT0120
        dgView.Columns("Commenttext").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    ''' <summary>
    ''' Opens frmTextvorlage for a new template. The row is kept only when the dialog is saved.
    ''' </summary>
    Friend Sub AddItem()
        Dim strID As String = Format(Date.Now, "yyyyMMddHHmmss")
        Dim NewRow As DataRow

        If dtTemplates Is Nothing Then Exit Sub

        NewRow = dtTemplates.Rows.Add()
        NewRow("ID") = strID
        NewRow("AppTypeID") = String.Empty
        NewRow("AppTypeName") = String.Empty
        NewRow("Commenttext") = String.Empty

        If Not EditRow(NewRow) Then dtTemplates.Rows.Remove(NewRow)
    End Sub

    Friend Sub EditItem(ByVal id As String)
        Dim objRow As DataRow = FindRow(id)
        If objRow IsNot Nothing Then EditRow(objRow)
    End Sub

    ''' <summary>
    ''' Removes the template with this ID and rewrites the file.
    ''' </summary>
    Friend Sub DeleteItem(ByVal id As String)
        Dim objRow As DataRow = FindRow(id)

        Try
            If objRow Is Nothing Then Exit Sub
            dtTemplates.Rows.Remove(objRow)
            dsTemplates.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every template of this kind of application, in the order they were added; possibly none.
    ''' </summary>
    Friend Function GetTemplatesForID(ByVal AppTypeID As String) As List(Of DataRow)
        Dim lstRows As New List(Of DataRow)

        If dtTemplates Is Nothing Then Return lstRows

        For Each objRow As DataRow In dtTemplates.Rows
            If objRow("AppTypeID").ToString = AppTypeID Then lstRows.Add(objRow)
        Next

        Return lstRows
    End Function

    Private Function FindRow(ByVal id As String) As DataRow
        If dtTemplates Is Nothing Then Return Nothing

        For Each objRow As DataRow In dtTemplates.Rows
            If objRow("ID").ToString = id Then Return objRow
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Shows the row in frmTextvorlage; when saved, takes the values and rewrites the file.
    ''' </summary>
    Private Function EditRow(ByVal objRow As DataRow) As Boolean
        Dim objFrm As New frmTextvorlage

        Try
            objFrm.ApptTypeID = objRow("AppTypeID").ToString
            objFrm.ApptTypeName = objRow("AppTypeName").ToString
            objFrm.Commenttext = objRow("Commenttext").ToString
            objFrm.ShowDialog()

            If Not objFrm.IsSaved Then Return False

            objRow("AppTypeID") = objFrm.ApptTypeID
            objRow("AppTypeName") = objFrm.ApptTypeName
            objRow("Commenttext") = objFrm.Commenttext
            dsTemplates.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            HandleExeption(ex)
            Return False
        Finally
            objFrm.Dispose()
        End Try
    End Function

End Class
