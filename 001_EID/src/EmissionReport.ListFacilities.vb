' Builds the emission-report facility listing and shows it in a DisplayForm grid. Button7_Click
' checks the selection and fills a DataTable from the query that BuildCheckFacSQL returns. When
' RadioButton21 is checked, it keeps only facilities that have rows for both chosen years. When
' RadioButton15 is checked, it then appends facility-list rows flagged 'N' (name differs from the
' database) or 'M' (no matching database row), all over one OleDb connection to
' GlobalVariables.CDatabase. TextBox2_Click clears the notes placeholder on the first click.
Imports System.Data.OleDb

Partial Public Class EmissionReport
    Inherits System.Windows.Forms.Form

#Region "About Emission Report"
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim Dform As New DisplayForm
        Dim RecSet As OleDb.OleDbDataReader = Nothing
        Dim oledbcmd As New OleDb.OleDbCommand
        Dim oledbcon As OleDb.OleDbConnection
        Dim TempDtTbl As New DataTable ' Create datatable object
        Dim YearDataTbl As New DataTable ' Create datatable object for two years data
        Dim da As New OleDbDataAdapter
        Dim sSQL As String = "" 'create field for SQL statement
        Dim bs As New BindingSource

        ' Both guards run before the connection is created, so returning early leaves nothing to
        ' close.
        If Not FacilitySelected() Then
            MsgBox("Please select facilities for the emission report.")
            Exit Sub
        End If
        ' Years are compared as displayed text, and the pairing below also matches column 5
        ' against this same text.
        If ComboBox5.Text = ComboBox6.Text Then
            MsgBox("You selected the same year for Year 1 and Year 2.  Please select different years.")
            Exit Sub
        End If

        ' Create OLDBConnection
        oledbcon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GlobalVariables.CDatabase)
        ' There is no Catch, so an error reaches the caller after Finally closes the reader and
        ' the connection.
        Try
        oledbcon.Open()
        oledbcmd.Connection = oledbcon

        sSQL = BuildCheckFacSQL()
        oledbcmd.CommandText = sSQL

        ' The adapter reuses oledbcmd. Its text and parameters are replaced later for the flag
        ' queries.
        da.SelectCommand = oledbcmd

        Dim i As Integer
        Dim YearRecCnt As Integer
        ' In two-year mode the raw rows go to YearDataTbl and TempDtTbl is rebuilt from them.
        ' Otherwise the query result is displayed unchanged.
        If RadioButton21.Checked Then
            da.Fill(YearDataTbl)
            YearRecCnt = YearDataTbl.Rows.Count
        Else
            da.Fill(TempDtTbl)
        End If

        Dim NewRow As DataRow
        If RadioButton21.Checked Then
            ' Clone copies the columns only, so TempDtTbl starts empty with the same schema and
            ' receives only paired rows.
            TempDtTbl = YearDataTbl.Clone()
            Dim TempRow As DataRow
            Dim CurFacid As String
            Dim CurCO As String
            Dim CurAB As String
            Dim CurDIS As String
            CurFacid = ""
            CurCO = ""
            CurAB = ""
            CurDIS = ""
            i = 0
            ' The walk compares neighbouring rows. A Year-1 row is paired only when the very next
            ' row has the same FACID, CO, AB and DIS (columns 0, 2, 3 and 4) and Year 2. Example
            ' with Year 1 = 2019, Year 2 = 2020 and rows A/2019, A/2020, B/2020: at i=0, HaveData1
            ' is set and the cursor moves to A/2020; HaveData2 is set, i becomes 2 and two rows
            ' are added. At i=2, B/2020 is not Year 1, so i becomes 3 and nothing is added.
            While i < YearRecCnt
                Dim HaveData1 As Boolean = False
                Dim HaveData2 As Boolean = False
                TempRow = YearDataTbl.Rows(i)
                CurFacid = TempRow.Item(0)
                CurCO = TempRow.Item(2)
                CurAB = TempRow.Item(3)
                CurDIS = TempRow.Item(4)
                ' Column 5 holds the year. On a Year-1 match the cursor advances and TempRow
                ' switches to the candidate partner row, guarded so the last row is not overrun.
                If TempRow.Item(5) = ComboBox5.Text Then
                    HaveData1 = True
                    i = i + 1
                    If i < YearRecCnt Then
                        TempRow = YearDataTbl.Rows(i)
                    End If
                Else
                    i = i + 1
                End If
                If HaveData1 And i < YearRecCnt Then
                    If TempRow.Item(0) = CurFacid And TempRow.Item(2) = CurCO And TempRow.Item(3) = CurAB And TempRow.Item(4) = CurDIS Then
                        If TempRow.Item(5) = ComboBox6.Text Then
                            HaveData2 = True
                            i = i + 1
                        End If
                    Else
                        If TempRow.Item(5) = ComboBox6.Text Then
                            i = i + 1
                        End If
                    End If
                End If
                ' Both rows of a pair take the name (column 1) and, in flag mode, column 6 from
                ' the Year-2 row. The year is written from the combo text.
                If HaveData1 And HaveData2 Then
                    NewRow = TempDtTbl.NewRow
                    NewRow.Item(0) = CurFacid
                    NewRow.Item(1) = TempRow.Item(1)
                    NewRow.Item(2) = CurCO
                    NewRow.Item(3) = CurAB
                    NewRow.Item(4) = CurDIS
                    NewRow.Item(5) = ComboBox5.Text
                    If RadioButton15.Checked Then
                        NewRow.Item(6) = TempRow.Item(6)
                    End If
                    TempDtTbl.Rows.Add(NewRow)
                    NewRow = TempDtTbl.NewRow
                    NewRow.Item(0) = CurFacid
                    NewRow.Item(1) = TempRow.Item(1)
                    NewRow.Item(2) = CurCO
                    NewRow.Item(3) = CurAB
                    NewRow.Item(4) = CurDIS
                    NewRow.Item(5) = ComboBox6.Text
                    If RadioButton15.Checked Then
                        NewRow.Item(6) = TempRow.Item(6)
                    End If
                    TempDtTbl.Rows.Add(NewRow)
                End If
            End While
            ' Only a message is shown here. With no rows, the dialog is skipped further down.
            If TempDtTbl.Rows.Count = 0 Then
                MsgBox("There are no facilities with both selected years.", , "Emission Report")
            End If
        End If

        Dim TempRecCnt As Integer

        'added from facility lists for other selected facility(s)
        If RadioButton15.Checked Then
            sSQL = ""
            ' Both flag queries join FACILITY and FACLIST on the same keys. They restrict to the
            ' two chosen years through two positional ? parameters, filled in order with Val of
            ' Year 1 and then Year 2. This first query returns list rows whose name differs from
            ' the database name for the same FACID, CO, AB, DIS and year, labelled 'N'.
            sSQL = "SELECT faclist.facid, faclist.fname, faclist.co, faclist.ab, faclist.dis, faclist.year, 'N' as Flag FROM FACILITY, FACLIST WHERE faclist.FACID <> 0 and "
            sSQL &= "facility.facid = faclist.facid and "
            sSQL &= "facility.fname <> faclist.fname and "
            sSQL &= "facility.co = faclist.co and "
            sSQL &= "facility.ab = faclist.ab and "
            sSQL &= "facility.dis = faclist.dis and "
            sSQL &= "facility.year = faclist.year"
            sSQL &= " AND facility.Year IN ("
            sSQL &= "?, ?"
            sSQL &= ")"
            oledbcmd.CommandText = sSQL
            ' The command object is reused, so its parameters are cleared first. OleDb binds ?
            ' placeholders strictly by position.
            oledbcmd.Parameters.Clear()
            oledbcmd.Parameters.AddWithValue("?", Val(ComboBox5.Text))
            oledbcmd.Parameters.AddWithValue("?", Val(ComboBox6.Text))
            oledbcmd.Connection = oledbcon
            RecSet = oledbcmd.ExecuteReader
            TempRecCnt = 0
            ' read through the datareader object and use the column name
            ' to return the column's value in a string
            While RecSet.Read
                ' Rows are added by position, which assumes TempDtTbl has at least seven columns
                ' matching FACID, FNAME, CO, AB, DIS, YEAR and the flag.
                NewRow = TempDtTbl.NewRow
                NewRow.Item(0) = RecSet.Item("FACID").ToString()
                NewRow.Item(1) = RecSet.Item("FNAME").ToString()
                NewRow.Item(2) = RecSet.Item("CO").ToString()
                NewRow.Item(3) = RecSet.Item("AB").ToString()
                NewRow.Item(4) = RecSet.Item("DIS").ToString()
                NewRow.Item(5) = RecSet.Item("YEAR").ToString()
                NewRow.Item(6) = RecSet.Item("FLAG").ToString()
                TempDtTbl.Rows.Add(NewRow)
                TempRecCnt = TempRecCnt + 1
            End While
            If TempRecCnt > 0 Then
                MsgBox("There are " & TempRecCnt & "record(s) in the selected facility list with different facility name(s) other than the facility name(s) in" & _
                       " the database. These records are marked as 'N' in the Flag column.", MsgBoxStyle.OkOnly, "Emission Report")
            End If
            ' The reader is closed before the next ExecuteReader runs on the same connection.
            RecSet.Close()
            ' close OleDbDatareader

            'add from facilitylists for not existing
            sSQL = ""
            ' NOT EXISTS finds list rows with no FACILITY row sharing FACID, CO, AB, DIS and year,
            ' labelled 'M'. Because of SELECT *, the reader is read by column name, not position.
            sSQL = "SELECT *, 'M' as Flag FROM FACLIST WHERE (FACID <> 0) and "
            sSQL &= "(NOT EXISTS (SELECT facility.facid, facility.co, facility.ab, facility.dis, facility.year FROM FACILITY WHERE faclist.FACID <> 0 and "
            sSQL &= "facility.facid = faclist.facid and "
            sSQL &= "facility.co = faclist.co and "
            sSQL &= "facility.ab = faclist.ab and "
            sSQL &= "facility.dis = faclist.dis and "
            sSQL &= "facility.year = faclist.year))"
            sSQL &= " AND Year IN ("
            sSQL &= "?, ?"
            sSQL &= ")"
            oledbcmd.CommandText = sSQL
            oledbcmd.Parameters.Clear()
            oledbcmd.Parameters.AddWithValue("?", Val(ComboBox5.Text))
            oledbcmd.Parameters.AddWithValue("?", Val(ComboBox6.Text))
            RecSet = oledbcmd.ExecuteReader
            TempRecCnt = 0
            ' read through the datareader object and use the column name
            ' to return the column's value in a string
            While RecSet.Read
                NewRow = TempDtTbl.NewRow
                NewRow.Item(0) = RecSet.Item("FACID").ToString()
                NewRow.Item(1) = RecSet.Item("FNAME").ToString()
                NewRow.Item(2) = RecSet.Item("CO").ToString()
                NewRow.Item(3) = RecSet.Item("AB").ToString()
                NewRow.Item(4) = RecSet.Item("DIS").ToString()
                NewRow.Item(5) = RecSet.Item("YEAR").ToString()
                NewRow.Item(6) = RecSet.Item("FLAG").ToString()
                TempDtTbl.Rows.Add(NewRow)
                TempRecCnt = TempRecCnt + 1
            End While
            If TempRecCnt > 0 Then
                MsgBox("There are " & TempRecCnt & "record(s) in the selected facility list that do not exist in the project database. These records are marked as" & _
                       " 'M' in the Flag column.", MsgBoxStyle.OkOnly, "Emission Report")
            End If
        End If

        ' The grid is bound before Finally closes the connection. The filled DataTable holds its
        ' rows independently of the connection.
        bs.DataSource = TempDtTbl
        Dform.DataGridView1.DataSource() = bs

        Finally
            ' RecSet stays Nothing when no flag query ran, hence the check.
            If RecSet IsNot Nothing Then RecSet.Close()
            oledbcon.Close()
        End Try
        ' The dialog opens only when there are rows, and the form is disposed either way.
        If TempDtTbl.Rows.Count <> 0 Then
            Dform.ShowDialog()
        End If
        Dform.Dispose()


    End Sub
#End Region


    Private Sub TextBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Click
        ' this will clear the text on the note page when clicked on
        If TextBox2.Text = "Report notes typed here will be saved to the report." Then
            TextBox2.Text = ""
            TextBox2.ForeColor = System.Drawing.Color.Black
        End If
    End Sub

End Class
