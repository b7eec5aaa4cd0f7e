Imports System.Data.OleDb

''' <summary>
''' Adds to the facility list every facility whose location lies within the radius (km) of an origin
''' given in UTM 10/11 (km), Teale Albers (m) or latitude/longitude on NAD27, NAD83 or WGS84. The
''' origin can be typed, or taken from a facility, a receptor or a street address.
''' </summary>
Public Class FacilitiesByRange

    Private Sub FacilitiesByRange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FfacByRange = Me
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        Dim cmd As New OleDbCommand("SELECT DISTINCT YEAR FROM FACILITY ORDER BY YEAR", conn)
        conn.Open()
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            ComboBox1.Items.Add(dr("YEAR").ToString)
        End While
        dr.Close()
        conn.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FacSelect As New SelectForm
        FacSelect.FormSettings(SelectForm.TrgtCntrl.setOriginToFac, SelectForm.FormTyp.FacilityList, "Select Origin Facility", "Select Facility", False, True)
        FacSelect.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim RecSelect As New SelectForm
        RecSelect.FormSettings(SelectForm.TrgtCntrl.setOriginToRecep, SelectForm.FormTyp.ReceptorList, "Select Origin Receptor", "Select Receptor", False, True)
        RecSelect.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim Address As New GetCoordFromAddress
        Address.ShowDialog()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Not IsNumeric(TextBox8.Text) Or Not IsNumeric(TextBox7.Text) Or Not IsNumeric(TextBox1.Text) Then
            MsgBox("Please enter the origin's X and Y coordinates and the radius as numbers.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim Found As List(Of String) = FacilitiesWithinRadius()
            If MsgBox(Found.Count & " records will be added to the list.  Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            For Each FacStr As String In Found
                GlobalForms.FLists.AddNewRecord(FacStr)
            Next
        Catch ex As Exception
            MsgBox("Failed adding to facility list by radius: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Close()
    End Sub

    ''' <summary>
    ''' The facilities (of the year chosen, or of every year) within the radius, each as
    ''' FACID|FNAME|CO|AB|DIS|YEAR. Facilities without a location are left out.
    ''' </summary>
    Friend Function FacilitiesWithinRadius() As List(Of String)
        Dim OriginSys As String = If(RadioButton1.Checked, "U10", If(RadioButton2.Checked, "U11", If(RadioButton3.Checked, "TA", "DD")))
        Dim OriginDatum As String = If(RadioButton5.Checked, "NAD27", If(RadioButton7.Checked, "WGS84", "NAD83"))
        Dim OriginLat, OriginLon As Double
        ToLatLon(OriginSys, OriginDatum, CDbl(TextBox8.Text), CDbl(TextBox7.Text), OriginLat, OriginLon)

        Dim Found As New List(Of String)
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase)
        Dim cmd As New OleDbCommand("SELECT FACID, FNAME, CO, AB, DIS, YEAR, COORD_SYS, DATUM, X_USERCOORD, Y_USERCOORD FROM FACILITY WHERE FACID <> 0", conn)
        If Trim(ComboBox1.Text) <> "" Then
            cmd.CommandText = cmd.CommandText & " AND YEAR = ?"
            cmd.Parameters.AddWithValue("?", Val(ComboBox1.Text))
        End If
        cmd.CommandText = cmd.CommandText & " ORDER BY FACID"
        conn.Open()
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            If IsNumeric(dr("X_USERCOORD").ToString) And IsNumeric(dr("Y_USERCOORD").ToString) Then
                Dim Lat, Lon As Double
                ToLatLon(dr("COORD_SYS").ToString, dr("DATUM").ToString, CDbl(dr("X_USERCOORD")), CDbl(dr("Y_USERCOORD")), Lat, Lon)
                If DistanceKm(OriginLat, OriginLon, Lat, Lon) <= CDbl(TextBox1.Text) Then
                    Found.Add(dr("FACID").ToString & "|" & dr("FNAME").ToString & "|" & dr("CO").ToString & "|" & dr("AB").ToString & "|" & dr("DIS").ToString & "|" & dr("YEAR").ToString)
                End If
            End If
        End While
        dr.Close()
        conn.Close()
        Return Found
    End Function

    ''' <summary>
    ''' Latitude and longitude on NAD83 of a point given as X/Y in its coordinate system (UTM in km,
    ''' Teale Albers in m, DD as longitude/latitude) and datum.
    ''' </summary>
    Private Sub ToLatLon(ByVal CoordSys As String, ByVal Datum As String, ByVal X As Double, ByVal Y As Double, ByRef Lat As Double, ByRef Lon As Double)
        SetDatumInputOutput(If(Datum = "", "NAD83", Datum), "NAD83")
        Select Case UCase(CoordSys)
            Case "U10", "U11"
                ConvertUTMToGeodetic(X * 1000, Y * 1000, CLng(Mid(CoordSys, 2)), Lat, Lon)
            Case "TA"
                ConvertAlbersToGeodetic(X, Y, Lat, Lon)
            Case Else
                ConvertGeodeticToGeodetic(Y, X, Lat, Lon)
        End Select
    End Sub

    ''' <summary>
    ''' Great-circle distance in km between two latitude/longitude points.
    ''' </summary>
    Friend Shared Function DistanceKm(ByVal Lat1 As Double, ByVal Lon1 As Double, ByVal Lat2 As Double, ByVal Lon2 As Double) As Double
        Dim Rad As Double = Math.PI / 180
        Dim h As Double = Math.Sin((Lat2 - Lat1) * Rad / 2) ^ 2 + Math.Cos(Lat1 * Rad) * Math.Cos(Lat2 * Rad) * Math.Sin((Lon2 - Lon1) * Rad / 2) ^ 2
        Return 2 * 6371.0088 * Math.Asin(Math.Sqrt(h))
    End Function
End Class
