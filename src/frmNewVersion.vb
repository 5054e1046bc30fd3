' Shows a glass-style notice that a new version exists, styled like the About window. Its text
' comes from the resource manager of frmQuickAccess, with the version filled into the localized
' message. Clicking the download link opens that target and closes the form.
Imports QuickAccessBar.Interop.DwmApi

Public Class frmNewVersion
    ''' <summary>
    ''' The caller must set both fields before the form loads, because Load reads them once into the
    ''' labels and the link handler reads DownloadString again.
    ''' </summary>
    Public DownloadString As String
    Public VersionString As String

    Private Sub frmNewVersion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        panMain.BackColor = Color.FromArgb(200, 0, 0, 0)
        lblAbout.BackColor = Color.FromArgb(0, 0, 0, 0)
        lblDownload.BackColor = Color.FromArgb(0, 0, 0, 0)
        tsMain.Renderer = New cGlasToolStripRenderer(Me.Handle, My.Resources.textbg, tsMain.Renderer)
        tsbClose.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Me.Text = frmQuickAccess.ResMan.GetString("NewVersionTitle")
        ' For example, a "NewVersionText" of "Version %1 is available" becomes "Version 2.0 is
        ' available".
        lblAbout.Text = frmQuickAccess.ResMan.GetString("NewVersionText").Replace("%1", VersionString)
        lblDownload.Text = DownloadString
        EnableGlassBlur()

        If (DwmIsCompositionEnabled()) Then
            DwmExtendFrameIntoClientArea(Me.Handle, New Interop.DwmApi.MARGINS(-1, 0, 0, 0))
        End If
    End Sub

    Private Sub EnableGlassBlur()
        If DwmIsCompositionEnabled() Then
            Dim bb As New DWM_BLURBEHIND
            bb.dwFlags = 3
            bb.fEnable = True
            bb.hRegionBlur = IntPtr.Zero
            DwmEnableBlurBehindWindow(Me.Handle, bb)
        End If
    End Sub
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Close()
    End Sub

    Private Sub lblDownload_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDownload.LinkClicked
        ' The link target is DownloadString itself, the same value shown as the label's text.
        Process.Start(DownloadString)
        Me.Close()
    End Sub
End Class
