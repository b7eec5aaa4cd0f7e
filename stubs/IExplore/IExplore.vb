' Stands in for Internet Explorer (IExplore.exe), which GeoTranslator starts to show its input file format page:
' it shows the text of the HTML page named on the command line in a plain window.
Imports System.Text.RegularExpressions

Module IExplore

    Sub Main(ByVal Args() As String)
        Dim Page As String = String.Join(" ", Args)
        Dim Html As String = IO.File.ReadAllText(Page)
        Html = Regex.Replace(Html, "<(br|/p|/tr|/h\d|/pre|/title|/li)\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
        Html = Regex.Replace(Html, "</t[dh]>", vbTab, RegexOptions.IgnoreCase)
        Dim Text As String = Net.WebUtility.HtmlDecode(Regex.Replace(Html, "<[^>]*>", ""))
        Dim Window As New Form With {.Text = Page, .Size = New Size(720, 520)}
        Dim Box As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                     .Dock = DockStyle.Fill, .Text = Text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)}
        Window.Controls.Add(Box)
        AddHandler Window.Shown, Sub() Box.Select(0, 0)
        Application.Run(Window)
    End Sub
End Module
