
''' <summary>
''' Three horizontal strips let the user pick a colour as hue, saturation and value, all drawn from
''' the shared fields vHue, vSaturation and vValue. Each strip paints itself one pixel column at a
''' time through getRGBFromHSV and draws a black marker where the column matches the current
''' setting. A press or left-button drag on a strip sets that component from the mouse X position,
''' repaints every strip whose colours depend on it, then raises ColorChanged so the host can read
''' RGBColor.
''' </summary>
Public Class ColorPickerTrackbar

    Public Event ColorChanged()

    ''' <summary>
    ''' Degrees; the mouse handlers clamp it to 0..360 and saturation and value to 0..1, but the
    ''' property setters below store any value as given.
    ''' </summary>
    Private vHue As Integer
    Private vSaturation As Single
    Private vValue As Single

    ''' <summary>
    ''' Setting Hue, Saturation or Value only stores the field: no strip is refreshed and
    ''' ColorChanged is not raised.
    ''' </summary>
    Public Property Hue As Integer
        Get
            Return vHue
        End Get
        Set(ByVal value As Integer)
            vHue = value
        End Set
    End Property
    Public Property Saturation As Single
        Get
            Return vSaturation
        End Get
        Set(ByVal value As Single)
            vSaturation = value
        End Set
    End Property
    Public Property Value As Single
        Get
            Return vValue
        End Get
        Set(ByVal newValue As Single)
            vValue = newValue
        End Set
    End Property


    ''' <summary>
    ''' Recomputed from the three fields on every read, so it always reflects the latest mouse
    ''' input.
    ''' </summary>
    Public ReadOnly Property RGBColor As Color
        Get
            Return getRGBFromHSV(vHue, vSaturation, vValue)
        End Get
    End Property

    Private Sub panHue_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panHue.Paint
        ' Maps a pixel column to a hue; with width 180 each column spans 2 degrees, so column 45
        ' is hue 90.
        Dim stepSize As Single = 360 / panHue.Width

        For x As Integer = 0 To panHue.Width - 1
            Dim iHue As Integer = stepSize * x
            ' Columns within 3 degrees of vHue are drawn black; with width 180 and vHue 90,
            ' columns 44, 45 and 46 (hues 88, 90, 92) form the marker.
            If Math.Abs(iHue - vHue) < 3 Then
                e.Graphics.FillRectangle(Brushes.Black, x, 0, 1, panHue.Height)
            Else
                ' Saturation and value are fixed at 1, so this strip does not change when those
                ' components do; the Using block disposes each column's brush.
                Using iBrush As New SolidBrush(getRGBFromHSV(iHue, 1, 1))
                    e.Graphics.FillRectangle(iBrush, x, 0, 1, panHue.Height)
                End Using
            End If
        Next x
    End Sub
    Private Sub panSat_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panSat.Paint
        Dim stepSize As Single = 1 / panSat.Width

        For x As Integer = 0 To panSat.Width - 1
            Dim fSat As Single = stepSize * x
            ' With width 100 each step is 0.01, so only one column lies within 0.007; with width
            ' 300 (step about 0.0033) five columns do.
            If Math.Abs(fSat - vSaturation) < 0.007 Then
                e.Graphics.FillRectangle(Brushes.Black, x, 0, 1, panSat.Height)
            Else
                ' Drawn with the current hue, so this strip must be repainted whenever the hue
                ' changes.
                Using iBrush As New SolidBrush(getRGBFromHSV(vHue, fSat, 1))
                    e.Graphics.FillRectangle(iBrush, x, 0, 1, panSat.Height)
                End Using
            End If
        Next x
    End Sub
    Private Sub panVal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panVal.Paint
        Dim stepSize As Single = 1 / panVal.Width

        For x As Integer = 0 To panVal.Width - 1
            Dim fVal As Single = stepSize * x
            If Math.Abs(fVal - vValue) < 0.007 Then
                e.Graphics.FillRectangle(Brushes.Black, x, 0, 1, panVal.Height)
            Else
                ' Depends on both hue and saturation, which is why both of those handlers refresh
                ' this strip.
                Using iBrush As New SolidBrush(getRGBFromHSV(vHue, vSaturation, fVal))
                    e.Graphics.FillRectangle(iBrush, x, 0, 1, panVal.Height)
                End Using
            End If
        Next x
    End Sub

    Private Sub panHue_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panHue.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' X as a fraction of the width scales to degrees; with width 200, X 50 gives 90, and
            ' dragging past either edge yields negative or oversized X, which the clamp pulls back
            ' into 0..360.
            vHue = Math.Min(360, Math.Max(0, 360 * (e.Location.X / panHue.Width)))
            ' Refresh repaints at once, and all three strips are refreshed because the other two
            ' are drawn from the hue.
            panHue.Refresh()
            panSat.Refresh()
            panVal.Refresh()

            RaiseEvent ColorChanged()

        End If
    End Sub
    ''' <summary>
    ''' Sets the hue on a plain click, since MouseMove only acts while the left button is held.
    ''' </summary>
    Private Sub panHue_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panHue.MouseDown
        vHue = Math.Min(360, Math.Max(0, 360 * (e.Location.X / panHue.Width)))
        panHue.Refresh()
        panSat.Refresh()
        panVal.Refresh()

        RaiseEvent ColorChanged()

    End Sub

    Private Sub panSat_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panSat.MouseDown
        vSaturation = Math.Min(1, Math.Max(0, (e.Location.X / panSat.Width)))
        ' The hue strip does not use saturation, so only these two are repainted.
        panSat.Refresh()
        panVal.Refresh()

        RaiseEvent ColorChanged()

    End Sub
    Private Sub panSat_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panSat.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            vSaturation = Math.Min(1, Math.Max(0, (e.Location.X / panSat.Width)))
            panSat.Refresh()
            panVal.Refresh()

            RaiseEvent ColorChanged()

        End If
    End Sub

    Private Sub panVal_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panVal.MouseDown
        vValue = Math.Min(1, Math.Max(0, (e.Location.X / panVal.Width)))
        ' No other strip is drawn from the value, so only this one is repainted.
        panVal.Refresh()

        RaiseEvent ColorChanged()

    End Sub
    Private Sub panVal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panVal.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            vValue = Math.Min(1, Math.Max(0, (e.Location.X / panVal.Width)))
            panVal.Refresh()

            RaiseEvent ColorChanged()
        End If
    End Sub

End Class
