''' <summary>
''' Dialog that takes a pollutant ID, refuses one already in S_UP for this facility, and hands it to
''' a supplemental record editor (as fdeNewDevice does for devices).
''' </summary>
Public Class fdeNewSupRecord
    ''' <summary>
    ''' These fields are Shared, so every instance checks and passes on the key from the last
    ''' SetAlphaRecord call. That call must come before Button1 is used.
    ''' </summary>
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String
    ''' <summary>
    ''' True adds the record in the open FDEFacSUP; False opens a new fdeSupplementalSub dialog.
    ''' </summary>
    Private sType As Boolean

    Private Sub fdeNewSupRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GlobalForms.FDEFacNewSupRecord = Me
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
        ElseIf CheckIfSUPExists(TextBox1.Text, FACID, CO, AB, DIS, YEAR) Then
            MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
        Else
            ' This dialog closes before the supplemental editor is updated or opened, so the
            ' editor is not shown over it.
            Me.Close()
            If sType Then
                GlobalForms.FDEFacSUP.SetNewPOL(TextBox1.Text)
                GlobalForms.FDEFacSUP.NewSupRecord()
            Else
                Dim SupForm As New fdeSupplementalSub
                ' The pollutant ID goes into the editor's key through SetAlphaRecord and also into
                ' SetNewPOL. SetNewRecord(True) flags the editor for a new record.
                SupForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, TextBox1.Text)
                SupForm.SetNewRecord(True)
                SupForm.SetNewPOL(TextBox1.Text)
                SupForm.ShowDialog()
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim StForm As New SelectForm
        ' The pollutant picker is given this dialog's target. Nothing is read back after
        ' ShowDialog here.
        StForm.FormSettings(SelectForm.TrgtCntrl.fdeNewSUPRecord, SelectForm.FormTyp.PollutantList, "Select Pollutant", "Select Pollutant", False, True)
        StForm.ShowDialog()
    End Sub
End Class
