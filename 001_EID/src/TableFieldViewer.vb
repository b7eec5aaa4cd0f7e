Imports System.Data.OleDb

Public Class TableFieldViewer

    Private Sub TableFieldViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the combo's index inside LoadDatabaseInfo already raises
        ' ComboBox1_SelectedIndexChanged, which builds the tree and selects its first node. The
        ' calls below then rebuild the tree and select the first node again.
        LoadDatabaseInfo()
        LoadTreeView(ComboBox1.SelectedIndex)
        ' Selecting a node raises TreeView1_AfterSelect, which fills the field list and the
        ' descriptions. Nodes(0) exists for both combo indexes, but any other index would leave
        ' the tree empty and make this line throw.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        TreeView1.Focus()
    End Sub

    ''' <summary>
    ''' The order of the items fixes the indexes used everywhere else: 0 is the project database and
    ''' 1 is the utility database.
    ''' </summary>
    Public Sub LoadDatabaseInfo()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("PROJECT DATABASE")
        ComboBox1.Items.Add("CEIDARS UTILITY DATABASE")
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The node texts double as table names, because PopulateTableFields and TableDesc query
    ''' whatever text the selected node shows.
    ''' </summary>
    Public Sub LoadTreeView(ByVal x As Integer)
        TreeView1.Nodes.Clear()

        Select Case x
            Case Is = 0
                ' The nested lookups below rely on the order of Add calls. Under FACILITY, index 1
                ' is DEVICE, 3 is BLDG and 4 is PROP, so inserting a sibling earlier would shift
                ' these indexes.
                TreeView1.Nodes.Add("FACILITY")
                TreeView1.Nodes(0).Nodes.Add("STACK")
                TreeView1.Nodes(0).Nodes.Add("DEVICE")
                TreeView1.Nodes(0).Nodes(1).Nodes.Add("PROCESS")
                TreeView1.Nodes(0).Nodes(1).Expand()
                TreeView1.Nodes(0).Nodes(1).Nodes(0).Nodes.Add("EMISSION")
                TreeView1.Nodes(0).Nodes(1).Nodes(0).Expand()
                TreeView1.Nodes(0).Nodes(1).Nodes(0).Nodes(0).Nodes.Add("EXCESS")
                TreeView1.Nodes(0).Nodes(1).Nodes(0).Nodes(0).Expand()
                TreeView1.Nodes(0).Nodes.Add("S_UP")
                TreeView1.Nodes(0).Nodes.Add("BLDG")
                TreeView1.Nodes(0).Nodes(3).Nodes.Add("BLDGPNTS")
                TreeView1.Nodes(0).Nodes(3).Expand()
                TreeView1.Nodes(0).Nodes.Add("PROP")
                TreeView1.Nodes(0).Nodes(4).Nodes.Add("PROPPNTS")
                TreeView1.Nodes(0).Nodes(4).Expand()
                ' RECEP is a second root node, so its Parent is Nothing just like FACILITY's.
                TreeView1.Nodes.Add("RECEP")
                TreeView1.Nodes(0).Expand()
            ' The utility database is listed as a flat set of root nodes with no hierarchy.
            Case Is = 1
                TreeView1.Nodes.Add("CATEGORY")
                TreeView1.Nodes.Add("CNTLDEV")
                TreeView1.Nodes.Add("CNTLEFF")
                TreeView1.Nodes.Add("COABDIS")
                TreeView1.Nodes.Add("DEF25CAT")
                TreeView1.Nodes.Add("DEFCNTLEFFGRP")
                TreeView1.Nodes.Add("DEFDPWK")
                TreeView1.Nodes.Add("DEFEICMAT")
                TreeView1.Nodes.Add("DEFEICSOU")
                TreeView1.Nodes.Add("DEFEICSUB")
                TreeView1.Nodes.Add("DEFEICSUM")
                TreeView1.Nodes.Add("DEFEMORIG")
                TreeView1.Nodes.Add("DEFEXTYPE")
                TreeView1.Nodes.Add("DEFGROUP")
                TreeView1.Nodes.Add("DEFHPDY")
                TreeView1.Nodes.Add("DEFISDEFAULT")
                TreeView1.Nodes.Add("DEFLOCATION")
                TreeView1.Nodes.Add("DEFMETH")
                TreeView1.Nodes.Add("DEFORGCAT")
                TreeView1.Nodes.Add("DEFPRORIG")
                TreeView1.Nodes.Add("DEFPRUN")
                TreeView1.Nodes.Add("DEFREACT")
                TreeView1.Nodes.Add("DEFREASCH")
                TreeView1.Nodes.Add("DEFSCC3EIC")
                TreeView1.Nodes.Add("DEFWARNCODES")
                TreeView1.Nodes.Add("EIC")
                TreeView1.Nodes.Add("EQSIZEUNIT")
                TreeView1.Nodes.Add("EQTYPE")
                TreeView1.Nodes.Add("FRACTION")
                TreeView1.Nodes.Add("NAICS")
                TreeView1.Nodes.Add("POLLUTANT")
                TreeView1.Nodes.Add("SCC")
                TreeView1.Nodes.Add("SIC")
                TreeView1.Nodes.Add("SUBCO")
                TreeView1.Nodes.Add("UTMEAST")
                TreeView1.Nodes.Add("UTMNORTH")
        End Select
    End Sub
    ''' <summary>
    ''' The query is run only to read column names through GetName; no rows are read. For example,
    ''' if a table has three columns, the list gets three entries in column order.
    ''' </summary>
    Public Sub PopulateTableFields(ByVal x As String)
        ListBox1.Items.Clear()

        Dim dbcnn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim dbrdr As OleDbDataReader
        Dim sSQL As String
        Dim i As Integer

        Select Case x
            Case Is = "0"
                ' Index 0 reads from the project database path, while index 1 below reads from the
                ' utility tables path.
                dbcnn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
                cmd = New OleDbCommand()
                sSQL = "SELECT * FROM " & TreeView1.SelectedNode.Text
                cmd.CommandText = sSQL
                cmd.Connection = dbcnn
                cmd.Connection.Open()
                dbrdr = cmd.ExecuteReader
                ListBox1.Items.Clear()
                i = 0
                ' The loop runs from 0 to FieldCount - 1, so a reader with zero fields adds
                ' nothing.
                Do Until i = dbrdr.FieldCount
                    ListBox1.Items.Add(dbrdr.GetName(i))
                    i += 1
                Loop
                dbrdr.Close()
                dbcnn.Close()
            Case Is = "1"
                dbcnn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
                cmd = New OleDbCommand()

                sSQL = "SELECT * FROM " & TreeView1.SelectedNode.Text
                cmd.CommandText = sSQL
                cmd.Connection = dbcnn
                cmd.Connection.Open()
                dbrdr = cmd.ExecuteReader
                ListBox1.Items.Clear()
                i = 0
                Do Until i = dbrdr.FieldCount
                    ListBox1.Items.Add(dbrdr.GetName(i))
                    i += 1
                Loop
                dbrdr.Close()
                dbcnn.Close()
        End Select

        If ListBox1.Items.Count = 0 Then

        Else
            ' Selecting the first field raises ListBox1_SelectedIndexChanged, which loads that
            ' field's description. When the table has no columns, nothing is selected.
            ListBox1.SelectedIndex = 0
        End If

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim xDB As String

            If e.Node.Parent Is Nothing Then

                ' The combo index is an Integer, and assigning it to a String gives "0" or "1",
                ' which are the case labels that PopulateTableFields and FieldDesc test.
                xDB = ComboBox1.SelectedIndex
                PopulateTableFields(xDB)
                TableDesc(TreeView1.SelectedNode.Text)
                FieldDesc(xDB, TreeView1.SelectedNode.Text, ListBox1.Text)
            Else
                ' For nodes built by LoadTreeView, the parent is a plain TreeNode, so child nodes
                ' run the same three calls as root nodes.
                If e.Node.Parent.GetType Is GetType(TreeNode) Then
                    xDB = ComboBox1.SelectedIndex
                    PopulateTableFields(xDB)

                    TableDesc(TreeView1.SelectedNode.Text)
                    FieldDesc(xDB, TreeView1.SelectedNode.Text, ListBox1.Text)
                End If
            End If
        Catch ex As Exception
            ' Failures such as a missing table, a missing description table or an unreachable
            ' database file are shown to the user instead of being propagated.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub DatabaseDesc(ByVal x As Integer)
        Select Case x
            Case Is = 0
                RichTextBox3.Text = "This database stores the user's project data.  The tables in this database are similar to the CEIDARS Core Data Tables."
            Case Is = 1
                RichTextBox3.Text = "This database is used to help the user fill in and validate data."
        End Select
    End Sub

    ''' <summary>
    ''' Table descriptions always come from the utility database, whichever database is selected in
    ''' the combo, and are looked up by table name in CEIDARSTBLDES.
    ''' </summary>
    Public Sub TableDesc(ByVal TblName As String)
        Dim dbcnn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim sSQL As String
        Dim description As String

        description = ""
        dbcnn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
        cmd = New OleDbCommand()
        sSQL = "SELECT DESCRIPTION FROM CEIDARSTBLDES WHERE TABLEN=?"
        cmd.CommandText = sSQL
        ' OleDb binds parameters by their position at the "?" marker, so the "@TABLEN" name is
        ' only a label. A Nothing name is sent as an empty string.
        cmd.Parameters.AddWithValue("@TABLEN", If(TblName, ""))
        cmd.Connection = dbcnn
        cmd.Connection.Open()
        Try
        ' When no row matches, ExecuteScalar returns Nothing, and a NULL description DBNull; both
        ' become "", so the fallback text is shown.
        description = Convert.ToString(cmd.ExecuteScalar())

        If description = "" Then
            description = "There is no table description available"
        End If
        RichTextBox2.Text = description

        Finally
            dbcnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The description table name is derived from the selected table and the database index. For
    ''' index "0", STACK becomes "01STACK"; for index "1", SIC becomes "SIC_DES". Any other index
    ''' leaves the name unchanged.
    ''' </summary>
    Public Sub FieldDesc(ByVal x As String, ByVal TblName As String, ByVal FldName As String)
        Dim description As String
        Dim dbcnn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim sSQL As String

        description = ""
        Select Case x
            Case Is = "0"
                TblName = "01" & TblName
            Case Is = "1"
                TblName = TblName & "_DES"
        End Select


        ' Like TableDesc, this queries the utility database for both indexes, so the derived
        ' description table must exist there.
        dbcnn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CCEIDARSUtilityTables & "")
        cmd = New OleDbCommand()
        sSQL = "SELECT DESCRIPTION FROM " & TblName & " WHERE NAME=?"
        cmd.CommandText = sSQL
        cmd.Parameters.AddWithValue("@NAME", If(FldName, ""))
        cmd.Connection = dbcnn
        cmd.Connection.Open()
        Try
        ' A missing row gives Nothing and a NULL column gives DBNull. Convert.ToString turns both
        ' into "", so the fallback text is shown.
        description = Convert.ToString(cmd.ExecuteScalar())

        If description = "" Then
            description = "There is no field description available"
        End If
        RichTextBox1.Text = description

        Finally
            dbcnn.Close()
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim TableDotField As String

        ' For example, selecting table STACK with a field named HEIGHT produces "STACK.HEIGHT". If
        ' no field is selected, the text ends in a bare dot.
        TableDotField = TreeView1.SelectedNode.Text & "." & ListBox1.Text

        ' The value of tfvType chooses which form receives the text: 0 sends it to the query
        ' form's first text box, and any other value sends it to the browser's second text box.
        ' The text is appended with no separator.
        If GlobalVariables.tfvType = 0 Then
            GlobalForms.FQueries.RichTextBox1.Text = GlobalForms.FQueries.RichTextBox1.Text & TableDotField
        Else
            GlobalForms.SSQLBrowser.RichTextBox2.Text = GlobalForms.SSQLBrowser.RichTextBox2.Text & TableDotField
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        DatabaseDesc(ComboBox1.SelectedIndex)
        ' Rebuilding the tree discards the previous selection. Selecting the first node afterwards
        ' raises AfterSelect, which refreshes the fields and descriptions for the newly chosen
        ' database.
        LoadTreeView(ComboBox1.SelectedIndex)
        TreeView1.SelectedNode = TreeView1.Nodes(0)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim db As String

        ' Any index other than 0 is treated as the utility database here.
        If ComboBox1.SelectedIndex = 0 Then
            db = GlobalVariables.CDatabase
        Else
            db = GlobalVariables.CCEIDARSUtilityTables
        End If

        If GlobalVariables.tfvType = 0 Then
            GlobalForms.FQueries.RichTextBox1.Text = GlobalForms.FQueries.RichTextBox1.Text & db
        Else
            GlobalForms.SSQLBrowser.RichTextBox2.Text = GlobalForms.SSQLBrowser.RichTextBox2.Text & db
        End If
    End Sub

    ''' <summary>
    ''' This keeps the field description in sync when the user picks another field. It also runs
    ''' when PopulateTableFields selects the first entry.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim xDB As String

        xDB = ComboBox1.SelectedIndex
        FieldDesc(xDB, TreeView1.SelectedNode.Text, ListBox1.Text)
    End Sub
End Class
