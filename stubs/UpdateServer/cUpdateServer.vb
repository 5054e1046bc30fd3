' Stand-in for the program's update server, which can't be had here: on 127.0.0.1 and the port it
' is given, it serves at /QAB/Version.php the "version#download-address" text that it is started with.
Public Class cUpdateServer
    Private vListener As New Net.HttpListener
    Private vAnswer As String

    Public Sub New(ByVal iPort As Integer, ByVal iAnswer As String)
        vAnswer = iAnswer
        vListener.Prefixes.Add("http://127.0.0.1:" & iPort & "/")
        vListener.Start()
        vListener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    Private Sub Answer(ByVal iResult As IAsyncResult)
        Dim iContext As Net.HttpListenerContext
        Try
            iContext = vListener.EndGetContext(iResult)
        Catch ex As Exception
            ' The server was stopped.
            Exit Sub
        End Try
        vListener.BeginGetContext(AddressOf Answer, Nothing)
        Dim iBody As String = ""
        If iContext.Request.Url.AbsolutePath = "/QAB/Version.php" Then
            iBody = vAnswer
        Else
            iContext.Response.StatusCode = 404
        End If
        Dim iBytes As Byte() = Text.Encoding.UTF8.GetBytes(iBody)
        iContext.Response.ContentType = "text/plain; charset=utf-8"
        iContext.Response.OutputStream.Write(iBytes, 0, iBytes.Length)
        iContext.Response.Close()
    End Sub

    Public Sub [Stop]()
        vListener.Close()
    End Sub

    Public Shared Sub Main(ByVal iArgs() As String)
        If iArgs.Length <> 2 Then
            Console.Error.WriteLine("usage: UpdateServer.exe PORT ""VERSION#DOWNLOAD-ADDRESS""")
            Environment.Exit(2)
        End If
        Dim iServer As New cUpdateServer(CInt(iArgs(0)), iArgs(1))
        Console.WriteLine("Serving """ & iArgs(1) & """ at http://127.0.0.1:" & iArgs(0) & "/QAB/Version.php")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Class
