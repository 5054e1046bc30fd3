''' <summary>
''' Draws an entry's row of the options list in the list's own colours, white on black, and in the
''' highlight colours while the row is selected.
''' </summary>
Public Class cListRenderer
    Inherits BrightIdeasSoftware.BaseRenderer

    Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
        Dim iBack As Color = ListView.BackColor
        Dim iFore As Color = ListView.ForeColor
        If IsItemSelected Then
            iBack = SystemColors.Highlight
            iFore = SystemColors.HighlightText
        End If
        g.FillRectangle(New SolidBrush(iBack), r)
        TextRenderer.DrawText(g, Convert.ToString(Aspect), ListView.Font, r, iFore, iBack, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub
End Class
