''' <summary>
''' Lets the user pick a hue, saturation and value colour, previewing it live as a tint. A caller
''' sets Hue, Saturation and Value before showing the dialog, and Load copies them into the
''' trackbar. Save copies the trackbar's values back and returns OK. Close returns Cancel and leaves
''' the fields at the values the caller set. On load the window gets blur-behind and a glass frame
''' when desktop composition is on.
''' </summary>
Public Class dlgChooseColour

    ''' <summary>
    ''' Backing fields shared by the properties, Load and Save; nothing else here writes them.
    ''' </summary>
    Private vHue As Integer
    Private vSaturation As Single
    Private vValue As Single

    Public Property Hue() As Integer
        Get
            Hue = vHue
        End Get
        Set(ByVal value As Integer)
            vHue = value
        End Set
    End Property

    Public Property Saturation() As Single
        Get
            Saturation = vSaturation
        End Get
        Set(ByVal value As Single)
            vSaturation = value
        End Set
    End Property

    Public Property Value() As Single
        Get
            Value = vValue
        End Get
        Set(ByVal value As Single)
            vValue = value
        End Set
    End Property

    Private Sub dlgChooseColour_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Apply glassiness if Desktop Composition is turned on.
        ' Windows 7+: Desktop Composited UI

        'Custom Toolstrip
        tsMain.Renderer = New cGlasToolStripRenderer(Me.Handle, My.Resources.textbg, tsMain.Renderer)

        tsbClose.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)

        ' first do the blur
        Call EnableGlassBlur()

        ' next enable exteneded glass
        ' forces cleartype to draw in fusion
        If QuickAccessBar.Interop.DwmApi.DwmIsCompositionEnabled() Then
            ' all negative values of margins 
            ' gives us full extension to the
            ' entire Form
            Dim m As QuickAccessBar.Interop.DwmApi.MARGINS _
                = New QuickAccessBar.Interop.DwmApi.MARGINS(-1, 0, 0, 0)
            QuickAccessBar.Interop.DwmApi.DwmExtendFrameIntoClientArea(Me.Handle, m)
        End If

        ' Done in Load so the trackbar opens at whatever the caller assigned beforehand.
        ColorPickerTrackbar1.Hue = vHue
        ColorPickerTrackbar1.Value = vValue
        ColorPickerTrackbar1.Saturation = vSaturation
    End Sub

    Private Sub EnableGlassBlur()

        ' Without composition no blur is requested and the window stays plain.
        If QuickAccessBar.Interop.DwmApi.DwmIsCompositionEnabled() Then
            ' "Windows Aero is Enabled"

            Dim bb As QuickAccessBar.Interop.DwmApi.DWM_BLURBEHIND = New QuickAccessBar.Interop.DwmApi.DWM_BLURBEHIND()
            'Blur the whole form
            bb.dwFlags = 3
            bb.fEnable = True
            ' A null region together with the region flag makes the blur cover the entire window.
            bb.hRegionBlur = IntPtr.Zero

            QuickAccessBar.Interop.DwmApi.DwmEnableBlurBehindWindow(Me.Handle, bb)

        End If
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        ' Copied before closing so the caller can read the chosen values once ShowDialog returns
        ' OK.
        vHue = ColorPickerTrackbar1.Hue ' Hue
        vValue = ColorPickerTrackbar1.Value ' Value
        vSaturation = ColorPickerTrackbar1.Saturation ' Saturation

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ColorPickerTrackbar1_ColorChanged() Handles ColorPickerTrackbar1.ColorChanged
        ' Each change of the trackbar is pushed immediately, so the tint updates before Save is
        ' pressed.
        frmQuickAccess.SetTintingColor(ColorPickerTrackbar1.RGBColor)
    End Sub
End Class
