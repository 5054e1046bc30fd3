' Stand-in for the Windows shell's context menu, which can't be had here: a plain menu for the file
' with an Open item that hands the file to Explorer (itself a stand-in on the PATH).
Namespace Shell

    Public Class ShellContextMenu
        Private vMenu As New ContextMenuStrip

        ''' <summary>
        ''' The menu last shown.
        ''' </summary>
        Public ReadOnly Property Menu As ContextMenuStrip
            Get
                Return vMenu
            End Get
        End Property

        ''' <summary>
        ''' Shows the menu for iFile at iPoint of iControl and returns once it is closed, as the
        ''' shell's menu does.
        ''' </summary>
        Public Sub Show(ByVal iControl As Control, ByVal iPoint As Point, ByVal iFile As IO.FileInfo)
            vMenu.Items.Clear()
            vMenu.Items.Add(iFile.FullName).Enabled = False
            vMenu.Items.Add(New ToolStripSeparator)
            vMenu.Items.Add("Open", Nothing, Sub() Process.Start(New ProcessStartInfo("explorer", "/e," & iFile.FullName) With {.UseShellExecute = False}))
            iControl.Capture = False
            vMenu.Show(iControl, iPoint)
            Do While vMenu.Visible
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Sub
    End Class
End Namespace
