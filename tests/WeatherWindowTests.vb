''' <summary>
''' Runs the weather-service stand-in (stubs/WeatherService) on a data file of the tests' own and
''' sends the program's requests to it.
''' </summary>
Public Class WeatherService
    Implements IDisposable

    ''' <summary>
    ''' Path.GetTempFileName creates this file empty; Serve rewrites it and the stub rereads it on
    ''' every request, so each change takes effect on the next fetch without restarting the stub.
    ''' </summary>
    ReadOnly DataFile As String = Path.GetTempFileName()
    ReadOnly Stub As Process

    Public Sub New()
        ' Writes {} before the stub starts, so any request then gets the querynotfound error form
        ' instead of the stub parsing an empty file.
        Serve(New Dictionary(Of String, Object))
        Dim folder = Path.GetDirectoryName(GetType(WeatherService).Assembly.Location)
        ' Port 0 lets the stub pick a free port. Both paths are quoted so spaces survive. Standard
        ' output is redirected so the port can be read back.
        Stub = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(folder, "WeatherService.exe") & """ 0 """ & DataFile & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The stub prints its port only after its listener has started, and ReadLine blocks until
        ' then. DefaultWebProxy is process-wide, so every request that uses the default proxy, the
        ' program's own included, goes to the stub.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Stub.StandardOutput.ReadLine())
    End Sub

    ''' <summary>Sets what the service answers from now on: an observation for each location.</summary>
    Sub Serve(observations As Dictionary(Of String, Object))
        ' Replaces the whole data set: any location missing from the dictionary gets the error
        ' answer from the next request on.
        File.WriteAllText(DataFile, JsonConvert.SerializeObject(observations))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Stub.Kill()
        File.Delete(DataFile)
    End Sub
End Class

''' <summary>
''' xUnit creates one WeatherService for all tests of this class and disposes it after them, so they
''' share one stub and one data file.
''' </summary>
Public Class WeatherWindowTests
    Implements IClassFixture(Of WeatherService)

    ReadOnly Service As WeatherService
    ''' <summary>
    ''' This is the object that My.Settings returns inside the program, so values set here are what
    ''' Form1 and Form2 read.
    ''' </summary>
    ReadOnly Settings As WindowsApplication1.My.MySettings = WindowsApplication1.My.MySettings.Default

    Public Sub New(service As WeatherService)
        Me.Service = service
    End Sub

    ''' <summary>
    ''' Only city, weather, temperature and wind degrees vary. Speed 7.5, direction E, humidity 40%
    ''' and pressure 29.90 are fixed, so label assertions can compare those as constants.
    ''' </summary>
    Shared Function Observation(city As String, weather As String, tempC As Double, windDegrees As Integer) As Object
        Return New With {.display_location = New With {.full = city & ", TS", .city = city, .state = "TS"}, .weather = weather, .temp_c = tempC,
            .wind_mph = 7.5, .wind_dir = "E", .wind_degrees = windDegrees, .relative_humidity = "40%", .pressure_in = "29.90", .icon = "clear"}
    End Function

    ''' <summary>
    ''' The order matters: the data and the location must be in place before Show, because Show
    ''' raises Load and Form1 reads the settings there.
    ''' </summary>
    Function ShowWindow(location As String, observations As Dictionary(Of String, Object)) As Form1
        Service.Serve(observations)
        Settings.locationstring = location
        Dim window As New Form1
        window.Show()
        Return window
    End Function

    Shared Sub Tick(window As Form1, times As Integer)
        ' Timer1_Tick is private, so reflection calls it directly. This runs thousands of ticks at
        ' once; the tests count 30 * 60 ticks as thirty minutes.
        Dim timer1Tick As MethodInfo = GetType(Form1).GetMethod("Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
        For n As Integer = 1 To times
            timer1Tick.Invoke(window, {window.Timer1, EventArgs.Empty})
        Next
    End Sub

    <Fact>
    Sub WindowShowsTheObservationOfTheSetLocationAndOpensWithoutOne()
        Using window As Form1 = ShowWindow("TS/Testville", New Dictionary(Of String, Object) From {{"TS/Testville", Observation("Testville", "Clear", 21.5, 90)}})
            Assert.Equal("21.5", window.lblTempMain.Text)
            Assert.Equal("Spd: 7.5.mph", window.lblWindSpeed.Text)
            Assert.Equal("Dir: E", window.lblWindDir.Text)
            Assert.Equal("Hm: 40%", window.lblHumidity.Text)
            Assert.Equal("Pr: 29.90.in", window.lblPressure.Text)
            ' wind_degrees 90 reaches the dial as its Angle.
            Assert.Equal(90.0F, window.WindSock_A1.Angle)
            ' 48 x 48 is the size of the stub's IconGif, so the icon was also fetched through the
            ' proxy.
            Assert.Equal(New Size(48, 48), window.pbIcon.Image.Size)
        End Using

        ' The program's start hands an exception in Form1_Load to Application.ThreadException.
        Dim loadError As Exception = Nothing
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(sender, e) loadError = e.Exception
        AddHandler Application.ThreadException, onError
        ' An empty data set makes the stub answer with no current_observation. The window must
        ' still open, leave the labels empty and raise nothing.
        Using window As Form1 = ShowWindow("TS/Nowhere", New Dictionary(Of String, Object))
            Assert.Equal("Dir:", window.lblWindDir.Text)
        End Using
        RemoveHandler Application.ThreadException, onError
        Assert.Null(loadError)
    End Sub

    <Fact>
    Sub WindowFetchesAgainAfterThirtyMinutesAndKeepsItsValuesOnAnErrorOrWithoutNetwork()
        Using window As Form1 = ShowWindow("TS/Testville", New Dictionary(Of String, Object) From {{"TS/Testville", Observation("Testville", "Clear", 21.5, 90)}})
            ' Stops the real timer, so only the reflected ticks count.
            window.Timer1.Stop()
            Service.Serve(New Dictionary(Of String, Object) From {{"TS/Testville", Observation("Testville", "Rain", 3.5, 270)}})
            ' After 1799 ticks the old temperature remains; the 1800th tick fetches 3.5 and 270.
            Tick(window, 30 * 60 - 1)
            Assert.Equal("21.5", window.lblTempMain.Text)
            Tick(window, 1)
            Assert.Equal("3.5", window.lblTempMain.Text)
            Assert.Equal(270.0F, window.WindSock_A1.Angle)
            Tick(window, 1)
            Assert.Equal("Tiny Weather:  Rain - Testville    59  30", window.Text)

            Service.Serve(New Dictionary(Of String, Object))
            ' The error answer after another thirty minutes leaves every label as it was.
            Tick(window, 30 * 60)
            Assert.Equal("3.5", window.lblTempMain.Text)
            Assert.Equal("Dir: E", window.lblWindDir.Text)

            Dim stubProxy As IWebProxy = WebRequest.DefaultWebProxy
            ' Aims the default proxy at port 1 instead of the stub, so the next fetch cannot reach
            ' it. Finally restores it, because the proxy setting is shared by the later tests.
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:1")
            Try
                Tick(window, 30 * 60)
            Finally
                WebRequest.DefaultWebProxy = stubProxy
            End Try
            Assert.Equal("3.5", window.lblTempMain.Text)
        End Using
    End Sub

    <Fact>
    Sub SettingsFormSavesTheSettingsThatTheNextWindowUses()
        Settings.apikey = "first key"
        Using window As Form1 = ShowWindow("TS/Testville", New Dictionary(Of String, Object) From {{"TS/Testville", Observation("Testville", "Clear", 21.5, 90)}, {"TS/Otherton", Observation("Otherton", "Fog", 8.0, 0)}})
            window.Button2.PerformClick()
            ' Single also asserts that Button2 opened exactly one Form2.
            Dim settingsForm As Form2 = Application.OpenForms.OfType(Of Form2).Single()
            Assert.Equal("first key", settingsForm.txtApiKey.Text)
            Assert.Equal("TS/Testville", settingsForm.txtLocation.Text)
            settingsForm.txtApiKey.Text = "second key"
            settingsForm.txtLocation.Text = "TS/Otherton"
            settingsForm.btnSave.PerformClick()
            Assert.True(settingsForm.IsDisposed)
        End Using

        ' Reload drops the in-memory values and rereads the saved ones, so these asserts prove
        ' that Save wrote them.
        Settings.Reload()
        Assert.Equal("second key", Settings.apikey)
        Assert.Equal("TS/Otherton", Settings.locationstring)
        Using window As New Form1
            window.Show()
            Assert.Equal("Otherton", window.City)
            Assert.Equal("8", window.lblTempMain.Text)
        End Using
    End Sub
End Class
