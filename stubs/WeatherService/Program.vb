''' <summary>
''' Stand-in for the weather web service and its icon server, which can't be reached here. It is an
''' HTTP proxy on 127.0.0.1, so the program keeps its own addresses and reaches it through
''' http_proxy=http://127.0.0.1:PORT. Start it as: mono WeatherService.exe PORT [DATAFILE]
''' (PORT 0 takes a free port); it prints the port it listens on.
''' Conditions come from DATAFILE (observations.json beside it by default), read anew on each
''' request: one current_observation for each location, keyed as it goes after /q/. The key in the
''' address is a sign-in credential of the real service; this stand-in does not check it.
''' </summary>
Module Program

    Sub Main(args As String())
        Dim dataFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "observations.json"))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine(CType(listener.LocalEndpoint, IPEndPoint).Port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Answer(client.GetStream(), dataFile)
                Catch ex As Exception
                    Console.Error.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Sub Answer(stream As NetworkStream, dataFile As String)
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim target As New Uri(reader.ReadLine().Split(" "c)(1))
        Do While reader.ReadLine() <> ""
        Loop

        Dim status As String = "200 OK"
        Dim type As String = "application/json"
        Dim body As Byte()
        Dim conditions As Match = Regex.Match(target.AbsolutePath, "^/api/[^/]*/conditions/q/(.+)\.json$")
        Dim icon As Match = Regex.Match(target.AbsolutePath, "^/i/c/g/([^/]+)\.gif$")
        If target.Host = "api.wunderground.com" AndAlso conditions.Success Then
            body = Encoding.UTF8.GetBytes(Observation(dataFile, Uri.UnescapeDataString(conditions.Groups(1).Value)))
        ElseIf target.Host = "icons.wxug.com" AndAlso icon.Success Then
            type = "image/gif"
            body = IconGif(Uri.UnescapeDataString(icon.Groups(1).Value))
        Else
            status = "404 Not Found"
            type = "text/plain"
            body = Encoding.ASCII.GetBytes("not found")
        End If

        Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: " & type & vbCrLf &
            "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub

    ''' <summary>The service's answer for a location, or its error form when the data has none.</summary>
    Function Observation(dataFile As String, location As String) As String
        Dim observations As JObject = JObject.Parse(File.ReadAllText(dataFile))
        Dim answer As JObject = JObject.Parse("{""response"": {""version"": ""0.1"", ""features"": {""conditions"": 1}}}")
        If observations(location) Is Nothing Then
            answer("response")("error") = JObject.Parse("{""type"": ""querynotfound"", ""description"": ""No cities match your search query""}")
        Else
            answer("current_observation") = observations(location)
        End If
        Return answer.ToString()
    End Function

    ''' <summary>A 48 x 48 GIF with the icon's name written on it.</summary>
    Function IconGif(name As String) As Byte()
        Using bmp As New Bitmap(48, 48), g As Graphics = Graphics.FromImage(bmp), font As New Font(FontFamily.GenericSansSerif, 7), gif As New MemoryStream()
            g.Clear(Color.LightSkyBlue)
            g.DrawRectangle(Pens.SteelBlue, 0, 0, 47, 47)
            g.DrawString(name, font, Brushes.Black, New RectangleF(1, 1, 46, 46))
            bmp.Save(gif, Imaging.ImageFormat.Gif)
            Return gif.ToArray()
        End Using
    End Function
End Module
