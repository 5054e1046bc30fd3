' Builds a glass-style About window on load. It makes the panel translucent and the label
' transparent and gives the toolbar a custom renderer. When desktop composition is on, it enables
' blur-behind and extends the frame into the client area.
Imports QuickAccessBar.Interop.DwmApi

Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        panMain.BackColor = Color.FromArgb(200, 0, 0, 0)
        lblAbout.BackColor = Color.FromArgb(0, 0, 0, 0)
        tsMain.Renderer = New cGlasToolStripRenderer(Me.Handle, My.Resources.textbg, tsMain.Renderer)
        tsbClose.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)

        EnableGlassBlur()

        If (DwmIsCompositionEnabled()) Then
            DwmExtendFrameIntoClientArea(Me.Handle, New Interop.DwmApi.MARGINS(-1, 0, 0, 0))
        End If
    End Sub

    Private Sub EnableGlassBlur()
        If DwmIsCompositionEnabled() Then
            Dim bb As New DWM_BLURBEHIND
            ' 3 combines DWM_BB_ENABLE and DWM_BB_BLURREGION, so both fEnable and the zero region
            ' apply, which blurs the whole client area.
            bb.dwFlags = 3
            bb.fEnable = True
            bb.hRegionBlur = IntPtr.Zero
            DwmEnableBlurBehindWindow(Me.Handle, bb)
        End If
    End Sub
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Close()
    End Sub
End Class
