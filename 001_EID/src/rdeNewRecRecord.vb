''' <summary>
''' Button1 has the shared RDERecDataEntry form start a new receptor record, while Button2 closes
''' that form and then this one.
''' </summary>
Public Class rdeNewRecRecord
	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		Call GlobalForms.RDERecDataEntry.NewReceptorRecord()
	End Sub

	Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
		Call GlobalForms.RDERecDataEntry.Close()
		Me.Close()
	End Sub
End Class
