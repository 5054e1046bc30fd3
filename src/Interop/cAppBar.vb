Imports System.Runtime.InteropServices

Namespace Interop
    ''' <summary>
    ''' Registers a form with the shell as an application desktop toolbar at one screen edge, so
    ''' that the space is kept for it. The shell reports changes through CallbackMessageID.
    ''' </summary>
    Public Class cAppBar

        ''' <summary>
        ''' The values are the shell's ABE_ edge numbers.
        ''' </summary>
        Public Enum AppBarDockStyle
            Left = 0
            Top = 1
            Right = 2
            Bottom = 3
        End Enum

        Private Const ABM_NEW As Integer = 0
        Private Const ABM_REMOVE As Integer = 1
        Private Const ABM_QUERYPOS As Integer = 2
        Private Const ABM_SETPOS As Integer = 3

        <StructLayout(LayoutKind.Sequential)> Private Structure RECT
            Public left As Integer
            Public top As Integer
            Public right As Integer
            Public bottom As Integer
        End Structure

        <StructLayout(LayoutKind.Sequential)> Private Structure APPBARDATA
            Public cbSize As Integer
            Public hWnd As IntPtr
            Public uCallbackMessage As Integer
            Public uEdge As Integer
            Public rc As RECT
            Public lParam As IntPtr
        End Structure

        <DllImport("shell32.dll")> Private Shared Function SHAppBarMessage(ByVal dwMessage As Integer, ByRef pData As APPBARDATA) As UIntPtr
        End Function

        <DllImport("user32.dll", CharSet:=CharSet.Unicode, EntryPoint:="RegisterWindowMessageW")> Private Shared Function RegisterWindowMessage(ByVal iMessage As String) As Integer
        End Function

        Private vCallbackMessageID As Integer
        Private vIsBarRegistered As Boolean

        Public ReadOnly Property CallbackMessageID As Integer
            Get
                Return vCallbackMessageID
            End Get
        End Property

        Public ReadOnly Property IsBarRegistered As Boolean
            Get
                Return vIsBarRegistered
            End Get
        End Property

        ''' <summary>
        ''' iSize is the bar's size at that edge; the shell is asked for that place and may move it.
        ''' </summary>
        Public Sub New(ByVal iForm As Form, ByVal iEdge As AppBarDockStyle, ByVal iSize As Size)
            vCallbackMessageID = RegisterWindowMessage("QuickAccessBarAppBarMessage")

            Dim abd As New APPBARDATA
            abd.cbSize = Marshal.SizeOf(abd)
            abd.hWnd = iForm.Handle
            abd.uCallbackMessage = vCallbackMessageID
            vIsBarRegistered = SHAppBarMessage(ABM_NEW, abd).ToUInt64 <> 0
            If Not vIsBarRegistered Then Exit Sub

            Dim area As Rectangle = Screen.FromControl(iForm).Bounds
            abd.uEdge = iEdge
            abd.rc.left = area.Left
            abd.rc.top = area.Top
            abd.rc.right = area.Right
            abd.rc.bottom = area.Bottom
            KeepThickness(abd.rc, iEdge, iSize)
            SHAppBarMessage(ABM_QUERYPOS, abd)
            ' The shell may have moved the place; the bar keeps its thickness from that edge.
            KeepThickness(abd.rc, iEdge, iSize)
            SHAppBarMessage(ABM_SETPOS, abd)
        End Sub

        ''' <summary>
        ''' Makes iRect as thick as iSize, measured from its iEdge side.
        ''' </summary>
        Private Shared Sub KeepThickness(ByRef iRect As RECT, ByVal iEdge As AppBarDockStyle, ByVal iSize As Size)
            Select Case iEdge
                Case AppBarDockStyle.Left : iRect.right = iRect.left + iSize.Width
                Case AppBarDockStyle.Right : iRect.left = iRect.right - iSize.Width
                Case AppBarDockStyle.Top : iRect.bottom = iRect.top + iSize.Height
                Case AppBarDockStyle.Bottom : iRect.top = iRect.bottom - iSize.Height
            End Select
        End Sub

        Public Sub UnregisterAppBar(ByVal iHandle As IntPtr)
            Dim abd As New APPBARDATA
            abd.cbSize = Marshal.SizeOf(abd)
            abd.hWnd = iHandle
            SHAppBarMessage(ABM_REMOVE, abd)
            vIsBarRegistered = False
        End Sub
    End Class
End Namespace
