' Shows per-pollutant emission totals for one facility or one area process in a ListView, with a
' window title and a record count. WinSettingsFAC or WinSettingsAREA stores the window type and
' key values, and the Load handler uses that type to set the title and call one or two populate
' methods. Each populate method runs a parameterized Jet query that joins EMISSION from CDatabase
' to a POLLUTANT table in another database file, groups the rows by pollutant and sums the
' emissions. It then adds one list item per result row. FACUPopulateListView and
' AREAUPopulateListView append to the list while the others rebuild it, so the order of calls
' decides which columns exist. Column clicks re-sort through a ListViewColumnSorter, and
' AltRowColor restores the alternating row colors.
Imports System.Data.OleDb
Imports ClosedXML.Excel

Public Class EmissionSummaryForm

    ''' <summary>
    ''' Set only by WinSettingsFAC or WinSettingsAREA and read by the Load handler, so one of them
    ''' must run before the form is shown.
    ''' </summary>
    Private ESWType As String
#Region "FirstSectionVariables_and_Methods"

    ''' <summary>
    ''' Facility key values from WinSettingsFAC. The facility queries bind them as parameters, and
    ''' the Load handler builds the title from the ID, name and year.
    ''' </summary>
    Dim fesFacID As String
    Dim fesFname As String
    Dim fesYear As String
    Dim fesCO As String
    Dim fesAB As String
    Dim fesDIS As String

    ''' <summary>
    ''' Area key values from WinSettingsAREA, used the same way by the AREA queries and the title.
    ''' They stay unset in a facility window.
    ''' </summary>
    Dim aesProID As String
    Dim aesPRDESC As String
    Dim aesYear As String
    Dim aesCO As String
    Dim aesAB As String
    Dim aesDIS As String

    Public Sub WinSettingsFAC(ByVal WinType As String, ByVal FACID As String, ByVal FNAME As String, ByVal YEAR As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String)
        ESWType = WinType
        fesFacID = FACID
        fesFname = FNAME
        fesYear = YEAR
        fesCO = CO
        fesAB = AB
        fesDIS = DIS
    End Sub
    Public Sub WinSettingsAREA(ByVal WinType As String, ByVal PROID As String, ByVal PRDESC As String, ByVal YEAR As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String)
        ESWType = WinType
        aesProID = PROID
        aesPRDESC = PRDESC
        aesYear = YEAR
        aesCO = CO
        aesAB = AB
        aesDIS = DIS
    End Sub
    ''' <summary>
    ''' Clears and rebuilds the list with one row per pollutant for the facility key, limited to
    ''' pollutants whose POL_TYPE is 'C'. POL_TYPE is added to GROUP BY so that the HAVING clause
    ''' may test it.
    ''' </summary>
    Public Sub FACCPopulateListView()
        Dim RecNo = 0
        ListView1.Items.Clear()
        ListView1.Columns.Clear()
        Dim UConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables))
        Dim CConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase))
        Dim cmd As New OleDbCommand
        Dim Ufld As String

        Dim UCriteria As String

        Ufld = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.EMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        ' The bracketed path names another Jet database file, so POLLUTANT is read from the
        ' utility tables file while EMISSION comes through the CDatabase connection that the
        ' command opens.
        Ufld = Ufld & " FROM EMISSION INNER JOIN [" & CCEIDARSUtilityTables & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        Ufld = Ufld & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR, POLLUTANT.POL_TYPE"
        ' The parenthesis opened after HAVING is closed by the extra one at the end of the last
        ' criterion, so edits to either string must keep them balanced.
        Ufld = Ufld & " HAVING ("
        ' Every grouped column except POL and POLN is fixed by these criteria, so each result row
        ' is one pollutant with EMS summed over its matching EMISSION rows. For example, three
        ' rows of one pollutant with EMS 1.5, 2.0 and 0.5 become one list row showing their sum,
        ' 4.
        UCriteria = "((EMISSION.FACID)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.CO)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.AB)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.DIS)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.YEAR)=?) AND ((POLLUTANT.POL_TYPE)='C'))"

        cmd.CommandText = Ufld & UCriteria
        ' OleDb binds ? placeholders by position, not by name, so these calls must keep the
        ' placeholder order FACID, CO, AB, DIS, YEAR.
        cmd.Parameters.AddWithValue("@FACID", fesFacID)
        cmd.Parameters.AddWithValue("@CO", fesCO)
        cmd.Parameters.AddWithValue("@AB", fesAB)
        cmd.Parameters.AddWithValue("@DIS", fesDIS)
        cmd.Parameters.AddWithValue("@YEAR", fesYear)
        cmd.Connection = CConnection
        cmd.Connection.Open()
        Dim UREADER As OleDbDataReader = cmd.ExecuteReader

        UConnection.Close()
        'setting listview view
        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.LabelEdit = False
        ListView1.GridLines = True

        ' The columns are recreated after being cleared at the top. The reader loop fills them in
        ' order: POL as item text, then POLN, then the sum.
        ListView1.Columns.Add("Pollutant ID", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Pollutant Name", 150, HorizontalAlignment.Left)
        ListView1.Columns.Add("Annual Emissions", 100, HorizontalAlignment.Right)
        ' An empty result leaves the three columns with no rows.
        While UREADER.Read()
            Dim EMSITEM As New ListViewItem(UREADER("POL").ToString)
            EMSITEM.SubItems.Add(UREADER("POLN").ToString)
            EMSITEM.SubItems.Add(UREADER("SumOfEMS").ToString)

            ListView1.Items.Add(EMSITEM)

            RecNo = RecNo + 1

        End While
        UREADER.Close()
        ' Recolors after loading so the colors alternate from the first row.
        AltRowColor()

    End Sub
    ''' <summary>
    ''' Same query and display as FACCPopulateListView but without the POL_TYPE filter, so every
    ''' pollutant matching the facility key is listed.
    ''' </summary>
    Public Sub FACTPopulateListView()
        Dim RecNo = 0
        ListView1.Items.Clear()
        ListView1.Columns.Clear()
        Dim UConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        Dim CConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase))
        Dim cmd As New OleDbCommand
        Dim Ufld As String

        Dim UCriteria As String

        Ufld = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.EMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " FROM EMISSION INNER JOIN [" & CCEIDARSUtilityTables & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        Ufld = Ufld & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " HAVING ("
        UCriteria = "((EMISSION.FACID)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.CO)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.AB)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.DIS)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.YEAR)=?))"


        cmd.CommandText = Ufld & UCriteria
        cmd.Parameters.AddWithValue("@FACID", fesFacID)
        cmd.Parameters.AddWithValue("@CO", fesCO)
        cmd.Parameters.AddWithValue("@AB", fesAB)
        cmd.Parameters.AddWithValue("@DIS", fesDIS)
        cmd.Parameters.AddWithValue("@YEAR", fesYear)
        cmd.Connection = CConnection
        cmd.Connection.Open()
        Dim UREADER As OleDbDataReader = cmd.ExecuteReader

        UConnection.Close()
        'setting listview view
        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.LabelEdit = False
        ListView1.GridLines = True

        ListView1.Columns.Add("Pollutant ID", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Pollutant Name", 150, HorizontalAlignment.Left)
        ListView1.Columns.Add("Annual Emissions", 100, HorizontalAlignment.Right)
        While UREADER.Read()
            Dim EMSITEM As New ListViewItem(UREADER("POL").ToString)
            EMSITEM.SubItems.Add(UREADER("POLN").ToString)
            EMSITEM.SubItems.Add(UREADER("SumOfEMS").ToString)

            ListView1.Items.Add(EMSITEM)

            RecNo = RecNo + 1

        End While

        UREADER.Close()
        AltRowColor()

    End Sub

    ''' <summary>
    ''' Neither clears the items nor creates columns; it appends its rows to whatever the list
    ''' already holds. Under the "FAC" type it runs after FACPopulateListView, so its rows fall
    ''' under the columns built there. It joins POLLUTANT from UDDatabase instead of the utility
    ''' tables file, with the same facility filters.
    ''' </summary>
    Public Sub FACUPopulateListView()

        Dim RecNo = 0

        Dim UConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UDDatabase & ""))
        Dim CConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & ""))
        Dim cmd As New OleDbCommand
        Dim Ufld As String

        Dim UCriteria As String

        Ufld = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.EMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " FROM EMISSION INNER JOIN [" & UDDatabase & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        Ufld = Ufld & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " HAVING ("
        UCriteria = "((EMISSION.FACID)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.CO)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.AB)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.DIS)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.YEAR)=?))"

        cmd.CommandText = Ufld & UCriteria
        cmd.Parameters.AddWithValue("@FACID", fesFacID)
        cmd.Parameters.AddWithValue("@CO", fesCO)
        cmd.Parameters.AddWithValue("@AB", fesAB)
        cmd.Parameters.AddWithValue("@DIS", fesDIS)
        cmd.Parameters.AddWithValue("@YEAR", fesYear)
        cmd.Connection = CConnection
        cmd.Connection.Open()
        Dim UREADER As OleDbDataReader = cmd.ExecuteReader

        UConnection.Close()

        While UREADER.Read()
            Dim EMSITEM As New ListViewItem(UREADER("POL").ToString)
            EMSITEM.SubItems.Add(UREADER("POLN").ToString)
            EMSITEM.SubItems.Add(UREADER("SumOfEMS").ToString)

            ListView1.Items.Add(EMSITEM)

            RecNo = RecNo + 1

        End While

        UREADER.Close()
        ' Coloring runs over the whole list, so rows from both facility queries alternate as one
        ' sequence.
        AltRowColor()

    End Sub

    ''' <summary>
    ''' The query matches FACTPopulateListView. In a "FAC" window this runs first and supplies the
    ''' columns and first rows that FACUPopulateListView then extends.
    ''' </summary>
    Public Sub FACPopulateListView()
        Dim RecNo = 0
        ListView1.Items.Clear()
        ListView1.Columns.Clear()
        Dim UConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        Dim CConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase))
        Dim cmd As New OleDbCommand
        Dim Ufld As String
       
        Dim UCriteria As String

        Ufld = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.EMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " FROM EMISSION INNER JOIN [" & CCEIDARSUtilityTables & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        Ufld = Ufld & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " HAVING ("
        UCriteria = "((EMISSION.FACID)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.CO)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.AB)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.DIS)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.YEAR)=?))"

        cmd.CommandText = Ufld & UCriteria
        cmd.Parameters.AddWithValue("@FACID", fesFacID)
        cmd.Parameters.AddWithValue("@CO", fesCO)
        cmd.Parameters.AddWithValue("@AB", fesAB)
        cmd.Parameters.AddWithValue("@DIS", fesDIS)
        cmd.Parameters.AddWithValue("@YEAR", fesYear)
        cmd.Connection = CConnection
        cmd.Connection.Open()
        Dim UREADER As OleDbDataReader = cmd.ExecuteReader

        UConnection.Close()
        'setting listview view
        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.LabelEdit = False
        ListView1.GridLines = True

        ListView1.Columns.Add("Pollutant ID", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Pollutant Name", 150, HorizontalAlignment.Left)
        ListView1.Columns.Add("Annual Emissions", 100, HorizontalAlignment.Right)
        While UREADER.Read()
            Dim EMSITEM As New ListViewItem(UREADER("POL").ToString)
            EMSITEM.SubItems.Add(UREADER("POLN").ToString)
            EMSITEM.SubItems.Add(UREADER("SumOfEMS").ToString)

            ListView1.Items.Add(EMSITEM)

            RecNo = RecNo + 1

        End While

        UREADER.Close()
        AltRowColor()

    End Sub

    '****** AREA TABLE Summary
    Public Sub AREAUPopulateListView()

        ' Appends to the list without clearing it or adding columns. In an "AREA" window it
        ' follows AREAPopulateListView and reuses that method's columns. POLLUTANT is joined from
        ' UDDatabase here.
        Dim RecNo = 0

        Dim UConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UDDatabase & ""))
        Dim CConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & ""))
        Dim cmd As New OleDbCommand
        Dim Ufld As String

        Dim UCriteria As String

        ' Sums UNREMS rather than EMS under the same SumOfEMS alias, so the reader loop matches
        ' the facility methods.
        Ufld = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.UNREMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.DEV, EMISSION.PROID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " FROM EMISSION INNER JOIN [" & UDDatabase & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        Ufld = Ufld & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.DEV, EMISSION.PROID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " HAVING ("
        ' FACID and DEV are fixed to the literal 0, so only PROID, CO, AB, DIS and YEAR are
        ' placeholders, and the bound values must start with PROID.
        UCriteria = "((EMISSION.FACID)=0)"
        UCriteria = UCriteria & " AND ((EMISSION.DEV)=0)"
        UCriteria = UCriteria & " AND ((EMISSION.PROID)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.CO)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.AB)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.DIS)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.YEAR)=?))"


        cmd.CommandText = Ufld & UCriteria
        cmd.Parameters.AddWithValue("@PROID", aesProID)
        cmd.Parameters.AddWithValue("@CO", aesCO)
        cmd.Parameters.AddWithValue("@AB", aesAB)
        cmd.Parameters.AddWithValue("@DIS", aesDIS)
        cmd.Parameters.AddWithValue("@YEAR", aesYear)
        cmd.Connection = CConnection
        cmd.Connection.Open()
        Dim UREADER As OleDbDataReader = cmd.ExecuteReader

        UConnection.Close()
        'setting listview view
        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.LabelEdit = False
        ListView1.GridLines = True

        While UREADER.Read()
            Dim EMSITEM As New ListViewItem(UREADER("POL").ToString)
            EMSITEM.SubItems.Add(UREADER("POLN").ToString)
            EMSITEM.SubItems.Add(UREADER("SumOfEMS").ToString)

            ListView1.Items.Add(EMSITEM)

            RecNo = RecNo + 1

        End While

        UREADER.Close()
        AltRowColor()

    End Sub
    ''' <summary>
    ''' Clears and rebuilds the list with one row per pollutant for the process key, among EMISSION
    ''' rows whose FACID and DEV are 0, totalling UNREMS. The third column gets a wider header for
    ''' unreconciled area emissions.
    ''' </summary>
    Public Sub AREAPopulateListView()
        Dim RecNo = 0
        ListView1.Items.Clear()
        ListView1.Columns.Clear()
        Dim UConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        Dim CConnection As New OleDbConnection(("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase))
        Dim cmd As New OleDbCommand
        Dim Ufld As String
        Dim UCriteria As String

        Ufld = "SELECT EMISSION.POL, POLLUTANT.POLN, Sum(EMISSION.UNREMS) AS SumOfEMS, EMISSION.CO, EMISSION.FACID, EMISSION.DEV, EMISSION.PROID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " FROM EMISSION INNER JOIN [" & CCEIDARSUtilityTables & "].POLLUTANT ON EMISSION.POL = POLLUTANT.POL"
        Ufld = Ufld & " GROUP BY EMISSION.POL, POLLUTANT.POLN, EMISSION.CO, EMISSION.FACID, EMISSION.DEV, EMISSION.PROID, EMISSION.AB, EMISSION.DIS, EMISSION.YEAR"
        Ufld = Ufld & " HAVING ("
        UCriteria = "((EMISSION.FACID)=0)"
        UCriteria = UCriteria & " AND ((EMISSION.DEV)=0)"
        UCriteria = UCriteria & " AND ((EMISSION.PROID)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.CO)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.AB)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.DIS)=?)"
        UCriteria = UCriteria & " AND ((EMISSION.YEAR)=?))"


        cmd.CommandText = Ufld & UCriteria
        cmd.Parameters.AddWithValue("@PROID", aesProID)
        cmd.Parameters.AddWithValue("@CO", aesCO)
        cmd.Parameters.AddWithValue("@AB", aesAB)
        cmd.Parameters.AddWithValue("@DIS", aesDIS)
        cmd.Parameters.AddWithValue("@YEAR", aesYear)
        cmd.Connection = CConnection
        cmd.Connection.Open()
        Dim UREADER As OleDbDataReader = cmd.ExecuteReader

        UConnection.Close()
        'setting listview view
        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.LabelEdit = False
        ListView1.GridLines = True

        ListView1.Columns.Add("Pollutant ID", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Pollutant Name", 150, HorizontalAlignment.Left)
        ListView1.Columns.Add("Unreconciled Area Emissions", 200, HorizontalAlignment.Right)
        While UREADER.Read()
            Dim EMSITEM As New ListViewItem(UREADER("POL").ToString)
            EMSITEM.SubItems.Add(UREADER("POLN").ToString)
            EMSITEM.SubItems.Add(UREADER("SumOfEMS").ToString)

            ListView1.Items.Add(EMSITEM)

            RecNo = RecNo + 1

        End While

        UREADER.Close()
        AltRowColor()

    End Sub
#End Region

#Region "SecondSectionVariables_and_Methods"

    ''' <summary>
    ''' Clicking the column already sorted flips between ascending and descending, and clicking
    ''' another column starts it ascending. ListView1 has used lvwColumnSorter as its item sorter
    ''' since the constructor, so Sort applies these settings. AltRowColor must follow Sort, because
    ''' sorting moves items but keeps their old colors, which would break the alternation.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick


        If e.Column = lvwColumnSorter.SortColumn Then

            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending


            End If
        Else

            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending

        End If

        ' Perform the sort with these new sort options.
        ListView1.Sort()
        ' Recolors alternate rows
        AltRowColor()

    End Sub

    ''' <summary>
    ''' Created in New before any click can arrive. It keeps the sort column and order from one
    ''' click to the next.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter
#End Region

    ''' <summary>
    ''' The sorter is assigned after InitializeComponent, which is the call that creates ListView1.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Create an instance of a ListView column sorter and assign it
        ' to the ListView control.
        lvwColumnSorter = New ListViewColumnSorter()
        Me.ListView1.ListViewItemSorter = lvwColumnSorter
    End Sub

    ''' <summary>
    ''' Colors items by their current position in ListView1.Items: index 0 WhiteSmoke, 1 White, 2
    ''' WhiteSmoke, and so on. UseItemStyleForSubItems makes the name and total cells take the
    ''' item's back color.
    ''' </summary>
    Public Sub AltRowColor()
        Dim LISTVIEWITEM As ListViewItem
        Dim blnAlternateColor As Boolean = True
        For Each LISTVIEWITEM In ListView1.Items
            If blnAlternateColor Then
                LISTVIEWITEM.BackColor = Color.WhiteSmoke
                LISTVIEWITEM.UseItemStyleForSubItems = True
                blnAlternateColor = False
            Else
                LISTVIEWITEM.BackColor = Color.White
                LISTVIEWITEM.UseItemStyleForSubItems = True
                blnAlternateColor = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' "FACT", "FACC" and "FAC" all build the title from the facility ID, name and year. "FAC" and
    ''' "AREA" each run two queries into the same list. A type matching no case leaves the list
    ''' empty and the title unchanged.
    ''' </summary>
    Private Sub EmissionSummaryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case ESWType
            Case "FACT"
                Me.Text = fesFacID & " " & fesFname & "- Emission Summary for Year " & fesYear
                Call FACTPopulateListView()
            Case "FACC"
                Me.Text = fesFacID & " " & fesFname & "- Emission Summary for Year " & fesYear
                Call FACCPopulateListView()
            Case "FAC"
                Me.Text = fesFacID & " " & fesFname & "- Emission Summary for Year " & fesYear
                Call FACPopulateListView()
                Call FACUPopulateListView()
            Case "AREA"
                Me.Text = "PROCESS ID: " & aesProID & "- Emission Summary for Year " & aesYear
                Call AREAPopulateListView()
                Call AREAUPopulateListView()
        End Select
        ' Counted after every populate call, so for "FAC" and "AREA" the count includes rows from
        ' both queries.
        StatusLabel1.Text = "Number of Records: " & CStr(ListView1.Items.Count)
    End Sub

End Class
