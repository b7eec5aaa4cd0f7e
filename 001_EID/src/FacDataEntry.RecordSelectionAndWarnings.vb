' Handles choosing which facility record the form shows and reports data-quality warnings for it.
' LoadData fills DtFAC from fdeSQLstr and binds the key text boxes to the shared SourceFAC. It
' then moves to the row whose FACID, CO, AB, DIS and YEAR match the form's key fields, and
' SetCRecord copies the shown values back into those fields. Moving through the GoTo menu or
' SetfromGoTo saves pending edits first, then moves SourceFAC and refreshes the fields and title.
' RecordWarnings runs a fixed series of null checks against the same five key values and lists
' each hit in ListView1. Change and validation handlers keep the SIC, NAICS, county, air basin and
' district name boxes in step with their code boxes.
Imports System.ComponentModel
Imports System.Data.OleDb

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on every change of the box. updateSIC only writes the name when the code has text, so
    ''' the blank case is handled here; without it, deleting the code would leave the old SIC name
    ''' on screen.
    ''' </summary>
    Private Sub txtFSIC_TextChanged(sender As Object, e As EventArgs) Handles txtFSIC.TextChanged
        If txtFSIC.Text = "" Then 'if the text field is blank
            txtSICName.Text = "" 'clear the name so a previous value is not accidentally saved to the record
        End If
        Call updateSIC()
    End Sub
    ''' <summary>
    ''' Same pattern as the SIC box: a blank code clears the name here, and a non-blank code is
    ''' looked up by updateNAICS.
    ''' </summary>
    Private Sub txtFNAICS_TextChanged(sender As Object, e As EventArgs) Handles txtFNAICS.TextChanged
        If txtFNAICS.Text = "" Then 'if the text field is blank
            txtNAICSName.Text = "" 'clear the name so a previous value is not accidentally saved to the record
        End If
        Call updateNAICS()
    End Sub
    ''' <summary>
    ''' Stops the user leaving the SIC box while it holds non-numeric text; a blank box is accepted
    ''' so the code can be removed. IsNumeric accepts any text VB can convert to a number, so "12.5"
    ''' passes as well as "2911".
    ''' </summary>
    Private Sub txtFSIC_Validating(sender As Object, e As CancelEventArgs) Handles txtFSIC.Validating
        If txtFSIC.Text = "" Then
            'do nothing if the field is blank
        ElseIf Not IsNumeric(txtFSIC.Text) Then 'if the entered value is not numeric
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            ' Selecting the whole entry lets the user overwrite it in one go after closing the
            ' message.
            txtFSIC.SelectionStart = 0 'highlight the field text
            txtFSIC.SelectionLength = txtFSIC.Text.Length
            ' Cancelling keeps focus in the box, so no other control can be reached until the
            ' value is fixed or erased.
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule as txtFSIC_Validating, applied to the NAICS box.
    ''' </summary>
    Private Sub txtFNAICS_Validating(sender As Object, e As CancelEventArgs) Handles txtFNAICS.Validating
        If txtFNAICS.Text = "" Then
            'do nothing if the field is blank
        ElseIf Not IsNumeric(txtFNAICS.Text) Then 'if the entered value is not numeric
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
            txtFNAICS.SelectionStart = 0 'highlight the field text
            txtFNAICS.SelectionLength = txtFNAICS.Text.Length
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub
    ''' <summary>
    ''' Builds the caption from the bound boxes rather than the key fields, so it shows what is on
    ''' screen; e.g. ID box "17" and name box "Plant A" give "Editing Facility - ID: 17 | Plant A |
    ''' Year: " followed by the year box text.
    ''' </summary>
    Public Sub LoadTitle()
        ToolStripLabel1.Text = "Editing Facility - ID: " & TextBox1.Text & " | " & TextBox2.Text & " | Year: " & TextBox6.Text
    End Sub
    ''' <summary>
    ''' Rebuilds ListView1 from scratch on each call. With CheckBox1 ticked it runs seventeen
    ''' queries, each picking out rows of the current facility key that have a required field null,
    ''' and adds one list row per hit. Tab page 1 then shows the total, e.g. 3 hits give "3
    ''' Warning(s)" and none gives "0 Warning(s)". Unticked, only the empty columns remain and the
    ''' tab reads "Warnings Off".
    ''' </summary>
    Public Sub RecordWarnings()
        If CheckBox1.Checked Then
            ' Columns are cleared along with items so repeated calls do not stack duplicate
            ' headers.
            ListView1.Items.Clear()
            ListView1.Columns.Clear()
            ListView1.CheckBoxes = False
            ListView1.View = View.Details
            ListView1.FullRowSelect = True
            ListView1.LabelEdit = False
            ListView1.MultiSelect = False
            ListView1.GridLines = True

            ' Widths are in pixels; each loop below fills these three columns with the item text
            ' and its two sub-items.
            ListView1.Columns.Add("Record ID", 75, HorizontalAlignment.Left)
            ListView1.Columns.Add("Record Type", 75, HorizontalAlignment.Left)
            ListView1.Columns.Add("Description", 100, HorizontalAlignment.Left)

            Dim obj As OleDbDataReader
            Dim cmd As OleDbCommand
            Dim sConnect As OleDbConnection
            ' Total of list rows added across all queries, and one record can add several: a
            ' facility missing both its street and its X coordinate adds one row from query 1 and
            ' one from query 2, giving 2.
            Dim iCounter As Integer = 0
            '' Nulls :  SIC, naics, x_usercoord, y_usercoord
            '' FACILITY: FSTREET, FCITY, FZIP
            '' stack : x_usercoord, y_usercoord, SRCTYP
            ''         emissions: EMFACT,  CNTLEFF
            'device : sect, twnshp, twnshpb, range, rangeb

            'excess : extype, exqtr, exyr
            sConnect = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            ' One command object serves every query below and only CommandText changes. OleDb
            ' matches ? markers by position and ignores the parameter names, so the order added
            ' next (FACID, CO, AB, DIS, YEAR) must match the order of the markers in each WHERE
            ' clause. If(x, "") sends an empty string when a key field is Nothing.
            cmd = New OleDbCommand

            'Key values are passed as positional parameters: FACID, CO, AB, DIS, YEAR
            cmd.Parameters.AddWithValue("@FACID", If(FACID, ""))
            cmd.Parameters.AddWithValue("@CO", If(CO, ""))
            cmd.Parameters.AddWithValue("@AB", If(AB, ""))
            cmd.Parameters.AddWithValue("@DIS", If(DIS, ""))
            cmd.Parameters.AddWithValue("@YEAR", If(YEAR, ""))

            ''1. Facility Address :
            cmd.CommandText = "SELECT FACILITY.YEAR, FACILITY.FACID, FACILITY.CO, FACILITY.AB, FACILITY.DIS, FACILITY.FSTREET, FACILITY.FCITY, FACILITY.FZIP" &
                              " FROM FACILITY WHERE FACILITY.FACID=? AND FACILITY.CO=? AND FACILITY.AB=? AND FACILITY.DIS=? AND FACILITY.YEAR=?" &
                              " AND ((((FACILITY.FSTREET) Is Null) OR ((FACILITY.FCITY) Is Null) OR ((FACILITY.FZIP) Is Null)))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' The connection is closed after every query, so it has to be opened again here; Open
            ' on a connection that is already open throws.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            ' Each returned row is one warning, and the first column shows the key that identifies
            ' it, here the facility ID.
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("FACID: " & obj("FACID").ToString))
                tempItem.SubItems.Add("FACILITY")
                tempItem.SubItems.Add("The facility's address is incomplete")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While
            ' Both calls close the same connection object; the second finds it already closed,
            ' which Close allows.
            cmd.Connection.Close()
            sConnect.Close()
            ''2. Facility Coordinates
            cmd.CommandText = "SELECT FACILITY.YEAR, FACILITY.FACID, FACILITY.CO, FACILITY.AB, FACILITY.DIS, FACILITY.X_USERCOORD, FACILITY.Y_USERCOORD" &
                          " FROM FACILITY WHERE FACILITY.FACID=? AND FACILITY.CO=? AND FACILITY.AB=? AND FACILITY.DIS=? AND FACILITY.YEAR=?" &
                              " AND ((((FACILITY.X_USERCOORD) Is Null) OR ((FACILITY.Y_USERCOORD) Is Null)))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("FACID: " & obj("FACID").ToString))
                tempItem.SubItems.Add("FACILITY")
                tempItem.SubItems.Add("The facility's coordinates are incomplete")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''3. Facility SIC is blank
            cmd.CommandText = "SELECT FACILITY.YEAR, FACILITY.FACID, FACILITY.CO, FACILITY.AB, FACILITY.DIS, FACILITY.X_USERCOORD, FACILITY.Y_USERCOORD" &
                          " FROM FACILITY WHERE FACILITY.FACID=? AND FACILITY.CO=? AND FACILITY.AB=? AND FACILITY.DIS=? AND FACILITY.YEAR=?" &
                              " AND ((((FACILITY.FSIC) Is Null) OR ((FACILITY.FSIC) Is Null)))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' The condition tests FSIC for null; the coordinate columns in the select list are not
            ' read, and only FACID is shown.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("FACID: " & obj("FACID").ToString))
                tempItem.SubItems.Add("FACILITY")
                tempItem.SubItems.Add("SIC is null")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()
            ''nulls coord, sic for fac

            ''4. Device Coordinates
            cmd.CommandText = "SELECT DEVICE.YEAR, DEVICE.FACID, DEVICE.CO, DEVICE.AB, DEVICE.DIS, DEVICE.DEV, DEVICE.SECT, DEVICE.TWNSHP, DEVICE.TWNSHPB, DEVICE.RANGE, DEVICE.RANGEB" &
                          " FROM DEVICE WHERE DEVICE.FACID=? AND DEVICE.CO=? AND DEVICE.AB=? AND DEVICE.DIS=? AND DEVICE.YEAR=?" &
                              " AND ((((DEVICE.SECT) Is Null)) OR (((DEVICE.TWNSHP) Is Null)) OR (((DEVICE.TWNSHPB) Is Null))" &
                              " OR (((DEVICE.RANGE) Is Null)) OR (((DEVICE.RANGEB) Is Null)))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' A device is flagged when any one of SECT, TWNSHP, TWNSHPB, RANGE or RANGEB is null;
            ' the list shows its DEV value.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString))
                tempItem.SubItems.Add("DEVICE")
                tempItem.SubItems.Add("The device's coordinates are incomplete")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()
            ''5. Process Rate
            cmd.CommandText = "SELECT PROCESS.YEAR, PROCESS.FACID, PROCESS.CO, PROCESS.AB, PROCESS.DIS, PROCESS.DEV, PROCESS.PROID, PROCESS.PR" &
                          " FROM PROCESS WHERE PROCESS.FACID=? AND PROCESS.CO=? AND PROCESS.AB=?" &
                          " AND PROCESS.DIS=? AND PROCESS.YEAR=? AND (((PROCESS.PR) Is Null))"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Flags each process of the facility whose PR is null. The first column joins device
            ' and process IDs, e.g. DEV 2 and PROID 5 give "DEV ID: 2 | PRO ID: 5".
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString))
                tempItem.SubItems.Add("PROCESS")
                tempItem.SubItems.Add("The process rate is blank")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''6. Monthly Percent Activity
            cmd.CommandText = "SELECT PROCESS.YEAR, PROCESS.FACID, PROCESS.CO, PROCESS.AB, PROCESS.DIS, PROCESS.DEV, PROCESS.PROID" &
                          " FROM PROCESS WHERE PROCESS.FACID=? AND PROCESS.CO=? AND PROCESS.AB=?" &
                          " AND PROCESS.DIS=? AND PROCESS.YEAR=?" &
                          " AND ((((PROCESS.JANT) Is Null) AND ((PROCESS.FEBT) Is Null) AND ((PROCESS.MART) Is Null) AND ((PROCESS.APRT) Is Null)" &
                          " AND ((PROCESS.MAYT) Is Null) AND ((PROCESS.JUNT) Is Null) AND ((PROCESS.JULT) Is Null) AND ((PROCESS.AUGT) Is Null)" &
                          " AND ((PROCESS.SEPT) Is Null) AND ((PROCESS.OCTT) Is Null) AND ((PROCESS.NOVT) Is Null) AND ((PROCESS.DECT) Is Null)))"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Unlike the other checks, the month columns are joined with AND, so a process is
            ' listed only when all twelve, JANT through DECT, are null; one filled month, such as
            ' JANT alone, keeps it off the list.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString))
                tempItem.SubItems.Add("PROCESS")
                tempItem.SubItems.Add("Monthly activity is blank")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''7. SCC is null
            cmd.CommandText = "SELECT PROCESS.YEAR, PROCESS.FACID, PROCESS.CO, PROCESS.AB, PROCESS.DIS, PROCESS.DEV, PROCESS.PROID" &
                          " FROM PROCESS WHERE PROCESS.FACID=? AND PROCESS.CO=? AND PROCESS.AB=?" &
                          " AND PROCESS.DIS=? AND PROCESS.YEAR=?" &
                          " AND (PROCESS.SCC Is Null)"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Flags processes whose SCC is null, using the same device and process ID text as the
            ' rate check.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString))
                tempItem.SubItems.Add("PROCESS")
                tempItem.SubItems.Add("SCC is null")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''8. SIC is null
            cmd.CommandText = "SELECT PROCESS.YEAR, PROCESS.FACID, PROCESS.CO, PROCESS.AB, PROCESS.DIS, PROCESS.DEV, PROCESS.PROID" &
                          " FROM PROCESS WHERE PROCESS.FACID=? AND PROCESS.CO=? AND PROCESS.AB=?" &
                          " AND PROCESS.DIS=? AND PROCESS.YEAR=?" &
                          " AND (PROCESS.SIC Is Null)"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Tests the SIC column of PROCESS, separate from the facility FSIC check in query 3.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString))
                tempItem.SubItems.Add("PROCESS")
                tempItem.SubItems.Add("SIC is null")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            '9. Process not associated with a release
            cmd.CommandText = "SELECT YEAR,FACID,CO,AB,DIS,DEV,PROID FROM PROCESS" &
                              " WHERE FACID=? AND CO=?" &
                              " AND AB=? AND DIS=? AND YEAR=?" &
                              " AND STK Is Null"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' A process with no STK value is reported as not tied to a release.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString))
                tempItem.SubItems.Add("PROCESS")
                tempItem.SubItems.Add("The process is not associated with a release")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While
            cmd.Connection.Close()
            sConnect.Close()

            ''10. Emission Factor
            cmd.CommandText = "SELECT EMISSION.YEAR, EMISSION.FACID, EMISSION.CO, EMISSION.AB, EMISSION.DIS, EMISSION.DEV, EMISSION.PROID, EMISSION.POL, EMISSION.EMFACT" &
                              " FROM EMISSION WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=?" &
                              " AND EMISSION.DIS=? AND EMISSION.YEAR=? AND (((EMISSION.EMFACT) Is Null))"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Emission rows carry a pollutant, so this check and the later emission and excess
            ' checks add the POL value to the ID text.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString & " | POL ID: " & obj("POL").ToString))
                tempItem.SubItems.Add("EMISSION")
                tempItem.SubItems.Add("The emission factor is blank")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()
            ''11
            cmd.CommandText = "SELECT EMISSION.YEAR, EMISSION.FACID, EMISSION.CO, EMISSION.AB, EMISSION.DIS, EMISSION.DEV, EMISSION.PROID, EMISSION.POL, EMISSION.CNTLEFF" &
                              " FROM EMISSION WHERE EMISSION.FACID=? AND EMISSION.CO=? AND EMISSION.AB=?" &
                              " AND EMISSION.DIS=? AND EMISSION.YEAR=? AND (((EMISSION.CNTLEFF) Is Null))"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Same shape as query 10, but it tests for a null CNTLEFF.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString & " | POL ID: " & obj("POL").ToString))
                tempItem.SubItems.Add("EMISSION")
                tempItem.SubItems.Add("The control efficiency is blank")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''12. emission annual emission is null or 0
            'This query takes the key values in the order YEAR, FACID, CO, AB, DIS
            cmd.Parameters.Clear()
            ' This WHERE clause lists YEAR first, so the parameters are rebuilt in that order.
            ' Keeping the FACID-first list would bind FACID to YEAR, CO to FACID and so on, and
            ' the query would match the wrong rows or none.
            cmd.Parameters.AddWithValue("@YEAR", If(YEAR, ""))
            cmd.Parameters.AddWithValue("@FACID", If(FACID, ""))
            cmd.Parameters.AddWithValue("@CO", If(CO, ""))
            cmd.Parameters.AddWithValue("@AB", If(AB, ""))
            cmd.Parameters.AddWithValue("@DIS", If(DIS, ""))
            cmd.CommandText = "SELECT EMISSION.YEAR, EMISSION.FACID, EMISSION.CO, EMISSION.AB, EMISSION.DIS, EMISSION.DEV, EMISSION.PROID," &
                              " EMISSION.POL, EMISSION.EMS" &
                              " FROM (EMISSION) WHERE (((EMISSION.YEAR)=?) AND ((EMISSION.FACID)=?) AND ((EMISSION.CO)=?)" &
                              " AND ((EMISSION.AB)=?) AND ((EMISSION.DIS)=?) AND ((((EMISSION.EMS) Is Null))" &
                              " OR (((EMISSION.EMS)=0))))"
            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            cmd.Connection.Open()
            ' An emission is listed when EMS is null or exactly 0; a value such as 0.5 is not
            ' flagged.
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString & " | POL ID: " & obj("POL").ToString))
                tempItem.SubItems.Add("EMISSION")
                tempItem.SubItems.Add("The annual emission is 0 or null")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While


            cmd.Connection.Close()
            sConnect.Close()

            'Restore the key values in the order FACID, CO, AB, DIS, YEAR
            cmd.Parameters.Clear()
            ' Back to the FACID-first order that queries 13 to 17 expect.
            cmd.Parameters.AddWithValue("@FACID", If(FACID, ""))
            cmd.Parameters.AddWithValue("@CO", If(CO, ""))
            cmd.Parameters.AddWithValue("@AB", If(AB, ""))
            cmd.Parameters.AddWithValue("@DIS", If(DIS, ""))
            cmd.Parameters.AddWithValue("@YEAR", If(YEAR, ""))

            ''13. Stack Coordinates
            cmd.CommandText = "SELECT STACK.YEAR, STACK.FACID, STACK.CO, STACK.AB, STACK.DIS, STACK.STK, STACK.X_USERCOORD, STACK.Y_USERCOORD" &
                          " FROM STACK WHERE STACK.FACID=? AND STACK.CO=? AND STACK.AB=?" &
                          " AND STACK.DIS=? AND STACK.YEAR=?" &
                          " AND ((((STACK.X_USERCOORD) Is Null)) OR (((STACK.Y_USERCOORD) Is Null)))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Stack rows are shown as releases, keyed by their STK value.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("STK ID: " & obj("STK").ToString))
                tempItem.SubItems.Add("RELEASE")
                tempItem.SubItems.Add("The release's coordinates are incomplete")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''14. Release SRCTYP
            cmd.CommandText = "SELECT STACK.YEAR, STACK.FACID, STACK.CO, STACK.AB, STACK.DIS, STACK.STK" &
                              " FROM STACK WHERE STACK.FACID=? AND STACK.CO=? AND STACK.AB=?" &
                              " AND STACK.DIS=? AND STACK.YEAR=?" &
                              " AND ((((STACK.SRCTYP) Is Null)) OR (((STACK.SRCTYP) Is Null)))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' SRCTYP appears on both sides of the OR, so the test is simply SRCTYP null.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("STK ID: " & obj("STK").ToString))
                tempItem.SubItems.Add("RELEASE")
                tempItem.SubItems.Add("The type of release is not specified")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''15. Excess Emissions EXTYPE is blank
            cmd.CommandText = "SELECT EXCESS.YEAR, EXCESS.FACID, EXCESS.CO, EXCESS.AB, EXCESS.DIS, EXCESS.DEV, EXCESS.PROID, EXCESS.POL" &
                              " FROM EXCESS WHERE EXCESS.FACID=? AND EXCESS.CO=? AND EXCESS.AB=?" & " AND EXCESS.DIS=? AND EXCESS.YEAR=?" &
                              " AND (((EXCESS.EXTYPE) Is Null))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            ' Queries 15 to 17 each test one EXCESS field, so an excess row missing EXTYPE, EXQTR
            ' and EXYR appears three times and adds 3 to the count.
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString & " | POL ID: " & obj("POL").ToString))
                tempItem.SubItems.Add("EXCESS")
                tempItem.SubItems.Add("Type of excess emission code is blank")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''16. Excess Emissions EXQTR is blank
            cmd.CommandText = "SELECT EXCESS.YEAR, EXCESS.FACID, EXCESS.CO, EXCESS.AB, EXCESS.DIS, EXCESS.DEV, EXCESS.PROID, EXCESS.POL" &
                              " FROM EXCESS WHERE EXCESS.FACID=? AND EXCESS.CO=? AND EXCESS.AB=?" & " AND EXCESS.DIS=? AND EXCESS.YEAR=?" &
                              " AND (((EXCESS.EXQTR) Is Null))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString & " | POL ID: " & obj("POL").ToString))
                tempItem.SubItems.Add("EXCESS")
                tempItem.SubItems.Add("Quarter of year of excess emissions is blank")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            ''17. Excess Emissions EXYR is blank
            cmd.CommandText = "SELECT EXCESS.YEAR, EXCESS.FACID, EXCESS.CO, EXCESS.AB, EXCESS.DIS, EXCESS.DEV, EXCESS.PROID, EXCESS.POL" &
                              " FROM EXCESS WHERE EXCESS.FACID=? AND EXCESS.CO=? AND EXCESS.AB=?" & " AND EXCESS.DIS=? AND EXCESS.YEAR=?" &
                              " AND (((EXCESS.EXYR) Is Null))"

            'Run the SQL Statement, then either Read or Execute Accordingly
            cmd.Connection = sConnect
            cmd.Connection.Open()
            obj = cmd.ExecuteReader
            While obj.Read
                Dim tempItem As ListViewItem = New ListViewItem(("DEV ID: " & obj("DEV").ToString & " | PRO ID: " & obj("PROID").ToString & " | POL ID: " & obj("POL").ToString))
                tempItem.SubItems.Add("EXCESS")
                tempItem.SubItems.Add("Calendar year of excess emissions is blank")
                ListView1.Items.Add(tempItem)
                iCounter = iCounter + 1
            End While

            cmd.Connection.Close()
            sConnect.Close()

            'Show Warning Count
            ''CHANGE for Warning Count
            FixedTabControl1.TabPages(1).Text = iCounter & " Warning(s)"
        Else
            ' With warnings switched off, the list is reset to the same empty three-column layout,
            ' so switching them back on starts from a known state.
            ListView1.Items.Clear()
            ListView1.Columns.Clear()
            ListView1.CheckBoxes = False
            ListView1.View = View.Details
            ListView1.FullRowSelect = True
            ListView1.LabelEdit = False
            ListView1.MultiSelect = False
            ListView1.GridLines = True

            ListView1.Columns.Add("Record ID", 75, HorizontalAlignment.Left)
            ListView1.Columns.Add("Record Type", 75, HorizontalAlignment.Left)
            ListView1.Columns.Add("Description", 100, HorizontalAlignment.Left)

            ''CHANGE for Warning Count
            FixedTabControl1.TabPages(1).Text = "Warnings Off"
        End If
    End Sub

    ''' <summary>
    ''' Stores the key of the record to show in the form's fields, which LoadData,
    ''' GetFacRecordPosition and RecordWarnings read, and then fills in the county, air basin and
    ''' district names. CInt throws if dCO is blank or not numeric.
    ''' </summary>
    Public Sub SetAlphaRecord(dFACID As String, dFNAME As String, dCO As String, dAB As String, dDIS As String, dYEAR As String)

        FACID = dFACID
        FNAME = dFNAME
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR

        ' updateFACSUB takes the county from this argument, but reads air basin and district from
        ' the txtAB and txtDIS boxes rather than from the values just stored.
        updateFACSUB(CInt(CO))

    End Sub

    ''' <summary>
    ''' Same as SetAlphaRecord but leaves the name boxes alone, so it does not need CO to be
    ''' numeric.
    ''' </summary>
    Public Sub SetAlphaRecord2(dFACID As String, dFNAME As String, dCO As String, dAB As String, dDIS As String, dYEAR As String)

        FACID = dFACID
        FNAME = dFNAME
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR

    End Sub
    ''' <summary>
    ''' Works the reverse way from SetAlphaRecord: it copies the values from the bound boxes into
    ''' the fields, so after any position change the fields describe the record on screen. TextBox11
    ''' is bound to FSIC, so SIC takes the facility SIC.
    ''' </summary>
    Public Sub SetCRecord()
        FACID = TextBox1.Text
        FNAME = TextBox2.Text
        CO = TextBox3.Text
        AB = TextBox4.Text
        DIS = TextBox5.Text
        YEAR = TextBox6.Text
        GEOID = TextBox10.Text
        SIC = TextBox11.Text
        LoadTitle()
    End Sub
    ''' <summary>
    ''' NewRecord decides in LoadData whether an existing row is located or AddNewRecord is called,
    ''' so it must be set before LoadData runs.
    ''' </summary>
    Public Sub SetNewRecord(Value As Boolean)
        NewRecord = Value
    End Sub
    Public Sub NewRecordStarting(Value As Boolean)
        NewRecordStart = Value
    End Sub

    'Load facilities for this primary key
    Public Sub LoadData()

        ' The connection lives in a form field and is open only while filling and positioning; it
        ' is closed before AddNewRecord runs.
        fdeConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        'Create new dataadapter and fill the subs datatable
        DaFAC = New OleDb.OleDbDataAdapter(fdeSQLstr, fdeConnection)
        ' DtFAC receives the rows returned by fdeSQLstr, which must be set before this call.
        DaFAC.Fill(DtFAC)

        ' SourceFAC is Shared and still holds the last window's position, which may lie past
        ' the end of this list.
        SourceFAC.Position = 0
        SourceFAC.DataSource = DtFAC

        'Debug datatable fields
        DebugFACColumns()

        'DATABINDING MUST COME AFTER DATABINDINGCOLLECTION FINISHES!!!!!!
        'Bind databound collection to your textboxes
        TextBox1.DataBindings.Clear()
        ' Every box is cleared before rebinding because adding a second Text binding to the same
        ' control property throws, so a repeated LoadData would fail without this.
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()

        ' Bound boxes follow SourceFAC.Position, and SetCRecord and LoadTitle read these boxes
        ' after every move.
        TextBox1.DataBindings.Add("Text", SourceFAC, "FACID")
        TextBox2.DataBindings.Add("Text", SourceFAC, "FNAME")
        TextBox3.DataBindings.Add("Text", SourceFAC, "CO")
        TextBox4.DataBindings.Add("Text", SourceFAC, "AB")
        TextBox5.DataBindings.Add("Text", SourceFAC, "DIS")
        TextBox6.DataBindings.Add("Text", SourceFAC, "YEAR")
        TextBox8.DataBindings.Add("Text", SourceFAC, "UE_WGS84")
        TextBox9.DataBindings.Add("Text", SourceFAC, "UN_WGS84")
        TextBox10.DataBindings.Add("Text", SourceFAC, "GEOID")
        TextBox11.DataBindings.Add("Text", SourceFAC, "FSIC")
        TextBox12.DataBindings.Add("Text", SourceFAC, "UTMZONE")

        'Find the record in the table that matches datagridview1 row #1
        If NewRecord = False Then
            ' Uses the key fields set beforehand, e.g. by SetAlphaRecord; if no row matches, the
            ' position stays at 0 from the reset above.
            Call GetFacRecordPosition()
        End If

        fdeConnection.Close()

        If NewRecord = True Then
            ' For a new record the existing rows are not searched, and AddNewRecord takes over
            ' after the connection is closed.
            Call AddNewRecord()
        End If

        ' Runs last so the key fields and title reflect whichever row is current after positioning
        ' or adding.
        Call SetCRecord()

    End Sub

    ''' <summary>
    ''' Walks the bound rows in order and moves to each row whose five key values equal the fields,
    ''' so with duplicates the last match wins. The comparisons are late-bound Object-to-String
    ''' equality, so a column holding the number 17 matches the text "17".
    ''' </summary>
    Private Sub GetFacRecordPosition()
        'Find the record in the table that matches datagridview1 row #1
        For i = 0 To SourceFAC.Count - 1
            Dim row As DataRowView = CType(SourceFAC.Item(i), DataRowView)
            'Check for Matching Baco Records (if > 1 then find exact record number)
            If row.Item("FACID") = FACID And row.Item("CO") = CO And row.Item("AB") = AB And row.Item("DIS") = DIS And row.Item("YEAR") = YEAR Then
                SourceFAC.Position = i
            End If
        Next i
    End Sub

    'Used to change the current ROW INDEX for the datasource (datatable)
    Public Sub SetfromGoTo(i As Integer)

        'Verify sub changes are saved
        Call fdeAddFormPanels.CheckSave()
        ' Pending subform edits are checked and the facility row is saved before the position
        ' moves, so the changes are written for the record they were made on.
        Call SaveFACData()
        ' The target row is found from the current key fields, which must already hold the new
        ' key.
        Call GetFacRecordPosition()
        Call SetCRecord()
        Call LoadTitle()
        Call UpdateTreeView1()

    End Sub

    ''' <summary>
    ''' Builds a comma-separated, upper-cased list of DtFAC's column names, such as "FACID,FNAME,";
    ''' the string stays in a local variable.
    ''' </summary>
    Public Sub DebugFACColumns()
        Dim NextColumn As String = ""
        For i = 0 To DtFAC.Columns.Count - 1 'loop through columns
            NextColumn = NextColumn + DtFAC.Columns(i).ColumnName.ToUpper + ","
        Next
    End Sub

    ''' <summary>
    ''' Fills the fifth top-level menu (index 4) with one entry for each row that is not deleted,
    ''' numbered from 1. The bound view also leaves out deleted rows, and mnuLink_Click turns that
    ''' number back into a SourceFAC position.
    ''' </summary>
    Public Sub UpdateGoTo()

        Dim sRow As String
        Dim iCount As Integer
        iCount = 1

        DirectCast(MenuStrip1.Items(4), ToolStripMenuItem).DropDownItems.Clear()

        For Each NextRow As DataRow In DtFAC.Rows 'loop through rows
            If Not NextRow.RowState = DataRowState.Deleted Then

                'Run process: 1. Facility, Subfacility, Year
                sRow = iCount.ToString & ".  " & NextRow.Item(1).ToString & "|" & NextRow.Item(41).ToString & "|" & NextRow.Item(0).ToString & "|" & NextRow.Item(2).ToString & "|" & NextRow.Item(3).ToString & "|" & NextRow.Item(4).ToString
                ' Every entry shares mnuLink_Click, which works out its target from the entry
                ' text.
                DirectCast(MenuStrip1.Items(4), ToolStripMenuItem).DropDownItems.Add(sRow, Nothing, New System.EventHandler(AddressOf mnuLink_Click))
                iCount = iCount + 1

            End If
        Next

    End Sub
    ''' <summary>
    ''' Moves to the record picked from the GoTo menu. The number before the first ".  " becomes
    ''' iLine; e.g. "3.  ..." gives iPos 1, iLine 3 and Position 2.
    ''' </summary>
    Public Sub mnuLink_Click(sender As System.Object, e As System.EventArgs)

        Dim iItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim msg As String = iItem.Text
        Dim iPos As Integer = msg.IndexOf(".  ")
        ' Assigning the String to an Integer converts it implicitly, which throws if the text
        ' before ".  " is not a number.
        Dim iLine As Integer = Strings.Left(iItem.Text, iPos) ' returns "3"

        msg = Trim(Strings.Right(iItem.Text, Len(iItem.Text) - Len(iLine))) ' returns "line 3 toolstrip"

        'verify sub changes are saved
        Call fdeAddFormPanels.CheckSave()
        ' Saving happens before the move so edits go to the record that was on screen.
        Call SaveFACData()


        ' After a jump the form is editing an existing row, not a new one.
        Me.NewRecord = False
        Call LoadTitle()
        ' Moving the position updates the bound boxes. LoadTitle above still used the old row, and
        ' SetCRecord below calls it again after the move.
        SourceFAC.Position = iLine - 1

        'Update textboxes
        Call SetCRecord()

    End Sub

    'Find and set index for primary key combination
    Public Function GetIndex() As Integer

        ' Counts every row in DtFAC.Rows, deleted ones included, but only rows that are not
        ' deleted can match, so the result is an index into DtFAC.Rows. ToString turns DBNull into
        ' an empty string, so a null key column matches an empty field.
        Dim iIndex As Integer = 0
        For Each NextRow As DataRow In DtFAC.Rows
            If NextRow.RowState <> DataRowState.Deleted AndAlso NextRow("FACID").ToString = FACID AndAlso NextRow("CO").ToString = CO _
                AndAlso NextRow("AB").ToString = AB _
                AndAlso NextRow("DIS").ToString = DIS _
                AndAlso NextRow("YEAR").ToString = YEAR Then


                Return iIndex 'Return index
            End If
            iIndex = iIndex + 1
        Next

        'If this point reached, return index 0 (no match)
        Return 0

    End Function

    ''' <summary>
    ''' Opens the settings window modally; this method waits until it closes.
    ''' </summary>
    Public Sub mnuSet_Click(sender As System.Object, e As System.EventArgs)

        Dim mySettings As New fdeSettings
        mySettings.ShowDialog()

    End Sub
    ''' <summary>
    ''' Shows the county, air basin and district names of the current record.
    ''' </summary>
    Private Sub updateFACSUB(ByVal CO As Integer)
        ' The CO parameter shadows the CO field, so the county name comes from the argument while
        ' the other two names come from the text boxes. A blank box gives an empty name without a
        ' lookup.
        txtCountyName.Text = GetCON(CO)
        txtAirBasinName.Text = If(txtAB.Text <> "", GetABN(txtAB.Text), "")
        txtDistrictName.Text = If(txtDIS.Text <> "", GetDISN(txtDIS.Text), "")
    End Sub

    ''' <summary>
    ''' The key boxes follow the current record, so the names are refreshed on every move.
    ''' </summary>
    Private Sub txtCOABDIS_TextChanged(sender As Object, e As EventArgs) Handles txtCO.TextChanged, txtAB.TextChanged, txtDIS.TextChanged
        ' A change to any of the three key boxes refreshes all three names; when txtCO is blank or
        ' not numeric nothing is refreshed and the old names stay.
        If IsNumeric(txtCO.Text) Then updateFACSUB(CInt(txtCO.Text))
    End Sub

    ''' <summary>
    ''' Does nothing on a blank code, since txtFSIC_TextChanged clears the name for that case.
    ''' Because it runs on every change, typing 2911 looks up 2, 29, 291 and then 2911.
    ''' </summary>
    Private Sub updateSIC()
        If txtFSIC.Text <> "" Then
            txtSICName.Text = GetSICN(txtFSIC.Text)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing on a blank code, since txtFNAICS_TextChanged clears the name for that case, and
    ''' otherwise looks the name up on every change of the box.
    ''' </summary>
    Private Sub updateNAICS()
        If txtFNAICS.Text <> "" Then
            txtNAICSName.Text = GetNAICSN(txtFNAICS.Text)
        End If
    End Sub
End Class
