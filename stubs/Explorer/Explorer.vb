' Stand-in for the Windows file manager (explorer.exe), which EID starts to open the project folder:
' a window that lists the folders and files of the folder given on the command line.
Module Explorer

    Sub Main(ByVal args() As String)
        Dim folder As String = If(args.Length > 0, args(0).Trim(""""c).Replace("\", "/"), Environment.CurrentDirectory)
        Dim list As New ListBox With {.Dock = DockStyle.Fill}
        If Directory.Exists(folder) Then
            For Each d In Directory.GetDirectories(folder)
                list.Items.Add("[" & Path.GetFileName(d) & "]")
            Next
            For Each f In Directory.GetFiles(folder)
                list.Items.Add(Path.GetFileName(f))
            Next
        End If
        Dim form As New Form With {.Text = folder, .Width = 500, .Height = 400}
        form.Controls.Add(list)
        Application.Run(form)
    End Sub

End Module
