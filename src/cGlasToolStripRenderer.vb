' Draws a ToolStrip for a glass-style window. Item, drop-down, overflow and button backgrounds,
' arrows and separators go through a supplied fallback renderer. Item text, images, an optional
' strip tint and a fill bar on the hovered button are drawn here. Text is converted to a path and
' filled black over the TextBG image, which is stretched around it as a plate. Vertical layouts
' are drawn by rotating the item's graphics -90 degrees, chosen by the strip's LayoutStyle or the
' text direction. cSpecialToolStripButton carries the Percentage that the button background turns
' into the colored bar.
Option Strict On
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms.VisualStyles

Public Class cGlasToolStripRenderer
    Inherits ToolStripRenderer

    Public Property UseTinting As Boolean

    ''' <summary>
    ''' Each overridden background, arrow and separator method calls the base first and then draws
    ''' through this renderer, so this class only adds to its look.
    ''' </summary>
    Private FallbackRenderer As ToolStripRenderer
    Private FormHandle As IntPtr
    ''' <summary>
    ''' Stretched behind every non-empty item text as a plate, so it must be set before any text is
    ''' rendered; DrawImage throws on Nothing.
    ''' </summary>
    Private TextBG As Image

    ''' <summary>
    ''' The ByRef parameters are only read; the image and renderer are kept as shared references, so
    ''' disposing them elsewhere affects this renderer.
    ''' </summary>
    Public Sub New(ByVal iHandle As IntPtr, ByRef iTextBG As Image, ByRef iRenderer As ToolStripRenderer)
        FormHandle = iHandle
        FallbackRenderer = iRenderer
        TextBG = iTextBG
    End Sub

    Protected Overrides Sub OnRenderItemBackground(ByVal e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderItemBackground(e)
        FallbackRenderer.DrawItemBackground(e)
    End Sub
    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderDropDownButtonBackground(e)
        FallbackRenderer.DrawDropDownButtonBackground(e)
    End Sub
    Protected Overrides Sub OnRenderArrow(ByVal e As ToolStripArrowRenderEventArgs)
        MyBase.OnRenderArrow(e)
        FallbackRenderer.DrawArrow(e)
    End Sub
    Protected Overrides Sub OnRenderOverflowButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderOverflowButtonBackground(e)
        FallbackRenderer.DrawOverflowButtonBackground(e)
    End Sub
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderButtonBackground(e)
        FallbackRenderer.DrawButtonBackground(e)
        ' The bar is drawn only for the item under the mouse pointer. The cursor is mapped into
        ' strip coordinates, and the item found there must be this item and a
        ' cSpecialToolStripButton.
        Dim button As ToolStripItem = e.ToolStrip.GetItemAt(e.ToolStrip.PointToClient(Control.MousePosition))
        If Not button Is Nothing AndAlso button.Equals(e.Item) AndAlso TypeOf e.Item Is cSpecialToolStripButton Then
            Dim perc As Single = CType(e.Item, cSpecialToolStripButton).Percentage
            If perc > 0 Then
                ' len is the filled length along the item and total is its thickness across; for
                ' example, Width 100 and Percentage 0.45 give len = 45.
                Dim len As Integer = CInt(e.Item.Width * perc)
                Dim total As Integer = e.Item.Height
                ' In vertical layouts the -90 degree rotation plus a shift by the item height
                ' makes x run upward from the bottom, so the same rectangles grow bottom to top.
                ' The rotation is composed inside the item's own transform, which is kept.
                Dim state As Drawing2D.GraphicsState = e.Graphics.Save()
                If e.ToolStrip.LayoutStyle <> ToolStripLayoutStyle.HorizontalStackWithOverflow Then
                    len = CInt(e.Item.Height * perc)
                    total = e.Item.Width
                    e.Graphics.TranslateTransform(0, e.Item.Height)
                    e.Graphics.RotateTransform(-90)
                End If
                ' The three pieces span 0 to len, inset 2 pixels on each side across: r1 is a
                ' 3-pixel fade-in, r3 the solid body and r2 an 8-pixel fade-out ending at len. For
                ' len 45, r1 covers x 0–3, r3 covers x 3–37 (width 34) and r2 covers x 37–45.
                Dim r1 As New Rectangle(0, 2, 3, total - 4)
                Dim r2 As New Rectangle(len - 8, 2, 8, total - 4)
                Dim r3 As New Rectangle(3, 2, len - 8 - 3, total - 4)
                ' Fully transparent, so both gradients fade from nothing into the fill color at
                ' the bar's ends.
                Dim cbegin As Color = Color.FromArgb(0, 0, 0, 0)
                Dim cend As Color
                ' Above 0.9 the bar is red, above 0.7 yellow and otherwise green, each at alpha
                ' 128; 0.8, for instance, gives yellow.
                If perc > 0.9 Then
                    cend = Color.FromArgb(128, 200, 0, 0)
                ElseIf perc > 0.7 Then
                    cend = Color.FromArgb(128, 200, 200, 0)
                Else
                    cend = Color.FromArgb(128, 0, 200, 0)
                End If
                Using iFill As New SolidBrush(cend)
                    e.Graphics.FillRectangle(iFill, r3)
                End Using
                Dim beginGradient As LinearGradientBrush = New LinearGradientBrush(r1, cbegin, cend, LinearGradientMode.Horizontal)
                e.Graphics.FillRectangle(beginGradient, r1)
                beginGradient.Dispose()
                Dim endGradient As LinearGradientBrush = New LinearGradientBrush(r2, cend, cbegin, LinearGradientMode.Horizontal)
                e.Graphics.FillRectangle(endGradient, r2.X, r2.Y, r2.Width - 1, r2.Height)
                endGradient.Dispose()
                ' Restores the item's transform so the rotation does not carry into later drawing.
                e.Graphics.Restore(state)
            End If
        End If
    End Sub
    Protected Overrides Sub OnRenderSeparator(ByVal e As ToolStripSeparatorRenderEventArgs)
        MyBase.OnRenderSeparator(e)
        FallbackRenderer.DrawSeparator(e)
    End Sub
    Protected Overrides Sub OnRenderItemText(ByVal e As ToolStripItemTextRenderEventArgs)
        ' Empty text draws nothing at all, not even the plate image.
        If e.Text = "" Then Exit Sub
        Dim myPath As GraphicsPath = New GraphicsPath
        Dim textFormat As StringFormat = New StringFormat(StringFormatFlags.NoWrap)
        textFormat.LineAlignment = StringAlignment.Center
        textFormat.Trimming = StringTrimming.EllipsisCharacter
        Dim rect As Rectangle
        ' With an image beside the text, horizontal text starts at x 28, past the icon, and is 38
        ' pixels narrower than the item. Vertical text gets a box of item height minus 40,
        ' far-aligned; after the rotation this ends it 40 pixels below the top, under the icon.
        If e.Item.Image IsNot Nothing And e.Item.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText Then
            If e.TextDirection = ToolStripTextDirection.Horizontal Then
                rect = New Rectangle(28, 0, e.Item.Width - 38, e.Item.Height)
                textFormat.Alignment = StringAlignment.Near
            Else
                rect = New Rectangle(0, 0, e.Item.Height - 40, e.Item.Width)
                textFormat.Alignment = StringAlignment.Far
            End If
        Else
            ' Without an image, or when the display style is not ImageAndText, the text is
            ' centered in the whole item.
            rect = New Rectangle(0, 0, e.Item.Width, e.Item.Height)
            textFormat.Alignment = StringAlignment.Center
        End If
        ' Turning the text into a path lets it be filled as a shape and measured before anything
        ' is drawn, which the plate size depends on.
        myPath.AddString(e.Item.Text, e.Item.Font.FontFamily, e.Item.Font.Style, e.Item.Font.Size, rect, textFormat)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        Dim bounds As RectangleF = myPath.GetBounds
        ' The plate reaches 10 pixels left and 14 right of the text, and 7 above and 9 below it.
        ' Text bounds at (30, 5) sized 40×12 give a plate at (20, -2) sized 64×28.
        Dim newbounds As Rectangle = New Rectangle(CInt(bounds.X - 10), CInt(bounds.Y - 7), CInt(bounds.Width + 24), CInt(bounds.Height + 16))
        ' The bounds were measured unrotated, so plate and text are rotated together here,
        ' inside the item's own transform, which is restored afterwards.
        Dim state As Drawing2D.GraphicsState = e.Graphics.Save()
        If e.TextDirection <> ToolStripTextDirection.Horizontal Then
            e.Graphics.TranslateTransform(0, e.Item.Height)
            e.Graphics.RotateTransform(-90)
        End If
        e.Graphics.DrawImage(TextBG, newbounds)
        ' The plate is drawn first, so the black text lands on top of it.
        e.Graphics.FillPath(Brushes.Black, myPath)
        e.Graphics.Restore(state)
        myPath.Dispose()
        textFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Traces the outline clockwise from the top edge, pairing each edge line with a 90-degree arc
    ''' whose bounding box is radius by radius. CloseFigure joins the last arc back to the first
    ''' line.
    ''' </summary>
    Private Function GetRoundedRectangle(ByVal r As Rectangle, ByVal radius As Integer) As GraphicsPath
        Dim roundedRect As GraphicsPath = New GraphicsPath
        roundedRect.AddLine(r.X + radius, r.Y, r.X + (r.Width - radius), r.Y)
        roundedRect.AddArc(r.X + (r.Width - radius), r.Y, radius, radius, 270, 90)
        roundedRect.AddLine(r.X + r.Width, r.Y + radius, r.X + r.Width, r.Y + (r.Height - radius))
        roundedRect.AddArc(r.X + (r.Width - radius), r.Y + (r.Height - radius), radius, radius, 0, 90)
        roundedRect.AddLine(r.X + (r.Width - radius), r.Y + r.Height, r.X + radius, r.Y + r.Height)
        roundedRect.AddArc(r.X, r.Y + (r.Height - radius), radius, radius, 90, 90)
        roundedRect.AddLine(r.X, r.Y + (r.Height - radius), r.X, r.Y + radius)
        roundedRect.AddArc(r.X, r.Y, radius, radius, 180, 90)
        roundedRect.CloseFigure()
        Return roundedRect
    End Function
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        MyBase.OnRenderToolStripBorder(e)
    End Sub
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
        MyBase.OnRenderToolStripBackground(e)
        ' The whole strip is washed in its back color at alpha 100, then edge bands at alpha 50
        ' are stacked. The outermost line gets two layers, the line inside it one, and the
        ' opposite 1-pixel edge two. Horizontal strips get these at the bottom and top, vertical
        ' ones at the right and left.
        If UseTinting Then
            Dim iTint As New SolidBrush(Color.FromArgb(100, e.BackColor.R, e.BackColor.G, e.BackColor.B))
            Dim iEdge As New SolidBrush(Color.FromArgb(50, e.BackColor.R, e.BackColor.G, e.BackColor.B))
            e.Graphics.FillRectangle(iTint, e.AffectedBounds)
            If e.ToolStrip.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow Then
                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.X, e.AffectedBounds.Bottom - 2, e.AffectedBounds.Width, 2)
                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.X, e.AffectedBounds.Bottom - 1, e.AffectedBounds.Width, 1)
                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.X, e.AffectedBounds.Top, e.AffectedBounds.Width, 1)
                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.X, e.AffectedBounds.Top, e.AffectedBounds.Width, 1)
            Else

                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.Right - 2, e.AffectedBounds.Y, 2, e.AffectedBounds.Height)
                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.Right - 1, e.AffectedBounds.Y, 1, e.AffectedBounds.Height)
                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.Left, e.AffectedBounds.Y, 1, e.AffectedBounds.Height)
                e.Graphics.FillRectangle(iEdge, e.AffectedBounds.Left, e.AffectedBounds.Y, 1, e.AffectedBounds.Height)
            End If
            iTint.Dispose()
            iEdge.Dispose()
        End If
    End Sub
    Protected Overrides Sub OnRenderItemImage(ByVal e As ToolStripItemImageRenderEventArgs)
        If Not e.Image Is Nothing Then
            If e.ToolStrip.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow Then
                ' Images are drawn as squares at a fixed inset instead of at e.ImageRectangle's
                ' position. A horizontal strip uses the rectangle's height as the side at (4, 2);
                ' a vertical strip uses its width at (2, 4).
                e.Graphics.DrawImage(e.Image, 4, 2, e.ImageRectangle.Height, e.ImageRectangle.Height)
            Else
                e.Graphics.DrawImage(e.Image, 2, 4, e.ImageRectangle.Width, e.ImageRectangle.Width)
            End If
        End If
    End Sub

End Class


''' <summary>
''' A ToolStripButton whose Percentage is read by OnRenderButtonBackground: values above 0 show a
''' bar while hovered, and 1 makes the bar span the button's full length.
''' </summary>
Friend Class cSpecialToolStripButton
    Inherits ToolStripButton

    Public Property Percentage As Single

    Public Sub New(ByVal iName As String, ByRef iImage As Image)
        MyBase.New(iName, iImage)
    End Sub
End Class
