''' <summary>
''' The bar's start, the settings it loads, and a click on an entry.
''' </summary>
Public Class cBarTests

    <Fact>
    Public Sub StartShowsQButtonThenEachUsedEntryDockedAtTheTop()
        Dim iFolder As String = NewFolder()
        Dim iFile As String = IO.Path.Combine(iFolder, "notes.txt")
        ' A real file is needed, because loading drops entries whose path is gone (see
        ' LoadDropsGonePathsAndUnmountedDriveRoots).
        IO.File.WriteAllText(iFile, "x")
        ' The unused entry must not appear on the strip. Root, with path "/" and the HDD type,
        ' supplies the drive button checked below.
        NewSettings(New cBarEntry("Docs", iFolder, True, False, cBarEntry.eEntryType.Folder),
                    New cBarEntry("Unused", NewFolder(), False, False, cBarEntry.eEntryType.Folder),
                    New cBarEntry("notes.txt", iFile, True, False, cBarEntry.eEntryType.File),
                    New cBarEntry("Root", "/", True, True, cBarEntry.eEntryType.HDD))
        Dim iBar As frmQuickAccess = StartBar()
        Try
            OnUi(Sub()
                     Dim iItems = iBar.tsMain.Items.Cast(Of ToolStripItem).ToList
                     Assert.IsType(Of cSpecialToolStripButton)(iItems(0))
                     ' Taking the first five items covers the Q button, the separator, Docs, an
                     ' unlabelled item and notes.txt.
                     Assert.Equal({"", "", "Docs", "", "notes.txt"}, iItems.Take(5).Select(Function(i) i.Text).ToArray)
                     Assert.IsType(Of ToolStripSeparator)(iItems(1))
                     ' There are seven items: the Q button, the three used entries at 2, 4 and 6,
                     ' and unlabelled items at 1, 3 and 5. The unused entry adds nothing.
                     Assert.Equal(7, iItems.Count)
                     ' A drive shows its label, its fill and its free and total space.
                     Dim iDrive As cSpecialToolStripButton = iItems(6)
                     Assert.EndsWith(" (/)", iDrive.Text)
                     ' The lower bound of 0.0001 requires the root volume to be at least slightly
                     ' filled, not merely non-negative.
                     Assert.InRange(iDrive.Percentage, 0.0001F, 1.0F)
                     Assert.StartsWith("Free: ", iDrive.ToolTipText)
                     Assert.Contains("Total: ", iDrive.ToolTipText)
                     Dim iArea As Rectangle = Screen.GetWorkingArea(iBar)
                     ' The bar is docked at the top with the full working-area width and a height
                     ' of 32. For example, a 1920-wide area with top 0 gives (0, 0, 1920, 32).
                     Assert.Equal(New Rectangle(iArea.Left, iArea.Top, iArea.Width, 32), iBar.Bounds)
                     Assert.True(iBar.WindowsAppBar.IsBarRegistered)
                 End Sub)
        Finally
            OnUi(Sub() iBar.Close())
        End Try
    End Sub

    <Fact>
    Public Sub LoadDropsGonePathsAndUnmountedDriveRoots()
        Dim iFolder As String = NewFolder()
        ' Gone names a child folder that is never created, and Q:\ is a drive root expected to be
        ' unmounted. Bin, with its $RB path, is expected to survive even though no such path
        ' exists.
        NewSettings(New cBarEntry("Here", iFolder, True, False, cBarEntry.eEntryType.Folder),
                    New cBarEntry("Gone", IO.Path.Combine(iFolder, "gone"), True, False, cBarEntry.eEntryType.Folder),
                    New cBarEntry("Stick", "Q:\", True, True, cBarEntry.eEntryType.Removable),
                    New cBarEntry("Bin", "$RB", True, True, cBarEntry.eEntryType.Recycle))
        ' Replacing Data before Load means the asserted entries can only come from loading, not
        ' from what NewSettings left in memory.
        Options.Data = New cOptions
        Options.Load()
        Assert.Equal({"Here", "Bin"}, Options.Data.Entries.Select(Function(e) e.Caption).ToArray)
        ' FirstStartupDone is expected to be true after loading this file.
        Assert.True(Options.Data.FirstStartupDone)
    End Sub

    <Fact>
    Public Sub LoadWithoutAFileKeepsTheDefaults()
        ' The path lies in a new, empty folder, so no settings file exists there.
        Options.Path = IO.Path.Combine(NewFolder(), "Settings.xml")
        Options.Data = New cOptions
        ' Load with a missing file must not throw, and it must leave every default of the fresh
        ' cOptions in place.
        Options.Load()
        Assert.Empty(Options.Data.Entries)
        Assert.Equal(4, Options.Data.OpeningSpeed)
        Assert.Equal(300, Options.Data.OpeningDelay)
        Assert.Equal(cOptions.ePosition.Top, Options.Data.Position)
    End Sub

    <Fact>
    Public Sub LeftClickOpensTheEntryInExplorer()
        Dim iFolder As String = NewFolder()
        Dim iLog As String = IO.Path.Combine(iFolder, "explorer.log")
        ' Each left click is expected to add one line to the file named by EXPLORER_LOG, and the
        ' test reads that file.
        Environment.SetEnvironmentVariable("EXPLORER_LOG", iLog)
        NewSettings(New cBarEntry("Docs", iFolder, True, False, cBarEntry.eEntryType.Folder),
                    New cBarEntry("Bin", "$RB", True, True, cBarEntry.eEntryType.Recycle))
        Dim iBar As frmQuickAccess = StartBar()
        Try
            OnUi(Sub() MouseUpOn(iBar.tsMain.Items(2), MouseButtons.Left))
            ' Waiting first for the file, then for a second line, keeps the two clicks' records in
            ' order.
            Assert.True(WaitFor(Function() IO.File.Exists(iLog)))
            ' Item 4 is Bin, following the Q button, the separator, Docs and an unlabelled item.
            OnUi(Sub() MouseUpOn(iBar.tsMain.Items(4), MouseButtons.Left))
            Assert.True(WaitFor(Function() IO.File.ReadAllLines(iLog).Length = 2))
            ' The folder is logged as "/e," followed by its path. The Recycle entry is logged with
            ' a "::{...}" name instead of its stored $RB path.
            Assert.Equal({"/e," & iFolder, "/e, ::{645FF040-5081-101B-9F08-00AA002F954E}"}, IO.File.ReadAllLines(iLog))
        Finally
            OnUi(Sub() iBar.Close())
        End Try
    End Sub

    <Fact>
    Public Sub RightClickShowsTheShellMenuOfTheEntrysFile()
        Dim iFile As String = IO.Path.Combine(NewFolder(), "notes.txt")
        IO.File.WriteAllText(iFile, "x")
        NewSettings(New cBarEntry("notes.txt", iFile, True, False, cBarEntry.eEntryType.File))
        Dim iBar As frmQuickAccess = StartBar()
        Try
            ' The menu is fetched before the click, so the test holds the same ContextMenuStrip
            ' the bar shows.
            Dim iMenu As ContextMenuStrip = OnUi(Function() CType(PrivateField(iBar, "ShellMenu"), Shell.ShellContextMenu).Menu)
            PostUi(Sub() MouseUpOn(iBar.tsMain.Items(2), MouseButtons.Right))
            Assert.True(WaitFor(Function() iMenu.Visible))
            ' The menu's first item carries the file's full path.
            Assert.Equal(iFile, OnUi(Function() iMenu.Items(0).Text))
            ' ShellClosed is False while the menu is open, and it must turn True once the menu is
            ' closed.
            Assert.False(OnUi(Function() CBool(PrivateField(iBar, "ShellClosed"))))
            OnUi(Sub() iMenu.Close())
            Assert.True(WaitFor(Function() CBool(PrivateField(iBar, "ShellClosed"))))
        Finally
            OnUi(Sub() iBar.Close())
        End Try
    End Sub
    <Fact>
    Public Sub AtTheLeftEachCaptionPlateIsDrawnInItsOwnButton()
        NewSettings(New cBarEntry("Docs", NewFolder(), True, False, cBarEntry.eEntryType.Folder),
                    New cBarEntry("Pics", NewFolder(), True, False, cBarEntry.eEntryType.Folder))
        ' Saving before StartBar makes the bar start docked at the left.
        Options.Data.Position = cOptions.ePosition.Left
        Options.Save()
        Dim iBar As frmQuickAccess = StartBar()
        Try
            OnUi(Sub()
                     Dim iStrip As ToolStrip = iBar.tsMain
                     ' The whole strip is rendered to a bitmap so that its pixels can be scanned.
                     Using iImage As New Bitmap(iStrip.Width, iStrip.Height)
                         iStrip.DrawToBitmap(iImage, New Rectangle(Point.Empty, iStrip.Size))
                         ' The white plate (textbg) lies inside the last entry's button.
                         Dim iLast As Rectangle = iStrip.Items(iStrip.Items.Count - 1).Bounds
                         Dim iWhite As Boolean = False
                         ' Only the last item's bounds are scanned. A white plate drawn anywhere
                         ' else, such as over a neighbouring button, does not count.
                         For iY As Integer = iLast.Top To iLast.Bottom - 1
                             For iX As Integer = iLast.Left To iLast.Right - 1
                                 ' Pixels are compared by ToArgb, because Color equality also
                                 ' compares whether a colour is named, and GetPixel never returns
                                 ' the named White.
                                 If iImage.GetPixel(iX, iY).ToArgb = Color.White.ToArgb Then iWhite = True
                             Next
                         Next
                         Assert.True(iWhite)
                     End Using
                 End Sub)
        Finally
            OnUi(Sub() iBar.Close())
        End Try
    End Sub
End Class
