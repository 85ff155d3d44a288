' Stand-in for the weather site that frmLocSelect asks for a region's countries and a country's
' cities. It answers, as an HTTP proxy would, the two requests the program makes:
'   favoriteCountries.asp?region=R            -> <country name=".." code=".."/> elements
'   favoriteCities.asp?region=R&country=C     -> <city display=".." code=".."/> elements
' from the cities of WeatherCities.xml, whose codes start "REGION|COUNTRY|". Each list holds only
' countries or cities, no prompt row. Run: mono WeatherServer.exe [port] [WeatherCities.xml],
' then start the program with http_proxy=http://127.0.0.1:port/
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Module WeatherServer

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8642)
        Dim citiesFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WeatherCities.xml"))
        Dim listener As TcpListener = Start(port, citiesFile)
        Console.WriteLine("Weather lists served at http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens on 127.0.0.1 (port 0 takes a free one) and answers on a background thread.
    ''' </summary>
    Public Function Start(ByVal port As Integer, ByVal citiesFile As String) As TcpListener
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim worker As New Thread(Sub() Serve(listener, citiesFile))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As TcpListener, ByVal citiesFile As String)
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                Do While reader.ReadLine() <> ""
                Loop
                Dim body() As Byte = Encoding.UTF8.GetBytes(Answer(requestLine.Split(" "c)(1), citiesFile))
                Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/xml" & vbCrLf & _
                    "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' The XML reply for one request URL; an unknown region, country or page gives an empty list.
    ''' </summary>
    Public Function Answer(ByVal url As String, ByVal citiesFile As String) As String
        Dim query As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(New Uri(New Uri("http://localhost/"), url).Query)
        Dim region As String = query("region")
        Dim country As String = query("country")
        Dim doc As New XmlDocument()
        doc.Load(citiesFile)
        Dim reply As New StringBuilder("<?xml version=""1.0""?>")
        Dim seen As New List(Of String)
        If url.Contains("favoriteCountries.asp") Then
            reply.Append("<countries>")
            For Each city As XmlElement In doc.SelectNodes("//city")
                Dim code() As String = city.GetAttribute("loca").Split("|"c)
                If code.Length > 1 AndAlso code(0) = region AndAlso Not seen.Contains(code(1)) Then
                    seen.Add(code(1))
                    reply.Append("<country name=""" & SecurityElement.Escape(city.GetAttribute("land")) & """ code=""" & SecurityElement.Escape(code(1)) & """ />")
                End If
            Next
            reply.Append("</countries>")
        ElseIf url.Contains("favoriteCities.asp") Then
            reply.Append("<cities>")
            For Each city As XmlElement In doc.SelectNodes("//city")
                Dim code() As String = city.GetAttribute("loca").Split("|"c)
                Dim name As String = city.GetAttribute("name")
                If code.Length > 1 AndAlso code(0) = region AndAlso code(1) = country AndAlso name.Length > 4 Then
                    reply.Append("<city display=""" & SecurityElement.Escape(name.Substring(0, name.Length - 4)) & """ code=""" & SecurityElement.Escape(city.GetAttribute("loca")) & """ />")
                End If
            Next
            reply.Append("</cities>")
        Else
            reply.Append("<empty />")
        End If
        Return reply.ToString()
    End Function
End Module
