Imports System.Runtime.InteropServices

Namespace Interop
    ''' <summary>
    ''' The Desktop Window Manager calls that give the forms their glass look. The blur and frame
    ''' calls are made only while DwmIsCompositionEnabled is True.
    ''' </summary>
    Public Class DwmApi

        <StructLayout(LayoutKind.Sequential)> Public Structure DWM_BLURBEHIND
            Public dwFlags As Integer
            Public fEnable As Boolean
            Public hRegionBlur As IntPtr
            Public fTransitionOnMaximized As Boolean
        End Structure

        <StructLayout(LayoutKind.Sequential)> Public Structure MARGINS
            Public cxLeftWidth As Integer
            Public cxRightWidth As Integer
            Public cyTopHeight As Integer
            Public cyBottomHeight As Integer

            Public Sub New(ByVal iLeft As Integer, ByVal iRight As Integer, ByVal iTop As Integer, ByVal iBottom As Integer)
                cxLeftWidth = iLeft
                cxRightWidth = iRight
                cyTopHeight = iTop
                cyBottomHeight = iBottom
            End Sub
        End Structure

        <DllImport("dwmapi.dll", EntryPoint:="DwmIsCompositionEnabled")> Private Shared Function NativeIsCompositionEnabled(ByRef enabled As Boolean) As Integer
        End Function

        <DllImport("dwmapi.dll")> Public Shared Function DwmEnableBlurBehindWindow(ByVal hWnd As IntPtr, ByRef pBlurBehind As DWM_BLURBEHIND) As Integer
        End Function

        <DllImport("dwmapi.dll")> Public Shared Function DwmExtendFrameIntoClientArea(ByVal hWnd As IntPtr, ByRef pMarInset As MARGINS) As Integer
        End Function

        ''' <summary>
        ''' False when the call fails, so the glass is simply left out.
        ''' </summary>
        Public Shared Function DwmIsCompositionEnabled() As Boolean
            Dim enabled As Boolean = False
            If NativeIsCompositionEnabled(enabled) <> 0 Then Return False
            Return enabled
        End Function
    End Class
End Namespace
