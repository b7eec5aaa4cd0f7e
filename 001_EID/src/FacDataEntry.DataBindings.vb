' Handles the facility data-entry form's load and close events and refills its grids for one
' facility site from Access databases through Jet OLE DB. Each binding method opens a connection
' and builds a SELECT filtered by FACID, CO, AB, DIS and YEAR, which AddSiteParameters fills in.
' It then fills a class-level DataTable through an adapter, points a BindingSource at that table
' and sets it as a DataGridView's source. The site key values, adapters, tables and connections
' are class-level state shared across the form. Load runs the setup calls in a fixed order before
' selecting the first tree node, and closing offers a save before refreshing the facility
' explorer.
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    Private WithEvents C As Object
    ''' <summary>
    ''' Declared WithEvents so that handlers with Handles clauses can attach to each Binding's
    ''' events, such as Format and Parse.
    ''' </summary>
    Private WithEvents CoordsysType As Binding
    Private WithEvents DatumType As Binding
    Private WithEvents SpheroidType As Binding
    Private WithEvents CODESIGFormat As Binding
    Private WithEvents NO2DESIGFormat As Binding
    Private WithEvents OZDESIGFormat As Binding
    Private WithEvents PMDESIGFormat As Binding
    Private WithEvents SO2DESIGFormat As Binding
    Private WithEvents FAC_PHASEFormat As Binding
    Private WithEvents FEE_CATFormat As Binding
    Private WithEvents FAC_FORECASTFormat As Binding
    Private WithEvents PRIORITYFormat As Binding
    Private WithEvents INDUSTRYWIDEFormat As Binding
    Private WithEvents SMALL_COMMFormat As Binding
    Private WithEvents FAC_LOC_ONLYFormat As Binding
    Private WithEvents CERR_CODEFormat As Binding
    Private WithEvents FAC_UPDATEFormat As Binding
    Private WithEvents MAINTAINEDFormat As Binding
    Private WithEvents CHAPISFormat As Binding
    Private WithEvents SMALL_BUSFormat As Binding

    ''' <summary>
    ''' Pending panel edits are checked first, then a Yes/No/Cancel prompt appears only if records
    ''' changed. Yes saves and goes on to the refresh. No exits at once, skipping the explorer
    ''' refresh and tree reload. Cancel sets e.Cancel to keep the form open but still runs the
    ''' refresh below.
    ''' </summary>
    Private Sub FacDataEntry_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        fdeAddFormPanels.CheckSave()
        If CheckIfRecordsChanged() = True Then
            Dim myBox As MsgBoxResult
            myBox = MsgBox("Would you like to save your changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
            If myBox = MsgBoxResult.Yes Then
                SaveFACData()
            ElseIf myBox = MsgBoxResult.No Then
                Exit Sub
            Else
                e.Cancel = True
            End If
        End If

        ' Reruns the explorer's search when its box has text and otherwise reloads every record,
        ' so the list reflects what was just saved.
        If FFacilityExplorer.ToolStripTextBox1.Text <> "" Then
            FFacilityExplorer.SearchDatabase()
        Else
            FFacilityExplorer.GetAllRecords()
        End If
        LoadProjectTreeview()


    End Sub

    ''' <summary>
    ''' Publishes this instance through FDEFacDataEntry before loading data and the tree, then runs
    ''' each binding setup in order.
    ''' </summary>
    Private Sub DataEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FDEFacDataEntry = Me
        LoadData()
        LoadTreeview()
        FacIDDataBind()
        FacAddressDataBind()
        FacContactDataBind()
        FacAreaDesigDataBind()
        FacPriorityDataBind()
        FacFeeReportDataBind()
        FacAddInfoDataBind()
        FacLastUpdatedDataBind()
        AllowBlankNumbers()
        TreeView1.Select()
        ' Nodes(0) needs the tree to hold at least one node after LoadTreeview, or it throws
        ' ArgumentOutOfRangeException.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        ' Removes every tab and re-adds only TabPage3, so that page is the only one shown when the
        ' form opens.
        TabControl1.TabPages.Clear()
        TabControl1.TabPages.Add(TabPage3)


        ' Only the exact value "Y" checks the box; any other value, including an empty string,
        ' unchecks it.
        If fdeFWARN = "Y" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        ' CInt throws if CO cannot be converted to an integer.
        Call updateFACSUB(CInt(CO))
    End Sub

    ''' <summary>
    ''' Loads the Bound Lines datagridview with the information already entered for that facility (via lower dataetntry). 
    ''' Can only be deleted or edited in the database.
    ''' </summary>
    Public Sub BOUNDDataBind()
        ' A single connection serves two queries: PROP rows go to DataGridView7 and BLDG rows to
        ' DataGridView5.
        Dim sqlCmd As String = ""
        fdeConnectionBound = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnectionBound.Open()
        sqlCmd = "SELECT ID, Description FROM PROP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DaPROP = New OleDbDataAdapter(sqlCmd, fdeConnectionBound)
        AddSiteParameters(DaPROP.SelectCommand)
        ' Fill appends rows, so clearing first keeps repeated rebinds from duplicating rows in the
        ' shared table.
        DtPROP.Clear()
        DaPROP.Fill(DtPROP)
        SourcePROP.DataSource = DtPROP
        DataGridView7.DataSource = SourcePROP
        sqlCmd = "SELECT ID, Tier, Description FROM BLDG WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DaBLDG = New OleDbDataAdapter(sqlCmd, fdeConnectionBound)
        AddSiteParameters(DaBLDG.SelectCommand)
        DtBLDG.Clear()
        DaBLDG.Fill(DtBLDG)
        SourceBLDG.DataSource = DtBLDG
        DataGridView5.DataSource = SourceBLDG
        ' The filled DataTables stay in memory after the connection closes, so the grids keep
        ' their rows.
        fdeConnectionBound.Close()

    End Sub

    ''' <summary>
    ''' OLE DB matches "?" placeholders by position and ignores the names, so these values must be
    ''' added in the same order as the WHERE clause: FACID, CO, AB, DIS, YEAR. Each call appends
    ''' five parameters, so call it once per new command.
    ''' </summary>
    Private Sub AddSiteParameters(ByVal cmd As OleDbCommand)
        cmd.Parameters.AddWithValue("@FACID", FACID)
        cmd.Parameters.AddWithValue("@CO", CO)
        cmd.Parameters.AddWithValue("@AB", AB)
        cmd.Parameters.AddWithValue("@DIS", DIS)
        cmd.Parameters.AddWithValue("@YEAR", YEAR)
    End Sub

    Public Sub GetBLDGTable()
        If FACID <> "" Then
            fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            fdeConnection.Open()
            fdeConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the Emission DataGridView to update data
    ''' </summary>
    Public Sub EmsDataBind()
        ' The bracketed database path lets Jet join EMISSION with the POLLUTANT table of the
        ' utility database in one query. The equality join drops emission rows whose POL has no
        ' match in POLLUTANT.
        Dim sqlCmd As String = ""
        fdeConnectionEms = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnectionEms2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        fdeConnectionEms3 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UDDatabase & "")
        fdeConnectionEms.Open()
        fdeConnectionEms2.Open()
        fdeConnectionEms3.Open()
        ' EMSType picks the pollutant class and the tab title: "T" shows toxics, "C" criteria, and
        ' "U" any type other than those two. With any other value, sqlCmd stays empty and the
        ' title is unchanged.
        Select Case EMSType
            Case "T"
                sqlCmd = "SELECT a.pol as PollutantID, b.poln as Name, ems as AnnualEmissions, dev as DevID, proid as ProID, a.emsup_d as LastUpdated  FROM EMISSION as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b " &
                "WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=? AND a.POL=b.POL AND b.pol_type='T' " &
                    "ORDER BY a.pol"
                TabPage11.Text = "Emission Data (Toxics)"
            Case "C"
                sqlCmd = "SELECT a.pol as PollutantID, b.poln as Name, ems as AnnualEmissions, dev as DevID, proid as ProID, a.emsup_d as LastUpdated  FROM EMISSION as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b " &
                "WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=? AND a.POL=b.POL AND b.pol_type='C' " &
                    "ORDER BY a.pol"
                TabPage11.Text = "Emission Data (Criteria)"
            Case "U" 'pollutants that are neither toxic nor criteria
                sqlCmd = "SELECT a.pol as PollutantID, b.poln as Name, ems as AnnualEmissions, dev as DevID, proid as ProID, a.emsup_d as LastUpdated  FROM EMISSION as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=? AND a.POL=b.POL and (b.pol_type<>'C' AND b.pol_type<>'T') ORDER BY a.pol"
                TabPage11.Text = "Emission Data (Other)"
        End Select
        PopulateDeviceCombo()
        PopulateProcessCombo()
        ' The adapter runs on the main database connection even though the query also reads the
        ' utility database.
        DaEms = New OleDbDataAdapter(sqlCmd, fdeConnectionEms)
        AddSiteParameters(DaEms.SelectCommand)
        DtEms.Clear()
        DaEms.Fill(DtEms)
        SourceEms.DataSource = DtEms
        fdeConnectionEms.Close()
        fdeConnectionEms2.Close()
        fdeConnectionEms3.Close()
        DataGridView4.DataSource = SourceEms
        ' RowCount counts grid rows, which includes the blank new-row line when the grid allows
        ' adding rows. For example, three pollutants would then show "Pollutant Count: 4".
        ToolStripStatusLabel4.Text = "Pollutant Count: " & DataGridView4.RowCount
    End Sub

    ''' <summary>
    ''' Rebinds the Process DataGridView to update data
    ''' </summary>
    Public Sub ProcessDataBind()
        ' The query has no ORDER BY, so processes appear in whatever order the database returns
        ' them.
        Dim sqlCmd As String = ""
        fdeConnectionPROCESS = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnectionPROCESS.Open()
        sqlCmd = "SELECT DEV as DeviceID, PROID as ProcessID, PRDESC as ProcessDescription, PRUP_D as Last_Updated " &
                 "FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DaPROCESS = New OleDbDataAdapter(sqlCmd, fdeConnectionPROCESS)
        AddSiteParameters(DaPROCESS.SelectCommand)
        DtPROCESS.Clear()
        DaPROCESS.Fill(DtPROCESS)
        SourcePROCESS.DataSource = DtPROCESS
        fdeConnectionPROCESS.Close()
        DataGridView3.DataSource = SourcePROCESS
    End Sub

    ''' <summary>
    ''' Rebinds the Device DataGridView to update data
    ''' </summary>
    Public Sub DeviceDataBind()
        ' Devices are sorted by DEV, so the grid lists them by device ID.
        Dim sqlCmd As String = ""
        fdeConnectionDEVICE = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnectionDEVICE.Open()
        sqlCmd = "SELECT DEV as DeviceID, devnm as Name, perid as PermitID, devu_d as LastUpdated FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? ORDER BY DEV"
        DaDEVICE = New OleDbDataAdapter(sqlCmd, fdeConnectionDEVICE)
        AddSiteParameters(DaDEVICE.SelectCommand)
        DtDEVICE.Clear()
        DaDEVICE.Fill(DtDEVICE)
        SourceDEVICE.DataSource = DtDEVICE
        fdeConnectionDEVICE.Close()
        DataGridView2.DataSource = SourceDEVICE

    End Sub

    ''' <summary>
    ''' Rebinds the Suppressions DataGridView to update data
    ''' </summary>
    Public Sub SupDataBind()
        ' S_UP rows are joined with POLLUTANT to show each pollutant's abbreviation. Rows whose
        ' POL has no entry in the utility table are left out.
        Dim sqlCmd As String = ""
        fdeConnectionSUP = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnectionSUP2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        fdeConnectionSUP.Open()
        fdeConnectionSUP2.Open()
        sqlCmd = "SELECT a.pol as Poll_ID, b.polabbrev as Pol_Name, a.s_upu as Last_Updated  FROM S_UP as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=? And a.POL=b.POL ORDER BY a.pol"
        DaSUP = New OleDbDataAdapter(sqlCmd, fdeConnectionSUP)
        AddSiteParameters(DaSUP.SelectCommand)
        DtSUP.Clear()
        DaSUP.Fill(DtSUP)
        SourceSUP.DataSource = DtSUP
        fdeConnectionSUP.Close()
        fdeConnectionSUP2.Close()
        ' The grid is bound after both connections close; it reads only from DtSUP through
        ' SourceSUP.
        DataGridView6.DataSource = SourceSUP
    End Sub

End Class
