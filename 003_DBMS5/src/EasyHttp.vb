' Sends one HTTP GET or POST and hands the response body back through ResponseBuffer, returning
' True only when the body was read. POST builds the request and writes the body inside its own
' Try, while GET folds any data into the query string. Both then share one block that reads the
' response.
Option Strict On
Option Explicit On

Imports System.Net
Imports System.IO

Public Class EasyHttp

    Public Enum HTTPMethod As Short
        HTTP_GET
        HTTP_POST
    End Enum

    Public Shared Function Send(ByVal URL As String, ByRef ResponseBuffer As String, Optional ByVal PostData As String = "", Optional ByVal thisMethod As HTTPMethod = HTTPMethod.HTTP_GET, Optional ByVal ContentType As String = "") As Boolean
        If LCase(Left(URL, 4)) <> "http" Then
            URL = "http://" & URL
        End If

        Dim req As HttpWebRequest
        Dim resp As HttpWebResponse
        Dim writer As StreamWriter = Nothing
        Dim reader As StreamReader = Nothing
        Dim RetVal As Boolean = False

        DebugOutput("in Send, URL = " & URL)

        ' A form-encoded default type is applied only to POSTs that carry data and have no
        ' caller-supplied type.
        If thisMethod = HTTPMethod.HTTP_POST AndAlso PostData <> "" AndAlso ContentType = "" Then
            ContentType = "application/x-www-form-urlencoded"
        End If

        'Send the request to the server
        If thisMethod = HTTPMethod.HTTP_POST Then

            Try

                DebugOutput("before WebRequest.Create")
                req = CType(WebRequest.Create(URL), HttpWebRequest)
                req.Method = "POST"
                ' Content-Type is a header, so it is set before the body is written, and the
                ' length counts the bytes the writer sends (UTF-8), not the characters.
                If ContentType <> "" Then req.ContentType = ContentType
                req.ContentLength = System.Text.Encoding.UTF8.GetByteCount(PostData)

                writer = New StreamWriter(req.GetRequestStream)
                writer.Write(PostData)
                DebugOutput("after writing Post data")

            Catch ex As Exception
                ' A failure while building or writing the POST returns False before any response
                ' is requested, leaving ResponseBuffer as the caller passed it.
                Return False
            Finally
                If writer IsNot Nothing Then
                    writer.Close()
                End If
            End Try

        Else
            If PostData <> "" Then
                URL = URL & "?" & PostData
            End If
            req = CType(WebRequest.Create(URL), HttpWebRequest)
            req.Method = "GET"
            If ContentType <> "" Then
                req.ContentType = ContentType
            End If

        End If

        Try
            DebugOutput("before Request.GetResponse")
            resp = CType(req.GetResponse, HttpWebResponse)

            reader = New StreamReader(resp.GetResponseStream)
            ResponseBuffer = reader.ReadToEnd
            DebugOutput("success in retrieving ResponseBuffer")
            RetVal = True

        Catch ex As WebException
            ' An error status still has a response; closing it frees its connection.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            ' ResponseBuffer is assigned only after the whole body is read, so on this path it
            ' keeps its earlier value.
            Return False
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try

        Return RetVal
    End Function


End Class
