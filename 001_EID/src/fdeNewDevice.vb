''' <summary>
''' Takes a device number and adds a device record under the five key values that SetAlphaRecord
''' stores in shared fields. CheckIfDEVICEExists stops the add on a duplicate key. The flag from
''' SetForm chooses between handing the number to FDEFacDeviceSub, which then creates the record,
''' and opening a fresh fdeDeviceSub dialog on it.
''' </summary>
Public Class fdeNewDevice
    Public Shared FACID As String
    Public Shared CO As String
    Public Shared AB As String
    Public Shared DIS As String
    Public Shared YEAR As String
    ''' <summary>
    ''' Defaults to False, so without a SetForm call the new-dialog path is taken.
    ''' </summary>
    Private sType As Boolean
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
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' "12a" and empty text both fail here.
        If (TextBox1.Text = "" Or Not (IsNumeric(TextBox1.Text))) Then
            MessageBox.Show("This field only accepts numeric values.", "Input Error")
        Else
            If (CheckIfDEVICEExists(TextBox1.Text, FACID, CO, AB, DIS, YEAR) = True) Then
                MsgBox("Operation stopped.  Adding this record will create a record with duplicate primary key fields.", MsgBoxStyle.Exclamation, "Duplicate Primary Keys")
            Else

                ' SetNewRecord and SetNewPol run before NewRecord so it builds the record for this
                ' number.
                If sType = True Then
                    FDEFacDeviceSub.SetNewRecord(True)
                    FDEFacDeviceSub.SetNewPol(TextBox1.Text)
                    FDEFacDeviceSub.NewRecord()

                Else
                    Dim CDForm As New fdeDeviceSub
                    CDForm.SetAlphaRecord(FACID, CO, AB, DIS, YEAR, TextBox1.Text)
                    CDForm.SetNewRecord(True)

                    CDForm.SetNewPol(TextBox1.Text)
                    CDForm.ShowDialog()
                    ' A form shown with ShowDialog is not disposed on close, so it is released
                    ' here.
                    CDForm.Dispose()

                End If
                Me.Close()
            End If
        End If
    End Sub

    Private Sub fdeNewDevice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FDEFacNewDevice = Me
    End Sub
End Class
