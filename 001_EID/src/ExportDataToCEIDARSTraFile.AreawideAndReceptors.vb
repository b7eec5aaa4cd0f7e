' Copies areawide process and emission rows, and receptor rows, from the Access database named by
' GlobalVariables.CDatabase into TempPROCESS, TempEMISSION and TempRECEP, narrowed by whichever
' radio button is checked on the form. Each export method opens its own Jet OLE DB connection,
' builds an INSERT ... SELECT by appending WHERE clauses with matching positional parameters, runs
' it, and closes the connection in a Finally block. For a receptor list, LoadREClistTable first
' loads a pipe-delimited list file into RECLIST, so the receptor insert can join against it and
' keep the file's order.
Imports System.IO
Imports System.Globalization.CultureInfo

Partial Public Class ExportDataToCEIDARSTraFile
    Inherits System.Windows.Forms.Form

    'Export areawide
    Public Sub ExportAreawide()
        Dim inputStr As String, outputStr As String
        Dim connection As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Dim commandDB As OleDb.OleDbCommand = New OleDb.OleDbCommand
        commandDB.Connection = connection
        Dim Arr() As String

        ' The connection is opened before the Try, so the Exit Sub paths in the validation below
        ' still pass through Finally and close it.
        commandDB.Connection.Open()
        Try

        inputStr = "INSERT INTO TempPROCESS " & _
                "SELECT PROCESS.CO, PROCESS.FACID, PROCESS.AB, PROCESS.DIS, " & _
                "PROCESS.DEV, PROCESS.PROID, PROCESS.YEAR, PROCESS.SCC, " & _
                "PROCESS.SIC, PROCESS.NAICS, PROCESS.STK, PROCESS.JANT, " & _
                "PROCESS.FEBT, PROCESS.MART, PROCESS.APRT, PROCESS.MAYT, " & _
                "PROCESS.JUNT, PROCESS.JULT, PROCESS.AUGT, PROCESS.SEPT, " & _
                "PROCESS.OCTT, PROCESS.NOVT, PROCESS.DECT, PROCESS.DPWK, " & _
                "PROCESS.HPDY, PROCESS.WPYR, PROCESS.PR, PROCESS.PRUNITS, " & _
                "PROCESS.OUTPUT, PROCESS.UPR, PROCESS.MAXD, " & _
                "PROCESS.HEAT, PROCESS.ASH, " & _
                "PROCESS.MAXHR_PR, PROCESS.S, PROCESS.PRUP, PROCESS.PRUPID, " & _
                "PROCESS.YREST, PROCESS.SEST, PROCESS.PROD1, PROCESS.PROD2, " & _
                "PROCESS.CONF, PROCESS.PRDESC, PROCESS.PRORIG, PROCESS.PRREL, " & _
                "PROCESS.SPATIAL, PROCESS.PR_FORECAST, PROCESS.PRUP_D, PROCESS.NOTE_PRO, PROCESS.ISDEFAULT " & _
                "FROM PROCESS"

        outputStr = "INSERT INTO TempEMISSION " & _
                "SELECT EMISSION.CO, EMISSION.FACID, EMISSION.AB, EMISSION.DIS, " & _
                "EMISSION.DEV, EMISSION.PROID, EMISSION.POL, " & _
                "EMISSION.YEAR, EMISSION.CR_FLAG, EMISSION.FRAC_1, " & _
                "EMISSION.FRAC_2, EMISSION.FRAC_3, EMISSION.EMFACT, EMISSION.UEMFACT, EMISSION.EMS, " & _
                "EMISSION.EXEMS, EMISSION.UNREMS, " & _
                "EMISSION.EMORIG, EMISSION.EMREL, EMISSION.EMFACUP, " & _
                "EMISSION.EMFACUPID, EMISSION.EMSUP, EMISSION.EMSUPID, " & _
                "EMISSION.CNTL1, EMISSION.CNTL2, EMISSION.REASCH, EMISSION.METH, EMISSION.HRMAXEMS, EMISSION.CNTLEFF, " & _
                "EMISSION.EMS_FORECAST, EMISSION.POTENTIAL, EMISSION.MAINTAINED, " & _
                "EMISSION.ARBFR1, " & _
                "EMISSION.ARBFR2, EMISSION.EMSUP_D, EMISSION.Note_ems " & _
                "FROM EMISSION"

        ' Each filter keeps only rows with FACID and DEV both zero; if none of the three buttons
        ' is checked, no WHERE is added and both whole tables are copied. OLE DB ignores parameter
        ' names and binds by position, so one parameter list serves both statements because their
        ' placeholders appear in the same order.
        If RadioButton7.Checked = True Then
            inputStr += " WHERE FACID=0 AND DEV=0 AND YEAR = ?"
            outputStr += " WHERE FACID=0 AND DEV=0 AND YEAR = ?"
            ' A non-numeric year makes CDbl throw; with no Catch here, the exception reaches the
            ' caller after Finally closes the connection.
            commandDB.Parameters.AddWithValue("@YEAR", CDbl(ComboBox5.Text))
        End If
        If RadioButton9.Checked = True Then
            If txtCO1.Text = "" Or txtAB1.Text = "" Or txtDIS1.Text = "" Then
                MsgBox("COABDIS is incomplete.", MsgBoxStyle.Exclamation, "Operation Stopped")
                Exit Sub
            End If
            inputStr += " WHERE FACID=0 AND DEV=0 AND CO = ? AND AB = ? AND DIS = ?"
            outputStr += " WHERE FACID=0 AND DEV=0 AND CO = ? AND AB = ? AND DIS = ?"
            commandDB.Parameters.AddWithValue("@CO", CDbl(txtCO1.Text))
            commandDB.Parameters.AddWithValue("@AB", txtAB1.Text)
            commandDB.Parameters.AddWithValue("@DIS", txtDIS1.Text)
        End If
        If RadioButton8.Checked = True Then
            If TextBox5.Text = "" Then
                MsgBox("An areawide regional source was not selected.", MsgBoxStyle.Exclamation, "Operation Stopped")
                Exit Sub
            End If
            ' TextBox5 is expected to hold PROID|CO|AB|DIS|YEAR; for example "5|1|AA|BB|2020"
            ' gives PROID 5, CO 1, AB "AA", DIS "BB", YEAR 2020. Fewer than five fields throws on
            ' the missing index.
            Arr = Split(TextBox5.Text, "|")

            inputStr += " WHERE FACID=0 AND DEV=0"
            inputStr += " AND PROID = ?"
            inputStr += " AND CO = ?"
            inputStr += " AND AB = ?"
            inputStr += " AND DIS = ?"
            inputStr += " AND YEAR = ?"

            outputStr += " WHERE FACID=0 AND DEV=0"
            outputStr += " AND PROID = ?"
            outputStr += " AND CO = ?"
            outputStr += " AND AB = ?"
            outputStr += " AND DIS = ?"
            outputStr += " AND YEAR = ?"

            commandDB.Parameters.AddWithValue("@PROID", CDbl(Arr(0)))
            commandDB.Parameters.AddWithValue("@CO", CDbl(Arr(1)))
            commandDB.Parameters.AddWithValue("@AB", Arr(2))
            commandDB.Parameters.AddWithValue("@DIS", Arr(3))
            commandDB.Parameters.AddWithValue("@YEAR", CDbl(Arr(4)))
            ' The CR_FLAG test is a literal with no placeholder, so it narrows only the emission
            ' copy without shifting the shared parameter positions.
            If CheckBox2.Checked = True Then
                outputStr += " AND CR_FLAG=0"
            End If

        End If

        ' Process rows are inserted before emission rows. There is no transaction, so if the
        ' second insert fails, the process rows already copied remain.
        commandDB.CommandText = inputStr
        commandDB.ExecuteNonQuery()
        commandDB.CommandText = outputStr
        commandDB.ExecuteNonQuery()

        Finally
            connection.Close()
        End Try
    End Sub

    'Export Receptor
    Public Sub ExportReceptors()
        Dim outputStr As String
        Dim connection As OleDb.OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Dim commandDB As OleDb.OleDbCommand = New OleDb.OleDbCommand
        commandDB.Connection = connection
        commandDB.Connection.Open()
        Try

        ' SELECT * relies on TempRECEP having columns compatible with RECEP in the same order.
        outputStr = "INSERT INTO TempRECEP " & _
                    "SELECT * " & _
                    "FROM RECEP"

        ' With none of RadioButton3, 4 or 12 checked, every RECEP row is copied.
        If RadioButton3.Checked = True Then
            If txtCO.Text = "" Or txtAB.Text = "" Or txtDIS.Text = "" Then
                MsgBox("COABDIS is incomplete.", MsgBoxStyle.Exclamation, "Operation Stopped")
                Exit Sub
            End If
            outputStr += " WHERE CO = ? AND AB = ? AND DIS = ?"
            commandDB.Parameters.AddWithValue("@CO", CDbl(txtCO.Text))
            commandDB.Parameters.AddWithValue("@AB", txtAB.Text)
            commandDB.Parameters.AddWithValue("@DIS", txtDIS.Text)
        End If
        If RadioButton4.Checked = True Then
            If ComboBox3.Text = "" Then
                MsgBox("The receptor group was not entered.", MsgBoxStyle.Exclamation, "Operation Stopped")
                Exit Sub
            End If
            outputStr += " WHERE RECGROUP = ?"
            commandDB.Parameters.AddWithValue("@RECGROUP", ComboBox3.Text)
        End If
        If RadioButton12.Checked = True Then
            If ComboBox2.Text = "" Or ComboBox2.Text = "Select a List" Then
                MsgBox("List not selected", MsgBoxStyle.Exclamation, "Operation Stopped")
                Exit Sub
            End If

            ' LoadREClistTable returns True on failure, which stops the export. It opens its own
            ' second connection while this one is still open. The list file is looked up in the
            ' project's folder by the name chosen in ComboBox2.
            If LoadREClistTable(Path.GetDirectoryName(GlobalVariables.ProjectPath) & "\" & ComboBox2.Text) = True Then Exit Sub
            ' The whole statement is replaced and the parameters cleared, since the join form uses
            ' none. The explicit column list keeps reclist's columns out of the SELECT.
            outputStr = "INSERT INTO TempRECEP"
            commandDB.Parameters.Clear()
            outputStr += " SELECT RECEP.RECID, RECEP.CO, RECEP.AB, RECEP.DIS, RECEP.RECGROUP, RECEP.RECNAME, RECEP.RECTYPE, RECEP.UTMZONE, RECEP.COORD_SYS, RECEP.DATUM, RECEP.SPHEROID, RECEP.X_USERCOORD, RECEP.Y_USERCOORD, RECEP.UE_NAD27, RECEP.UN_NAD27, RECEP.UE_NAD83, RECEP.UN_NAD83, RECEP.LAT_NAD83, RECEP.LON_NAD83, RECEP.X_TA83, RECEP.Y_TA83, RECEP.Xwork, RECEP.Ywork, RECEP.ZoneWork, RECEP.ELEV, RECEP.POPRES, RECEP.POPWORK, RECEP.LOC_METH, RECEP.ARB_LOC_METH"
            outputStr += " FROM RECEP"
            outputStr += ", reclist"
            outputStr += " WHERE"
            ' Rows match on all five key columns, so a list entry with a wrong RECGROUP selects
            ' nothing.
            outputStr += " RECEP.RECID = reclist.RECID AND"
            outputStr += " RECEP.CO = reclist.CO AND"
            outputStr += " RECEP.AB = reclist.AB AND"
            outputStr += " RECEP.DIS = reclist.DIS AND"
            outputStr += " RECEP.RECGROUP = reclist.RECGROUP"
            ' Sorting by ordern inserts receptors in the order they appear in the list file.
            outputStr += " ORDER BY reclist.ordern"
        End If

        commandDB.CommandText = outputStr
        commandDB.ExecuteNonQuery()

        Finally
            connection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Reads a receptor list file into RECLIST and returns True on failure, False on success. The
    ''' first line must be exactly "RECEPTOR" and the next two are ignored. Each remaining line is
    ''' RECID|CO|AB|DIS|RECGROUP, numbered from 1 into ordern, so the third data line "7|1|AA|BB|G1"
    ''' is stored with ordern 3.
    ''' </summary>
    Function LoadREClistTable(ByVal filename As String) As Boolean

        Dim i As Integer
        Dim spArr() As String
        Dim reader As StreamReader = Nothing
        Dim ConnectDB As OleDb.OleDbConnection = Nothing
        Dim aLine As String

        Try

            reader = New StreamReader(filename)
            aLine = reader.ReadLine()
            ' An empty file yields Nothing, which VB compares as an empty string, so it is
            ' rejected here too.
            If aLine <> "RECEPTOR" Then
                MsgBox("The receptor list file " + filename + " you chose does not have a valid list type.",
                       MsgBoxStyle.Exclamation)
                reader.Close()
                Return True
            End If
            reader.ReadLine() 'skip next 2 lines
            reader.ReadLine()
            ConnectDB = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
            Dim DBCommand As OleDb.OleDbCommand

            DBCommand = New OleDb.OleDbCommand

            Dim str As String
            ' Old rows are cleared first so that the later join sees only this file's receptors.
            str = "DELETE * FROM RECLIST"
            DBCommand.CommandText = str
            DBCommand.Connection = ConnectDB
            ConnectDB.Open()
            DBCommand.ExecuteNonQuery()

            aLine = reader.ReadLine() 'read in first record
            i = 1
            ' A blank or short line makes CDbl or the array index throw, which lands in the Catch.
            ' Rows inserted before it stay, since there is no transaction.
            While aLine IsNot Nothing
                spArr = Split(aLine, "|")
                ' VALUES has no column list, so the parameters must follow RECLIST's column order,
                ' with ordern first.
                str = "INSERT INTO RECLIST VALUES (?, ?, ?, ?, ?, ?)"
                DBCommand.Parameters.Clear()
                DBCommand.Parameters.AddWithValue("@ordern", i)
                DBCommand.Parameters.AddWithValue("@RECID", CDbl(spArr(0)))
                DBCommand.Parameters.AddWithValue("@CO", CDbl(spArr(1)))
                DBCommand.Parameters.AddWithValue("@AB", spArr(2))
                DBCommand.Parameters.AddWithValue("@DIS", spArr(3))
                DBCommand.Parameters.AddWithValue("@RECGROUP", spArr(4))
                DBCommand.CommandText = str
                DBCommand.ExecuteNonQuery()
                aLine = reader.ReadLine()
                i = i + 1
            End While
            reader.Close()
            ConnectDB.Close()
            Return False
        Catch ex As Exception
            If reader IsNot Nothing Then reader.Close()
            If ConnectDB IsNot Nothing Then ConnectDB.Close()
            MsgBox("Populating reclist table failed: " + ex.ToString)
            Return True
        End Try
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the exportingdata.htm topic of eim.chm, located in the application files folder.
        Help.ShowHelp(Me, GlobalFunctions.AppFilesPath() & "\eim.chm", HelpNavigator.Topic, "exportingdata.htm")
    End Sub
End Class
