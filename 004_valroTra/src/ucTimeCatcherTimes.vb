''' <summary>
''' Shows a person's recorded time entries in a grid beside an editor for date, start, end, four
''' resource boxes and two descriptions, and sends inserts, updates, copies and deletes to the
''' parent form's data adapter. SetParentForm must run first: it stores the parent, picks the SQL or
''' XML adapter, fills the boxes and the grid, and only then attaches the SelectedValueChanged
''' handlers. Every reload of the boxes is wrapped in RemoveEventhandler and AddEventHandler so that
''' one reload does not set off cascading reloads. The myMode field decides whether Save inserts or
''' updates. Picking a grid row switches to update mode, and a successful save returns to insert
''' mode. Typed dates and times are normalised when a field loses focus, and they are combined into
''' DateTime values only when the data is checked and saved.
''' </summary>
Public Class ucTimeCatcherTimes

    ''' <summary>
    ''' Editor mode, where 0 means a new entry is being typed and 1 means the selected grid row is
    ''' being edited. SetInsertMode and SetUpdateMode are the only writers, and mnuSave_Click and
    ''' DoAutoSave branch on it.
    ''' </summary>
    Dim myMode As Integer = 0
    ''' <summary>
    ''' Parent form that owns the shared DataAdapter and the Lang text table. It is null until
    ''' SetParentForm runs, and almost every method dereferences it.
    ''' </summary>
    Dim myParent As frmTimeCatcherMain

