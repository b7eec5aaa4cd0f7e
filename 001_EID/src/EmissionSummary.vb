' Opens one EmissionSummaryForm child window, inside this form as MDI parent, for each row
' selected in an explorer grid. WinSettings must set the window type before this form loads,
' because the Load handler branches on it. "FAC" reads the facility explorer grid, "AREA" reads
' the areawide explorer grid, and any other value opens no windows. Each child gets the same type
' string, which then picks that child's queries and title.
Imports System.Windows.Forms.DataGridView
Public Class EmissionSummary
    Private ESWType As String
    ''' <summary>
    ''' Stores the type that the Load handler reads and forwards unchanged to every child, so call
    ''' this before Show.
    ''' </summary>
    Public Sub WinSettings(ByVal WinType As String)
        ESWType = WinType
    End Sub

    Public Sub FACDisplayEmsSum(ByVal FacID As String, ByVal Fname As String, ByVal Year As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String)
        Dim EmsSumWin As New EmissionSummaryForm
        EmsSumWin.WinSettingsFAC(ESWType, FacID, Fname, Year, CO, AB, DIS)
        EmsSumWin.MdiParent = Me
        EmsSumWin.Show()
    End Sub
    ''' <summary>
    ''' Walks the selected rows from the highest index down to 0, so with no selection the start is
    ''' -1 and nothing opens. Cells are passed in the order 0, 1, 5, 2, 3, 4: the sixth cell
    ''' supplies the year, and cells 2 to 4 fill CO, AB and DIS. AREALoadSummaries uses the same
    ''' order on the areawide grid.
    ''' </summary>
    Public Sub FACLoadSummaries()
        Dim i As Integer
        ' An error on one row is reported and the loop moves on to the next row; windows already opened stay open.
        For i = (FFacilityExplorer.DataGridView1.SelectedRows.Count - 1) To 0 Step -1
            Try
                FACDisplayEmsSum((FFacilityExplorer.DataGridView1.SelectedRows.Item(i).Cells(0).Value), (FFacilityExplorer.DataGridView1.SelectedRows.Item(i).Cells(1).Value), (FFacilityExplorer.DataGridView1.SelectedRows.Item(i).Cells(5).Value), (FFacilityExplorer.DataGridView1.SelectedRows.Item(i).Cells(2).Value), (FFacilityExplorer.DataGridView1.SelectedRows.Item(i).Cells(3).Value), (FFacilityExplorer.DataGridView1.SelectedRows.Item(i).Cells(4).Value))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next
    End Sub

    Public Sub AREADisplayEmsSum(ByVal ProID As String, ByVal Prdesc As String, ByVal Year As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String)
        Dim EmsSumWin As New EmissionSummaryForm
        EmsSumWin.WinSettingsAREA(ESWType, ProID, Prdesc, Year, CO, AB, DIS)
        EmsSumWin.MdiParent = Me
        EmsSumWin.Show()
    End Sub
    Public Sub AREALoadSummaries()
        Dim i As Integer
        For i = (AAreawideExplorer.DataGridView1.SelectedRows.Count - 1) To 0 Step -1
            Try
                AREADisplayEmsSum((AAreawideExplorer.DataGridView1.SelectedRows.Item(i).Cells(0).Value), (AAreawideExplorer.DataGridView1.SelectedRows.Item(i).Cells(1).Value), (AAreawideExplorer.DataGridView1.SelectedRows.Item(i).Cells(5).Value), (AAreawideExplorer.DataGridView1.SelectedRows.Item(i).Cells(2).Value), (AAreawideExplorer.DataGridView1.SelectedRows.Item(i).Cells(3).Value), (AAreawideExplorer.DataGridView1.SelectedRows.Item(i).Cells(4).Value))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next
    End Sub

    Private Sub EmissionSummary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case ESWType
            Case "FAC"
                FACLoadSummaries()
            Case "AREA"
                AREALoadSummaries()
        End Select
    End Sub
End Class
