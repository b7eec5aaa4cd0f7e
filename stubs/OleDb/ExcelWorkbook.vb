' Stand-in for the Jet 4.0 Excel 8.0 ISAM behind System.Data.OleDb: a workbook (.xls or .xlsx, told apart by content)
' is read with NPOI into SQLite tables: one per sheet ("Sheet1$") and one per defined name; first row as column names
' unless HDR=NO (then F1, F2 ...). A column whose cells are all numbers, dates or Yes/No gets that type, else text.
Imports System.Globalization
Imports System.IO
Imports Mono.Data.Sqlite
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Global.System.Data.OleDb

    Friend Module ExcelWorkbook

        Sub Load(db As SqliteConnection, file As String, header As Boolean)
            Dim wb As IWorkbook
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                wb = WorkbookFactory.Create(fs)
            End Using
            For i = 0 To wb.NumberOfSheets - 1
                Dim sh = wb.GetSheetAt(i)
                Dim c0 = Integer.MaxValue, c1 = -1
                For r = sh.FirstRowNum To sh.LastRowNum
                    Dim row = sh.GetRow(r)
                    If row Is Nothing OrElse row.FirstCellNum < 0 Then Continue For
                    c0 = Math.Min(c0, row.FirstCellNum)
                    c1 = Math.Max(c1, row.LastCellNum - 1)
                Next
                AddTable(db, sh.SheetName & "$", sh, sh.FirstRowNum, sh.LastRowNum, Math.Min(c0, c1), c1, header)
            Next
            For i = 0 To wb.NumberOfNames - 1
                Dim nm = wb.GetNameAt(i)
                If nm.IsFunctionName OrElse nm.NameName.StartsWith("_xlnm") OrElse nm.RefersToFormula.Contains("#REF") Then Continue For
                Dim area As New AreaReference(nm.RefersToFormula)
                AddTable(db, nm.NameName, wb.GetSheet(area.FirstCell.SheetName), area.FirstCell.Row, area.LastCell.Row,
                         area.FirstCell.Col, area.LastCell.Col, header)
            Next
        End Sub

        Private Sub AddTable(db As SqliteConnection, name As String, sh As ISheet, r0 As Integer, r1 As Integer, c0 As Integer, c1 As Integer, header As Boolean)
            If sh Is Nothing Then Return
            Dim width = Math.Max(c1 - c0 + 1, 1)
            Dim rows As New List(Of Object())
            For r = r0 To Math.Min(r1, sh.LastRowNum)
                Dim row = sh.GetRow(r), values(width - 1) As Object
                For c = 0 To width - 1
                    values(c) = If(row Is Nothing OrElse c0 < 0, Nothing, CellValue(row.GetCell(c0 + c)))
                Next
                rows.Add(values)
            Next
            Dim heads = If(header AndAlso rows.Count > 0, rows(0), New Object(width - 1) {})
            If header AndAlso rows.Count > 0 Then rows.RemoveAt(0)
            Dim cols As New List(Of String), types As New List(Of String)
            For c = 0 To width - 1
                Dim col = If(heads(c) Is Nothing, "F" & (c + 1), Convert.ToString(heads(c), CultureInfo.InvariantCulture))
                While cols.Contains(col, StringComparer.OrdinalIgnoreCase)
                    col &= "1"
                End While
                cols.Add(col)
                Dim k = c
                Dim kinds = rows.Select(Function(v) v(k)).Where(Function(v) v IsNot Nothing).Select(Function(v) v.GetType()).Distinct().ToList()
                ' Jet's Excel driver guesses a column's type from the first eight rows by default
                ' and lets the most common type win, while here every data row counts: numbers
                ' with a single text cell anywhere make the column TEXT.
                types.Add(If(kinds.Count <> 1, "TEXT", If(kinds(0) Is GetType(Double), "DOUBLE", If(kinds(0) Is GetType(Date), "DATETIME", If(kinds(0) Is GetType(Boolean), "BIT", "TEXT")))))
            Next
            Using cmd = db.CreateCommand()
                cmd.CommandText = "CREATE TABLE [" & name & "] (" & String.Join(", ", cols.Select(Function(c, k) "[" & c & "] " & types(k))) & ")"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO [" & name & "] VALUES (" & String.Join(",", cols.Select(Function(c) "?")) & ")"
                For Each values In rows
                    cmd.Parameters.Clear()
                    For c = 0 To width - 1
                        Dim v = values(c)
                        If TypeOf v Is Boolean Then v = If(CBool(v), -1, 0)
                        If types(c) = "TEXT" AndAlso v IsNot Nothing Then v = Convert.ToString(values(c), CultureInfo.InvariantCulture)
                        cmd.Parameters.Add(New SqliteParameter() With {.Value = If(v, DBNull.Value)})
                    Next
                    cmd.ExecuteNonQuery()
                Next
            End Using
        End Sub

        Private Function CellValue(cell As ICell) As Object
            If cell Is Nothing Then Return Nothing
            Dim t = If(cell.CellType = CellType.Formula, cell.CachedFormulaResultType, cell.CellType)
            Select Case t
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(cell) Then Return cell.DateCellValue
                    Return cell.NumericCellValue
                Case CellType.String
                    Return If(cell.StringCellValue = "", Nothing, cell.StringCellValue)
                Case CellType.Boolean
                    Return cell.BooleanCellValue
            End Select
            Return Nothing
        End Function
    End Module

End Namespace
