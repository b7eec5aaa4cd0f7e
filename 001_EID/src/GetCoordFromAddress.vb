''' <summary>
''' Checks that all three address fields are filled and that an internet connection is present, then
''' writes the results of gCodeLat and gCodeLong into the latitude and longitude boxes of
''' FfacByRange. It sets two of that form's radio buttons and closes.
''' </summary>
Public Class GetCoordFromAddress
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Any one of the three fields being blank stops the lookup before the connection check.
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Then
            MsgBox("In order to use this feature, you must enter a complete street address for this facility.", MsgBoxStyle.Exclamation, "Missing parameters")
            Exit Sub
        End If
        If IsConnectedToInternet() Then
            ' The fourth argument is always passed as an empty string.
            FfacByRange.TextBox7.Text = gCodeLat(TextBox1.Text, TextBox2.Text, TextBox3.Text, "")
            FfacByRange.TextBox8.Text = gCodeLong(TextBox1.Text, TextBox2.Text, TextBox3.Text, "")
            FfacByRange.RadioButton4.Checked = True
            FfacByRange.RadioButton7.Checked = True
            Close()
        Else
            MsgBox("No internet connection detected.  You must have an internet connection in order to use this feature.", MsgBoxStyle.Information, "Internet connection not detected")
        End If
    End Sub

End Class
