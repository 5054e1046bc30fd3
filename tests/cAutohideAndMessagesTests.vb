Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>
''' Auto-hide, and the window messages of a drive and of the appbar.
''' </summary>
Public Class cAutohideAndMessagesTests

    ''' <summary>
    ''' Skip(1) drops the strip's first button, which cBarTests shows is the Q button. OfType keeps
    ''' only buttons, so separators never appear and the result holds just the entry captions.
    ''' </summary>
    Private Function Captions(ByVal iBar As frmQuickAccess) As String()
        Return OnUi(Function() iBar.tsMain.Items.OfType(Of ToolStripButton).Skip(1).Select(Function(i) i.Text).ToArray)
    End Function

    ''' <summary>
    ''' A message reaching the bar's window procedure; iVolumeMask, where not 0, is the drive bits
    ''' of a DEV_BROADCAST_VOLUME in LParam.
    ''' </summary>
    Private Sub Send(ByVal iBar As frmQuickAccess, ByVal iMsg As Integer, ByVal iWParam As Integer, Optional ByVal iVolumeMask As UInteger = 0)
        ' The volume record is built and marshalled on every call, mask 0 included, so LParam
        ' always points at a filled DEV_BROADCAST_VOLUME.
        Dim iVolume As New frmQuickAccess.DEV_BROADCAST_VOLUME
        ' The record's size field carries the marshalled byte count of the record itself, as the
        ' DEV_BROADCAST header requires.
        iVolume.size = CUInt(Marshal.SizeOf(iVolume))
        iVolume.devicetype = frmQuickAccess.DBT_DEVTYP_VOLUME
        iVolume.unitmask = iVolumeMask
        ' This method owns the unmanaged block. The Finally frees it once the window procedure
        ' returns, so the pointer is valid only during that call.
        Dim iLParam As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(iVolume))
        Marshal.StructureToPtr(iVolume, iLParam, False)
        Try
            Dim iMessage As Message = Message.Create(iBar.Handle, iMsg, New IntPtr(iWParam), iLParam)
            ' WndProc is protected on Form, so it is reached through reflection. Invoking it hands
            ' the message straight to the bar's handling, without going through the window's
            ' message queue.
            Dim iWndProc As MethodInfo = GetType(frmQuickAccess).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' Message is a structure, so WndProc receives the copy boxed in the argument array,
            ' and any Result it sets is not read back here.
            OnUi(Sub() iWndProc.Invoke(iBar, New Object() {iMessage}))
        Finally
            Marshal.FreeHGlobal(iLParam)
        End Try
    End Sub

    <Fact>
    Public Sub AutohideSlidesAwayOpensUnderThePointerAndSlidesAwayAgain()
        NewSettings(New cBarEntry("Docs", NewFolder(), True, False, cBarEntry.eEntryType.Folder))
        Options.Data.Autohide = True
        ' Speed 6 and delay 100 are what the Options dialog saves for fast and short (see
        ' SaveWritesTheSettingsAndRebuildsTheBar), which keeps the slides in this test brief.
        Options.Data.OpeningSpeed = 6
        Options.Data.OpeningDelay = 100
        Options.Save()
        ' The pointer is parked at (600, 500), away from the top edge, before the bar starts, so
        ' the bar is free to slide away.
        OnUi(Sub() Cursor.Position = New Point(600, 500))
        Dim iBar As frmQuickAccess = StartBar()
        Try
            Dim iArea As Rectangle = OnUi(Function() Screen.GetWorkingArea(iBar))
            ' Hidden means 30 of the bar's 32 pixels sit above the working area, leaving a 2-pixel
            ' sliver. For example, a working area with top 0 puts the bar at y = -30.
            Dim iHidden As New Point(iArea.Left, iArea.Top - 30)
            Assert.True(WaitFor(Function() iBar.Location = iHidden))
            Assert.Equal(New Size(iArea.Width, 32), OnUi(Function() iBar.Size))
            ' With autohide on, no appbar is created, unlike the docked start in cBarTests, where
            ' WindowsAppBar is registered.
            Assert.Null(iBar.WindowsAppBar)
            ' The pointer rests on the sliver that is left on the screen.
            OnUi(Sub() Cursor.Position = New Point(iArea.Left + 300, iArea.Top))
            ' Resting on the sliver must bring the bar fully back to the working area's top-left
            ' corner.
            Assert.True(WaitFor(Function() iBar.Location = iArea.Location))
            OnUi(Sub() Cursor.Position = New Point(600, 500))
            Assert.True(WaitFor(Function() iBar.Location = iHidden))
        Finally
            OnUi(Sub() iBar.Close())
        End Try
    End Sub

    <Fact>
    Public Sub AnArrivingDriveIsAddedOnceAndDroppedWhenItGoes()
        NewSettings(New cBarEntry("Docs", NewFolder(), True, False, cBarEntry.eEntryType.Folder))
        Dim iBar As frmQuickAccess = StartBar()
        Try
            ' Drive E is bit 4 of the mask; nothing is added while automatic adding is off.
            Send(iBar, &H219, &H8000, &H10)
            ' Still only Docs, so the arrival was ignored.
            Assert.Equal(1, Options.Data.Entries.Count)
            Options.Data.AutomaticAddOnChange = True
            ' The same arrival is sent twice with the same mask. Single below throws on zero or
            ' two matches, so it proves E:\ was added exactly once.
            Send(iBar, &H219, &H8000, &H10)
            Send(iBar, &H219, &H8000, &H10)
            Dim iDrive As cBarEntry = Options.Data.Entries.Single(Function(e) e.Path = "E:\")
            Assert.Equal(cBarEntry.eEntryType.Removable, iDrive.EntryType)
            Assert.True(iDrive.IsUsed And iDrive.IsSystemEntry)
            ' A drive caption has the form "label (root)". Here the label part is empty, which
            ' leaves the leading space.
            Assert.Equal({"Docs", " (E:\)"}, Captions(iBar))
            ' No mask is passed, so unitmask is 0. The removal still drops E:\, so this path does
            ' not depend on the mask.
            Send(iBar, &H219, &H8004)
            Assert.DoesNotContain(iDrive, Options.Data.Entries)
            Assert.Equal({"Docs"}, Captions(iBar))
        Finally
            OnUi(Sub() iBar.Close())
        End Try
    End Sub

    <Fact>
    Public Sub AnAppbarPositionNoticeRebuildsTheBar()
        NewSettings(New cBarEntry("Docs", NewFolder(), True, False, cBarEntry.eEntryType.Folder))
        Dim iBar As frmQuickAccess = StartBar()
        Try
            ' Work is added to the settings directly, bypassing the dialog, so only a rebuild can
            ' make it appear on the strip.
            Options.Data.Entries.Add(New cBarEntry("Work", NewFolder(), True, False, cBarEntry.eEntryType.Folder))
            ' The appbar's own callback message id with WParam 1 is the position notice this test
            ' is named for.
            Send(iBar, iBar.WindowsAppBar.CallbackMessageID, 1)
            Assert.Equal({"Docs", "Work"}, Captions(iBar))
            ' The rebuild keeps the appbar registered.
            Assert.True(iBar.WindowsAppBar.IsBarRegistered)
        Finally
            OnUi(Sub() iBar.Close())
        End Try
    End Sub
End Class
