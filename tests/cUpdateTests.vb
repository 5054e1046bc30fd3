''' <summary>
''' The first start's question, and the update check against the stand-in server.
''' </summary>
Public Class cUpdateTests

    Private Shared vNextPort As Integer = 20000 + New Random().Next(20000)

    ''' <summary>
    ''' The stand-in update server answering iAnswer, and the settings pointed at it.
    ''' </summary>
    Private Function ServeAndPoint(ByVal iAnswer As String) As cUpdateServer
        vNextPort += 1
        NewSettings()
        Options.Data.SearchOnline = True
        Options.Data.UpdateAddress = "http://127.0.0.1:" & vNextPort & "/QAB/Version.php"
        Options.Save()
        Return New cUpdateServer(vNextPort, iAnswer)
    End Function

    ''' <summary>
    ''' Starts the bar and waits until its update check has ended.
    ''' </summary>
    Private Function StartAndCheck() As frmQuickAccess
        Dim iBar As frmQuickAccess = StartBar()
        Assert.True(WaitFor(Function() Not iBar.backUpdate.IsBusy))
        Return iBar
    End Function

    <Fact>
    Public Sub ANewerVersionShowsItsVersionAndDownloadLink()
        Dim iServer As cUpdateServer = ServeAndPoint("9.8.7#http://127.0.0.1/QAB/Download")
        Dim iBar As frmQuickAccess = StartBar()
        Try
            Dim iNew As frmNewVersion = WaitForForm(Of frmNewVersion)()
            OnUi(Sub()
                     Assert.Equal("New version", iNew.Text)
                     Assert.Contains("(9.8.7)", iNew.lblAbout.Text)
                     Assert.Equal("http://127.0.0.1/QAB/Download", iNew.lblDownload.Text)
                     iNew.tsbClose.PerformClick()
                 End Sub)
        Finally
            iServer.Stop()
            OnUi(Sub() iBar.Close())
        End Try
    End Sub

    <Fact>
    Public Sub TheSameVersionOrNoServerShowsNothing()
        Dim iServer As cUpdateServer = ServeAndPoint("1.0.0#http://127.0.0.1/QAB/Download")
        Dim iBar As frmQuickAccess = StartAndCheck()
        iServer.Stop()
        OnUi(Sub() iBar.Close())
        Assert.Empty(OnUi(Function() Application.OpenForms.OfType(Of frmNewVersion).ToArray))

        ' The server just stopped, so nothing answers there any more.
        iBar = StartAndCheck()
        OnUi(Sub() iBar.Close())
        Assert.Empty(OnUi(Function() Application.OpenForms.OfType(Of frmNewVersion).ToArray))
    End Sub

    <Fact>
    Public Sub TheFirstStartAsksOnceAndSavesTheAnswer()
        NewSettings()
        Options.Data.FirstStartupDone = False
        Options.Save()
        PostUi(Sub() Global.QuickAccessBar.My.MyProject.Forms.frmQuickAccess.Show())
        AnswerNo("Search for updates")
        Dim iBar As frmQuickAccess = StartBar()
        OnUi(Sub() iBar.Close())
        Options.Data = New cOptions
        Options.Load()
        Assert.True(Options.Data.FirstStartupDone)
        Assert.False(Options.Data.SearchOnline)

        ' The next start goes straight to the bar.
        PostUi(Sub() Global.QuickAccessBar.My.MyProject.Forms.frmQuickAccess.Show())
        Assert.False(WaitFor(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.Text = "Search for updates"), 2))
        iBar = StartBar()
        OnUi(Sub() iBar.Close())
    End Sub
End Class
