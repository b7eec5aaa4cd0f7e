' Stands in for the RichTextBoxPrintCtrl library (a RichTextBox that can print itself): Print
' draws the control's text from charFrom onto the page's margin bounds in the font of its first
' character, wrapped when WordWrap is on, and returns the index of the first character that did not fit.
Imports System.Drawing.Printing

Namespace RichTextBoxPrintCtrl.RichTextBoxPrintCtrl

    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox

        Public Function Print(charFrom As Integer, charTo As Integer, e As PrintPageEventArgs) As Integer
            If charFrom >= charTo Then Return charTo
            Dim text = Me.Text.Substring(charFrom, charTo - charFrom)
            Dim area As RectangleF = e.MarginBounds
            Dim selStart = SelectionStart, selLength = SelectionLength
            Me.Select(charFrom, 1)
            Dim pageFont As Font = If(SelectionFont, Font)
            Me.Select(selStart, selLength)
            Using sf As New StringFormat(StringFormat.GenericTypographic)
                sf.Trimming = StringTrimming.Word
                If Not WordWrap Then sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
                Dim fitted, lines As Integer
                e.Graphics.MeasureString(text, pageFont, area.Size, sf, fitted, lines)
                If fitted <= 0 Then fitted = text.Length
                e.Graphics.DrawString(text.Substring(0, fitted), pageFont, Brushes.Black, area, sf)
                Return charFrom + fitted
            End Using
        End Function

    End Class

End Namespace
