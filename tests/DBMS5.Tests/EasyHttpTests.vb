Imports System.Net
Imports System.Text

''' <summary>EasyHttp, the program's small HTTP client (its problem report goes through it).</summary>
Public Class EasyHttpTests

    ' A POST reaches the server with its content type and its whole UTF-8 body, and the answer
    ' comes back.
    <Fact>
    Public Sub PostSendsItsContentTypeAndWholeBody()
        Dim Free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Dim Url As String = "http://localhost:" & CType(Free.LocalEndpoint, IPEndPoint).Port & "/"
        Free.Stop()
        Using Server As New HttpListener
            Server.Prefixes.Add(Url)
            Server.Start()
            Dim Got As String = Nothing
            Dim Serve = Threading.Tasks.Task.Run(
                Sub()
                    Dim c As HttpListenerContext = Server.GetContext()
                    Got = c.Request.ContentType & " " & New StreamReader(c.Request.InputStream, Encoding.UTF8).ReadToEnd()
                    Dim Answer() As Byte = Encoding.UTF8.GetBytes("received")
                    c.Response.OutputStream.Write(Answer, 0, Answer.Length)
                    c.Response.Close()
                End Sub)

            Dim Response As String = Nothing
            Assert.True(EasyHttp.Send(Url & "report", Response, "name=Jürgen", EasyHttp.HTTPMethod.HTTP_POST))
            Assert.True(Serve.Wait(5000))
            Assert.Equal("application/x-www-form-urlencoded name=Jürgen", Got)
            Assert.Equal("received", Response)
        End Using
    End Sub

End Class
