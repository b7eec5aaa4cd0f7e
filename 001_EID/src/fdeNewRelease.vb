''' <summary>
''' Dialog (and, when no release exists, the panel) that takes a release ID, refuses one already in
''' use for this facility, and adds the release.
''' </summary>
Public Class fdeNewRelease
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String
    ''' <summary>
    ''' True adds the release in the open FDEFacReleaseSub; False through FacDataEntry.NewRecordRelease,
    ''' which opens a new fdeReleaseSub on it.
    ''' </summary>
    Private sType As Boolean

    Private Sub fdeNewRelease_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacNewRelease = Me
    End Sub

    Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String)
        FACID = dFACID
        CO = dCO
        AB = dAB
        DIS = dDIS
        YEAR = dYEAR
    End Sub

    Public Sub SetForm(ByVal itype As Boolean)
        sType = itype
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Or Not IsNumeric(TextBox1.Text) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
        ElseIf CheckIfReleaseExists(TextBox1.Text, FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
        Else
            Me.Close()
            If sType Then
                GlobalForms.FDEFacReleaseSub.NewRecord(TextBox1.Text)
            Else
                GlobalForms.FDEFacDataEntry.NewRecordRelease(TextBox1.Text)
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
