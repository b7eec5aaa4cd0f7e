Imports System.Data.OleDb
Public Class fdeEmsProcessInfo
    ''' <summary>
    ''' Record keys stored by SetDEVPRO and read by the Load handler's query, so SetDEVPRO must be
    ''' called before the form loads.
    ''' </summary>
    Private FACID As String
    Private CO As String
    Private AB As String
    Private DIS As String
    Private DEV As String
    Private PROID As String
    Private YEAR As String
    Private PRUNIT As String

    Private Sub txtSIC_TextChanged(sender As Object, e As EventArgs) Handles txtSIC.TextChanged
        ' Setting the default inside the handler raises TextChanged again, so updateSIC runs once
        ' for "9999" in the nested call and once more here.
        If txtSIC.Text = "" Then
            txtSIC.Text = "9999"
        End If
        updateSIC()
    End Sub

    ''' <summary>
    ''' TextBox5 is built from both the SIC and SCC boxes, so an edit to either code refreshes it.
    ''' </summary>
    Public Sub updateSIC()
        If txtSIC.Text <> "" Then
            TextBox3.Text = GetSICN(txtSIC.Text)
        End If
        TextBox5.Text = fdeAddFormPanels.GetREIC(txtSIC.Text, txtSCC.Text)
    End Sub

    Private Sub txtSCC_TextChanged(sender As Object, e As EventArgs) Handles txtSCC.TextChanged
        If txtSCC.Text = "" Then
            txtSCC.Text = "99999999"
        End If
        updateSCC()
    End Sub

    Public Sub updateSCC()
        If txtSCC.Text <> "" Then
            TextBox4.Text = GetSCCN(txtSCC.Text)
        End If
        TextBox5.Text = fdeAddFormPanels.GetREIC(txtSIC.Text, txtSCC.Text)
    End Sub

    Private Sub fdeEmsProcessInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim tblGeneric As New DataTable
        Dim conn As OleDbConnection
        Dim sSQL As String = ""

        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        conn.Open()

        ' OleDb matches "?" placeholders by position, not by name, so the AddWithValue calls below
        ' must keep this order, with YEAR before DEV.
        sSQL = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"

        Dim ad As New OleDbDataAdapter(sSQL, conn)
        ad.SelectCommand.Parameters.AddWithValue("@FACID", FACID)
        ad.SelectCommand.Parameters.AddWithValue("@CO", CO)
        ad.SelectCommand.Parameters.AddWithValue("@AB", AB)
        ad.SelectCommand.Parameters.AddWithValue("@DIS", DIS)
        ad.SelectCommand.Parameters.AddWithValue("@YEAR", YEAR)
        ad.SelectCommand.Parameters.AddWithValue("@DEV", DEV)
        ad.SelectCommand.Parameters.AddWithValue("@PROID", PROID)
        tblGeneric.Clear()
        ad.Fill(tblGeneric)
        conn.Close()

        Dim row As DataRow
        ' When no row matches, the boxes keep their current text. When several rows match, the
        ' last row's values remain. Assigning txtSIC and txtSCC raises their TextChanged handlers,
        ' which fill the description boxes; an empty SIC or SCC from the table becomes 9999 or
        ' 99999999.
        For Each row In tblGeneric.Rows
            txtSIC.Text = row.Item("SIC").ToString
            txtSCC.Text = row.Item("SCC").ToString

            If IsDBNull(row.Item("PR")) = False AndAlso String.IsNullOrEmpty(row.Item("PR").ToString) = False Then
                txtPR.Text = row.Item("PR").ToString
            Else
                txtPR.Text = ""
            End If

            If IsDBNull(row.Item("PRUNITS")) = False AndAlso String.IsNullOrEmpty(row.Item("PRUNITS").ToString) = False Then
                PRUNIT = row.Item("PRUNITS").ToString
            Else
                PRUNIT = ""
            End If

            ' PRUNIT is blank for both a null and an empty PRUNITS value, so both cases show
            ' "Missing".
            If PRUNIT <> "" Then
                txtPRUNITS.Text = GetProcessRateUnitDescription(PRUNIT)
            Else
                txtPRUNITS.Text = "Missing"
            End If

        Next

    End Sub

    ''' <summary>
    ''' The argument order (DEV, PROID, then year) differs from the query's placeholder order. Only
    ''' the Load handler's query depends on these fields.
    ''' </summary>
    Public Sub SetDEVPRO(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dDEV As String, ByVal dPROID As String, ByVal dYear As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        DEV = dDEV
        PROID = dPROID
        YEAR = dYear
    End Sub
End Class
