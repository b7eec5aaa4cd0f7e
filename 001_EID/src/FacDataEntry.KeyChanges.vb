' Rewrites a facility's key columns across its database tables, and fills pick lists and tree
' captions for the facility the form currently shows. Every database method puts a new Jet OLE DB
' connection to GlobalVariables.CDatabase in the shared fdeConnection field, opens it, and closes
' it before returning, so no open connection is shared between calls. Reads filter on the form's
' FACID, CO, AB, DIS and YEAR values, except UpdateAllRecKeys, which takes the old key as
' arguments. Writes follow one pattern: fill a DataTable, change key columns in memory, let an
' OleDbCommandBuilder generate the UPDATE, and push the modified rows back. In UpdateAllRecKeys
' the form's facility row is changed and saved before the child tables are rewritten.
Imports System.Data.OleDb

Imports System.Runtime.InteropServices.Marshal

Imports ClosedXML.Excel

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Moves the EMISSION and EXCESS rows of one pollutant from an old device/process pair to a new
    ''' one, within the facility key the form currently holds. Rows are matched on FACID, CO, AB,
    ''' DIS and YEAR plus oldDEVID, oldPROID and POL. Only DEV and PROID are rewritten, and only
    ''' EMISSION rows get a new EMSUP_D time. If no row matches, Update has nothing to send and both
    ''' tables stay as they were.
    ''' </summary>
    Public Sub UpdateEmissionandChildRecKeys(ByVal oldDEVID As Integer, ByVal newDEVID As Integer, ByVal oldPROID As Integer,
     ByVal newPROID As Integer, ByVal POL As Integer)

        ' One timestamp is taken up front so every row changed by this call carries the same
        ' change time.
        Dim CurDateTime As Date = Date.Now

        Dim DTEMS As New DataTable
        Dim DTEMSExss As New DataTable

        Dim DTEMSAdapter As OleDbDataAdapter
        Dim DTEMSExssAdapter As OleDbDataAdapter

        Dim deleteCMDExss As OleDbCommandBuilder

        Dim i As Integer
        Dim aTest As String = ""

        ' A new connection object replaces whatever fdeConnection held; it is closed again at the
        ' end of the method.
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' The three integer keys are concatenated into the SQL text, while the string keys go
        ' through positional parameters. With oldDEVID 3, oldPROID 12 and POL 5, the tail reads
        ' "AND DEV=3 AND PROID=12 AND POL=5".
        aTest = "SELECT * FROM EMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=" & oldDEVID & " AND PROID=" & oldPROID & " AND POL=" & POL
        DTEMSAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        ' OLE DB binds "?" placeholders by position, not by the names given here, so these five
        ' calls must stay in the same order as FACID, CO, AB, DIS, YEAR in the SQL. A Nothing key
        ' is sent as an empty string rather than as a null parameter.
        DTEMSAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
        DTEMSAdapter.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
        DTEMSAdapter.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        DTEMSAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        DTEMSAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))


        DTEMS.Clear()
        DTEMSAdapter.Fill(DTEMS)

        i = 0
        ' Changes are made only in memory; each assignment marks the row Modified, and that state
        ' is what Update later looks for.
        For i = 0 To DTEMS.Rows.Count - 1
            DTEMS.Rows(i).Item("DEV") = newDEVID
            DTEMS.Rows(i).Item("PROID") = newPROID
            DTEMS.Rows(i).Item("EMSUP_D") = CurDateTime

        Next
        ' The builder derives the UPDATE from the SELECT's schema, so EMISSION must expose a
        ' primary key or unique column for GetUpdateCommand to succeed. Bracket quoting of
        ' generated column names keeps names such as YEAR, which clash with Jet keywords, usable.
        Dim updateCMDEMS As New OleDbCommandBuilder(DTEMSAdapter)
        updateCMDEMS.QuotePrefix = "["
        updateCMDEMS.QuoteSuffix = "]"
        DTEMSAdapter.UpdateCommand = updateCMDEMS.GetUpdateCommand
        ' The generated UPDATE compares the original column values in its WHERE clause, so a row
        ' changed in the database since Fill raises a DBConcurrencyException here.
        DTEMSAdapter.Update(DTEMS)
        DTEMS.AcceptChanges()

        'Now, update the companion EXCESS record.
        aTest = "SELECT * FROM EXCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=" & oldDEVID & " AND PROID=" & oldPROID & " AND POL=" & POL
        ' The same old device, process and pollutant filter is applied to EXCESS; its rows get the
        ' new DEV and PROID but no time stamp.
        DTEMSExssAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTEMSExssAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
        DTEMSExssAdapter.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
        DTEMSExssAdapter.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        DTEMSExssAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        DTEMSExssAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))


        DTEMSExss.Clear()
        DTEMSExssAdapter.Fill(DTEMSExss)

        i = 0
        For i = 0 To DTEMSExss.Rows.Count - 1
            DTEMSExss.Rows(i).Item("DEV") = newDEVID
            DTEMSExss.Rows(i).Item("PROID") = newPROID

        Next
        ' As with EMISSION, only the UPDATE command is taken from this builder.
        deleteCMDExss = New OleDbCommandBuilder(DTEMSExssAdapter)
        deleteCMDExss.QuotePrefix = "["
        deleteCMDExss.QuoteSuffix = "]"
        DTEMSExssAdapter.UpdateCommand = deleteCMDExss.GetUpdateCommand
        DTEMSExssAdapter.Update(DTEMSExss)
        DTEMSExss.AcceptChanges()

        fdeConnection.Close()
    End Sub
    ''' <summary>
    ''' Renames a facility from an old key (oFACID, oCO, oAB, oDIS, oYear as strings) to a new one
    ''' (dFACID, dCO, dAB, dDIS, dYEAR). This happens first in the form's current facility row, then
    ''' in S_UP, DEVICE, STACK, PROCESS, EMISSION, BLDG, BLDGPNTS, PROP, PROPPNTS and EXCESS, in
    ''' that order. When GEOID is True, a GeoID rebuilt from the new key is also written to the
    ''' facility row and to S_UP, STACK and EXCESS. Each table uses its own connection with no
    ''' enclosing transaction, so a failure part way leaves earlier tables already carrying the new
    ''' key.
    ''' </summary>
    Public Sub UpdateAllRecKeys(ByVal oFACID As String, ByVal oCO As String, ByVal oAB As String, ByVal oDIS As String, ByVal oYear As String,
                                     ByVal dFACID As Integer, ByVal dCO As Integer, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As Integer, ByVal GEOID As Boolean)
        Dim CurDateTime As Date = Date.Now
        Dim i As Integer

        Dim DTTempAdapter As OleDbDataAdapter
        Dim DTTempTable As DataTable
        Dim aTest As String

        Dim deleteCMDTemp As OleDbCommandBuilder
        Dim currentRow As DataRow

        'First update the FAC Record:
        Dim newGeoID As String
        Dim YrDIFF As Integer

        ' YrDIFF is how many characters the year text falls short of five. For dYEAR 2015 the text
        ' "2015" has 4 characters, giving 1, and the result of ADDZERO(1) is placed before it.
        YrDIFF = 5 - Len(dYEAR.ToString)
        ' The dash test and the text that gets padded both come from dYEAR.
        If InStr(dYEAR.ToString, "-") = 0 Then
            newGeoID = ADDZERO(YrDIFF) & dYEAR.ToString
        Else
            ' Because dYEAR is an Integer, a dash can only be its minus sign. For -15 the text
            ' "-15" gives YrDIFF 2, and ADDZERO(2)'s result is inserted right after the dash
            ' instead of before the whole text.
            newGeoID = Replace(dYEAR.ToString, "-", "-" & ADDZERO(YrDIFF))
        End If

        ' The GeoID is the padded year followed by the new CO, AB, DIS and FACID, joined with
        ' underscores. With dCO 7, dAB "SC", dDIS "NW" and dFACID 123, the tail is "_7_SC_NW_123".
        newGeoID = newGeoID & "_" & dCO.ToString & "_" & dAB & "_" & dDIS & "_" & dFACID.ToString

        Dim cpos As Integer
        ' The binding position is used directly as the row index into DtFAC, so the binding
        ' source's order must match the table's row order for the right row to change.
        cpos = SourceFAC.Position
        ' Ending the edit first commits any pending values from the bound controls before the key
        ' columns are overwritten by index below.
        SourceFAC.EndEdit()
        ' Columns are addressed by ordinal: 0 to 4 take the new CO, FACID, AB, DIS and YEAR, 6
        ' takes the GeoID when requested, and 85 takes the change time.
        DtFAC.Rows(cpos).Item(0) = dCO
        DtFAC.Rows(cpos).Item(1) = dFACID
        DtFAC.Rows(cpos).Item(2) = dAB
        DtFAC.Rows(cpos).Item(3) = dDIS
        DtFAC.Rows(cpos).Item(4) = dYEAR
        If GEOID = True Then DtFAC.Rows(cpos).Item(6) = newGeoID
        DtFAC.Rows(cpos).Item(85) = CurDateTime
        ' The facility row goes to SaveFACData before any child table is read, and the child
        ' selects below use the old key arguments rather than this row's values.
        SaveFACData()
        aTest = ""
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' Child rows are selected by the old key strings, and each row then receives the new typed
        ' values. The placeholders are positional, so the parameter order must match the SQL here
        ' too.
        aTest = "SELECT * FROM S_UP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        ' S_UP rows get the new key, the optional GeoID and the S_UPU time. An empty result just
        ' leaves Update with nothing to send.
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            If GEOID = True Then currentRow("GEOID") = newGeoID
            currentRow("S_UPU") = CurDateTime

            i = i + 1
        Next
        ' As for EMISSION in the method above, the UPDATE is generated from the selected table's
        ' key, and bracket quoting keeps column names like YEAR valid in the generated SQL.
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        ' A new DataTable is created before each further table because Fill into the previous one
        ' would merge that table's columns into the old schema.
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' DEVICE rows get the new key and a DEVU_D time, but never the GeoID.
        aTest = "SELECT * FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            i = i + 1
            currentRow("DEVU_D") = CurDateTime
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' STACK rows, like S_UP rows, take the GeoID when requested, with the time going to
        ' stku_d.
        aTest = "SELECT * FROM STACK WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            If GEOID = True Then currentRow("GEOID") = newGeoID
            currentRow("stku_d") = CurDateTime
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' PROCESS rows get the new key and a PRUP_D time, without the GeoID.
        aTest = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            currentRow("PRUP_D") = CurDateTime
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' EMISSION rows are matched here by the facility key alone, so every device, process and
        ' pollutant of the facility moves to the new key; the time goes to EMSUP_D.
        aTest = "SELECT * FROM EMISSION  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            currentRow("EMSUP_D") = CurDateTime
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' BLDG, and after it BLDGPNTS, PROP and PROPPNTS, have only their five key columns
        ' rewritten, with no time stamp and no GeoID.
        aTest = "SELECT * FROM BLDG  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT * FROM BLDGPNTS  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows

            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT * FROM PROP  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT * FROM PROPPNTS  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()
        DTTempTable = New DataTable

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        ' EXCESS is updated last; it takes the GeoID when requested but gets no time stamp.
        aTest = "SELECT * FROM EXCESS  WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        DTTempAdapter = New OleDbDataAdapter(aTest, fdeConnection)
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("FACID", If(oFACID, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("CO", If(oCO, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("AB", If(oAB, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("DIS", If(oDIS, ""))
        DTTempAdapter.SelectCommand.Parameters.AddWithValue("YEAR", If(oYear, ""))
        DTTempTable.Clear()
        DTTempAdapter.Fill(DTTempTable)

        i = 0
        For Each currentRow In DTTempTable.Rows
            currentRow("CO") = dCO
            currentRow("FACID") = dFACID
            currentRow("AB") = dAB
            currentRow("DIS") = dDIS
            currentRow("YEAR") = dYEAR
            If GEOID = True Then currentRow("GEOID") = newGeoID
            i = i + 1
        Next
        deleteCMDTemp = New OleDbCommandBuilder(DTTempAdapter)
        deleteCMDTemp.QuotePrefix = "["
        deleteCMDTemp.QuoteSuffix = "]"
        DTTempAdapter.UpdateCommand = deleteCMDTemp.GetUpdateCommand
        DTTempAdapter.Update(DTTempTable)
        DTTempTable.AcceptChanges()

        fdeConnection.Close()

    End Sub
    ''' <summary>
    ''' Replaces the combo's items with each distinct DEV of the facility the form currently holds,
    ''' added as text. GROUP BY on the single selected column yields one row per value. If no device
    ''' exists, the combo is left empty. No ORDER BY is given, so item order is whatever Jet
    ''' returns.
    ''' </summary>
    Public Function PopulateComboBoxDevice(ByRef combobox1 As ComboBox) As Boolean
        Dim DTInv As New DataTable
        Dim STK As String
        ' The items are cleared before the query runs, so a failure in Open or Fill still leaves
        ' the list empty.
        combobox1.Items.Clear()
        Dim currentRow As DataRow

        Dim aTest As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT DEV FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? GROUP BY DEV"

        Dim da As New OleDbDataAdapter(aTest, fdeConnection)
        da.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
        da.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
        da.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        da.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        da.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))

        DTInv.Clear()
        da.Fill(DTInv)

        If DTInv.Rows.Count <> 0 Then
            For Each currentRow In DTInv.Rows
                combobox1.Items.Add(currentRow("DEV").ToString)
            Next
        End If
        fdeConnection.Close()
    End Function
    ''' <summary>
    ''' Works like the device list, but lists the distinct PROID values of one device. The DEV
    ''' argument is bound as the sixth positional parameter, after YEAR, matching its place in the
    ''' SQL.
    ''' </summary>
    Public Function PopulateComboBoxProcess(ByRef combobox1 As ComboBox, ByVal DEV As String) As Boolean
        Dim DTInv As New DataTable
        Dim STK As String
        combobox1.Items.Clear()
        Dim currentRow As DataRow

        Dim aTest As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT PROID FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? GROUP BY PROID"

        Dim da As New OleDbDataAdapter(aTest, fdeConnection)
        da.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
        da.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
        da.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        da.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        da.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))
        da.SelectCommand.Parameters.AddWithValue("DEV", If(DEV, ""))

        DTInv.Clear()
        da.Fill(DTInv)

        If DTInv.Rows.Count <> 0 Then
            For Each currentRow In DTInv.Rows
                combobox1.Items.Add(currentRow("PROID").ToString)
            Next
        End If
        fdeConnection.Close()
    End Function
    ''' <summary>
    ''' Lists every distinct PROID across all devices of the current facility, with no DEV filter.
    ''' </summary>
    Public Function PopulateComboBoxProcessAll(ByRef combobox1 As ComboBox) As Boolean
        Dim DTInv As New DataTable
        Dim STK As String
        combobox1.Items.Clear()
        Dim currentRow As DataRow

        Dim aTest As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT PROID FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? GROUP BY PROID"

        Dim da As New OleDbDataAdapter(aTest, fdeConnection)
        da.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
        da.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
        da.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        da.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        da.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))

        DTInv.Clear()
        da.Fill(DTInv)

        If DTInv.Rows.Count <> 0 Then
            For Each currentRow In DTInv.Rows
                combobox1.Items.Add(currentRow("PROID").ToString)
            Next
        End If
        fdeConnection.Close()
    End Function
    ''' <summary>
    ''' Lists the distinct STK values found on PROCESS rows of the current facility, one item per
    ''' value.
    ''' </summary>
    Public Function PopulateComboBoxProcessGroupBySTK(ByRef combobox1 As ComboBox) As Boolean
        Dim DTInv As New DataTable
        Dim STK As String
        combobox1.Items.Clear()
        Dim currentRow As DataRow

        Dim aTest As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT STK FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? GROUP BY STK"

        Dim da As New OleDbDataAdapter(aTest, fdeConnection)
        da.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
        da.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
        da.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        da.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        da.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))

        DTInv.Clear()
        da.Fill(DTInv)

        If DTInv.Rows.Count <> 0 Then
            For Each currentRow In DTInv.Rows
                combobox1.Items.Add(currentRow("STK").ToString)
            Next
        End If
        fdeConnection.Close()
    End Function
    ''' <summary>
    ''' Returns "DEV,PROID" from the first PROCESS row of the current facility whose STK equals the
    ''' argument, for example "4,2", or "0,0" when no row matches. There is no ORDER BY, so when
    ''' several rows share the STK, the database decides which one counts as first.
    ''' </summary>
    Public Function GetDEVPROID(ByVal STK As String) As String
        Dim DTInv As New DataTable
        Dim DEV As String
        Dim PROID As String
        Dim DEVPROID As String = ""
        Dim currentRow As DataRow

        Dim aTest As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        fdeConnection.Open()
        aTest = "SELECT DEV, PROID FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND STK=?"

        Dim da As New OleDbDataAdapter(aTest, fdeConnection)
        da.SelectCommand.Parameters.AddWithValue("FACID", If(FACID, ""))
        da.SelectCommand.Parameters.AddWithValue("CO", If(CO, ""))
        da.SelectCommand.Parameters.AddWithValue("AB", If(AB, ""))
        da.SelectCommand.Parameters.AddWithValue("DIS", If(DIS, ""))
        da.SelectCommand.Parameters.AddWithValue("YEAR", If(YEAR, ""))
        da.SelectCommand.Parameters.AddWithValue("STK", If(STK, ""))

        DTInv.Clear()
        da.Fill(DTInv)

        If DTInv.Rows.Count <> 0 Then
            For Each currentRow In DTInv.Rows
                DEV = currentRow("DEV").ToString
                PROID = currentRow("PROID").ToString
                DEVPROID = DEV & "," & PROID
                ' Exit For stops after the first row, so any later matches are ignored.
                Exit For
            Next
            ' The connection is closed on both return paths.
            fdeConnection.Close()
            Return DEVPROID
        End If
        fdeConnection.Close()
        Return "0,0"
    End Function

    ''' <summary>
    ''' Opens fdeChangeKeyFieldsAll modally; this handler refreshes nothing on the form after the
    ''' dialog closes.
    ''' </summary>
    Private Sub ChangeFacilityKeyFieldsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeFacilityKeyFieldsToolStripMenuItem.Click
        Dim ChangeForm As New fdeChangeKeyFieldsAll
        ChangeForm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Cancels the binding source's pending edit, then rolls every row of DtFAC back to its state
    ''' at the last AcceptChanges. This removes added rows and restores deleted or modified ones.
    ''' </summary>
    Private Sub UndoAllToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SourceFAC.CancelEdit()
        DtFAC.RejectChanges()

    End Sub


    ''' <summary>
    ''' ShowDialog blocks until GotoList closes, so UpdateBind runs only after the user has finished
    ''' there.
    ''' </summary>
    Private Sub GoToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoToToolStripMenuItem.Click
        Dim frm = New GotoList
        frm.ShowDialog()
        UpdateBind()
    End Sub

    ''' <summary>
    ''' Refreshes the captions of fixed tree nodes with the text from the count functions for the
    ''' current facility key, then calls UPDATEStatusbar. The local TreeNode objects only carry text
    ''' between the two steps and are never added to the tree.
    ''' </summary>
    Public Sub UpdateTreeView1()
        Dim TNODERELEASE As New TreeNode
        Dim TNODEDEV As New TreeNode
        Dim TNODEPR As New TreeNode
        Dim TNODESUP As New TreeNode
        Dim TNODETOXS As New TreeNode
        Dim TNODECRITT As New TreeNode
        Dim TNODEUSERD As New TreeNode
        Dim TNODEREL As New TreeNode
        Dim TNODEBLDG As New TreeNode

        TNODERELEASE.Text = GetNumberReleasesFromDatabase(FACID, CO, AB, DIS, YEAR)
        TNODEDEV.Text = GetNumberDeviceFromDatabase(FACID, CO, AB, DIS, YEAR)
        TNODEPR.Text = GetNumberProcessFromDatabase(FACID, CO, AB, DIS, YEAR)
        TNODESUP.Text = GetNumberSupFromDatabase(FACID, CO, AB, DIS, YEAR)
        TNODETOXS.Text = GetNumberEmsToxicsFromDatabase(FACID, CO, AB, DIS, YEAR)
        TNODECRITT.Text = GetNumberEmsCriteriaFromDatabase(FACID, CO, AB, DIS, YEAR)
        TNODEUSERD.Text = GetNumberEmsUserDFromDatabase(FACID, CO, AB, DIS, YEAR)

        ' Nodes are reached by fixed index, so this depends on the tree keeping its layout:
        ' top-level nodes 4, 5 and 7, and three emission nodes under Nodes(5).Nodes(0).Nodes(0). A
        ' missing node raises ArgumentOutOfRangeException.
        TreeView1.Nodes(4).Text = TNODERELEASE.Text
        TreeView1.Nodes(5).Text = TNODEDEV.Text
        TreeView1.Nodes(5).Nodes(0).Text = TNODEPR.Text
        TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(0).Text = TNODETOXS.Text
        TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(1).Text = TNODECRITT.Text
        TreeView1.Nodes(5).Nodes(0).Nodes(0).Nodes(2).Text = TNODEUSERD.Text
        TreeView1.Nodes(7).Text = TNODESUP.Text
        UPDATEStatusbar()

    End Sub


End Class
