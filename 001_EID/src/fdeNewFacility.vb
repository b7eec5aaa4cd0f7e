Public Class fdeNewFacility

    ''' <summary>
    ''' FDEFacDataEntry creates the first facility record; this screen only prompts.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FDEFacDataEntry.NewFacilityRecord()
    End Sub
End Class
