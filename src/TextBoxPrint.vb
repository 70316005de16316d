Imports System.Drawing
Imports System.Drawing.Printing

''' <summary>
''' Prints the text of a text box, one page for each PrintPage event.
''' </summary>
Public Class TextBoxPrint

    ' Where the next page starts in the text
    Private offset As Integer = 0

    ''' <summary>
    ''' Draws the next page inside the margins and returns True while pages remain. After the last
    ''' page it starts over, so the same text can be printed or previewed again.
    ''' </summary>
    Public Function Print(ByVal textBox As TextBox, ByVal e As PrintPageEventArgs) As Boolean

        ' Under Mono a printer's page (libgdiplus on a PostScript surface, which has no visible
        ' bounds) draws text in points where the margins are in hundredths of an inch: scaled
        ' down, the text stays inside the margins instead of running off the paper.
        ' Each page of a document comes on the same Graphics there, so the scale is set anew.
        If e.Graphics.VisibleClipBounds.IsEmpty Then
            e.Graphics.ResetTransform()
            e.Graphics.ScaleTransform(0.72F, 0.72F)
        End If
        Dim text As String = textBox.Text.Substring(Math.Min(offset, textBox.Text.Length))
        Dim area As RectangleF = e.MarginBounds
        ' Whole lines only, so that no line is cut at the bottom of a page
        Dim lineHeight As Single = textBox.Font.GetHeight(e.Graphics)
        area.Height = CSng(Math.Max(1, Math.Floor(area.Height / lineHeight))) * lineHeight

        Dim charsFitted As Integer
        Dim linesFilled As Integer
        e.Graphics.MeasureString(text, textBox.Font, area.Size, StringFormat.GenericTypographic, charsFitted, linesFilled)
        e.Graphics.DrawString(text.Substring(0, charsFitted), textBox.Font, Brushes.Black, area, StringFormat.GenericTypographic)

        offset += Math.Max(charsFitted, 1)
        If offset < textBox.Text.Length Then
            Return True
        End If
        offset = 0
        Return False

    End Function

End Class
