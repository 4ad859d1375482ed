'Stand-in for the update server updates.dordano.example, which can't be had here.
'Serves a folder over HTTP: GET answers the file at the request's path (query ignored) or 404,
'POST stores the body at that path (500 when it can't). It prints a line a request; the agent reaches it through http_proxy.
Imports System.IO
Imports System.Net

Public Class UpdateServer
    Private ReadOnly listener As New HttpListener()
    Private ReadOnly root As String
    Public ReadOnly Requests As New Concurrent.ConcurrentQueue(Of String)

    Public Sub New(root As String, port As Integer)
        Me.root = root
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        Dim thread As New Threading.Thread(AddressOf Serve)
        thread.IsBackground = True
        thread.Start()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return 'stopped
            End Try
            Dim request As HttpListenerRequest = context.Request
            Dim path As String = IO.Path.Combine(root, Uri.UnescapeDataString(request.Url.AbsolutePath).TrimStart("/"c))
            Dim status As Integer = 200
            Dim data As Byte() = New Byte() {}
            Try
                If request.HttpMethod = "POST" Then
                    Dim body As New MemoryStream()
                    request.InputStream.CopyTo(body)
                    Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
                    IO.File.WriteAllBytes(path, body.ToArray())
                ElseIf IO.File.Exists(path) Then
                    data = IO.File.ReadAllBytes(path)
                Else
                    status = 404
                End If
            Catch ex As IOException
                status = 500 'the upload can't be stored
            End Try
            context.Response.StatusCode = status
            context.Response.Close(data, False)
            Dim line As String = request.HttpMethod & " " & request.Url.AbsolutePath & " " & status
            Requests.Enqueue(line)
            Console.WriteLine(line)
        Loop
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    'UpdateServer.exe FOLDER PORT
    Public Shared Sub Main(args As String())
        Dim server As New UpdateServer(args(0), CInt(args(1)))
        Console.WriteLine("Update server stand-in: serving " & args(0) & " on port " & args(1))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Class
