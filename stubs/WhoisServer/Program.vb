' Stand-in for the country lookup server http://xml.utrace.de/ asked by WhoisResolver.
' Listens on 127.0.0.1:PORT (first argument, default 8053) and is reached as an HTTP proxy:
'   http_proxy=http://127.0.0.1:8053 no_proxy=127.0.0.1,localhost mono SFDL.NET.exe
' Accepts "GET http://xml.utrace.de/?query=ADDR" and "GET /?query=ADDR"; the country code comes
' from `geoiplookup ADDR` and is left out of the reply when geoiplookup does not know the address.

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

Module Program

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 8053)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Whois stand-in listening on 127.0.0.1:" & port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Serve(client)
                Catch ex As Exception
                    Console.WriteLine("Error: " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        client.ReceiveTimeout = 5000
        Dim stream As NetworkStream = client.GetStream()
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim requestLine As String = reader.ReadLine()
        Dim line As String = reader.ReadLine()
        Do While Not String.IsNullOrEmpty(line) ' skip the headers
            line = reader.ReadLine()
        Loop
        Console.WriteLine(requestLine)

        Dim status As String = "200 OK"
        Dim body As String
        Dim m As Match = Regex.Match(If(requestLine, ""), "^GET (?:http://[^/ ]+)?/[^ ]*[?&]query=([^& ]*)[^ ]* HTTP/1\.[01]$")
        Dim addr As IPAddress = Nothing
        If m.Success AndAlso Regex.IsMatch(m.Groups(1).Value, "^[0-9A-Fa-f.:]{2,45}$") AndAlso IPAddress.TryParse(m.Groups(1).Value, addr) Then
            Dim ip As String = addr.ToString()
            Dim cc As String = LookupCountry(ip)
            body = "<?xml version=""1.0"" encoding=""UTF-8""?><results><result><ip>" & ip & "</ip>" &
                   If(cc = "", "", "<countrycode>" & cc & "</countrycode>") & "</result></results>"
        Else
            status = "400 Bad Request"
            body = "<?xml version=""1.0"" encoding=""UTF-8""?><results></results>"
        End If

        Dim bodyBytes As Byte() = Encoding.UTF8.GetBytes(body)
        Dim head As String = "HTTP/1.0 " & status & vbCrLf & "Content-Type: text/xml" & vbCrLf &
                             "Content-Length: " & bodyBytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
        Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
        stream.Write(headBytes, 0, headBytes.Length)
        stream.Write(bodyBytes, 0, bodyBytes.Length)
        stream.Flush()
    End Sub

    ' Runs geoiplookup on an already validated IP literal; returns the two-letter code or "".
    Private Function LookupCountry(ip As String) As String
        Dim psi As New ProcessStartInfo("geoiplookup", ip)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Dim m As Match = Regex.Match(output, "Edition: ([A-Z0-9]{2}), ")
            Return If(m.Success, m.Groups(1).Value, "")
        End Using
    End Function

End Module
