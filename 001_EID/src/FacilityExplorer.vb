' A form that lists facility records from a Jet database in a grid and acts on the selected rows.
' GetAllRecords and SearchDatabase build the grid's query from the flags in GlobalVariables, and
' the search adds a text match and a CEIDARSR test. Each rebinds the grid and stores its short and
' long query in fdeSQLstrSHORT and fdeSQLstr. Exports, deletes and the edit dialog read grid cells
' 0 to 5 by position: Facility ID, Facility Name, County, Air Basin, District and Year. Changing
' the short SELECT's column order changes what all of them write, delete or open.
Imports System.IO
Imports System.Math
Imports System.Data.OleDb

Public Class FacilityExplorer
    Dim lvi() As ListViewItem
    Dim COABDISFlag, COFlag, ABFlag, DISFlag As Boolean
    Dim Counter As Integer = 0

    Private Sub FacilityExplorer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This sub executes immediately upon loading the form
        ' This sub populates metadata associated with the facility record in the datagrid (The dataGridView

#Region "Populate Facility List"
        ' Registers this instance in GlobalForms before the first query runs. FilterStatus then
        ' sets the label from the same fFilterON flag that GetAllRecords has just read.
        GlobalForms.FFacilityExplorer = Me

        GetAllRecords()

        FilterStatus()
