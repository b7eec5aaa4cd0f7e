''' <summary>
''' Edits the priority adjustment factors of the facility shown in the facility window (its current
''' FACILITY row in FacDataEntry.SourceFAC). OK saves them with the facility; the next Calculate
''' copies them into TEMPFACILITY2 for the scores.
''' </summary>
Public Class OtherPriorityFactors

    Private Sub OtherPriorityFactors_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each tb As TextBox In New TextBox() {txtANNUALOPHOUR, txtRPF50M, txtCAN_PRI_MULT, txtCHRONIC_PRI_MULT, txtPRIORITYMULTIPLIER, txtPOPDENFACT,
                                                 txtOTHERFACT1N, txtOTHERFACT1, txtOTHERFACT2N, txtOTHERFACT2, txtOTHERFACT3N, txtOTHERFACT3}
            tb.DataBindings.Clear()
            ' The text box names are txt & column name.
            tb.DataBindings.Add("Text", FacDataEntry.SourceFAC, tb.Name.Substring(3), True, DataSourceUpdateMode.OnPropertyChanged, "")
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FacDataEntry.SourceFAC.EndEdit()
        If GlobalForms.FDEFacDataEntry IsNot Nothing Then GlobalForms.FDEFacDataEntry.SaveFACData()
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FacDataEntry.SourceFAC.CancelEdit()
        Me.Close()
    End Sub
End Class
