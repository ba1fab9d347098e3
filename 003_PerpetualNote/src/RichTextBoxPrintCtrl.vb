Imports System.Drawing.Printing

''' <summary>
''' Prints a RichTextBox's text page by page, laid out with the page's own Graphics.
''' </summary>
Public Class RichTextBoxPrintCtrl
    ''' <summary>
    ''' Prints what fits of target's text from charFrom within the margins; returns the index of
    ''' the first character not printed.
    ''' </summary>
    Public Shared Function PrintRTB(target As RichTextBox, charFrom As Integer, charTo As Integer, e As PrintPageEventArgs) As Integer
        Dim text As String = target.Text.Substring(charFrom, charTo - charFrom)
        Dim area As RectangleF = e.MarginBounds
        Dim charsFitted, linesFilled As Integer
        Using format As New StringFormat(StringFormatFlags.LineLimit)
            e.Graphics.MeasureString(text, target.Font, area.Size, format, charsFitted, linesFilled)
            charsFitted = Math.Max(1, charsFitted)
            e.Graphics.DrawString(text.Substring(0, charsFitted), target.Font, Brushes.Black, area, format)
        End Using
        Return charFrom + charsFitted
    End Function
End Class
