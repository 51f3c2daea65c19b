Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Net
Imports System.Net.Sockets
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class Form1
    Dim deg As String = Chr(176)
    Dim iconKey As String = ""
    ''' <summary>
    ''' minuteCounter counts whole minutes and secondCounter counts seconds within the current minute.
    ''' Timer1_Tick is their only writer and fires once per second (Interval 1000).
    ''' </summary>
    Dim minuteCounter As Integer = 30
    Dim secondCounter As Integer = 60
    Dim str As String = ""
    Dim _LocationString As String
    Dim _ApiKey As String


#Region "Weather Info"
    Public LocationFullName As String

    ' "current_observation": {   "display_location": {
    '...        "city": "XC27",
    ' ...       "state": "UC",
    Public City As String
    Public State As String
    Public StateName As String
    Public Country As String
    Public CountryISO As String
    Public Zip As String
    Public Magic As String
    Public WMO As String
    Public Latitude As String
    Public Longitude As String
    Public ElevationMeters As String
    Public ElevationFeet As String
    Public StationID As String

    '  "observation_time":   "Last Updated on November 1, 6:20 PM CDT",
    '  "observation_time_rfc822":  "Fri, 01 Nov 2013 18:20:28 -0500",
    '"observation_epoch": "1383347541",
    '"local_time_rfc822": "Fri, 04 Oct 2013 11:19:07 -0500",
    '"local_epoch": "1383350347",
    '"local_tz_short": "CDT",
    '"local_tz_long": "America/Chicago",
    '"local_tz_offset": "-0500",

    Public ObservationTime As String
    Public ObservationTime_RFC822 As String
    Public ObservationEpoch As String
    Public LocalTime_RFC822 As String
    Public LocalEpoch As String
    Public LocalTimeZone_Short As String
    Public LocalTimeZone_Long As String
    Public LocalTimeZone_Offset As String

    '  "weather":  "Partly Cloudy",
    '"temperature_string": "30.0 F (-1.1 C)",
    '"temp_f": 30,
    '"temp_c": -1.1,
    '"relative_humidity": "54%",
    '"wind_string": "From the SSE at 5.8 MPH Gusting to 14.0 MPH",
    '"wind_dir": "SSE",
    '"wind_degrees": 152,
    '"wind_mph": 5.8,
    '"wind_gust_mph": "14",
    '"wind_kph": 9.3,
    '"wind_gust_kph": 23,
    '"pressure_mb": "1015",
    '"pressure_in": "29.95",
    '"pressure_trend": "0",

    Public WeatherDescription As String
    Public TempreatureString As String
    Public Temp_F As String
    Public Temp_C As String
    Public RelativeHumidity As String
    Public WindString As String
    Public WindDir As String
    Public WindDegrees As String
    Public WindMPH As String
    Public WindGustMPH As String
    Public WindKPH As String
    Public WindGustKPH As String
    Public PressureMB As String
    Public PressureIN As String
    Public PressureTrend As String

    '"dewpoint_string": "20 F (-4 C)",
    '"dewpoint_f": 20,
    '"dewpoint_c": -4,
    '"heat_index_string": "NA",
    '"heat_index_f": -9999,
    '"heat_index_c": -9999,
    '"windchill_string": "26 F (-3 C)",
    '"windchill_f": 26,
    '"windchill_c": -3,
    '"feelslike_string": "26 F (-3 C)",
    '"feelslike_f": "26",
    '"feelslike_c": "-3",

    Public DewpointString As String
    Public Dewpoint_F As String
    Public Dewpoint_C As String
    Public HeatIndexString As String
    Public HeatIndex_F As String
    Public HeatIndex_C As String
    Public WindChillString As String
    Public WindChill_F As String
    Public WindChill_C As String
    Public FeelsLikeString As String
    Public FeelsLike_F As String
    Public FeelsLike_C As String


    '"visibility_mi": "10.0",
    '"visibility_km": "16.1",
    '"solarradiation": "",
    '"UV": "-1",

    Public Visibiltiy_M As String
    Public Visibility_K As String
    Public SolarRadiation As String
    Public UVIndex As String

    '"precip_1hr_string": "0.00 in ( 0 mm)",
    '"precip_1hr_in": "0.00",
    '"precip_1hr_metric": " 0",

    '"precip_today_string": "0.00 in (0 mm)",
    '"precip_today_in": "0.00",
    '"precip_today_metric": "0",

    Public PrecipitationString_1HR As String
    Public Precipitation_1HR_In As String
    Public Precipitation_1HR_Metric As String

    Public PrecipitationString_Today As String
    Public Precipitation_Today_In As String
    Public Precipitation_Today_Metric As String

    '    "icon": "nt_partlycloudy",
    '    "icon_url": "http:\/\/icons.wxug.com\/i\/c\/k\/nt_partlycloudy.gif",

    Public IconName As String
    Public IconURL As String

