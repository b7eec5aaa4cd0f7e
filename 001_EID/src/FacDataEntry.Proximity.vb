' Works out a facility's receptor proximity from a Jet (Access) database. ReceptorProximity first
' reads the facility's coordinates and property boundary rings. It then calls StackProximity,
' which finds the shortest distance from any stack to any ring edge and sets the nostack field.
' Next it finds the shortest distance from a district receptor lying outside every ring to the
' boundary, and returns that distance plus the stack distance. Both functions share the form
' fields FACID, CO, AB, DIS, YEAR, ErrorCode, ProximityMethod and nostack. The save button stores
' the facility, copies its row into TEMPFACILITY2 and then recalculates scores.
Imports System.Data.OleDb

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns -1 when the facility row is missing or StackProximity reports it missing. Returns 0
    ''' when coordinates, boundary, stack or receptor data are missing, and the reason is written to
    ''' ProximityMethod. Otherwise it returns the receptor-to-boundary distance plus the stack
    ''' distance, rounded to two decimals.
    ''' </summary>
    Function ReceptorProximity() As Single

        Dim ACCDB As New System.Data.OleDb.OleDbConnection
        ' Each call opens its own connection. The Finally block closes it on every Exit Function
        ' inside the Try as well.
        ACCDB = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        ACCDB.Open()
        Try
        ' ErrorCode is set back to False only at the very end, so every early exit below leaves it
        ' True.
        ErrorCode = True
        Dim SQL As String
        SQL = " facid=? and co=? and ab=? and dis=? and year=?"
        Dim SQL1 As String
        ' This query has six positional placeholders, with year appearing twice. The extra @fyear
        ' value is added first so that it binds to the leading year=?, and the five key values
        ' follow in the order of the SQL fragment.
        SQL1 = "select * from facility where year=? and " & SQL
        Dim FACDA As New System.Data.OleDb.OleDbDataAdapter(SQL1, ACCDB)
        FACDA.SelectCommand.Parameters.AddWithValue("@fyear", If(YEAR, ""))
        AddFacilityKeyParameters(FACDA.SelectCommand, FACID, CO, AB, DIS, YEAR)
        Dim FACDT As New System.Data.DataTable
        FACDA.Fill(FACDT)
        ' A missing facility row is the only case where this function itself returns -1.
        If FACDT.Rows.Count = 0 Then
            MsgBox("Fatal error: can't find facility " & FACID)
            ReceptorProximity = -1
            Exit Function
        End If
        Dim rUTME As Double
        Dim rUTMN As Double
        Dim UTMZONE As Integer
        Dim msg As String
        ' If any one of the three columns is null, the proximity becomes 0. StackProximity checks
        ' only the two coordinate columns.
        If IsDBNull(FACDT.Rows(0).Item("x_ta83")) Or IsDBNull(FACDT.Rows(0).Item("y_ta83")) Or IsDBNull(FACDT.Rows(0).Item("utmzone")) Then
            msg = "Missing UTM coordinate for facility " & FACID & ".  Proximity assumed to be zero.  Receptor proximity factor = 1."
            MsgBox(msg)
            ProximityMethod = "Missing UTM coordinate for facility.  Proximity assumed to be zero.  Receptor proximity factor = 1."
            ReceptorProximity = 0
            Exit Function
        End If
        rUTME = FACDT.Rows(0).Item("x_ta83")
        rUTMN = FACDT.Rows(0).Item("y_ta83")
        UTMZONE = FACDT.Rows(0).Item("utmzone")

        Dim PropDT As DataTable
        Dim PROPDA As OleDbDataAdapter
        Dim proppntsDA As OleDbDataAdapter
        Dim proppntsDT As DataTable
        Dim i, j, k As Integer
        Dim Pmsg As String
        Dim px, py As Single
        Dim pid As Long
        Dim PropertyCount As Integer
        Dim ArrayCount As Integer()
        Dim XValue As Double()()
        Dim YValue As Double()()
        'Code added to address problem with only first property of multi-property facility being used 7/31/2015
        SQL1 = "select * from prop where " & SQL
        ' Each prop row is one property ring of the facility. Several rings are allowed and all of
        ' them are measured.
        PROPDA = New OleDbDataAdapter(SQL1, ACCDB)
        AddFacilityKeyParameters(PROPDA.SelectCommand, FACID, CO, AB, DIS, YEAR)
        PropDT = New Data.DataTable
        PROPDA.Fill(PropDT)
        If PropDT.Rows.Count = 0 Then
            Pmsg = "Missing property boundary data for facility " & FACID & ".  Proximity assumed to be zero.  Receptor proximity factor = 1."
            MsgBox(Pmsg)
            ProximityMethod = "Missing property boundary data for facility.  Proximity assumed to be zero.  Receptor proximity factor = 1."
            ReceptorProximity = 0
            Exit Function
        End If

        'redim arrays according to propertycount
        PropertyCount = PropDT.Rows.Count
        ' These are jagged arrays: one vertex array per ring, indexed by the same K as the prop
        ' rows.
        ReDim XValue(PropertyCount - 1)
        ReDim YValue(PropertyCount - 1)
        ReDim ArrayCount(PropertyCount - 1)

        For K = 0 To PropDT.Rows.Count - 1
            ' The ring id is concatenated straight from the prop row. Ordering by plotorder fixes
            ' the vertex sequence, and points with null coordinates are left out of the ring.
            SQL1 = "select * from proppnts where " & SQL & " and utme is not null and utmn is not null and id=" & PropDT.Rows(K)("id") & " order by id,plotorder"
            j = 0
            proppntsDA = New OleDbDataAdapter(SQL1, ACCDB)
            AddFacilityKeyParameters(proppntsDA.SelectCommand, FACID, CO, AB, DIS, YEAR)
            proppntsDT = New Data.DataTable
            proppntsDA.Fill(proppntsDT)
            ' ArrayCount holds the last index, not the count. A ring with no points gets -1 and
            ' empty arrays, so its edge loop never runs and its distance stays at 1000000.
            ArrayCount(K) = proppntsDT.Rows.Count - 1
            ReDim XValue(K)(proppntsDT.Rows.Count - 1)
            ReDim YValue(K)(proppntsDT.Rows.Count - 1)

            For i = 0 To proppntsDT.Rows.Count - 1
                ' Values pass through the Single variables px/py, so the stored Doubles carry
                ' Single precision.
                px = proppntsDT.Rows(i).Item("utme")
                py = proppntsDT.Rows(i).Item("utmn")
                XValue(K)(i) = px
                YValue(K)(i) = py
            Next i
        Next K
        Dim StackProx As Double
        ' This call must come before the receptor query, because it sets nostack, which is tested
        ' below.
        StackProx = StackProximity(FACID, CO, AB, DIS, YEAR)
        If StackProx = -1 Then
            ReceptorProximity = -1
            Exit Function
        End If
        ' -2 means missing facility coordinates and -3 means missing boundary. StackProximity has
        ' already written the reason to ProximityMethod, so the function just returns 0.
        If StackProx = -2 Or StackProx = -3 Then
            ReceptorProximity = 0
            Exit Function
        End If

        Dim RecDT As DataTable
        Dim RecDA As OleDbDataAdapter
        Dim ProximityCnt As Integer
        Dim pTest As Boolean
        Dim Proximity, HoldValue, Angle, HoldAngle, LEProx As Double
        Dim LEpid As Long
        Dim rx, ry As Single
        Dim Pi As POINTAPI
        Dim rP As Point
        Dim AP, RtoA, RtoB, BP As Vector
        Dim hobj As Double
        Dim S As Double
        Dim SideAB, Ac, Bc As Double
        Dim recid As Long
        Dim msg1 As String
        'start looking for closest receptor to the property boundary
        'get the coordinates of the receptor

        SQL1 = "select * from recep "
        ' Every receptor in the district is a candidate, not only those of this facility. Single
        ' quotes in DIS are doubled so they stay inside the string literal.
        SQL1 = SQL1 & " where x_ta83 is not null and y_ta83 is not null and dis='" & Replace(DIS, "'", "''") & "'"
        RecDA = New OleDbDataAdapter(SQL1, ACCDB)
        RecDT = New Data.DataTable
        RecDA.Fill(RecDT)
        ' 1000000 is the "nothing found yet" value. It is returned as-is (plus StackProx) if every
        ' receptor lies inside a ring.
        Proximity = 1000000
        If RecDT.Rows.Count = 0 Then
            ' nostack was set by StackProximity when the stack table had no rows for the facility.
            If nostack = True Then
                msg1 = "Missing stack and receptor data for facility " & FACID & ".  Proximity assumed to be zero.  Receptor proximity factor = 1."
                MsgBox(msg1)
                ProximityMethod = "Missing stack and receptor data for facility.  Proximity assumed to be zero.  Receptor proximity factor = 1."
                ReceptorProximity = 0
                Exit Function
            End If
            msg1 = "Missing receptor data " & FACID & ".  Proximity assumed to be zero.  Receptor proximity factor = 1.  Nearest stack to property line distance is " & StackProx
            MsgBox(msg1)
            ProximityMethod = "Missing receptor data for facility.  Proximity assumed to be zero.  Receptor proximity factor = 1.  Nearest stack to property line distance is " & StackProx
            ReceptorProximity = 0
            Exit Function
        End If

        For j = 0 To RecDT.Rows.Count - 1
            ' These rows are already filtered by the SQL. A null still jumps to Skip1, which drops
            ' the receptor.
            If IsDBNull(RecDT.Rows(j)("x_ta83")) Then GoTo Skip1
            rx = RecDT.Rows(j)("x_ta83")
            If IsDBNull(RecDT.Rows(j)("y_ta83")) Then GoTo Skip1
            ry = RecDT.Rows(j)("y_ta83")
            'get the coordinates of the receptor with these coordinates at origin
            rP.x = rx - rUTME
            rP.Y = ry - rUTMN
            ' CLng rounds the shifted position to whole units. The rounded copy is used only for
            ' the point-in-polygon test; distances use the unrounded rP.
            Pi.X = CLng(rP.x)
            Pi.Y = CLng(rP.Y)
            'now run the algorithm to find the shortest distance to the property boundary
            'The boundary will always be a closed polygon
            pTest = False

            ' LEProx collects the smallest edge distance over all rings for this receptor.
            LEProx = 1000000
            'Bug fix 2.1.5: keep track of the shortest distance of each ring since the proximity might be assigned a value from a prev ring.----------
            For ProximityCnt = 0 To PropertyCount - 1
                ' HoldValue is the smallest distance to the edges of the current ring.
                HoldValue = 1000000
                HoldAngle = 0
                ' The m_Points field is reallocated without Preserve for each ring, so it holds
                ' only the current ring's vertices when PointInPolygon runs.
                ReDim m_Points(ArrayCount(ProximityCnt))
                For pid = 0 To ArrayCount(ProximityCnt)
                    m_Points(pid).X = XValue(ProximityCnt)(pid)
                    m_Points(pid).Y = YValue(ProximityCnt)(pid)
                    ' The last vertex is paired with vertex 0, which closes the ring without a
                    ' repeated point.
                    If pid = ArrayCount(ProximityCnt) Then
                        LEpid = 0
                    Else
                        LEpid = pid + 1
                    End If
                    AP.x = XValue(ProximityCnt)(LEpid) - XValue(ProximityCnt)(pid)
                    AP.Y = YValue(ProximityCnt)(LEpid) - YValue(ProximityCnt)(pid)
                    BP.x = -AP.x
                    BP.Y = -AP.Y
                    ' RtoA is R minus A (pointing from A toward the receptor), and RtoB is R minus
                    ' B. The boundary values are used as stored against the shifted receptor.
                    RtoA.x = rP.x - XValue(ProximityCnt)(pid)
                    RtoA.Y = rP.Y - YValue(ProximityCnt)(pid)
                    RtoB.x = rP.x - XValue(ProximityCnt)(LEpid)
                    RtoB.Y = rP.Y - YValue(ProximityCnt)(LEpid)
                    'find the magnitude of 3 sides of triangles, AB,A to R and B to R
                    SideAB = VectorLength(RtoB)
                    Ac = VectorLength(RtoA)
                    Bc = VectorLength(AP)
                    ' A non-positive dot product means the receptor projects before A on the edge
                    ' line, so the nearest point of the segment is A itself.
                    If ScalarProduct(AP, RtoA) <= 0 Then
                        If Ac < HoldValue Then
                            HoldValue = Ac
                        End If
                    Else
                        ' The same test from B's side: the receptor projects past B, so the
                        ' nearest point is B.
                        If ScalarProduct(BP, RtoB) <= 0 Then
                            If SideAB < HoldValue Then
                                HoldValue = SideAB
                            End If
                        Else
                            If (Bc <= 0) Then
                                hobj = SideAB
                            Else
                                ' Heron's formula gives the triangle area, and twice the area
                                ' divided by the base is the perpendicular height. Example:
                                ' A=(0,0), B=(4,0), R=(2,3) gives sides 3.606, 3.606 and 4,
                                ' s=5.606, area 6, and height 2*6/4=3.
                                S = (SideAB + Ac + Bc) / 2
                                hobj = 2 * Math.Sqrt(S * (S - SideAB) * (S - Ac) * (S - Bc)) / Bc
                            End If
                            If (hobj < HoldValue) Then
                                HoldValue = hobj
                            End If
                        End If
                    End If

                    'find the angle from ap to ar
                    Angle = arcsin(CrossProduct(RtoB, RtoA) / (SideAB * Ac))
                    'find which quadrant
                    If ScalarProduct(RtoB, RtoA) < 0 Then
                        ' The cross product over the two lengths is the sine of the angle between
                        ' R-B and R-A. When their dot product is negative the angle is obtuse, so
                        ' the arcsin result is reflected to Pi minus it.
                        Angle = Math.PI - Angle
                    End If
                    HoldAngle = HoldAngle + Angle

                Next pid
                ' If the receptor lies inside any ring, it is marked and excluded from the
                ' minimum.
                If PointInPolygon(Pi.X, Pi.Y, ArrayCount(ProximityCnt), m_Points) Then
                    pTest = True
                End If

                'Bug fix 2.1.5: if assigned proximity is not less than shortest distance value, do not assign -----
                If HoldValue < LEProx Then
                    LEProx = HoldValue
                End If
            Next ProximityCnt
            ' The strict < keeps the earlier receptor on ties. The ProximityMethod text is rebuilt
            ' each time a closer receptor is found.
            If Not pTest Then
                HoldValue = LEProx
                If HoldValue < Proximity Then
                    Proximity = HoldValue
                    recid = CLng(RecDT.Rows(j)("recid"))
                    msg = "Receptor ID=" & recid & "  Name=" & RecDT.Rows(j)("recname").ToString()
                    ' The reported proximity already includes the stack-to-boundary distance.
                    msg = msg & "  Proximity=" & Format(Proximity + StackProx, "0.00") & " m"
                    msg = msg & "  UTM East=" & Format(RecDT.Rows(j)("x_ta83"), "0.00")
                    msg = msg & "  UTM North=" & Format(RecDT.Rows(j)("y_ta83"), "0.00")
                    ProximityMethod = msg
                End If
            End If
