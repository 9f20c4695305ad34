''' <summary>
''' Builds an HTML table report from a grid of per-cell settings and writes it to a file, optionally
''' opening it afterwards. SetCellDimension must come first, because it allocates the parallel
''' arrays indexed (column, row) that every SetCell* method fills. The SetCell* methods take 1-based
''' Col and Row, where 0 means every column or every row. SaveReport then walks the grid row by row:
''' GetCellCode assembles each &lt;td&gt; from the Get*Code helpers, which read the same arrays plus
''' the report-wide colours. Most members use On Error Resume Next, so an index outside the grid is
''' silently ignored rather than raised.
''' </summary>
Public Class clsHtmlReport
    Public Enum enuAlign
        LeftAlign = 0
        CenterAlign = 1
        RightAlign = 2
    End Enum
    ''' <summary>
    ''' Every Cell* array has the same shape, with the first index as the column and the second as
    ''' the row, both 0-based; SetCellDimension is the only place that sizes them.
    ''' </summary>
    Private CellBackColor(,) As String
    Private CellWidth(,) As Integer
    Private CellHeight(,) As Integer
    Private CellBorderLeft(,) As Boolean
    Private CellBorderRight(,) As Boolean
    Private CellBorderTop(,) As Boolean
    Private CellBorderBottom(,) As Boolean
    Private CellText(,) As String
    Private CellTextAlign(,) As enuAlign
    Private ReportTitle As String
    ''' <summary>
    ''' Hex digits without a leading "#", because SaveReport and GetCellBackColorCode prepend it; an
    ''' empty value becomes "FFFFFF" when the report is saved.
    ''' </summary>
    Private ReportBackColor As String
    ''' <summary>
    ''' An empty value switches off all border styling; any non-empty value makes SaveReport
    ''' collapse the table borders and GetCellBorderCode emit a style on each cell.
    ''' </summary>
    Private ReportBorderColor As String

    ''' <summary>
    ''' SaveReport runs first so the file exists before its path is handed to Process.Start; any
    ''' write error from SaveReport reaches the caller and the file is not opened.
    ''' </summary>
    Public Sub ShowReport(ByVal FileName As String)
        SaveReport(FileName)
        System.Diagnostics.Process.Start(FileName)
    End Sub

    Public Sub SetReportBackColor(ByVal HexColor As String)
        ReportBackColor = HexColor
    End Sub
    Public Sub SetReportBorderColor(ByVal HexColor As String)
        ReportBorderColor = HexColor
    End Sub
    Public Sub SetReportTitle(ByVal Title As String)
        ReportTitle = Title
    End Sub

    ''' <summary>
    ''' ReDim without Preserve throws away all earlier cell settings, so a second call wipes every
    ''' colour, size, border, text and alignment. For example, SetCellDimension(3, 2) gives indices
    ''' (0..2, 0..1), which is 3 columns and 2 rows. Alignment starts at 0, which is LeftAlign.
    ''' </summary>
    Public Sub SetCellDimension(ByVal Col As Integer, ByVal Row As Integer)
        ReDim CellBackColor(Col - 1, Row - 1)
        ReDim CellWidth(Col - 1, Row - 1)
        ReDim CellHeight(Col - 1, Row - 1)
        ReDim CellBorderLeft(Col - 1, Row - 1)
        ReDim CellBorderRight(Col - 1, Row - 1)
        ReDim CellBorderTop(Col - 1, Row - 1)
        ReDim CellBorderBottom(Col - 1, Row - 1)
        ReDim CellText(Col - 1, Row - 1)
        ReDim CellTextAlign(Col - 1, Row - 1)
    End Sub
    ''' <summary>
    ''' Col and Row are 1-based and 0 means "all". (2,3) sets one cell, (2,0) sets all of column 2,
    ''' and (0,3) sets all of row 3. Any other combination, such as (0,0), a negative index, or
    ''' Col&gt;0 with Row&lt;0, falls through to the whole grid. The other SetCell* methods use the
    ''' same pattern.
    ''' </summary>
    Public Sub SetCellBackColor(ByVal HexColor As String, Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellBackColor(Col - 1, Row - 1) = HexColor
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellBackColor, 2)
                    CellBackColor(Col - 1, c) = HexColor
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellBackColor, 1)
                    CellBackColor(r, Row - 1) = HexColor
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellBackColor, 1)
                    For c = 0 To UBound(CellBackColor, 2)
                        CellBackColor(r, c) = HexColor
                    Next
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' A value of 0 or less means GetCellWidthCode leaves the width attribute out. The widths in
    ''' row 0 alone also make up the table width that GetTableWidth computes.
    ''' </summary>
    Public Sub SetCellWidth(ByVal Pixel As Integer, Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellWidth(Col - 1, Row - 1) = Pixel
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellWidth, 2)
                    CellWidth(Col - 1, c) = Pixel
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellWidth, 1)
                    CellWidth(r, Row - 1) = Pixel
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellWidth, 1)
                    For c = 0 To UBound(CellWidth, 2)
                        CellWidth(r, c) = Pixel
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' A value of 0 or less leaves out the height attribute for that cell.
    ''' </summary>
    Public Sub SetCellHeight(ByVal Pixel As Integer, Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellHeight(Col - 1, Row - 1) = Pixel
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellHeight, 2)
                    CellHeight(Col - 1, c) = Pixel
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellHeight, 1)
                    CellHeight(r, Row - 1) = Pixel
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellHeight, 1)
                    For c = 0 To UBound(CellHeight, 2)
                        CellHeight(r, c) = Pixel
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Border flags can only be switched on here; apart from the reset in SetCellDimension, nothing
    ''' sets them back to False. They only affect the output when ReportBorderColor is set.
    ''' </summary>
    Public Sub SetCellBorderLeft(Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellBorderLeft(Col - 1, Row - 1) = True
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellBorderLeft, 2)
                    CellBorderLeft(Col - 1, c) = True
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellBorderLeft, 1)
                    CellBorderLeft(r, Row - 1) = True
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellBorderLeft, 1)
                    For c = 0 To UBound(CellBorderLeft, 2)
                        CellBorderLeft(r, c) = True
                    Next
                Next
            End If
        End If
    End Sub

    Public Sub SetCellBorderRight(Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellBorderRight(Col - 1, Row - 1) = True
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellBorderRight, 2)
                    CellBorderRight(Col - 1, c) = True
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellBorderRight, 1)
                    CellBorderRight(r, Row - 1) = True
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellBorderRight, 1)
                    For c = 0 To UBound(CellBorderRight, 2)
                        CellBorderRight(r, c) = True
                    Next
                Next
            End If
        End If
    End Sub

    Public Sub SetCellBorderTop(Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellBorderTop(Col - 1, Row - 1) = True
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellBorderTop, 2)
                    CellBorderTop(Col - 1, c) = True
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellBorderTop, 1)
                    CellBorderTop(r, Row - 1) = True
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellBorderTop, 1)
                    For c = 0 To UBound(CellBorderTop, 2)
                        CellBorderTop(r, c) = True
                    Next
                Next
            End If
        End If
    End Sub

    Public Sub SetCellBorderBottom(Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellBorderBottom(Col - 1, Row - 1) = True
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellBorderBottom, 2)
                    CellBorderBottom(Col - 1, c) = True
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellBorderBottom, 1)
                    CellBorderBottom(r, Row - 1) = True
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellBorderBottom, 1)
                    For c = 0 To UBound(CellBorderBottom, 2)
                        CellBorderBottom(r, c) = True
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text is placed into the HTML as given, with no escaping, so any markup in it reaches the
    ''' report unchanged.
    ''' </summary>
    Public Sub SetCellText(ByVal Text As String, Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellText(Col - 1, Row - 1) = Text
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellText, 2)
                    CellText(Col - 1, c) = Text
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellText, 1)
                    CellText(r, Row - 1) = Text
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellText, 1)
                    For c = 0 To UBound(CellText, 2)
                        CellText(r, c) = Text
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every cell already holds LeftAlign after SetCellDimension, so calling this is only needed
    ''' for centre or right alignment.
    ''' </summary>
    Public Sub SetCellTextAlign(ByVal Align As enuAlign, Optional ByVal Col As Integer = 0, Optional ByVal Row As Integer = 0)
        On Error Resume Next

        'If Single column or row is set
        If Col > 0 And Row > 0 Then
            CellTextAlign(Col - 1, Row - 1) = Align
        Else
            Dim r As Integer
            Dim c As Integer
            If Col > 0 And Row = 0 Then
                'Set All rows for Specified Column
                For c = 0 To UBound(CellTextAlign, 2)
                    CellTextAlign(Col - 1, c) = Align
                Next
            ElseIf Col = 0 And Row > 0 Then
                'Set All columns for Specified Row
                For r = 0 To UBound(CellTextAlign, 1)
                    CellTextAlign(r, Row - 1) = Align
                Next
            Else
                'Set All columns for all rows
                For r = 0 To UBound(CellTextAlign, 1)
                    For c = 0 To UBound(CellTextAlign, 2)
                        CellTextAlign(r, c) = Align
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Errors are suppressed while the HTML is assembled. Output goes title, body, table, one row
    ''' per grid row, and then the table close tag.
    ''' </summary>
    Public Sub SaveReport(ByVal FileName As String)
        On Error Resume Next

        Dim Text As String
        Dim sb As New System.Text.StringBuilder
        Dim r As Integer


        ' When no title is set, the window title falls back to a fixed caption, and the heading
        ' paragraph is written with empty text.
        If Len(ReportTitle) > 0 Then
            Text = "<title>" & ReportTitle & "</title>" & vbCrLf & _
            "<p><font face=""Verdana"" size=""3"">" & ReportTitle & "</font></p>"
        Else
            Text = "<title>GarbeVio HTML-Report</title>" & vbCrLf & _
            "<p><font face=""Verdana"" size=""3"">" & ReportTitle & "</font></p>"
        End If
        sb.AppendLine(Text)

        ' The default is written into the field itself before any cell is rendered, so
        ' GetCellBackColorCode can use it as the fallback colour for cells without their own.
        If Len(ReportBackColor) = 0 Then ReportBackColor = "FFFFFF"
        Text = "<body bgcolor=""#" & ReportBackColor & """>"
        sb.AppendLine(Text)

        If Len(ReportBorderColor) > 0 Then
            Text = "<table cellspacing=""0"" width=""" & GetTableWidth() & """  style=""border-collapse: collapse"">"

        Else
            Text = "<table cellspacing=""0"" width=""" & GetTableWidth() & """>"
        End If
        sb.AppendLine(Text)

        ' Dimension 2 holds the rows, so each pass emits one <tr> for one grid row.
        For r = 0 To UBound(CellText, 2)
            Text = GetCellCode(r)
            sb.AppendLine(Text)
        Next

        Text = "</table>"
        sb.AppendLine(Text)

        ' Error suppression ends here, so a failure to create or write the file is raised to the
        ' caller. The StreamWriter replaces any existing file at that path.
        On Error GoTo 0
        Dim sr As New System.IO.StreamWriter(FileName)
        sr.WriteLine(sb.ToString)
        sr.Close()
    End Sub
    ''' <summary>
    ''' Emits one table row by visiting every column of row idxRow in order. Each &lt;td&gt; gets
    ''' its width, height, colour, border and alignment attributes in that sequence.
    ''' </summary>
    Private Function GetCellCode(ByVal idxRow As Integer) As String
        On Error Resume Next

        Dim c As Integer
        Dim Text As String = "<tr>" & vbCrLf

        For c = 0 To UBound(CellText, 1)
            Text = Text & "<td" & GetCellWidthCode(c, idxRow)
            Text = Text & GetCellHeightCode(c, idxRow)
            Text = Text & GetCellBackColorCode(c, idxRow)
            Text = Text & GetCellBorderCode(c, idxRow)
            Text = Text & GetCellAlignCode(c, idxRow)
            Text = Text & ">"
            ' This local shadows the CellText field, which is why the array is read through Me.
            Dim CellText As String
            CellText = Me.CellText(c, idxRow)
            ' An empty cell becomes a bare <td ...></td>, while text is wrapped in a small Verdana
            ' font.
            If Len(CellText) > 0 Then
                Text = Text & "<font face=""Verdana"" size=""1"">" & CellText & "</font>"
            End If
            Text = Text & "</td>" & vbCrLf
        Next
        Text = Text & "</tr>"

        Return Text
    End Function
    ''' <summary>
    ''' When the width is 0 or less, the function returns Nothing, and concatenating that adds no
    ''' text to the tag.
    ''' </summary>
    Private Function GetCellWidthCode(ByVal idxCol As Integer, ByVal idxRow As Integer) As String
        On Error Resume Next

        Dim Width As Integer = CellWidth(idxCol, idxRow)
        If Width > 0 Then Return " width = """ & CellWidth(idxCol, idxRow) & """"
    End Function

    Private Function GetCellHeightCode(ByVal idxCol As Integer, ByVal idxRow As Integer) As String
        On Error Resume Next

        Dim Height As Integer = CellHeight(idxCol, idxRow)
        If Height > 0 Then Return " height = """ & CellHeight(idxCol, idxRow) & """"
    End Function

    ''' <summary>
    ''' A cell without its own colour inherits ReportBackColor, so every cell always carries a
    ''' bgcolor attribute. If ReportBackColor is also empty at this point, the attribute comes out
    ''' as just "#".
    ''' </summary>
    Private Function GetCellBackColorCode(ByVal idxCol As Integer, ByVal idxRow As Integer) As String
        On Error Resume Next

        Dim BackColor As String = CellBackColor(idxCol, idxRow)
        If Len(BackColor) > 0 Then
            Return " bgcolor=""#" & CellBackColor(idxCol, idxRow) & """"
        Else
            Return " bgcolor=""#" & ReportBackColor & """"
        End If
    End Function

    ''' <summary>
    ''' For example, with border colour "000000" and only left and top set, the result is
    ''' style="border-width: 1; border-color:#000000; border-left-style: solid; border-right-style:
    ''' none; border-top-style: solid; border-bottom-style: none". The closing quote of the
    ''' attribute is added with the bottom-border branch.
    ''' </summary>
    Private Function GetCellBorderCode(ByVal idxCol As Integer, ByVal idxRow As Integer) As String
        On Error Resume Next
        Dim Text As String = String.Empty

        If Len(ReportBorderColor) > 0 Then
            Text = " style=""border-width: 1; border-color:#" & ReportBorderColor & "; "
            If CellBorderLeft(idxCol, idxRow) Then
                Text = Text & "border-left-style: solid; "
            Else
                Text = Text & "border-left-style: none; "
            End If
            If CellBorderRight(idxCol, idxRow) Then
                Text = Text & "border-right-style: solid; "
            Else
                Text = Text & "border-right-style: none; "
            End If
            If CellBorderTop(idxCol, idxRow) Then
                Text = Text & "border-top-style: solid; "
            Else
                Text = Text & "border-top-style: none; "
            End If
            If CellBorderBottom(idxCol, idxRow) Then
                Text = Text & "border-bottom-style: solid"""
            Else
                Text = Text & "border-bottom-style: none"""
            End If
        End If
        Return Text
    End Function

    ''' <summary>
    ''' Every defined enum value maps to an align attribute. A value outside the enum matches no
    ''' case and returns Nothing, which adds no text.
    ''' </summary>
    Private Function GetCellAlignCode(ByVal idxCol As Integer, ByVal idxRow As Integer) As String
        On Error Resume Next

        Select Case CellTextAlign(idxCol, idxRow)
            Case enuAlign.RightAlign
                Return " align=""right"""
            Case enuAlign.CenterAlign
                Return " align=""center"""
            Case enuAlign.LeftAlign
                Return " align=""left"""
        End Select
    End Function

    ''' <summary>
    ''' Sums the widths of row 0 only, across all columns. Widths of 100, 50 and 0 give 150, and
    ''' widths set only on other rows do not count. If no widths are set, the result is 0, which is
    ''' written as width="0".
    ''' </summary>
    Private Function GetTableWidth() As Integer
        On Error Resume Next

        Dim c As Integer
        Dim Width As Integer
        For c = 0 To UBound(CellWidth, 1)
            Width = Width + CellWidth(c, 0)
        Next
        Return Width
    End Function
End Class
