' Stand-in for the school apps' update and licence server: serves files from folders on 127.0.0.1
' and records every request, with the body of each POST, in a file.
Imports System.IO
Imports System.Net

Public Class Server

    Private ReadOnly _listener As New HttpListener
    Private ReadOnly _roots As String()
    Private ReadOnly _record As String

    ''' <summary>Serves the first of roots that holds a requested path; records requests in record.</summary>
    Public Sub New(port As Integer, record As String, ParamArray roots As String())
        _roots = roots
        _record = record
        _listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim t As New Threading.Thread(AddressOf Listen) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub Listen()
        While _listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch
                Return
            End Try
            Try
                Answer(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request = context.Request
        Dim body = ""
        If request.HasEntityBody Then
            Using reader As New StreamReader(request.InputStream, Text.Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
        End If
        SyncLock Me
            File.AppendAllText(_record, request.HttpMethod & " " & request.Url.AbsolutePath & If(body = "", "", " " & body) & Environment.NewLine)
        End SyncLock

        Dim relative = Uri.UnescapeDataString(request.Url.AbsolutePath).TrimStart("/"c)
        Dim found = _roots.Select(Function(r) Path.Combine(r, relative)).FirstOrDefault(Function(p) Not relative.Contains("..") AndAlso File.Exists(p))
        If request.HttpMethod = "POST" Then
            context.Response.StatusCode = 200
        ElseIf found Is Nothing Then
            context.Response.StatusCode = 404
        Else
            Dim bytes = File.ReadAllBytes(found)
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        End If
        context.Response.Close()
    End Sub

End Class

Module Program

    ''' <summary>WebServer PORT RECORD_FILE ROOT [ROOT ...]; runs until it is ended.</summary>
    Sub Main(args As String())
        Dim server As New Server(CInt(args(0)), args(1), args.Skip(2).ToArray())
        server.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
