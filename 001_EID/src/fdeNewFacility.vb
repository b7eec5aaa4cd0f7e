Public Class fdeNewFacility

    ''' <summary>
    ''' FDEFacDataEntry creates the first facility record; this screen only prompts.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FDEFacDataEntry.NewFacilityRecord()
        ' LoadForm put this panel in place of the record's pages; they come back once a record exists.
        If FacDataEntry.SourceFAC.Count > 0 Then
            FDEFacDataEntry.SplitContainer1.Panel2.Controls.Clear()
            FDEFacDataEntry.SplitContainer1.Panel2.Controls.Add(FDEFacDataEntry.TabControl1)
        End If
    End Sub
End Class
