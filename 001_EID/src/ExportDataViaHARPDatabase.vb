Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' The same choices as ExportDataToCEIDARSTraFile (the selection controls and the Temp-table
''' export are inherited); Export writes the chosen rows into a new HARP project database made
''' from the USERDATABASE template instead of a transaction file.
''' </summary>
Public Class ExportDataViaHARPDatabase

    Private Sub ExportDataViaHARPDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.EXPORTtoHARPDB = Me
        Button9.Enabled = Button3.Enabled
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If txtDate.Text <> "" AndAlso IsDate(txtDate.Text) = False Then
            MsgBox("Invalid modification date")
            Exit Sub
        End If
        If RadioButton2.Checked = True And RadioButton6.Checked = True And RadioButton1.Checked = True Then
            Exit Sub
        End If
        Dim SaveDlg As New SaveFileDialog With {
            .Filter = "HARP Database (*.mdb)|*.mdb",
            .RestoreDirectory = True,
            .InitialDirectory = Path.GetDirectoryName(ProjectPath),
            .Title = "Save As",
            .DefaultExt = ".mdb"
        }
        If SaveDlg.ShowDialog() = DialogResult.OK Then
            ExportToHARPDatabase(SaveDlg.FileName)
            MsgBox("Export Finished.  The HARP database has been saved to " & SaveDlg.FileName & ".", vbInformation, "Export Completed")
        End If
    End Sub

    ''' <summary>
    ''' Makes DestDB from the USERDATABASE template (replacing a file of that name) and copies into
    ''' it the rows the form's choices put in the Temp tables.
    ''' </summary>
    Friend Sub ExportToHARPDatabase(ByVal DestDB As String)
        File.Copy(AppFilesPath() & "\Templates\USERDATABASE.mdb", DestDB, True)
        DeleteOldData()
        If RadioButton2.Checked = False Then ExportFacility()
        If RadioButton6.Checked = False Then ExportAreawide()
        If RadioButton1.Checked = False Then ExportReceptors()
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
        Dim cmd As New OleDbCommand With {.Connection = conn}
        conn.Open()
        For Each Table As String In {"FACILITY", "STACK", "DEVICE", "PROCESS", "EMISSION", "EXCESS", "S_UP", "BLDG", "BLDGPNTS", "PROP", "PROPPNTS", "RECEP"}
            cmd.CommandText = "INSERT INTO [" & DestDB & "]." & Table & " SELECT * FROM Temp" & Table
            cmd.ExecuteNonQuery()
        Next
        conn.Close()
    End Sub
End Class
