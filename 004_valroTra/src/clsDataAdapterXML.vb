''' <summary>
''' Stores time entries as rows of a "Times" DataTable kept in the XML file named by
''' modSettings.XmlDataFile, and serves them to the user interface through IDataAdapter. Every
''' public method loads the whole table afresh through GetDataTable, which first creates an empty
''' file with an inline schema if none exists, then queries or changes that copy in memory. The
''' write methods rewrite the whole file through SaveDataTable. Writes, copies and reports address
''' columns by position, so they all depend on the column order fixed in CreateDataTable. Errors are
''' passed to modHelperFunctions.HandleExeption and not rethrown, so callers see Nothing, the
''' current time or an unchanged file instead.
''' </summary>
Public Class clsDataAdapterXML

    Implements IDataAdapter

#Region " Private Methods "

    ''' <summary>
    ''' Builds the stored table's schema, writes it as an empty file and returns the new table, or
    ''' Nothing after reporting an error. The column order here defines the positions used by index
    ''' elsewhere: 0 ID, 1 DueStartDateTime, 2 DueEndDateTime, 3 Resource1, 4 to 7 the four
    ''' sub-resources, 8 and 9 the descriptions, 10 CreationDate. Inserting or reordering a column
    ''' shifts every positional read and write in this class.
    ''' </summary>
    Private Function CreateDataTable() As DataTable

        Dim dt As DataTable = Nothing

        Try
            Dim strFIle As String = modSettings.XmlDataFile
            ' Any existing file is removed first, so the file written below holds only this empty
            ' schema.
            If System.IO.File.Exists(strFIle) Then System.IO.File.Delete(strFIle)

            dt = New DataTable("Times")
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("DueStartDateTime", GetType(Date))
            dt.Columns.Add("DueEndDateTime", GetType(Date))
            dt.Columns.Add("Resource1", GetType(String))
            dt.Columns.Add("Resource2_1", GetType(String))
            dt.Columns.Add("Resource2_2", GetType(String))
            dt.Columns.Add("Resource3_1", GetType(String))
            dt.Columns.Add("Resource3_2", GetType(String))
            dt.Columns.Add("Description1", GetType(String))
            dt.Columns.Add("Description2", GetType(String))
            dt.Columns.Add("CreationDate", GetType(Date))
            ' WriteSchema embeds the schema in the file, so a later ReadXml into a bare DataTable
            ' rebuilds the "Times" table with typed columns even when it has no rows.
            dt.WriteXml(strFIle, XmlWriteMode.WriteSchema)
            modSettings.XmlDataFile = strFIle
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            ' On failure the partly built table is dropped, so the caller receives Nothing rather
            ' than a table that may not match the file.
            dt = Nothing
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Defines the ten-column result of GetTimes, one column for each slot of its values array. It
    ''' matches stored positions 0 to 9 except that position 3 is FormattedDateTime instead of
    ''' Resource1, and there is no CreationDate. The parameter is ByRef, so clearing it in the
    ''' handler leaves the caller's variable Nothing.
    ''' </summary>
    Private Sub SetColumnDefinition_Times(ByRef dt As DataTable)
        Try
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("DueStartDateTime", GetType(Date))
            dt.Columns.Add("DueEndDateTime", GetType(Date))
            dt.Columns.Add("FormattedDateTime", GetType(String))
            dt.Columns.Add("Resource2_1", GetType(String))
            dt.Columns.Add("Resource2_2", GetType(String))
            dt.Columns.Add("Resource3_1", GetType(String))
            dt.Columns.Add("Resource3_2", GetType(String))
            dt.Columns.Add("Description1", GetType(String))
            dt.Columns.Add("Description2", GetType(String))
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            dt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Defines the ten-column result of the statistic methods: the text date, the time-span text
    ''' and the duration in minutes, then Resource1 through Description2 at positions 3 to 9. These
    ''' are the same positions those columns hold in the stored table, so the statistic loops copy
    ''' them by matching index.
    ''' </summary>
    Private Sub SetColumnDefinition_Statistic(ByRef dt As DataTable)
        Try
            dt.Columns.Add("Date", GetType(String))
            dt.Columns.Add("Time", GetType(String))
            dt.Columns.Add("Diff", GetType(Integer))
            dt.Columns.Add("Resource1", GetType(String))
            dt.Columns.Add("Resource2_1", GetType(String))
            dt.Columns.Add("Resource2_2", GetType(String))
            dt.Columns.Add("Resource3_1", GetType(String))
            dt.Columns.Add("Resource3_2", GetType(String))
            dt.Columns.Add("Description1", GetType(String))
            dt.Columns.Add("Description2", GetType(String))

        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            dt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole file on every call with no caching, so each caller gets its own copy that
    ''' reflects the file at that moment. A missing file yields the empty table from
    ''' CreateDataTable. A read failure yields Nothing, and the caller's next use of the table
    ''' throws into that caller's own handler.
    ''' </summary>
    Private Function GetDataTable() As DataTable
        Dim dt As DataTable = Nothing

        Try
            Dim strFIle As String = modSettings.XmlDataFile
            If Not System.IO.File.Exists(strFIle) Then
                dt = CreateDataTable()
            Else
                dt = New DataTable
                ' The column types come from the inline schema written by CreateDataTable and
                ' SaveDataTable, so the date columns load as Date values that the statistic
                ' methods can cast directly.
                dt.ReadXml(strFIle)
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            dt = Nothing
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Overwrites the file with the full current table and its schema. In this mode WriteXml writes
    ''' only current rows, so a row marked by Delete is left out of the file.
    ''' </summary>
    Private Sub SaveDataTable(ByRef dt As DataTable)
        Try
            Dim strFIle As String = modSettings.XmlDataFile
            dt.WriteXml(strFIle, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one more than the highest stored ID. For example, IDs 3, 7 and 5 sort to 7, 5, 3,
    ''' giving 8. An empty table gives 1, and any error gives -1. Because it loads its own copy of
    ''' the file, removing the row that holds the top ID lets that ID be issued again: if 8 is
    ''' deleted, the next ID is 8.
    ''' </summary>
    Private Function GetNextID() As Integer
        Dim NextID As Integer
        Dim dt As DataTable
        Dim dr() As DataRow

        Try
            dt = GetDataTable()
            ' The filter "1=1" matches every row, and the descending sort places the highest ID
            ' first, so only dr(0) is read.
            dr = dt.Select("1=1", "ID DESC")
            If (dr Is Nothing) OrElse (dr.Length = 0) Then
                NextID = 1
            Else
                NextID = CType(dr(0)("ID"), Integer) + 1
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            NextID = -1
        End Try

        Return NextID
    End Function

#End Region

#Region " IDataAdapter "

    ''' <summary>
    ''' Removes the first row whose ID matches and saves. If no row matches, the file is not
    ''' rewritten.
    ''' </summary>
    Public Sub DeleteTime(ByVal ID As Integer) Implements IDataAdapter.DeleteTime

        Try
            Dim dt As DataTable = GetDataTable()
            ' ID is an Integer, so the concatenation always forms a plain numeric filter such as
            ' "ID = 42".
            Dim dr() As DataRow = dt.Select("ID = " & ID.ToString())
            If (dr IsNot Nothing) AndAlso (dr.Length > 0) Then
                dr(0).Delete()
                SaveDataTable(dt)
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

    End Sub

    Public Sub SaveTime(ByVal StartDate As Date, ByVal EndDate As Date, ByVal Resource1 As String, ByVal Resource2_1 As String, ByVal Resource2_2 As String, ByVal Resource3_1 As String, ByVal Resource3_2 As String, ByVal Description1 As String, ByVal Description2 As String) Implements IDataAdapter.SaveTime

        ' Dim values(10) gives eleven slots, indexes 0 to 10, one for each stored column in
        ' CreateDataTable order.
        Dim values(10) As Object
        Try
            ' GetNextID reads the file separately from the table loaded below; if that read fails,
            ' -1 is stored as the ID.
            values(0) = GetNextID()
            values(1) = StartDate
            values(2) = EndDate
            values(3) = Resource1
            values(4) = Resource2_1
            values(5) = Resource2_2
            values(6) = Resource3_1
            values(7) = Resource3_2
            values(8) = Description1
            values(9) = Description2
            ' CreationDate records when this row was added, independent of the start and end the
            ' caller passes in.
            values(10) = Date.Now

            Dim dt As DataTable = GetDataTable()
            ' Rows.Add with an object array assigns values by position, so the array order must
            ' match the column order of the stored table.
            dt.Rows.Add(values)
            SaveDataTable(dt)
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites positions 1 to 9 of the row with the given ID, leaving its ID and CreationDate
    ''' unchanged. If no row matches, the file is not rewritten.
    ''' </summary>
    Public Sub UpdateTime(ByVal StartDate As Date, ByVal EndDate As Date, ByVal Resource1 As String, ByVal Resource2_1 As String, ByVal Resource2_2 As String, ByVal Resource3_1 As String, ByVal Resource3_2 As String, ByVal Description1 As String, ByVal Description2 As String, ByVal ID As Integer) Implements IDataAdapter.UpdateTime

        Try
            Dim dt As DataTable = GetDataTable()
            Dim r As DataRow
            Dim dr() As DataRow = dt.Select("ID = " & ID.ToString())
            If (dr IsNot Nothing) AndAlso (dr.Length > 0) Then
                r = dr(0)
                r(1) = StartDate
                r(2) = EndDate
                r(3) = Resource1
                r(4) = Resource2_1
                r(5) = Resource2_2
                r(6) = Resource3_1
                r(7) = Resource3_2
                r(8) = Description1
                r(9) = Description2
                SaveDataTable(dt)
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Duplicates the row with the given ID under a new ID, copying positions 1 to 10, so the copy
    ''' keeps the source's times and its original CreationDate. If no row matches, nothing is
    ''' written.
    ''' </summary>
    Public Sub CopyTimes(ByVal ID As Integer) Implements IDataAdapter.CopyTimes

        Dim dt As DataTable
        Dim dr() As DataRow
        Dim values(10) As Object

        Try
            dt = GetDataTable()
            dr = dt.Select("ID = " & ID.ToString())
            If (dr IsNot Nothing) AndAlso (dr.Length > 0) Then
                values(0) = GetNextID()
                values(1) = dr(0)(1)
                values(2) = dr(0)(2)
                values(3) = dr(0)(3)
                values(4) = dr(0)(4)
                values(5) = dr(0)(5)
                values(6) = dr(0)(6)
                values(7) = dr(0)(7)
                values(8) = dr(0)(8)
                values(9) = dr(0)(9)
                values(10) = dr(0)(10)

                dt.Rows.Add(values)
                SaveDataTable(dt)
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like CopyTimes, but sets both start and end to NextDateTime. The copy therefore has
    ''' zero duration, which the statistic methods report as a Diff of 0, until it is updated.
    ''' </summary>
    Public Sub CopyTimesWithNextTime(ByVal ID As Integer, ByVal NextDateTime As Date) Implements IDataAdapter.CopyTimesWithNextTime
        Dim dt As DataTable
        Dim dr() As DataRow
        Dim values(10) As Object
        Try
            dt = GetDataTable()
            dr = dt.Select("ID = " & ID.ToString())
            If (dr IsNot Nothing) AndAlso (dr.Length > 0) Then
                values(0) = GetNextID()
                values(1) = NextDateTime
                values(2) = NextDateTime
                values(3) = dr(0)(3)
                values(4) = dr(0)(4)
                values(5) = dr(0)(5)
                values(6) = dr(0)(6)
                values(7) = dr(0)(7)
                values(8) = dr(0)(8)
                values(9) = dr(0)(9)
                values(10) = dr(0)(10)
                dt.Rows.Add(values)
                SaveDataTable(dt)
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the distinct Resource1 values across all rows as a one-column table for binding to a
    ''' list. For example, rows with A, B, A give A and B.
    ''' </summary>
    Public Function GetResource_Res1() As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res1
        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing
        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            ' ToTable with distinct set to True drops repeated values. The default view has no
            ' filter here, so every stored row takes part.
            dt = dv.ToTable(True, "Resource1")
            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs
    End Function

    ''' <summary>
    ''' Returns the distinct Resource2_1 values across all rows, built the same way as
    ''' GetResource_Res1.
    ''' </summary>
    Public Function GetResource_Res2_1() As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res2_1
        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing
        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource2_1")
            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs
    End Function

    ''' <summary>
    ''' Returns the Resource2_1 values that appear with the given Resource1. For example, pairs
    ''' (A,x), (A,y) and (B,x) with Resource1 "A" give x and y.
    ''' </summary>
    Public Function GetResource_Res2_1_by_Res1(ByVal Resource1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res2_1_by_Res1

        Dim Fields As String() = {"Resource1", "Resource2_1"}
        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            ' The table is reduced to distinct pairs first, so the loop checks each combination
            ' only once.
            dt = dv.ToTable(True, Fields)

            ' The loop runs from the last row down, so removing a row cannot shift the index of a
            ' row that has not yet been checked.
            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                ' ToString turns a DBNull into an empty string, so an empty Resource1 argument
                ' matches rows that have no Resource1.
                If dt.Rows(j)("Resource1").ToString <> Resource1 Then
                    dt.Rows(j).Delete()
                End If
            Next

            ' A fresh view over the trimmed table leaves out the removed rows, and the projection
            ' keeps only the Resource2_1 column for binding.
            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource2_1")

            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs
    End Function

    ''' <summary>
    ''' Returns the distinct Resource2_2 values across all rows.
    ''' </summary>
    Public Function GetResource_Res2_2() As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res2_2
        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing
        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource2_2")
            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs
    End Function

    ''' <summary>
    ''' Returns the Resource2_2 values that appear with the given Resource1, using the same reduce,
    ''' trim and project steps as GetResource_Res2_1_by_Res1.
    ''' </summary>
    Public Function GetResource_Res2_2_by_Res1(ByVal Resource1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res2_2_by_Res1

        Dim Fields As String() = {"Resource1", "Resource2_2"}

        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, Fields)

            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(j)("Resource1").ToString <> Resource1 Then
                    dt.Rows(j).Delete()
                End If
            Next

            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource2_2")

            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs

    End Function

    ''' <summary>
    ''' Keeps only rows that match both Resource1 and Resource2_1. For example, triples (A,x,p),
    ''' (A,y,q) and (B,x,r) with A and x give p.
    ''' </summary>
    Public Function GetResource_Res2_2_by_Res1_and_Res2_1(ByVal Resource1 As String, ByVal Resource2_1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res2_2_by_Res1_and_Res2_1

        Dim Fields As String() = {"Resource1", "Resource2_1", "Resource2_2"}

        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, Fields)

            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                ' OrElse removes a row as soon as either column differs, so a row survives only
                ' when both columns match.
                If (dt.Rows(j)("Resource1").ToString <> Resource1) OrElse _
                    (dt.Rows(j)("Resource2_1").ToString <> Resource2_1) Then
                    dt.Rows(j).Delete()
                End If
            Next

            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource2_2")

            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs

    End Function

    ''' <summary>
    ''' Filters on Resource2_1 alone, so the Resource2_2 values used with that Resource2_1 are
    ''' returned whatever their Resource1.
    ''' </summary>
    Public Function GetResource_Res2_2_by_Res2_1(ByVal Resource2_1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res2_2_by_Res2_1

        Dim Fields As String() = {"Resource2_1", "Resource2_2"}

        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, Fields)

            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(j)("Resource2_1").ToString <> Resource2_1 Then
                    dt.Rows(j).Delete()
                End If
            Next

            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource2_2")

            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs

    End Function

    ''' <summary>
    ''' Returns the distinct Resource3_1 values across all rows.
    ''' </summary>
    Public Function GetResource_Res3_1() As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res3_1
        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing
        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource3_1")
            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs
    End Function

    ''' <summary>
    ''' Returns the Resource3_1 values that appear with the given Resource1, using the reduce, trim
    ''' and project pattern.
    ''' </summary>
    Public Function GetResource_Res3_1_by_Res1(ByVal Resource1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res3_1_by_Res1

        Dim Fields As String() = {"Resource1", "Resource3_1"}

        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, Fields)

            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(j)("Resource1").ToString <> Resource1 Then
                    dt.Rows(j).Delete()
                End If
            Next

            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource3_1")

            bs = New BindingSource()
            bs.DataSource = dt

        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs

    End Function

    ''' <summary>
    ''' Returns the distinct Resource3_2 values across all rows.
    ''' </summary>
    Public Function GetResource_Res3_2() As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res3_2
        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing
        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource3_2")
            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs
    End Function

    ''' <summary>
    ''' Returns the Resource3_2 values that appear with the given Resource1.
    ''' </summary>
    Public Function GetResource_Res3_2_by_Res1(ByVal Resource1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res3_2_by_Res1

        Dim Fields As String() = {"Resource1", "Resource3_2"}

        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, Fields)

            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(j)("Resource1").ToString <> Resource1 Then
                    dt.Rows(j).Delete()
                End If
            Next

            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource3_2")

            bs = New BindingSource()
            bs.DataSource = dt

        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs

    End Function

    ''' <summary>
    ''' Keeps only rows that match both Resource1 and Resource3_1, then projects Resource3_2.
    ''' </summary>
    Public Function GetResource_Res3_2_by_Res1_and_Res3_1(ByVal Resource1 As String, ByVal Resource3_1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res3_2_by_Res1_and_Res3_1

        Dim Fields As String() = {"Resource1", "Resource3_1", "Resource3_2"}

        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, Fields)

            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                If (dt.Rows(j)("Resource1").ToString <> Resource1) OrElse _
                    (dt.Rows(j)("Resource3_1").ToString <> Resource3_1) Then
                    dt.Rows(j).Delete()
                End If
            Next

            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource3_2")

            bs = New BindingSource()
            bs.DataSource = dt

        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs

    End Function

    ''' <summary>
    ''' Filters on Resource3_1 alone, so the matching Resource3_2 values are returned whatever their
    ''' Resource1.
    ''' </summary>
    Public Function GetResource_Res3_2_by_Res3_1(ByVal Resource3_1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetResource_Res3_2_by_Res3_1

        Dim Fields As String() = {"Resource3_1", "Resource3_2"}

        Dim bs As BindingSource = Nothing
        Dim dt As DataTable = Nothing
        Dim dv As DataView = Nothing

        Try
            dt = GetDataTable()
            dv = dt.DefaultView
            dt = dv.ToTable(True, Fields)

            For j As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(j)("Resource3_1").ToString <> Resource3_1 Then
                    dt.Rows(j).Delete()
                End If
            Next

            dv = dt.DefaultView
            dt = dv.ToTable(True, "Resource3_2")

            bs = New BindingSource()
            bs.DataSource = dt

        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        End Try

        Return bs

    End Function


    ''' <summary>
    ''' Lists the entries for one Resource1, newest start first, in the shape set by
    ''' SetColumnDefinition_Times. FormattedDateTime is left empty, and Resource1 is not carried
    ''' over because every row shares it. When nothing matches, an empty table is still bound; on
    ''' error the result is Nothing.
    ''' </summary>
    Public Function GetTimes(ByVal Resource1 As String, ByVal intCounts As Integer) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetTimes
        Dim dt As DataTable = Nothing
        Dim dtSource As DataTable = Nothing
        Dim bs As BindingSource = Nothing
        Dim dr() As DataRow
        Dim values(9) As Object

        Try
            dtSource = GetDataTable()
            dt = New DataTable()
            SetColumnDefinition_Times(dt)
            ' Single quotes are doubled for the filter syntax, so O'Neil becomes 'O''Neil' and
            ' cannot end the literal early.
            dr = dtSource.Select("Resource1 = '" & Replace(Resource1, "'", "''") & "'", "DueStartDateTime DESC")
            If (dr IsNot Nothing) AndAlso (dr.Length > 0) Then

                ' The menu's counts limit the list, capped at the rows found: 50 requested with
                ' 12 rows gives 12. Any other value, including 0, returns every row.
                Select Case intCounts

                    Case 20, 50, 200, 500
                        ' take only passed number
                        If intCounts > dr.Length Then intCounts = dr.Length
                    Case Else
                        intCounts = dr.Length

                End Select

                ' Since dr is sorted by start descending, the first intCounts rows are the most
                ' recent. For example, a count of 20 over 35 matches copies indexes 0 to 19.
                For i As Integer = 0 To intCounts - 1
                    values(0) = dr(i)(0)
                    values(1) = dr(i)(1)
                    values(2) = dr(i)(2)
                    ' Stored position 3 holds Resource1; in the output it becomes the empty
                    ' FormattedDateTime column.
                    values(3) = String.Empty
                    values(4) = dr(i)(4)
                    values(5) = dr(i)(5)
                    values(6) = dr(i)(6)
                    values(7) = dr(i)(7)
                    values(8) = dr(i)(8)
                    values(9) = dr(i)(9)
                    dt.Rows.Add(values)
                Next

            End If
            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            bs = Nothing
        End Try

        Return bs
    End Function

    ''' <summary>
    ''' Returns the latest DueEndDateTime among the rows for Resource1, or the current time when
    ''' there are none or that value is missing.
    ''' </summary>
    Public Function GetNextDateTime(ByVal Resource1 As String) As Date Implements IDataAdapter.GetNextDateTime
        Dim strDate As String = Date.Now.ToString()
        Dim dtSource As DataTable
        Dim dr() As DataRow

        Try
            dtSource = GetDataTable()
            ' Sorting by end descending puts the latest end in dr(0), so no other row needs to be
            ' checked.
            dr = dtSource.Select("Resource1 = '" & Replace(Resource1, "'", "''") & "'", "DueEndDateTime DESC")
            If (dr IsNot Nothing) AndAlso (dr.Length > 0) AndAlso _
                dr(0)(2) IsNot DBNull.Value AndAlso IsDate(dr(0)(2).ToString()) Then
                ' The value passes through its default string form and is converted back with
                ' CType. Both steps use the current culture, and that form carries no fractions of
                ' a second.
                strDate = dr(0)(2).ToString()
            Else
                strDate = Date.Now.ToString()
            End If
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            strDate = Date.Now.ToString()
        End Try

        Return CType(strDate, Date)
    End Function

    ''' <summary>
    ''' Reports every entry whose start lies in the half-open range from DateFrom up to but not
    ''' including DateUntil. For example, midnight to the next midnight covers exactly one day, and
    ''' an entry starting at the second midnight falls into the next range.
    ''' </summary>
    Public Function GetStatistic_by_Date(ByVal DateFrom As Date, ByVal DateUntil As Date) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetStatistic_by_Date
        Dim strWhere As String
        Dim dtSource As DataTable = Nothing
        Dim bs As BindingSource = Nothing
        Dim dr As DataRow
        Dim drRows() As DataRow
        Dim dt As DataTable = Nothing
        Dim values() As Object


        Try
            dtSource = GetDataTable()
            dt = New DataTable()

            SetColumnDefinition_Statistic(dt)
            ' The placeholders are plain text that is replaced below before Select parses the
            ' expression.
            strWhere = "DueStartDateTime >= @DateFrom AND DueStartDateTime < @DateUntil"
            strWhere = strWhere.Replace("@DateFrom", modHelperFunctions.ToSqlString(CObj(DateFrom)))
            strWhere = strWhere.Replace("@DateUntil", modHelperFunctions.ToSqlString(CObj(DateUntil)))

            ' Rows come back newest start first, and the report keeps that order.
            drRows = dtSource.Select(strWhere, "DueStartDateTime DESC")
            If Not drRows Is Nothing Then
                If drRows.Length > 0 Then
                    For Each dr In drRows
                        values = New Object(9) {}
                        ' The short date follows the machine's regional settings.
                        values(0) = FormatDateTime(CType(dr(1), Date), DateFormat.ShortDate)
                        ' HH is the 24-hour clock, so a start of 08:15 and an end of 09:45 give
                        ' "08:15 - 09:45".
                        values(1) = Format(CType(dr(1), Date), "HH:mm") & " - " & Format(CType(dr(2), Date), "HH:mm")
                        ' Diff is the duration in minutes: 08:15 to 09:45 gives 90, a copy with
                        ' equal start and end gives 0, and an end before the start gives a
                        ' negative number.
                        values(2) = DateDiff(DateInterval.Minute, CType(dr(1), Date), CType(dr(2), Date))

                        values(3) = dr(3)
                        values(4) = dr(4)
                        values(5) = dr(5)
                        values(6) = dr(6)
                        values(7) = dr(7)
                        values(8) = dr(8)
                        values(9) = dr(9)

                        dt.Rows.Add(values)
                    Next
                End If
            End If

            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            bs = Nothing
        End Try
        Return bs

    End Function

    ''' <summary>
    ''' Works like GetStatistic_by_Date, with an added equality condition on Resource1.
    ''' </summary>
    Public Function GetStatistic_by_Date_and_Res1(ByVal DateFrom As Date, ByVal DateUntil As Date, ByVal Resource1 As String) As System.Windows.Forms.BindingSource Implements IDataAdapter.GetStatistic_by_Date_and_Res1
        Dim strWhere As String
        Dim dtSource As DataTable = Nothing
        Dim bs As BindingSource = Nothing
        Dim dr As DataRow
        Dim drRows() As DataRow
        Dim dt As DataTable = Nothing
        Dim values() As Object

        Try
            dtSource = GetDataTable()
            dt = New DataTable()

            SetColumnDefinition_Statistic(dt)
            strWhere = "Resource1 = @Resource1 AND DueStartDateTime >= @DateFrom AND DueStartDateTime < @DateUntil"
            ' Resource1 is inserted through ToSqlString, while GetTimes and GetNextDateTime build
            ' their Resource1 filter by doubling quotes.
            strWhere = strWhere.Replace("@Resource1", modHelperFunctions.ToSqlString(Resource1))
            strWhere = strWhere.Replace("@DateFrom", modHelperFunctions.ToSqlString(CObj(DateFrom)))
            strWhere = strWhere.Replace("@DateUntil", modHelperFunctions.ToSqlString(CObj(DateUntil)))
            drRows = dtSource.Select(strWhere, "DueStartDateTime DESC")
            If Not drRows Is Nothing Then
                If drRows.Length > 0 Then
                    For Each dr In drRows
                        values = New Object(9) {}
                        values(0) = FormatDateTime(CType(dr(1), Date), DateFormat.ShortDate)
                        values(1) = Format(CType(dr(1), Date), "HH:mm") & " - " & Format(CType(dr(2), Date), "HH:mm")
                        values(2) = DateDiff(DateInterval.Minute, CType(dr(1), Date), CType(dr(2), Date))
                        values(3) = dr(3)

                        values(4) = dr(4)
                        values(5) = dr(5)
                        values(6) = dr(6)
                        values(7) = dr(7)
                        values(8) = dr(8)
                        values(9) = dr(9)

                        dt.Rows.Add(values)
                    Next
                End If
            End If

            bs = New BindingSource()
            bs.DataSource = dt
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
            bs = Nothing
        End Try

        Return bs
    End Function

#End Region


End Class