Skip1:
        Next j
        ReceptorProximity = Proximity
        ' With no stacks, the receptor loop still runs so that ProximityMethod can name the
        ' nearest receptor, but the result is forced to 0.
        If nostack = True Then
            msg1 = "Missing stack data for facility " & FACID & ".  Proximity assumed to be zero.  Receptor proximity factor = 1.  See nearest receptor info in ProximityMethod field."
            MsgBox(msg1)
            ProximityMethod = "Missing stack data for facility.  Proximity assumed to be zero.  Receptor proximity factor = 1.  Nearest receptor info: " & ProximityMethod
            ReceptorProximity = 0
        Else
            ' Format rounds to two decimals and the string is converted back to Single. Example:
            ' 152.347 + 20.1 gives "172.45", which becomes 172.45.
            ReceptorProximity = Format(ReceptorProximity + StackProx, "0.00")
        End If
        ErrorCode = False
        Finally
            ACCDB.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns the shortest distance from any stack to any edge of any property ring. Returns -1
    ''' when the facility is missing, -2 when its coordinates are missing and -3 when the boundary
    ''' is missing. Returns 0 with nostack True when there are no stack rows.
    ''' </summary>
    Function StackProximity(FACID As String, CO As String, AB As String, DIS As String, YEAR As String) As Double
        Dim ACCDB As New System.Data.OleDb.OleDbConnection
        ACCDB = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        ACCDB.Open()
        Try
        ErrorCode = True
        Dim SQL As String
        SQL = " facid=? and co=? and ab=? and dis=? and year=?"
        Dim SQL1 As String
        'Query information from facility table
        SQL1 = "select * from facility where " & SQL
        Dim FACDA As OleDbDataAdapter
        FACDA = New OleDbDataAdapter(SQL1, ACCDB)
        AddFacilityKeyParameters(FACDA.SelectCommand, FACID, CO, AB, DIS, YEAR)
        Dim FACDT As New Data.DataTable
        Dim rUTME As Double
        Dim rUTMN As Double
        Dim UTMZONE As Integer
        FACDA.Fill(FACDT)
        If FACDT.Rows.Count = 0 Then
            MsgBox("Fatal error: can't find facility " & FACID)
            StackProximity = -1
            Exit Function
        End If
        ' Only x/y are tested here. A null utmzone reaches the Integer assignment below.
        If IsDBNull(FACDT.Rows(0).Item("x_ta83")) Or IsDBNull(FACDT.Rows(0).Item("y_ta83")) Then
            MsgBox("Missing UTM coordinate for facility " & FACID & ".  Proximity assumed to be zero.  Receptor proximity factor = 1.")
            ProximityMethod = "Missing UTM coordinate for facility.  Proximity assumed to be zero.  Receptor proximity factor = 1."
            StackProximity = -2
            Exit Function
        End If
        rUTME = FACDT.Rows(0).Item("x_ta83")
        rUTMN = FACDT.Rows(0).Item("y_ta83")
        UTMZONE = FACDT.Rows(0).Item("utmzone")
        Dim PropDT As Data.DataTable
        Dim PROPDA As OleDbDataAdapter
        Dim proppntsDA As OleDbDataAdapter
        Dim proppntsDT As Data.DataTable
        Dim Pmsg As String
        Dim i, j, k As Integer
        Dim px, py As Single
        Dim pid As Long

        Dim PropertyCount As Integer
        Dim ArrayCount As Integer()
        Dim XValue As Double()()
        Dim YValue As Double()()
        SQL1 = "select * from prop where " & SQL
        PROPDA = New OleDbDataAdapter(SQL1, ACCDB)
        AddFacilityKeyParameters(PROPDA.SelectCommand, FACID, CO, AB, DIS, YEAR)
        PropDT = New Data.DataTable
        PROPDA.Fill(PropDT)
        If PropDT.Rows.Count = 0 Then
            Pmsg = "Missing property boundary data for facility " & FACID & ".  Proximity assumed to be zero.  Receptor proximity factor = 1."
            MsgBox(Pmsg)
            ProximityMethod = "Missing property boundary data for facility.  Proximity assumed to be zero.  Receptor proximity factor = 1."
            StackProximity = -3
            Exit Function
        End If

        'redim arrays according to propertycount
        PropertyCount = PropDT.Rows.Count
        ReDim XValue(PropertyCount - 1)
        ReDim YValue(PropertyCount - 1)
        ReDim ArrayCount(PropertyCount - 1)

        ' This builds the same jagged ring arrays as ReceptorProximity does, with ArrayCount
        ' holding each ring's last index.
        For K = 0 To PropDT.Rows.Count - 1
            SQL1 = "select * from proppnts where " & SQL & " and utme is not null and utmn is not null and id=" & PropDT.Rows(K)("id") & " order by id,plotorder"
            j = 0
            proppntsDA = New OleDbDataAdapter(SQL1, ACCDB)
            AddFacilityKeyParameters(proppntsDA.SelectCommand, FACID, CO, AB, DIS, YEAR)
            proppntsDT = New Data.DataTable
            proppntsDA.Fill(proppntsDT)
            ArrayCount(K) = proppntsDT.Rows.Count - 1
            ReDim XValue(K)(proppntsDT.Rows.Count - 1)
            ReDim YValue(K)(proppntsDT.Rows.Count - 1)

            For i = 0 To proppntsDT.Rows.Count - 1
                px = proppntsDT.Rows(i).Item("utme")
                py = proppntsDT.Rows(i).Item("utmn")
                XValue(K)(i) = px
                YValue(K)(i) = py
            Next i
        Next K
        Dim StackDA As OleDbDataAdapter
        Dim StackDT As Data.DataTable
        Dim StackCtr, PropertyCtr As Integer
        Dim MinimumDistance, HoldValue, Angle, HoldAngle As Double
        Dim LEpid As Long
        Dim rx, ry As Single
        Dim rP As Point
        Dim AP, RtoA, RtoB, BP As Vector
        Dim hobj As Double
        Dim S As Double
        Dim SideAB, Ac, Bc As Double
        SQL1 = "select * from stack where " & SQL
        StackDA = New OleDbDataAdapter(SQL1, ACCDB)
        AddFacilityKeyParameters(StackDA.SelectCommand, FACID, CO, AB, DIS, YEAR)
        StackDT = New Data.DataTable
        StackDA.Fill(StackDT)
        ' If stack rows exist but every one has null coordinates, 1000000 is returned and nostack
        ' stays False.
        MinimumDistance = 1000000
        If StackDT.Rows.Count = 0 Then
            StackProximity = 0
            ' ReceptorProximity reads this flag to decide between its missing-stack messages and a
            ' forced result of 0.
            nostack = True

            Exit Function
        End If
        nostack = False
        'start looking for closest stack to the property boundary
        'get the coordinates of the stack
        For StackCtr = 0 To StackDT.Rows.Count - 1
            ' A null coordinate jumps to Skip2, so that stack is ignored.
            If IsDBNull(StackDT.Rows(StackCtr)("xstk_ta83")) Then GoTo Skip2
            rx = StackDT.Rows(StackCtr)("xstk_ta83")
            If IsDBNull(StackDT.Rows(StackCtr)("ystk_ta83")) Then GoTo Skip2
            ry = StackDT.Rows(StackCtr)("ystk_ta83")
            'get the coordinates of the stack with these coordinates at origin
            rP.x = rx - rUTME
            rP.Y = ry - rUTMN
            'now run the algorithm to find the shortest distance to the property boundary
            'The boundary will always be a closed polygon
            'Instead of closing it from the end to the beginning, the algorithm is modified so 
            'the 'next' property point is linked to the beginning of the polygon if we are at the
            'last property point.
            For PropertyCtr = 0 To PropertyCount - 1
                ' No point-in-polygon test is made here, so a stack inside the property is still
                ' measured to its nearest edge.
                HoldValue = 1000000
                HoldAngle = 0
                For pid = 0 To ArrayCount(PropertyCtr)
                    If pid = ArrayCount(PropertyCtr) Then
                        LEpid = 0
                    Else
                        LEpid = pid + 1
                    End If
                    AP.x = XValue(PropertyCtr)(LEpid) - XValue(PropertyCtr)(pid)
                    AP.Y = YValue(PropertyCtr)(LEpid) - YValue(PropertyCtr)(pid)
                    BP.x = -AP.x
                    BP.Y = -AP.Y
                    RtoA.x = rP.x - XValue(PropertyCtr)(pid)
                    RtoA.Y = rP.Y - YValue(PropertyCtr)(pid)
                    RtoB.x = rP.x - XValue(PropertyCtr)(LEpid)
                    RtoB.Y = rP.Y - YValue(PropertyCtr)(LEpid)
                    'find the magnitude of 3 sides of triangles, AB,A to R and B to R
                    SideAB = VectorLength(RtoB)
                    Ac = VectorLength(RtoA)
                    Bc = VectorLength(AP)
                    ' These are the same segment-distance cases as in ReceptorProximity: nearest
                    ' to A, nearest to B, or the perpendicular height from Heron's formula.
                    If ScalarProduct(AP, RtoA) <= 0 Then
                        If Ac < HoldValue Then
                            HoldValue = Ac
                        End If
                    Else
                        If ScalarProduct(BP, RtoB) <= 0 Then
                            If SideAB < HoldValue Then
                                HoldValue = SideAB
                            End If
                        Else
                            If (Bc <= 0) Then
                                hobj = SideAB
                            Else
                                S = (SideAB + Ac + Bc) / 2
                                hobj = 2 * Math.Sqrt(S * (S - SideAB) * (S - Ac) * (S - Bc)) / Bc
                            End If
                            If (hobj < HoldValue) Then
                                HoldValue = hobj
                            End If
                        End If
                    End If

                    'find the angle from ap to ar
                    Angle = arcsin(CrossProduct(RtoB, RtoA) / (SideAB * Ac))
                    'find which quadrant
                    If ScalarProduct(RtoB, RtoA) < 0 Then
                        Angle = Math.PI - Angle
                    End If

                    HoldAngle = HoldAngle + Angle
                Next pid
                ' MinimumDistance keeps the minimum over every stack and every ring.
                If HoldValue < MinimumDistance Then MinimumDistance = HoldValue
            Next PropertyCtr

Skip2:
        Next StackCtr
        StackProximity = MinimumDistance
        ErrorCode = False
        Finally
            ACCDB.Close()
        End Try
    End Function

    Private Sub txtPROXIMITY_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPROXIMITY.KeyUp
        ' Any key release in the proximity box replaces the method text, so a computed explanation
        ' is lost once the user types.
        txtProximityMethod.Text = "Proximity manually edited by user as " & txtPROXIMITY.Text
    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim msgString As String
        ' These messages only warn. Saving goes ahead either way.
        If txtPROXIMITY.Text = "" Then
            msgString = "Please make sure the receptor proximity is calculated or entered.  If there is no proximity available, then HARP assumes it is zero and the receptor proximity factor will be 1."
            MsgBox(msgString)
        End If
        If chkDPA.Checked Then
            msgString = "When a release or release height is not associated with a process, a zero release height is assumed in the prioritization score calculation for the Dispersion Adjustment Procedure."
            MsgBox(msgString)
        End If
        ' The facility is saved first, so the TEMPFACILITY2 copy and the scores use the stored
        ' values.
        Call SaveFACData()

        ' LoadTempFacTable returns True on failure, and in that case scoring is skipped.
        If LoadTempFacTable() Then
            Exit Sub
        End If

        CalculateScores()
    End Sub

    Function LoadTempFacTable() As Boolean
        'Update the tempfacility2 table if Facility table is updated in case user goes to the FastEIA screen afterwards-----------        
        Dim AccessConn As OleDb.OleDbConnection = Nothing
        Try
            AccessConn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
            Dim AccessComm As New OleDb.OleDbCommand
            ' Jet syntax that empties the whole table, so afterwards it holds only the current
            ' facility's row. The delete is already done when the insert runs, so a failing insert
            ' leaves the table empty.
            Dim deleteSQL As String = "DELETE * FROM TEMPFACILITY2"
            AccessComm.CommandText = deleteSQL
            AccessComm.Connection = AccessConn
            AccessConn.Open()
            AccessComm.ExecuteNonQuery()
            Dim insertSQL As String = "INSERT INTO TEMPFACILITY2 "
            insertSQL = insertSQL & BuildTempFacSQL()
            AccessComm.CommandText = insertSQL
            ' OleDb binds by position, so these must follow the placeholder order in
            ' BuildTempFacSQL: year, facid, co, ab, dis.
            AccessComm.Parameters.AddWithValue("@year", If(YEAR, ""))
            AccessComm.Parameters.AddWithValue("@facid", If(FACID, ""))
            AccessComm.Parameters.AddWithValue("@co", If(CO, ""))
            AccessComm.Parameters.AddWithValue("@ab", If(AB, ""))
            AccessComm.Parameters.AddWithValue("@dis", If(DIS, ""))
            AccessComm.ExecuteNonQuery()
            AccessConn.Close()
            ' False signals success to the caller.
            Return False
        Catch ex As Exception
            If AccessConn IsNot Nothing Then AccessConn.Close()
            MsgBox("Populating Tempfacility2 table failed: " & ex.ToString)
            Return True
        End Try
    End Function


    Function BuildTempFacSQL() As String
        Dim thesql As String
        ' The INSERT has no column list, so these selected columns fill TEMPFACILITY2 by position.
        ' Their order must match that table's columns.
        thesql = "SELECT facility.facid, facility.fname, facility.co, facility.ab, facility.dis, facility.Year, "
        thesql = thesql & "PriorityMultiplier, CAN_PRI_MULT, CHRONIC_PRI_MULT, Proximity, ProximityMethod, RPF50m, PopDenFact, "
        thesql = thesql & "OtherFact1N, OtherFact1, OtherFact2N, OtherFact2, OtherFact3N, OtherFact3, "
        thesql = thesql & "AnnualOpHour FROM FACILITY "
        ' Rows with FACID 0 are never copied.
        thesql = thesql & "WHERE facility.FACID <> 0"
        thesql = thesql & " AND facility.Year=?"
        thesql = thesql & " and facid = ?"
        thesql = thesql & " and " & "co = ?"
        thesql = thesql & " and " & "ab = ?"
        thesql = thesql & " and " & "dis = ?"
        thesql = thesql & " Order by "
        thesql = thesql & "facility.facid, "
        thesql = thesql & "facility.co, "
        thesql = thesql & "facility.ab, "
        thesql = thesql & "facility.dis"
        BuildTempFacSQL = thesql
    End Function

    ''' <summary>
    ''' Names are ignored by OleDb; only order counts. This order matches the " facid=? and co=? and
    ''' ab=? and dis=? and year=?" fragment. A Nothing value is sent as an empty string.
    ''' </summary>
    Private Shared Sub AddFacilityKeyParameters(ByVal command As OleDbCommand, ByVal facidValue As String, ByVal coValue As String, ByVal abValue As String, ByVal disValue As String, ByVal yearValue As String)
        command.Parameters.AddWithValue("@facid", If(facidValue, ""))
        command.Parameters.AddWithValue("@co", If(coValue, ""))
        command.Parameters.AddWithValue("@ab", If(abValue, ""))
        command.Parameters.AddWithValue("@dis", If(disValue, ""))
        command.Parameters.AddWithValue("@year", If(yearValue, ""))
    End Sub

End Class
