' Stand-in for the Jet 4.0 SQL dialect behind System.Data.OleDb: turns the Jet SQL the programs send into SQLite SQL,
' and supplies the Jet functions used inside it (Format, First, the Null-as-empty text of "&") as SQLite functions.
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module JetSql
        Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        ''' <summary>"..." and '...' literals (a Date's text among them), [path].T, #date#, True/False, "&amp;", DELETE *, UPDATE over two tables.</summary>
        Function Translate(sql As String, conn As OleDbConnection) As String
            Dim sb As New StringBuilder(), i = 0, n = sql.Length
            While i < n
                Dim ch = sql(i)
                If ch = "'"c OrElse ch = """"c Then
                    Dim lit As New StringBuilder(), j = i + 1
                    While j < n AndAlso Not (sql(j) = ch AndAlso (j + 1 >= n OrElse sql(j + 1) <> ch))
                        lit.Append(sql(j))
                        j += If(sql(j) = ch, 2, 1)
                    End While
                    Dim d As Date
                    If Date.TryParseExact(lit.ToString(), Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetAllDateTimePatterns("G"c),
                                          Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) Then
                        ' A Date written into the text as VB writes it ("G") is a date to Jet in a Date/Time column; dates are kept as ISO text here.
                        sb.Append(d.ToString("\'yyyy-MM-dd HH:mm:ss\'"))
                    Else
                        sb.Append("'"c).Append(lit.Replace("'", "''")).Append("'"c)
                    End If
                    i = j + 1
                ElseIf ch = "["c Then
                    Dim j = sql.IndexOf("]"c, i)
                    If j < 0 Then j = n - 1
                    Dim name = sql.Substring(i + 1, j - i - 1)
                    If j + 1 < n AndAlso sql(j + 1) = "."c AndAlso name.IndexOfAny({"\"c, "/"c, "."c}) >= 0 Then
                        sb.Append(conn.AliasFor(name))
                    Else
                        sb.Append(sql, i, j - i + 1)
                    End If
                    i = j + 1
                ElseIf ch = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    Dim j = sql.IndexOf("#"c, i + 1)
                    sb.Append(Date.Parse(sql.Substring(i + 1, j - i - 1)).ToString("\'yyyy-MM-dd HH:mm:ss\'"))
                    i = j + 1
                ElseIf Char.IsDigit(ch) AndAlso (i = 0 OrElse sql(i - 1) <> "."c) AndAlso
                       Regex.IsMatch(sql.Substring(i), "^\d+[A-Za-z_]\w*") AndAlso Not Regex.IsMatch(sql.Substring(i), "^\d+[eE][-+\d]") Then
                    ' A table name that starts with a digit (01STACK) needs brackets in SQLite.
                    Dim w = Regex.Match(sql.Substring(i), "^\w+").Value
                    sb.Append("[").Append(w).Append("]")
                    i += w.Length
                ElseIf Char.IsLetter(ch) OrElse ch = "_"c Then
                    Dim j = i
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    Dim w = sql.Substring(i, j - i)
                    sb.Append(If(w.Equals("TRUE", StringComparison.OrdinalIgnoreCase), "-1", If(w.Equals("FALSE", StringComparison.OrdinalIgnoreCase), "0", w)))
                    i = j
                ElseIf ch = ")"c AndAlso sb.ToString().TrimEnd().EndsWith(",") Then
                    ' A list that ends in a comma, as the reports' "Year IN (2019, 2020, )": the empty item is dropped.
                    sb.Length = sb.ToString().TrimEnd().Length - 1
                    sb.Append(ch)
                    i += 1
                Else
                    sb.Append(ch)
                    i += 1
                End If
            End While
            Dim s = Concatenation(sb.ToString())
            s = Regex.Replace(s, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", Opt)
            s = Regex.Replace(s, "\bFROM\s+\.(?=\w)", "FROM ", Opt)
            Return UpdateJoin(s)
        End Function

        ''' <summary>Jet "a &amp; b" (Null as empty, numbers as text) as "JETTEXT(a)||JETTEXT(b)".</summary>
        Private Function Concatenation(s As String) As String
            Dim k = TopIndex(s, "&", 0, anyDepth:=True)
            While k >= 0
                Dim a = OperandStart(s, k), b = OperandEnd(s, k + 1)
                Dim repl = "JETTEXT(" & s.Substring(a, k - a).Trim() & ")||JETTEXT(" & s.Substring(k + 1, b - k - 1).Trim() & ")"
                s = s.Substring(0, a) & repl & s.Substring(b)
                k = TopIndex(s, "&", a + repl.Length - 1, anyDepth:=True)
            End While
            Return s
        End Function

        Private Function OperandStart(s As String, k As Integer) As Integer
            Dim j = k - 1
            While j > 0 AndAlso s(j) = " "c
                j -= 1
            End While
            If s(j) = "'"c Then
                j -= 1
                While j > 0 AndAlso Not (s(j) = "'"c AndAlso s(j - 1) <> "'"c)
                    j -= If(s(j) = "'"c, 2, 1)
                End While
                Return j
            End If
            If s(j) = ")"c Then
                Dim depth = 0
                Do
                    If s(j) = ")"c Then depth += 1
                    If s(j) = "("c Then depth -= 1
                    j -= 1
                Loop While depth > 0
            End If
            While j >= 0 AndAlso (Char.IsLetterOrDigit(s(j)) OrElse "_.[]".IndexOf(s(j)) >= 0)
                j -= 1
            End While
            Return j + 1
        End Function

        Private Function OperandEnd(s As String, k As Integer) As Integer
            Dim j = k
            While j < s.Length AndAlso s(j) = " "c
                j += 1
            End While
            If s(j) = "'"c Then
                j += 1
                While j < s.Length AndAlso Not (s(j) = "'"c AndAlso (j + 1 >= s.Length OrElse s(j + 1) <> "'"c))
                    j += If(s(j) = "'"c, 2, 1)
                End While
                Return j + 1
            End If
            While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse "_.[]".IndexOf(s(j)) >= 0)
                j += 1
            End While
            If j < s.Length AndAlso s(j) = "("c Then
                Dim depth = 0
                Do
                    If s(j) = "("c Then depth += 1
                    If s(j) = ")"c Then depth -= 1
                    j += 1
                Loop While depth > 0
            End If
            Return j
        End Function

        ''' <summary>Index of a word or sign outside literals and brackets (and, unless anyDepth, outside parentheses).</summary>
        Private Function TopIndex(s As String, token As String, start As Integer, Optional anyDepth As Boolean = False) As Integer
            Dim depth = 0, i = start
            While i < s.Length
                Dim ch = s(i)
                If ch = "'"c Then
                    i = s.IndexOf("'"c, i + 1)
                    If i < 0 Then Return -1
                ElseIf ch = "["c Then
                    i = s.IndexOf("]"c, i)
                    If i < 0 Then Return -1
                ElseIf ch = "("c Then
                    depth += 1
                ElseIf ch = ")"c Then
                    depth -= 1
                ElseIf (depth = 0 OrElse anyDepth) AndAlso String.Compare(s, i, token, 0, token.Length, True) = 0 AndAlso
                       (Not Char.IsLetter(token(0)) OrElse ((i = 0 OrElse Not Char.IsLetterOrDigit(s(i - 1))) AndAlso
                        (i + token.Length >= s.Length OrElse Not Char.IsLetterOrDigit(s(i + token.Length))))) Then
                    Return i
                End If
                i += 1
            End While
            Return -1
        End Function

        ''' <summary>UPDATE A, B SET ... WHERE w  and  UPDATE A INNER JOIN B ON c SET ...  as  UPDATE A SET ... FROM B WHERE ...</summary>
        Private Function UpdateJoin(s As String) As String
            Dim m = Regex.Match(s, "^\s*UPDATE\s+(.+?)\s+SET\s", Opt)
            If Not m.Success Then Return s
            Dim target = m.Groups(1).Value, others As String = Nothing, cond As String = Nothing
            Dim k = TopIndex(target, ",", 0)
            Dim j = Regex.Match(target, "^(.+?)\s+INNER\s+JOIN\s+(.+?)\s+ON\s+(.+)$", Opt)
            If k >= 0 Then
                others = target.Substring(k + 1)
                target = target.Substring(0, k)
            ElseIf j.Success Then
                target = j.Groups(1).Value
                others = j.Groups(2).Value
                cond = j.Groups(3).Value
            Else
                Return s
            End If
            Dim rest = s.Substring(m.Index + m.Length)
            Dim w = TopIndex(rest, "WHERE", 0)
            Dim sets As New List(Of String), setText = If(w >= 0, rest.Substring(0, w), rest), p = 0
            Do
                Dim c = TopIndex(setText, ",", p)
                ' SQLite takes no "table." before a column that is set.
                sets.Add(Regex.Replace(If(c < 0, setText.Substring(p), setText.Substring(p, c - p)), "^\s*(\w+|\[[^\]]*\])\.", " "))
                p = c + 1
            Loop While p > 0
            Dim where = If(w >= 0, rest.Substring(w + 5), Nothing)
            If cond IsNot Nothing Then where = cond & If(where Is Nothing, "", " AND (" & where & ")")
            Return "UPDATE " & target & " SET " & String.Join(",", sets) & " FROM " & others & If(where Is Nothing, "", " WHERE " & where)
        End Function

        ''' <summary>Jet fills "INSERT INTO T SELECT ..." by column name: name T's columns from the SELECT's (a "*" from a
        ''' single table becomes the columns both tables have); as Jet does, rows that would break a key are left out
        ''' without an error.</summary>
        Function InsertByName(c As SqliteCommand) As String
            Dim s = c.CommandText
            Dim m = Regex.Match(s, "^\s*INSERT\s+INTO\s+((?:\w+\.)?(?:\[[^\]]+\]|\w+))\s+(\(?\s*SELECT\s.*)$", Opt)
            If Not m.Success Then Return s
            Dim target = m.Groups(1).Value, sel = m.Groups(2).Value
            Dim dot = If(target.StartsWith("["), -1, target.IndexOf("."c))
            Dim columns = Names(c, "PRAGMA " & If(dot < 0, "", target.Substring(0, dot + 1)) & "table_info(" & target.Substring(dot + 1) & ")", 1)
            Dim outputs = Names(c, "SELECT * FROM (" & sel & ") LIMIT 0", -1)
            Dim star = Regex.Match(sel, "^\s*SELECT\s+\*\s+FROM\s", Opt)
            If star.Success Then
                outputs = outputs.Where(Function(o) columns.Contains(o, StringComparer.OrdinalIgnoreCase)).ToList()
                sel = "SELECT " & String.Join(", ", outputs.Select(Function(o) "[" & o & "]")) & sel.Substring(star.Length - 6)
            End If
            Return "INSERT OR IGNORE INTO " & target & " (" & String.Join(", ", outputs.Select(Function(o) "[" & o & "]")) & ") " & sel
        End Function

        ''' <summary>Column <paramref name="field"/> of each row, or the column names when field is -1.</summary>
        Private Function Names(c As SqliteCommand, sql As String, field As Integer) As List(Of String)
            Dim result As New List(Of String)
            Dim text = c.CommandText
            c.CommandText = sql
            Using r = c.ExecuteReader()
                If field < 0 Then
                    For i = 0 To r.FieldCount - 1
                        result.Add(r.GetName(i))
                    Next
                Else
                    While r.Read()
                        result.Add(r.GetString(field))
                    End While
                End If
            End Using
            c.CommandText = text
            Return result
        End Function
    End Module

    ''' <summary>Jet Format(value, format) with a VB format string, e.g. Format(YEAR, "0000;-000").</summary>
    <SqliteFunction(Name:="FORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Microsoft.VisualBasic.Strings.Format(args(0), CStr(args(1)))
        End Function
    End Class

    ''' <summary>An operand of Jet "&amp;": Null as empty text, a number as VB writes it.</summary>
    <SqliteFunction(Name:="JETTEXT", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetText
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return If(TypeOf args(0) Is DBNull, "", CStr(args(0)))
        End Function
    End Class

    ''' <summary>Jet First(x): the value of the group's first row.</summary>
    <SqliteFunction(Name:="FIRST", Arguments:=1, FuncType:=FunctionType.Aggregate)>
    Friend Class JetFirst
        Inherits SqliteFunction
        Public Overrides Sub [Step](args() As Object, stepNumber As Integer, ByRef contextData As Object)
            If contextData Is Nothing Then contextData = New Object() {args(0)}
        End Sub
        Public Overrides Function Final(contextData As Object) As Object
            Return If(contextData Is Nothing, DBNull.Value, CType(contextData, Object())(0))
        End Function
    End Class

End Namespace
