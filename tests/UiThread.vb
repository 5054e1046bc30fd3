Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one thread with a message loop of its own, as the program's main
''' thread does, and gives each test a Settings.xml of its own.
''' </summary>
Public Module UiThread
    Private vInvoker As Control
    Private vError As Exception

    Private Function Invoker() As Control
        If vInvoker Is Nothing Then
            Dim iReady As New ManualResetEvent(False)
            Dim iThread As New Thread(Sub()
                                          ' An error in an event handler fails the test instead of showing a dialog.
                                          AddHandler Application.ThreadException, Sub(sender, e) vError = e.Exception
                                          vInvoker = New Control
                                          vInvoker.CreateControl()
                                          iReady.Set()
                                          Application.Run()
                                      End Sub)
            iThread.IsBackground = True
            iThread.SetApartmentState(ApartmentState.STA)
            iThread.Start()
            iReady.WaitOne()
        End If
        Return vInvoker
    End Function

    Public Function OnUi(Of T)(ByVal iFunction As Func(Of T)) As T
        Dim iResult As T = CType(Invoker.Invoke(iFunction), T)
        If vError IsNot Nothing Then
            Dim iError As Exception = vError
            vError = Nothing
            Throw New Exception("Error on the UI thread", iError)
        End If
        Return iResult
    End Function

    Public Sub OnUi(ByVal iAction As Action)
        OnUi(Function()
                 iAction()
                 Return True
             End Function)
    End Sub

    ''' <summary>
    ''' Starts iAction on the UI thread without waiting, for what opens a modal window.
    ''' </summary>
    Public Sub PostUi(ByVal iAction As Action)
        Invoker.BeginInvoke(iAction)
    End Sub

    ''' <summary>
    ''' Waits up to iSeconds until iCondition, checked on the UI thread, holds.
    ''' </summary>
    Public Function WaitFor(ByVal iCondition As Func(Of Boolean), Optional ByVal iSeconds As Integer = 10) As Boolean
        Dim iEnd As Date = Now.AddSeconds(iSeconds)
        Do
            If OnUi(iCondition) Then Return True
            Thread.Sleep(20)
        Loop While Now < iEnd
        Return False
    End Function

    Public Function NewFolder() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName
    End Function

    ''' <summary>
    ''' Options.Path points at a new Settings.xml that holds iEntries, with the first start done.
    ''' </summary>
    Public Sub NewSettings(ByVal ParamArray iEntries() As cBarEntry)
        Options.Path = IO.Path.Combine(NewFolder, "Settings.xml")
        Options.Data = New cOptions
        Options.Data.FirstStartupDone = True
        Options.Data.Entries.AddRange(iEntries)
        Options.Save()
    End Sub

    ''' <summary>
    ''' A bar started as the program starts its main form.
    ''' </summary>
    Public Function StartBar() As frmQuickAccess
        Return OnUi(Function()
                        Dim iBar As New frmQuickAccess
                        iBar.Show()
                        Return iBar
                    End Function)
    End Function

    ''' <summary>
    ''' A mouse button let go over a bar button, as ToolStrip passes it on.
    ''' </summary>
    Public Sub MouseUpOn(ByVal iItem As ToolStripItem, ByVal iButton As MouseButtons)
        Dim iOnMouseUp As MethodInfo = GetType(ToolStripItem).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance)
        iOnMouseUp.Invoke(iItem, New Object() {New MouseEventArgs(iButton, 1, 5, 5, 0)})
    End Sub

    Public Function PrivateField(ByVal iObject As Object, ByVal iName As String) As Object
        Return iObject.GetType.GetField(iName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(iObject)
    End Function
End Module
