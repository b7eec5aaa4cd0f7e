' Drives much of the facility data entry form: it rebuilds the navigation tree, opens picker,
' import and map dialogs, and creates, copies and deletes DEVICE and STACK records in the Jet
' database. Every database statement is scoped by the shared FACID, CO, AB, DIS and YEAR values,
' so these must describe the current facility before any handler runs. The record methods share
' one flow. They fill a DataTable for that key, add or copy a row, and let an OleDbCommandBuilder
' write it back. They then rebind the grid with DeviceDataBind or ReleaseDataBind and open a
' sub-form on the new or chosen record.
Imports System.Data.OleDb

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears and rebuilds TreeView1 from scratch. The top level depends on TextBox7, and some
    ''' labels are counts fetched from the database for the current facility key. Children are
    ''' attached by hard-coded index, so the order of the Add calls here is part of the layout.
    ''' </summary>
    Sub ChangeTexts()
        Dim NNEI As New TreeNode
        Dim LOC As New TreeNode
        Dim CONT As New TreeNode
        Dim DIME As New TreeNode
        Dim REL As New TreeNode
        Dim DEV As New TreeNode
        Dim PROC As New TreeNode
        Dim EMS As New TreeNode
        Dim DES As New TreeNode
        Dim SOC As New TreeNode
        Dim PRIO As New TreeNode
        Dim FEE As New TreeNode
        Dim LLF As New TreeNode
        Dim LLT As New TreeNode
        Dim LLU As New TreeNode
        Dim LUP As New TreeNode
        Dim ADD As New TreeNode


        Dim oNode As TreeNode

        ' Child nodes are cleared first, then the roots, so nothing from the previous build is
        ' left in the tree.
        For Each oNode In TreeView1.Nodes
            oNode.Nodes.Clear()
        Next
        TreeView1.Nodes.Clear()

        TreeView1.ShowLines = True
        NNEI.Text = "Facility ID"
        LOC.Text = "Facility Address & Location"
        CONT.Text = "Contact & Employee Info"
        DIME.Text = "Building & Property Dimensions"
        ' These labels come from database lookups on each rebuild, so the tree shows counts as of
        ' this call, not live values.
        REL.Text = GetNumberReleasesFromDatabase(FACID, CO, AB, DIS, YEAR)
        DEV.Text = GetNumberDeviceFromDatabase(FACID, CO, AB, DIS, YEAR)
        PROC.Text = GetNumberProcessFromDatabase(FACID, CO, AB, DIS, YEAR)
        EMS.Text = "Emission Data"
        DES.Text = "Area Designation"
        SOC.Text = GetNumberSupFromDatabase(FACID, CO, AB, DIS, YEAR)
        PRIO.Text = "Priority Calculation"
        FEE.Text = "Fees & Reporting"
        LLF.Text = GetNumberEmsToxicsFromDatabase(FACID, CO, AB, DIS, YEAR)
        LLT.Text = GetNumberEmsCriteriaFromDatabase(FACID, CO, AB, DIS, YEAR)
        LLU.Text = GetNumberEmsUserDFromDatabase(FACID, CO, AB, DIS, YEAR)
        LUP.Text = "Last Updated"
        ADD.Text = "Additional Info"

        ' When TextBox7 holds exactly "False", the tree shows "AB2588 Record: Yes". Any other
        ' text, including empty, shows "No".
        If TextBox7.Text = "False" Then
            TreeView1.Nodes.Add("AB2588 Record: Yes")
            TreeView1.Nodes.Add(NNEI)
            TreeView1.Nodes.Add(LOC)
            TreeView1.Nodes.Add(CONT)
            TreeView1.Nodes.Add(DIME)
            ' Roots so far are 0 = AB2588 text, 1 = NNEI, 2 = LOC, 3 = CONT, 4 = DIME. Inserting a
            ' root before DIME would shift every index used below.
            TreeView1.Nodes(4).Expand()
            TreeView1.Nodes.Add(REL)
            TreeView1.Nodes.Add(DEV)
            ' Index 6 is DEV (REL is 5). The chain builds DEV > PROC > EMS > LLF/LLT/LLU, each
            ' level reached by position 0 of the level above.
            TreeView1.Nodes(6).Nodes.Add(PROC)
            TreeView1.Nodes(6).Expand()
            TreeView1.Nodes(6).Nodes(0).Nodes.Add(EMS)
            TreeView1.Nodes(6).Nodes(0).Expand()
            TreeView1.Nodes(6).Nodes(0).Nodes(0).Nodes.Add(LLF)
            TreeView1.Nodes(6).Nodes(0).Nodes(0).Nodes.Add(LLT)
            TreeView1.Nodes(6).Nodes(0).Nodes(0).Nodes.Add(LLU)
            TreeView1.Nodes(6).Nodes(0).Nodes(0).Expand()
            TreeView1.Nodes.Add(DES)
            TreeView1.Nodes.Add(SOC)
            TreeView1.Nodes.Add(PRIO)
            TreeView1.Nodes.Add(FEE)
            TreeView1.Nodes.Add(ADD)
            TreeView1.Nodes(0).Expand()
            TreeView1.Nodes.Add(LUP)
        Else
            TreeView1.Nodes.Add("AB2588 Record: No")
            TreeView1.Nodes.Add(NNEI)
            TreeView1.Nodes.Add(LOC)
            TreeView1.Nodes.Add(CONT)
            TreeView1.Nodes.Add(DIME)
            TreeView1.Nodes(4).Expand()

            ' In this branch REL and EMS sit at the top level, and no device, process,
            ' designation, fee or priority nodes are added.
            TreeView1.Nodes.Add(REL)
            TreeView1.Nodes.Add(EMS)
            TreeView1.Nodes(0).Expand()
            TreeView1.Nodes.Add(LUP)
        End If

        UPDATEStatusbar()
        ' FLoad makes the first build select root 1, the Facility ID node. Clearing the flag
        ' leaves later rebuilds without a forced selection.
        If FLoad = True Then
            TreeView1.SelectedNode = TreeView1.Nodes(1)
            FLoad = False
        End If

    End Sub

    ''' <summary>
    ''' The two Excel imports differ only in the last FormSettings argument: True here, False in the
    ''' with-form version. Any exception is caught and its message is shown to the user.
    ''' </summary>
    Private Sub ExcelFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelFileToolStripMenuItem.Click
        Try
            Dim dlg As New OpenFileDialog
            dlg.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Reached only after OK, which returns no blank name from the standard dialog. The
                ' path is handed over through the shared EID.fdeExcelFile rather than an argument,
                ' so it must be set before the importer is shown.
                If dlg.FileName = "" Then Exit Sub
                EID.fdeExcelFile = dlg.FileName
                Dim FacImp As New fdeExcelImport
                FacImp.FormSettings(fdeExcelImport.TrgtCntrl.Facility, "", "", False, True)
                FacImp.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox("The Excel file could not be imported.  " & ex.Message, vbExclamation, "Import Error")
        End Try
    End Sub

    Private Sub ExcelFileWithFormToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelFileWithFormToolStripMenuItem.Click
        Try
            Dim dlg As New OpenFileDialog
            dlg.Filter = "Microsoft Office Excel Workbook *.xls|*.xls"
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                If dlg.FileName = "" Then Exit Sub
                EID.fdeExcelFile = dlg.FileName
                Dim FacImp As New fdeExcelImport
                ' Apart from this final False argument, the flow matches the handler above.
                FacImp.FormSettings(fdeExcelImport.TrgtCntrl.Facility, "", "", False, False)
                FacImp.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox("The Excel file could not be imported.  " & ex.Message, vbExclamation, "Import Error")
        End Try
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The shared flag is set before both calls, so WriteProjectHRP and RecordWarnings see the
        ' new Y/N value.
        If CheckBox1.Checked = True Then EID.fdeFWARN = "Y" Else EID.fdeFWARN = "N"
        WriteProjectHRP()
        RecordWarnings()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim SelectForm As New SelectForm
        ' Each picker below gets a TrgtCntrl naming the field it serves and a FormTyp choosing the
        ' list. The third argument is either a caption or, for the cross-lookups, the code being
        ' translated.
        SelectForm.FormSettings(SelectForm.TrgtCntrl.fdeFacIDNAICS, SelectForm.FormTyp.NAICS, "Select NAICS", "Select NAICS", False, True)
        SelectForm.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim SelectForm As New SelectForm
        ' Uses the NAICS code currently in txtFNAICS as the lookup input, so an empty box is
        ' passed as an empty string.
        SelectForm.FormSettings(SelectForm.TrgtCntrl.fdeFacIDSIC, SelectForm.FormTyp.NAICS2SIC, txtFNAICS.Text, "Select SIC", False, True)
        SelectForm.ShowDialog()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim SelectForm As New SelectForm
        ' The reverse of Button4: the SIC in txtFSIC is the lookup input for choosing a NAICS
        ' code.
        SelectForm.FormSettings(SelectForm.TrgtCntrl.fdeFacIDNAICS, SelectForm.FormTyp.SIC2NAICS, txtFSIC.Text, "Select NAICS", False, True)
        SelectForm.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SelectForm As New SelectForm
        SelectForm.FormSettings(SelectForm.TrgtCntrl.fdeFacIDSIC, SelectForm.FormTyp.SIC, "Select SIC", "Select SIC", False, True)
        SelectForm.ShowDialog()

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim SelectForm As New SelectForm
        SelectForm.FormSettings(SelectForm.TrgtCntrl.fdeFacAddressLocationLocMeth, SelectForm.FormTyp.LOCMETHOD, "Select Method of Collecting Data", "Select Method", False, True)
        SelectForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Converts the entered coordinate into UTM (km) and latitude/longitude under NAD83, NAD27 and
    ''' WGS84. It then opens a web map at the WGS84 latitude/longitude. ComboBox4 gives the input
    ''' format, ComboBox1 the datum the input is in, and ComboBox2 the zone.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim lngStatus As Integer
        ' Checks run before GeoInitialize, so a missing connection, coordinate or zone returns
        ' with nothing converted.
        If IsConnectedToInternet() = False Then MsgBox("No internet connection detected.  You must have an internet connection in order to use this feature.", vbInformation, "Internet connection not detected") : Exit Sub

        If txtXEast.Text = "" Or txtY_USERCOORD.Text = "" Then
            MsgBox("One or more parameters are missing.  Please make sure that you have a valid x and y coordinate.", vbExclamation, "Invalid Parameters")
            Exit Sub
        End If
        If ComboBox4.Text = "UTM 10 (kilometers)" Or ComboBox4.Text = "UTM 11 (kilometers)" Then
            If ComboBox2.Text = "" Then MsgBox("Please specify the zone.", vbExclamation, "Zone Missing") : Exit Sub
        End If
        Dim gurl As String
        Dim PFromDatum As String = ""
        Dim PToDatum As String = ""
        Dim DNAD27X As Double
        Dim DNAD27Y As Double
        Dim DNAD83X As Double
        Dim DNAD83Y As Double
        Dim DNAD83LAT As Double = 0.0
        Dim DNAD83LON As Double = 0.0
        Dim DNAD27LAT As Double = 0.0
        Dim DNAD27LON As Double = 0.0
        Dim DWGS84LAT As Double = 0.0
        Dim DWGS84LON As Double = 0.0
        Dim PFromZone As Integer
        Dim PToZone As Integer
        Dim DEasting As Double
        Dim DNorthing As Double
        Dim DWGS84X As Double
        Dim DWGS84Y As Double
        Dim LPFlag As Boolean
        ' Each conversion below first calls SetDatumInputOutput(input datum, output datum), so the
        ' datum pair in effect is whichever was set last. Reordering these pairs changes which
        ' datum each result is in.
        Call GeoInitialize()

        Select Case ComboBox4.Text
            Case Is = "Lat and Long (decimal degrees)"
                PFromDatum = "DD"
            Case Is = "UTM 10 (kilometers)"
                PFromDatum = "U10"
            Case Is = "UTM 11 (kilometers)"
                PFromDatum = "U11"
        End Select
        Select Case ComboBox1.Text
            Case Is = "NAD27 - North American Datum 1927"
                PToDatum = "NAD27"
            Case Is = "NAD83 - North American Datum 1983"
                PToDatum = "NAD83"
            Case Is = "WGS84 - World Geodetic System 1984"
                PToDatum = "WGS84"
        End Select
        ' Val reads the leading number, so "11" gives 11, and an empty or non-numeric zone gives
        ' 0.
        PToZone = Val(ComboBox2.Text)
        ' Get the inputs
        DEasting = Val(txtXEast.Text)
        DNorthing = Val(txtY_USERCOORD.Text)
        ' For decimal-degree input, DNorthing is latitude and DEasting is longitude, passed in
        ' that order to the geodetic routines.
        If PFromDatum = "DD" Then
            If LPFlag = True Then
                ' With LPFlag set, a longitude above -120 picks zone 10 and anything else picks
                ' 11. Otherwise the zone passed is 0.
                If DEasting > -120 Then
                    PToZone = 10
                Else
                    PToZone = 11
                End If
            Else
                PToZone = 0
            End If
            Call SetDatumInputOutput(PToDatum, "NAD83")
            Call ConvertGeodeticToUTM(DNorthing, DEasting, _
                                  PToZone, DNAD83X, DNAD83Y, lngStatus)
            ' The UTM routines work in metres. Dividing by 1000 gives kilometres, the unit used by
            ' the UTM input formats, e.g. 3762500 m becomes 3762.5 km.
            DNAD83X /= 1000  ' Convert to kilometers
            DNAD83Y /= 1000
            Call SetDatumInputOutput(PToDatum, "NAD27")
            Call ConvertGeodeticToUTM(DNorthing, DEasting, _
                                  PToZone, DNAD27X, DNAD27Y, lngStatus)
            DNAD27X /= 1000
            DNAD27Y /= 1000
            Call SetDatumInputOutput(PToDatum, "WGS84")
            Call ConvertGeodeticToUTM(DNorthing, DEasting, _
                                  PToZone, DWGS84X, DWGS84Y, lngStatus)
            DWGS84X /= 1000
            DWGS84Y /= 1000

            ' When the input datum is already the target, the values are copied and no conversion
            ' is made. Otherwise a datum-to-datum geodetic conversion fills the pair.
            If PToDatum = "NAD83" Then
                DNAD83LAT = DNorthing
                DNAD83LON = DEasting
            Else
                Call SetDatumInputOutput(PToDatum, "NAD83")
                ConvertGeodeticToGeodetic(DNorthing, DEasting, DNAD83LAT, DNAD83LON)
            End If
            If PToDatum = "NAD27" Then
                DNAD27LAT = DNorthing
                DNAD27LON = DEasting
            Else
                Call SetDatumInputOutput(PToDatum, "NAD27")
                ConvertGeodeticToGeodetic(DNorthing, DEasting, DNAD27LAT, DNAD27LON)
            End If
            If PToDatum = "WGS84" Then
                DWGS84LAT = DNorthing
                DWGS84LON = DEasting
            Else
                Call SetDatumInputOutput(PToDatum, "WGS84")
                ConvertGeodeticToGeodetic(DNorthing, DEasting, DWGS84LAT, DWGS84LON)
            End If
        ElseIf PFromDatum = "U10" Or PFromDatum = "U11" Then
            ' Only "U10" and "U11" reach here, so PFromZone is 10 or 11. With LPFlag set, the
            ' output goes to the other zone.
            If PFromDatum = "U10" Then
                PFromZone = 10
            Else
                PFromZone = 11
            End If
            If LPFlag = True Then
                If PFromZone = 10 Then
                    PToZone = 11
                Else
                    PToZone = 10
                End If
            Else
                PToZone = PFromZone
            End If
            ' lngStatus is loaded with a zone before each ConvertUTMToUTM call and passed along
            ' with it.
            If PToDatum = "NAD83" And LPFlag = False Then
                DNAD83X = DEasting
                DNAD83Y = DNorthing
                lngStatus = PFromZone
            Else
                lngStatus = PToZone
                Call SetDatumInputOutput(PToDatum, "NAD83")
                ' Input is in kilometres, so it is scaled to metres for the call and back
                ' afterwards, e.g. 412.3 km goes in as 412300 m.
                Call ConvertUTMToUTM(DEasting * 1000, DNorthing * 1000, _
                            PFromZone, DNAD83X, DNAD83Y, lngStatus)
                DNAD83X /= 1000
                DNAD83Y /= 1000
            End If
            If PToDatum = "NAD27" And LPFlag = False Then
                DNAD27X = DEasting
                DNAD27Y = DNorthing
            Else
                lngStatus = PToZone
                Call SetDatumInputOutput(PToDatum, "NAD27")
                Call ConvertUTMToUTM(DEasting * 1000, DNorthing * 1000, _
                            PFromZone, DNAD27X, DNAD27Y, lngStatus)
                DNAD27X /= 1000
                DNAD27Y /= 1000
            End If
            If PToDatum = "WGS84" And LPFlag = False Then
                DWGS84X = DEasting
                DWGS84Y = DNorthing
            Else
                lngStatus = PToZone
                Call SetDatumInputOutput(PToDatum, "WGS84")
                Call ConvertUTMToUTM(DEasting * 1000, DNorthing * 1000, _
                            PFromZone, DWGS84X, DWGS84Y, lngStatus)
                DWGS84X /= 1000
                DWGS84Y /= 1000
            End If

            ' Latitude/longitude is always taken from the original UTM input and its source zone,
            ' whatever target zone was chosen above.
            Call SetDatumInputOutput(PToDatum, "NAD83")
            Call ConvertUTMToGeodetic(DEasting * 1000, DNorthing * 1000, _
                          PFromZone, DNAD83LAT, DNAD83LON)
            Call SetDatumInputOutput(PToDatum, "NAD27")
            Call ConvertUTMToGeodetic(DEasting * 1000, DNorthing * 1000, _
                          PFromZone, DNAD27LAT, DNAD27LON)
            Call SetDatumInputOutput(PToDatum, "WGS84")
            Call ConvertUTMToGeodetic(DEasting * 1000, DNorthing * 1000, _
                          PFromZone, DWGS84LAT, DWGS84LON)
        End If

        'First, let's set the base URL
        gurl = "http://maps.google.com/maps?q="

        'Now, let's add the user-defined variables

        '''''''THIS IS THE URL THAT INCLUDES THE INFOWINDOW AND THE MARKER FOR THAT POINT.

        gurl = gurl & DWGS84LAT & "," & DWGS84LON
        ' The WGS84 pair is used for both the query point and the map centre. The fixed span below
        ' sets the zoom.
        gurl = gurl & "&ll=" & DWGS84LAT & "," & DWGS84LON

        'Finally, let's add the spec for map span.
        gurl = gurl & "&spn=0.022217,0.05167"
        ' Process.Start hands the URL to the system's default handler, which opens it in the
        ' browser.
        System.Diagnostics.Process.Start(gurl)

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim fdeKML As New fdeKMLGetLocation
        ' The facaddress target tells the KML location dialog which fields it serves.
        fdeKML.FormSettings(fdeKMLGetLocation.TrgtCntrl.facaddress)
        fdeKML.ShowDialog()
    End Sub

    Sub GetAddressInfo()
        ' Facility name, street, city, ZIP and ZIP extension come from the FDEFacDataEntry
        ' instance. The contact comes from this form's txtPCONTACT.
        txtMNAME.Text = FDEFacDataEntry.txtFNAME.Text
        txtMSTREET.Text = FDEFacDataEntry.txtFSTREET.Text
        txtMCITY.Text = FDEFacDataEntry.txtFCITY.Text
        txtMZIP.Text = FDEFacDataEntry.txtFZIP.Text
        txtMZIPEXT.Text = FDEFacDataEntry.txtZIPEXT.Text
        txtMCONTACT.Text = txtPCONTACT.Text
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        GetAddressInfo()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim SelectForm As New SelectForm
        SelectForm.FormSettings(SelectForm.TrgtCntrl.fdeFacReportSIC, SelectForm.FormTyp.SIC, "Select SIC", "Select SIC", False, True)
        SelectForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Inserts one DEVICE row numbered DEV for the current facility key, then opens the device
    ''' sub-form on it. The table is filled first so the BindingSource and command builder get the
    ''' real column layout.
    ''' </summary>
    Sub NewRecordDEVICE(ByVal DEV As String)
        Dim fdeDeviceDTa As New DataTable
        Dim DEVDataAdapt As OleDbDataAdapter
        Dim bsDevManSrc As New BindingSource
        ' AB and DIS are quoted with single quotes doubled. FACID, CO and YEAR are placed
        ' unquoted, so they must be valid SQL literals as they stand.
        Dim strGetDEVData As String = "SELECT * FROM DEVICE WHERE FACID = " & FACID & " AND CO = " & CO & " AND AB = '" & AB.Replace("'", "''") & "' AND DIS = '" & DIS.Replace("'", "''") & "' AND YEAR = " & YEAR
        Dim dt As DateTime

        Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cn.Open()
            DEVDataAdapt = New OleDbDataAdapter(strGetDEVData, cn)
            fdeDeviceDTa.Clear()
            DEVDataAdapt.Fill(fdeDeviceDTa)
        End Using

        bsDevManSrc.DataSource = fdeDeviceDTa
        dt = DateTime.Now
        ' AddNew creates the pending row. Values are set by ordinal, so they rely on DEVICE's
        ' column order: key fields 0 to 5, a placeholder description at 6, and a timestamp at 41.
        Dim drv As DataRowView = bsDevManSrc.AddNew()

        drv(0) = CO
        drv(1) = FACID
        drv(2) = AB
        drv(3) = DIS
        drv(4) = DEV
        drv(5) = YEAR
        drv(6) = "NEW DEVICE"
        drv(41) = dt
        ' EndEdit commits the pending row to the table as Added, which is what Update later turns
        ' into an INSERT.
        bsDevManSrc.EndEdit()

        Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cn.Open()
            ' The command builder derives its statements from the SelectCommand, so that command
            ' needs a live connection before the Get calls.
            DEVDataAdapt.SelectCommand.Connection = cn
            Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(DEVDataAdapt)

            With cb
                ' Bracket quoting puts column names such as YEAR in [] in the generated SQL, so
                ' they are not read as keywords.
                .QuotePrefix = "["
                .QuoteSuffix = "]"
            End With

            DEVDataAdapt.UpdateCommand = cb.GetUpdateCommand()
            DEVDataAdapt.DeleteCommand = cb.GetDeleteCommand()
            DEVDataAdapt.InsertCommand = cb.GetInsertCommand()
            ' Only the newly added row has a pending change, so this Update issues a single
            ' INSERT. AcceptChanges then marks it unchanged.
            DEVDataAdapt.Update(fdeDeviceDTa)
            fdeDeviceDTa.AcceptChanges()
        End Using


        ' The grid is rebound before the sub-form opens, so the new device is listed as soon as
        ' the dialog closes.
        DeviceDataBind()
        Dim fdeDevSub As New fdeDeviceSub
        fdeDevSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DEV)
        fdeDevSub.ShowDialog()
    End Sub
    ''' <summary>
    ''' Same flow as NewRecordDEVICE, on the STACK table. It also fills column 13 with GEOID and
    ''' column 14 with GEOID followed by the stack number, e.g. stack "3" gives GEOID &amp; "3".
    ''' </summary>
    Sub NewRecordRelease(ByVal STK As String)
        Dim fdeReleaseDTa As New DataTable
        Dim RELDataAdapt As OleDbDataAdapter
        Dim bsRELManSrc As New BindingSource
        Dim strGetRELData As String = "SELECT * FROM STACK WHERE FACID=" & FACID & " AND CO=" & CO & " AND AB='" & AB.Replace("'", "''") & "' AND DIS='" & DIS.Replace("'", "''") & "' AND YEAR=" & YEAR
        Dim dt As DateTime

        Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cn.Open()
            RELDataAdapt = New OleDbDataAdapter(strGetRELData, cn)
            fdeReleaseDTa.Clear()
            RELDataAdapt.Fill(fdeReleaseDTa)
        End Using

        bsRELManSrc.DataSource = fdeReleaseDTa
        dt = DateTime.Now
        Dim drv As DataRowView = bsRELManSrc.AddNew()

        drv(0) = CO
        drv(1) = FACID
        drv(2) = AB
        drv(3) = DIS
        drv(4) = STK
        drv(5) = YEAR
        drv(6) = "NEW RELEASE"
        drv(13) = GEOID
        drv(14) = GEOID & STK
        drv(41) = dt
        ' Mono leaves the position on the first row after AddNew, and EndEdit commits only the current row.
        bsRELManSrc.MoveLast()
        bsRELManSrc.EndEdit()

        Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            cn.Open()
            RELDataAdapt.SelectCommand.Connection = cn
            Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(RELDataAdapt)

            With cb
                .QuotePrefix = "["
                .QuoteSuffix = "]"
            End With

            RELDataAdapt.UpdateCommand = cb.GetUpdateCommand()
            RELDataAdapt.DeleteCommand = cb.GetDeleteCommand()
            RELDataAdapt.InsertCommand = cb.GetInsertCommand()
            RELDataAdapt.Update(fdeReleaseDTa)
            fdeReleaseDTa.AcceptChanges()
        End Using
        ReleaseDataBind()
        Dim fdeRELSub As New fdeReleaseSub
        fdeRELSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, STK)
        fdeRELSub.ShowDialog()
    End Sub
    ''' <summary>
    ''' Copies every STACK row whose STK equals sourceRslID into new rows numbered newRslID. Each
    ''' copy gets a fresh timestamp and a rebuilt GEOID_stk, and all other columns are taken over
    ''' unchanged.
    ''' </summary>
    Sub DuplicateRelease(ByVal sourceRslID As Integer, ByVal newRslID As Integer)
        Dim Source As String
        Dim DT As New DataSet
        Dim DT2 As New DataSet

        ' Returns without copying when no grid row is selected.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim indexToBeReplicated As Integer
        indexToBeReplicated = DataGridView1.CurrentRow.Index

        Dim da As OleDbDataAdapter
        Dim conn As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & EID.CDatabase)
        Dim rsl As DataRow

        Source = ""
        Source = "SELECT * FROM STACK WHERE FACID=" & FACID & " AND CO=" & CO & " AND AB='" & AB.Replace("'", "''") & "' AND DIS='" & DIS.Replace("'", "''") & "' AND YEAR=" & YEAR & " AND STK=" & sourceRslID
        Dim daDEV As New OleDbDataAdapter(Source, conn)
        ' DT keeps the source rows. DT2 is filled from the same query so its adapter and schema
        ' can build the INSERT command. New rows added to it are the only pending changes.
        daDEV.Fill(DT, 0)

        Source = ""
        Source = "SELECT * FROM STACK WHERE FACID=" & FACID & " AND CO=" & CO & " AND AB='" & AB.Replace("'", "''") & "' AND DIS='" & DIS.Replace("'", "''") & "' AND YEAR=" & YEAR & " AND STK=" & sourceRslID
        da = New OleDbDataAdapter(Source, conn)
        da.Fill(DT2, 0)

        For idx As Integer = 0 To DT.Tables(0).Rows.Count - 1
            rsl = (DT2.Tables(0).NewRow)

            Dim col As Integer = 0
            Dim dtNow As DateTime = DateTime.Now
            ' Columns are matched by name, not ordinal. STK, stku_d and GEOID_stk are replaced,
            ' and the rest are copied from the source row.
            For col = 0 To DT.Tables(0).Columns.Count - 1 Step 1
                If DT.Tables(0).Columns(col).ColumnName.ToString = "STK" Then
                    rsl(col) = newRslID
                ElseIf DT.Tables(0).Columns(col).ColumnName.ToString = "stku_d" Then
                    rsl(col) = dtNow
                ElseIf DT.Tables(0).Columns(col).ColumnName.ToString = "GEOID_stk" Then
                    ' x is how many characters YEAR is short of five, e.g. a four-character year
                    ' gives 1. That count goes to ADDZERO to build the year part of the
                    ' identifier.
                    Dim x As Integer = 5 - Len(YEAR)
                    Dim temp As String

                    ' A YEAR without "-" is prefixed directly. With "-", the ADDZERO result is
                    ' inserted after each "-" instead.
                    If InStr(YEAR, "-") = 0 Then
                        ''we are NOT doing a quarterly inventory
                        temp = ADDZERO(x) & YEAR
                    Else
                        ''we ARE doing a quarterly inventory
                        temp = Replace(YEAR, "-", "-" & ADDZERO(x))
                    End If
                    ' The identifier joins year part, CO, AB, DIS, FACID and the new stack number
                    ' with underscores.
                    Dim gid As String = temp & "_" & CO & "_" & AB & "_" & DIS & "_" & FACID & "_" & newRslID
                    rsl(col) = gid
                Else
                    rsl(col) = DT.Tables(0).Rows(idx)(col)
                End If
            Next
            DT2.Tables(0).Rows.Add(rsl)
        Next

        Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(da)
        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"
        ' Only the added copies are pending, so Update inserts them and leaves the rows loaded
        ' from the database untouched.
        da.InsertCommand = cb.GetInsertCommand()
        da.UpdateCommand = cb.GetUpdateCommand()
        da.Update(DT2, 0)
        DT2.Tables(0).AcceptChanges()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Opens the release sub-form for the current row's column-0 value, the stack number. Whether
    ''' or not rows are selected, the current row decides which release opens.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Dim fdeRELSub As New fdeReleaseSub
        Dim indexToBeEdited As Integer
        ' An empty grid has no CurrentRow, so the handler returns first.
        If DataGridView1.RowCount = 0 Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then
            indexToBeEdited = DataGridView1.CurrentRow.Index
            fdeRELSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView1.Item(0, indexToBeEdited).Value)
            fdeRELSub.ShowDialog()
        Else
            indexToBeEdited = DataGridView1.CurrentRow.Index
            fdeRELSub.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, DataGridView1.Item(0, indexToBeEdited).Value)
            fdeRELSub.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every selected release after a Yes/No prompt, then refreshes the grid and tree. All
    ''' statements share one open connection and command.
    ''' </summary>
    Private Sub ToolStripMenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem26.Click
        Dim res As Microsoft.VisualBasic.MsgBoxResult
        res = MsgBox("You are about to delete " & (DataGridView1.SelectedRows.Count) & " record(s).  Are you sure you want to proceed?", vbYesNo, "Warning")
        If res = vbYes Then
            Dim strDeleteCmd As String
            Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & EID.CDatabase)
                Using cmd As New OleDbCommand
                    cmd.Connection = cn
                    cn.Open()

                    For i As Integer = (DataGridView1.SelectedRows.Count - 1) To 0 Step -1
                        Dim str As Integer
                        ' Column 0 holds the stack number, converted to Integer here and appended
                        ' unquoted to both statements.
                        str = DataGridView1.SelectedRows(i).Cells(0).Value

                        'First update PROCESS table in order to remove the stack
                        strDeleteCmd = ""
                        ' The PROCESS update runs before the STACK delete for each stack. Process
                        ' rows stay but their STK becomes NULL, so none still names a stack that
                        ' is about to be removed.
                        strDeleteCmd = "UPDATE PROCESS SET STK = NULL WHERE"
                        strDeleteCmd &= " FACID=" & FACID
                        strDeleteCmd &= " AND CO=" & CO
                        strDeleteCmd &= " AND AB='" & AB.Replace("'", "''") & "'"
                        strDeleteCmd &= " AND DIS='" & DIS.Replace("'", "''") & "'"
                        strDeleteCmd &= " AND YEAR=" & YEAR
                        strDeleteCmd &= " AND STK=" & str

                        cmd.CommandText = strDeleteCmd
                        cmd.ExecuteNonQuery()

                        'Then remove the stack from the STACK table
                        strDeleteCmd = ""
                        strDeleteCmd = "DELETE * FROM STACK WHERE"
                        strDeleteCmd &= " FACID=" & FACID
                        strDeleteCmd &= " AND CO=" & CO
                        strDeleteCmd &= " AND AB='" & AB.Replace("'", "''") & "'"
                        strDeleteCmd &= " AND DIS='" & DIS.Replace("'", "''") & "'"
                        strDeleteCmd &= " AND YEAR=" & YEAR
                        strDeleteCmd &= " AND STK=" & str

                        cmd.CommandText = strDeleteCmd
                        cmd.ExecuteNonQuery()

                    Next
                End Using
            End Using

            ' Rebinding the grid and rebuilding the tree afterwards lets the list and the release
            ' count reflect the deletions.
            ReleaseDataBind()
            UpdateTreeView1()
        End If
    End Sub

End Class
