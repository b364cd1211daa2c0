' Stand-in for the web hosts the planner calls: Google's geocoder, the update server and a CCP server's
' /Download/ files. One small HTTP server on 127.0.0.1 that the planner reaches as its http_proxy, so requests
' come with absolute URIs (GET http://host/path). Geocode requests are answered from places.txt; every other
' path, whatever the host, is served from the files folder. Run from this folder: Web.exe <port>.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security
Imports System.Text

Module Web

    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("Web stand-in on 127.0.0.1:" & args(0))
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub(state) Answer(client))
        End While
    End Sub

    Private Sub Answer(ByVal client As TcpClient)
        Using client
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim target As String = reader.ReadLine().Split(" "c)(1)
                Dim host As String = "localhost"
                Dim line As String = reader.ReadLine()
                While Not String.IsNullOrEmpty(line)
                    If line.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then host = line.Substring(5).Trim()
                    line = reader.ReadLine()
                End While
                Dim url As New Uri(If(target.StartsWith("/"), "http://" & host & target, target))
                If url.Host = "maps.google.com" AndAlso url.AbsolutePath = "/maps/api/geocode/xml" Then
                    Send(stream, "200 OK", "text/xml; charset=UTF-8", Encoding.UTF8.GetBytes(Geocode(url.Query)))
                Else
                    Dim file As String = Path.Combine("files", Uri.UnescapeDataString(url.AbsolutePath).TrimStart("/"c))
                    If IO.File.Exists(file) Then
                        Send(stream, "200 OK", If(file.EndsWith(".xml"), "text/xml", "application/octet-stream"), IO.File.ReadAllBytes(file))
                    Else
                        Send(stream, "404 Not Found", "text/plain", Encoding.ASCII.GetBytes("Not found"))
                    End If
                End If
            Catch ex As Exception
                Console.WriteLine("Web stand-in: " & ex.Message)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Google's geocode XML with one result for each place of places.txt ("lat;lng;formatted address") whose
    ''' address holds every comma-separated part of the query's address, ignoring case.
    ''' </summary>
    Private Function Geocode(ByVal query As String) As String
        Dim address As String = ""
        For Each pair As String In query.TrimStart("?"c).Split("&"c)
            If pair.StartsWith("address=") Then address = Uri.UnescapeDataString(pair.Substring(8).Replace("+", " "))
        Next
        Dim parts As String() = address.Split(","c).Select(Function(p) p.Trim().ToLowerInvariant()).Where(Function(p) p <> "").ToArray()
        Dim results As New StringBuilder
        For Each place As String In IO.File.ReadAllLines("places.txt")
            Dim fields As String() = place.Split(";"c)
            If fields.Length = 3 AndAlso parts.Length > 0 AndAlso parts.All(Function(p) fields(2).ToLowerInvariant().Contains(p)) Then
                results.Append("<result><formatted_address>" & SecurityElement.Escape(fields(2)) & "</formatted_address><geometry><location><lat>" &
                               fields(0) & "</lat><lng>" & fields(1) & "</lng></location></geometry></result>")
            End If
        Next
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><GeocodeResponse><status>" & If(results.Length > 0, "OK", "ZERO_RESULTS") &
               "</status>" & results.ToString() & "</GeocodeResponse>"
    End Function

    Private Sub Send(ByVal stream As Stream, ByVal status As String, ByVal contentType As String, ByVal body As Byte())
        Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Type: " & contentType & vbCrLf &
                                                     "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub

End Module
