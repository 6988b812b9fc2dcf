''' <summary>
''' The RichTextBox that RichTextPrinter prints from. FormatRange lays the text out page by page
''' with e.Graphics (EM_FORMATRANGE through user32 is not used), in the box's font.
''' </summary>
Public Class RichTextBoxEx
    Inherits RichTextBox

    ''' <summary>
    ''' Draws the text from charFrom up to charTo into e.MarginBounds, unless measureOnly, and
    ''' returns the index of the first character that did not fit.
    ''' </summary>
    Public Function FormatRange(ByVal measureOnly As Boolean, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal charFrom As Integer, ByVal charTo As Integer) As Integer
        Dim rest As String = Me.Text.Substring(charFrom, charTo - charFrom)
        Dim fitted, lines As Integer
        Dim bounds As New RectangleF(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height)
        Dim format As New StringFormat(StringFormatFlags.LineLimit)
        e.Graphics.MeasureString(rest, Me.Font, bounds.Size, format, fitted, lines)
        If Not measureOnly Then
            e.Graphics.DrawString(rest.Substring(0, fitted), Me.Font, Brushes.Black, bounds, format)
        End If
        Return charFrom + Math.Max(fitted, 1)
    End Function

    ''' <summary>
    ''' Ends the print job. Nothing is cached between pages, so there is nothing to release.
    ''' </summary>
    Public Sub FormatRangeDone()
    End Sub

End Class
