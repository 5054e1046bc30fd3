' Docks a toolbar of shortcut buttons along one edge of the screen. With autohide off it registers
' as a shell appbar that reserves that edge; with autohide on it slides in and out. Load reads the
' options, installs the glass renderer and may start an update check. UpdateAutohide then places
' the bar through RecomputeSize, and ReloadAll rebuilds the buttons from the enabled entries.
' WndProc rebuilds after appbar position notices and drive arrival or removal, adding or dropping
' drive entries. Sliding is driven by four timers that share BarLocation, the two bar rectangles,
' bShowing and ShellClosed.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.Win32
Imports Shell

Public Class frmQuickAccess

    ''' <summary>
    ''' Mirrors the common header of a device-change broadcast. Its three fields are also the start
    ''' of DEV_BROADCAST_VOLUME, so the header can be read first to learn the real type.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure DEV_BROADCAST_HDR
        Public size As UInteger
        Public devicetype As UInteger
        Public reserved As UInteger
    End Structure

    ''' <summary>
    ''' Volume form of the device-change broadcast. Bit n of unitmask stands for drive letter A plus
    ''' n.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure DEV_BROADCAST_VOLUME
        Public size As UInteger
        Public devicetype As UInteger
        Public reserved As UInteger
        Public unitmask As UInteger
        Public flags As UShort
    End Structure

    ''' <summary>
    ''' Supplies the localized texts for the dialogs, the hint button and the drive tooltips.
    ''' </summary>
    Public ResMan As New Resources.ResourceManager("QuickAccessBar.QABRes", GetType(frmQuickAccess).Assembly)
    Private ShellMenu As New ShellContextMenu
    ''' <summary>
    ''' Stays False while the shell context menu from a right click is being shown; TimAuto will not
    ''' hide the bar while it is False.
    ''' </summary>
    Private ShellClosed As Boolean = True

    ''' <summary>
    ''' BarHeight is the bar's thickness across the edge; BarSliver is how many pixels of a hidden
    ''' bar stay on screen for the pointer to reach.
    ''' </summary>
    Private Const BarHeight As Integer = 32
    Private Const BarSliver As Integer = 2
    ''' <summary>
    ''' BarLength is set by RecomputeSize to the working-area length along the edge; ReloadAll
    ''' shares it out as ItemLength, capped at 140.
    ''' </summary>
    Private BarLength As Integer
    Private ItemLength As Integer = 140


    ''' <summary>
    ''' Set True when timDelay decides to open the bar, and False again in HideMe; ShowMe and
    ''' timDelay do nothing while it is True.
    ''' </summary>
    Private bShowing As Boolean = False
    Private CurrentLineLength As Integer = 0

    ''' <summary>
    ''' Both are rebuilt by RecomputeSize; the slide timers move the form between their locations.
    ''' </summary>
    Private BarHiddenRect, BarVisibleRect As Rectangle
    ''' <summary>
    ''' Kept as floating point so that fractional slide steps add up between ticks; only the rounded
    ''' value is applied to the form.
    ''' </summary>
    Private BarLocation As PointF

    ''' <summary>
    ''' Non-null only while autohide is off; every path that replaces it unregisters the old bar
    ''' first.
    ''' </summary>
    Public WindowsAppBar As Interop.cAppBar

    Private Const WM_APP As UInteger = 32768

    ''' <summary>
    ''' Matches the devicetype value that marks a volume in the broadcast header.
    ''' </summary>
    Public Const DBT_DEVTYP_VOLUME As UInteger = 2

    ''' <summary>
    ''' Unregisters the appbar before the window goes away, so the shell gives back the screen edge
    ''' it reserved.
    ''' </summary>
    Private Sub frmQuickAccess_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If WindowsAppBar IsNot Nothing Then
            WindowsAppBar.UnregisterAppBar(Me.Handle)
            WindowsAppBar = Nothing
        End If
    End Sub

    Public Sub SetTintingColor(ByVal iColor As Color)
        tsMain.BackColor = iColor
        ' Mono does not repaint the strip for a new back colour by itself.
        tsMain.Invalidate()
    End Sub
 
 
    ''' <summary>
    ''' Options.Load must run first because every later step reads Options.Data. UpdateAutohide
    ''' comes before ReloadAll because RecomputeSize sets BarLength and the strip's layout, which
    ''' the button sizing uses.
    ''' </summary>
    Private Sub frmQuickAccess_Load(sender As Object, e As EventArgs) Handles Me.Load
        Options.Load()
        ' The glass renderer receives the strip's current renderer along with the window handle
        ' and background image.
        Dim renderer As New cGlasToolStripRenderer(Me.Handle, My.Resources.textbg, tsMain.Renderer)
        renderer.UseTinting = True

        tsMain.Renderer = renderer
        tsMain.ShowItemToolTips = True

        SetTintingColor(Utilities.getRGBFromHSV(Options.Data.TintHue, Options.Data.TintSaturation, Options.Data.TintValue))

        'Update
        SearchForUpdate()
        UpdateAutohide()
        ReloadAll()
    End Sub
    ''' <summary>
    ''' The first start asks once whether to look online, then saves the answer so the question is
    ''' not asked again. Later starts only read the saved choice before starting the background
    ''' check.
    ''' </summary>
    Public Sub SearchForUpdate()
        If Options.Data.FirstStartupDone = False Then
            Options.Data.FirstStartupDone = True
            If MsgBox(ResMan.GetString("SearchOnlineText"), MsgBoxStyle.YesNo, ResMan.GetString("SearchOnlineTitle")) = MsgBoxResult.Yes Then
                Options.Data.SearchOnline = True
            Else
                Options.Data.SearchOnline = False
            End If
            Options.Save()
        End If

        If Options.Data.SearchOnline Then
            backUpdate.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Handles two kinds of message: the appbar's own callback, and WM_DEVICECHANGE (&amp;H219).
    ''' Every message is still passed to the base handler at the end.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If WindowsAppBar IsNot Nothing Then
            If WindowsAppBar.IsBarRegistered Then
                If m.Msg = WindowsAppBar.CallbackMessageID Then
                    ' The shell's position notice (the taskbar or another appbar changed size,
                    ' place or visibility) re-applies autohide, which docks the bar anew, and
                    ' rebuilds the items.
                    If m.WParam.ToInt32 = 1 Then ' ABN_POSCHANGED
                        UpdateAutohide()
                        ReloadAll()
                    End If
                End If
            End If
        End If

        If m.Msg = &H219 Then
            ' &H8000 is DBT_DEVICEARRIVAL; &H8004, further down, is DBT_DEVICEREMOVECOMPLETE.
            If m.WParam = New IntPtr(&H8000) Then 'Device mounted
                If Options.Data.AutomaticAddOnChange Then
                    ' Only the header is read at first. The same lParam is read again as a volume
                    ' only once the header's type says it is one.
                    Dim iHDR As DEV_BROADCAST_HDR = m.GetLParam(GetType(DEV_BROADCAST_HDR))
                    If iHDR.devicetype = DBT_DEVTYP_VOLUME Then

                        Dim iVolume As DEV_BROADCAST_VOLUME = m.GetLParam(GetType(DEV_BROADCAST_VOLUME))
                        ' A unitmask of &H10 has bit 4 set, giving "E" and the path "E:\".
                        Dim iPath As String = FirstDriveFromMask(iVolume.unitmask) & ":\"
                        Dim iCaption As String = " (" & iPath & ")"

                        'Check if existing
                        Dim bExisting As Boolean = False
                        ' Duplicates are found by exact path comparison; the loop goes on scanning
                        ' after a match.
                        For Each Entry As cBarEntry In Options.Data.Entries
                            If Entry.Path = iPath Then
                                bExisting = True
                            End If
                        Next

                        'Add the entry
                        If bExisting = False Then
                            Dim tBarEntry As New cBarEntry(iCaption, iPath, True, True, cBarEntry.eEntryType.Removable)
                            Options.Data.Entries.Add(tBarEntry)
                        End If
                    End If
                End If
                ' The rebuild happens for every arrival, even when auto-add is off or the device
                ' is not a volume.
                ReloadAll()
            End If


            If m.WParam = New IntPtr(&H8004) Then 'Device unmounted
                If Options.Data.AutomaticAddOnChange Then
                    ' Lists the root of every drive present now. Any entry whose path is a drive
                    ' root not in this list is dropped, whatever its entry type.
                    Dim ihDrives As New List(Of String)
                    For Each iDrive As DriveInfo In DriveInfo.GetDrives
                        ihDrives.Add(iDrive.RootDirectory.FullName)
                    Next

                    ' The entries to remove are gathered first and removed afterwards, because
                    ' removing during the For Each would throw.
                    Dim iEntriesToDelete As New List(Of cBarEntry)
                    For Each Entry As cBarEntry In Options.Data.Entries
                        If Entry.Path.EndsWith(":\") And ihDrives.Contains(Entry.Path) = False Then
                            iEntriesToDelete.Add(Entry)
                        End If
                    Next

                    For Each Entry As cBarEntry In iEntriesToDelete
                        Options.Data.Entries.Remove(Entry)
                    Next
                End If
                ReloadAll()
            End If

        End If

        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' Returns the letter of the lowest set bit. A mask of &amp;HC has bit 2 as its lowest set bit,
    ''' so it gives "C". With none of the low 26 bits set, the loop ends at i = 26 and returns the
    ''' character that follows Z.
    ''' </summary>
    Private Function FirstDriveFromMask(ByVal unitmask As ULong) As Char
        Dim i As Byte = 0
        While (i <= 25)
            If (unitmask And 1) <> 0 Then
                Return ChrW(AscW("A") + i)
            End If
            unitmask = unitmask >> 1
            i += 1
        End While
        Return ChrW(AscW("A") + i)
    End Function

    '#################################################################################################
#Region "Autohide and Bar"


    ''' <summary>
    ''' Both branches drop any existing appbar first, so calling this again after an options change
    ''' never leaves two registrations. With autohide on, HideMe starts the slide to the hidden
    ''' position.
    ''' </summary>
    Public Sub UpdateAutohide()
        If Options.Data.Autohide Then 'Autohide is on
            If WindowsAppBar IsNot Nothing Then : WindowsAppBar.UnregisterAppBar(Me.Handle) : End If
            WindowsAppBar = Nothing
            RecomputeSize()
            HideMe()
        Else 'Autohide is off
            'Destroy Appbar
            If WindowsAppBar IsNot Nothing Then : WindowsAppBar.UnregisterAppBar(Me.Handle) : End If
            WindowsAppBar = Nothing
            RecomputeSize()
            ' The border style is set to a tool window while the appbar is created and cleared
            ' again straight after.
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
            ' The appbar's length along the edge is the full width or height of the working area,
            ' and its thickness is BarHeight.
            Dim BoundRect As Rectangle = Screen.GetWorkingArea(Me)
            If Options.Data.Position = cOptions.ePosition.Top Then
                WindowsAppBar = New Interop.cAppBar(Me, Interop.cAppBar.AppBarDockStyle.Top, New Size(BoundRect.Width, BarHeight))
            ElseIf Options.Data.Position = cOptions.ePosition.Bottom Then
                WindowsAppBar = New Interop.cAppBar(Me, Interop.cAppBar.AppBarDockStyle.Bottom, New Size(BoundRect.Width, BarHeight))
            ElseIf Options.Data.Position = cOptions.ePosition.Left Then
                WindowsAppBar = New Interop.cAppBar(Me, Interop.cAppBar.AppBarDockStyle.Left, New Size(BarHeight, BoundRect.Height))
            ElseIf Options.Data.Position = cOptions.ePosition.Right Then
                WindowsAppBar = New Interop.cAppBar(Me, Interop.cAppBar.AppBarDockStyle.Right, New Size(BarHeight, BoundRect.Height))
            End If

            FormBorderStyle = Windows.Forms.FormBorderStyle.None
            ' BarVisibleRect was computed by RecomputeSize before this appbar existed.
            Me.Location = BarVisibleRect.Location
            ' Keeps the slide origin in step with the form, so a later slide starts from where the
            ' form really is.
            Me.BarLocation = Me.Location
            Me.Width = BarVisibleRect.Width
            Me.Height = BarVisibleRect.Height

            EnableGlassBlur()
        End If
    End Sub

    ''' <summary>
    ''' The bar lies along the configured edge of the working area, BarHeight thick. Hidden, it is
    ''' pushed off that edge but for BarSliver pixels that the pointer can still reach.
    ''' </summary>
    Private Sub RecomputeSize()
        ' For example, a bottom bar in a 1920x1040 working area gets a visible top of 1008.
        ' Hidden, its top is 1038, so 2 pixels stay inside the area.
        Dim area As Rectangle = Screen.GetWorkingArea(Me)
        Select Case Options.Data.Position
            Case cOptions.ePosition.Top
                BarVisibleRect = New Rectangle(area.Left, area.Top, area.Width, BarHeight)
                BarHiddenRect = New Rectangle(area.Left, area.Top - BarHeight + BarSliver, area.Width, BarHeight)
            Case cOptions.ePosition.Bottom
                BarVisibleRect = New Rectangle(area.Left, area.Bottom - BarHeight, area.Width, BarHeight)
                BarHiddenRect = New Rectangle(area.Left, area.Bottom - BarSliver, area.Width, BarHeight)
            Case cOptions.ePosition.Left
                BarVisibleRect = New Rectangle(area.Left, area.Top, BarHeight, area.Height)
                BarHiddenRect = New Rectangle(area.Left - BarHeight + BarSliver, area.Top, BarHeight, area.Height)
            Case cOptions.ePosition.Right
                BarVisibleRect = New Rectangle(area.Right - BarHeight, area.Top, BarHeight, area.Height)
                BarHiddenRect = New Rectangle(area.Right - BarSliver, area.Top, BarHeight, area.Height)
        End Select
        If Options.Data.Position = cOptions.ePosition.Top Or Options.Data.Position = cOptions.ePosition.Bottom Then
            BarLength = area.Width
            tsMain.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
        Else
            BarLength = area.Height
            tsMain.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
        End If
    End Sub

    ''' <summary>
    ''' Clears every item from the strip, so it must run before any entry is added. With no active
    ''' entries it becomes a wide hint button, 200 pixels long, pointing the user to the options.
    ''' </summary>
    Private Sub CreateQButton()
        CurrentLineLength = 30
        tsMain.Items.Clear()

        Dim iButton As ToolStripButton = New cSpecialToolStripButton("", My.Resources.Q5)

        If ActiveBarEntries.Count = 0 Then
            If Options.Data.Position = cOptions.ePosition.Bottom Or Options.Data.Position = cOptions.ePosition.Top Then
                iButton.Width = 200
                iButton.Height = 28
                iButton.TextDirection = ToolStripTextDirection.Horizontal
                iButton.TextImageRelation = TextImageRelation.ImageBeforeText
                iButton.Text = "<-- " & ResMan.GetString("ClickOptions")
            Else
                iButton.Width = 28
                iButton.Height = 200
                iButton.TextDirection = ToolStripTextDirection.Vertical270
                iButton.TextImageRelation = TextImageRelation.ImageAboveText
                iButton.Text = ResMan.GetString("ClickOptions") & " -->"
            End If
        Else
            iButton.Width = 28
            iButton.Height = 28
        End If

        AddHandler iButton.Click, AddressOf ContextButtonClick
        tsMain.Items.Add(iButton)
    End Sub

    ''' <summary>
    ''' ItemLength shares BarLength, less 50, among the active entries, minus 5 each. A vertical bar
    ''' 1040 long with 10 entries gives 990 / 10 - 5 = 94. With no entries the previous ItemLength
    ''' stays.
    ''' </summary>
    Public Sub ReloadAll()
        Me.TopMost = True
        LoadEntries()

        If ActiveBarEntries.Count > 0 Then
            ItemLength = ((BarLength - 50) / ActiveBarEntries.Count) - 5
            If ItemLength > 140 Then ItemLength = 140
        End If


        'Add Hauptbutton
        CreateQButton()

        ' Each entry gets a separator in front of it, so the Q button is also kept apart from the
        ' first entry.
        For Each Entry In ActiveBarEntries
            AddSeperator()
            AddEntryToBar(Entry)
        Next

        EnableGlassBlur()
    End Sub

    ''' <summary>
    ''' Divides by 1024 while the value is at least 1024, then truncates. For example, 5,368,709,120
    ''' bytes passes through 5,242,880 KB and 5120 MB and returns "5GB". A value of 1024 TB or more
    ''' gets the empty string.
    ''' </summary>
    Private Function GetFormattedMemory(ByVal iMemory As Long) As String
        Dim fMemory As Single = iMemory

        If Int(fMemory / 1024) > 0.0F Then : fMemory /= 1024.0F : Else : Return Int(fMemory) & "B" : End If
        If Int(fMemory / 1024) > 0.0F Then : fMemory /= 1024.0F : Else : Return Int(fMemory) & "KB" : End If
        If Int(fMemory / 1024) > 0.0F Then : fMemory /= 1024.0F : Else : Return Int(fMemory) & "MB" : End If
        If Int(fMemory / 1024) > 0.0F Then : fMemory /= 1024.0F : Else : Return Int(fMemory) & "GB" : End If
        If Int(fMemory / 1024) > 0.0F Then : fMemory /= 1024.0F : Else : Return Int(fMemory) & "TB" : End If

        Return ""
    End Function


    '#################################################################################################
#Region "Fill Bar"
    ''' <summary>
    ''' Snapshot of the entries marked as used, in the same order as Options.Data.Entries;
    ''' LoadEntries rebuilds it on each ReloadAll.
    ''' </summary>
    Dim ActiveBarEntries As New List(Of cBarEntry)
    Private Sub LoadEntries()
        ActiveBarEntries.Clear()
        For Each Entry In Options.Data.Entries
            If Entry.IsUsed = True Then
                ActiveBarEntries.Add(Entry)
            End If
        Next
    End Sub


    ''' <summary>
    ''' For drive entries, it looks for a present drive whose root equals the entry path. A ready
    ''' drive replaces the caption with its label and root, and its tooltip shows free and total
    ''' space. Drives that are missing or not ready keep the stored caption and a percentage of 0.
    ''' </summary>
    Private Sub AddEntryToBar(ByVal iEntry As cBarEntry)
        Dim iCaption As String = iEntry.Caption
        Dim iTooltip As String = iEntry.Caption
        Dim iPercentage As Single = 0.0F

        If iEntry.EntryType = cBarEntry.eEntryType.HDD Or iEntry.EntryType = cBarEntry.eEntryType.Optical Or iEntry.EntryType = cBarEntry.eEntryType.Removable Then
            For Each Device In DriveInfo.GetDrives
                If Device.RootDirectory.FullName = iEntry.Path Then
                    If Device.IsReady Then
                        iCaption = Device.VolumeLabel & " (" & Device.RootDirectory.FullName & ")"
                        ' Used share of the drive; 100 GB free of 400 GB gives 0.75.
                        iPercentage = 1 - (Device.AvailableFreeSpace / Device.TotalSize)
                        iTooltip = ResMan.GetString("MemFree") & " " & GetFormattedMemory(Device.AvailableFreeSpace) & vbCrLf & ResMan.GetString("MemTotal") & " " & GetFormattedMemory(Device.TotalSize)
                        Exit For
                    End If
                End If
            Next
        End If


        Dim nButton = New cSpecialToolStripButton(iCaption, GetImageOfEntry(iEntry))
        AddHandler nButton.MouseUp, AddressOf ClickButton
        nButton.AutoSize = False

        If Options.Data.Position = cOptions.ePosition.Bottom Or Options.Data.Position = cOptions.ePosition.Top Then
            nButton.Width = ItemLength
            nButton.Height = 28
            nButton.TextDirection = ToolStripTextDirection.Horizontal
            nButton.TextImageRelation = TextImageRelation.ImageBeforeText
        Else
            nButton.Width = 28
            nButton.Height = ItemLength
            nButton.TextDirection = ToolStripTextDirection.Vertical270
            nButton.TextImageRelation = TextImageRelation.ImageAboveText
        End If

        ' The path kept in Tag is what ClickButton reads to open the entry or show its shell menu.
        nButton.Tag = iEntry.Path
        nButton.Text = iCaption
        nButton.Percentage = iPercentage
        nButton.ToolTipText = iTooltip

        nButton.ForeColor = Color.FromArgb(255, 0, 0, 0)
        nButton.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        nButton.Margin = New System.Windows.Forms.Padding(0)
        nButton.ImageAlign = ContentAlignment.MiddleLeft
        tsMain.Items.Add(nButton)
    End Sub

    ''' <summary>
    ''' Most types try the shell icon of the path first and fall back to a built-in image for that
    ''' type. Recycle and ControlPanel always get a fixed image, and Unknown gets none.
    ''' </summary>
    Private Function GetImageOfEntry(ByVal iEntry As cBarEntry) As Image
        Select Case iEntry.EntryType
            Case cBarEntry.eEntryType.ControlPanel
                Return My.Resources.CP
            Case cBarEntry.eEntryType.File
                Dim iIcon As Icon = Icons.GetIconFromFile(iEntry.Path)
                If iIcon IsNot Nothing Then
                    Return iIcon.ToBitmap
                Else
                    Return My.Resources.FOLDER
                End If
            Case cBarEntry.eEntryType.Folder
                Dim iIcon As Icon = Icons.GetIconFromFile(iEntry.Path)
                If iIcon IsNot Nothing Then
                    Return iIcon.ToBitmap
                Else
                    Return My.Resources.FOLDER
                End If
            Case cBarEntry.eEntryType.HDD
                Dim iIcon As Icon = Icons.GetIconFromFile(iEntry.Path)
                If iIcon IsNot Nothing Then
                    Return iIcon.ToBitmap
                Else
                    Return My.Resources.HDD
                End If
            Case cBarEntry.eEntryType.Network
                Dim iIcon As Icon = Icons.GetIconFromFile(iEntry.Path)
                If iIcon IsNot Nothing Then
                    Return iIcon.ToBitmap
                Else
                    Return My.Resources.NET
                End If
            Case cBarEntry.eEntryType.Optical
                Dim iIcon As Icon = Icons.GetIconFromFile(iEntry.Path)
                If iIcon IsNot Nothing Then
                    Return iIcon.ToBitmap
                Else
                    Return My.Resources.CD
                End If
            Case cBarEntry.eEntryType.Recycle
                Return My.Resources.RB
            Case cBarEntry.eEntryType.Removable
                Dim iIcon As Icon = Icons.GetIconFromFile(iEntry.Path)
                If iIcon IsNot Nothing Then
                    Return iIcon.ToBitmap
                Else
                    Return My.Resources._REM
                End If
            Case cBarEntry.eEntryType.Shortcut
                Dim iIcon As Icon = Icons.GetIconFromFile(iEntry.Path)
                If iIcon IsNot Nothing Then
                    Return iIcon.ToBitmap
                Else
                    Return My.Resources.FOLDER
                End If
            Case cBarEntry.eEntryType.Unknown
                Return Nothing
        End Select
        Return Nothing
    End Function


    ''' <summary>
    ''' The separator's size across the bar is 28, the same as the buttons' thickness.
    ''' </summary>
    Private Sub AddSeperator()
        Dim Seperator As New ToolStripSeparator
        Seperator.AutoSize = False
        If Options.Data.Position = cOptions.ePosition.Bottom Or Options.Data.Position = cOptions.ePosition.Top Then
            Seperator.Height = 28
        Else
            Seperator.Width = 28
        End If
        tsMain.Items.Add(Seperator)
    End Sub

    ''' <summary>
    ''' A left click opens Explorer at the entry's path; "$RB" marks the Recycle Bin, which is
    ''' opened by its shell class ID. A right click shows the shell context menu just below the
    ''' button.
    ''' </summary>
    Private Sub ClickButton(ByVal sender As Object, ByVal e As MouseEventArgs)
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            'Normal Click
            Dim iButton As ToolStripButton = sender
            Dim iPath As String = iButton.Tag.ToString
            If iPath = "$RB" Then
                Interaction.Shell("explorer /e, ::{645FF040-5081-101B-9F08-00AA002F954E}", AppWinStyle.NormalFocus)
            Else
                Interaction.Shell("explorer /e," & iPath, AppWinStyle.NormalFocus)
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            'Shell Click
            Dim iButton As ToolStripButton = sender
            Dim iPath As String = iButton.Tag.ToString
            Dim iPoint As New Point(iButton.Bounds.X, iButton.Bounds.Bottom + 3)
            ' ShellClosed is False only for the length of the ShellMenu.Show call, so TimAuto
            ' cannot slide the bar away during it.
            ShellClosed = False

            If iPath = "$RB" Then
                Dim UserIdentity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent
                If Not UserIdentity Is Nothing Then
                    ' The Recycle Bin's menu is taken from the current user's folder on drive C,
                    ' which is named after the user's SID.
                    iPath = "C:\$Recycle.Bin\" & UserIdentity.User.ToString

                    Dim iFI As New IO.FileInfo(iPath)
                    ShellMenu.Show(Me.tsMain, iPoint, iFI)
                End If
            Else
                Dim iFI As New IO.FileInfo(iPath)
                ShellMenu.Show(Me.tsMain, iPoint, iFI)
            End If

            ShellClosed = True
        End If
    End Sub


    ''' <summary>
    ''' Opens the options dialog modally; this is the click handler of the Q button.
    ''' </summary>
    Private Sub ContextButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim iFOP As New frmOptions
        iFOP.ShowDialog()
    End Sub

#End Region


    ''' <summary>
    ''' Hovering over the form, or over the strip through tsMain_MouseEnter, asks for the bar to
    ''' open, but only when autohide is on.
    ''' </summary>
    Private Sub frmQuickAccess_MouseEnter(sender As Object, e As EventArgs) Handles MyBase.MouseEnter
        If Options.Data.Autohide Then ShowMe()
    End Sub

    ''' <summary>
    ''' Straight-line distance; from (0, 1038) to (0, 1008) it is 30.
    ''' </summary>
    Private Function Distance(ByVal i1 As PointF, ByVal i2 As PointF) As Single
        Dim vector = New PointF(i2.X - i1.X, i2.Y - i1.Y) ' Vektor zw. Punkt 1(i1) und Punkt 2(i2)
        Return Math.Sqrt(vector.X * vector.X + vector.Y * vector.Y) ' Strecke (Betrag des Vektors)
    End Function

    ''' <summary>
    ''' Stopping timOpen first means an opening slide cannot fight the closing slide for the
    ''' position.
    ''' </summary>
    Private Sub HideMe()
        bShowing = False
        timOpen.Stop()
        timClose.Start()
    End Sub
    ''' <summary>
    ''' Ignored while the bar is closing or already shown. It records where the form is now and
    ''' starts the one-shot delay. Timer.Interval rejects values below 1, so OpeningDelay must be at
    ''' least 1.
    ''' </summary>
    Private Sub ShowMe()
        If timClose.Enabled = False And bShowing = False Then
            BarLocation = Me.Location
            timDelay.Interval = Options.Data.OpeningDelay
            timDelay.Start()
            EnableGlassBlur()
        End If
    End Sub
    ''' <summary>
    ''' Opens only if the pointer is still over the bar when the delay runs out, so brushing across
    ''' the sliver does not open it. The timer is stopped in every case.
    ''' </summary>
    Private Sub timDelay_Tick(sender As Object, e As EventArgs) Handles timDelay.Tick
        If timClose.Enabled = False And bShowing = False Then
            If CursorInside() Then
                bShowing = True
                timOpen.Start()
                tsMain.Focus()
            End If
        End If
        timDelay.Stop()
    End Sub

    Private Function CursorInside() As Boolean
        Return Me.Bounds.Contains(System.Windows.Forms.Cursor.Position)
    End Function

#Region "Timer"
    ''' <summary>
    ''' While this timer runs, ShowMe ignores hover events. It stops once SlideTo reaches the hidden
    ''' location.
    ''' </summary>
    Private Sub timClose_Tick(sender As Object, e As EventArgs) Handles timClose.Tick
        If SlideTo(BarHiddenRect.Location) Then timClose.Stop()
    End Sub
    Private Sub timOpen_Tick(sender As Object, e As EventArgs) Handles timOpen.Tick
        ' Once open, TimAuto hides the bar again when the pointer has left it.
        If SlideTo(BarVisibleRect.Location) Then
            timOpen.Stop()
            TimAuto.Start()
        End If
    End Sub

    ''' <summary>
    ''' Moves the bar OpeningSpeed pixels from BarLocation toward iTarget; True once it is there.
    ''' </summary>
    Private Function SlideTo(ByVal iTarget As Point) As Boolean
        ' With OpeningSpeed 10 and a distance of 30, the bar moves to 20 away, then 10 away, and
        ' on the third tick it lands exactly on the target and returns True. Each step moves along
        ' the straight line to the target.
        Dim iDistance As Single = Distance(BarLocation, iTarget)
        If iDistance <= Options.Data.OpeningSpeed Then
            BarLocation = iTarget
        Else
            BarLocation = New PointF(BarLocation.X + (iTarget.X - BarLocation.X) * Options.Data.OpeningSpeed / iDistance,
                                     BarLocation.Y + (iTarget.Y - BarLocation.Y) * Options.Data.OpeningSpeed / iDistance)
        End If
        ' The size is always the visible size; only the position changes while sliding.
        Me.Bounds = New Rectangle(Point.Round(BarLocation), BarVisibleRect.Size)
        ' Exact equality holds because the last step assigns the target itself rather than a
        ' computed point.
        Return BarLocation = iTarget
    End Function
    ''' <summary>
    ''' Hides the bar only when the pointer is outside, no shell menu is showing and autohide is
    ''' still on. Otherwise it keeps checking on every tick.
    ''' </summary>
    Private Sub TimAuto_Tick(sender As Object, e As EventArgs) Handles TimAuto.Tick
        If CursorInside() = False Then
            If ShellClosed = True Then
                If Options.Data.Autohide Then
                    TimAuto.Stop()
                    HideMe()
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Does nothing when desktop composition is off. dwFlags 3 combines DWM_BB_ENABLE and
    ''' DWM_BB_BLURREGION, and the null region blurs the whole window. The -1 margin extends the
    ''' glass frame over the client area.
    ''' </summary>
    Private Sub EnableGlassBlur()
        If Interop.DwmApi.DwmIsCompositionEnabled Then
            Dim hbb As New Interop.DwmApi.DWM_BLURBEHIND
            hbb.dwFlags = 3
            hbb.fEnable = True
            hbb.hRegionBlur = IntPtr.Zero
            Interop.DwmApi.DwmEnableBlurBehindWindow(Me.Handle, hbb)
            Interop.DwmApi.DwmExtendFrameIntoClientArea(Me.Handle, New Interop.DwmApi.MARGINS(-1, 0, 0, 0))
        End If
    End Sub


    Private Sub tsMain_MouseEnter(sender As Object, e As EventArgs) Handles tsMain.MouseEnter
        If Options.Data.Autohide Then ShowMe()
    End Sub
    Private Sub lblBottom_MouseEnter(sender As Object, e As EventArgs)
        If Options.Data.Autohide Then ShowMe()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It expects text of the form "version#download" and needs both "."
    ''' and "#" in it. The first part is compared as a version with the program's major.minor.build.
    ''' Any failure, including an unreadable version text, ends quietly in the empty Catch.
    ''' </summary>
    Private Sub backUpdate_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles backUpdate.DoWork
        Dim iWC As New Net.WebClient
        Try
            Dim iUpdater As String = iWC.DownloadString(New Uri(Options.Data.UpdateAddress))
            If iUpdater Is Nothing Then Exit Sub
            If iUpdater.Contains(".") And iUpdater.Contains("#") Then
                Dim Version() As String = iUpdater.Split("#"c)
                Dim vString As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
                ' Compared part by part as numbers, so 1.10.0 is newer than 1.9.0.
                If New System.Version(Version(0)) > New System.Version(vString) Then
                    'New Version available
                    Dim AddTaskDialogAsync As New DelShowNewVersionDialog(AddressOf ShowNewVersionDialog)
                    ' Invoke runs the dialog on the UI thread. The two parts of the split become
                    ' the version and download arguments.
                    Me.Invoke(AddTaskDialogAsync, Version)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills the default instance of frmNewVersion and shows it without blocking; it is reached
    ''' only through Invoke from the update worker.
    ''' </summary>
    Private Sub ShowNewVersionDialog(ByVal iVersion As String, ByVal iDownload As String)
        frmNewVersion.VersionString = iVersion
        frmNewVersion.DownloadString = iDownload
        frmNewVersion.Show()
    End Sub

    Private Delegate Sub DelShowNewVersionDialog(ByVal iVersion As String, ByVal iDownload As String)
#End Region
End Class
