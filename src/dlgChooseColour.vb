' Dialog for picking a colour as hue, saturation and value on a glass-styled window. The caller
' sets Hue, Saturation and Value before showing it, because Load copies them into the picker only
' once. Save reads the picker back into those properties and returns OK. Close returns Cancel and
' leaves the properties untouched. Every picker change is also pushed straight to the quick access
' form's tint.
Imports QuickAccessBar.Interop
Public Class dlgChooseColour

    Private vHue As Integer
    Private vSaturation As Single
    Private vValue As Single

    Public Property Hue() As Integer
        Get
            Return vHue
        End Get
        Set(ByVal value As Integer)
            vHue = value
        End Set
    End Property

    Public Property Saturation() As Single
        Get
            Return vSaturation
        End Get
        Set(ByVal value As Single)
            vSaturation = value
        End Set
    End Property

    Public Property Value() As Single
        Get
            Return vValue
        End Get
        Set(ByVal value As Single)
            vValue = value
        End Set
    End Property

    Private Sub dlgChooseColour_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set root toolstrip renderer
        tsMain.Renderer = New cGlasToolStripRenderer(Me.Handle, My.Resources.textbg, tsMain.Renderer)

        tsbClose.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)

        EnableGlassBlur()

        ' The frame is extended into the client area only when desktop composition is on.
        If DwmApi.DwmIsCompositionEnabled Then
            DwmApi.DwmExtendFrameIntoClientArea(Me.Handle, New DwmApi.MARGINS(-1, 0, 0, 0))
        End If

        ColorPickerTrackbar1.Hue = vHue
        ColorPickerTrackbar1.Value = vValue
        ColorPickerTrackbar1.Saturation = vSaturation
    End Sub

    Private Sub EnableGlassBlur()
        If DwmApi.DwmIsCompositionEnabled Then
            Dim blurInfo As New DwmApi.DWM_BLURBEHIND

            'Include all regions
            blurInfo.dwFlags = 3

            blurInfo.fEnable = True
            blurInfo.hRegionBlur = IntPtr.Zero
            DwmApi.DwmEnableBlurBehindWindow(Me.Handle, blurInfo)
        End If
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        ' The public properties change only here, so a cancelled dialog still reports the values
        ' the caller passed in.
        vHue = ColorPickerTrackbar1.Hue
        vValue = ColorPickerTrackbar1.Value
        vSaturation = ColorPickerTrackbar1.Saturation
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ColorPickerTrackbar1_ColorChanged() Handles ColorPickerTrackbar1.ColorChanged
        ' This runs on every picker change, so the tint follows the picker live, before Save or
        ' Close.
        My.Forms.frmQuickAccess.SetTintingColor(ColorPickerTrackbar1.RGBColor)
    End Sub
End Class
