Imports System.IO

''' <summary>
''' One test for each job of the program, through Form1 as Form1.Main shows it.
''' </summary>
Public Class JobTests
    ''' <summary>A GGA sentence from a receiver, such as Gga("4807.0380,N").</summary>
    Public Shared Function Gga(latitude As String, Optional longitude As String = "01131.0000,E", Optional quality As String = "1", Optional satellites As String = "08") As String
        Return "$GPGGA,120000," & latitude & "," & longitude & "," & quality & "," & satellites & ",0.9,545.4,M,46.9,M,,*47"
    End Function

    ''' <summary>
    ''' The settings line gives port, baud and an end marker, and Session waits for the welcome box
    ''' before these steps run. Label5, Label3, Label4 and Label2 hold hours, minutes, seconds and
    ''' hundredths; that order follows from the carry test in RuleTests.
    ''' </summary>
    <Fact>
    Public Sub Start_ShowsWelcomeThenStopwatchWithSavedPortAndBaud()
        Dim s As New Session("COM2,9600,EOF")
        s.StartReceiver("COM2", Gga("4807.0380,N"))
        s.Run(Sub()
                  Assert.StartsWith("Welcome to the GPSPedRunner", s.Boxes.Single())
                  Assert.Equal({"00", "00", "00", "00"}, {s.Form.Label5.Text, s.Form.Label3.Text, s.Form.Label4.Text, s.Form.Label2.Text})
                  Assert.Equal("COM2", s.Form.GPSPort.PortName)
                  Assert.Equal(9600, s.Form.GPSPort.BaudRate)
                  Assert.True(s.Form.mnubaud2.Checked)
                  Assert.True(s.Form.mnuBaud9600.Checked)
                  Assert.False(s.Form.mnuBaud4800.Checked)
                  Assert.True(s.Form.GPSPort.IsOpen)
              End Sub)
    End Sub

    <Fact>
    Public Sub Stopwatch_StartsStopsAndResumes()
        Dim s As New Session()
        s.Run(Sub()
                  ' Elapsed time in hundredths. For example, "03" seconds and "20" hundredths read
                  ' as 20 + 100 × 3 = 320.
                  Dim shown = Function() CInt(s.Form.Label2.Text) + 100 * CInt(s.Form.Label4.Text)
                  s.Form.Button1.PerformClick()
                  Assert.True(s.Form.Timer1.Enabled)
                  ' The message loop has to run for Timer1 to tick. The check of more than five
                  ' hundredths is loose because the tick rate is set in Form1.
                  Session.Pump(600)
                  s.Form.Button1.PerformClick()
                  Assert.False(s.Form.Timer1.Enabled)
                  Dim first = shown()
                  Assert.True(first > 5)
                  ' While the stopwatch is stopped, pumping must leave the display as it was.
                  Session.Pump(200)
                  Assert.Equal(first, shown())
                  s.Form.Button1.PerformClick()
                  ' A second start must carry on from the stopped time rather than reset it, so
                  ' the total can only grow.
                  Session.Pump(30)
                  s.Form.Button1.PerformClick()
                  Assert.True(shown() >= first)
              End Sub)
    End Sub

    <Fact>
    Public Sub Activity_ActsAsRadioGroup()
        Dim s As New Session()
        s.Run(Sub()
                  Dim items = {s.Form.Walkingmnu, s.Form.Runningmnu, s.Form.Bicyclingmnu}
                  ' The click order differs from the order of items, so each item is checked while
                  ' a different item was checked before it.
                  For Each item In {s.Form.Runningmnu, s.Form.Bicyclingmnu, s.Form.Walkingmnu}
                      item.PerformClick()
                      Assert.Equal(items.Select(Function(i) i Is item), items.Select(Function(i) i.Checked))
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub CaloriesWithoutGps_EveryFifthSecond()
        Dim s As New Session()
        s.Run(Sub()
                  s.Form.WeightBox.Text = "150"
                  ' With 98 hundredths, the first tick only reaches 99 and leaves the calories at
                  ' "00". The second tick carries into a new second, and with gpstimer preset to 4
                  ' that is the tick on which the calories are worked out: 150 lbs for 30 minutes
                  ' of the default activity gives 119.
                  s("min") = 30
                  s("hundsec") = 98
                  s("gpstimer") = 4
                  s.Call("Timer1_Tick")
                  Assert.Equal("00", s.Form.CalBurned.Text)
                  s.Call("Timer1_Tick")
                  Assert.Equal("119", s.Form.CalBurned.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub WeightAndDesiredPace_AreReadAndBadPaceIsShown()
        Dim s As New Session()
        s.Run(Sub()
                  s.Form.WeightBox.Text = "150"
                  ' The weight field follows the box as soon as its text changes.
                  Assert.Equal(150.0, s("weight"))
                  s.Form.MenuItem3.PerformClick()
                  s.Form.WeightBox.Text = "70"
                  ' With metric on, 70 is read as kilograms, and the field keeps pounds: 70 ×
                  ' 2.2046 ≈ 154.32.
                  Assert.Equal(154.32, CDbl(s("weight")), 2)
                  s.Form.DPaceBox.Text = "5.5"
                  Assert.Equal(5.5, s("Desired_pace"))
                  s.Form.DPaceBox.Text = "fast"
                  ' Text that is not a number shows an error box instead of setting the pace.
                  Assert.StartsWith("Error! Pace value did not compute!", s.Boxes.Last())
              End Sub)
    End Sub

    <Fact>
    Public Sub Metric_TogglesUnitsDistanceAndWeight()
        Dim s As New Session()
        s.Run(Sub()
                  Dim labels = Function() {s.Form.Label20.Text, s.Form.Label21.Text, s.Form.Label14.Text, s.Form.Label13.Text, s.Form.Label12.Text}
                  s.Form.WeightBox.Text = "80"
                  ' The distance is preset in miles, so the conversion can be seen: 2 × 1.609344 =
                  ' 3.218688 km.
                  s("distance_Traveled") = 2.0
                  s.Form.MenuItem3.PerformClick()
                  Assert.Equal({"kg", "kph", "kph", "kph", "KM"}, labels())
                  Assert.Equal(3.218688, CDbl(s("distance_Traveled")), 6)
                  ' The box still reads 80, and metric mode takes that as kilograms, so the pound
                  ' field becomes 80 × 2.2046 ≈ 176.37. Turning metric off reads it as 80 lbs
                  ' again.
                  Assert.Equal(176.37, CDbl(s("weight")), 2)
                  s.Form.MenuItem3.PerformClick()
                  Assert.Equal({"lbs", "mph", "mph", "mph", "Miles"}, labels())
                  Assert.Equal(2.0, CDbl(s("distance_Traveled")), 6)
                  Assert.Equal(80.0, s("weight"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Show_GivesWeightAndMetricFlag()
        Dim s As New Session()
        s.Run(Sub()
                  s.Form.WeightBox.Text = "150"
                  s.Form.MenuItem4.PerformClick()
                  ' Skip(1) passes over the welcome box. MenuItem4 then shows two boxes, the
                  ' weight text and the metric flag.
                  Assert.Equal({"150", "False"}, s.Boxes.Skip(1))
              End Sub)
    End Sub

    <Fact>
    Public Sub GpsToggle_EnablesGpsMode()
        Dim s As New Session()
        s.Run(Sub()
                  ' The toggle enables GPSmnu and checks itself, and a second click undoes both.
                  s.Form.GPSTogglemnu.PerformClick()
                  Assert.True(s.Form.GPSmnu.Enabled)
                  Assert.True(s.Form.GPSTogglemnu.Checked)
                  s.Form.GPSTogglemnu.PerformClick()
                  Assert.False(s.Form.GPSmnu.Enabled)
                  Assert.False(s.Form.GPSTogglemnu.Checked)
              End Sub)
    End Sub

    <Fact>
    Public Sub GpsTracking_MovesDistanceSpeedPaceAndCalories()
        Dim s As New Session()
        ' The latitude grows by 0.02 minutes of arc per sentence, about 0.023 miles at 69.045
        ' miles per degree, so each reading adds distance.
        s.StartReceiver("COM4", Enumerable.Range(0, 30).Select(Function(i) Gga((4807.038 + 0.02 * i).ToString("0000.0000") & ",N")).ToArray())
        s.Run(Sub()
                  s.Form.GPSTogglemnu.PerformClick()
                  s.Form.WeightBox.Text = "150"
                  s("sec") = 10
                  Dim distances As New List(Of Double)
                  For reading = 1 To 3
                      ' Setting gpstimer to 4 with 99 hundredths makes every tick carry into a new
                      ' second that reads the next GPS sentence.
                      s("gpstimer") = 4
                      s("hundsec") = 99
                      s.Call("Timer1_Tick")
                      ' StatusBox shows the raw sentence that was just read.
                      Assert.StartsWith("$GPGGA,120000,4807.", s.Form.StatusBox.Text)
                      distances.Add(CDbl(s.Form.Distance.Text))
                  Next
                  Assert.True(distances(1) > distances(0) AndAlso distances(2) > distances(1))
                  Assert.True(CDbl(s.Form.Speed.Text) > 0)
                  Assert.True(CDbl(s.Form.ave_mph.Text) > 0)
                  Assert.True(CDbl(s.Form.CalBurned.Text) > 0)
              End Sub)
    End Sub

    <Fact>
    Public Sub PaceAlarm_BeepsWhileAveragePaceDiffers()
        Dim s As New Session()
        s.StartReceiver("COM4", Gga("4807.0380,N"))
        ' Beeper writes the bell character to the console, so capturing the output counts the
        ' beeps.
        Dim console As New StringWriter()
        Dim standard = System.Console.Out
        System.Console.SetOut(console)
        Try
            s.Run(Sub()
                      s.Form.GPSTogglemnu.PerformClick()
                      s.Form.DPaceBox.Text = "5.5"
                      s("sec") = 10
                      ' An average of "00" differs from the desired 5.5 and beeps, while "5.5"
                      ' matches and stays silent, so exactly one bell is expected.
                      For Each average In {"00", "5.5"}
                          s.Form.ave_mph.Text = average
                          s("gpstimer") = 4
                          s("hundsec") = 99
                          s.Call("Timer1_Tick")
                      Next
                  End Sub)
        Finally
            ' Restoring the console in Finally keeps a failed run from leaving later tests writing
            ' into this buffer.
            System.Console.SetOut(standard)
        End Try
        Assert.Equal(Chr(7), console.ToString())
    End Sub

    <Fact>
    Public Sub Port_IsRenamedOpenedAndSaved()
        Dim s As New Session()
        s.StartReceiver("COM5", Gga("4807.0380,N"))
        s.Run(Sub()
                  s.Form.GPSTogglemnu.PerformClick()
                  s.Form.mnubaud3.PerformClick()
                  ' No receiver listens on COM3, so opening it fails with a box, yet the settings
                  ' file already names COM3.
                  Assert.Equal("Error Opening Port", s.Boxes.Last())
                  Assert.Equal("COM3,4800,EOF", File.ReadAllText(Session.SettingsFile))
                  s.Form.mnubaud5.PerformClick()
                  ' Only the welcome box and the COM3 error were shown, so opening COM5 raised no
                  ' box. Afterwards only mnubaud5 is checked in the port menu.
                  Assert.Equal(2, s.Boxes.Count)
                  Assert.True(s.Form.GPSPort.IsOpen)
                  Assert.Equal("COM5", s.Form.GPSPort.PortName)
                  Assert.Equal({s.Form.mnubaud5}, s.Form.MenuItem7.MenuItems.Cast(Of MenuItem)().Where(Function(i) i.Checked))
                  Assert.Equal("COM5,4800,EOF", File.ReadAllText(Session.SettingsFile))
              End Sub)
    End Sub

    <Fact>
    Public Sub Baud_IsSetOpenedAndSaved()
        Dim s As New Session()
        s.StartReceiver("COM4", Gga("4807.0380,N"))
        s.Run(Sub()
                  s.Form.GPSTogglemnu.PerformClick()
                  ' Choosing 9600 reopens the port at that rate, swaps the checks on the baud
                  ' items and saves the new rate next to the port name.
                  s.Form.mnuBaud9600.PerformClick()
                  Assert.Equal(9600, s.Form.GPSPort.BaudRate)
                  Assert.True(s.Form.GPSPort.IsOpen)
                  Assert.True(s.Form.mnuBaud9600.Checked)
                  Assert.False(s.Form.mnuBaud4800.Checked)
                  Assert.Equal("COM4,9600,EOF", File.ReadAllText(Session.SettingsFile))
              End Sub)
    End Sub

    <Fact>
    Public Sub About_ShowsVersionAndContact()
        Dim s As New Session()
        s.Run(Sub()
                  s.Form.MenuItem5.PerformClick()
                  Assert.StartsWith("GPSPedRunner V1.0", s.Boxes.Last())
                  Assert.Contains("email:support@pedometer-tools.example", s.Boxes.Last())
              End Sub)
    End Sub

    <Fact>
    Public Sub Exit_ClosesPortAndEndsTheProgram()
        Dim s As New Session()
        s.StartReceiver("COM4", Gga("4807.0380,N"))
        ' The port is kept outside Run so that it can be checked after the program has ended.
        Dim port As IO.Ports.SerialPort = Nothing
        s.Run(Sub()
                  port = s.Form.GPSPort
                  Assert.True(port.IsOpen)
                  s.Form.MenuItem9.PerformClick()
                  ' MenuItem9 disposes the form and ends Main, and Run returns only after that, so
                  ' the port has been closed by then.
                  Assert.True(s.Form.IsDisposed)
              End Sub)
        Assert.False(port.IsOpen)
    End Sub
End Class