#End Region
    End Sub
    ''' <summary>
    ''' Builds two queries side by side. The short one feeds the grid with six aliased columns, and
    ''' the long one names the full FACILITY column list. Both get identical WHERE and ORDER BY
    ''' clauses, so they select the same rows. Filters apply only when fFilterON is "Y". Year is
    ''' added when fYearON is "Y". County, basin and district are tested only when fCOABDISON is
    ''' "Y", and each is added only when its own flag is "N". For example, with fCOON "N", fCO 19,
    ''' fABON "Y" and fDISON "Y", only " AND CO=19" is added.
    ''' </summary>
    Public Sub GetAllRecords()
        ' This sub populates metadata associated with the facility record in the datagrid (The dataGridView
        Dim cn As OleDbConnection = Nothing
        ' The connection is declared before Try and starts as Nothing, so the Finally block can
        ' close it if it exists, even when the constructor or Open throws.
        Try
            Dim StrSQL As String
            Dim StrSQLLong As String
            Dim dt As DataTable = New DataTable
            Dim da As OleDbDataAdapter
            Dim bs As BindingSource = New BindingSource()

            Dim CNstr As String

            ' CDatabase is used as the Data Source path of the Jet 4.0 OLE DB provider, so the
            ' process must be able to load that provider.
            CNstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase
            cn = New OleDbConnection(CNstr)
            cn.Open()

            If GlobalVariables.fFilterON = "Y" Then
                ' The IIF turns a null FNAME into an empty string. The Facility Name cell is then
                ' never DBNull, which SaveCSVFile depends on when it applies CStr to that cell.
                StrSQL = "SELECT FACID AS [Facility ID], IIF(FNAME IS NULL, '', FNAME) AS [Facility Name], CO AS County, AB AS [Air Basin], DIS AS District, Year FROM FACILITY WHERE FACID <> 0"
                StrSQLLong = "SELECT CO,FACID,AB,DIS,YEAR,FRS_ID,GEOID,FSIC,FNAICS,FZIP,FZIPEXT,FCC,AREAC,PHONE,NEMP,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,LOC_METH,UTMZONE,UE_NAD27,UN_NAD27,UE_NAD83,UN_NAD83,LAT_NAD83,LON_NAD83,X_TA83,Y_TA83,Xwork,Ywork,ARB_LOC_METH,FACD1,FACD2,CODESIG,NO2DESIG,OZDESIG,PMDESIG,SO2DESIG,PCONTACT,FNAME,FSTREET,FCITY,MNAME,MSTREET,MCITY,MSTATE,MZIP,MZIPEXT,MCONTACT,AQCR,FACSUBCO,FAC_PHASE,FEE_CAT,FAC_FORECAST,PRIORITY,INDUSTRYWIDE,SMALL_COMM,FAC_LOC_ONLY,CERR_CODE,FAC_UPDATE,MAINTAINED,CHAPIS,VINTAGE_EMS,SIC_FEEREG,EXEMPT,SMALL_BUS,VINTAGE_RISK,VINTAGE_PS,NUM_SCC,PROXIMITY,CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,TS,PriorityMultiplier,HRA_CAN,CHRONIC_HI,ACUTE_HI,FACU_D,Note_fac,ProximityMethod,FSTATE,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84,USERID,rpf50m,popdenfact,otherfact1n,otherfact1,otherfact2n,otherfact2,otherfact3n,otherfact3,annualophour,CAN_PRI_MULT,CHRONIC_PRI_MULT FROM FACILITY WHERE FACID <> 0"

                If GlobalVariables.fYearON = "Y" Then
                    StrSQL = StrSQL & " AND YEAR=" & GlobalVariables.fYear
                    StrSQLLong = StrSQLLong & " AND YEAR=" & GlobalVariables.fYear
                End If

                If GlobalVariables.fCOABDISON = "Y" Then
                    If GlobalVariables.fCOON = "N" Then
                        ' CO is appended without quotes, so fCO must hold text that Jet reads as a
                        ' number. AB and DIS below are quoted string literals.
                        StrSQL = StrSQL & " AND CO=" & GlobalVariables.fCO
                        StrSQLLong = StrSQLLong & " AND CO=" & GlobalVariables.fCO
                    End If

                    If GlobalVariables.fABON = "N" Then
                        ' Apostrophes in the basin value are doubled, so a value such as O'Neil
                        ' stays inside the literal as O''Neil.
                        StrSQL = StrSQL & " AND AB='" & Replace(GlobalVariables.fAB, "'", "''") & "'"
                        StrSQLLong = StrSQLLong & " AND AB='" & Replace(GlobalVariables.fAB, "'", "''") & "'"
                    End If

                    If GlobalVariables.fDISON = "N" Then
                        StrSQL = StrSQL & " AND DIS='" & Replace(GlobalVariables.fDIS, "'", "''") & "'"
                        StrSQLLong = StrSQLLong & " AND DIS='" & Replace(GlobalVariables.fDIS, "'", "''") & "'"
                    End If
                End If


            Else
                StrSQL = "SELECT FACID AS [Facility ID], IIF(FNAME IS NULL, '', FNAME) AS [Facility Name], CO AS County, AB AS [Air Basin], DIS AS District, Year FROM FACILITY WHERE FACID <> 0"
                StrSQLLong = "SELECT CO,FACID,AB,DIS,YEAR,FRS_ID,GEOID,FSIC,FNAICS,FZIP,FZIPEXT,FCC,AREAC,PHONE,NEMP,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,LOC_METH,UTMZONE,UE_NAD27,UN_NAD27,UE_NAD83,UN_NAD83,LAT_NAD83,LON_NAD83,X_TA83,Y_TA83,Xwork,Ywork,ARB_LOC_METH,FACD1,FACD2,CODESIG,NO2DESIG,OZDESIG,PMDESIG,SO2DESIG,PCONTACT,FNAME,FSTREET,FCITY,MNAME,MSTREET,MCITY,MSTATE,MZIP,MZIPEXT,MCONTACT,AQCR,FACSUBCO,FAC_PHASE,FEE_CAT,FAC_FORECAST,PRIORITY,INDUSTRYWIDE,SMALL_COMM,FAC_LOC_ONLY,CERR_CODE,FAC_UPDATE,MAINTAINED,CHAPIS,VINTAGE_EMS,SIC_FEEREG,EXEMPT,SMALL_BUS,VINTAGE_RISK,VINTAGE_PS,NUM_SCC,PROXIMITY,CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,TS,PriorityMultiplier,HRA_CAN,CHRONIC_HI,ACUTE_HI,FACU_D,Note_fac,ProximityMethod,FSTATE,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84,USERID,rpf50m,popdenfact,otherfact1n,otherfact1,otherfact2n,otherfact2,otherfact3n,otherfact3,annualophour,CAN_PRI_MULT,CHRONIC_PRI_MULT FROM FACILITY WHERE FACID<>0"
            End If
            ' ORDER BY is appended last because every optional WHERE term above must come before
            ' it. The grid rows and any later use of the long query are sorted by year, then
            ' facility ID.
            StrSQL = StrSQL & " ORDER BY YEAR, FACID"
            StrSQLLong = StrSQLLong & " ORDER BY YEAR, FACID"

            ' Fill runs on the connection that is already open and leaves it open. It is closed
            ' explicitly below and again in Finally, and a second Close on a closed connection
            ' does nothing.
            da = New OleDbDataAdapter(StrSQL, cn)
            da.Fill(dt)
            ' GetAllRecords and SearchDatabase both overwrite these two globals once the grid's
            ' query has run, so they always hold the query behind the grid currently shown.
            GlobalVariables.fdeSQLstrSHORT = StrSQL   ' save for new ADOtable
            GlobalVariables.fdeSQLstr = StrSQLLong    ' save for new ADOtable
            ' The DataTable is bound through a BindingSource. DeleteRecords depends on this: each
            ' grid row's DataBoundItem is then a DataRowView of this table.
            bs.DataSource = dt
            DataGridView1.DataSource = bs

            cn.Close()


            ' The count is taken after rebinding, so the status label shows the rows of the new
            ' result.
            ListItemsCount()


            DataGridView1.AutoResizeColumns()

        Catch ex As Exception
            ' When the query fails, the grid keeps whatever data source it had before, and the
            ' stored query strings are not updated. Finally still closes the connection.
            MsgBox(ex.Message, vbOKOnly + vbExclamation, "Error Loading Facilities")
            Return
        Finally
            If cn IsNot Nothing Then cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' KeyUp is raised after the key changes the text, so each query uses the text including
    ''' this keystroke. Every key, including arrows, runs a query.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox1.KeyUp

        SearchDatabase()

    End Sub

    ''' <summary>
    ''' Runs the same query shapes as GetAllRecords, with a substring match on facility ID or name
    ''' added to the base WHERE. When the filter is on, it also tests CEIDARSR, which GetAllRecords
    ''' does not do. An empty search box gives LIKE '%%', which matches every row with a non-null ID
    ''' or name, so it returns about what GetAllRecords would.
    ''' </summary>
    Public Sub SearchDatabase()
        ' This sub populates metadata associated with the facility record in the datagrid (The dataGridView
        Dim StrSQL As String
        Dim StrSQLLong As String
        Dim dt As DataTable = New DataTable
        Dim da As OleDbDataAdapter
        Dim bs As BindingSource = New BindingSource()
        ' Quotes in the typed text are doubled so an apostrophe cannot end the literal. Any % or _
        ' typed by the user still acts as a wildcard inside the LIKE pattern.
        Dim SearchText As String = Replace(ToolStripTextBox1.Text, "'", "''")

        Dim CNstr As String

        CNstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase
        Dim cn As OleDbConnection = New OleDbConnection(CNstr)
        cn.Open()

        Try

            If GlobalVariables.fFilterON = "Y" Then
                StrSQL = "SELECT FACID AS [Facility ID], IIF(FNAME IS NULL, '', FNAME) AS [Facility Name], CO AS County, AB AS [Air Basin], DIS AS District, Year FROM FACILITY WHERE FACID <> 0 AND (FACID LIKE '%" & SearchText & "%' OR FNAME LIKE '%" & SearchText & "%')"
                StrSQLLong = "SELECT CO,FACID,AB,DIS,YEAR,FRS_ID,GEOID,FSIC,FNAICS,FZIP,FZIPEXT,FCC,AREAC,PHONE,NEMP,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,LOC_METH,UTMZONE,UE_NAD27,UN_NAD27,UE_NAD83,UN_NAD83,LAT_NAD83,LON_NAD83,X_TA83,Y_TA83,Xwork,Ywork,ARB_LOC_METH,FACD1,FACD2,CODESIG,NO2DESIG,OZDESIG,PMDESIG,SO2DESIG,PCONTACT,FNAME,FSTREET,FCITY,MNAME,MSTREET,MCITY,MSTATE,MZIP,MZIPEXT,MCONTACT,AQCR,FACSUBCO,FAC_PHASE,FEE_CAT,FAC_FORECAST,PRIORITY,INDUSTRYWIDE,SMALL_COMM,FAC_LOC_ONLY,CERR_CODE,FAC_UPDATE,MAINTAINED,CHAPIS,VINTAGE_EMS,SIC_FEEREG,EXEMPT,SMALL_BUS,VINTAGE_RISK,VINTAGE_PS,NUM_SCC,PROXIMITY,CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,TS,PriorityMultiplier,HRA_CAN,CHRONIC_HI,ACUTE_HI,FACU_D,Note_fac,ProximityMethod,FSTATE,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84,USERID,rpf50m,popdenfact,otherfact1n,otherfact1,otherfact2n,otherfact2,otherfact3n,otherfact3,annualophour,CAN_PRI_MULT,CHRONIC_PRI_MULT FROM FACILITY WHERE FACID <> 0 AND (FACID LIKE '%" & SearchText & "%' OR FNAME LIKE '%" & SearchText & "%')"

                If GlobalVariables.fYearON = "Y" Then
                    StrSQL = StrSQL & " AND YEAR=" & GlobalVariables.fYear
                    StrSQLLong = StrSQLLong & " AND YEAR=" & GlobalVariables.fYear
                End If

                ' fCEIDARSOPT is appended unquoted, so it must be text that Jet reads as a number.
                If GlobalVariables.fCEIDARSON = "Y" Then
                    StrSQL = StrSQL & " AND CEIDARSR=" & GlobalVariables.fCEIDARSOPT
                    StrSQLLong = StrSQLLong & " AND CEIDARSR=" & GlobalVariables.fCEIDARSOPT
                End If

                If GlobalVariables.fCOABDISON = "Y" Then
                    If GlobalVariables.fCOON = "N" Then
                        StrSQL = StrSQL & " AND CO=" & GlobalVariables.fCO
                        StrSQLLong = StrSQLLong & " AND CO=" & GlobalVariables.fCO
                    End If

                    If GlobalVariables.fABON = "N" Then
                        StrSQL = StrSQL & " AND AB='" & Replace(GlobalVariables.fAB, "'", "''") & "'"
                        StrSQLLong = StrSQLLong & " AND AB='" & Replace(GlobalVariables.fAB, "'", "''") & "'"
                    End If

                    If GlobalVariables.fDISON = "N" Then
                        StrSQL = StrSQL & " AND DIS='" & Replace(GlobalVariables.fDIS, "'", "''") & "'"
                        StrSQLLong = StrSQLLong & " AND DIS='" & Replace(GlobalVariables.fDIS, "'", "''") & "'"
                    End If

                End If
            Else
                StrSQL = "SELECT FACID AS [Facility ID], IIF(FNAME IS NULL, '', FNAME) AS [Facility Name], CO AS County, AB AS [Air Basin], DIS AS District, Year FROM FACILITY WHERE FACID <> 0 AND (FACID LIKE '%" & SearchText & "%' OR FNAME LIKE '%" & SearchText & "%')"
                StrSQLLong = "SELECT CO,FACID,AB,DIS,YEAR,FRS_ID,GEOID,FSIC,FNAICS,FZIP,FZIPEXT,FCC,AREAC,PHONE,NEMP,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,LOC_METH,UTMZONE,UE_NAD27,UN_NAD27,UE_NAD83,UN_NAD83,LAT_NAD83,LON_NAD83,X_TA83,Y_TA83,Xwork,Ywork,ARB_LOC_METH,FACD1,FACD2,CODESIG,NO2DESIG,OZDESIG,PMDESIG,SO2DESIG,PCONTACT,FNAME,FSTREET,FCITY,MNAME,MSTREET,MCITY,MSTATE,MZIP,MZIPEXT,MCONTACT,AQCR,FACSUBCO,FAC_PHASE,FEE_CAT,FAC_FORECAST,PRIORITY,INDUSTRYWIDE,SMALL_COMM,FAC_LOC_ONLY,CERR_CODE,FAC_UPDATE,MAINTAINED,CHAPIS,VINTAGE_EMS,SIC_FEEREG,EXEMPT,SMALL_BUS,VINTAGE_RISK,VINTAGE_PS,NUM_SCC,PROXIMITY,CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,TS,PriorityMultiplier,HRA_CAN,CHRONIC_HI,ACUTE_HI,FACU_D,Note_fac,ProximityMethod,FSTATE,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84,USERID,rpf50m,popdenfact,otherfact1n,otherfact1,otherfact2n,otherfact2,otherfact3n,otherfact3,annualophour,CAN_PRI_MULT,CHRONIC_PRI_MULT FROM FACILITY WHERE FACID <> 0 AND (FACID LIKE '%" & SearchText & "%' OR FNAME LIKE '%" & SearchText & "%')"
            End If
            StrSQL = StrSQL & " ORDER BY YEAR, FACID"
            StrSQLLong = StrSQLLong & " ORDER BY YEAR, FACID"

            da = New OleDbDataAdapter(StrSQL, cn)
            da.Fill(dt)
            ' These overwrite the same globals that GetAllRecords sets. The order of the two
            ' assignments does not matter.
            GlobalVariables.fdeSQLstr = StrSQLLong
            GlobalVariables.fdeSQLstrSHORT = StrSQL
            bs.DataSource = dt
            DataGridView1.DataSource = bs


            cn.Close()

            ListItemsCount()

            DataGridView1.AutoResizeColumns()

            ListItemsCount()

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbExclamation, "Error Searching Facilities")
            Return
        Finally
            cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Counts the grid's rows at the moment of the call. It is called after each load, search and
    ''' delete, so the label keeps up with rows removed by DeleteRecords.
    ''' </summary>
    Public Sub ListItemsCount()
        StatusLabel.Text = "Number of Records: " & DataGridView1.Rows.Count
    End Sub

    ''' <summary>
    ''' Reflects only fFilterON. It runs on load; after the filter changes, the label is updated
    ''' only when this is called again.
    ''' </summary>
    Public Sub FilterStatus()
        If GlobalVariables.fFilterON = "Y" Then
            FilterS.Text = "Filter is ON"
        Else
            FilterS.Text = "Filter is OFF"
        End If
    End Sub

    ''' <summary>
    ''' Reloads with the current global filter and without the search text. The text stays in the
    ''' box but no longer affects the grid.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click

        GetAllRecords()

    End Sub

    ''' <summary>
    ''' Opens the filter form without blocking. The grid here is re-queried only when GetAllRecords
    ''' or SearchDatabase runs again.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click

        Dim fff As New FacilityFilter
        fff.Show()

    End Sub

    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        ' emission summary
        Dim eee As New EmissionSummary

        ' The summary form is built before this check but is shown only when at least one row is
        ' selected. Before showing it, WinSettings is given "FAC".
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("No records were selected.  Please select the records to display.", vbOKOnly + vbInformation, "No Records Selected")
            Exit Sub
        End If

        eee.WinSettings("FAC")
        eee.Show()
    End Sub

    ''' <summary>
    ''' Loops until a usable file name is chosen. If the name already exists in the project and the
    ''' user answers Yes, its open tab is closed and the file is rewritten. No project node is added
    ''' then, because the file is already in the project. Answering No asks for a name again. A name
    ''' not yet in the project leaves the loop; the file is written and added as a LIST node, and is
    ''' first copied into the project folder if it was saved elsewhere.
    ''' </summary>
    Private Sub CreateAUserDefinedListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateAUserDefinedListToolStripMenuItem.Click
        Dim SaveFileDialog As SaveFileDialog

        While True
            ' A new dialog is made on each pass. This way a cancel after an earlier "No" leaves
            ' FileName empty, instead of keeping the name rejected before.
            SaveFileDialog = New SaveFileDialog
            If DataGridView1.SelectedRows.Count = 0 Then
                MsgBox("No records were selected.  Please select the records you want to export.", vbOKOnly + vbInformation, "No Records Selected")
                Exit Sub
            End If

            SaveFileDialog.Filter = "HARP Facility List (*.fac)|*.fac"
            SaveFileDialog.DefaultExt = ".fac"
            SaveFileDialog.Title = "Save List"
            ' The dialog's own overwrite prompt is turned off because the project check below asks
            ' its own question.
            SaveFileDialog.OverwritePrompt = False
            SaveFileDialog.InitialDirectory = IO.Path.GetDirectoryName(GlobalVariables.ProjectPath)

            SaveFileDialog.ShowDialog()

            ' The ShowDialog result is not checked. A cancelled fresh dialog is detected by its
            ' empty FileName instead.
            If SaveFileDialog.FileName = "" Then Exit Sub

            If GlobalFunctions.ChkIfFileExistsInProject(SaveFileDialog.FileName) = True Then
                If MsgBox("The file " & SaveFileDialog.FileName & " already exists in the project.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes Then
                    ' The open tab for this file is closed before the file is rewritten.
                    TabPages.CloseOpenTab(SaveFileDialog.FileName)
                    SaveListFile(SaveFileDialog.FileName)

                    Exit Sub
                End If
            Else
                Exit While
            End If
        End While

        SaveListFile(SaveFileDialog.FileName)

        If GlobalFunctions.ChckIfFileSavedtoProjectDirectory(SaveFileDialog.FileName) = True Then
            Project.AddNodeSaveAs("LIST", SaveFileDialog.FileName, False)
        Else
            Project.FileCopyToProjectFolder(SaveFileDialog.FileName)
            Project.AddNodeSaveAs("LIST", SaveFileDialog.FileName, False)
        End If
    End Sub

    ''' <summary>
    ''' Writes three header lines: the word FACILITY, a note line and the field names. Then it
    ''' writes one pipe-separated line per selected row, built from grid cells 0 to 5 in that order.
    ''' SelectedRows is walked from its highest index down to 0. The StreamWriter creates or
    ''' replaces the file.
    ''' </summary>
    Public Sub SaveListFile(Filename As String)
        Dim x As Integer
        Dim sLine As String
        Dim Fsfile As StreamWriter

        Fsfile = New StreamWriter(Filename)
        Fsfile.WriteLine("FACILITY")
        Fsfile.WriteLine("note about this facility list")
        Fsfile.WriteLine("facid|fname|co|ab|dis|year")
        For x = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            sLine = DataGridView1.SelectedRows(x).Cells(0).Value & "|" & DataGridView1.SelectedRows(x).Cells(1).Value & "|" & DataGridView1.SelectedRows(x).Cells(2).Value & "|" & DataGridView1.SelectedRows(x).Cells(3).Value & "|" & DataGridView1.SelectedRows(x).Cells(4).Value & "|" & DataGridView1.SelectedRows(x).Cells(5).Value & ""
            Fsfile.WriteLine(sLine)
        Next

        Fsfile.Close()
        Fsfile = Nothing

    End Sub

    ''' <summary>
    ''' Follows the same name-choosing loop as the list export, but writes CSV and registers the
    ''' file as an OUTPUT node. This dialog keeps its default overwrite prompt.
    ''' </summary>
    Private Sub CreateACSVFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateACSVFileToolStripMenuItem.Click
        Dim SaveFileDialog As SaveFileDialog

        While True
            SaveFileDialog = New SaveFileDialog
            If DataGridView1.SelectedRows.Count = 0 Then
                MsgBox("No records were selected.  Please select the records you want to export.", vbOKOnly + vbInformation, "No Records Selected")
                Exit Sub
            End If

            SaveFileDialog.Filter = "Comma-Separated Values (*.csv)|*.csv"
            SaveFileDialog.DefaultExt = ".csv"
            SaveFileDialog.Title = "Save as CSV"
            SaveFileDialog.InitialDirectory = IO.Path.GetDirectoryName(GlobalVariables.ProjectPath)

            SaveFileDialog.ShowDialog()

            If SaveFileDialog.FileName = "" Then Exit Sub

            If GlobalFunctions.ChkIfFileExistsInProject(SaveFileDialog.FileName) = True Then
                If MsgBox("The file " & SaveFileDialog.FileName & " already exists in the project.  Do you want to replace the existing file?", MsgBoxStyle.YesNo, "Overwrite Warning") = MsgBoxResult.Yes Then
                    TabPages.CloseOpenTab(SaveFileDialog.FileName)
                    SaveCSVFile(SaveFileDialog.FileName)

                    Exit Sub
                End If
            Else
                Exit While
            End If
        End While

        SaveCSVFile(SaveFileDialog.FileName)

        If GlobalFunctions.ChckIfFileSavedtoProjectDirectory(SaveFileDialog.FileName) = True Then
            Project.AddNodeSaveAs("OUTPUT", SaveFileDialog.FileName, False)
        Else
            Project.FileCopyToProjectFolder(SaveFileDialog.FileName)
            Project.AddNodeSaveAs("OUTPUT", SaveFileDialog.FileName, False)
        End If
    End Sub

    ''' <summary>
    ''' Writes a header row, then one line per selected row, walking SelectedRows from its highest
    ''' index down to 0.
    ''' </summary>
    Public Sub SaveCSVFile(Filename As String)
        Dim x As Integer
        Dim sLine As String
        Dim Fsfile As StreamWriter

        Fsfile = New StreamWriter(Filename)
        Fsfile.WriteLine("FACID,FNAME,CO,AB,DIS,YEAR")
        For x = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            ' Facility ID, county and year are written bare. Air basin and district are wrapped in
            ' quotes. The name is quoted and has its quotes doubled, so a name He said "hi" is
            ' written as "He said ""hi""".
            sLine = DataGridView1.SelectedRows(x).Cells(0).Value & "," & Chr(34) & Replace(CStr(DataGridView1.SelectedRows(x).Cells(1).Value), Chr(34), Chr(34) & Chr(34)) & Chr(34) & "," & DataGridView1.SelectedRows(x).Cells(2).Value & "," & Chr(34) & DataGridView1.SelectedRows(x).Cells(3).Value & Chr(34) & "," & Chr(34) & DataGridView1.SelectedRows(x).Cells(4).Value & Chr(34) & "," & DataGridView1.SelectedRows(x).Cells(5).Value
            Fsfile.WriteLine(sLine)
        Next

        Fsfile.Close()
        Fsfile = Nothing
    End Sub
    ''' <summary>
    ''' Sets the shared progress form's bar and label, then repaints it at once. Deletion runs on
    ''' the UI thread with no message pumping, so without Refresh the window would not redraw until
    ''' the loop ends. CInt rounds inc. The result must lie between the bar's Minimum and Maximum,
    ''' or setting Value throws.
    ''' </summary>
    Public Sub ProgressUpdate(inc As Single, str As String)
        '   progress update used when generic progress bar is visible
        '               inc is the value
        '               str is the Message
        ' This sub updates the progress bar on the progress form 

        GlobalForms.GProgress.ProgressBar1.Value = CInt(inc)
        GlobalForms.GProgress.Label1.Text = str
        GlobalForms.GProgress.Refresh()

    End Sub
    ''' <summary>
    ''' For each selected row, deletes the matching rows from eleven tables and removes the row from
    ''' the grid. The match is on the five key values FACID, CO, AB, DIS and YEAR. The statements
    ''' run one by one with no transaction. If one throws, Finally closes the progress form and the
    ''' connection, and the exception leaves this method. Tables already cleared for that row stay
    ''' cleared. This method does not check the selection itself. With nothing selected, the prompt
    ''' reports 0 records and the loop runs zero times.
    ''' </summary>
    Public Sub DeleteRecords()
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '
        '   Delete selected records
        '
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Dim x As Integer
        Dim Myconn As OleDb.OleDbConnection
        Dim MyCommand As OleDb.OleDbCommand
        Dim sqlStr As String
        ' The local instance is the one shown and closed here. The title, range and values are set
        ' through GlobalForms.GProgress.
        Dim GProgress As New ProgressBar
        Dim cnt As Integer = 1, total As Integer

        total = DataGridView1.SelectedRows.Count
        If MsgBox("You are about to delete " & total & " records.  Are you sure you want to proceed?", MsgBoxStyle.YesNo, "Warning") <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' One connection and one command serve every delete. Only CommandText changes between
        ' statements.
        Myconn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        MyCommand = New OleDb.OleDbCommand
        MyCommand.Connection = Myconn

        MyCommand.Connection.Open()

        Try
        GProgress.Show()
        GlobalForms.GProgress.Text = "Deleting Status"
        ' Maximum is 110 because ProgressUpdate is called with 0 to 110 in steps of 10, one step
        ' per table.
        GlobalForms.GProgress.ProgressBar1.Maximum = 110
        GlobalForms.GProgress.ProgressBar1.Minimum = 0
        GlobalForms.GProgress.ProgressBar1.Value = 0
        GProgress.Refresh()
        ' Each pass removes its row from the grid, and removing a row changes the selection, so
        ' the selected rows are taken into a list first and each pass reads its row from there.
        Dim Selected As New List(Of DataGridViewRow)(DataGridView1.SelectedRows.Cast(Of DataGridViewRow))
        For x = Selected.Count - 1 To 0 Step -1

            ' The bar restarts at 0 for each row, while the label counts rows. With 3 rows
            ' selected, the label reads "Deleting 1 of 3 Records" while the bar climbs to 110,
            ' then "Deleting 2 of 3 Records".
            ProgressUpdate(0, "Deleting " & cnt & " of " & total & " Records")

            ' OleDb binds ? placeholders by position, not by name. These five values must
            ' therefore stay in the order FACID, CO, AB, DIS, YEAR, matching the WHERE clause.
            ' They are set once per row and reused by all eleven statements, which use that same
            ' order.
            MyCommand.Parameters.Clear()
            ' Cells 0, 2, 3, 4 and 5 are used; cell 1, the name, is not part of the key.
            MyCommand.Parameters.AddWithValue("@FACID", Selected(x).Cells(0).Value)
            MyCommand.Parameters.AddWithValue("@CO", Selected(x).Cells(2).Value)
            MyCommand.Parameters.AddWithValue("@AB", Selected(x).Cells(3).Value)
            MyCommand.Parameters.AddWithValue("@DIS", Selected(x).Cells(4).Value)
            MyCommand.Parameters.AddWithValue("@YEAR", Selected(x).Cells(5).Value)

            sqlStr = ""

            ' DELETE * FROM is the Jet SQL form of the delete statement.
            sqlStr = "DELETE * FROM FACILITY WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(10, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM STACK WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(20, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM DEVICE WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(30, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM PROCESS WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(40, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM EMISSION WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(50, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM EXCESS WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(60, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM S_UP WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(70, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM BLDG WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(80, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM BLDGPNTS WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(90, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM PROP WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()


            ProgressUpdate(100, "Deleting " & cnt & " of " & total & " Records")

            sqlStr = ""

            sqlStr = "DELETE * FROM PROPPNTS WHERE"
            sqlStr = sqlStr & " FACID=?"
            sqlStr = sqlStr & " AND CO=?"
            sqlStr = sqlStr & " AND AB=?"
            sqlStr = sqlStr & " AND DIS=?"
            sqlStr = sqlStr & " AND YEAR=?"

            MyCommand.CommandText = sqlStr
            MyCommand.ExecuteNonQuery()

            ProgressUpdate(110, "Deleting " & cnt & " of " & total & " Records")

            ' The deleted row leaves the grid here, so the grid stays in step without requerying
            ' the database. Its data item is deleted, which the grid follows: under Mono,
            ' Rows.Remove on a bound grid leaves the data as it is and the rows shift onto others.
            CType(Selected(x).DataBoundItem, DataRowView).Delete()
            cnt += 1

        Next

        Finally
            GProgress.Close()
            Myconn.Close()
        End Try

        ' The project tree is reloaded once, after all rows are processed.
        Project.LoadProjectTreeview()

        MsgBox("Finished", vbOKOnly + vbInformation, "Records Deleted")

    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        ' The selection check happens here, before DeleteRecords asks for confirmation.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("No records were selected.  Please select the records to delete.", vbOKOnly + vbInformation, "No Records Selected")
            Exit Sub
        End If

        DeleteRecords()
        ' The count is refreshed after DeleteRecords has removed the rows from the bound table.
        ListItemsCount()

    End Sub


    Private Sub DuplicateASingleFacilityRecordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicateASingleFacilityRecordToolStripMenuItem.Click
        Dim DF As New DuplicateFacility

        ' At least one row must be selected. Nothing from the grid is passed to the dialog here,
        ' and it opens modally.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("A record was not selected.  Please select a records to duplicate.", vbOKOnly + vbInformation, "No Record Selected")
            Exit Sub
        End If

        DF.ShowDialog()

    End Sub

    ''' <summary>
    ''' No selection is needed; the dialog opens modally.
    ''' </summary>
    Private Sub CopyFacilitiesFromOneYearToAnotherYearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyFacilitiesFromOneYearToAnotherYearToolStripMenuItem.Click
        Dim CYF As New CopyYearFacility
        CYF.ShowDialog()
    End Sub


    ''' <summary>
    ''' Runs the same search as typing in the search box.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        SearchDatabase()
    End Sub

    ''' <summary>
    ''' Opens the edit dialog on the row that holds the current cell, provided any row is selected.
    ''' Otherwise it uses the first row. The six values are passed in grid column order.
    ''' SetNewRecord(False) marks the dialog as editing an existing record. The grid is not
    ''' re-queried after the dialog closes.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim CaseEdit As New FacDataEntry
        Dim x As Integer

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("There are no facilities to edit.  Please click Add to create a new facility record.", vbOKOnly + vbInformation, "No records detected")
            Exit Sub
        End If

        ' CurrentRow can differ from the selected rows. When several rows are selected, only the
        ' current one is opened.
        x = DataGridView1.CurrentRow.Index
        If DataGridView1.SelectedRows.Count <> 0 Then
            CaseEdit.SetAlphaRecord2(DataGridView1(0, x).Value, DataGridView1(1, x).Value, DataGridView1(2, x).Value, DataGridView1(3, x).Value, DataGridView1(4, x).Value, DataGridView1(5, x).Value)
        Else
            CaseEdit.SetAlphaRecord2(DataGridView1(0, 0).Value, DataGridView1(1, 0).Value, DataGridView1(2, 0).Value, DataGridView1(3, 0).Value, DataGridView1(4, 0).Value, DataGridView1(5, 0).Value)
        End If

        CaseEdit.SetNewRecord(False)

        CaseEdit.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the entry dialog for a new record. Both setup calls happen before ShowDialog, and no
    ''' grid values are passed.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click

        Dim CaseEdit As New FacDataEntry

        CaseEdit.SetNewRecord(True)
        CaseEdit.NewRecordStarting(True)
        CaseEdit.ShowDialog()

    End Sub

    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click

        ' SelectAll also selects rows hidden by scrolling, so a following export or delete covers
        ' the whole current result.
        DataGridView1.SelectAll()

    End Sub

    ''' <summary>
    ''' Same steps as the Edit button, started by a double-click anywhere on the grid.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Dim CaseEdit As New FacDataEntry
        Dim x As Integer

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("There are no facilities to edit.  Please click Add to create a new facility record.", vbOKOnly + vbInformation, "No records detected")
            Exit Sub
        End If

        x = DataGridView1.CurrentRow.Index
        If DataGridView1.SelectedRows.Count <> 0 Then
            CaseEdit.SetAlphaRecord2(DataGridView1(0, x).Value, DataGridView1(1, x).Value, DataGridView1(2, x).Value, DataGridView1(3, x).Value, DataGridView1(4, x).Value, DataGridView1(5, x).Value)
        Else
            CaseEdit.SetAlphaRecord2(DataGridView1(0, 0).Value, DataGridView1(1, 0).Value, DataGridView1(2, 0).Value, DataGridView1(3, 0).Value, DataGridView1(4, 0).Value, DataGridView1(5, 0).Value)
        End If

        CaseEdit.SetNewRecord(False)

        CaseEdit.ShowDialog()

    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        ' Unlike the toolbar button, nothing checks the selection before DeleteRecords is called.
        ' It still asks for confirmation first.
        If e.KeyCode = Keys.Delete Then
            DeleteRecords()
            ListItemsCount()
        End If
    End Sub

    ''' <summary>
    ''' Opens the compiled help file from the application files folder at the topic on searching for
    ''' a record.
    ''' </summary>
    Private Sub ToolStripLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripLabel2.Click
        ' help document
        Help.ShowHelp(Me, GlobalFunctions.AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "searchingforarecord.htm")
    End Sub

End Class
