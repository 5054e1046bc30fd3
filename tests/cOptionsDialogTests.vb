''' <summary>
''' The Options dialog opened from the bar's Q button, and what it opens.
''' </summary>
Public Class cOptionsDialogTests

    ''' <summary>
    ''' A bar with two used folder entries, Docs and Work, and the Options dialog opened on it.
    ''' </summary>
    Private Function OpenOnTwoFolders(ByRef iBar As frmQuickAccess) As frmOptions
        NewSettings(New cBarEntry("Docs", NewFolder(), True, False, cBarEntry.eEntryType.Folder),
                    New cBarEntry("Work", NewFolder(), True, False, cBarEntry.eEntryType.Folder))
        ' iBar is ByRef so the caller receives the started bar and can pass it to CloseAll.
        iBar = StartBar()
        Return OpenOptions(iBar)
    End Function

    Private Sub CloseAll(ByVal iDialog As frmOptions, ByVal iBar As frmQuickAccess)
        OnUi(Sub()
                 ' Cancel is clicked only while the dialog is still shown. Tests that already
                 ' saved or cancelled leave it hidden, and the bar is closed either way.
                 If iDialog.Visible Then iDialog.tsbCancel.PerformClick()
                 iBar.Close()
             End Sub)
    End Sub

    Private Function Captions(ByVal iDialog As frmOptions) As String()
        ' The list's objects include the saved entries and also the extras the dialog adds, such
        ' as drives and built-in locations, all in display order.
        Return OnUi(Function() iDialog.lstEntries.Objects.Cast(Of cBarEntry).Select(Function(e) e.Caption).ToArray)
    End Function

    <Fact>
    Public Sub OptionsShowTheSettingsAndTheEntryListLaidOut()
        NewSettings(New cBarEntry("Docs", NewFolder(), True, False, cBarEntry.eEntryType.Folder))
        ' Speed 10 and delay 800 are expected to select faster and longer. Elsewhere, 6 and 100
        ' are fast and short, and 10 and 1 are faster and shorter.
        Options.Data.OpeningSpeed = 10
        Options.Data.OpeningDelay = 800
        Options.Data.Position = cOptions.ePosition.Left
        Options.Data.AutomaticAddOnChange = True
        Options.Save()
        Dim iBar As frmQuickAccess = StartBar()
        Dim iDialog As frmOptions = OpenOptions(iBar)
        Try
            OnUi(Sub()
                     Assert.True(iDialog.rdbSpeedFaster.Checked)
                     Assert.True(iDialog.rdbDelayLonger.Checked)
                     Assert.True(iDialog.rdbLeft.Checked)
                     Assert.True(iDialog.chkAutomaticAddOnChange.Checked)
                     ' Autohide was never set, so it stays off.
                     Assert.False(iDialog.chkAutoHide.Checked)
                     ' Each group lies inside the panel, beside the others, with its caption.
                     Dim iGroups = iDialog.panMain.Controls.OfType(Of GroupBox).ToList
                     Assert.Equal(6, iGroups.Count)
                     For Each iGroup In iGroups
                         Assert.NotEmpty(iGroup.Text)
                         ' Contains on a rectangle checks that the group's whole bounds fit within
                         ' the panel's client area, not just one corner.
                         Assert.True(iDialog.panMain.ClientRectangle.Contains(iGroup.Bounds), iGroup.Name)
                         ' Any other group overlapping this one fails the test, and the failure
                         ' names the group.
                         Assert.False(iGroups.Any(Function(g) g IsNot iGroup AndAlso g.Bounds.IntersectsWith(iGroup.Bounds)), iGroup.Name)
                     Next
                     Assert.Equal("Top", iDialog.rdbTop.Text)
                     Assert.Equal("Save", iDialog.tsbSave.Text)
                 End Sub)
            Dim iCaptions As String() = Captions(iDialog)
            Assert.Equal("Docs", iCaptions(0))
            ' Besides the saved Docs, the list shows the mounted root "/" in its "label (root)"
            ' form.
            Assert.Contains("/ (/)", iCaptions)
            ' The last seven items are the built-in locations in a fixed order.
            ' UpAtTheTopDownAtTheBottomAndRemovingASystemEntryDoNothing relies on Control Panel
            ' being last.
            Assert.Equal({"Recycle Bin", "My Documents", "My Pictures", "My Music", "My Videos", "My Downloads", "Control Panel"}, iCaptions.Skip(iCaptions.Length - 7))
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub EntriesAreCheckedMovedRemovedAndAdded()
        Dim iBar As frmQuickAccess = Nothing
        Dim iDialog As frmOptions = OpenOnTwoFolders(iBar)
        Try
            OnUi(Sub()
                     ' Unchecking changes Options.Data at once, before any save.
                     ' CancelClosesWithoutWriting checks that Cancel undoes this.
                     iDialog.lstEntries.Items(0).Checked = False
                     Assert.False(Options.Data.Entries(0).IsUsed)
                     iDialog.lstEntries.SelectedIndex = 1
                     ' Up moves Work above Docs and the selection follows it to index 0. Down then
                     ' brings it back to index 1.
                     iDialog.tsbEntriesUp.PerformClick()
                     Assert.Equal(0, iDialog.lstEntries.SelectedIndex)
                     iDialog.tsbEntriesDown.PerformClick()
                     Assert.Equal(1, iDialog.lstEntries.SelectedIndex)
                     ' Remove deletes the selected entry, Work at index 1, which leaves Docs
                     ' first.
                     iDialog.tsbEntriesRemove.PerformClick()
                 End Sub)
            Assert.Equal("Docs", Captions(iDialog)(0))
            Assert.DoesNotContain("Work", Captions(iDialog))

            Dim iFile As String = IO.Path.Combine(NewFolder(), "notes.txt")
            IO.File.WriteAllText(iFile, "x")
            ' Add brings up a folder browser, which the test fetches with WaitForForm and drives
            ' directly.
            PostUi(Sub() iDialog.tsbEntriesAdd.PerformClick())
            Dim iBrowser As Utility.cFolderBrowserDialogEx = WaitForForm(Of Utility.cFolderBrowserDialogEx)()
            OnUi(Sub()
                     ' A file path is accepted in the folder browser, and it becomes a File entry.
                     iBrowser.SelectedPath = iFile
                     CType(iBrowser.AcceptButton, Button).PerformClick()
                 End Sub)
            ' The new entry is appended at the end of Options.Data.Entries, marked used, typed
            ' File and captioned with the file name.
            Assert.True(WaitFor(Function() Options.Data.Entries.Last.Path = iFile))
            Assert.True(Options.Data.Entries.Last.IsUsed)
            Assert.Equal(cBarEntry.eEntryType.File, Options.Data.Entries.Last.EntryType)
            Assert.Equal("notes.txt", Captions(iDialog).Last)
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub UpAtTheTopDownAtTheBottomAndRemovingASystemEntryDoNothing()
        Dim iBar As frmQuickAccess = Nothing
        Dim iDialog As frmOptions = OpenOnTwoFolders(iBar)
        Try
            Dim iBefore As String() = Captions(iDialog)
            OnUi(Sub()
                     iDialog.lstEntries.SelectedIndex = 0
                     ' Up on the first entry changes nothing, and Remove stays enabled for a user
                     ' entry.
                     iDialog.tsbEntriesUp.PerformClick()
                     Assert.True(iDialog.tsbEntriesRemove.Enabled)
                     iDialog.lstEntries.SelectedIndex = iDialog.lstEntries.Items.Count - 1
                     iDialog.tsbEntriesDown.PerformClick()
                     ' The last entry is the control panel, a system entry.
                     Assert.False(iDialog.tsbEntriesRemove.Enabled)
                     ' Remove is clicked even though it is disabled. The captions compared below
                     ' must still match the earlier snapshot.
                     iDialog.tsbEntriesRemove.PerformClick()
                 End Sub)
            ' Comparing the full caption arrays proves that neither move reordered anything and
            ' that nothing was removed.
            Assert.Equal(iBefore, Captions(iDialog))
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub ASavedPathIsNotListedTwice()
        ' Bin shares the $RB path of the built-in Recycle Bin location, so the list must show it
        ' only once, under the saved caption.
        NewSettings(New cBarEntry("Bin", "$RB", True, True, cBarEntry.eEntryType.Recycle))
        Dim iBar As frmQuickAccess = StartBar()
        Dim iDialog As frmOptions = OpenOptions(iBar)
        Try
            Dim iCaptions As String() = Captions(iDialog)
            Assert.Equal("Bin", iCaptions(0))
            Assert.DoesNotContain("Recycle Bin", iCaptions)
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub SaveWritesTheSettingsAndRebuildsTheBar()
        Dim iBar As frmQuickAccess = Nothing
        Dim iDialog As frmOptions = OpenOnTwoFolders(iBar)
        Try
            OnUi(Sub()
                     ' Item 1 is Work. Once it is unchecked and saved, it should leave the bar.
                     iDialog.lstEntries.Items(1).Checked = False
                     ' Fast and short are expected to be written as speed 6 and delay 100, and the
                     ' search-update box sets SearchOnline.
                     iDialog.rdbSpeedFast.Checked = True
                     iDialog.rdbDelayShort.Checked = True
                     iDialog.chkEnableSearchUpdate.Checked = True
                     iDialog.tsbSave.PerformClick()
                 End Sub)
            Assert.True(WaitFor(Function() Not iDialog.Visible))
            ' The rebuilt strip holds only the Q button, the unlabelled item after it and Docs.
            Assert.Equal({"", "", "Docs"}, OnUi(Function() iBar.tsMain.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray))
            ' Reloading into a fresh cOptions proves the values reached the settings file and not
            ' just memory.
            Options.Data = New cOptions
            Options.Load()
            Assert.Equal(6, Options.Data.OpeningSpeed)
            Assert.Equal(100, Options.Data.OpeningDelay)
            Assert.True(Options.Data.SearchOnline)
            Assert.False(Options.Data.Entries(1).IsUsed)
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub ADelayOffTheTableIsShownAndSavedAsShorter()
        NewSettings()
        ' Neither 250 nor 3 is a value the radio buttons stand for. The dialog shows them as
        ' shorter and faster, and Save then writes those choices as 1 and 10.
        Options.Data.OpeningDelay = 250
        Options.Data.OpeningSpeed = 3
        Options.Save()
        Dim iBar As frmQuickAccess = StartBar()
        Dim iDialog As frmOptions = OpenOptions(iBar)
        Try
            OnUi(Sub()
                     Assert.True(iDialog.rdbDelayShorter.Checked)
                     Assert.True(iDialog.rdbSpeedFaster.Checked)
                     iDialog.tsbSave.PerformClick()
                 End Sub)
            Assert.Equal(1, Options.Data.OpeningDelay)
            Assert.Equal(10, Options.Data.OpeningSpeed)
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub CancelClosesWithoutWriting()
        Dim iBar As frmQuickAccess = Nothing
        Dim iDialog As frmOptions = OpenOnTwoFolders(iBar)
        Try
            ' The file's text before any change is the baseline, and Cancel must leave it exactly
            ' the same.
            Dim iSaved As String = IO.File.ReadAllText(Options.Path)
            OnUi(Sub()
                     iDialog.rdbSpeedSlow.Checked = True
                     iDialog.lstEntries.Items(0).Checked = False
                     iDialog.tsbCancel.PerformClick()
                 End Sub)
            Assert.True(WaitFor(Function() Not iDialog.Visible))
            Assert.Equal(iSaved, IO.File.ReadAllText(Options.Path))
            ' The unchecked entry is not kept for a later save either.
            Assert.True(Options.Data.Entries(0).IsUsed)
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub TheColourDialogTintsTheBarLiveAndSaveKeepsTheColour()
        Dim iBar As frmQuickAccess = Nothing
        Dim iDialog As frmOptions = OpenOnTwoFolders(iBar)
        Try
            ' The colour panel's OnClick is raised through RaiseOn, and the dialog it opens is
            ' fetched with WaitForForm.
            PostUi(Sub() RaiseOn(iDialog.panColour, "OnClick"))
            Dim iColour As dlgChooseColour = WaitForForm(Of dlgChooseColour)()
            OnUi(Sub()
                     Dim iPicker As ColorPickerTrackbar = iColour.ColorPickerTrackbar1
                     Assert.Equal(Options.Data.TintHue, iPicker.Hue)
                     ' A press at half the hue panel's width must give hue 180, which matches a 0
                     ' to 360 scale across the width.
                     RaiseOn(iPicker.panHue, "OnMouseDown", iPicker.panHue.Width \ 2)
                     ' A move at twice the saturation panel's width lies past its edge and must
                     ' clamp to 1.0.
                     RaiseOn(iPicker.panSat, "OnMouseMove", iPicker.panSat.Width * 2)
                     ' A press at x = 0 on the value panel gives value 0.
                     RaiseOn(iPicker.panVal, "OnMouseDown", 0)
                     Assert.Equal(180, iPicker.Hue)
                     Assert.Equal(1.0F, iPicker.Saturation)
                     Assert.Equal(0.0F, iPicker.Value)
                     ' The strip is retinted while the dialog is still open and before any save.
                     ' With value 0, getRGBFromHSV yields black.
                     Assert.Equal(getRGBFromHSV(180, 1, 0), iBar.tsMain.BackColor)
                     iColour.tsbSave.PerformClick()
                 End Sub)
            Assert.True(WaitFor(Function() Not iColour.Visible))
            Assert.Equal(180, Options.Data.TintHue)
            Assert.Equal(1.0F, Options.Data.TintSaturation)
            Assert.Equal(0.0F, Options.Data.TintValue)

            ' Cancel keeps the values from before, and the bar's tint with them.
            PostUi(Sub() RaiseOn(iDialog.panColour, "OnClick"))
            iColour = WaitForForm(Of dlgChooseColour)()
            OnUi(Sub()
                     ' The hue is moved to 0, and the dialog is closed without saving.
                     RaiseOn(iColour.ColorPickerTrackbar1.panHue, "OnMouseDown", 0)
                     iColour.tsbClose.PerformClick()
                 End Sub)
            Assert.True(WaitFor(Function() Not iColour.Visible))
            ' The saved hue stays at 180, and the strip keeps the colour built from the saved
            ' values.
            Assert.Equal(180, Options.Data.TintHue)
            Assert.Equal(getRGBFromHSV(180, 1, 0), OnUi(Function() iBar.tsMain.BackColor))
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsItsTextAndCloses()
        Dim iBar As frmQuickAccess = Nothing
        Dim iDialog As frmOptions = OpenOnTwoFolders(iBar)
        Try
            PostUi(Sub() iDialog.tsbAbout.PerformClick())
            Dim iAbout As frmAbout = WaitForForm(Of frmAbout)()
            ' The about text begins with the program's name.
            Assert.StartsWith("Quick Access Bar", OnUi(Function() iAbout.lblAbout.Text))
            OnUi(Sub() iAbout.tsbClose.PerformClick())
            Assert.True(WaitFor(Function() Not iAbout.Visible))
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub

    <Fact>
    Public Sub QuitAsksAndNoKeepsTheProgram()
        Dim iBar As frmQuickAccess = Nothing
        Dim iDialog As frmOptions = OpenOnTwoFolders(iBar)
        Try
            ' AnswerNo("Quit") declines the question that clicking Quit raises.
            PostUi(Sub() iDialog.tsbQuit.PerformClick())
            AnswerNo("Quit")
            ' After No, both the dialog and the bar are still shown, so CloseAll can shut them
            ' down as usual.
            Assert.True(OnUi(Function() iDialog.Visible AndAlso iBar.Visible))
        Finally
            CloseAll(iDialog, iBar)
        End Try
    End Sub
End Class
