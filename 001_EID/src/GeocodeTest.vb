''' <summary>
''' Test form that fills TextBox4 and TextBox5 with the results of gCodeLat and gCodeLong for the
''' text in TextBox1 to TextBox3, shows a wait cursor during the calls, and shows a message instead
''' when no connection is detected.
''' </summary>
Public Class GeocodeTest
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If GlobalFunctions.IsConnectedToInternet = True Then
            Cursor = Cursors.WaitCursor
            TextBox4.Text = GlobalFunctions.gCodeLat(TextBox1.Text, TextBox2.Text, TextBox3.Text, "")
            TextBox5.Text = GlobalFunctions.gCodeLong(TextBox1.Text, TextBox2.Text, TextBox3.Text, "")
            Cursor = Cursors.Default
        Else
            MsgBox("No internet connection detected.  You must have an internet connection in order to use this feature.", MsgBoxStyle.Information, "Internet connection not detected")
        End If
    End Sub
End Class
