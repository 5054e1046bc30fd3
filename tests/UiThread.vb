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
            If Not iReady.WaitOne(30000) Then Throw New Exception("The UI thread did not start")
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
    ''' The bar started as the program starts its main form: the default instance, which the dialogs
    ''' reach too. Closing it makes the next one new.
    ''' </summary>
    Public Function StartBar() As frmQuickAccess
        Return OnUi(Function()
                        Dim iBar As frmQuickAccess = Global.QuickAccessBar.My.MyProject.Forms.frmQuickAccess
                        iBar.Show()
                        Return iBar
                    End Function)
    End Function

    ''' <summary>
    ''' The open window of type T, once it has opened.
    ''' </summary>
    Public Function WaitForForm(Of T As Form)() As T
        Dim iForm As T = Nothing
        Assert.True(WaitFor(Function()
                                iForm = Application.OpenForms.OfType(Of T).FirstOrDefault
                                Return iForm IsNot Nothing AndAlso iForm.Visible
                            End Function), GetType(T).Name & " did not open")
        Return iForm
    End Function

    ''' <summary>
    ''' Answers No to the question box with caption iCaption once it has opened.
    ''' </summary>
    Public Sub AnswerNo(ByVal iCaption As String)
        Dim iAsk As Form = Nothing
        Assert.True(WaitFor(Function()
                                iAsk = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = iCaption AndAlso f.Visible)
                                Return iAsk IsNot Nothing
                            End Function), iCaption & " was not asked")
        OnUi(Sub() iAsk.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "No").PerformClick())
        Assert.True(WaitFor(Function() Not iAsk.Visible))
    End Sub

    ''' <summary>
    ''' The Options dialog, opened with the bar's Q button as a user opens it.
    ''' </summary>
    Public Function OpenOptions(ByVal iBar As frmQuickAccess) As frmOptions
        PostUi(Sub() iBar.tsMain.Items(0).PerformClick())
        Return WaitForForm(Of frmOptions)()
    End Function

    ''' <summary>
    ''' Calls a protected handler such as OnClick or OnMouseDown, as the control's window passes the
    ''' event on; a mouse event is the left button at iX.
    ''' </summary>
    Public Sub RaiseOn(ByVal iControl As Control, ByVal iHandler As String, Optional ByVal iX As Integer = 5)
        Dim iMethod As MethodInfo = GetType(Control).GetMethod(iHandler, BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim iArgs As EventArgs = If(iMethod.GetParameters()(0).ParameterType Is GetType(MouseEventArgs), New MouseEventArgs(MouseButtons.Left, 1, iX, 5, 0), EventArgs.Empty)
        iMethod.Invoke(iControl, New Object() {iArgs})
    End Sub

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
