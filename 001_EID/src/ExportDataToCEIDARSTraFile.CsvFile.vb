Imports System.Data.OleDb

Partial Public Class ExportDataToCEIDARSTraFile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each array holds the column names for one Temp table, in output order: RSKArray for TempRSK,
    ''' STKArray for TempSTACK, and so on down to RECEPArray for TempRECEP. WriteCSVFile walks the
    ''' array to build each line, so the array, not the table, decides the file layout. An entry
    ''' must be TRANS_ID, ACTION, OPERATOR, TDATE or a real column of that table. Any other name
    ''' goes to the reader's Item and GetOrdinal, which throw when the column does not exist.
    ''' </summary>
    Private RSKArray() As String
    ''' <summary>
    ''' STKArray drives the TempSTACK block. There, STKU_D is the only column rewritten as yyyyMMdd.
    ''' </summary>
    Private STKArray() As String
    ''' <summary>
    ''' DEVArray drives the TempDEVICE block. There, DEVU_D is the only column rewritten as
    ''' yyyyMMdd.
    ''' </summary>
    Private DEVArray() As String
    ''' <summary>
    ''' PROArray drives the TempPROCESS block. There, PRUP is the only column rewritten as yyyyMMdd.
    ''' </summary>
    Private PROArray() As String
    ''' <summary>
    ''' EMSArray drives the TempEMISSION block. There, EMSUP is the only column rewritten as
    ''' yyyyMMdd.
    ''' </summary>
    Private EMSArray() As String
    ''' <summary>
    ''' EXCESSArray and the arrays after it drive blocks that rewrite no column. Their values go out
    ''' as the reader's ToString text, quoted only for text columns.
    ''' </summary>
    Private EXCESSArray() As String
    Private SUPArray() As String
    Private BLDGArray() As String
    Private BLDGPNTSArray() As String
    Private PROPArray() As String
    Private PROPPNTSArray() As String
    ''' <summary>
    ''' RECEPArray must name TempRECEP columns. ExportReceptors fills that table with every RECEP
    ''' row, a COABDIS or RECGROUP subset, or the rows joined to the loaded list.
    ''' </summary>
    Private RECEPArray() As String

    ''' <summary>
    ''' Writes one header line, then one line per row of each Temp table in a fixed order: FAC, RSK,
    ''' STK, DEV, PRO, EMS, EXC, SUP, BLD, BLP, PRT, PRP, RCP. An empty table adds no lines. Every
    ''' line is tagged with its three-letter type and action "A".
    ''' </summary>
    Public Sub WriteCSVFile()
        ' The writer is created before the Try. If DestFile cannot be opened, the exception leaves
        ' before any connection exists, and the Finally never runs with SR unset. A StreamWriter
        ' built from a path alone replaces any existing file.
        Dim SR As New System.IO.StreamWriter(DestFile)
        Dim RowData As String = ""
        Dim CellData As String = ""
        ' This starts as Nothing so the Finally can tell whether a reader was ever opened.
        Dim iReader As OleDbDataReader = Nothing
        Dim iCommand As OleDbCommand
        ' This starts as Nothing so the Finally can tell whether a connection was ever created.
        Dim iConnection As OleDbConnection = Nothing
        Dim n As Integer
        ' Captured once, so the header and every TDATE cell carry the same moment even if the
        ' export runs past midnight.
        Dim CurrDate As Date = DateTime.Now
        ' ExtractDate holds only the header's text form of CurrDate. TDATE cells build their own
        ' text from CurrDate.
        Dim ExtractDate As String

        ' There is no Catch. A missing column, an unparsable date or a failed query passes to the
        ' caller after the Finally closes everything, and the lines already written stay in the
        ' file.
        Try
        'Write Header Row
        ExtractDate = CurrDate
        ' The header is two quoted fields. Its timestamp comes from the implicit Date-to-String
        ' conversion, so it follows the current culture's format, unlike the fixed-format TDATE
        ' cells.
        SR.WriteLine("""" & "CEIDARS25" & """" & "," & """" & _
                     "HARP/CEIDARS 2.5 transaction file generated " & ExtractDate & """")


        'get facility data
        iConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        ' One command and one connection serve all thirteen tables. Each later block changes
        ' CommandText, reopens the same connection and reads with a new reader.
        iCommand = New OleDbCommand()
        iCommand.CommandText = "SELECT * FROM TempFACILITY"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        ' SELECT * has no ORDER BY, so the lines for a table follow whatever row order Jet
        ' returns.
        iReader = iCommand.ExecuteReader()

        ' Each row of the table gives one output line, whose cells come in FACArray order rather
        ' than the reader's own column order.
        While iReader.Read
            RowData = ""
            ' For a zero-length array UBound is -1, so the loop is skipped and a blank line is
            ' written for each row.
            For n = 0 To UBound(FACArray)
                ' The four generated names are tested before any reader lookup, so they need not
                ' exist as columns in TempFACILITY.
                If FACArray(n).ToString = "TRANS_ID" Then
                    ' The four generated columns take their values from code, not from the table
                    ' row. TRANS_ID tells the receiving system which record type the line holds.
                    CellData = """" & "FAC" & """"
                ElseIf FACArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf FACArray(n).ToString = "OPERATOR" Then
                    ' Each OPERATOR cell in the file gets the same GlobalVariables.UserID value,
                    ' wrapped in quotes.
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf FACArray(n).ToString = "TDATE" Then
                    ' The date is turned into a string and parsed back under the same culture,
                    ' then written unquoted as eight digits: year, month, day.
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(FACArray(n)).ToString) Then
                        CellData = ""
                    Else
                        ' DBNull.ToString gives "", so a null column ends up as an empty cell,
                        ' quoted as "" when the column is text.
                        CellData = iReader.Item(FACArray(n)).ToString
                        ' FACU_D is rewritten as yyyyMMdd so it matches TDATE. An empty value
                        ' stays blank. Text that Convert.ToDateTime cannot parse in the current
                        ' culture throws and stops the export.
                        If FACArray(n).ToString = "FACU_D" Then
                            If CellData <> "" Then
                                CellData = Format(System.Convert.ToDateTime(CellData), "yyyyMMdd")
                            End If
                        End If
                    End If
                    ' Only text columns are wrapped in quotes. Numeric and date columns go out
                    ' bare, and date columns not reformatted here keep their culture-dependent
                    ' ToString form.
                    If iReader.GetFieldType(iReader.GetOrdinal(FACArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        ' Embedded quotes are doubled before the value is wrapped, so the text
                        ' ab"c is written as "ab""c". A null text column becomes "" because its
                        ' ToString is empty.
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                ' Every cell is prefixed with a comma, and the first comma is stripped below. For
                ' example, cells "FAC", "A" and 5 build ,"FAC","A",5, which becomes "FAC","A",5.
                RowData = RowData & "," & CellData
            Next
            ' The guard keeps an empty RowData away from Substring, which would throw when asked
            ' for length -1 from position 1.
            If RowData.StartsWith(",") Then
                ' Only the single leading comma is removed. For example, an empty numeric cell
                ' followed by 5 builds ,,5 and is written as ,5, so the empty first field is kept.
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            ' WriteLine ends each record with the writer's NewLine, which is CR LF on Windows.
            SR.WriteLine(RowData)
        End While
        ' The reader is closed before its connection, and then the connection is closed, so the
        ' same connection object can be opened again for the next table. The Finally repeats these
        ' closes only for the error path.
        iReader.Close()
        iConnection.Close()


        'get risk data
        iCommand.CommandText = "SELECT * FROM TempRSK"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            ' Unlike the FAC, STK, DEV, PRO and EMS blocks, the RSK block rewrites no column as
            ' yyyyMMdd.
            For n = 0 To UBound(RSKArray)
                If RSKArray(n).ToString = "TRANS_ID" Then
                    CellData = """" & "RSK" & """"
                ElseIf RSKArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf RSKArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf RSKArray(n).ToString = "TDATE" Then
                    ' All TDATE cells in the file come from the one CurrDate, so every record type
                    ' carries the same transaction date.
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(RSKArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(RSKArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(RSKArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get stacking data
        iCommand.CommandText = "SELECT * FROM TempSTACK"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        ' TempSTACK is read with the same SELECT * pattern. Its lines go out after all facility
        ' and risk lines.
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(STKArray)
                If STKArray(n).ToString = "TRANS_ID" Then
                    CellData = """" & "STK" & """"
                ElseIf STKArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf STKArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf STKArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(STKArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(STKArray(n)).ToString
                        If STKArray(n).ToString = "STKU_D" Then
                            If CellData <> "" Then
                                ' STKU_D follows the same rule as FACU_D. A blank value stays
                                ' blank, and text the current culture cannot parse throws.
                                CellData = Format(System.Convert.ToDateTime(CellData), "yyyyMMdd")
                            End If
                        End If
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(STKArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get device data
        iCommand.CommandText = "SELECT * FROM TempDEVICE"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(DEVArray)
                If DEVArray(n).ToString = "TRANS_ID" Then
                    CellData = """" & "DEV" & """"
                ElseIf DEVArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf DEVArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf DEVArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(DEVArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(DEVArray(n)).ToString
                        If DEVArray(n).ToString = "DEVU_D" Then
                            If CellData <> "" Then
                                ' DEVU_D is parsed and rewritten in the same way. A blank value is
                                ' left as an empty cell.
                                CellData = Format(System.Convert.ToDateTime(CellData), "yyyyMMdd")
                            End If
                        End If
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(DEVArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get process data
        iCommand.CommandText = "SELECT * FROM TempPROCESS"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        ' TempPROCESS holds what ExportAreawide copied from PROCESS. That is either every row, or
        ' only the FACID=0 and DEV=0 rows that match the chosen year, COABDIS or source filter.
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(PROArray)
                If PROArray(n).ToString = "TRANS_ID" Then
                    CellData = """" & "PRO" & """"
                ElseIf PROArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf PROArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf PROArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(PROArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(PROArray(n)).ToString
                        If PROArray(n).ToString = "PRUP" Then
                            If CellData <> "" Then
                                ' PRUP is the column parsed as a date in this block. A non-empty
                                ' value that Convert.ToDateTime cannot read throws and ends the
                                ' export part way through the file.
                                CellData = Format(System.Convert.ToDateTime(CellData), "yyyyMMdd")
                            End If
                        End If
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(PROArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get emission data
        iCommand.CommandText = "SELECT * FROM TempEMISSION"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        ' TempEMISSION was filled by ExportAreawide right after TempPROCESS, using the same
        ' filter. When CheckBox2 is checked, the source-filter option also adds CR_FLAG=0.
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(EMSArray)
                If EMSArray(n).ToString = "TRANS_ID" Then
                    CellData = """" & "EMS" & """"
                ElseIf EMSArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf EMSArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf EMSArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(EMSArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(EMSArray(n)).ToString
                        If EMSArray(n).ToString = "EMSUP" Then
                            If CellData <> "" Then
                                ' EMSUP is parsed and rewritten in the same way as the other
                                ' update-date columns, and a blank value stays blank.
                                CellData = Format(System.Convert.ToDateTime(CellData), "yyyyMMdd")
                            End If
                        End If
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(EMSArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get excess data
        iCommand.CommandText = "SELECT * FROM TempEXCESS"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(EXCESSArray)
                If EXCESSArray(n).ToString = "TRANS_ID" Then
                    ' The tag for TempEXCESS rows is EXC.
                    CellData = """" & "EXC" & """"
                ElseIf EXCESSArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf EXCESSArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf EXCESSArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(EXCESSArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(EXCESSArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(EXCESSArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get S_UP data
        iCommand.CommandText = "SELECT * FROM TempS_UP"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(SUPArray)
                If SUPArray(n).ToString = "TRANS_ID" Then
                    ' The tag for TempS_UP rows is SUP. The table name has an underscore, but the
                    ' tag does not.
                    CellData = """" & "SUP" & """"
                ElseIf SUPArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf SUPArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf SUPArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(SUPArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(SUPArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(SUPArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get bldg data
        iCommand.CommandText = "SELECT * FROM TempBLDG"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(BLDGArray)
                If BLDGArray(n).ToString = "TRANS_ID" Then
                    ' The tag for TempBLDG rows is BLD.
                    CellData = """" & "BLD" & """"
                ElseIf BLDGArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf BLDGArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf BLDGArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(BLDGArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(BLDGArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(BLDGArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get bldg point data
        iCommand.CommandText = "SELECT * FROM TempBLDGPNTS"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(BLDGPNTSArray)
                If BLDGPNTSArray(n).ToString = "TRANS_ID" Then
                    ' The tag for TempBLDGPNTS rows is BLP.
                    CellData = """" & "BLP" & """"
                ElseIf BLDGPNTSArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf BLDGPNTSArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf BLDGPNTSArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(BLDGPNTSArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(BLDGPNTSArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(BLDGPNTSArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get prop data
        iCommand.CommandText = "SELECT * FROM TempPROP"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(PROPArray)
                If PROPArray(n).ToString = "TRANS_ID" Then
                    ' The tag for TempPROP rows is PRT. The table name gives no direct hint of
                    ' this tag, so it must stay in step with the receiving format, not with the
                    ' table name.
                    CellData = """" & "PRT" & """"
                ElseIf PROPArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf PROPArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf PROPArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(PROPArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(PROPArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(PROPArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get prop point data
        iCommand.CommandText = "SELECT * FROM TempPROPPNTS"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(PROPPNTSArray)
                If PROPPNTSArray(n).ToString = "TRANS_ID" Then
                    ' The tag for TempPROPPNTS rows is PRP.
                    CellData = """" & "PRP" & """"
                ElseIf PROPPNTSArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf PROPPNTSArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf PROPPNTSArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(PROPPNTSArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(PROPPNTSArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(PROPPNTSArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        'get receptor data
        iCommand.CommandText = "SELECT * FROM TempRECEP"
        iCommand.Connection = iConnection
        iCommand.Connection.Open()
        ' Receptor lines come last in the file. ExportReceptors inserted list-based rows ordered
        ' by reclist.ordern, but this SELECT has no ORDER BY of its own.
        iReader = iCommand.ExecuteReader()

        While iReader.Read
            RowData = ""
            For n = 0 To UBound(RECEPArray)
                If RECEPArray(n).ToString = "TRANS_ID" Then
                    ' The tag for TempRECEP rows is RCP.
                    CellData = """" & "RCP" & """"
                ElseIf RECEPArray(n).ToString = "ACTION" Then
                    CellData = """" & "A" & """"
                ElseIf RECEPArray(n).ToString = "OPERATOR" Then
                    CellData = """" & GlobalVariables.UserID & """"
                ElseIf RECEPArray(n).ToString = "TDATE" Then
                    CellData = Format(System.Convert.ToDateTime(CurrDate.ToString), "yyyyMMdd")
                Else
                    If IsDBNull(iReader.Item(RECEPArray(n)).ToString) Then
                        CellData = ""
                    Else
                        CellData = iReader.Item(RECEPArray(n)).ToString
                    End If
                    If iReader.GetFieldType(iReader.GetOrdinal(RECEPArray(n))).ToString.ToUpper = "SYSTEM.STRING" Then
                        CellData = """" & CellData.Replace("""", """""") & """"
                    End If
                End If
                RowData = RowData & "," & CellData
            Next
            If RowData.StartsWith(",") Then
                RowData = RowData.Substring(1, RowData.Length - 1)
            End If
            SR.WriteLine(RowData)
        End While
        iReader.Close()
        iConnection.Close()

        Finally
            ' After a normal run, the reader and the connection are already closed here, and
            ' closing them a second time has no effect. After an error, these lines release
            ' whichever is still open.
            If iReader IsNot Nothing Then iReader.Close()
            If iConnection IsNot Nothing Then iConnection.Close()
            ' Closing flushes the writer's buffer. Until this line runs, the file on disk may be
            ' incomplete.
            SR.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the zero-based position of column fname in the table named "Temp" &amp; iTable, so
    ''' "STACK" reads TempSTACK. The name match is an ordinary string comparison. When no column
    ''' matches, the result is 0, the same value returned for the first column. A full SELECT is
    ''' opened only to read the column names.
    ''' </summary>
    Public Function GetFieldIndex(ByVal fname As String, ByVal iTable As String) As Integer
        ' n keeps the index of the first column whose name equals fname. It stays 0 when none
        ' does.
        Dim n As Integer
        Dim iReader As OleDbDataReader
        Dim iConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        ' Table names cannot be passed as ? parameters, so iTable is joined into the SQL text. A
        ' value with no matching Temp table makes ExecuteReader throw.
        Dim iCommand As New OleDbCommand With {
            .CommandText = "SELECT * FROM Temp" & iTable,
            .Connection = iConnection
        }
        ' 0 is also the result when fname is not found.
        n = 0
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()
        ' For example, with columns FACID, CO and AB, fname "AB" returns 2, while both "FACID" and
        ' "XYZ" return 0.
        For i As Integer = 0 To iReader.FieldCount - 1
            If fname = iReader.GetName(i).ToString Then
                n = i
                ' Exit For keeps the first match, so the lowest index wins if two names compare
                ' equal.
                Exit For
            End If
        Next
        iReader.Close()
        iConnection.Close()

        Return n
    End Function
    ''' <summary>
    ''' Empties the same thirteen Temp tables that WriteCSVFile reads, all on one open connection.
    ''' No transaction wraps the deletes, so a failure partway leaves the earlier tables already
    ''' empty and the later ones untouched.
    ''' </summary>
    Public Sub DeleteOldData()
        Dim iCommand As OleDbCommand
        Dim iConnection As OleDbConnection
        Dim sSQL As String

        ' One connection is opened once and serves all thirteen DELETE statements that follow.
        iConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        iCommand = New OleDbCommand() With {
            .Connection = iConnection
        }
        iCommand.Connection.Open()
        'delete old data from extract files
        sSQL = "DELETE * FROM TempFACILITY"
        ' Only CommandText changes between statements. The command carries no parameters, so no
        ' parameter list needs clearing.
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempRSK"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempSTACK"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempDEVICE"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempPROCESS"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempEMISSION"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempEXCESS"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempS_UP"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempBLDG"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempBLDGPNTS"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempPROP"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        sSQL = "DELETE * FROM TempPROPPNTS"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        ' TempRECEP is emptied last. This method has to run before ExportAreawide and
        ' ExportReceptors refill the tables. Otherwise rows from an earlier export remain, and
        ' WriteCSVFile writes them again.
        sSQL = "DELETE * FROM TempRECEP"
        iCommand.CommandText = sSQL
        iCommand.ExecuteNonQuery()
        ' The connection is closed only after all thirteen deletes have finished.
        iConnection.Close()

    End Sub
    ''' <summary>
    ''' Returns True when any combination of FACID, CO, AB and DIS occurs more than once in faclist.
    ''' Rows that share a FACID but differ in CO, AB or DIS fall into separate groups and are not
    ''' counted together. An empty faclist returns False.
    ''' </summary>
    Public Function CheckforMultiYearFacilities() As Boolean
        Dim iReader As OleDbDataReader
        Dim iConnection As OleDbConnection
        Dim bYes As Boolean = False

        iConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        ' Each output row is one FACID, CO, AB and DIS group with its row count. For example, two
        ' faclist rows with FACID 7, CO 1 and the same AB and DIS form one group with myCount 2.
        Dim iCommand As New OleDbCommand() With {
            .CommandText = "SELECT faclist.FACID, faclist.CO, faclist.AB, faclist.DIS, Count(faclist.FACID) AS myCount FROM faclist GROUP BY faclist.FACID, faclist.CO, faclist.AB, faclist.DIS",
            .Connection = iConnection
        }
        iCommand.Connection.Open()
        iReader = iCommand.ExecuteReader()
        While iReader.Read
            ' The count arrives as a string and is converted to a number for the comparison, so
            ' "2" becomes 2, which is greater than 1. The loop reads every group even after a
            ' match.
            If iReader.Item("myCount").ToString > 1 Then
                ' bYes only ever changes from False to True, so a single group with a count above
                ' 1 decides the result.
                bYes = True
            End If
        End While

        iReader.Close()
        iConnection.Close()

        ' The reader and the connection are both closed before the flag is returned.
        Return bYes

    End Function


End Class
