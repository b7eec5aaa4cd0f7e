' Stands in for the CEIDARS 2.5 transaction file validator (CEIDARSVTool.exe), an outside program
' that EID starts from Tools > Validate: it asks for a .tra file, opens a window naming it, and
' checks each record's field count against the CEIDARS 2.5 .tem record layouts in EID's AppFiles.
Public Module Validator

    ' Record type (TRANS_ID) -> layout file, as EID's export writes them.
    ReadOnly Layouts As New Dictionary(Of String, String) From {
        {"FAC", "fac.tem"}, {"RSK", "rsk.tem"}, {"STK", "stk.tem"}, {"DEV", "dev.tem"}, {"PRO", "pro.tem"},
        {"EMS", "ems.tem"}, {"EXC", "excess.tem"}, {"SUP", "sup.tem"}, {"BLD", "Bldg.tem"},
        {"BLP", "Bldgpnts.tem"}, {"PRT", "Prop.tem"}, {"PRP", "Proppnts.tem"}, {"RCP", "rec.tem"}}

    Sub Main()
        Application.EnableVisualStyles()
        Dim Dlg As New OpenFileDialog With {.Filter = "HARP CEIDARS 2.5 Transaction File (*.tra)|*.tra|All files (*.*)|*.*",
                                            .Title = "Validate a HARP CEIDARS 2.5 Transaction File"}
        If Dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim Win As New Form With {.Text = "CEIDARS 2.5 Transaction File Validator", .Size = New Size(640, 420)}
        Dim Report As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                        .Dock = DockStyle.Fill, .Text = String.Join(vbCrLf, Check(Dlg.FileName))}
        Win.Controls.Add(Report)
        Win.Controls.Add(New Label With {.Text = "File: " & Dlg.FileName, .Dock = DockStyle.Top, .Height = 24})
        Application.Run(Win)
    End Sub

    ' One line per record whose field count differs from its layout's, then a summary line.
    Function Check(ByVal TraFile As String) As List(Of String)
        Dim TemDir As String = Path.Combine(Application.StartupPath, "..", "..", "AppFiles", "Templates", "templates_version_1901", "CEIDARS25")
        Dim Result As New List(Of String)
        Dim Records As Integer = 0
        Using Parser As New FileIO.TextFieldParser(TraFile)
            Parser.SetDelimiters(",")
            Parser.HasFieldsEnclosedInQuotes = True
            Parser.ReadFields() ' header: "CEIDARS25","..."
            While Not Parser.EndOfData
                Dim LineNo As Long = Parser.LineNumber
                Dim Fields() As String = Parser.ReadFields()
                Records += 1
                If Not Layouts.ContainsKey(Fields(0)) Then
                    Result.Add("Line " & LineNo & ": unknown record type " & Fields(0))
                    Continue While
                End If
                ' A layout has one field name a line; blank lines are not fields.
                Dim Expected As Integer = File.ReadAllLines(Path.Combine(TemDir, Layouts(Fields(0)))).Count(Function(l) l.Trim() <> "")
                If Fields.Length <> Expected Then
                    Result.Add("Line " & LineNo & ": " & Fields(0) & " record has " & Fields.Length & " fields, its layout " & Layouts(Fields(0)) & " has " & Expected)
                End If
            End While
        End Using
        Result.Add(Records & " records checked, " & Result.Count & " with errors.")
        Return Result
    End Function
End Module
