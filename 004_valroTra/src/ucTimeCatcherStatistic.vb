' A user control that shows time statistics in a pivot grid for a chosen date range and keeps
' named grid layouts as XML files. SetParentForm must run first: it stores the main form, which
' supplies the language texts and the data adapter, sets the default period, fills the report menu
' and builds the default fields. LoadReport fetches data for the period, binds it, and then either
' builds the default fields or restores the current report's layout before marking that report in
' the menu. myCurrentReportName is the shared state that links the menu, the layout file name, and
' saving, loading and deleting.
Imports DevExpress.XtraPivotGrid

Public Class ucTimeCatcherStatistic

#Region " private Members "
    ''' <summary>
    ''' Active report name; "DefaultReport" means the built-in field set, and any other name is the
    ''' suffix of a layout file in StatisticReportLayoutPath.
    ''' </summary>
    Private myCurrentReportName As String = Nothing
    Private myCurrentReportData As BindingSource = Nothing
    ''' <summary>
    ''' Image used to mark the active menu item. It is taken from mnuDefaultReport in SetParentForm,
    ''' because SetCheckedMenuItem later clears that item's image.
    ''' </summary>
    Private myCurrentReportImage As Image = Nothing
    ''' <summary>
    ''' Must be set by SetParentForm before the menus or LoadReport are used, since they read
    ''' language texts and the data adapter from it.
    ''' </summary>
    Private myParent As frmTimeCatcherMain
    ''' <summary>
    ''' Period shown in mnuTimePeriod. LoadReport passes the day after myDateUntil as the upper
    ''' bound of the query.
    ''' </summary>
    Private myDateFrom As Date
    Private myDateUntil As Date
#End Region

#Region " ExportPrint "
    ''' <summary>
    ''' The clicked item's lower-cased text is both the file extension and the export format, so
    ''' "PDF" writes a .pdf file; an item whose text matches no case writes nothing, but the folder
    ''' is still opened.
    ''' </summary>
    Private Sub mnuExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportTXT.Click, mnuExportHTML.Click, mnuExportCSV.Click, mnuExportBMP.Click, mnuExportRTF.Click, mnuExportXLS.Click, mnuExportXLSX.Click, mnuExportPDF.Click
        Try

            Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim strFilename As String = modSettings.StatisticReportExportPath
            Dim strFile As String = "garnovexTimeCatcher_Export"
            Dim strExt As String = item.Text.ToLower
            Dim strFullFileName As String = System.IO.Path.Combine(strFilename, strFile) & "." & strExt
            Dim i As Integer = 1

            ' Never overwrites an earlier export: if the base name with .pdf exists it tries
            ' "(2)", then "(3)", and so on until a name is free.
            While System.IO.File.Exists(strFullFileName)
                i += 1
                strFullFileName = System.IO.Path.Combine(strFilename, strFile & " (" & i & ")") & "." & strExt
            End While

            Select Case item.Text.ToLower
                Case "pdf"
                    pvtGrid.ExportToPdf(strFullFileName)
                Case "rtf"
                    pvtGrid.ExportToRtf(strFullFileName)
                Case "xls"
                    pvtGrid.ExportToXls(strFullFileName, DevExpress.XtraPrinting.TextExportMode.Text)
                Case "xlsx"
                    pvtGrid.ExportToXlsx(strFullFileName, DevExpress.XtraPrinting.TextExportMode.Text)
                Case "csv"
                    pvtGrid.ExportToCsv(strFullFileName)
                Case "html"
                    pvtGrid.ExportToHtml(strFullFileName)
                Case "txt"
                    pvtGrid.ExportToText(strFullFileName)
                Case "bmp"
                    pvtGrid.ExportToImage(strFullFileName)
            End Select

            ' Opens the export folder in the shell, not the exported file.
            Call System.Diagnostics.Process.Start(strFilename)
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " mnuTimePeriod_Click "
    Private Sub mnuTimePeriod_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTimePeriod.Click
        Try
            Dim frm As New frmDateSelector
            frm.ShowDialog()
            ' Only a confirmed selection changes the period; the caption is refreshed and data and
            ' layout are reloaded for the new range.
            If frm.IsCancel = False Then
                myDateFrom = frm.GetStartDate
                myDateUntil = frm.GetEndDate
                Call ShowTimePeriod()
                Call LoadReport()
            End If
            frm.Dispose()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " ShowTimes "
    Private Sub mnuStatistic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTimes.Click
        Call myParent.ShowTimes()
    End Sub
#End Region

#Region " Report Save "
    ''' <summary>
    ''' Overwrites the current report's layout file. With DefaultReport active this writes a
    ''' DefaultReport file, which LoadMenu does not list and LoadReport does not read.
    ''' </summary>
    Private Sub mnuReportSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportSave.Click
        Call SaveReportLayout()
        Call LoadMenu()
    End Sub
#End Region

#Region " Report SaveAs "
    Private Sub mnuReportSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportSaveAs.Click
        Try
            ' The dialog is prefilled with the current name. An empty or blank answer, which is
            ' also what a cancelled InputBox returns, leaves everything unchanged.
            Dim strName As String = InputBox(myParent.Lang.garnovexTimeCatcher.TXT0010, myParent.Lang.garnovexTimeCatcher.TXT0011, myCurrentReportName)
            If strName Is Nothing Then Exit Sub
            If strName.Trim.Length = 0 Then Exit Sub
            ' The cleaned name becomes the current report, so later plain saves go to the new
            ' file.
            myCurrentReportName = ToValidFileName(strName)
            Call SaveReportLayout()
            Call LoadMenu()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " Report Delete "
    Private Sub mnuReportDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportDelete.Click
        Call DeleteReport()
    End Sub
#End Region

#Region " Report DefaultReport "
    ''' <summary>
    ''' Reloads data as well, and LoadReport rebuilds the default fields instead of reading a file.
    ''' </summary>
    Private Sub mnuDefaultReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDefaultReport.Click
        myCurrentReportName = "DefaultReport"
        Call LoadReport()
    End Sub
