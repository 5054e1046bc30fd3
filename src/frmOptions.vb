''' <summary>
''' Edits the application options in a glass-styled dialog. On load it copies Options.Data into the
''' check boxes and radio buttons, merges drive and special-folder entries into the entry list, and
''' turns on DWM blur. Entry-list and tint edits write straight into the live Options.Data while the
''' dialog is open. Save copies the other controls back, persists them with Options.Save and
''' refreshes frmQuickAccess; any other close reloads the saved options, which drops those live
''' edits. Position and auto-hide changes made after startup set a restart flag, and Save acts on it
''' by restarting the application.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' Stays True until load has set every control, so the CheckedChanged events raised by that
    ''' initial setup do not mark a restart.
    ''' </summary>
    Private IsStartingUp As Boolean = True
    ''' <summary>
    ''' Set only through DoesNeedRestart and read only in tsbSave_Click.
    ''' </summary>
    Private NeedRestart As Boolean

    ''' <summary>
    ''' Called from the position and auto-hide handlers, and ignored while load is still filling in
    ''' the controls.
    ''' </summary>
    Public Sub DoesNeedRestart()
        If Not IsStartingUp Then
            NeedRestart = True
        End If
    End Sub

    ''' <summary>
    ''' Each radio group maps back to a number: speed gives 10, 6, 4, 2 or 1, and delay gives 800,
    ''' 500, 300, 100 or 1. These numbers must match the Select Case blocks in load. Only one radio
    ''' per group is checked, so one assignment per group takes effect. If none is checked, the
    ''' stored value is kept.
    ''' </summary>
    Public Sub SaveOptions()
        Options.Data.Autohide = chkAutoHide.Checked
        Options.Data.SearchOnline = chkEnableSearchUpdate.Checked
        Options.Data.AutomaticAddOnChange = chkAutomaticAddOnChange.Checked
        Options.Data.AlwaysOnTop = chkAlwaysOnTop.Checked
        If rdbSpeedFaster.Checked Then Options.Data.OpeningSpeed = 10
        If rdbSpeedFast.Checked Then Options.Data.OpeningSpeed = 6
        If rdbSpeedMedium.Checked Then Options.Data.OpeningSpeed = 4
        If rdbSpeedSlow.Checked Then Options.Data.OpeningSpeed = 2
        If rdbSpeedSlower.Checked Then Options.Data.OpeningSpeed = 1
        If rdbDelayLonger.Checked Then Options.Data.OpeningDelay = 800
        If rdbDelayLong.Checked Then Options.Data.OpeningDelay = 500
        If rdbDelayMedium.Checked Then Options.Data.OpeningDelay = 300
        If rdbDelayShort.Checked Then Options.Data.OpeningDelay = 100
        If rdbDelayShorter.Checked Then Options.Data.OpeningDelay = 1
        If rdbTop.Checked Then Options.Data.Position = cOptions.ePosition.Top
        If rdbRight.Checked Then Options.Data.Position = cOptions.ePosition.Right
        If rdbBottom.Checked Then Options.Data.Position = cOptions.ePosition.Bottom
        If rdbLeft.Checked Then Options.Data.Position = cOptions.ePosition.Left
        ' frmQuickAccess is refreshed only after Options.Data has been fully updated and written.
        Options.Save()
        frmQuickAccess.UpdateAutohide()
        frmQuickAccess.ReloadAll()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Transparency
        panMain.BackColor = Color.FromArgb(200, 0, 0, 0)
        ' Keeps the panel 8 pixels narrower than the form.
        panMain.Width = Me.Width - 8
        ' An alpha of 0 makes each group box fully transparent, so the panel's black at alpha 200
        ' shows through behind all of them.
        grpOpenSpeed.BackColor = Color.FromArgb(0, 0, 0, 0)
        grpEntries.BackColor = Color.FromArgb(0, 0, 0, 0)
        grpDelay.BackColor = Color.FromArgb(0, 0, 0, 0)
        grpAdditionalOptions.BackColor = Color.FromArgb(0, 0, 0, 0)
        grpColour.BackColor = Color.FromArgb(0, 0, 0, 0)
        grpPositioning.BackColor = Color.FromArgb(0, 0, 0, 0)

        'set renderer
        tsMain.Renderer = New cGlasToolStripRenderer(Handle, My.Resources.textbg, tsMain.Renderer)
        ' Sizes are given in pixels, not points, so the text size does not follow the screen's DPI
        ' setting.
        tsbCancel.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        tsbSave.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        tsbAbout.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        tsbQuit.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)

        'Set Options
        chkAutoHide.Checked = Options.Data.Autohide
        chkEnableSearchUpdate.Checked = Options.Data.SearchOnline
        chkAutomaticAddOnChange.Checked = Options.Data.AutomaticAddOnChange
        chkAlwaysOnTop.Checked = Options.Data.AlwaysOnTop

        'Set Colour
        panColour.BackColor = getRGBFromHSV(Options.Data.TintHue, Options.Data.TintSaturation, Options.Data.TintValue)
        ' Forces panColour_Paint to run now, filling the swatch with the tint just set.
        panColour.Refresh()

        'set entries
        lstEntries.BackColor = Color.FromArgb(255, 0, 0, 0)

        tsbEntriesAdd.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        tsbEntriesDown.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        tsbEntriesRemove.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        tsbEntriesUp.Font = New Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        tsEntries.Renderer = New cGlasToolStripRenderer(MyBase.Handle, My.Resources.textbg, tsEntries.Renderer)


        'Set Speed
        Select Case Options.Data.OpeningSpeed
            ' Any stored speed not listed falls to Faster. For example, a stored 3 checks Faster
            ' and is written back as 10 on Save.
            Case 1
                rdbSpeedSlower.Checked = True
            Case 2
                rdbSpeedSlow.Checked = True
            Case 4
                rdbSpeedMedium.Checked = True
            Case 6
                rdbSpeedFast.Checked = True
            Case Else
                rdbSpeedFaster.Checked = True
        End Select

        'set delay
        If Options.Data.OpeningDelay <= 0 Then Options.Data.OpeningDelay = 1
        ' Zero or negative delays were just raised to 1. An unlisted value such as 250 checks
        ' Shorter and is saved as 1.
        Select Case Options.Data.OpeningDelay
            Case 800
                rdbDelayLonger.Checked = True
            Case 500
                rdbDelayLong.Checked = True
            Case 300
                rdbDelayMedium.Checked = True
            Case 100
                rdbDelayShort.Checked = True
            Case Else
                rdbDelayShorter.Checked = True
        End Select

        'set position
        If Options.Data.Position = cOptions.ePosition.Top Then
            rdbTop.Checked = True
        End If
        ' If the stored position matches none of the four values, no radio is checked, and
        ' SaveOptions then leaves the stored position unchanged.
        If Options.Data.Position = cOptions.ePosition.Right Then
            rdbRight.Checked = True
        End If
        If Options.Data.Position = cOptions.ePosition.Bottom Then
            rdbBottom.Checked = True
        End If
        If Options.Data.Position = cOptions.ePosition.Left Then
            rdbLeft.Checked = True
        End If

        'now load default entries
        lstEntries.SetObjects(Options.Data.Entries)
        ' The saved entries are put in the list first, so InsertEntry's duplicate check skips any
        ' default whose path is already saved.
        InsertDefaultEntries()
        ' Cleared before the glass setup but after every option control is filled, so later user
        ' changes can mark a restart.
        IsStartingUp = False

        'Enable Glass Blur
        EnableGlassBlur()

        'Check DWM
        If Interop.DwmApi.DwmIsCompositionEnabled Then
            ' The frame is extended only when composition is on, just as blur is; without
            ' composition the form keeps its plain look.
            Dim m As New Interop.DwmApi.MARGINS(-1, 0, 0, 0)
            Interop.DwmApi.DwmExtendFrameIntoClientArea(MyBase.Handle, m)
        End If

    End Sub

    ''' <summary>
    ''' Each drive maps to an entry type, and drive types not listed stay Folder; RAM drives count
    ''' as HDD. A ready drive labelled Data at C:\ gets the caption "Data (C:\)". A drive that is
    ''' not ready shows only its root path, since its label is not read. All defaults are system
    ''' entries and start unused.
    ''' </summary>
    Private Sub InsertDefaultEntries()
        'Insert Drives
        Dim drvs() As IO.DriveInfo = IO.DriveInfo.GetDrives()
        Dim CurrentType As cBarEntry.eEntryType
        For Each drv In drvs
            CurrentType = cBarEntry.eEntryType.Folder
            Select Case drv.DriveType
                Case IO.DriveType.Fixed
                    CurrentType = cBarEntry.eEntryType.HDD
                Case IO.DriveType.CDRom
                    CurrentType = cBarEntry.eEntryType.Optical
                Case IO.DriveType.Removable
                    CurrentType = cBarEntry.eEntryType.Removable
                Case IO.DriveType.Network
                    CurrentType = cBarEntry.eEntryType.Network
                Case IO.DriveType.Unknown
                    CurrentType = cBarEntry.eEntryType.Unknown
                Case IO.DriveType.Ram
                    CurrentType = cBarEntry.eEntryType.HDD
            End Select
            If drv.IsReady Then
                InsertEntry(drv.VolumeLabel & " (" & drv.RootDirectory.FullName & ")", drv.RootDirectory.FullName, True, CurrentType, False)
            Else
                InsertEntry(drv.RootDirectory.FullName, drv.RootDirectory.FullName, True, CurrentType, False)
            End If
        Next
        'add Recyle Bin
        InsertEntry(frmQuickAccess.ResMan.GetString("RB_Caption"), "$RB", True, cBarEntry.eEntryType.Recycle, False)
        'add special dirs
        InsertEntry(frmQuickAccess.ResMan.GetString("MD_Caption"), Utility.cSpecialFolders.GetSpecialPath("{FDD39AD0-238F-46AF-ADB4-6C85480369C7}"), True, cBarEntry.eEntryType.Folder, False)
        ' Each special folder path is resolved from its identifier string by
        ' Utility.cSpecialFolders. That path is also the key the duplicate check compares.
        InsertEntry(frmQuickAccess.ResMan.GetString("MP_Caption"), Utility.cSpecialFolders.GetSpecialPath("{33E28130-4E1E-4676-835A-98395C3BC3BB}"), True, cBarEntry.eEntryType.Folder, False)
        InsertEntry(frmQuickAccess.ResMan.GetString("MM_Caption"), Utility.cSpecialFolders.GetSpecialPath("{4BD8D571-6D19-48D3-BE97-422220080E43}"), True, cBarEntry.eEntryType.Folder, False)
        InsertEntry(frmQuickAccess.ResMan.GetString("MV_Caption"), Utility.cSpecialFolders.GetSpecialPath("{18989B1D-99B5-455B-841C-AB7C74E4DDFC}"), True, cBarEntry.eEntryType.Folder, False)
        InsertEntry(frmQuickAccess.ResMan.GetString("ML_Caption"), Utility.cSpecialFolders.GetSpecialPath("{374DE290-123F-4565-9164-39C4925E467B}"), True, cBarEntry.eEntryType.Folder, False)
        'add control panel
        InsertEntry(frmQuickAccess.ResMan.GetString("CP_Caption"), Utility.cSpecialFolders.GetSpecialPath("{1AC14E77-02E7-4E5D-B744-2EB1AE5198B7}") & "\control.exe", True, cBarEntry.eEntryType.ControlPanel, False)
    End Sub

    ''' <summary>
    ''' The check uses exact string equality on Path against the list's objects. Those match
    ''' Options.Data.Entries because every change ends with SetObjects on that collection. A new
    ''' entry is appended at the end, and the list is reloaded after each insert.
    ''' </summary>
    Private Sub InsertEntry(ByVal iCaption As String, ByVal iPath As String, ByVal iSystemEntry As Boolean, ByVal iEntryType As cBarEntry.eEntryType, ByVal iIsUsed As Boolean)
        'check if exists
        For Each Entry As cBarEntry In lstEntries.Objects
            If Entry.Path = iPath Then
                Return
            End If
        Next
        ' The cBarEntry constructor takes the used flag before the system flag, the reverse of
        ' this method's parameter order.
        Options.Data.Entries.Add(New cBarEntry(iCaption, iPath, iIsUsed, iSystemEntry, iEntryType))
        lstEntries.SetObjects(Options.Data.Entries)
    End Sub

    ''' <summary>
    ''' Blur is applied to this form's handle only when DWM composition is enabled; otherwise
    ''' nothing happens.
    ''' </summary>
    Private Sub EnableGlassBlur()
        If Interop.DwmApi.DwmIsCompositionEnabled Then
            'define blur behind
            Dim BlurBehind As New Interop.DwmApi.DWM_BLURBEHIND
            BlurBehind.dwFlags = 3
            BlurBehind.fEnable = True
            BlurBehind.hRegionBlur = IntPtr.Zero
            'apply blur behind
            Interop.DwmApi.DwmEnableBlurBehindWindow(MyBase.Handle, BlurBehind)
        End If
    End Sub

    ''' <summary>
    ''' Options are saved before any restart, so the restarted process loads the new values.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        SaveOptions()
        If NeedRestart Then
            Application.Restart()
        End If
        'close form
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' A Cancel result makes FormClosed reload the saved options, undoing entry and tint edits.
    ''' </summary>
    Private Sub tsbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmOptions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Entries and colour are changed on the live options, so a close without Save reads the
        ' saved options back, and the bar takes its saved tint again.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            ' Any close other than Save takes this path, including the window's own close button.
            Options.Load()
            frmQuickAccess.SetTintingColor(getRGBFromHSV(Options.Data.TintHue, Options.Data.TintSaturation, Options.Data.TintValue))
        End If
    End Sub

    Private Sub tsbAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAbout.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub tsbQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbQuit.Click
        ' Answering Yes ends the process at once, and nothing changed in this dialog is saved.
        If MsgBox(frmQuickAccess.ResMan.GetString("Close_Text"), MsgBoxStyle.YesNo, frmQuickAccess.ResMan.GetString("Close_Caption")) = MsgBoxResult.Yes Then
            End
        End If

    End Sub

    ''' <summary>
    ''' The entry is moved by removing it and reinserting it one place earlier in
    ''' Options.Data.Entries. This relies on the list index equalling the entry's position in that
    ''' collection. For example, selected index 3 is reinserted at 2, and the selection follows it.
    ''' Index 0 cannot move up.
    ''' </summary>
    Private Sub tsbEntriesUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEntriesUp.Click
        'move entry up is possible
        Dim index As Integer = lstEntries.SelectedIndex
        If Not index = -1 And index > 0 Then
            Dim objEntry As Object = lstEntries.SelectedObject
            Options.Data.Entries.Remove(objEntry)
            Options.Data.Entries.Insert(index - 1, objEntry)
            lstEntries.SetObjects(Options.Data.Entries)
            lstEntries.SelectedIndex = index - 1
        End If
    End Sub

    Private Sub tsbEntriesDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEntriesDown.Click
        'move entry down is possible
        Dim index As Integer = lstEntries.SelectedIndex
        ' The last item, at Count minus 1, cannot move down. With 5 items, index 4 is ignored.
        If Not index = -1 And index < lstEntries.Items.Count - 1 Then
            Dim objEntry As Object = lstEntries.SelectedObject
            Options.Data.Entries.Remove(objEntry)
            Options.Data.Entries.Insert(index + 1, objEntry)
            lstEntries.SetObjects(Options.Data.Entries)
            lstEntries.SelectedIndex = index + 1
        End If
    End Sub

    ''' <summary>
    ''' Any chosen path that is not an existing file is added as a Folder. User-added entries are
    ''' non-system and marked used, so they can be removed later. A path already in the list is
    ''' ignored silently.
    ''' </summary>
    Private Sub tsbEntriesAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEntriesAdd.Click
        Dim Dlg As New Utility.cFolderBrowserDialogEx
        Dlg.ShowBothFilesAndFolders = True
        If Dlg.ShowDialog() = DialogResult.OK Then
            If IO.File.Exists(Dlg.SelectedPath) Then
                'isfile
                InsertEntry(IO.Path.GetFileName(Dlg.SelectedPath), Dlg.SelectedPath, False, cBarEntry.eEntryType.File, True)
            Else
                InsertEntry(IO.Path.GetFileName(Dlg.SelectedPath), Dlg.SelectedPath, False, cBarEntry.eEntryType.Folder, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' System entries are protected here too, not only by disabling the button.
    ''' </summary>
    Private Sub tsbEntriesRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEntriesRemove.Click
        If Not lstEntries.SelectedIndex = -1 Then
            Dim ent As cBarEntry = lstEntries.SelectedObject
            If Not ent.IsSystemEntry Then
                Options.Data.Entries.Remove(lstEntries.SelectedObject)
                lstEntries.SetObjects(Options.Data.Entries)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection leaves the Remove button as it was.
    ''' </summary>
    Private Sub lstEntries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEntries.SelectedIndexChanged
        If Not lstEntries.SelectedIndex = -1 Then
            Dim ent As cBarEntry = lstEntries.SelectedObject
            If ent.IsSystemEntry Then
                tsbEntriesRemove.Enabled = False
            Else
                tsbEntriesRemove.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tint goes straight into the live options and onto the bar. It is kept only if Save
    ''' follows; otherwise FormClosed restores it. On Cancel the values are unchanged, but the
    ''' swatch and bar are still recomputed from them. The dialog is disposed either way.
    ''' </summary>
    Private Sub panColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panColour.Click
        Dim dlg As New dlgChooseColour
        'set current value
        dlg.Hue = Options.Data.TintHue
        dlg.Saturation = Options.Data.TintSaturation
        dlg.Value = Options.Data.TintValue
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'set value in options
            Options.Data.TintHue = dlg.Hue
            Options.Data.TintSaturation = dlg.Saturation
            Options.Data.TintValue = dlg.Value
        End If
        dlg.Dispose()
        'update display
        panColour.BackColor = getRGBFromHSV(Options.Data.TintHue, Options.Data.TintSaturation, Options.Data.TintValue)
        'update qa
        frmQuickAccess.SetTintingColor(getRGBFromHSV(Options.Data.TintHue, Options.Data.TintSaturation, Options.Data.TintValue))
    End Sub

    ''' <summary>
    ''' Fills only the invalidated area with the panel's BackColor, which the load and click
    ''' handlers set from the tint.
    ''' </summary>
    Private Sub panColour_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panColour.Paint
        Using iBrush As New SolidBrush(panColour.BackColor)
            e.Graphics.FillRectangle(iBrush, e.ClipRectangle)
        End Using
    End Sub

    ''' <summary>
    ''' The four position handlers and the auto-hide handler all lead to the same restart flag. A
    ''' radio switch raises CheckedChanged on both the old and the new button, which only sets the
    ''' flag twice.
    ''' </summary>
    Private Sub rdbTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbTop.CheckedChanged
        DoesNeedRestart()
    End Sub

    Private Sub rdbLeft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbLeft.CheckedChanged
        DoesNeedRestart()
    End Sub

    Private Sub rdbRight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbRight.CheckedChanged
        DoesNeedRestart()
    End Sub

    Private Sub rdbBottom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbBottom.CheckedChanged
        DoesNeedRestart()
    End Sub

    Private Sub chkAutoHide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoHide.CheckedChanged
        DoesNeedRestart()
    End Sub

End Class
