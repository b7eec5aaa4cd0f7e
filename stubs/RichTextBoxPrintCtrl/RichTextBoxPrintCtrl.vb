' Stands in for the RichTextBoxPrintCtrl library (a RichTextBox that can print itself): Print
' lays the control's text from charFrom out to the page width (the margin bounds, within the page)
' in the font of its first character, wrapped to that width whatever WordWrap is (as the library
' does), and returns the index of the first character that did not fit. ZoomFactor shows the text
' larger or smaller: Mono's RichTextBox keeps the value without using it.
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions

Namespace RichTextBoxPrintCtrl.RichTextBoxPrintCtrl

    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox

        Private zoom As Single = 1
        Private normalRtf, normalText As String

        ' The zoom scales every font size of the RTF (\fsN, in half points; Mono reads whole points).
        ' The RTF at zoom 1 is kept while the text stays the same, so that Normal view gives back its
        ' sizes exactly.
        Public Shadows Property ZoomFactor As Single
            Get
                Return zoom
            End Get
            Set(value As Single)
                If value = zoom Then Return
                ' Mono's RTF ends the last line with \par too, which would add a line each time.
                If zoom = 1 OrElse Text <> normalText Then normalRtf = ScaleFonts(Regex.Replace(Rtf, "\\par\s*}\s*$", "}"), 1 / zoom)
                zoom = value
                Dim selStart = SelectionStart, selLength = SelectionLength
                Rtf = ScaleFonts(normalRtf, value)
                normalText = Text
                Me.Select(selStart, selLength)
            End Set
        End Property

        Private Shared Function ScaleFonts(rtf As String, factor As Single) As String
            Return Regex.Replace(rtf, "\\fs(\d+)", Function(m) "\fs" & 2 * Math.Max(1, CInt(CInt(m.Groups(1).Value) * factor / 2)))
        End Function

        ' The zoom only changes the view: the file gets the sizes of zoom 1.
        Public Shadows Sub SaveFile(path As String, Optional fileType As RichTextBoxStreamType = RichTextBoxStreamType.RichText)
            Dim shown As Single = zoom
            ZoomFactor = 1
            MyBase.SaveFile(path, fileType)
            ZoomFactor = shown
        End Sub

        Public Function Print(charFrom As Integer, charTo As Integer, e As PrintPageEventArgs) As Integer
            If charFrom >= charTo Then Return charTo
            Dim text = Me.Text.Substring(charFrom, charTo - charFrom)
            ' Mono gives a landscape page the PageBounds of a portrait one (the preview draws that
            ' page), so the text stays within both.
            Dim area As RectangleF = RectangleF.Intersect(e.MarginBounds, e.PageBounds)
            Dim selStart = SelectionStart, selLength = SelectionLength
            Me.Select(charFrom, 1)
            Dim pageFont As Font = If(SelectionFont, Font)
            Me.Select(selStart, selLength)
            pageFont = New Font(pageFont.FontFamily, pageFont.Size / zoom, pageFont.Style, pageFont.Unit)
            ' The bounds are in hundredths of an inch, and the text is laid out in points: Mono's printer
            ' graphics takes every unit for a point.
            Dim pageUnit As GraphicsUnit = e.Graphics.PageUnit
            e.Graphics.PageUnit = GraphicsUnit.Point
            area = New RectangleF(area.X * 0.72F, area.Y * 0.72F, area.Width * 0.72F, area.Height * 0.72F)
            Using sf As New StringFormat(StringFormat.GenericTypographic)
                sf.Trimming = StringTrimming.Word
                Dim fitted, lines As Integer
                e.Graphics.MeasureString(text, pageFont, area.Size, sf, fitted, lines)
                If fitted <= 0 Then fitted = text.Length
                e.Graphics.DrawString(text.Substring(0, fitted), pageFont, Brushes.Black, area, sf)
                e.Graphics.PageUnit = pageUnit
                Return charFrom + fitted
            End Using
        End Function

    End Class

End Namespace