#Region "------------   P R I V A T E    E V E N T - H A N D L E R   ---------------------"
    ''' <summary>
    ''' Clears the editor for a fresh entry. SetInsertMode also proposes the next start time from
    ''' the adapter.
    ''' </summary>
    Private Sub mnuNew_Click(sender As Object, e As EventArgs) Handles mnuNew.Click
        Try

            SetInsertMode()
            ' cboResource1 can take focus only when SetFieldsAndColumnVisibility enabled it, that
            ' is when other people's times may be shown. Otherwise the cursor starts in the date
            ' field.
            If cboResource1.CanFocus Then cboResource1.Focus() Else txtDate.Focus()

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the configuration dialog closes and rebuilds everything that depends on the
    ''' settings, because the storage kind, field activity, labels and column layout may all have
    ''' changed.
    ''' </summary>
    Private Sub mnuConfig_Click(sender As Object, e As EventArgs) Handles mnuConfig.Click

        Dim Configform As New frmTimeCatcher_Config
        Configform.ShowDialog()
        Configform.Dispose()

        ' A new adapter replaces the old one whenever the setting names SQL or XML, even if the
        ' kind did not change. Any other value keeps the current adapter.
        If DataStorage_garnovexTimeCatcher = "SQL" Then
            myParent.DataAdapter = New clsDataAdapterSQL
        End If

        If DataStorage_garnovexTimeCatcher = "XML" Then
            myParent.DataAdapter = New clsDataAdapterXML
        End If

        ' Handlers are detached while the boxes and grid reload so that setting cboResource1 and
        ' the dependent DataSources does not trigger LoadRes2_2 and LoadRes3_2 or a grid reload
        ' part way through.
        RemoveEventhandler()
        SetFieldsAndColumnVisibility()
        LoadRes1()
        LoadRes2_1()
        LoadRes2_2()
        LoadRes3_1()
        LoadRes3_2()
        grdTimes.DataSource = myParent.DataAdapter.GetTimes(cboResource1.Text, ShowLastTimes)
        AddEventHandler()

    End Sub

    ''' <summary>
    ''' One handler serves all four "last times" items. Each item's Tag must hold its row count (20,
    ''' 50, 200 or 500) as a value convertible to Integer.
    ''' </summary>
    Private Sub mnuLastTimes_Click(sender As Object, e As EventArgs) Handles mnuLastTimes20.Click, mnuLastTimes50.Click, mnuLastTimes200.Click, mnuLastTimes500.Click
        Try

            Dim ItemCount As Integer = CType(CType(sender, ToolStripMenuItem).Tag, Integer)
            ' Moves the menu marker to the chosen item and stores the count in ShowLastTimes, so
            ' later reloads keep the same limit.
            SetLastTimesInMainMenu(ItemCount)
            grdTimes.DataSource = myParent.DataAdapter.GetTimes(cboResource1.Text, ItemCount)

        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The editor fields must pass CheckData even for a copy, because CopyData works from the grid
    ''' selection but still needs a valid resource and times.
    ''' </summary>
    Private Sub mnuCopy_Click(sender As Object, e As EventArgs) Handles mnuCopy.Click
        Try
            If CheckData() = False Then Exit Sub
            CopyData()
            If cboResource1.CanFocus Then cboResource1.Focus() Else txtDate.Focus()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' CheckData runs here and again inside SaveData and UpdateData. A failure shows one message
    ''' and stops before anything is stored.
    ''' </summary>
    Private Sub mnuSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click
        Try
            If CheckData() = False Then Exit Sub
            ' Mode 0 inserts a new record. Mode 1 updates the record whose ID sits in the first
            ' selected grid row.
            If myMode = 0 Then
                SaveData()
            Else
                UpdateData()
            End If
            ' After a save the dependent lists reload, so a value typed for the first time now
            ' appears as an item. The current texts are kept by the LoadRes methods.
            RemoveEventhandler()
            LoadRes2_1()
            LoadRes2_2()
            LoadRes3_1()
            LoadRes3_2()
            AddEventHandler()
            If cboResource1.CanFocus Then cboResource1.Focus() Else txtDate.Focus()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A delete also requires the editor to validate, and DeleteData then asks for confirmation
    ''' before removing every selected row.
    ''' </summary>
    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        Try
            If CheckData() = False Then Exit Sub
            DeleteData()
            RemoveEventhandler()
            LoadRes2_1()
            LoadRes2_2()
            LoadRes3_1()
            LoadRes3_2()
            ' Reapplied after a delete because the grid was rebound. For the person's
            ' own-times-only case it also restores cboResource1 to the own name.
            SetFieldsAndColumnVisibility()
            AddEventHandler()
            If cboResource1.CanFocus Then cboResource1.Focus() Else txtDate.Focus()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    Private Sub mnuStatistic_Click(sender As Object, e As EventArgs) Handles mnuStatistic.Click
        myParent.ShowStatistic()
    End Sub

    ''' <summary>
    ''' Enter moves on to the next field in the fixed chain that SetFocusOnNextControl walks,
    ''' instead of being handled by the box itself.
    ''' </summary>
    Private Sub txtDate_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDate.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(txtDate.TabIndex)
    End Sub

    ''' <summary>
    ''' Whatever was typed is replaced by the normalised short date, or by an empty string when
    ''' DateAutoformat cannot read it.
    ''' </summary>
    Private Sub txtDate_LostFocus(sender As Object, e As EventArgs) Handles txtDate.LostFocus
        txtDate.Text = DateAutoformat(txtDate.Text)
    End Sub

    Private Sub txtStartTime_KeyUp(sender As Object, e As KeyEventArgs) Handles txtStartTime.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(txtStartTime.TabIndex)
    End Sub

    Private Sub txtStartTime_LostFocus(sender As Object, e As EventArgs) Handles txtStartTime.LostFocus
        Try
            Dim FormatedTime As String = TimeAutoformat(txtStartTime.Text)
            ' A start at 24:00 is stored as 00:00 of the same day, because only the end time may
            ' mean the following midnight.
            If FormatedTime = "24:00" Then FormatedTime = "00:00"
            txtStartTime.Text = FormatedTime
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    Private Sub txtEndTime_KeyUp(sender As Object, e As KeyEventArgs) Handles txtEndTime.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(txtEndTime.TabIndex)
    End Sub

    Private Sub txtEndTime_LostFocus(sender As Object, e As EventArgs) Handles txtEndTime.LostFocus
        Try
            Dim FormatedTime As String = TimeAutoformat(txtEndTime.Text)
            ' An end at 00:00 is shown as 24:00. GetCombinedEndDate then reads it as midnight
            ' after the entered date, so an entry such as 22:00 to 00:00 ends after it starts.
            If FormatedTime = "00:00" Then FormatedTime = "24:00"
            txtEndTime.Text = FormatedTime
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    Private Sub cboResource1_KeyUp(sender As Object, e As KeyEventArgs) Handles cboResource1.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(cboResource1.TabIndex)
    End Sub

    ''' <summary>
    ''' Attached only through AddEventHandler, never by a Handles clause. It narrows the dependent
    ''' lists to the chosen person and shows that person's recent entries.
    ''' </summary>
    Private Sub cboResource1_SelectedValueChanged(sender As Object, e As EventArgs)
        Try
            RemoveEventhandler()
            LoadRes2_1()
            LoadRes2_2()
            LoadRes3_1()
            LoadRes3_2()
            ' An empty person text leaves the grid as it was rather than asking the adapter for
            ' times of an empty name.
            If cboResource1.Text.Length > 0 Then grdTimes.DataSource = myParent.DataAdapter.GetTimes(cboResource1.Text, ShowLastTimes)
            AddEventHandler()
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Mono's box keeps its text when the item picked is the one selected already (as after a text
    ''' that is no item was written back), so the picked item's text is set before the change
    ''' handlers read it.
    ''' </summary>
    Private Sub cboResource_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboResource1.SelectionChangeCommitted, cboResource2_1.SelectionChangeCommitted, cboResource2_2.SelectionChangeCommitted, cboResource3_1.SelectionChangeCommitted, cboResource3_2.SelectionChangeCommitted
        ' The sender is always one of the five resource boxes listed in the Handles clause, so the
        ' cast cannot fail for these events.
        Dim cbo As ComboBox = CType(sender, ComboBox)
        cbo.Text = cbo.GetItemText(cbo.SelectedItem)
    End Sub

    Private Sub cboResource2_1_KeyUp(sender As Object, e As KeyEventArgs) Handles cboResource2_1.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(cboResource2_1.TabIndex)
    End Sub

    ''' <summary>
    ''' Leaving one of the later fields may trigger the automatic save. DoAutoSave decides from the
    ''' tab index whether this field is the last one still able to take focus.
    ''' </summary>
    Private Sub cboResource2_1_LostFocus(sender As Object, e As EventArgs) Handles cboResource2_1.LostFocus
        DoAutoSave(cboResource2_1.TabIndex)
    End Sub

    ''' <summary>
    ''' Wired by AddEventHandler. A new first-level value may narrow the second-level list when
    ''' BoundResource2Only is set.
    ''' </summary>
    Private Sub cboResource2_1_SelectedValueChanged(sender As Object, e As EventArgs)
        LoadRes2_2()
    End Sub

    Private Sub cboResource2_2_KeyUp(sender As Object, e As KeyEventArgs) Handles cboResource2_2.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(cboResource2_2.TabIndex)
    End Sub

    Private Sub cboResource2_2_LostFocus(sender As Object, e As EventArgs) Handles cboResource2_2.LostFocus
        DoAutoSave(cboResource2_2.TabIndex)
    End Sub

    Private Sub cboResource3_1_KeyUp(sender As Object, e As KeyEventArgs) Handles cboResource3_1.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(cboResource3_1.TabIndex)
    End Sub

    Private Sub cboResource3_1_LostFocus(sender As Object, e As EventArgs) Handles cboResource3_1.LostFocus
        DoAutoSave(cboResource3_1.TabIndex)
    End Sub

    ''' <summary>
    ''' Same role as cboResource2_1_SelectedValueChanged, but for the third resource pair and
    ''' BoundResource3Only.
    ''' </summary>
    Private Sub cboResource3_1_SelectedValueChanged(sender As Object, e As EventArgs)
        LoadRes3_2()
    End Sub

    Private Sub cboResource3_2_KeyUp(sender As Object, e As KeyEventArgs) Handles cboResource3_2.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(cboResource3_2.TabIndex)
    End Sub

    Private Sub cboResource3_2_LostFocus(sender As Object, e As EventArgs) Handles cboResource3_2.LostFocus
        DoAutoSave(cboResource3_2.TabIndex)
    End Sub

    Private Sub txtDescription1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDescription1.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(txtDescription1.TabIndex)
    End Sub

    Private Sub txtDescription1_LostFocus(sender As Object, e As EventArgs) Handles txtDescription1.LostFocus
        DoAutoSave(txtDescription1.TabIndex)
    End Sub

    Private Sub txtDescription2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDescription2.KeyUp
        If e.KeyCode = Keys.Enter Then SetFocusOnNextControl(txtDescription2.TabIndex)
    End Sub

    Private Sub txtDescription2_LostFocus(sender As Object, e As EventArgs) Handles txtDescription2.LostFocus
        DoAutoSave(txtDescription2.TabIndex)
    End Sub

    ''' <summary>
    ''' Fills the visible display column lazily. The text is built from the hidden raw start and end
    ''' columns the first time a cell is painted while it is still empty.
    ''' </summary>
    Private Sub grdTimes_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles grdTimes.CellPainting
        Try
            ' RowIndex is checked before Rows is indexed because header cells paint with RowIndex
            ' -1. The empty-text test means each cell is written once, and later paints skip the
            ' formatting.
            If e.ColumnIndex = 3 AndAlso e.RowIndex >= 0 AndAlso grdTimes.Rows(e.RowIndex).Cells(3).Value.ToString.Length = 0 Then

                ' The result looks like a short weekday name, day.month, three spaces and the
                ' start time, for example "Mon 03.06   08:00". The weekday abbreviation follows
                ' the current culture.
                Dim StartTime As String = Format(CDate(grdTimes.Rows(e.RowIndex).Cells(1).Value), "ddd dd.MM   HH:mm")
                Dim EndTime As String = Format(CDate(grdTimes.Rows(e.RowIndex).Cells(2).Value), "HH:mm")
                ' A record ending at the next midnight has an end time of 00:00, which is
                ' displayed as 24:00 to match the editor.
                If EndTime = "00:00" Then EndTime = "24:00"

                grdTimes.Rows(e.RowIndex).Cells(3).Value = StartTime & " - " & EndTime & "  "
                ' .NET sizes the AllCells column again for the new value; Mono's grid must be told.
                grdTimes.AutoResizeColumn(3)
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the display column sorts by its text, which would order weekday names
    ''' alphabetically. This replaces that with a sort on hidden column 1, the raw start, and
    ''' toggles the direction on each click.
    ''' </summary>
    Private Sub grdTimes_Sorted(sender As Object, e As EventArgs) Handles grdTimes.Sorted

        ' A Static local keeps the last direction across calls. The first click on the display
        ' column therefore yields Descending, because the stored value starts at Ascending.
        Static CurSortOrder As SortOrder = SortOrder.Ascending
        Try
            ' The inner Sort raises Sorted again, but column 1's header is "StartDate" and not the
            ' display header. The nested call therefore does nothing, and no loop arises.
            If grdTimes.SortedColumn.HeaderText = myParent.Lang.garnovexTimeCatcher.TXT0021 Then
                If CurSortOrder = SortOrder.Descending Then
                    grdTimes.Sort(grdTimes.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                    CurSortOrder = SortOrder.Ascending
                Else
                    grdTimes.Sort(grdTimes.Columns(1), System.ComponentModel.ListSortDirection.Descending)
                    CurSortOrder = SortOrder.Descending
                End If
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Selecting a row loads it into the editor and switches to update mode, so the next Save
    ''' changes that record instead of adding one.
    ''' </summary>
    Private Sub grdTimes_SelectionChanged(sender As Object, e As EventArgs) Handles grdTimes.SelectionChanged
        Try
            If grdTimes.SelectedRows.Count > 0 Then
                SetUpdateMode()

                ' Cells are read by the column names of the adapter's table. FormatDateTime uses
                ' the current culture, so the text matches what DateAutoformat produces.
                txtDate.Text = FormatDateTime(CDate(grdTimes.SelectedRows(0).Cells("DueStartDateTime").Value), DateFormat.ShortDate)
                txtStartTime.Text = FormatDateTime(CDate(grdTimes.SelectedRows(0).Cells("DueStartDateTime").Value), DateFormat.ShortTime)
                txtEndTime.Text = FormatDateTime(CDate(grdTimes.SelectedRows(0).Cells("DueEndDateTime").Value), DateFormat.ShortTime)
                ' Setting cboResource2_1.Text may raise SelectedValueChanged while the handlers
                ' are attached, which reloads cboResource2_2 before its own text is written on the
                ' next line.
                cboResource2_1.Text = grdTimes.SelectedRows(0).Cells("Resource2_1").Value.ToString
                cboResource2_2.Text = grdTimes.SelectedRows(0).Cells("Resource2_2").Value.ToString
                cboResource3_1.Text = grdTimes.SelectedRows(0).Cells("Resource3_1").Value.ToString
                cboResource3_2.Text = grdTimes.SelectedRows(0).Cells("Resource3_2").Value.ToString
                txtDescription1.Text = grdTimes.SelectedRows(0).Cells("Description1").Value.ToString
                txtDescription2.Text = grdTimes.SelectedRows(0).Cells("Description2").Value.ToString
                ' A raw end of 00:00 belongs to the next midnight, so it is shown as 24:00.
                ' GetCombinedEndDate then adds the day back when saving.
                If txtEndTime.Text = "00:00" Then txtEndTime.Text = "24:00"
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

#End Region

#Region "------------   P R I V A T E    F U N C T I O N S   -------------------------------"

    ''' <summary>
    ''' Applies the configuration to the editor: it fixes the person when only own times may be
    ''' shown, enables only active fields and sets every label, then lays out the grid columns.
    ''' </summary>
    Private Sub SetFieldsAndColumnVisibility()
        Try
            If ShowOthersTimesAlso = False Then
                ' The own name is tried as a list value first. If it is not in the list,
                ' SelectedValue stays Nothing and the name is written as plain text instead.
                cboResource1.SelectedValue = GetNameForOwnTimes()
                If cboResource1.SelectedValue Is Nothing Then cboResource1.Text = GetNameForOwnTimes()
            End If
            ' When ShowOthersTimesAlso is False the box is disabled, so cboResource1.CanFocus is
            ' False and the focus code elsewhere falls back to txtDate.
            cboResource1.Enabled = ShowOthersTimesAlso
            cboResource2_1.Enabled = Resource2_1_IsActive
            cboResource2_2.Enabled = Resource2_2_IsActive
            cboResource3_1.Enabled = Resource3_1_IsActive
            cboResource3_2.Enabled = Resource3_2_IsActive
            txtDescription1.Enabled = Description1_IsActive
            txtDescription2.Enabled = Description2_IsActive

            lblResource1.Text = Resource1_Name
            lblResource2_1.Text = Resource2_1_Name
            lblResource2_2.Text = Resource2_2_Name
            lblResource3_1.Text = Resource3_1_Name
            lblResource3_2.Text = Resource3_2_Name
            lblDescription1.Text = Description1_Name
            lblDescription2.Text = Description2_Name
            lblDate.Text = myParent.Lang.garnovexTimeCatcher.TXT0079
            lblStart.Text = myParent.Lang.garnovexTimeCatcher.TXT0080
            lblEnd.Text = myParent.Lang.garnovexTimeCatcher.TXT0081

            ' Also runs on every DataSourceChanged, so the column layout follows each new grid
            ' binding as well as each configuration change.
            SetColumnVisibility()

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every new DataSource of the grid as well: Mono's grid builds new columns each
    ''' time, where .NET keeps the settings of the columns it binds again.
    ''' </summary>
    Private Sub SetColumnVisibility() Handles grdTimes.DataSourceChanged
        Try
            ' A Nothing source means no columns exist, so nothing is touched. The code otherwise
            ' relies on the adapter's table having at least ten columns in a fixed order.
            If grdTimes.DataSource IsNot Nothing Then
                ' Columns 0 to 2 are hidden but must remain, since they hold the ID and the raw
                ' dates used by copy, delete and the display column. Mono throws for a width below
                ' MinimumWidth, so they are set to that.
                grdTimes.Columns(0).Visible = False
                grdTimes.Columns(0).HeaderText = "ID"
                grdTimes.Columns(0).Width = grdTimes.Columns(0).MinimumWidth
                grdTimes.Columns(1).Visible = False
                grdTimes.Columns(1).HeaderText = "StartDate"
                grdTimes.Columns(1).Width = grdTimes.Columns(1).MinimumWidth
                grdTimes.Columns(2).Visible = False
                grdTimes.Columns(2).HeaderText = "EndDate"
                grdTimes.Columns(2).Width = grdTimes.Columns(2).MinimumWidth

                ' Columns 3 to 9 hold the display text, four resources and two descriptions, each
                ' shown only when its field is active. Column 3 sizes to its content, and the
                ' others share the remaining width.
                grdTimes.Columns(3).Visible = True
                grdTimes.Columns(3).HeaderText = myParent.Lang.garnovexTimeCatcher.TXT0021
                grdTimes.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                grdTimes.Columns(4).Visible = Resource2_1_IsActive
                grdTimes.Columns(4).HeaderText = Resource2_1_Name
                grdTimes.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                grdTimes.Columns(4).MinimumWidth = 100
                ' Fill columns split the spare width by FillWeight. With two resource columns at
                ' 100 and one description at 150 visible, the description gets 150 of 350 parts,
                ' about 43 percent.
                grdTimes.Columns(4).FillWeight = 100
                grdTimes.Columns(5).Visible = Resource2_2_IsActive
                grdTimes.Columns(5).HeaderText = Resource2_2_Name
                grdTimes.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                grdTimes.Columns(5).MinimumWidth = 100
                grdTimes.Columns(5).FillWeight = 100
                grdTimes.Columns(6).Visible = Resource3_1_IsActive
                grdTimes.Columns(6).HeaderText = Resource3_1_Name
                grdTimes.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                grdTimes.Columns(6).MinimumWidth = 100
                grdTimes.Columns(6).FillWeight = 100
                grdTimes.Columns(7).Visible = Resource3_2_IsActive
                grdTimes.Columns(7).HeaderText = Resource3_2_Name
                grdTimes.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                grdTimes.Columns(7).MinimumWidth = 100
                grdTimes.Columns(7).FillWeight = 100
                grdTimes.Columns(8).Visible = Description1_IsActive
                grdTimes.Columns(8).HeaderText = Description1_Name
                grdTimes.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                ' Descriptions get a larger minimum and weight than the resource columns because
                ' they usually hold longer text.
                grdTimes.Columns(8).MinimumWidth = 150
                grdTimes.Columns(8).FillWeight = 150
                grdTimes.Columns(9).Visible = Description2_IsActive
                grdTimes.Columns(9).HeaderText = Description2_Name
                grdTimes.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                grdTimes.Columns(9).MinimumWidth = 150
                grdTimes.Columns(9).FillWeight = 150
            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the single marker image from whichever "last times" item holds it to the item matching
    ''' Count, and records Count in ShowLastTimes.
    ''' </summary>
    Private Sub SetLastTimesInMainMenu(Count As Integer)

        Dim TempImg As Image = Nothing
        Try
            ' Only the first item found with an image is cleared. The image is kept in TempImg so
            ' the same picture is reused instead of loading a new one.
            If mnuLastTimes20.Image IsNot Nothing Then
                TempImg = mnuLastTimes20.Image
                mnuLastTimes20.Image = Nothing
            ElseIf mnuLastTimes50.Image IsNot Nothing Then
                TempImg = mnuLastTimes50.Image
                mnuLastTimes50.Image = Nothing
            ElseIf mnuLastTimes200.Image IsNot Nothing Then
                TempImg = mnuLastTimes200.Image
                mnuLastTimes200.Image = Nothing
            ElseIf mnuLastTimes500.Image IsNot Nothing Then
                TempImg = mnuLastTimes500.Image
                mnuLastTimes500.Image = Nothing
            End If

            ShowLastTimes = Count
            ' A Count other than 20, 50, 200 or 500 still sets ShowLastTimes, but no item then
            ' shows the marker. If no item held an image, TempImg is Nothing and none is shown
            ' either.
            Select Case Count
                Case 20
                    mnuLastTimes20.Image = TempImg
                Case 50
                    mnuLastTimes50.Image = TempImg
                Case 200
                    mnuLastTimes200.Image = TempImg
                Case 500
                    mnuLastTimes500.Image = TempImg
            End Select
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the editor contents as a new record, rebinds the grid, and clears the editor for the
    ''' next entry.
    ''' </summary>
    Private Sub SaveData()
        Try
            If CheckData() = False Then Exit Sub
            ' .Value is safe here only because CheckData just confirmed both combined dates have
            ' values. Calling this without that check would throw on an empty field.
            Dim StartDate As DateTime = GetCombinedStartDate().Value
            Dim EndDate As DateTime = GetCombinedEndDate().Value
            myParent.DataAdapter.SaveTime(StartDate, EndDate, cboResource1.Text, cboResource2_1.Text, cboResource2_2.Text, cboResource3_1.Text, cboResource3_2.Text, txtDescription1.Text, txtDescription2.Text)
            grdTimes.DataSource = myParent.DataAdapter.GetTimes(cboResource1.Text.ToString, ShowLastTimes)
            SetInsertMode()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the editor back to the record whose ID is in the first selected row, so a row must be
    ''' selected in update mode.
    ''' </summary>
    Private Sub UpdateData()
        Try
            If CheckData() = False Then Exit Sub
            Dim StartDate As DateTime = GetCombinedStartDate().Value
            Dim EndDate As DateTime = GetCombinedEndDate().Value
            ' The ID is read by column name, while CopyData and DeleteData read column 0. Both
            ' rely on the ID being the first column of the adapter's table.
            Dim ID As Integer = CType(grdTimes.SelectedRows(0).Cells("ID").Value, Integer)
            myParent.DataAdapter.UpdateTime(StartDate, EndDate, cboResource1.Text, cboResource2_1.Text, cboResource2_2.Text, cboResource3_1.Text, cboResource3_2.Text, txtDescription1.Text, txtDescription2.Text, ID)
            grdTimes.DataSource = myParent.DataAdapter.GetTimes(cboResource1.Text, ShowLastTimes)
            SetInsertMode()
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Duplicates every selected record in the adapter. With CopyWithNextTime set, each copy is
    ''' given the person's proposed next start instead of its original time.
    ''' </summary>
    Private Sub CopyData()
        Try
            If CheckData() = False Then Exit Sub
            If grdTimes.SelectedRows.Count > 0 Then
                For Each CurRow As DataGridViewRow In grdTimes.SelectedRows
                    If CopyWithNextTime Then
                        ' The next start is asked for again for every row, so the value depends on
                        ' the adapter's state at that moment in the loop.
                        Dim NextStartDateTime As DateTime = myParent.DataAdapter.GetNextDateTime(cboResource1.Text)
                        myParent.DataAdapter.CopyTimesWithNextTime(CType(CurRow.Cells(0).Value, Integer), NextStartDateTime)
                    Else
                        myParent.DataAdapter.CopyTimes(CType(CurRow.Cells(0).Value, Integer))
                    End If
                Next
                grdTimes.DataSource = myParent.DataAdapter.GetTimes(cboResource1.Text.ToString, ShowLastTimes)
            End If
            ' Update mode is set even when nothing was selected, so a following Save updates
            ' rather than inserts.
            SetUpdateMode()
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes every selected record after one confirmation. The default button is No (Button2), so
    ''' pressing Enter cancels.
    ''' </summary>
    Private Sub DeleteData()
        Try
            If grdTimes.SelectedRows.Count > 0 Then
                Dim result As DialogResult = MessageBox.Show(myParent.Lang.garnovexTimeCatcher.TXT0022, strMessagesBoxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                ' With YesNo buttons the only other result is Yes, so reaching the loop means the
                ' user confirmed.
                If result = DialogResult.No Then Exit Sub
                For Each CurRow As DataGridViewRow In grdTimes.SelectedRows
                    ' Each selected row's ID is read from column 0 and deleted one at a time. The
                    ' grid is rebound only after the loop, so the rows stay valid while it
                    ' iterates.
                    myParent.DataAdapter.DeleteTime(CType(CurRow.Cells(0).Value, Integer))
                Next
                grdTimes.DataSource = myParent.DataAdapter.GetTimes(cboResource1.Text, ShowLastTimes)
            End If
            SetUpdateMode()
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the editor in a fixed order and focuses the first failing field: person present,
    ''' person allowed, start readable, end readable, start not after end. Any exception counts as
    ''' invalid.
    ''' </summary>
    Private Function CheckData() As Boolean
        Try
            If cboResource1.Text Is Nothing OrElse cboResource1.Text.Length = 0 Then
                ' The message text contains a %1 placeholder that is replaced by the configured
                ' label of the person field.
                MessageBox.Show(myParent.Lang.garnovexTimeCatcher.TXT0023.Replace("%1", Resource1_Name), strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboResource1.Focus()
                Return False
            End If

            ' Without EditOthersTimesAlso, entries may only be stored under the name
            ' GetNameForOwnTimes returns, compared as exact text.
            If EditOthersTimesAlso = False AndAlso cboResource1.Text <> GetNameForOwnTimes() Then
                MessageBox.Show(myParent.Lang.garnovexTimeCatcher.TXT0024, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboResource1.Focus()
                Return False
            End If

            If GetCombinedStartDate().HasValue = False Then
                MessageBox.Show(myParent.Lang.garnovexTimeCatcher.TXT0025, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtDate.Focus()
                Return False
            End If

            If GetCombinedEndDate().HasValue = False Then
                MessageBox.Show(myParent.Lang.garnovexTimeCatcher.TXT0026, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtDate.Focus()
                Return False
            End If

            ' Both nullable values are known to be set here. Equal start and end pass, so a
            ' zero-length entry is accepted, while 09:00 to 08:00 on one date is rejected.
            If GetCombinedStartDate() > GetCombinedEndDate() Then
                MessageBox.Show(myParent.Lang.garnovexTimeCatcher.TXT0027, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtStartTime.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            HandleExeption(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns loosely typed dates into the culture's short date. Missing parts default to today, and
    ''' the result is empty when nothing matches.
    ''' </summary>
    Private Function DateAutoformat(curValue As String) As String
        Dim FormatedDate As String = String.Empty
        Dim locRex As Text.RegularExpressions.Regex
        Dim locMatch As Text.RegularExpressions.Match
        Dim iDay As Integer
        Dim iMonth As Integer
        Dim iYear As Integer

        Try
            If curValue Is Nothing OrElse curValue.Length = 0 Then
                Return String.Empty
            End If

            ' Format-Liste erstellen
            Dim strFormat As String = FormatDateTime(DateSerial(2000, 6, 1), DateFormat.ShortDate)
            ' The year is replaced first so that its digits are gone before "6" and "1" are
            ' replaced. Two-digit forms go before single digits so "06" becomes one M rather than
            ' "0M".
            strFormat = strFormat.Replace("2000", "Y")
            strFormat = strFormat.Replace("06", "M")
            strFormat = strFormat.Replace("6", "M")
            strFormat = strFormat.Replace("01", "D")
            strFormat = strFormat.Replace("1", "D")

            ' Default-Werte setzen
            iYear = Date.Today.Year
            iMonth = Date.Today.Month
            iDay = Date.Today.Day

            ' jjjj/mm/dd -or- dd-mm-jjjj usw.
            locRex = New Text.RegularExpressions.Regex("(?<Part1>^\d{1,4})(?<Delimiter1>[\\/.,-])(?<Part2>\d{1,2})(?<Delimiter2>[\\/.,-])(?<Part3>\d{1,4}$)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            locMatch = locRex.Match(curValue)
            If locMatch.Success Then
                ' The index of each letter in the template shows which typed part is the year,
                ' month or day. The indexes 0, 2 and 4 assume single-letter parts separated by one
                ' character.
                If strFormat.IndexOf("Y") = 0 Then iYear = CInt(locMatch.Groups("Part1").Value)
                If strFormat.IndexOf("Y") = 2 Then iYear = CInt(locMatch.Groups("Part2").Value)
                If strFormat.IndexOf("Y") = 4 Then iYear = CInt(locMatch.Groups("Part3").Value)

                If strFormat.IndexOf("M") = 0 Then iMonth = CInt(locMatch.Groups("Part1").Value)
                If strFormat.IndexOf("M") = 2 Then iMonth = CInt(locMatch.Groups("Part2").Value)
                If strFormat.IndexOf("M") = 4 Then iMonth = CInt(locMatch.Groups("Part3").Value)

                If strFormat.IndexOf("D") = 0 Then iDay = CInt(locMatch.Groups("Part1").Value)
                If strFormat.IndexOf("D") = 2 Then iDay = CInt(locMatch.Groups("Part2").Value)
                If strFormat.IndexOf("D") = 4 Then iDay = CInt(locMatch.Groups("Part3").Value)

                ' DateSerial carries overflow into the next unit, so a day beyond the month's end
                ' rolls into the following month instead of failing.
                FormatedDate = FormatDateTime(DateSerial(iYear, iMonth, iDay), DateFormat.ShortDate)
                Return FormatedDate
            End If

            'd/m/j -or- j-m-d usw.
            locRex = New Text.RegularExpressions.Regex("(?<Part1>^\d{1,2})(?<Delimeter1>[\\/.,-])(?<Part2>\d{1,2}$)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            locMatch = locRex.Match(curValue)
            If locMatch.Success Then
                ' Only day and month were typed, and the year stays the current one. With template
                ' "D.M.Y", an input of "3.7" gives day 3 and month 7.
                If strFormat.IndexOf("D") < strFormat.IndexOf("M") Then
                    iDay = CInt(locMatch.Groups("Part1").Value)
                    iMonth = CInt(locMatch.Groups("Part2").Value)
                Else
                    iDay = CInt(locMatch.Groups("Part2").Value)
                    iMonth = CInt(locMatch.Groups("Part1").Value)
                End If
                FormatedDate = FormatDateTime(DateSerial(iYear, iMonth, iDay), DateFormat.ShortDate)
                Return FormatedDate
            End If

            'tt
            locRex = New Text.RegularExpressions.Regex("^\d{1,2}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            locMatch = locRex.Match(curValue)
            If locMatch.Success Then
                ' A bare number is the day of the current month and year. For example "15" becomes
                ' the 15th of this month.
                iDay = CInt(locMatch.Value)
                FormatedDate = FormatDateTime(DateSerial(iYear, iMonth, iDay), DateFormat.ShortDate)
                Return FormatedDate
            End If

            'ttmm
            locRex = New Text.RegularExpressions.Regex("^\d{4}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            locMatch = locRex.Match(curValue)
            If locMatch.Success Then
                ' Four digits are day and month in the culture's order. With "D.M.Y", "0307" gives
                ' day 3 and month 7.
                If strFormat.IndexOf("D") < strFormat.IndexOf("M") Then
                    iDay = CInt(locMatch.Value.Substring(0, 2))
                    iMonth = CInt(locMatch.Value.Substring(2, 2))
                Else
                    iDay = CInt(locMatch.Value.Substring(2, 2))
                    iMonth = CInt(locMatch.Value.Substring(0, 2))
                End If
                FormatedDate = FormatDateTime(DateSerial(iYear, iMonth, iDay), DateFormat.ShortDate)
                Return FormatedDate
            End If

            'jjmmtt
            locRex = New Text.RegularExpressions.Regex("^\d{6}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            locMatch = locRex.Match(curValue)
            If locMatch.Success Then
                ' Six digits are three two-digit parts placed as in the template. The year is
                ' passed to DateSerial as two digits, so "030724" with "D.M.Y" gives day 3, month
                ' 7 and year 24.
                If strFormat.IndexOf("Y") = 0 Then iYear = CInt(locMatch.Value.Substring(0, 2))
                If strFormat.IndexOf("Y") = 2 Then iYear = CInt(locMatch.Value.Substring(2, 2))
                If strFormat.IndexOf("Y") = 4 Then iYear = CInt(locMatch.Value.Substring(4, 2))

                If strFormat.IndexOf("M") = 0 Then iMonth = CInt(locMatch.Value.Substring(0, 2))
                If strFormat.IndexOf("M") = 2 Then iMonth = CInt(locMatch.Value.Substring(2, 2))
                If strFormat.IndexOf("M") = 4 Then iMonth = CInt(locMatch.Value.Substring(4, 2))

                If strFormat.IndexOf("D") = 0 Then iDay = CInt(locMatch.Value.Substring(0, 2))
                If strFormat.IndexOf("D") = 2 Then iDay = CInt(locMatch.Value.Substring(2, 2))
                If strFormat.IndexOf("D") = 4 Then iDay = CInt(locMatch.Value.Substring(4, 2))

                FormatedDate = FormatDateTime(DateSerial(iYear, iMonth, iDay), DateFormat.ShortDate)
                Return FormatedDate
            End If

            'jjjjmmtt
            locRex = New Text.RegularExpressions.Regex("^\d{8}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            locMatch = locRex.Match(curValue)
            If locMatch.Success Then
                ' Eight digits carry a four-digit year. The template position of Y says where
                ' those four digits start, and the other two parts are read around them.
                If strFormat.IndexOf("Y") = 0 Then
                    iYear = CInt(locMatch.Value.Substring(0, 4))
                    If strFormat.IndexOf("M") = 2 Then iMonth = CInt(locMatch.Value.Substring(4, 2))
                    If strFormat.IndexOf("M") = 4 Then iMonth = CInt(locMatch.Value.Substring(6, 2))

                    If strFormat.IndexOf("D") = 2 Then iDay = CInt(locMatch.Value.Substring(4, 2))
                    If strFormat.IndexOf("D") = 4 Then iDay = CInt(locMatch.Value.Substring(6, 2))

                ElseIf strFormat.IndexOf("Y") = 2 Then
                    iYear = CInt(locMatch.Value.Substring(2, 4))
                    If strFormat.IndexOf("M") = 0 Then iMonth = CInt(locMatch.Value.Substring(0, 2))
                    If strFormat.IndexOf("M") = 4 Then iMonth = CInt(locMatch.Value.Substring(6, 2))

                    If strFormat.IndexOf("D") = 0 Then iDay = CInt(locMatch.Value.Substring(0, 2))
                    If strFormat.IndexOf("D") = 4 Then iDay = CInt(locMatch.Value.Substring(6, 2))

                ElseIf strFormat.IndexOf("Y") = 4 Then
                    iYear = CInt(locMatch.Value.Substring(4, 4))
                    If strFormat.IndexOf("M") = 0 Then iMonth = CInt(locMatch.Value.Substring(0, 2))
                    If strFormat.IndexOf("M") = 2 Then iMonth = CInt(locMatch.Value.Substring(2, 2))

                    If strFormat.IndexOf("D") = 0 Then iDay = CInt(locMatch.Value.Substring(0, 2))
                    If strFormat.IndexOf("D") = 2 Then iDay = CInt(locMatch.Value.Substring(2, 2))
                End If

                FormatedDate = FormatDateTime(DateSerial(iYear, iMonth, iDay), DateFormat.ShortDate)
                Return FormatedDate
            End If

            ' Text matching none of the patterns is rejected with an empty string, and the
            ' LostFocus handler then clears the field.
            Return String.Empty
        Catch ex As Exception
            HandleExeption(ex)
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Turns loosely typed times into "HH:mm". It returns "24:00" for a bare 24 and an empty string
    ''' for values outside 0–23 hours and 0–59 minutes.
    ''' </summary>
    Private Function TimeAutoformat(curValue As String) As String

        Dim FormatedTime As String = String.Empty
        Dim locRex As Text.RegularExpressions.Regex
        Dim locMatch As Text.RegularExpressions.Match
        ' Byte = Nothing is 0. The "= Nothing" tests below therefore mean "both still zero" and
        ' decide whether the next pattern is tried.
        Dim Stunde As Byte = Nothing
        Dim Minute As Byte = Nothing

        Try
            If curValue Is Nothing OrElse curValue.Length = 0 Then
                Return String.Empty
            End If

            ' Format: ss:mm
            If Stunde = Nothing AndAlso Minute = Nothing Then
                ' Both sides of the separator may have up to two digits. For example "8.5" gives
                ' 08:05 and "17:30" gives 17:30.
                locRex = New Text.RegularExpressions.Regex("(?<Hours>^\d{0,2})(?<Delimeter>[:.,])(?<Minutes>\d{0,2}$)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                locMatch = locRex.Match(curValue)
                If locMatch.Success Then
                    Stunde = CByte(locMatch.Groups("Hours").Value)
                    Minute = CByte(locMatch.Groups("Minutes").Value)
                End If
            End If

            ' Format: ssmm
            If Stunde = Nothing AndAlso Minute = Nothing Then
                locRex = New Text.RegularExpressions.Regex("^\d{3,4}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                locMatch = locRex.Match(curValue)
                If locMatch.Success Then
                    ' Three digits read as one hour digit and two minute digits, so "830" becomes
                    ' 08:30. Four digits split evenly, so "1745" becomes 17:45.
                    If locMatch.Value.Length = 3 Then
                        Stunde = CByte(locMatch.Value.Substring(0, 1))
                        Minute = CByte(locMatch.Value.Substring(1, 2))
                    Else
                        Stunde = CByte(locMatch.Value.Substring(0, 2))
                        Minute = CByte(locMatch.Value.Substring(2, 2))
                    End If
                End If
            End If

            ' Format: ss
            ' Format: s
            If Stunde = Nothing AndAlso Minute = Nothing Then
                locRex = New Text.RegularExpressions.Regex("^\d{1,2}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                locMatch = locRex.Match(curValue)
                ' One or two digits up to 24 are whole hours, so "9" gives 09:00. Values from 25
                ' to 59 are minutes, so "45" gives 00:45.
                If locMatch.Success AndAlso CByte(locMatch.Value) <= 24 Then
                    Stunde = CByte(locMatch.Value)
                    Minute = Nothing
                ElseIf locMatch.Success AndAlso CByte(locMatch.Value) <= 59 Then
                    Stunde = Nothing
                    Minute = CByte(locMatch.Value)
                End If
            End If

            ' 24 is allowed only with no minutes, so "24" and "2400" give "24:00". "2430" fails
            ' the range check and returns "".
            If Stunde = 24 AndAlso Minute = Nothing Then
                FormatedTime = "24:00"
            ElseIf Stunde >= 0 AndAlso Stunde <= 23 AndAlso Minute >= 0 AndAlso Minute <= 59 Then
                ' Both parts are left-padded to two digits, so hour 8 and minute 5 become "08:05".
                FormatedTime = Stunde.ToString.PadLeft(2, Char.Parse("0")) & ":" & Minute.ToString.PadLeft(2, Char.Parse("0"))
            Else
                FormatedTime = ""
            End If

        Catch ex As Exception
            HandleExeption(ex)
            FormatedTime = String.Empty
        End Try

        Return FormatedTime
    End Function

    ''' <summary>
    ''' Moves focus along a fixed chain: date, start, end, four resources, two descriptions, then
    ''' the person box. The branch for a given index focuses the next control in the chain, and
    ''' disabled controls fall through to later branches.
    ''' </summary>
    Private Sub SetFocusOnNextControl(CurrentTabIndex As Integer)

        Try
            If CurrentTabIndex <= 0 AndAlso txtDate.CanFocus Then
                txtDate.Focus()
            ElseIf CurrentTabIndex <= 1 AndAlso txtStartTime.CanFocus Then
                txtStartTime.Focus()
            ElseIf CurrentTabIndex <= 2 AndAlso txtEndTime.CanFocus Then
                txtEndTime.Focus()
            ElseIf CurrentTabIndex <= 3 AndAlso cboResource2_1.CanFocus Then
                cboResource2_1.Focus()
            ElseIf CurrentTabIndex <= 4 AndAlso cboResource2_2.CanFocus Then
                cboResource2_2.Focus()
            ElseIf CurrentTabIndex <= 5 AndAlso cboResource3_1.CanFocus Then
                cboResource3_1.Focus()
            ElseIf CurrentTabIndex <= 6 AndAlso cboResource3_2.CanFocus Then
                cboResource3_2.Focus()
            ElseIf CurrentTabIndex <= 7 AndAlso txtDescription1.CanFocus Then
                txtDescription1.Focus()
            ElseIf CurrentTabIndex <= 8 AndAlso txtDescription2.CanFocus Then
                txtDescription2.Focus()
            ElseIf CurrentTabIndex <= 9 AndAlso cboResource1.CanFocus Then
                cboResource1.Focus()
            Else
                ' When no control after the current one can take focus, the search restarts from
                ' the first branch so that focus wraps around to the date field.
                SetFocusOnNextControl(0)
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only the mode and its menu caption change. The editor fields keep whatever the caller put
    ''' there.
    ''' </summary>
    Private Sub SetUpdateMode()
        Try
            myMode = 1
            txtMenuModeInfo.Text = myParent.Lang.garnovexTimeCatcher.TXT0028
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the editor for a new entry: insert mode, a proposed start from the adapter for the
    ''' current person, the end at the current time, and empty resource and description fields.
    ''' </summary>
    Private Sub SetInsertMode()
        Try
            myMode = 0
            txtMenuModeInfo.Text = myParent.Lang.garnovexTimeCatcher.TXT0029

            Dim NextStartDateTime As DateTime
            If cboResource1.Text IsNot Nothing AndAlso cboResource1.Text.Length > 0 Then
                ' With no person entered, the current time is the proposal. It lies on today, so
                ' the start time is then set to now.
                NextStartDateTime = myParent.DataAdapter.GetNextDateTime(cboResource1.Text)
            Else
                NextStartDateTime = DateTime.Now
            End If

            ' The proposed start is used only when it lies on today's date. Otherwise the date
            ' falls back to today and the start is left empty. The end time always defaults to
            ' now.
            If NextStartDateTime.Date = DateTime.Now.Date Then
                ' The proposal is formatted and then passed through the same normalisers as typed
                ' input, so the field text has exactly the form the LostFocus handlers would
                ' produce.
                txtDate.Text = DateAutoformat(FormatDateTime(NextStartDateTime, DateFormat.ShortDate))
                txtStartTime.Text = TimeAutoformat(FormatDateTime(NextStartDateTime, DateFormat.ShortTime))
            Else
                txtDate.Text = DateAutoformat(FormatDateTime(DateTime.Now, DateFormat.ShortDate))
                txtStartTime.Text = Nothing
            End If
            txtEndTime.Text = TimeAutoformat(FormatDateTime(DateTime.Now, DateFormat.ShortTime))
            cboResource2_1.Text = Nothing
            cboResource2_2.Text = Nothing
            cboResource3_1.Text = Nothing
            cboResource3_2.Text = Nothing
            ' Mono moves a bound list to its first item when its selection is cleared (.NET leaves
            ' the position alone, FormattingEnabled being set); cleared once more, the boxes stay empty.
            For Each cbo As ComboBox In {cboResource2_1, cboResource2_2, cboResource3_1, cboResource3_2}
                cbo.Text = Nothing
            Next
            txtDescription1.Text = Nothing
            txtDescription2.Text = Nothing
            ' Focus is put on the date field here, and several callers then move it to
            ' cboResource1 when that box is enabled.
            txtDate.Focus()
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the person list. Unlike the other LoadRes methods, it rebinds only under the condition
    ''' below and otherwise keeps the current list.
    ''' </summary>
    Private Sub LoadRes1()
        Try
            If myParent.DataAdapter Is Nothing Then Exit Sub
            Dim curSelection As String
            Dim bs As BindingSource = myParent.DataAdapter.GetResource_Res1

            ' OrElse stops bs.Count from being read when bs is Nothing. Otherwise the list is
            ' rebound only when its count is below the value
            ' GetGarnovexTimeCatcherPersonsByLicense returns for that count.
            If bs Is Nothing OrElse bs.Count < GetGarnovexTimeCatcherPersonsByLicense(bs.Count) Then
                'Remember current Selection of cboResource1
                curSelection = cboResource1.Text

                ' Load new data in cboResource1
                cboResource1.DataSource = bs
                ' Setting DataSource moves the box to the list's first item, so the text saved
                ' before is written back to keep the current person.
                cboResource1.Text = curSelection
            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the first resource box, narrowed to the chosen person when OwnResourcesOnly is set and
    ''' a person is entered. Otherwise every value is offered.
    ''' </summary>
    Private Sub LoadRes2_1()
        Try
            If myParent.DataAdapter Is Nothing Then Exit Sub
            Dim curSelection As String = cboResource2_1.Text

            If OwnResourcesOnly AndAlso cboResource1.Text.Length > 0 Then
                cboResource2_1.DataSource = myParent.DataAdapter.GetResource_Res2_1_by_Res1(cboResource1.Text)
            Else
                cboResource2_1.DataSource = myParent.DataAdapter.GetResource_Res2_1
            End If

            ' Restores the typed or selected text that rebinding would otherwise replace with the
            ' first list item.
            cboResource2_1.Text = curSelection
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the narrowest filter the settings and current texts allow: person and first resource,
    ''' then person only, then first resource only, then no filter.
    ''' </summary>
    Private Sub LoadRes2_2()
        Try
            If myParent.DataAdapter Is Nothing Then Exit Sub
            Dim curSelection As String = cboResource2_2.Text

            If OwnResourcesOnly AndAlso BoundResource2Only AndAlso cboResource1.Text.Length > 0 AndAlso cboResource2_1.Text.Length > 0 Then
                cboResource2_2.DataSource = myParent.DataAdapter.GetResource_Res2_2_by_Res1_and_Res2_1(cboResource1.Text, cboResource2_1.Text)
            ElseIf OwnResourcesOnly AndAlso cboResource1.Text.Length > 0 Then
                cboResource2_2.DataSource = myParent.DataAdapter.GetResource_Res2_2_by_Res1(cboResource1.Text)
            ElseIf BoundResource2Only AndAlso cboResource2_1.Text.Length > 0 Then
                cboResource2_2.DataSource = myParent.DataAdapter.GetResource_Res2_2_by_Res2_1(cboResource2_1.Text)
            Else
                cboResource2_2.DataSource = myParent.DataAdapter.GetResource_Res2_2
            End If

            cboResource2_2.Text = curSelection
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as LoadRes2_1 for the third resource group: filtered by person only under
    ''' OwnResourcesOnly.
    ''' </summary>
    Private Sub LoadRes3_1()
        Try
            If myParent.DataAdapter Is Nothing Then Exit Sub
            Dim curSelection As String = cboResource3_1.Text

            If OwnResourcesOnly AndAlso cboResource1.Text.Length > 0 Then
                cboResource3_1.DataSource = myParent.DataAdapter.GetResource_Res3_1_by_Res1(cboResource1.Text)
            Else
                cboResource3_1.DataSource = myParent.DataAdapter.GetResource_Res3_1
            End If

            cboResource3_1.Text = curSelection
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same order of filters as LoadRes2_2, using BoundResource3Only and cboResource3_1.
    ''' </summary>
    Private Sub LoadRes3_2()
        Try
            If myParent.DataAdapter Is Nothing Then Exit Sub
            Dim curSelection As String = cboResource3_2.Text

            If OwnResourcesOnly AndAlso BoundResource3Only AndAlso cboResource1.Text.Length > 0 AndAlso cboResource3_1.Text.Length > 0 Then
                cboResource3_2.DataSource = myParent.DataAdapter.GetResource_Res3_2_by_Res1_and_Res3_1(cboResource1.Text, cboResource3_1.Text)
            ElseIf OwnResourcesOnly AndAlso cboResource1.Text.Length > 0 Then
                cboResource3_2.DataSource = myParent.DataAdapter.GetResource_Res3_2_by_Res1(cboResource1.Text)
            ElseIf BoundResource3Only AndAlso cboResource3_1.Text.Length > 0 Then
                cboResource3_2.DataSource = myParent.DataAdapter.GetResource_Res3_2_by_Res3_1(cboResource3_1.Text)
            Else
                cboResource3_2.DataSource = myParent.DataAdapter.GetResource_Res3_2
            End If

            cboResource3_2.Text = curSelection
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the date field and a five-character start time into one DateTime using the current
    ''' culture. It returns Nothing when either part is missing or unreadable.
    ''' </summary>
    Private Function GetCombinedStartDate() As Date?
        Dim StartDate As Date
        Try
            ' The length test accepts only "HH:mm" text as produced by TimeAutoformat, so a value
            ' such as "8:30" typed without leaving the field is not yet accepted.
            If txtDate.Text IsNot Nothing AndAlso IsDate(txtDate.Text) AndAlso txtStartTime.Text IsNot Nothing AndAlso txtStartTime.Text.Length = 5 Then
                StartDate = CDate(txtDate.Text & " " & txtStartTime.Text)
                Return StartDate
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Like GetCombinedStartDate, but the end text 24:00 has its own branch because CDate cannot
    ''' read it as a time of day.
    ''' </summary>
    Private Function GetCombinedEndDate() As Date?
        Dim EndDate As Date
        Try
            If txtDate.Text IsNot Nothing AndAlso IsDate(txtDate.Text) AndAlso txtEndTime.Text IsNot Nothing AndAlso txtEndTime.Text.Length = 5 Then

                ' Wegen Problem mit Differenz von Datensummen ist es verw?hnt wenn Endzeit = 24:00 dann
                ' endDate := Startdate 00:00 + 1 Tag gerechnet wird
                If txtEndTime.Text = "24:00" Then
                    ' For a date D, 24:00 becomes D at 00:00 plus one day, so an entry from 22:00
                    ' to 24:00 lasts two hours.
                    EndDate = CDate(txtDate.Text & " 00:00").AddDays(1)
                    Return EndDate
                Else
                    EndDate = CDate(txtDate.Text & " " & txtEndTime.Text)
                    Return EndDate
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stores the entry automatically when AutoSave is on and focus leaves the last field in the
    ''' chain that can still take focus. Inserts or updates follow myMode.
    ''' </summary>
    Private Sub DoAutoSave(CurrentTabIndex As Integer)
        Try
            If AutoSave Then
                ' Each clause names a tab index and requires that none of the fields after it in
                ' the chain can take focus. For example, with both descriptions disabled, leaving
                ' the fourth resource box saves.
                If (CurrentTabIndex = 9) OrElse
                    (CurrentTabIndex = 8 AndAlso txtDescription2.CanFocus = False) OrElse
                    (CurrentTabIndex = 7 AndAlso txtDescription2.CanFocus = False AndAlso txtDescription1.CanFocus = False) OrElse
                    (CurrentTabIndex = 6 AndAlso txtDescription2.CanFocus = False AndAlso txtDescription1.CanFocus = False AndAlso cboResource3_2.CanFocus = False) OrElse
                    (CurrentTabIndex = 5 AndAlso txtDescription2.CanFocus = False AndAlso txtDescription1.CanFocus = False AndAlso cboResource3_2.CanFocus = False AndAlso cboResource3_1.CanFocus = False) OrElse
                    (CurrentTabIndex = 4 AndAlso txtDescription2.CanFocus = False AndAlso txtDescription1.CanFocus = False AndAlso cboResource3_2.CanFocus = False AndAlso cboResource3_1.CanFocus = False AndAlso cboResource2_2.CanFocus = False) Then

                    ' SaveData and UpdateData run CheckData themselves, so an incomplete editor
                    ' shows the error message instead of storing anything.
                    If myMode = 0 Then SaveData() Else UpdateData()
                End If
            End If
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches the three cascade handlers. Each call must follow a RemoveEventhandler, because
    ''' adding twice would make each handler run twice per change.
    ''' </summary>
    Private Sub AddEventHandler()
        Try
            AddHandler cboResource1.SelectedValueChanged, AddressOf cboResource1_SelectedValueChanged
            AddHandler cboResource2_1.SelectedValueChanged, AddressOf cboResource2_1_SelectedValueChanged
            AddHandler cboResource3_1.SelectedValueChanged, AddressOf cboResource3_1_SelectedValueChanged
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removing a handler that is not attached has no effect, so this can be called before the
    ''' first AddEventHandler.
    ''' </summary>
    Private Sub RemoveEventhandler()
        Try
            RemoveHandler cboResource1.SelectedValueChanged, AddressOf cboResource1_SelectedValueChanged
            RemoveHandler cboResource2_1.SelectedValueChanged, AddressOf cboResource2_1_SelectedValueChanged
            RemoveHandler cboResource3_1.SelectedValueChanged, AddressOf cboResource3_1_SelectedValueChanged
        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub


#End Region

#Region "------------   I N T E R N A L    M E T H O D S   -------------------------------"
    ''' <summary>
    ''' Initialises the control and must be called once before any menu or field is used. It sets
    ''' captions, the adapter, the lists, the grid, permissions and insert mode, and it attaches the
    ''' cascade handlers last.
    ''' </summary>
    Friend Sub SetParentForm(ByRef frm As frmTimeCatcherMain)
        Try
            myParent = frm

            ' Set Menu Captions
            mnuConfig.Text = myParent.Lang.garnovexTimeCatcher.TXT0014
            mnuDelete.Text = myParent.Lang.garnovexTimeCatcher.TXT0006
            mnuLastTimes.Text = myParent.Lang.garnovexTimeCatcher.TXT0015
            mnuLastTimes20.Text = myParent.Lang.garnovexTimeCatcher.TXT0016
            mnuLastTimes50.Text = myParent.Lang.garnovexTimeCatcher.TXT0017
            mnuLastTimes200.Text = myParent.Lang.garnovexTimeCatcher.TXT0018
            mnuLastTimes500.Text = myParent.Lang.garnovexTimeCatcher.TXT0019
            mnuNew.Text = myParent.Lang.garnovexTimeCatcher.TXT0020
            mnuSave.Text = myParent.Lang.garnovexTimeCatcher.TXT0007
            mnuStatistic.Text = myParent.Lang.garnovexTimeCatcher.TXT0005
            mnuCopy.Text = myParent.Lang.garnovexTimeCatcher.TXT0078

            ' An adapter the parent already has is kept. Only when none exists is one created from
            ' the storage setting.
            If myParent.DataAdapter Is Nothing AndAlso DataStorage_garnovexTimeCatcher = "SQL" Then myParent.DataAdapter = New clsDataAdapterSQL
            If myParent.DataAdapter Is Nothing AndAlso DataStorage_garnovexTimeCatcher = "XML" Then myParent.DataAdapter = New clsDataAdapterXML

            ' Set default value for cboResouce1
            cboResource1.Text = GetNameForOwnTimes()

            LoadRes1()
            LoadRes2_1()
            LoadRes2_2()
            LoadRes3_1()
            LoadRes3_2()

            ' The first grid load uses the own name directly rather than the box text, which may
            ' differ after binding.
            grdTimes.DataSource = myParent.DataAdapter.GetTimes(GetNameForOwnTimes(), ShowLastTimes)

            ' Set Fields and Columns Visibility and Caption
            SetFieldsAndColumnVisibility()
            ' Marks the menu item matching the stored count and writes the count back to
            ' ShowLastTimes.
            SetLastTimesInMainMenu(ShowLastTimes)

            ' Menu items are enabled from the permission settings. A disabled item's Click handler
            ' never runs, so the related methods need no checks of their own.
            mnuConfig.Enabled = AllowEditTimeCatcherConfiguration
            mnuDelete.Enabled = AllowDeleteTimes
            mnuStatistic.Enabled = AllowShowStatisticReports

            SetInsertMode()

            cboResource1.Focus()

            ' Attached last, after every initial load and the insert-mode reset, so none of those
            ' steps triggered cascading reloads.
            AddEventHandler()

        Catch ex As Exception
            HandleExeption(ex)
        End Try
    End Sub

#End Region


End Class
