' Lists existing rows in a chosen target table that have no counterpart in the matching staging
' table, and shows them in DataGridView1 with a record count. A caller sets the target through
' FormSettings before the form loads. Load then builds a NOT EXISTS query for that target, fills
' DtTEMP through the shared adapter and connection, and binds the result through the shared
' SourceTEMP.
Imports System.Data.OleDb
Public Class fdeExcelOrphanRecords
#Region "Declarations"
    ''' <summary>
    ''' Shared fields hold one value across every instance of this form, so loading a second
    ''' instance rebinds the same SourceTEMP and replaces DaTEMP and fdeConnection.
    ''' </summary>
    Public Shared SourceTEMP As New BindingSource
    Public Shared fdeConnection As OleDbConnection
    Public Shared DaTEMP As OleDbDataAdapter
    ''' <summary>
    ''' Holds the TrgtCntrl value as an integer, and stays 0 (Release) when FormSettings is never
    ''' called.
    ''' </summary>
    Private TargetCtrl As Integer
    Private DtTEMP As New Data.DataTable
    Enum TrgtCntrl
        Release
        Device
        Process
        Emission
    End Enum
#End Region

#Region "Subroutines"

    ''' <summary>
    ''' Must run before the form is shown, because Load reads TargetCtrl.
    ''' </summary>
    Public Sub FormSettings(ByVal TargetControl As TrgtCntrl)
        TargetCtrl = TargetControl
    End Sub

    Private Sub fdeExcelOrphanRecords_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrSelectCommandText As String = ""

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        ' Case 0 (Release) checks FACILITY against TempSTACK on five key columns; Device and
        ' Process use their own staging tables, Process adding DEV, and values outside 0 to 3
        ' select no query.
        Select Case TargetCtrl
            Case 0
                StrSelectCommandText = "SELECT * FROM FACILITY WHERE NOT EXISTS (SELECT * FROM TempSTACK WHERE (FACILITY.FACID = TempSTACK.FACID) AND (FACILITY.CO = TempSTACK.CO) AND (FACILITY.AB = TempSTACK.AB) AND (FACILITY.DIS = TempSTACK.DIS) AND (FACILITY.YEAR = TempSTACK.YEAR))"

            Case 1
                StrSelectCommandText = "SELECT * FROM DEVICE WHERE NOT EXISTS (SELECT * FROM TempDEVICE WHERE (DEVICE.FACID = TempDEVICE.FACID) AND (DEVICE.CO = TempDEVICE.CO) AND (DEVICE.AB = TempDEVICE.AB) AND (DEVICE.DIS = TempDEVICE.DIS) AND (DEVICE.YEAR = TempDEVICE.YEAR))"
            Case 2
                StrSelectCommandText = "SELECT * FROM PROCESS WHERE NOT EXISTS (SELECT * FROM TempPROCESS WHERE (PROCESS.FACID = TempPROCESS.FACID) AND (PROCESS.CO = TempPROCESS.CO) AND (PROCESS.AB = TempPROCESS.AB) AND (PROCESS.DIS = TempPROCESS.DIS) AND (PROCESS.YEAR = TempPROCESS.YEAR) AND (PROCESS.DEV = TempPROCESS.DEV))"
            Case 3
                ' Matching on seven columns without POL marks an EMISSION row as orphaned only
                ' when no staged row shares its whole process key.
                StrSelectCommandText = "SELECT * FROM EMISSION WHERE NOT EXISTS (SELECT * FROM TempEMISSION WHERE (EMISSION.FACID = TempEMISSION.FACID) AND (EMISSION.CO = TempEMISSION.CO) AND (EMISSION.AB = TempEMISSION.AB) AND (EMISSION.DIS = TempEMISSION.DIS) AND (EMISSION.YEAR = TempEMISSION.YEAR) AND (EMISSION.DEV = TempEMISSION.DEV) AND (EMISSION.PROID = TempEMISSION.PROID))"
        End Select


        DaTEMP = New OleDbDataAdapter(StrSelectCommandText, fdeConnection)
        ' Clearing first keeps a reload from appending to an earlier result.
        DtTEMP.Clear()
        Try
            DaTEMP.Fill(DtTEMP)
            SourceTEMP.DataSource = DtTEMP
        Finally
            ' Fill leaves a connection that was already open still open, so it is closed here even
            ' when Fill throws.
            fdeConnection.Close()
        End Try
        DataGridView1.DataSource = SourceTEMP
        DataGridView1.AutoResizeColumns()
        StatusLabel1.Text = "Records: " & DataGridView1.Rows.Count.ToString
    End Sub
#End Region

End Class
