' Runs a timed exercise session that reads position fixes from a GPS receiver on a serial port and
' turns them into distance, current speed, average pace and an estimated calorie count. A timer
' tick advances a hundredths, seconds, minutes and hours clock, and every fifth second it calls
' Gps_Proc. Gps_Proc reads one $GPGGA NMEA sentence through GetGPS, adds the great-circle step
' from the previous fix in GetDistance, then updates speeds and calories. With GPS switched off in
' the menu, NoGPS estimates calories from elapsed time and a per-activity constant instead. Menu
' handlers choose port, baud rate, units and activity, and the port and baud rate are saved to and
' loaded from a small comma-separated settings file. All state lives in form fields shared by
' these methods, so the previous fix, the last step and the running total must be updated in the
' order Gps_Proc uses.
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Stopwatch counters advanced by Timer1_Tick: hundsec counts ticks up to 100 before sec goes
    ''' up, and sec and min roll over at 60; NoGPS reads them back through the labels they are shown
    ''' in.
    ''' </summary>
    Dim hundsec As Integer = 0
    Dim sec As Integer = 0
    Dim min As Integer = 0
    Dim hour As Integer = 0
    ''' <summary>
    ''' Running total of all GetDistance steps, in miles, or in kilometres while metric is on;
    ''' MenuItem3 rescales it when the units change.
    ''' </summary>
    Dim distance_Traveled As Double = 0
    ''' <summary>
    ''' Average speed set by Average_Speed and used as the speed term in DoCals, in the current
    ''' distance unit per hour.
    ''' </summary>
    Dim pace As Double = 0
    Dim cur_speed As Double
    Dim speed_compilation As Double = 0
    Dim speed_divisor As Integer = 0
    Dim coordinates_1 As Double = 0
    Dim coordinates_2 As Double = 0
    Dim calories_burned As Double = 0
    Dim weight As Double = 0
    Dim Desired_pace As Double = 0
    Dim energy As Double = 0
    ''' <summary>
    ''' True while the units menu item is checked: distances and speeds are then in km and kph, and
    ''' entered weights are treated as kilograms and stored as pounds.
    ''' </summary>
    Dim metric As Boolean = False
    Dim Lat1, Lat2, Long1, Long2 As Double
    ''' <summary>
    ''' Fields of the last parsed sentence, filled from index 1 to 14 by the parsers; index 0 is not
    ''' filled, and fields 7 and 8 hold the fix quality and satellite count read by the timer and
    ''' the quality checks.
    ''' </summary>
    Dim GPSSentence(14) As String
    Dim GPSLongitude As Double = 0
    Dim GPSLatitude As Double = 0
    ''' <summary>
    ''' Position from the reading before the current one; Gps_Proc copies the current fix here
    ''' before each read so GetDistance can measure the step between them.
    ''' </summary>
    Dim GPSLongitudeLast As Double = 0
    Dim GPSLatitudeLast As Double = 0
    ''' <summary>
    ''' Counts completed seconds since the last GPS reading; Timer1_Tick takes a reading when it
    ''' reaches 5 and then resets it.
    ''' </summary>
    Dim gpstimer As Integer = 0
    Dim GPS As Boolean = True
    ''' <summary>
    ''' Length of the latest step from GetDistance, kept in a field so Current_Speed can turn it
    ''' into a speed after the step has been added to the total.
    ''' </summary>
    Dim results As Double

    ''' <summary>
    ''' Entry point that runs the form's default instance as the application's main window.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(My.Forms.Form1)
    End Sub      'Main

    ''' <summary>
    ''' Shows the welcome box, then restores the port name and baud rate from the settings file
    ''' written by write_settings, whose content has the form PORT,BAUD,EOF, and finally tries to
    ''' open the port.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MsgBox("Welcome to the GPSPedRunner" & Chr(13) & "Calorie Burn Estimator" & Chr(13) & _
            Chr(13) & "Programmed by" & Chr(13) & "Dana Whitfield" & Chr(13) & Chr(13) & _
            "http://www.pedometer-tools.example/site/software.htm")
            'set the data to the location of the file the program is working with.

            Dim settings_buffer As String
            Dim Sr As StreamReader
            Dim myfile As String
            ' Position of the first comma, which ends the port name; for COM2,4800,EOF it is 4.
            Dim indexer As Integer
            myfile = "\Program Files\GPSCFG\gpspedorunner.cfg"
            ' A missing or unreadable file jumps to the outer Catch, so the port keeps the name
            ' and rate it already had and only the status text reports it.
            Sr = New StreamReader(myfile)
            settings_buffer = Sr.ReadToEnd
            Sr.Close()
            indexer = settings_buffer.IndexOf(",")
            Try
                GPSPort.PortName = settings_buffer.Substring(0, indexer)
                ' Each block clears the mnubaud port items and checks the one whose number matches
                ' the saved port, accepting upper or lower case names; a name outside COM1 to COM9
                ' changes no check marks.
                If (GPSPort.PortName = "COM1" Or GPSPort.PortName = "com1") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud1.Checked = True
                End If
                If (GPSPort.PortName = "COM2" Or GPSPort.PortName = "com2") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud2.Checked = True
                End If
                If (GPSPort.PortName = "COM3" Or GPSPort.PortName = "com3") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud3.Checked = True
                End If
                If (GPSPort.PortName = "COM4" Or GPSPort.PortName = "com4") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud4.Checked = True
                End If
                If (GPSPort.PortName = "COM5" Or GPSPort.PortName = "com5") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud5.Checked = True
                End If
                If (GPSPort.PortName = "COM6" Or GPSPort.PortName = "com6") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud6.Checked = True
                End If
                If (GPSPort.PortName = "COM7" Or GPSPort.PortName = "com7") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud7.Checked = True
                End If
                If (GPSPort.PortName = "COM8" Or GPSPort.PortName = "com8") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud8.Checked = True
                End If
                If (GPSPort.PortName = "COM9" Or GPSPort.PortName = "com9") Then
                    mnubaud1.Checked = False
                    mnubaud2.Checked = False
                    mnubaud3.Checked = False
                    mnubaud4.Checked = False
                    mnubaud5.Checked = False
                    mnubaud6.Checked = False
                    mnubaud7.Checked = False
                    mnubaud8.Checked = False
                    mnubaud9.Checked = False
                    mnubaud9.Checked = True
                End If
            Catch
                MsgBox("Could not Set Port")
            End Try

            ' Drops the port name and its comma, leaving for example 4800,EOF; Val then reads the
            ' leading digits and stops at the comma, giving 4800.
            settings_buffer = settings_buffer.Remove(0, indexer + 1)
            Try
                ' Text with no leading digits gives 0, which the SerialPort BaudRate setter
                ' rejects, so control lands in the Catch and the status box reports it.
                GPSPort.BaudRate = CInt(Val(settings_buffer))
                ' Only 4800 and 9600 have menu items, so any other saved rate is applied to the
                ' port without changing their check marks.
                If (GPSPort.BaudRate = 4800) Then
                    mnuBaud4800.Checked = True
                    mnuBaud9600.Checked = False
                End If
                If (GPSPort.BaudRate = 9600) Then
                    mnuBaud4800.Checked = False
                    mnuBaud9600.Checked = True
                End If
            Catch
                StatusBox.Text = ("Could not set Baud Rate")
            End Try
        Catch
            StatusBox.Text = ("Could Not Load Configuration File")
        End Try
        Try
            ' The open is attempted even when the file could not be read; failures are ignored
            ' here and GetGPS tries the open again on each reading.
            If GPSPort.IsOpen = False Then
                GPSPort.Open()
            End If
        Catch
        End Try
    End Sub                                                                                                         'Form_Load
    ''' <summary>
    ''' Reads one $GPGGA sentence and, when the fix is usable, updates GPSLatitude and GPSLongitude
    ''' in signed decimal degrees; otherwise the previous position stays and the status box explains
    ''' why.
    ''' </summary>
    Private Sub GetGPS()
        Dim GPSChars, latdeg, latmin, longdeg, longmin As String
        Dim tempint, tempint2, GPScycles As Integer
        Try
            If GPSPort.IsOpen = False Then
                GPSPort.Open()
            End If
            ' Discarding buffered input makes the read start from fresh data instead of sentences
            ' queued up since the last reading.
            GPSPort.DiscardOutBuffer()
            GPSPort.DiscardInBuffer()

            '<-----------------find $ ----------------->
            GPScycles = 0
            GPSChars = ""
            While Not (GPSChars = "$GPGGA" Or GPScycles > 3300)
                ' The inner loop also restarts when GPSChars holds a rejected header such as
                ' $GPRMC, since that is not a lone $.
                While Not (GPSChars = "$" Or GPScycles > 3300)
                    GPSChars = Chr(GPSPort.ReadChar)
                    GPScycles = GPScycles + 1
                End While

                ' After a $, five more characters complete the header tested by the outer loop,
                ' for example $GPGGA or $GPGSV.
                For tempint = 1 To 5
                    GPSChars = GPSChars & Chr(GPSPort.ReadChar)
                Next

                GPScycles = GPScycles + 1
            End While
            If GPScycles < 3301 Then
                ' The parser below needs 14 commas within these 72 characters; if fewer arrive,
                ' IndexOf returns -1, Substring throws, and the outer Catch shows the port error.
                For tempint = 1 To 66
                    GPSChars = GPSChars & Chr(GPSPort.ReadChar)
                Next
                StatusBox.Text = (GPSChars)

                '------start_parse_routine
                ' Splits off 14 comma-separated fields into GPSSentence(1) to GPSSentence(14);
                ' the first is "$GPGGA" itself.
                For tempint = 1 To 14
                    tempint2 = GPSChars.IndexOf(",")
                    GPSSentence(tempint) = GPSChars.Substring(0, tempint2)
                    GPSChars = GPSChars.Remove(0, tempint2 + 1)
                Next
            Else
                StatusBox.Text = ("exceeded 3301 attempts for $")
            End If
            If GPScycles > 3300 Then
                StatusBox.Text = ("Exceeded Timer")
            End If

            '--latitude
            If GPScycles < 3301 Then

                ' Fields 7 and 8 are the fix quality and the number of satellites used; the
                ' position is taken only when there is a fix from at least 4 satellites.
                If Val(GPSSentence(7)) > 0 AndAlso Val(GPSSentence(8)) > 3 Then
                    ' Latitude arrives as ddmm.mmmm, and the minutes start two digits left of the
                    ' point: for 4807.038 the point is at 4, so latdeg is 48 and latmin is 07.038,
                    ' giving 48 + 7.038 / 60 = 48.1173.
                    GPSChars = GPSSentence(3)
                    tempint2 = GPSChars.IndexOf(".")
                    latdeg = GPSChars.Substring(0, tempint2 - 2)
                    GPSChars = GPSChars.Remove(0, tempint2 - 2)
                    latmin = GPSChars

                    ' Longitude uses dddmm.mmmm with the same split: 01131.000 gives 011 degrees
                    ' and 31.000 minutes, which is 11.5167.
                    GPSChars = GPSSentence(5)
                    tempint2 = GPSChars.IndexOf(".")
                    longdeg = GPSChars.Substring(0, tempint2 - 2)
                    GPSChars = GPSChars.Remove(0, tempint2 - 2)
                    longmin = GPSChars

                    GPSLongitude = Val(longdeg) + Val(longmin) / 60
                    ' Field 6 holds E or W and field 4 holds N or S; west and south become
                    ' negative so GetDistance can subtract coordinates directly.
                    If GPSSentence(6) = "W" Then
                        GPSLongitude = -1 * GPSLongitude
                    End If
                    GPSLatitude = Val(latdeg) + Val(latmin) / 60
                    If GPSSentence(4) = "S" Then
                        GPSLatitude = -1 * GPSLatitude
                    End If
                End If
            End If
            ' These checks run after the sentence is read, so their message replaces the
            ' sentence shown above; a failed read shows the error text below instead.
            If Val(GPSSentence(7)) > 0 AndAlso Val(GPSSentence(8)) < 4 Then
                StatusBox.Text = "Less than 4 satellites used for Global Fix. Poor Quality GPS Data"
            End If
            If Val(GPSSentence(7)) = 0 Then
                StatusBox.Text = "GPS Quality is invalid"
            End If
        Catch
            StatusBox.Text = "ERROR, GPS may not be connected or wrong PORT selected!"
        End Try
    End Sub
    ''' <summary>
    ''' Does the same sentence search, split and coordinate conversion as GetGPS, but with no
    ''' fix-quality gate on the position, no status box output, and message boxes for the timeout
    ''' and quality warnings.
    ''' </summary>
    Private Sub GetSpeedGPS()
        Dim GPSChars, latdeg, latmin, longdeg, longmin As String
        Dim tempint, tempint2, GPScycles As Integer
        Try
            If GPSPort.IsOpen = False Then
                GPSPort.Open()
            End If
            GPSPort.DiscardOutBuffer()
            GPSPort.DiscardInBuffer()

            '<-----------------find $ ----------------->
            GPScycles = 0
            GPSChars = ""
            While Not (GPSChars = "$GPGGA" Or GPScycles > 3300)
                While Not (GPSChars = "$" Or GPScycles > 3300)
                    GPSChars = Chr(GPSPort.ReadChar)
                    GPScycles = GPScycles + 1
                End While

                For tempint = 1 To 5
                    GPSChars = GPSChars & Chr(GPSPort.ReadChar)
                Next

                GPScycles = GPScycles + 1
            End While
            If GPScycles < 3301 Then
                For tempint = 1 To 66
                    GPSChars = GPSChars & Chr(GPSPort.ReadChar)
                Next
                '------start_parse_routine
                For tempint = 1 To 14
                    tempint2 = GPSChars.IndexOf(",")
                    GPSSentence(tempint) = GPSChars.Substring(0, tempint2)
                    GPSChars = GPSChars.Remove(0, tempint2 + 1)
                Next
            End If
            ' The parse is skipped on a timeout, so GPSSentence still holds the previous
            ' sentence's fields and the coordinates below are recomputed from them.
            If GPScycles > 3300 Then
                MsgBox("Exceeded Timer")
            End If

            '--latitude
            GPSChars = GPSSentence(3)
            tempint2 = GPSChars.IndexOf(".")
            latdeg = GPSChars.Substring(0, tempint2 - 2)
            GPSChars = GPSChars.Remove(0, tempint2 - 2)
            latmin = GPSChars

            GPSChars = GPSSentence(5)
            tempint2 = GPSChars.IndexOf(".")
            longdeg = GPSChars.Substring(0, tempint2 - 2)
            GPSChars = GPSChars.Remove(0, tempint2 - 2)
            longmin = GPSChars

            GPSLongitude = Val(longdeg) + Val(longmin) / 60
            If GPSSentence(6) = "W" Then
                GPSLongitude = -1 * GPSLongitude
            End If
            GPSLatitude = Val(latdeg) + Val(latmin) / 60
            If GPSSentence(4) = "S" Then
                GPSLatitude = -1 * GPSLatitude
            End If
        Catch
            MsgBox("ERROR, GPS may not be connected or wrong PORT selected!")
        End Try
        ' These checks sit outside the Try, so they also run after a port error, reading whatever
        ' fields the last successful parse left.
        If CDbl(GPSSentence(7)) > 0 AndAlso CDbl(GPSSentence(8)) < 4 Then
            MsgBox("Less than 4 satellites used for Global Fix. Poor Quality GPS Data")
        End If
        If CDbl(GPSSentence(7)) = 0 Then
            MsgBox("GPS Quality is invalid")
        End If
    End Sub
    ''' <summary>
    ''' Same read and conversion as GetSpeedGPS, updating the shared position fields and showing the
    ''' same message boxes.
    ''' </summary>
    Private Sub GetHeadingGPS()
        Dim GPSChars, latdeg, latmin, longdeg, longmin As String
        Dim tempint, tempint2, GPScycles As Integer
        Try
            If GPSPort.IsOpen = False Then
                GPSPort.Open()
            End If
            GPSPort.DiscardOutBuffer()
            GPSPort.DiscardInBuffer()

            '<-----------------find $ ----------------->
            GPScycles = 0
            GPSChars = ""
            While Not (GPSChars = "$GPGGA" Or GPScycles > 3300)
                While Not (GPSChars = "$" Or GPScycles > 3300)
                    GPSChars = Chr(GPSPort.ReadChar)
                    GPScycles = GPScycles + 1
                End While

                For tempint = 1 To 5
                    GPSChars = GPSChars & Chr(GPSPort.ReadChar)
                Next

                GPScycles = GPScycles + 1
            End While
            If GPScycles < 3301 Then
                For tempint = 1 To 66
                    GPSChars = GPSChars & Chr(GPSPort.ReadChar)
                Next
                '------start_parse_routine
                For tempint = 1 To 14
                    tempint2 = GPSChars.IndexOf(",")
                    GPSSentence(tempint) = GPSChars.Substring(0, tempint2)
                    GPSChars = GPSChars.Remove(0, tempint2 + 1)
                Next
            End If
            If GPScycles > 3300 Then
                MsgBox("Exceeded Timer")
            End If

            '--latitude
            GPSChars = GPSSentence(3)
            tempint2 = GPSChars.IndexOf(".")
            latdeg = GPSChars.Substring(0, tempint2 - 2)
            GPSChars = GPSChars.Remove(0, tempint2 - 2)
            latmin = GPSChars

            GPSChars = GPSSentence(5)
            tempint2 = GPSChars.IndexOf(".")
            longdeg = GPSChars.Substring(0, tempint2 - 2)
            GPSChars = GPSChars.Remove(0, tempint2 - 2)
            longmin = GPSChars

            GPSLongitude = Val(longdeg) + Val(longmin) / 60
            If GPSSentence(6) = "W" Then
                GPSLongitude = -1 * GPSLongitude
            End If
            GPSLatitude = Val(latdeg) + Val(latmin) / 60
            If GPSSentence(4) = "S" Then
                GPSLatitude = -1 * GPSLatitude
            End If
        Catch
            MsgBox("ERROR, GPS may not be connected or wrong PORT selected!")
        End Try
        If CDbl(GPSSentence(7)) > 0 AndAlso CDbl(GPSSentence(8)) < 4 Then
            MsgBox("Less than 4 satellites used for Global Fix. Poor Quality GPS Data")
        End If
        If CDbl(GPSSentence(7)) = 0 Then
            MsgBox("GPS Quality is invalid")
        End If
    End Sub
    ''' <summary>
    ''' Adds the great-circle distance between the previous and current fixes to distance_Traveled
    ''' using the haversine formula, and leaves the step length in results.
    ''' </summary>
    Private Sub GetDistance()
        Try
            Dim Difflat, difflong As Double
            ' 0.017453293 converts degrees to radians (pi / 180).
            difflong = GPSLongitudeLast * 0.017453293 - GPSLongitude * 0.017453293
            Difflat = GPSLatitudeLast * 0.017453293 - GPSLatitude * 0.017453293

            ' Haversine term a = sin²(dlat/2) + cos(lat1)·cos(lat2)·sin²(dlon/2); moving 0.001
            ' degree north gives dlat = 0.00001745 rad and a of about 7.6e-11.
            results = (Math.Sin(Difflat / 2) ^ 2) + Math.Cos(GPSLatitude * 0.017453293) * Math.Cos(GPSLatitudeLast * 0.017453293) * (Math.Sin(difflong / 2) ^ 2)
            If results < 0 Then
                results = -1 * results
            End If
            ' Central angle c = 2·asin(sqrt a); Math.Min keeps the Asin argument at most 1. The
            ' example above gives c of about 0.00001745 rad.
            results = 2 * Math.Asin(Math.Min(1, Math.Sqrt(results)))

            ' Multiplying by an Earth radius of 3956 miles gives the arc length: the example step
            ' is about 0.069 miles, or 0.111 km after the metric factor.
            results = 3956 * results 'in miles
            If metric = True Then
                results = results * 1.609344
            End If

            ' Each call adds its step, so Gps_Proc makes exactly one call per reading to avoid
            ' counting a step twice.
            distance_Traveled = distance_Traveled + results

            Distance.Text = Math.Round(distance_Traveled, 3)

        Catch
            StatusBox.Text = "Error 001 calculating distance from hole"
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every timer interval; 100 ticks make one displayed second, and every fifth second
    ''' drives either a GPS reading or, with GPS off, a time-based calorie estimate.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim fix_attempts As Integer
        fix_attempts = 0

        ' Only on a tick with the clock at all zeros, the first of a session, and with GPS
        ' enabled: readings repeat until field 8 reports more than 3 satellites or 31 attempts are
        ' made, so the session starts from a good fix.
        If hundsec = 0 AndAlso sec = 0 AndAlso min = 0 AndAlso hour = 0 Then
            If GPSmnu.Enabled = True Then
                While Not (fix_attempts > 30 Or Val(GPSSentence(8)) > 3)
                    fix_attempts = fix_attempts + 1
                    Gps_Proc()
                End While
            End If
        End If
        hundsec = hundsec + 1

        ' A full second has passed on the display clock.
        If hundsec = 100 Then
            gpstimer = gpstimer + 1
            If gpstimer = 5 Then
                StatusBox.Text = ""
                gpstimer = 0
                If GPSmnu.Enabled = True Then
                    Dim Stimer, Etimer As Double
                    Dim read_seconds As Integer
                    ' DateAndTime.Timer is seconds since midnight, so the difference is how
                    ' long the blocking serial read took. CInt rounds: a 2.6 second read makes
                    ' this step add 3 to sec, and under half a second adds nothing.
                    Stimer = DateAndTime.Timer
                    Gps_Proc()
                    Etimer = DateAndTime.Timer
                    read_seconds = CInt(Etimer - Stimer)
                    If read_seconds = 0 Then

                    Else
                        sec = CInt(sec + Etimer - Stimer) 'adjust for time spent doing actual calculations and taking measurements
                    End If
                    Try
                        ' With a desired pace entered, beeps whenever the average in ave_mph
                        ' differs from it after both are rounded to one decimal, faster or slower:
                        ' a target of 5.5 stays silent at 5.46 but beeps at 5.3.
                        If Val(DPaceBox.Text) > 0 Then
                            If Math.Round(Val(DPaceBox.Text), 1) = Math.Round(Val(ave_mph.Text), 1) Then

                            Else
                                Beep()
                            End If
                        End If
                    Catch
                    End Try
                Else
                    ' With GPS off, the calorie display is refreshed from elapsed time every fifth
                    ' second.
                    NoGPS()
                End If
            End If
            ' hundsec is reset and the second counted on every hundredth tick, whether or not a
            ' reading was taken.
            hundsec = 0
            sec = sec + 1
        End If
        ' Subtracting 60 rather than zeroing keeps the extra seconds added by the read-time
        ' adjustment: 62 becomes 2 and the minute advances.
        If sec > 59 Then
            sec = sec - 60
            min = min + 1
        End If

        If min = 60 Then
            min = 0
            hour = hour + 1
        End If

        ' The labels are written last, so the values NoGPS reads from Label3 to Label5 are those
        ' shown at the end of the previous tick.
        Label2.Text = hundsec
        Label4.Text = sec
        Label3.Text = min
        Label5.Text = hour
    End Sub
    ''' <summary>
    ''' One reading cycle: remember the old fix, read a new one, measure the step, then refresh
    ''' speeds and calories. The order matters because GetDistance compares the two positions and
    ''' Current_Speed uses the step it stored in results.
    ''' </summary>
    Private Sub Gps_Proc()
        GPSLongitudeLast = GPSLongitude
        GPSLatitudeLast = GPSLatitude
        GetGPS()
        ' A stored coordinate of exactly 0 counts as no previous fix, so the first reading is
        ' copied over and produces a zero-length step rather than a jump from 0,0.
        If GPSLongitudeLast = 0 Then

            GPSLongitudeLast = GPSLongitude
        End If
        If GPSLatitudeLast = 0 Then
            GPSLatitudeLast = GPSLatitude
        End If
        GetDistance()
        ' Speeds and calories are not updated until some distance has built up; until then pace
        ' stays 0.
        If distance_Traveled > 0 Then
            Try
                Current_Speed()
            Catch
                StatusBox.Text = "Cannot computer current speed."
            End Try
            Try
                Average_Speed()
            Catch
                StatusBox.Text = "Cannot computer average pace."
            End Try
            ' DoCals needs the pace from Average_Speed, so it runs after it; if Average_Speed
            ' failed, the previous pace is used.
            DoCals()
        End If
    End Sub
    ''' <summary>
    ''' Starts or pauses the session; the clock counters are not reset, so resuming continues the
    ''' same totals.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Enabled = Not Timer1.Enabled

    End Sub
    ''' <summary>
    ''' Re-reads the weight on every edit; in metric mode the value, rounded to a whole number by
    ''' CInt, is taken as kilograms and stored in pounds, so 80.4 becomes 80 and then 176.37.
    ''' </summary>
    Private Sub WeightBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WeightBox.TextChanged
        Try
            weight = Val(WeightBox.Text)
            If metric = True Then
                Convert_Metric_Weight(CInt(weight))
            End If
        Catch
            MsgBox("Error! Weight value did not compute! Try entering weight in a simpler format. Example: 145.35")
        End Try
    End Sub
    ''' <summary>
    ''' CDbl rejects empty text, so clearing the box while editing brings up the error message;
    ''' Timer1_Tick compares against the box's own text.
    ''' </summary>
    Private Sub DPaceBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DPaceBox.TextChanged
        Try
            Desired_pace = CDbl(DPaceBox.Text)
        Catch
            MsgBox("Error! Pace value did not compute! Try entering pace in a simpler format. Example: 5.5")
        End Try
    End Sub
    ''' <summary>
    ''' Converts whole kilograms to pounds at 2.20462262184878 lb per kg, writing the result into
    ''' the shared weight field rather than returning it.
    ''' </summary>
    Private Sub Convert_Metric_Weight(ByVal metric_weight As Integer)
        Try
            weight = metric_weight * 2.20462262184878
        Catch
            MsgBox("Error! conversion did not work! enter a simpler number like 80.4")
        End Try
    End Sub
    ''' <summary>
    ''' Toggles metric units: flips the check, rescales the accumulated distance, reloads the weight
    ''' (converting kilograms to pounds when metric), and relabels the units. The imperial labels
    ''' are set first and then overwritten only when metric is on.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        MenuItem3.Checked = Not MenuItem3.Checked
        metric = MenuItem3.Checked

        weight = Val(WeightBox.Text)

        Label20.Text = "lbs"
        Label21.Text = "mph"
        Label14.Text = "mph"
        Label13.Text = "mph"
        Label12.Text = "Miles"

        Try
            If metric = False Then
                ' Switching back divides by the km-per-mile factor, so 5 km becomes about 3.107
                ' miles; switching on multiplies, so 3 miles becomes 4.828 km.
                distance_Traveled = distance_Traveled / 1.609344
            Else
                distance_Traveled = distance_Traveled * 1.609344
            End If
        Catch
            StatusBox.Text = "Division by zero"
        End Try

        Try
            If metric = True Then
                Convert_Metric_Weight(CInt(weight))
                Label20.Text = "kg"
                Label21.Text = "kph"
                Label14.Text = "kph"
                Label13.Text = "kph"
                Label12.Text = "KM"
            End If
        Catch
            MsgBox("Error! Weight value did not compute! Try entering weight in a simpler format. Example: 80.35")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the stored weight, which in metric mode is already in pounds, and the metric flag,
    ''' each in its own message box.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        MsgBox(weight)
        MsgBox(metric)
    End Sub
    ''' <summary>
    ''' Estimates calories without GPS as weight times the activity constant from SetEnergy times
    ''' elapsed hours read back from the clock labels: walking for 30 minutes at 150 gives 150 ×
    ''' 1.592307 × 0.5 = 119.4, shown as 119.
    ''' </summary>
    Private Sub NoGPS()
        StatusBox.Text = "processing nogps"
        SetEnergy()
        CalBurned.Text = Decimal.Round(CDec(weight * energy * (Val(Label5.Text) + (Val(Label3.Text) + Val(Label4.Text) / 60) / 60)), 0)
    End Sub
    ''' <summary>
    ''' Calories from the average pace, the weight in pounds and the elapsed hours.
    ''' </summary>
    Private Sub DoCals()
        Dim momentum As Double
        Dim momentum_energy_adjust As Double
        Dim totaltimeinhrs As Double
        ' Elapsed time as a fraction of an hour; 0 h 30 min 0 s gives 0.5.
        totaltimeinhrs = hour + (min / 60) + (sec / 60 / 60)
        ' Walking or running below a pace of 5 scales the constant down by 7% per unit of pace
        ' above 1: pace 3.0 gives factor 1 - 0.14 = 0.86 and energy 0.5264, so 150 lb for 1 hour
        ' is 0.5264 × 3 × 150 = 236.9, shown as 237.
        If pace < 5 And Bicyclingmnu.Checked = False Then
            momentum = Math.Round(pace - 1, 1)
            If momentum < 0 Then
                momentum = 0
            End If
            momentum_energy_adjust = momentum * 0.07
            momentum_energy_adjust = 1 - momentum_energy_adjust
            energy = 0.612076 * momentum_energy_adjust
            calories_burned = (energy) * pace * weight * totaltimeinhrs
        End If
        ' This overlaps the test above for paces between 4 and 5 and runs after it, so any pace
        ' above 4 ends with the fixed constant; only paces of 4 or less keep the scaled value.
        If pace > 4 And Bicyclingmnu.Checked = False Then
            energy = 0.726154
            calories_burned = (energy) * pace * weight * totaltimeinhrs
        End If
        ' Bicycling uses its own constant with a 1.12% reduction per unit of pace above 1: pace 12
        ' gives factor 0.8768 and energy 0.15295, so 150 lb for 1 hour comes to 275.
        If Bicyclingmnu.Checked = True Then
            momentum = Math.Round((pace - 1), 4)
            If momentum < 0 Then
                momentum = 0
            End If
            momentum_energy_adjust = momentum * 0.0112
            momentum_energy_adjust = 1 - momentum_energy_adjust
            energy = 0.174445 * momentum_energy_adjust
            calories_burned = (energy) * pace * weight * totaltimeinhrs
        End If
        CalBurned.Text = Math.Round(calories_burned, 0)
    End Sub
    ''' <summary>
    ''' Toggles GPS mode: Timer1_Tick reads GPSmnu.Enabled to choose between GPS readings and the
    ''' NoGPS estimate, and this item's check mark shows the state.
    ''' </summary>
    Private Sub GPSTogglemnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPSTogglemnu.Click
        GPSmnu.Enabled = Not GPSmnu.Enabled
        GPSTogglemnu.Checked = Not GPSTogglemnu.Checked

    End Sub
    ''' <summary>
    ''' The three activity items act as a radio group; SetEnergy and DoCals read their check marks.
    ''' </summary>
    Private Sub Walkingmnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Walkingmnu.Click
        Walkingmnu.Checked = True
        Runningmnu.Checked = False
        Bicyclingmnu.Checked = False
    End Sub
    Private Sub Runningmnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Runningmnu.Click
        Walkingmnu.Checked = False
        Runningmnu.Checked = True
        Bicyclingmnu.Checked = False
    End Sub
    Private Sub Bicyclingmnu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bicyclingmnu.Click
        Walkingmnu.Checked = False
        Runningmnu.Checked = False
        Bicyclingmnu.Checked = True
    End Sub
    ''' <summary>
    ''' Picks the NoGPS calorie constant from the checked activity; if none is checked, energy keeps
    ''' its last value, which DoCals may have set.
    ''' </summary>
    Private Sub SetEnergy()
        If Walkingmnu.Checked = True Then
            energy = 1.5923070000000001
        End If
        If Runningmnu.Checked = True Then
            energy = 5.0830779999999995
        End If
        If Bicyclingmnu.Checked = True Then
            energy = 3.6307679999999998
        End If
    End Sub
    ''' <summary>
    ''' Turns the last step into an hourly rate: timed readings are 5 counted seconds apart, and
    ''' 3600 / 5 = 720 = 12 × 60. A 0.007 mile step gives 5.04, shown as 5.0, and the unit follows
    ''' metric as results does.
    ''' </summary>
    Private Sub Current_Speed()
        cur_speed = Math.Round(results * 12 * 60, 1)
        Speed.Text = (cur_speed)
    End Sub
    ''' <summary>
    ''' Total distance over elapsed hours, rounded to one decimal: 1.5 miles in 20 minutes gives
    ''' 4.5. The result also feeds DoCals through pace.
    ''' </summary>
    Private Sub Average_Speed()
        Dim totaltimeinhrs As Double
        totaltimeinhrs = hour + (min / 60) + (sec / 60 / 60)
        pace = Math.Round(distance_Traveled / (totaltimeinhrs), 1)
        ave_mph.Text = pace
    End Sub
    ''' <summary>
    ''' About box with the program name and contact details.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        MsgBox("GPSPedRunner V1.0" & Chr(13) & Chr(13) & "email:support@pedometer-tools.example" & Chr(13) & Chr(13) & _
        "HTTP://www.pedometer-tools.example/site/software.htm")
    End Sub
    ''' <summary>
    ''' Exit item: closes the serial port before closing the form; a failing close is ignored so the
    ''' form still closes.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Try
            If GPSPort.IsOpen = True Then
                GPSPort.Close()
            End If
        Catch
        End Try
        Me.Close()
    End Sub

    '************************************************
    '''''<---------------- Cofig BaudRate and PORT--------------------->
    Private Sub mnuBaud4800_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBaud4800.Click
        ' The port is closed before its settings change and reopened afterwards; write_settings
        ' then saves the choice even if reopening failed, so the next start uses it.
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnuBaud9600.Checked = False
            mnuBaud4800.Checked = True
            GPSPort.BaudRate = 4800
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same as the 4800 item but for 9600; the two items are kept mutually exclusive.
    ''' </summary>
    Private Sub mnuBaud9600_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBaud9600.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnuBaud9600.Checked = True
            mnuBaud4800.Checked = False
            GPSPort.BaudRate = 9600
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Port items mnubaud0 to mnubaud9 select COM0 to COM9: each clears every item's check mark,
    ''' checks its own, sets the port name and reopens. SerialPort does not accept a new PortName
    ''' while open, hence the close first.
    ''' </summary>
    Private Sub mnubaud1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud1.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud1.Checked = True
            GPSPort.PortName = "COM1"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM2.
    ''' </summary>
    Private Sub mnubaud2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud2.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud2.Checked = True
            GPSPort.PortName = "COM2"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Saves the port and baud rate as PORT,BAUD,EOF, for example COM3,4800,EOF, the layout
    ''' Form1_Load splits at the first comma.
    ''' </summary>
    Private Sub write_settings()
        Dim myfile As String
        myfile = "\Program Files\GPSCFG\gpspedorunner.cfg"
        Try
            Try
                ' FileMode.Create makes the file or truncates an existing one to empty, and the
                ' exists check then confirms it was created before writing.
                Dim fs As FileStream = New FileStream(myfile, FileMode.Create)
                fs.Close()
                If (File.Exists(myfile)) Then
                    ' A StreamWriter opened on a path overwrites the file, so only the latest
                    ' settings are kept.
                    Dim sw As StreamWriter = New StreamWriter(myfile)
                    'Write the settings to send to the file
                    sw.Write(GPSPort.PortName + ",")
                    sw.Write(GPSPort.BaudRate & ",")
                    sw.Write("EOF")
                    sw.Close()
                Else
                    MsgBox("ERROR, Check to see if you have enough disk space and try again.")
                End If

            Catch
                MsgBox("Error, Error Saving!")
            End Try
        Catch e As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM3.
    ''' </summary>
    Private Sub mnubaud3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud3.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud3.Checked = True
            GPSPort.PortName = "COM3"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM4.
    ''' </summary>
    Private Sub mnubaud4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud4.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud4.Checked = True
            GPSPort.PortName = "COM4"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM5.
    ''' </summary>
    Private Sub mnubaud5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud5.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud5.Checked = True
            GPSPort.PortName = "COM5"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM6.
    ''' </summary>
    Private Sub mnubaud6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud6.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud6.Checked = True
            GPSPort.PortName = "COM6"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM7.
    ''' </summary>
    Private Sub mnubaud7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud7.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud7.Checked = True
            GPSPort.PortName = "COM7"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM8.
    ''' </summary>
    Private Sub mnubaud8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud8.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud8.Checked = True
            GPSPort.PortName = "COM8"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' Same pattern as mnubaud1, for COM9.
    ''' </summary>
    Private Sub mnubaud9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud9.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud9.Checked = True
            GPSPort.PortName = "COM9"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
    ''' <summary>
    ''' COM0 item; Form1_Load has no check-mark block for COM0, so after a restart a saved COM0 is
    ''' applied to the port without any menu item being checked.
    ''' </summary>
    Private Sub mnubaud0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubaud0.Click
        If GPSPort.IsOpen = True Then
            GPSPort.Close()
        End If
        Try
            mnubaud0.Checked = False
            mnubaud1.Checked = False
            mnubaud2.Checked = False
            mnubaud3.Checked = False
            mnubaud4.Checked = False
            mnubaud5.Checked = False
            mnubaud6.Checked = False
            mnubaud7.Checked = False
            mnubaud8.Checked = False
            mnubaud9.Checked = False
            mnubaud0.Checked = True
            GPSPort.PortName = "COM0"
            GPSPort.Open()
        Catch
            MsgBox("Error Opening Port")
        End Try
        write_settings()
    End Sub
End Class
