Imports System.Data.OleDb
''' <summary>
''' This form lists records from a stored table that have no counterpart in its temp import table.
''' The table is chosen through FormSettings.
''' </summary>
Public Class fdeExcelOrphanRecords
#Region "Declarations"
    Public Shared SourceTEMP As New BindingSource
    Public Shared fdeConnection As OleDbConnection
    Public Shared DaTEMP As OleDbDataAdapter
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
    ''' Call this before the form loads, because Load reads TargetCtrl. If it is never called,
    ''' TargetCtrl stays 0.
    ''' </summary>
    Public Sub FormSettings(ByVal TargetControl As TrgtCntrl)
        TargetCtrl = TargetControl
    End Sub

    Private Sub fdeExcelOrphanRecords_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrSelectCommandText As String = ""

        fdeConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        fdeConnection.Open()

        ' The cases test the enum's underlying values, so reordering TrgtCntrl changes which query
        ' runs.
        Select Case TargetCtrl
            Case 0
                StrSelectCommandText = "SELECT * FROM FACILITY WHERE NOT EXISTS (SELECT * FROM TempSTACK WHERE (FACILITY.FACID = TempSTACK.FACID) AND (FACILITY.CO = TempSTACK.CO) AND (FACILITY.AB = TempSTACK.AB) AND (FACILITY.DIS = TempSTACK.DIS) AND (FACILITY.YEAR = TempSTACK.YEAR))"

            Case 1
                StrSelectCommandText = "SELECT * FROM DEVICE WHERE NOT EXISTS (SELECT * FROM TempDEVICE WHERE (FACILITY.FACID = TempDEVICE.FACID) AND (FACILITY.CO = TempDEVICE.CO) AND (FACILITY.AB = TempDEVICE.AB) AND (FACILITY.DIS = TempDEVICE.DIS) AND (FACILITY.YEAR = TempDEVICE.YEAR))"
            Case 2
                StrSelectCommandText = "SELECT * FROM PROCESS WHERE NOT EXISTS (SELECT * FROM TempPROCESS WHERE (DEVICE.FACID = TempPROCESS.FACID) AND (DEVICE.CO = TempPROCESS.CO) AND (DEVICE.AB = TempPROCESS.AB) AND (DEVICE.DIS = TempPROCESS.DIS) AND (DEVICE.YEAR = TempPROCESS.YEAR) AND (DEVICE.DEV = TempPROCESS.DEV))"
            Case 3
                StrSelectCommandText = "SELECT * FROM EMISSION WHERE NOT EXISTS (SELECT * FROM TempEMISSION WHERE (PROCESS.FACID = TempEMISSION.FACID) AND (PROCESS.CO = TempEMISSION.CO) AND (PROCESS.AB = TempEMISSION.AB) AND (PROCESS.DIS = TempEMISSION.DIS) AND (PROCESS.YEAR = TempEMISSION.YEAR) AND (PROCESS.DEV = TempEMISSION.DEV) AND (PROCESS.PROID = TempEMISSION.PROID))"
        End Select


        DaTEMP = New OleDbDataAdapter(StrSelectCommandText, fdeConnection)
        ' Clearing first keeps a repeated load from appending to the old rows.
        DtTEMP.Clear()
        DaTEMP.Fill(DtTEMP)
        SourceTEMP.DataSource = DtTEMP

        ' The connection was opened explicitly, and Fill leaves an open connection open, so it is
        ' closed here.
        fdeConnection.Close()
        DataGridView1.DataSource = SourceTEMP
        DataGridView1.AutoResizeColumns()
        StatusLabel1.Text = "Records: " & DataGridView1.Rows.Count.ToString
    End Sub
#End Region

End Class
