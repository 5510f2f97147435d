''' <summary>
''' The transfer grid's progress column: each cell paints a bar for its value, 0 to 100, given
''' as text ("0") or as a number, with the rounded percentage over it.
''' </summary>
Public Class DataGridViewProgressColumn
    Inherits DataGridViewColumn

    Public Sub New()
        ' Giving a progress cell as the template makes every cell in this column a
        ' DataGridViewProgressCell.
        MyBase.New(New DataGridViewProgressCell)
    End Sub
End Class

Public Class DataGridViewProgressCell
    Inherits DataGridViewTextBoxCell

    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
        ' The base class paints the background, border and selection, but with an empty formatted
        ' value and no content foreground, so the cell's own text is not drawn under the bar.
        MyBase.Paint(g, clipBounds, cellBounds, rowIndex, cellState, value, "", errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentForeground)
        Dim percent As Double = 0
        ' A value that is Nothing or not numeric draws an empty bar; other values are clamped, so
        ' 150 draws a full bar.
        If value IsNot Nothing AndAlso IsNumeric(value) Then percent = Math.Max(0, Math.Min(100, CDbl(value)))
        Dim bar As New Rectangle(cellBounds.X + 2, cellBounds.Y + 2, cellBounds.Width - 5, cellBounds.Height - 5)
        g.DrawRectangle(Pens.Gray, bar)
        g.FillRectangle(Brushes.LimeGreen, bar.X + 1, bar.Y + 1, CInt((bar.Width - 1) * percent / 100), bar.Height - 1)
        ' Floor truncates the label, so 99.9 shows as 99%.
        TextRenderer.DrawText(g, CInt(Math.Floor(percent)) & "%", cellStyle.Font, bar, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
End Class
