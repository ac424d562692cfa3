''' <summary>
''' The rules and error paths that the jobs rest on.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub Settings_MissingFileCaseOfPortNameAndBadBaud()
        Dim s As New Session()
        s.Run(Sub()
                  ' With no settings file, the form reports it and falls back to COM4 at 4800.
                  Assert.Equal("Could Not Load Configuration File", s.Form.StatusBox.Text)
                  Assert.Equal("COM4", s.Form.GPSPort.PortName)
                  Assert.Equal(4800, s.Form.GPSPort.BaudRate)
              End Sub)
        s = New Session("com3,9600,EOF")
        s.Run(Sub()
                  ' The port name keeps its lower case, yet mnubaud3 is still checked, so the menu
                  ' match ignores case.
                  Assert.Equal("com3", s.Form.GPSPort.PortName)
                  Assert.True(s.Form.mnubaud3.Checked)
                  Assert.True(s.Form.mnuBaud9600.Checked)
              End Sub)
        ' A baud of 0 is refused: the rate stays 4800, the status reports it and no item in
        ' MenuItem7 is checked.
        s = New Session("Com3,0,EOF")
        s.Run(Sub()
                  Assert.Equal("Com3", s.Form.GPSPort.PortName)
                  Assert.False(s.Form.MenuItem7.MenuItems.Cast(Of MenuItem)().Any(Function(i) i.Checked))
                  Assert.Equal("Could not set Baud Rate", s.Form.StatusBox.Text)
                  Assert.Equal(4800, s.Form.GPSPort.BaudRate)
              End Sub)
    End Sub

    <Fact>
    Public Sub GgaParse_DegreesAndMinutesWithSouthAndWestNegative()
        Dim s As New Session()
        s.StartReceiver("COM4", JobTests.Gga("3352.1200,S", "15112.6000,W"))
        s.Run(Sub()
                  s.Call("GetGPS")
                  ' Degrees come before the last two digits in front of the point, and the rest is
                  ' minutes: -(33 + 52.12 / 60) = -33.868667 and -(151 + 12.6 / 60) = -151.21,
                  ' both negative for S and W.
                  Assert.Equal(-33.868667, CDbl(s("GPSLatitude")), 6)
                  Assert.Equal(-151.21, CDbl(s("GPSLongitude")), 6)
              End Sub)
    End Sub

    <Fact>
    Public Sub GpsErrors_NoReceiverInvalidQualityAndFewSatellites()
        Dim s As New Session()
        s.Run(Sub()
                  s.Call("GetGPS")
                  Assert.Equal("ERROR, GPS may not be connected or wrong PORT selected!", s.Form.StatusBox.Text)
                  ' A receiver with an empty track sends nothing, so the read fails the same way
                  ' as with no receiver.
                  s.StartReceiver("COM4")
                  s.Call("GetGPS")
                  Assert.Equal("ERROR, GPS may not be connected or wrong PORT selected!", s.Form.StatusBox.Text)
                  s.Send(JobTests.Gga("4807.0380,N", quality:="0", satellites:="00"))
                  s.Call("GetGPS")
                  Assert.Equal("GPS Quality is invalid", s.Form.StatusBox.Text)
                  ' An empty quality field counts as invalid, just as "0" does.
                  s.Send(JobTests.Gga(",", ",", quality:="", satellites:=""))
                  s.Call("GetGPS")
                  Assert.Equal("GPS Quality is invalid", s.Form.StatusBox.Text)
                  s.Send(JobTests.Gga("4807.0500,N", satellites:="03"))
                  s.Call("GetGPS")
                  Assert.Equal("Less than 4 satellites used for Global Fix. Poor Quality GPS Data", s.Form.StatusBox.Text)
                  ' With three satellites the fix is refused, so the latitude stays 0.
                  Assert.Equal(0.0, s("GPSLatitude"))
              End Sub)
    End Sub

    <Fact>
    Public Sub FirstTick_WaitsForMoreThanThreeSatellites()
        Dim s As New Session()
        ' The track starts with a sentence that has no fix, and the worker sends a three-satellite
        ' sentence at 1.2 s and an eight-satellite one at 2.2 s. The single tick returns only once
        ' the eight-satellite sentence is read.
        s.StartReceiver("COM4", JobTests.Gga(",", ",", quality:="0", satellites:=""))
        s.Run(Sub()
                  s.Form.GPSTogglemnu.PerformClick()
                  Threading.Tasks.Task.Run(Sub()
                                               Threading.Thread.Sleep(1200)
                                               s.Send(JobTests.Gga("4807.0380,N", satellites:="03"))
                                               Threading.Thread.Sleep(1000)
                                               s.Send(JobTests.Gga("4807.0500,N"))
                                           End Sub)
                  s.Call("Timer1_Tick")
                  Assert.StartsWith("$GPGGA,120000,4807.0500,N", s.Form.StatusBox.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub Distance_HaversineInMilesAndKilometres()
        Dim s As New Session()
        s.Run(Sub()
                  For Each stepCase In {(48.0, 11.0, 48.001, 11.0, False, 0.069045),
                                        (60.0, 11.0, 60.0, 11.001, False, 0.034523),
                                        (48.0, 11.0, 48.001, 11.0, True, 0.111117)}
                      s("GPSLatitudeLast") = stepCase.Item1
                      s("GPSLongitudeLast") = stepCase.Item2
                      s("GPSLatitude") = stepCase.Item3
                      s("GPSLongitude") = stepCase.Item4
                      s("metric") = stepCase.Item5
                      s.Call("GetDistance")
                      ' "results" holds one step in miles, or in kilometres when metric is on. A
                      ' 0.001° step of latitude is 0.069045 miles, and at 60° a 0.001° step of
                      ' longitude is half that.
                      Assert.Equal(stepCase.Item6, CDbl(s("results")), 4)
                  Next
                  ' The Distance label adds up the steps: 0.069045 + 0.034523 + 0.111117 =
                  ' 0.214685, shown as "0.215".
                  Assert.Equal("0.215", s.Form.Distance.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub CaloriesWithoutGps_FactorOfEachActivity()
        Dim s As New Session()
        s.Run(Sub()
                  s.Form.WeightBox.Text = "150"
                  ' Label3 is the minutes shown, so each activity is worked out for 150 lbs over
                  ' 30 minutes.
                  s.Form.Label3.Text = "30"
                  For Each activity In {(s.Form.Walkingmnu, "119"), (s.Form.Runningmnu, "381"), (s.Form.Bicyclingmnu, "272")}
                      activity.Item1.PerformClick()
                      s.Call("NoGPS")
                      Assert.Equal(activity.Item2, s.Form.CalBurned.Text)
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub CaloriesWithGps_PaceBoundariesAndBicycling()
        Dim s As New Session()
        s.Run(Sub()
                  s.Form.WeightBox.Text = "150"
                  s("hour") = 1
                  ' The pace cases sit on and around the boundaries, each over one hour at 150
                  ' lbs.
                  For Each paceCase In {(0.5, "46"), (3.0, "237"), (4.0, "290"), (4.5, "490")}
                      s("pace") = paceCase.Item1
                      s.Call("DoCals")
                      Assert.Equal(paceCase.Item2, s.Form.CalBurned.Text)
                  Next
                  s.Form.Bicyclingmnu.PerformClick()
                  s("pace") = 15.0
                  s.Call("DoCals")
                  Assert.Equal("331", s.Form.CalBurned.Text)
                  s.Form.MenuItem3.PerformClick()
                  s.Form.WeightBox.Text = "68"
                  s.Call("DoCals")
                  ' 68 kg is about 149.9 lbs, so the result rounds to the same 331 as 150 lbs; the
                  ' calorie count uses pounds.
                  Assert.Equal("331", s.Form.CalBurned.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub Stopwatch_CarriesHundredthsIntoSecondsMinutesAndHours()
        Dim s As New Session()
        s.Run(Sub()
                  s("sec") = 59
                  s("min") = 59
                  s("hundsec") = 99
                  s.Call("Timer1_Tick")
                  ' 59:59.99 plus one hundredth carries through every field to 1 hour and zeros.
                  Assert.Equal({"1", "0", "0", "0"}, {s.Form.Label5.Text, s.Form.Label3.Text, s.Form.Label4.Text, s.Form.Label2.Text})
                  s.Form.GPSTogglemnu.PerformClick()
                  s("sec") = 10
                  s("gpstimer") = 4
                  s("hundsec") = 99
                  s.Call("Timer1_Tick")
                  ' A tick that also reads GPS still advances the seconds from 10 to 11.
                  Assert.Equal("11", s.Form.Label4.Text)
              End Sub)
    End Sub
End Class