#End Region

#Region " Report CustomReports "
    ''' <summary>
    ''' Wired at runtime by LoadMenu through AddressOf; the item text equals the file suffix, so it
    ''' is used directly as the report name.
    ''' </summary>
    Private Sub mnuCustomReport_Click(ByVal sender As Object, ByVal e As EventArgs)
        myCurrentReportName = CType(sender, ToolStripMenuItem).Text
        Call LoadReport()
    End Sub
#End Region

#Region " SetParentForm "
    Public Sub SetParentForm(ByRef frm As frmTimeCatcherMain)
        Try
            myParent = frm

            ' set the text to display
            mnuDefaultReport.Text = myParent.Lang.garnovexTimeCatcher.TXT0003
            mnuExport.Text = myParent.Lang.garnovexTimeCatcher.TXT0004
            mnuReport.Text = myParent.Lang.garnovexTimeCatcher.TXT0005
            mnuReportDelete.Text = myParent.Lang.garnovexTimeCatcher.TXT0006
            mnuReportSave.Text = myParent.Lang.garnovexTimeCatcher.TXT0007
            mnuReportSaveAs.Text = myParent.Lang.garnovexTimeCatcher.TXT0008
            mnuTimes.Text = myParent.Lang.garnovexTimeCatcher.TXT0009

            ' Data Adapter
            If myParent.DataAdapter Is Nothing Then
                ' SQL is tried first, then XML only if still Nothing; an adapter already on the
                ' main form is kept, and any other storage value leaves it Nothing.
                If DataStorage_garnovexTimeCatcher = "SQL" Then myParent.DataAdapter = New clsDataAdapterSQL
            End If
            If myParent.DataAdapter Is Nothing Then
                If DataStorage_garnovexTimeCatcher = "XML" Then myParent.DataAdapter = New clsDataAdapterXML
            End If

            ' set Default Time Period
            If DateTime.Now.Day > 20 Then
                myDateFrom = New Date(DateTime.Now.Year, DateTime.Now.Month, 1)
                myDateUntil = myDateFrom.AddMonths(1).AddDays(-1)
            Else
                myDateFrom = New Date(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(-1)
                myDateUntil = myDateFrom.AddMonths(1).AddDays(-1)
            End If
            Call ShowTimePeriod()

            ' set DefaultReport menu
            myCurrentReportImage = mnuDefaultReport.Image
            myCurrentReportName = "DefaultReport"
            Call LoadMenu()

            '--- DENY / ALLOW TO DELETE REPORTS
            mnuReportDelete.Enabled = AllowDeleteReports
            mnuExport.Enabled = AllowExportAndPrintReports

            ' Set default Report setting
            Call DefineDefaultReportFields()

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " LoadMenu "
    Private Sub LoadMenu()
        Try
            ' remove all custom report items (keep the tagged system items)
            Dim i As Integer
            ' Items with a Tag are the fixed menu entries, and untagged ones are report entries
            ' from an earlier load. Removing from the end keeps the remaining indices valid.
            For i = mnuReport.DropDownItems.Count - 1 To 0 Step -1
                If mnuReport.DropDownItems(i).Tag Is Nothing Then mnuReport.DropDownItems.RemoveAt(i)
            Next

            ' Load all *garnovexTimeCatcher_StatisticReport_*.xml into Menu
            Dim strFilepath As String = StatisticReportLayoutPath
            ' A missing folder throws here and is handled by HandleExeption, so the checked mark
            ' is not updated; an empty folder just adds no entries.
            Dim layoutFiles() As String = System.IO.Directory.GetFiles(strFilepath, "*garnovexTimeCatcher_StatisticReport_*.xml", System.IO.SearchOption.TopDirectoryOnly)

            If layoutFiles.Length > 0 Then
                For Each l As String In layoutFiles

                    ' get the part after the last underscore
                    l = l.Substring(l.LastIndexOf("_") + 1)

                    ' get the Filename
                    l = l.Substring(0, l.LastIndexOf("."))

                    ' Add only if not DefaultReport
                    If l <> "DefaultReport" Then
                        mnuReport.DropDownItems.Add(l, Nothing, AddressOf mnuCustomReport_Click)
                    End If
                Next
            End If

            ' set the checked item
            Call SetCheckedMenuItem()

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " SetCheckedMenuItem "
    ''' <summary>
    ''' Marks the active report by giving its item myCurrentReportImage. Untagged items are matched
    ''' on their text, and tagged fixed items are matched on their Tag text.
    ''' </summary>
    Private Sub SetCheckedMenuItem()
        Try
            ' uncheck 'DefaultReport'
            mnuDefaultReport.Image = Nothing

            ' uncheck all items
            Dim iCount As Integer
            For iCount = mnuReport.DropDownItems.Count - 1 To 0 Step -1
                ' Only untagged items are cleared here; apart from mnuDefaultReport, tagged items
                ' keep whatever image they had.
                If mnuReport.DropDownItems(iCount).Tag Is Nothing Then mnuReport.DropDownItems(iCount).Image = Nothing
            Next

            ' check the selected item
            For iCount = mnuReport.DropDownItems.Count - 1 To 0 Step -1
                If mnuReport.DropDownItems(iCount).Text = myCurrentReportName Then
                    mnuReport.DropDownItems(iCount).Image = myCurrentReportImage
                ElseIf mnuReport.DropDownItems(iCount).Tag IsNot Nothing Then
                    If mnuReport.DropDownItems(iCount).Tag.ToString = myCurrentReportName Then
                        mnuReport.DropDownItems(iCount).Image = myCurrentReportImage
                    End If
                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " SaveReportLayout "
    Private Sub SaveReportLayout()
        Try

            Dim strFilepath As String = StatisticReportLayoutPath
            ' The same path rule is used by LoadReportLayout and DeleteReport, and it matches the
            ' pattern LoadMenu searches for.
            Dim strFullFilename As String = System.IO.Path.Combine(strFilepath, "garnovexTimeCatcher_StatisticReport_" & myCurrentReportName & ".xml")

            pvtGrid.SaveLayoutToXml(strFullFilename)

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " LoadReportLayout "
    Private Sub LoadReportLayout()
        Try
            Dim strFilepath As String = StatisticReportLayoutPath
            Dim strFullFilename As String = System.IO.Path.Combine(strFilepath, "garnovexTimeCatcher_StatisticReport_" & myCurrentReportName & ".xml")

            ' Restores the full layout, including fields and areas. The formatter and captions
            ' below are then applied again, so the hour-minute display and the configured names
            ' hold whatever the file contains.
            pvtGrid.RestoreLayoutFromXml(strFullFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
            pvtGrid.ResumeLayout(True)

            ' Fields are looked up by name. If a layout lacks one of them, the access fails,
            ' HandleExeption takes over, and the remaining fields keep their restored settings.
            CType(pvtGrid.Fields("Diff"), PivotGridField).CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
            CType(pvtGrid.Fields("Diff"), PivotGridField).CellFormat.Format = New clsHourMinuteFormatter

            CType(pvtGrid.Fields("Resource1"), PivotGridField).Caption = Resource1_Name
            CType(pvtGrid.Fields("Resource2_1"), PivotGridField).Caption = Resource2_1_Name
            CType(pvtGrid.Fields("Resource2_2"), PivotGridField).Caption = Resource2_2_Name
            CType(pvtGrid.Fields("Resource3_1"), PivotGridField).Caption = Resource3_1_Name
            CType(pvtGrid.Fields("Resource3_2"), PivotGridField).Caption = Resource3_2_Name

            CType(pvtGrid.Fields("Description1"), PivotGridField).Caption = Description1_Name
            CType(pvtGrid.Fields("Description2"), PivotGridField).Caption = Description2_Name
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " DeleteReport "
    Private Sub DeleteReport()
        Try
            ' The default report has no file to delete, so the user is only warned.
            If myCurrentReportName = "DefaultReport" Then
                MessageBox.Show(myParent.Lang.garnovexTimeCatcher.TXT0012, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim strFilepath As String = StatisticReportLayoutPath
            Dim strFullFilename As String = System.IO.Path.Combine(strFilepath, "garnovexTimeCatcher_StatisticReport_" & myCurrentReportName & ".xml")

            If System.IO.File.Exists(strFullFilename) Then
                ' Sends the file to the recycle bin. UICancelOption.DoNothing means a user cancel
                ' does not throw, and the view still switches to the default report afterwards.
                My.Computer.FileSystem.DeleteFile(strFullFilename, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
            End If

            myCurrentReportName = "DefaultReport"
            Call LoadMenu()
            Call LoadReport()

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " LoadReport in the Grid "
    ''' <summary>
    ''' Order matters: data is bound first, then fields are built or restored against it, and only
    ''' then is the menu mark refreshed.
    ''' </summary>
    Public Sub LoadReport()
        Try

            ' ShowOthersTimesAlso selects all entries for the period; otherwise the query also
            ' receives GetNameForOwnTimes as a Resource1 filter.
            If ShowOthersTimesAlso = True Then
                ' load data 
                myCurrentReportData = myParent.DataAdapter.GetStatistic_by_Date(Me.myDateFrom, Me.myDateUntil.AddDays(1))
            Else
                ' load data 
                myCurrentReportData = myParent.DataAdapter.GetStatistic_by_Date_and_Res1(Me.myDateFrom, Me.myDateUntil.AddDays(1), GetNameForOwnTimes)
            End If

            ' set datasource
            pvtGrid.DataSource = myCurrentReportData

            If myCurrentReportName = "DefaultReport" Then
                ' default report
                Call DefineDefaultReportFields()
            Else
                ' load layout
                Call LoadReportLayout()
            End If

            ' set the checked item
            Call SetCheckedMenuItem()

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " DefineDefaultReportFields "
    ''' <summary>
    ''' Removes the fields in the column, data, filter and row areas, then adds the default set.
    ''' Date and three resources go in rows, Diff in data, and Time, the Resource3 fields and the
    ''' descriptions in the filter area.
    ''' </summary>
    Private Sub DefineDefaultReportFields()
        Try
            Dim field As PivotGridField

            For Each field In pvtGrid.GetFieldsByArea(PivotArea.ColumnArea)
                pvtGrid.Fields.Remove(field)
            Next
            For Each field In pvtGrid.GetFieldsByArea(PivotArea.DataArea)
                pvtGrid.Fields.Remove(field)
            Next
            For Each field In pvtGrid.GetFieldsByArea(PivotArea.FilterArea)
                pvtGrid.Fields.Remove(field)
            Next
            For Each field In pvtGrid.GetFieldsByArea(PivotArea.RowArea)
                pvtGrid.Fields.Remove(field)
            Next

            ' Field names must match columns in the bound data, and LoadReportLayout looks up the
            ' same names.
            Dim fldDate As New PivotGridField("Date", PivotArea.RowArea)
            pvtGrid.Fields.Add(fldDate)

            Dim fldTime As New PivotGridField("Time", PivotArea.FilterArea)
            pvtGrid.Fields.Add(fldTime)

            Dim fldDiff As New PivotGridField("Diff", PivotArea.DataArea)
            ' Diff cells are shown through clsHourMinuteFormatter, the same as after a layout
            ' restore.
            fldDiff.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
            fldDiff.CellFormat.Format = New clsHourMinuteFormatter

            pvtGrid.Fields.Add(fldDiff)

            ' Captions come from the configured resource names instead of the raw column names.
            Dim fldRes1 As New PivotGridField("Resource1", PivotArea.RowArea)
            fldRes1.Caption = Resource1_Name
            pvtGrid.Fields.Add(fldRes1)
            Dim fldRes2_1 As New PivotGridField("Resource2_1", PivotArea.RowArea)
            fldRes2_1.Caption = Resource2_1_Name
            pvtGrid.Fields.Add(fldRes2_1)
            Dim fldRes2_2 As New PivotGridField("Resource2_2", PivotArea.RowArea)
            fldRes2_2.Caption = Resource2_2_Name
            pvtGrid.Fields.Add(fldRes2_2)
            Dim fldRes3_1 As New PivotGridField("Resource3_1", PivotArea.FilterArea)
            fldRes3_1.Caption = Resource3_1_Name
            pvtGrid.Fields.Add(fldRes3_1)
            Dim fldRes3_2 As New PivotGridField("Resource3_2", PivotArea.FilterArea)
            fldRes3_2.Caption = Resource3_2_Name
            pvtGrid.Fields.Add(fldRes3_2)

            Dim flddesc1 As New PivotGridField("Description1", PivotArea.FilterArea)
            flddesc1.Caption = Description1_Name
            pvtGrid.Fields.Add(flddesc1)
            Dim flddesc2 As New PivotGridField("Description2", PivotArea.FilterArea)
            flddesc2.Caption = Description2_Name
            pvtGrid.Fields.Add(flddesc2)
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

#Region " ShowTimePeriod "
    Private Sub ShowTimePeriod()
        Try
            ' The caption is the localized label followed by both dates in short date format.
            mnuTimePeriod.Text = myParent.Lang.garnovexTimeCatcher.TXT0013 & " " & FormatDateTime(myDateFrom, DateFormat.ShortDate) & " - " & FormatDateTime(myDateUntil, DateFormat.ShortDate)
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
#End Region

End Class