#End Region


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Timer1.Start()

        lblTempUnit.Text = deg & "c"

        ' The key and location are read only here, so a changed setting takes effect the next time
        ' the form loads.
        _ApiKey = My.Settings.apikey
        _LocationString = My.Settings.locationstring

        ' GetWeather must run before UpdateLabels, which reads the fields it fills. Both run on
        ' the UI thread, here and in Timer1_Tick, so the window stops responding until the service
        ' and the icon download answer.
        Try
            GetWeather(_ApiKey)
            UpdateLabels()
        Catch ex As Exception
            ' No weather to show: the labels keep what they show until the next refresh.
        End Try

    End Sub

    Sub GetWeather(key As String)

        ' _LocationString is inserted unescaped as the path segment after /q/, so it must already
        ' be in the form the service accepts there.
        Dim myHttpWebRequest As HttpWebRequest = CType(System.Net.WebRequest.Create("http://api.wunderground.com/api/" & key & "/conditions/q/" & _LocationString & ".json"), HttpWebRequest)

        Dim myHttpWebResponse As HttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)

        Dim receiveStream As Stream = myHttpWebResponse.GetResponseStream()
        Dim readStream As New StreamReader(receiveStream)
        Dim jsonStr As String = readStream.ReadToEnd
        ' Mono keeps the connection until the response is closed, and allows two at a time.
        myHttpWebResponse.Close()

        ' The request above and this parse are outside the Try. A network error, an error status
        ' from GetResponse or invalid JSON therefore goes up to Form1_Load or Timer1_Tick.
        Dim o As JObject = JObject.Parse(jsonStr)

        'Get the current weather
        Try

            'Location
            LocationFullName = o.SelectToken("current_observation").SelectToken("display_location").SelectToken("full")
            ' If current_observation or display_location is missing, SelectToken returns Nothing
            ' and the next call throws. The Catch passes that exception on to the caller, so the
            ' remaining fields keep their previous values and UpdateLabels does not run.
            City = o.SelectToken("current_observation").SelectToken("display_location").SelectToken("city")
            State = o.SelectToken("current_observation").SelectToken("display_location").SelectToken("state")

            'Weather Descripition
            WeatherDescription = o.SelectToken("current_observation").SelectToken("weather")

            'Temperature
            TempreatureString = o.SelectToken("current_observation").SelectToken("temperature_string")
            Temp_F = o.SelectToken("current_observation").SelectToken("temp_f")
            Temp_C = o.SelectToken("current_observation").SelectToken("temp_c")

            'Humidity
            RelativeHumidity = o.SelectToken("current_observation").SelectToken("relative_humidity")

            'Wind
            WindString = o.SelectToken("current_observation").SelectToken("wind_string")
            WindDir = o.SelectToken("current_observation").SelectToken("wind_dir")
            WindDegrees = o.SelectToken("current_observation").SelectToken("wind_degrees")
            WindMPH = o.SelectToken("current_observation").SelectToken("wind_mph")
            WindGustMPH = o.SelectToken("current_observation").SelectToken("wind_gust_mph")
            WindKPH = o.SelectToken("current_observation").SelectToken("wind_kph")
            WindGustKPH = o.SelectToken("current_observation").SelectToken("wind_gust_kph")

            'Pressure
            PressureMB = o.SelectToken("current_observation").SelectToken("pressure_mb")
            PressureIN = o.SelectToken("current_observation").SelectToken("pressure_in")
            PressureTrend = o.SelectToken("current_observation").SelectToken("pressure_trend")

            'Dewpoint
            DewpointString = o.SelectToken("current_observation").SelectToken("dewpoint_string")
            Dewpoint_F = o.SelectToken("current_observation").SelectToken("dewpoint_f")
            Dewpoint_C = o.SelectToken("current_observation").SelectToken("dewpoint_c")

            'Heat Index
            HeatIndexString = o.SelectToken("current_observation").SelectToken("heat_index_string")
            HeatIndex_F = o.SelectToken("current_observation").SelectToken("heat_index_f")
            HeatIndex_C = o.SelectToken("current_observation").SelectToken("heat_index_c")

            'Wind Chill
            WindChillString = o.SelectToken("current_observation").SelectToken("windchill_string")
            WindChill_F = o.SelectToken("current_observation").SelectToken("windchill_f")
            WindChill_C = o.SelectToken("current_observation").SelectToken("windchill_c")

            'Feels Like
            FeelsLikeString = o.SelectToken("current_observation").SelectToken("feelslike_string")
            FeelsLike_F = o.SelectToken("current_observation").SelectToken("feelslike_f")
            FeelsLike_C = o.SelectToken("current_observation").SelectToken("feelslike_c")

            'Visibility
            Visibiltiy_M = o.SelectToken("current_observation").SelectToken("visibility_mi")
            Visibility_K = o.SelectToken("current_observation").SelectToken("visibility_km")

            'Solar Radiation
            SolarRadiation = o.SelectToken("current_observation").SelectToken("solarradiation")

            'UV Index
            UVIndex = o.SelectToken("current_observation").SelectToken("UV")

            'PRECIPITATION
            PrecipitationString_1HR = o.SelectToken("current_observation").SelectToken("precip_1hr_string")
            Precipitation_1HR_In = o.SelectToken("current_observation").SelectToken("precip_1hr_in")
            Precipitation_1HR_Metric = o.SelectToken("current_observation").SelectToken("precip_1hr_metric")
            PrecipitationString_Today = o.SelectToken("current_observation").SelectToken("precip_today_string")
            Precipitation_Today_In = o.SelectToken("current_observation").SelectToken("precip_today_in")
            Precipitation_Today_Metric = o.SelectToken("current_observation").SelectToken("precip_today_metric")


            'ICON
            IconName = o.SelectToken("current_observation").SelectToken("icon")
            IconURL = o.SelectToken("current_observation").SelectToken("icon_url")


        Catch ex As Exception
            'Error getting weather info 
            Throw


        End Try


    End Sub

    ''' <summary>
    ''' Temp_C, WindDir, RelativeHumidity and PressureIN must be set before this runs, because
    ''' calling ToString on a field left Nothing throws. WindMPH is only concatenated, so Nothing
    ''' there gives an empty value instead.
    ''' </summary>
    Sub UpdateLabels()

        ' This shows Celsius because lblTempUnit is fixed to deg & "c" in Form1_Load. Switching to
        ' Temp_F needs that label changed too.
        lblTempMain.Text = Temp_C.ToString

        WindSock_A1.Angle = WindDegrees

        lblWindSpeed.Text = "Spd: " & WindMPH & ".mph"
        lblWindDir.Text = "Dir: " & WindDir.ToString
        lblHumidity.Text = "Hm: " & RelativeHumidity.ToString
        lblPressure.Text = "Pr: " & PressureIN.ToString & ".in"


        Dim url As String
        Dim client As WebClient

        url = "http://icons.wxug.com/i/c/g/" & IconName & ".gif"
        client = New WebClient()

        ' Leave the MemoryStream open. An Image made by Image.FromStream needs its stream for as
        ' long as the image is used, and pbIcon keeps this one until the next refresh disposes it.
        Dim bmp As Bitmap = Image.FromStream(New MemoryStream(client.DownloadData(url)))
        client.Dispose()
        Dim oldIcon As Image = pbIcon.Image
        pbIcon.Image = bmp
        If oldIcon IsNot Nothing Then oldIcon.Dispose()


    End Sub

   
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Show form 2
        Form2.Show()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        MsgBox("The Weather will update every 30 minutes." & vbCr & "Time till next update is: " & minuteCounter - 1 & " minutes , " & secondCounter & "seconds.", MsgBoxStyle.Information, "Help:")


    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        secondCounter = secondCounter - 1


        ' The title shows the raw counters after each tick, secondCounter first and then minuteCounter, along
        ' with the description and city from the last successful fetch.
        Text = "Tiny Weather:  " & WeatherDescription & " - " & City & "    " & secondCounter & "  " & minuteCounter

        ' Seconds until the next fetch = (minuteCounter - 1) * 60 + secondCounter. At start, 30 and 60 give 29
        ' * 60 + 60 = 1800, which is 30 minutes of one-second ticks. minuteCounter stays within 1
        ' to 30, so the second condition always holds.
        If secondCounter = 0 AndAlso minuteCounter <= 30 Then
            secondCounter = 60
            minuteCounter = minuteCounter - 1
            If minuteCounter <= 0 Then
                minuteCounter = 30
                Try
                    GetWeather(_ApiKey)
                    UpdateLabels()
                Catch ex As Exception
                    ' The service can't be reached or has no weather: keep the last values.
                End Try
            End If

        End If


    End Sub
End Class
