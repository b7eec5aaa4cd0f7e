' Exports inventory data to a HARP CEIDARS 2.5 transaction (.tra) file and prunes flagged records
' from the Temp tables. Button3_Click checks the optional date and asks for a destination. It then
' calls Export2TraFile, copies the file into the project folder when needed and, for new files
' only, registers it under OUTPUT. DestFile is shared between them: the click handler sets it
' before Export2TraFile reports it. RemoveNonCEIDARSRecords reads flagged FACILITY rows and passes
' each key to RemoveNonCEIDARSRecordsChilds, which deletes the matching child rows.
Imports ClosedXML.Excel
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ExportDataToCEIDARSTraFile
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Set from the save dialog in Button3_Click before Export2TraFile runs, which shows it in the
    ''' completion message.
    ''' </summary>
    Private DestFile As String

#End Region

#Region "Export to Trafile"

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' An empty date is accepted; only text that is entered has to parse as a date.
        If txtDate.Text <> "" Then
            If IsDate(txtDate.Text) = False Then
                MsgBox("Invalid modification date")
                Exit Sub
            End If
        End If
        ' With all three of these checked, none of ExportFacility, ExportAreawide or
        ' ExportReceptors would run, so the handler stops before showing a dialog.
        If RadioButton2.Checked = True And RadioButton6.Checked = True And RadioButton1.Checked = True Then
            Exit Sub
        End If

' Target of the GoTo below: declining the overwrite reopens the dialog so another name can be
' chosen.
SAVEFILE:
        Dim SaveDlg As New SaveFileDialog
        With SaveDlg
            .Filter = "HARP CEIDARS 2.5 Transaction File (*.tra)|*.tra"
            .FilterIndex = 2
            .RestoreDirectory = True
            .InitialDirectory = Path.GetDirectoryName(ProjectPath)
            .Title = "Save As"
            .DefaultExt = ".tra"

            If .ShowDialog() = DialogResult.OK Then
                DestFile = .FileName
                ' Overwrite branch: it exports and copies into the project folder if needed, then
                ' returns. Unlike the new-file path below, it never calls AddNodeSaveAs.
                If ChkIfFileExistsInProject(SaveDlg.FileName) Then
                    Dim ans = MsgBox("The filename " & Path.GetFileName(SaveDlg.FileName) & " already exists in the project.  Do you want to replace the existing file?", vbYesNo, "Overwrite Warning")
                    If ans <> vbYes Then 'Change FileName
                        GoTo SAVEFILE
                    Else 'Replace Old File
                        Export2TraFile()
                        If ChckIfFileSavedtoProjectDirectory(SaveDlg.FileName) = True Then
                            Exit Sub
                        Else
                            Project.FileCopyToProjectFolder(SaveDlg.FileName)
                        End If
                        Exit Sub
                    End If
                End If
                ' New-file path: export, copy into the project directory unless it is already
                ' saved there, then add the file under the OUTPUT node.
                Export2TraFile()
                If ChckIfFileSavedtoProjectDirectory(SaveDlg.FileName) = False Then
                    Project.FileCopyToProjectFolder(SaveDlg.FileName)
                End If
                Project.AddNodeSaveAs("OUTPUT", SaveDlg.FileName, False)
            End If
        End With
    End Sub

    Private Sub Export2TraFile()
        ' Old data is cleared before anything is exported. The three export calls depend on the
        ' radio buttons, but every PopTem call runs on each export. WriteCSVFile comes last, after
        ' all tables are filled.
        DeleteOldData()
        If RadioButton2.Checked = False Then ExportFacility()
        If RadioButton6.Checked = False Then ExportAreawide()
        If RadioButton1.Checked = False Then ExportReceptors()
        PopTemFAC()
        PopTemRSK()
        PopTemSTK()
        PopTemDEV()
        PopTemPRO()
        PopTemEMS()
        PopTemEXCESS()
        PopTemSUP()
        PopTemBLDG()
        PopTemBLDGPNTS()
        PopTemPROP()
        PopTemPROPPNTS()
        PopTemRECEP()
        WriteCSVFile()
        MsgBox("Export Finished.  The transaction has been saved to " & DestFile & ".", vbInformation, "Export Completed")
    End Sub

    ''' <summary>
    ''' Any exception is caught and ignored. A failure part-way leaves the deletions already made in
    ''' place.
    ''' </summary>
    Public Sub RemoveNonCEIDARSRecords()
        Try
            Using connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command As OleDbCommand = New OleDbCommand()
            command.CommandText = "SELECT * FROM FACILITY WHERE FACID <> 0 AND NAB2588REC=-1"
            command.Connection = connection
            command.Connection.Open()
            Dim dr As OleDbDataReader
            ComboBox4.Items.Clear()
            dr = command.ExecuteReader()
            Using dr
            While dr.Read()
                ' Each FACILITY row with a nonzero FACID and NAB2588REC=-1 supplies the key whose
                ' Temp child rows are deleted.
                RemoveNonCEIDARSRecordsChilds(dr("FACID").ToString, dr("CO").ToString, dr("AB").ToString, dr("DIS").ToString, CInt(dr("YEAR").ToString))
            End While
            dr.Close()
            End Using
            connection.Close()
            End Using
            ' TempFACILITY rows carrying the same flag are removed only after their child rows are
            ' gone.
            Dim connection1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            Dim command1 As OleDbCommand = New OleDbCommand()
            command1.Connection = connection1
            command1.Connection.Open()
            Dim sql As String
            sql = "DELETE * FROM TempFACILITY WHERE FACID <> 0 AND NAB2588REC=-1"
            command1.CommandText = sql
            command1.ExecuteNonQuery()
            connection1.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' OleDb binds ? placeholders by the order parameters were added, not by name. FACID and CO are
    ''' converted with CDbl, so text that is not numeric throws here.
    ''' </summary>
    Public Sub RemoveNonCEIDARSRecordsChilds(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal Year As Integer)
        Using connection1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim command1 As OleDbCommand = New OleDbCommand()
        command1.Connection = connection1
        command1.Connection.Open()
        Dim sql As String
        command1.Parameters.AddWithValue("@FACID", CDbl(FACID))
        command1.Parameters.AddWithValue("@CO", CDbl(CO))
        command1.Parameters.AddWithValue("@AB", AB)
        command1.Parameters.AddWithValue("@DIS", DIS)
        sql = "DELETE * FROM TempRSK WHERE FACID=? AND CO=? AND AB=? AND DIS=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        ' YEAR is added only after the TempRSK delete, whose query has four placeholders. Every
        ' later query uses all five, in the order FACID, CO, AB, DIS, YEAR.
        command1.Parameters.AddWithValue("@YEAR", Year)
        sql = "DELETE * FROM TempSTACK WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempDEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempPROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempEMISSION WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempEXCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempS_UP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempBLDG WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempBLDGPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempPROP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        sql = "DELETE * FROM TempPROPPNTS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
        command1.CommandText = sql
        command1.ExecuteNonQuery()
        connection1.Close()
        End Using
    End Sub

#End Region

End Class
