' Reads a KML file into a tree view, turns the Point coordinates of its placemarks into receptor
' rows in the staging table TempRECEP, derives further coordinate columns through GeoTrans, and
' copies the staged rows into RECEP. On load the form empties TempRECEP and binds the grid to it
' through DaRECEP, DtRECEP and SourceRECEP. Opening a file rebuilds the tree with the recursive
' AddNode, which shares its parsing state in the class fields flag, index, pnt, folderind and ind.
' Button2 builds rows from the tree's Point nodes, numbering them after GetNextID. Button1
' converts and saves those rows, then replaces matching RECEP rows inside one transaction;
' ONOFFCreate and ONOFFSaveData decide when each button may be pressed.
Imports System.Data.OleDb

Public Class rdeKMLImport2
    Private nodeLevel As Integer
    Private nodeIndex As Integer
    Private treeLevelNode As Integer
    Public Shared fdatabase As String
    Public Shared fdeConnection As OleDbConnection
    ''' <summary>
    ''' Staging rows read from TempRECEP; the grid and the row-building code reach it through
    ''' SourceRECEP, and SaveRECEPData writes it back through DaRECEP.
    ''' </summary>
    Private DtRECEP As New DataTable
    ''' <summary>
    ''' Its SELECT over TempRECEP is what SaveRECEPData's command builder derives the insert, update
    ''' and delete commands from.
    ''' </summary>
    Public Shared DaRECEP As OleDb.OleDbDataAdapter
    Public Shared SourceRECEP As New BindingSource
    ''' <summary>
    ''' Last receptor ID handed out; GetNextID resets it to the stored maximum and Button2_Click
    ''' adds one for each new row.
    ''' </summary>
    Private MaxRecID As Integer = 0
    ''' <summary>
    ''' Set once a file is picked; ONOFFCreate requires it to be non-empty before creating rows.
    ''' </summary>
    Private filename As String
    ''' <summary>
    ''' Raised when an element pair of interest is met, so that the next text leaf AddNode reaches
    ''' is placed in the tree; cleared once that leaf is used.
    ''' </summary>
    Private flag As Boolean = False
    ''' <summary>
    ''' Tells the leaf branch of AddNode what the pending text is: 0 a folder name, 1 a placemark
    ''' name, 2 a coordinates list.
    ''' </summary>
    Private index As Integer
    ''' <summary>
    ''' Position of the current folder under the tree root. It starts at -1 and is incremented for
    ''' each folder name, so the first folder gets 0.
    ''' </summary>
    Private folderind As Integer
    ''' <summary>
    ''' Position of the current placemark within the current folder; reset to 0 whenever a new
    ''' folder starts.
    ''' </summary>
    Private ind As Integer
    ''' <summary>
    ''' True when the pending coordinates belong to a Point, False when they belong to a LinearRing;
    ''' selects the "Point" or "Polygon" label.
    ''' </summary>
    Private pnt As Boolean
    Private Desc As String


    Private Sub rdeKMLImport2_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Assigning these boxes raises their TextChanged handlers, which fill the name boxes and
        ' call ONOFFCreate; Button2 stays disabled because no file has been chosen yet.
        GlobalForms.RDEImportKML2 = Me  '--set global form

        txtRECGROUP.Text = GlobalVariables.rdeDVGroup
        txtCO.Text = GlobalVariables.rdeDVCO
        txtAB.Text = GlobalVariables.rdeDVAB
        txtDIS.Text = GlobalVariables.rdeDVDIS

        Button1.Enabled = False
        Button2.Enabled = False

        ' Runs before the Fill, so the grid receives TempRECEP's columns but no rows left over
        ' from an earlier import.
        DeleteTEMPRecords()

        Dim sSQL As String = ""
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeConnection.Open()

        sSQL = "SELECT * FROM TempRECEP"
        DaRECEP = New OleDbDataAdapter(sSQL, fdeConnection)
        DtRECEP.Clear()
        DaRECEP.Fill(DtRECEP)
        SourceRECEP.DataSource = DtRECEP
        DataGridView1.DataSource = SourceRECEP
        DataGridView1.AutoResizeColumns()
        HideColumns()
        ReadOnlyCols()
        ' The adapter keeps the connection object and opens it again on its own when SaveRECEPData
        ' calls Update.
        fdeConnection.Close()

        ' Placeholder root, replaced by a "File:" root when a KML file is opened.
        TreeView1.Nodes.Add("KML File: none")

    End Sub

    ''' <summary>
    ''' Keeps columns 0 to 12 and 24 to 28 visible; columns 13 to 23 and any from 29 on, which hold
    ''' derived values, are hidden.
    ''' </summary>
    Sub HideColumns()
        '--show these columns
        For i As Integer = 0 To DataGridView1.ColumnCount - 1
            If i <> 0 And i <> 1 And i <> 2 And i <> 3 And i <> 4 And
                i <> 5 And i <> 6 And i <> 7 And i <> 8 And i <> 9 And
                i <> 10 And i <> 11 And i <> 12 And i <> 24 And i <> 25 And
                i <> 26 And i <> 27 And i <> 28 Then
                DataGridView1.Columns(i).Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Columns 0 to 4 receive the ID, county, air basin, district and group from Button2_Click, so
    ''' they are locked and shaded silver to keep them from being typed over in the grid.
    ''' </summary>
    Sub ReadOnlyCols()
        '--Set ReadOnly for required columns
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(4).ReadOnly = True

        '--set background ReadOnly columns
        DataGridView1.Columns(0).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns(1).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns(2).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns(3).DefaultCellStyle.BackColor = Color.Silver
        DataGridView1.Columns(4).DefaultCellStyle.BackColor = Color.Silver
    End Sub


    ''' <summary>
    ''' Empties the staging table through a connection of its own, separate from the shared
    ''' fdeConnection. Load calls it before reading TempRECEP.
    ''' </summary>
    Sub DeleteTEMPRecords()

        Dim sSQL As String
        Dim fdeConnection As OleDbConnection
        Dim fdeCommand As New OleDbCommand

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeCommand.Connection = fdeConnection
        fdeCommand.Connection.Open()

        '--delete temp records from the database
        sSQL = ""
        sSQL = "DELETE * FROM TEMPRECEP"
        fdeCommand.CommandText = sSQL
        fdeCommand.ExecuteNonQuery()
        fdeConnection.Close()
    End Sub

    ''' <summary>
    ''' Walks the XML depth-first. The element checks look at the node being visited and its parent,
    ''' so a match on a NAME or COORDINATES element sets flag, and the recursion then reaches that
    ''' element's text child, a leaf, which adds the text to the tree. For a Folder name A holding a
    ''' Placemark named P1 with Point coordinates "-121.5,38.5,0", the tree becomes root, A, P1,
    ''' Point, "-121.5,38.5,0". Name matching ignores case, and a folder name has to come before any
    ''' placemark so that folderind is not -1.
    ''' </summary>
    Private Sub AddNode(ByVal inXmlNode As Xml.XmlNode)

        Dim nodeL As Xml.XmlNode
        nodeL = inXmlNode

        If inXmlNode.HasChildNodes Then
            Dim nodeList As Xml.XmlNodeList = inXmlNode.ChildNodes
            Dim i As Integer

            For i = 0 To nodeList.Count - 1
                nodeL = inXmlNode.ChildNodes(i)

                ' These checks depend only on inXmlNode, so they give the same result for every
                ' child; they are repeated on each pass of the loop.
                If inXmlNode.ParentNode.Name.ToUpper = "FOLDER" _
                    And inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 0
                End If

                If inXmlNode.ParentNode.Name.ToUpper = "PLACEMARK" _
                    And inXmlNode.Name.ToUpper = "NAME" Then
                    flag = True
                    index = 1
                End If

                If inXmlNode.ParentNode.Name.ToUpper = "POINT" _
                    And inXmlNode.Name.ToUpper = "COORDINATES" Then
                    flag = True
                    index = 2
                    pnt = True
                End If

                If inXmlNode.ParentNode.Name.ToUpper = "LINEARRING" _
                    And inXmlNode.Name.ToUpper = "COORDINATES" Then
                    flag = True
                    index = 2
                    pnt = False
                End If

                AddNode(nodeL)

            Next
        Else
            ' Text leaves reached while flag is False, such as descriptions, are skipped.
            If flag = True Then
                '--Add child nodes to their parent
                Select Case index
                    Case 0
                        ' Nodes(0) is the "File:" root, so folder names become its children.
                        TreeView1.Nodes(0).Nodes.Add(inXmlNode.InnerText.Trim)
                        folderind += 1
                        ind = 0


                    Case 1
                        ' The placemark is added under the folder picked by folderind, and ind
                        ' records its position so the coordinates that follow can find it.
                        TreeView1.Nodes(0).Nodes(folderind).Nodes.Add(inXmlNode.InnerText.Trim)
                        ind = TreeView1.Nodes(0).Nodes(folderind).Nodes.Count - 1


                    Case 2
                        If pnt = True Then
                            ' ind is set when the placemark name is added, so every coordinates
                            ' element of a placemark attaches to that placemark.
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes.Add("Point")
                        Else
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes.Add("Polygon")
                        End If
                        ' Tuples are split on any run of spaces, tabs and line breaks.
                        Dim arrString() As String = inXmlNode.OuterXml.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                        For lpInd = 0 To arrString.Length - 1
                            ' Tuples go under the placemark's first geometry child, Nodes(0), so
                            ' if a placemark has several geometries, all of their tuples collect
                            ' under the first one.
                            TreeView1.Nodes(0).Nodes(folderind).Nodes(ind).Nodes(0).Nodes.Add(arrString(lpInd))
                        Next

                End Select

                ' Clearing the flag means that only the first leaf after a match is used.
                flag = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens a modal selection dialog set up for choosing county, air basin and district, with this
    ''' form as its target.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        Dim frm = New SelectForm
        frm.FormSettings(SelectForm.TrgtCntrl.rdeKMLImport, SelectForm.FormTyp.COABDIS, "Select COABDIS",
                         "Select COABDIS", False, True)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each of the three code boxes refreshes the name boxes and then the state of the create
    ''' button.
    ''' </summary>
    Private Sub txtCO_TextChanged(sender As Object, e As System.EventArgs) Handles txtCO.TextChanged
        updateCOABDIS()
        ONOFFCreate()
    End Sub

    Private Sub txtAB_TextChanged(sender As Object, e As System.EventArgs) Handles txtAB.TextChanged
        updateCOABDIS()
        ONOFFCreate()
    End Sub
    Private Sub txtDIS_TextChanged(sender As Object, e As System.EventArgs) Handles txtDIS.TextChanged
        updateCOABDIS()
        ONOFFCreate()
    End Sub

    ''' <summary>
    ''' Looks up a display name for every non-empty code; an empty code clears its name box without
    ''' calling the lookup.
    ''' </summary>
    Sub updateCOABDIS()
        If txtCO.Text <> "" Then
            TextBox2.Text = GetCON(txtCO.Text)
        Else
            TextBox2.Text = ""
        End If

        If txtAB.Text <> "" Then
            TextBox3.Text = GetABN(txtAB.Text)
        Else
            TextBox3.Text = ""
        End If

        If txtDIS.Text <> "" Then
            TextBox4.Text = GetDISN(txtDIS.Text)
        Else
            TextBox4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Button2 is enabled only with a file and non-empty CO, AB, DIS and RECGROUP; RECTYPE is not
    ''' required. Before any file, filename is Nothing, which VB compares as equal to "", so the
    ''' button stays off.
    ''' </summary>
    Sub ONOFFCreate()
        If filename <> "" And txtCO.Text <> "" And txtAB.Text <> "" And
            txtDIS.Text <> "" And txtRECGROUP.Text <> "" Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        '--Drop unsaved rows of an earlier click before creating them again
        SourceRECEP.EndEdit()
        ' Walks backwards so that removing a row does not shift the rows still to be visited. Only
        ' Added rows go; rows already accepted by SaveRECEPData stay.
        For iDel As Integer = DtRECEP.Rows.Count - 1 To 0 Step -1
            If DtRECEP.Rows(iDel).RowState = DataRowState.Added Then
                DtRECEP.Rows.RemoveAt(iDel)
            End If
        Next

        '--Get next MaxRECID value
        GetNextID()

        ' Goes from folders to placemarks to geometry labels; only placemarks labelled "Point"
        ' produce rows, and "Polygon" ones are passed over.
        For idxNodeChild = 0 To TreeView1.Nodes(0).Nodes.Count - 1
            For Each objChildNode As TreeNode In TreeView1.Nodes(0).Nodes(idxNodeChild).Nodes
                For Each objChildNodeName As TreeNode In objChildNode.Nodes
                    If objChildNodeName.Text = "Point" Then
                        ' The placemark is found again by its index, and its tuples are read from
                        ' its first geometry node, where AddNode put them.
                        For Each objPointCoordnates As TreeNode In TreeView1.Nodes(0).Nodes(idxNodeChild).Nodes(objChildNode.Index).Nodes(0).Nodes
                            StatusLabel1.Text = "Creating receptor records..."
                            '--populate new record
                            'X_USERCOORD = long/E, Y_USERCOORD = lat/N
                            Dim rowValuesArray() As String = Split(objPointCoordnates.Text, ",")
                            ' IDs continue after the largest saved RECID for this county, air
                            ' basin and district. With a maximum of 41, three points get 42, 43
                            ' and 44. A second click before saving reads the same maximum, so the
                            ' unsaved rows of the earlier click are dropped first.
                            MaxRecID += 1
                            Dim newRECEProw As DataRowView
                            newRECEProw = SourceRECEP.AddNew
                            newRECEProw.Item(0) = MaxRecID
                            newRECEProw.Item(1) = txtCO.Text
                            newRECEProw.Item(2) = txtAB.Text
                            newRECEProw.Item(3) = txtDIS.Text
                            newRECEProw.Item(4) = txtRECGROUP.Text
                            ' The receptor name is the placemark's name as it appears in the tree.
                            newRECEProw.Item(5) = objChildNode.Text ' Name
                            newRECEProw.Item(6) = txtRECTYPE.Text
                            ' Marking the row as decimal degrees on WGS84 sends it down the DD
                            ' branch of UpdateRECEPRecords when saving.
                            newRECEProw.Item(8) = "DD" 'COORD_SYS
                            newRECEProw.Item(9) = "WGS84" 'DATUM
                            newRECEProw.Item(10) = "WGS84" 'ELLIPSOID 
                            newRECEProw.Item(11) = rowValuesArray(0) 'X_USERCOORD
                            newRECEProw.Item(12) = rowValuesArray(1) 'Y_USERCOORD
                            ' A tuple without an altitude leaves ELEV empty.
                            If rowValuesArray.Length > 2 Then newRECEProw.Item(24) = rowValuesArray(2) 'ELEV

                        Next
                    End If
                Next
            Next
        Next

        ' The count reported is the grid's total row count, not a tally kept by the loop.
        Dim RowCnt As Integer = DataGridView1.Rows.Count
        MsgBox(RowCnt.ToString & " receptor records were created.", MsgBoxStyle.Information, "Records Created")

        ONOFFSaveData()
    End Sub

    Private Sub txtRECGROUP_TextChanged(sender As Object, e As System.EventArgs) Handles txtRECGROUP.TextChanged
        ONOFFCreate()
    End Sub
    Private Sub txtRECTYPE_TextChanged(sender As Object, e As System.EventArgs) Handles txtRECTYPE.TextChanged
        ONOFFCreate()
    End Sub
    ''' <summary>
    ''' The save button follows the grid: enabled when it has rows, disabled when it is empty,
    ''' including after deletions.
    ''' </summary>
    Sub ONOFFSaveData()
        If DataGridView1.Rows.Count <> 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Sets MaxRecID to the largest non-zero RECID in RECEP for the current county, air basin and
    ''' district, or 0 if there is none, so the first new ID is 1.
    ''' </summary>
    Sub GetNextID()
        Dim fdeConnection As OleDbConnection
        Dim fdeCommand As OleDbCommand
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeCommand = New OleDbCommand

        Dim fSQL As String = "SELECT MAX(RECID) FROM RECEP WHERE RECID <> 0 AND CO=? AND AB=? AND DIS=?"
        fdeCommand.CommandText = fSQL
        ' OleDb binds "?" markers by position, so these three parameters have to stay in the order
        ' CO, AB, DIS. CO is converted with CInt, so txtCO must contain a whole number; AB and DIS
        ' are passed as text.
        fdeCommand.Parameters.AddWithValue("CO", CInt(txtCO.Text))
        fdeCommand.Parameters.AddWithValue("AB", txtAB.Text)
        fdeCommand.Parameters.AddWithValue("DIS", txtDIS.Text)
        fdeCommand.Connection = fdeConnection
        fdeCommand.Connection.Open()
        '--Get the last receptor record ID for this county, air basin and district
        If IsDBNull(fdeCommand.ExecuteScalar) Then
            '--There are no receptor records yet
            MaxRecID = 0
        Else
            '-- at least one receptor record exists
            MaxRecID = fdeCommand.ExecuteScalar
        End If
        fdeConnection.Close()
    End Sub


    ''' <summary>
    ''' The order matters: coordinates are derived first, the rows are then written to TempRECEP,
    ''' and only after that is TempRECEP copied into RECEP.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        StatusLabel1.Text = "Updating spatial data..."

        UpdateRECEPRecords()

        '--Save Changes to RECEP data adapter
        SaveRECEPData()
        StatusLabel1.Text = "Transferring data in progress..."
        ' The first call has already accepted every change, so this one finds no pending rows to
        ' send.
        SaveRECEPData()

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        Dim fdeConnection As OleDbConnection
        Dim fdeCommand As OleDbCommand
        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        fdeCommand = New OleDbCommand
        fdeCommand.Connection = fdeConnection
        fdeCommand.Connection.Open()
        Try
        ' The delete and the insert share a transaction. If either fails, Finally closes the
        ' connection and the uncommitted work is rolled back before the exception goes on to the
        ' caller.
        fdeCommand.Transaction = fdeConnection.BeginTransaction()

        ' Removes each RECEP row whose RECID, CO, AB, DIS and RECGROUP all match a staged row, so
        ' re-importing the same IDs replaces them instead of duplicating them.
        fdeCommand.CommandText = "DELETE * FROM RECEP WHERE EXISTS (SELECT * FROM TempRECEP WHERE (RECEP.RECID = TempRECEP.RECID) AND (RECEP.CO = TempRECEP.CO) AND (RECEP.AB = TempRECEP.AB) AND (RECEP.DIS = TempRECEP.DIS) AND( RECEP.RECGROUP = TempRECEP.RECGROUP))"
        fdeCommand.ExecuteNonQuery()

        ' With no target column list, the selected values fill RECEP's columns in order, so
        ' RECEP's column order must match this list. Only these 29 columns, indexes 0 to 28, are
        ' copied; later staging columns are not carried over.
        fdeCommand.CommandText = "INSERT INTO RECEP SELECT RECID, CO, AB, DIS, RECGROUP, RECNAME, RECTYPE, UTMZONE, COORD_SYS, DATUM, SPHEROID, X_USERCOORD, Y_USERCOORD, UE_NAD27, UN_NAD27, UE_NAD83, UN_NAD83, LAT_NAD83, LON_NAD83, X_TA83, Y_TA83, Xwork, Ywork, ZoneWork, ELEV, POPRES, POPWORK, LOC_METH, ARB_LOC_METH FROM TEMPRECEP"
        fdeCommand.ExecuteNonQuery()
        fdeCommand.Transaction.Commit()
        Finally
            fdeConnection.Close()
        End Try
        StatusLabel1.Text = "Ready"
        Me.Cursor = Cursors.Arrow
        ' Reloads the receptor data entry form so that it shows the rows just transferred.
        GlobalForms.RDERecDataEntry.LoadData()
        MsgBox(DataGridView1.Rows.Count.ToString & " records have been saved to your database.  Use the Receptor Data Entry Form to edit the records.", MsgBoxStyle.Information, "Records Saved")
    End Sub

    ''' <summary>
    ''' For each Added or Modified row with enough input, converts the user coordinate into UTM,
    ''' Albers and latitude/longitude for NAD27, NAD83 and WGS84, and writes the results back into
    ''' the row before it is saved. User UTM values are in kilometres and are multiplied by 1000 for
    ''' GeoTrans; GeoTrans UTM results are divided by 1000 before being stored.
    ''' </summary>
    Sub UpdateRECEPRecords()


        '--13-UTME_NAD27, 14-UTMN_NAD27, 15-UTME_NAD83, 16-UTMN_NAD83
        '--17-LAT_NAD83, 18-LONG_NAD83, 19-X_TA83, 20-Y_TA83
        '--29-LON_WGS84, 30-LAT_WGS84, 31-UTME_WGS84, 32-UTMN_WGS84

        ' EndEdit ends only the current row's edit: the row pending from the last AddNew (the view's
        ' last item) is committed first.
        If SourceRECEP.Count > 0 Then CType(SourceRECEP(SourceRECEP.Count - 1), DataRowView).EndEdit()
        ' Ends any edit still open on the current row, so every row reaches the loop with its
        ' edits committed.
        SourceRECEP.EndEdit()

        Dim iRow As DataRow
        Dim COORD_SYS As String
        Dim DATUM As String
        Dim UTMZONEUSR As Integer
        Dim UTMZONEOUT As Integer
        Dim UTMZONE As Integer
        Dim X_USERCOORD, Y_USERCOORD As Double

        Dim UTME_NAD27 As Double = 0
        Dim UTMN_NAD27 As Double = 0
        Dim UTME_NAD83 As Double = 0
        Dim UTMN_NAD83 As Double = 0

        Dim X_TA83 As Double = 0
        Dim Y_TA83 As Double = 0

        Dim YLAT_NAD83 As Double = 0
        Dim XLONG_NAD83 As Double = 0

        Dim UTME_WGS84 As Double = 0
        Dim UTMN_WGS84 As Double = 0

        Dim X_TA27 As Double = 0
        Dim Y_TA27 As Double = 0
        Dim X_TAWGS84 As Double = 0
        Dim Y_TAWGS84 As Double = 0

        Dim YLAT_NAD27 As Double = 0
        Dim XLONG_NAD27 As Double = 0

        Dim YLAT_WGS84 As Double = 0
        Dim XLONG_WGS84 As Double = 0


        ' Always False in this method, so the DD branch passes zone 0 and the UTM branch keeps the
        ' user's own zone.
        Dim alternate As Boolean = False

        ' These results are not reset per row. A COORD_SYS other than DD, TA, U10 or U11 leaves
        ' the row as it is.
        For Each iRow In DtRECEP.Rows

            ' Rows left Unchanged by an earlier save are skipped, so only new or edited rows are
            ' converted again.
            If (iRow.RowState = DataRowState.Added Or iRow.RowState = DataRowState.Modified) Then
                ' A row is converted only when UTMZONE (column 7) is set as well, unless
                ' COORD_SYS is DD, which needs no zone. Button2_Click leaves that column empty.
                If Not IsDBNull(iRow.Item(8)) _
                        And Not IsDBNull(iRow.Item(9)) _
                        And (Not IsDBNull(iRow.Item(7)) Or iRow.Item(8).ToString = "DD") _
                        And Not IsDBNull(iRow.Item(11)) _
                        And Not IsDBNull(iRow.Item(12)) Then
                    '--initialize geotrans
                    GeoTrans.GeoInitialize()

                    '--GeoTrans Convert
                    COORD_SYS = iRow.Item(8) 'COORD_SYS
                    DATUM = iRow.Item(9) 'DATUM
                    ' A DD row has no zone here, so UTMZONEOUT keeps its earlier value until the
                    ' DD branch sets it.
                    If Not IsDBNull(iRow.Item(7)) Then UTMZONEOUT = iRow.Item(7) 'UTMZONE
                    X_USERCOORD = iRow.Item(11) 'X_USERCOORD ' EAST LONG
                    Y_USERCOORD = iRow.Item(12) 'Y_USERCOORD '  NORTH LAT

                    Select Case COORD_SYS
                        Case "DD"
                            '--DECIMAL DEGREES
                            If alternate = True Then
                                ' Chooses the zone on the other side of -120: an X of -118 gives
                                ' zone 10 and an X of -121 gives zone 11.
                                If X_USERCOORD > -120 Then
                                    UTMZONEOUT = 10
                                Else
                                    UTMZONEOUT = 11
                                End If
                            Else
                                UTMZONEOUT = 0
                            End If

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            ' The last argument, UTMZONE, is the zone that is later written to
                            ' column 7.
                            GeoTrans.ConvertGeodeticToUTM(Y_USERCOORD, X_USERCOORD, UTMZONEOUT, UTME_NAD83, UTMN_NAD83, UTMZONE)
                            ' The row stores kilometres: an easting of 612345 from GeoTrans is
                            ' stored as 612.345.
                            UTME_NAD83 = UTME_NAD83 / 1000
                            UTMN_NAD83 = UTMN_NAD83 / 1000

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertGeodeticToUTM(Y_USERCOORD, X_USERCOORD, UTMZONEOUT, UTME_NAD27, UTMN_NAD27, UTMZONE)
                            UTME_NAD27 = UTME_NAD27 / 1000
                            UTMN_NAD27 = UTMN_NAD27 / 1000

                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertGeodeticToUTM(Y_USERCOORD, X_USERCOORD, UTMZONEOUT, UTME_WGS84, UTMN_WGS84, UTMZONE)
                            UTME_WGS84 = UTME_WGS84 / 1000
                            UTMN_WGS84 = UTMN_WGS84 / 1000

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            ' The datum pair is set again before each conversion because the
                            ' conversion calls take no datum argument, so each result depends on
                            ' the most recent SetDatumInputOutput.
                            GeoTrans.ConvertGeodeticToAlbers(Y_USERCOORD, X_USERCOORD, X_TA83, Y_TA83)

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertGeodeticToAlbers(Y_USERCOORD, X_USERCOORD, X_TA27, Y_TA27)

                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertGeodeticToAlbers(Y_USERCOORD, X_USERCOORD, X_TAWGS84, Y_TAWGS84)

                            ' When the input datum is already the target, the degrees are copied
                            ' unchanged instead of being converted to themselves.
                            If DATUM = "NAD83" Then
                                YLAT_NAD83 = Y_USERCOORD
                                XLONG_NAD83 = X_USERCOORD
                            Else
                                GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                                GeoTrans.ConvertGeodeticToGeodetic(Y_USERCOORD, X_USERCOORD, YLAT_NAD83, XLONG_NAD83)
                            End If

                            If DATUM = "NAD27" Then
                                YLAT_NAD27 = Y_USERCOORD
                                XLONG_NAD27 = X_USERCOORD
                            Else
                                GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                                GeoTrans.ConvertGeodeticToGeodetic(Y_USERCOORD, X_USERCOORD, YLAT_NAD27, XLONG_NAD27)
                            End If

                            If DATUM = "WGS84" Then
                                YLAT_WGS84 = Y_USERCOORD
                                XLONG_WGS84 = X_USERCOORD
                            Else
                                GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                                GeoTrans.ConvertGeodeticToGeodetic(Y_USERCOORD, X_USERCOORD, YLAT_WGS84, XLONG_WGS84)
                            End If
                        ' The user coordinate is an Albers X/Y pair here, and UTM, Albers and
                        ' geodetic values are all derived from it.
                        Case "TA"
                            '--TRUE ALBERS 83
                            UTMZONEOUT = 0 'not applicable

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            GeoTrans.ConvertAlbersToUTM(X_USERCOORD, Y_USERCOORD, UTMZONEOUT, UTME_NAD83, UTMN_NAD83, UTMZONE)
                            UTME_NAD83 = UTME_NAD83 / 1000
                            UTMN_NAD83 = UTMN_NAD83 / 1000

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertAlbersToUTM(X_USERCOORD, Y_USERCOORD, UTMZONEOUT, UTME_NAD27, UTMN_NAD27, UTMZONE)
                            UTME_NAD27 = UTME_NAD27 / 1000
                            UTMN_NAD27 = UTMN_NAD27 / 1000

                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertAlbersToUTM(X_USERCOORD, Y_USERCOORD, UTMZONEOUT, UTME_WGS84, UTMN_WGS84, UTMZONE)
                            UTME_WGS84 = UTME_WGS84 / 1000
                            UTMN_WGS84 = UTMN_WGS84 / 1000

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            ' As in the DD branch, a matching datum copies the user's Albers
                            ' values directly.
                            If DATUM = "NAD83" Then
                                X_TA83 = X_USERCOORD
                                Y_TA83 = Y_USERCOORD
                            Else
                                GeoTrans.ConvertAlbersToAlbers(X_USERCOORD, Y_USERCOORD, X_TA83, Y_TA83) 'zone = alb83
                            End If

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            If DATUM = "NAD27" Then
                                X_TA27 = X_USERCOORD
                                Y_TA27 = Y_USERCOORD
                            Else
                                GeoTrans.ConvertAlbersToAlbers(X_USERCOORD, Y_USERCOORD, X_TA27, Y_TA27) 'zone = alb83
                            End If

                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            If DATUM = "WGS84" Then
                                X_TAWGS84 = X_USERCOORD
                                Y_TAWGS84 = Y_USERCOORD
                            Else
                                GeoTrans.ConvertAlbersToAlbers(X_USERCOORD, Y_USERCOORD, X_TAWGS84, Y_TAWGS84) 'zone = alb83
                            End If

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            GeoTrans.ConvertAlbersToGeodetic(X_USERCOORD, Y_USERCOORD, YLAT_NAD83, XLONG_NAD83)
                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertAlbersToGeodetic(X_USERCOORD, Y_USERCOORD, YLAT_NAD27, XLONG_NAD27)
                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertAlbersToGeodetic(X_USERCOORD, Y_USERCOORD, YLAT_WGS84, XLONG_WGS84)

                        ' The user coordinate is a UTM pair in kilometres, in zone 10 or 11 as
                        ' named by COORD_SYS.
                        Case "U10", "U11"
                            '--UTM10 or UTM11
                            If COORD_SYS = "U10" Then
                                UTMZONEUSR = 10
                            Else
                                UTMZONEUSR = 11
                            End If
                            '--Pick one direction or another
                            If alternate = True Then
                                If UTMZONEUSR = 10 Then
                                    UTMZONEOUT = 11
                                Else
                                    UTMZONEOUT = 10
                                End If
                            Else
                                UTMZONEOUT = UTMZONEUSR
                            End If

                            ' With a matching datum the kilometre values are copied directly;
                            ' otherwise they are scaled to metres, converted, and scaled back, for
                            ' example 612.345 to 612345 and back.
                            If DATUM = "NAD83" And alternate = False Then
                                UTME_NAD83 = X_USERCOORD ' IN KM
                                UTMN_NAD83 = Y_USERCOORD ' IN KM
                                UTMZONE = UTMZONEUSR
                            Else
                                ' UTMZONE is set to the requested output zone before the call, and
                                ' the call receives it as its last argument.
                                UTMZONE = UTMZONEOUT
                                GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                                GeoTrans.ConvertUTMToUTM(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, UTME_NAD83, UTMN_NAD83, UTMZONE)
                                UTME_NAD83 = UTME_NAD83 / 1000
                                UTMN_NAD83 = UTMN_NAD83 / 1000
                            End If

                            If DATUM = "NAD27" And alternate = False Then
                                UTME_NAD27 = X_USERCOORD
                                UTMN_NAD27 = Y_USERCOORD
                            Else
                                UTMZONE = UTMZONEOUT
                                GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                                GeoTrans.ConvertUTMToUTM(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, UTME_NAD27, UTMN_NAD27, UTMZONE)
                                UTME_NAD27 = UTME_NAD27 / 1000
                                UTMN_NAD27 = UTMN_NAD27 / 1000
                            End If

                            If DATUM = "WGS84" And alternate = False Then
                                UTME_WGS84 = X_USERCOORD
                                UTMN_WGS84 = Y_USERCOORD
                            Else
                                UTMZONE = UTMZONEOUT
                                GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                                GeoTrans.ConvertUTMToUTM(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, UTME_WGS84, UTMN_WGS84, UTMZONE)
                                UTME_WGS84 = UTME_WGS84 / 1000
                                UTMN_WGS84 = UTMN_WGS84 / 1000
                            End If

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            ' Albers and geodetic results always start from the user's zone,
                            ' whatever output zone was picked.
                            GeoTrans.ConvertUTMToAlbers(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, X_TA83, Y_TA83)
                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertUTMToAlbers(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, X_TA27, Y_TA27)
                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertUTMToAlbers(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, X_TAWGS84, Y_TAWGS84)

                            GeoTrans.SetDatumInputOutput(DATUM, "NAD83")
                            GeoTrans.ConvertUTMToGeodetic(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, YLAT_NAD83, XLONG_NAD83)
                            GeoTrans.SetDatumInputOutput(DATUM, "NAD27")
                            GeoTrans.ConvertUTMToGeodetic(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, YLAT_NAD27, XLONG_NAD27)
                            GeoTrans.SetDatumInputOutput(DATUM, "WGS84")
                            GeoTrans.ConvertUTMToGeodetic(X_USERCOORD * 1000, Y_USERCOORD * 1000, UTMZONEUSR, YLAT_WGS84, XLONG_WGS84)
                        Case Else
                            ' Skips the write-back below, leaving rows with any other coordinate
                            ' system as they are.
                            Continue For
                    End Select

                    ' Column 7 is overwritten with the zone from the conversion, so DD rows
                    ' created without a zone end up with one.
                    iRow.Item(7) = UTMZONE
                    iRow.Item(13) = UTME_NAD27 'UTME_NAD27
                    iRow.Item(14) = UTMN_NAD27 'UTMN_NAD27
                    iRow.Item(15) = UTME_NAD83 'UTME_NAD83
                    iRow.Item(16) = UTMN_NAD83 'UTMN_NAD83
                    iRow.Item(17) = YLAT_NAD83 'LAT_NAD83
                    iRow.Item(18) = XLONG_NAD83 'LON_NAD83
                    iRow.Item(19) = X_TA83 'X_TA83
                    iRow.Item(20) = Y_TA83 'Y_TA83

                    iRow.Item(29) = XLONG_WGS84 'LON_WGS84
                    iRow.Item(30) = YLAT_WGS84 'LAT_WGS84
                    iRow.Item(31) = UTME_WGS84 'UTME_WGS84
                    iRow.Item(32) = UTMN_WGS84 'UTMN_WGS84
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds insert, update and delete commands from DaRECEP's SELECT, with bracket-quoted column
    ''' names, and sends each row according to its RowState. AcceptChanges then marks every row
    ''' Unchanged, so Button2_Click keeps these rows and UpdateRECEPRecords skips them until they
    ''' are edited.
    ''' </summary>
    Sub SaveRECEPData()
        SourceRECEP.EndEdit()
        Dim commandBuilder As New OleDbCommandBuilder(DaRECEP)
        commandBuilder.QuotePrefix = "["
        commandBuilder.QuoteSuffix = "]"
        DaRECEP.UpdateCommand = commandBuilder.GetUpdateCommand()
        DaRECEP.DeleteCommand = commandBuilder.GetDeleteCommand()
        DaRECEP.InsertCommand = commandBuilder.GetInsertCommand()
        DaRECEP.Update(DtRECEP)
        DtRECEP.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Each pass moves the position to the first row still selected and removes it. The selection
    ''' shrinks by one each time, so the counter only sets how many passes run.
    ''' </summary>
    Sub DeleteRecords()

        For i As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
            SourceRECEP.Position = DataGridView1.SelectedRows.Item(0).Index.ToString
            ' A removed saved row is marked Deleted and is deleted from TempRECEP on the next
            ' save; a removed Added row is simply dropped.
            SourceRECEP.RemoveCurrent()
        Next

        ONOFFSaveData()

    End Sub
    Private Sub DataGridView1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' Only the Delete key is handled; any other key is ignored here.
        If e.KeyCode = Keys.Delete Then
            DeleteRecords()
        End If
    End Sub

    Private Sub OpenKMLFileToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles OpenKMLFileToolStripMenuItem1.Click

        '--Get file to Import
        Dim FileDlgImport As New OpenFileDialog
        FileDlgImport.ShowDialog()

        ' A cancelled dialog leaves FileName empty, and nothing is loaded.
        If FileDlgImport.FileName <> "" Then
            filename = FileDlgImport.FileName
            Try
                ' Declare a new XmlDocument as doc and load XML items into it
                Dim doc As New System.Xml.XmlDocument

                ' A malformed file raises an XmlException, which is reported by the first Catch;
                ' file errors reach the general Catch.
                doc.Load(filename)

                '-- Empty the tree view before loading
                TreeView1.Nodes.Clear()

                ind = 0
                ' Starting at -1 means the first folder name read moves folderind to 0.
                folderind = -1

                'add nodes
                TreeView1.Nodes.Add("File: " & filename)

                ' Parsing starts at the root element, so flag, index and pnt are set before any
                ' leaf is reached.
                AddNode(doc.DocumentElement)

                TreeView1.Nodes(0).Expand()
                ' Expands the first folder; a file with no folder name makes this throw, and the
                ' general Catch shows its message.
                TreeView1.Nodes(0).Nodes(0).Expand()

                ' Called now because filename has just been set, which may enable Button2.
                ONOFFCreate()
            Catch xmlEx As System.Xml.XmlException
                System.Windows.Forms.MessageBox.Show(xmlEx.Message)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    Private Sub CloseToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles CloseToolStripMenuItem1.Click
        Me.Close()
    End Sub
End Class
