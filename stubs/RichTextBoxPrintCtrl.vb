' Stand-in for the RichTextBoxPrintCtrl control library (a RichTextBox that prints
' itself through user32's EM_FORMATRANGE, which is not to be had here). Print draws
' the plain text with the control's font instead.
Namespace RichTextBoxPrintCtrl.RichTextBoxPrintCtrl
    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox

        ' Draws the text from charFrom up to charTo within e.MarginBounds and returns
        ' the index of the first character that did not fit.
        Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As Printing.PrintPageEventArgs) As Integer
            Dim text As String = Me.Text.Substring(charFrom, charTo - charFrom)
            Dim fitted, lines As Integer
            e.Graphics.MeasureString(text, Me.Font, e.MarginBounds.Size, StringFormat.GenericTypographic, fitted, lines)
            e.Graphics.DrawString(text.Substring(0, fitted), Me.Font, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
            Return charFrom + fitted
        End Function
    End Class
End Namespace
