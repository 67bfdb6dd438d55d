' Stand-in for the restaurant's ordering server (https://ordini.example), which cannot be had here.
' It listens on 127.0.0.1, keeps the restaurants and orders of a JSON data file (stubs/orders.json)
' in memory and answers the calls Form1 and Form2 make from that state.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class OrderServer
    Private ReadOnly listener As New HttpListener()
    Private ReadOnly data As JObject
    Private ReadOnly printed As New HashSet(Of String)

    Public Sub New(port As Integer, dataFile As String)
        data = JObject.Parse(File.ReadAllText(dataFile))
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        Dim worker As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Serve()
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Dim form As New Dictionary(Of String, String)
            For Each pair In New StreamReader(context.Request.InputStream).ReadToEnd().Split("&"c).Where(Function(p) p.Contains("="))
                Dim parts = pair.Split({"="c}, 2)
                form(parts(0)) = Uri.UnescapeDataString(parts(1).Replace("+", " "))
            Next
            Dim body As Byte()
            SyncLock data
                body = Encoding.UTF8.GetBytes(Answer(context.Request.Url.AbsolutePath, form).ToString(Formatting.None))
            End SyncLock
            context.Response.ContentType = "application/json"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        End While
    End Sub

    Private Function Answer(path As String, form As Dictionary(Of String, String)) As JObject
        Dim value = Function(name As String) If(form.ContainsKey(name), form(name), Nothing)
        Dim refused As New JObject From {{"response", "ERROR"}}
        Dim ok As New JObject From {{"response", "OK"}}
        If path = "/login_api" Then
            Dim restaurant = data("restaurants").FirstOrDefault(Function(r) r("email").ToString() = value("email") AndAlso r("password").ToString() = value("password"))
            If restaurant Is Nothing Then Return refused
            ok("rid") = restaurant("rid")
            Return ok
        End If

        If Not data("restaurants").Any(Function(r) r("rid").ToString() = value("rid")) Then Return refused
        Dim orders = data("orders").Where(Function(o) o("rid").ToString() = value("rid"))
        Dim order = orders.FirstOrDefault(Function(o) o("order_id").ToString() = value("order_id"))
        Select Case path
            Case "/api/restaurant_api_v2"
                If form.ContainsKey("order_id") Then
                    ' The order is printed: it no longer comes back.
                    If order Is Nothing Then Return refused
                    printed.Add(value("order_id"))
                ElseIf form.ContainsKey("id") Then
                    ' A reprint: the order whose order_count is id, whatever its state.
                    ok("orders") = New JArray(orders.Where(Function(o) o("order_count").ToString() = value("id")))
                Else
                    ok("orders") = New JArray(orders.Where(Function(o) Not printed.Contains(o("order_id").ToString())))
                End If
                Return ok
            Case "/confirm_api"
                If order Is Nothing Then Return refused
                If order("order_status").ToString() = "0" Then order("order_status") = 1
                Return ok
            Case "/restaurant_api"
                Return If(order Is Nothing, refused, ok)
        End Select
        Return refused
    End Function
End Class

Module Program
    ''' <summary>
    ''' OrderServer.exe PORT [DATA_FILE]: serves until ended.
    ''' </summary>
    Sub Main(args As String())
        Dim dataFile = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "orders.json"))
        Dim server As New OrderServer(Integer.Parse(args(0)), dataFile)
        server.Start()
        Console.WriteLine("Ordering server stand-in on http://127.0.0.1:" & args(0) & "/ with " & dataFile)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
