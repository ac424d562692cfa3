<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents GPSPort As System.IO.Ports.SerialPort
    Friend WithEvents GPSmnu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBaud4800 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBaud9600 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Walkingmnu As System.Windows.Forms.MenuItem
    Friend WithEvents Runningmnu As System.Windows.Forms.MenuItem
    Friend WithEvents Bicyclingmnu As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBox As System.Windows.Forms.Label
    Friend WithEvents GPSTogglemnu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents DPaceBox As System.Windows.Forms.TextBox
    Friend WithEvents WeightBox As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CalBurned As System.Windows.Forms.Label
    Friend WithEvents ave_mph As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Distance As System.Windows.Forms.Label
    Friend WithEvents Speed As System.Windows.Forms.Label
    Friend WithEvents SpeedLabel As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents DistanceLabel As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnubaud0 As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.Walkingmnu = New System.Windows.Forms.MenuItem()
        Me.Runningmnu = New System.Windows.Forms.MenuItem()
        Me.Bicyclingmnu = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.GPSTogglemnu = New System.Windows.Forms.MenuItem()
        Me.GPSmnu = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuBaud4800 = New System.Windows.Forms.MenuItem()
        Me.mnuBaud9600 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.mnubaud1 = New System.Windows.Forms.MenuItem()
        Me.mnubaud2 = New System.Windows.Forms.MenuItem()
        Me.mnubaud3 = New System.Windows.Forms.MenuItem()
        Me.mnubaud4 = New System.Windows.Forms.MenuItem()
        Me.mnubaud5 = New System.Windows.Forms.MenuItem()
        Me.mnubaud6 = New System.Windows.Forms.MenuItem()
        Me.mnubaud7 = New System.Windows.Forms.MenuItem()
        Me.mnubaud8 = New System.Windows.Forms.MenuItem()
        Me.mnubaud9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GPSPort = New System.IO.Ports.SerialPort(Me.components)
        Me.StatusBox = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DPaceBox = New System.Windows.Forms.TextBox()
        Me.WeightBox = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CalBurned = New System.Windows.Forms.Label()
        Me.ave_mph = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Distance = New System.Windows.Forms.Label()
        Me.Speed = New System.Windows.Forms.Label()
        Me.SpeedLabel = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.DistanceLabel = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.mnubaud0 = New System.Windows.Forms.MenuItem()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem8)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem5)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.Text = "File"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "Exit"
        '
        'MenuItem8
        '
        Me.MenuItem8.MenuItems.Add(Me.Walkingmnu)
        Me.MenuItem8.MenuItems.Add(Me.Runningmnu)
        Me.MenuItem8.MenuItems.Add(Me.Bicyclingmnu)
        Me.MenuItem8.Text = "Activity"
        '
        'Walkingmnu
        '
        Me.Walkingmnu.Checked = True
        Me.Walkingmnu.Text = "Walking"
        '
        'Runningmnu
        '
        Me.Runningmnu.Text = "Running"
        '
        'Bicyclingmnu
        '
        Me.Bicyclingmnu.Text = "Bicycling"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.GPSTogglemnu)
        Me.MenuItem2.MenuItems.Add(Me.GPSmnu)
        Me.MenuItem2.Text = "Setup"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Metric"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "show"
        '
        'GPSTogglemnu
        '
        Me.GPSTogglemnu.Text = "GPS Toggle"
        '
        'GPSmnu
        '
        Me.GPSmnu.Enabled = False
        Me.GPSmnu.MenuItems.Add(Me.MenuItem6)
        Me.GPSmnu.MenuItems.Add(Me.MenuItem7)
        Me.GPSmnu.Text = "GPS"
        '
        'MenuItem6
        '
        Me.MenuItem6.MenuItems.Add(Me.mnuBaud4800)
        Me.MenuItem6.MenuItems.Add(Me.mnuBaud9600)
        Me.MenuItem6.Text = "Baud"
        '
        'mnuBaud4800
        '
        Me.mnuBaud4800.Text = "4800"
        '
        'mnuBaud9600
        '
        Me.mnuBaud9600.Text = "9600"
        '
        'MenuItem7
        '
        Me.MenuItem7.MenuItems.Add(Me.mnubaud0)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud1)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud2)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud3)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud4)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud5)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud6)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud7)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud8)
        Me.MenuItem7.MenuItems.Add(Me.mnubaud9)
        Me.MenuItem7.Text = "Port"
        '
        'mnubaud1
        '
        Me.mnubaud1.Text = "Com1"
        '
        'mnubaud2
        '
        Me.mnubaud2.Text = "Com2"
        '
        'mnubaud3
        '
        Me.mnubaud3.Text = "Com3"
        '
        'mnubaud4
        '
        Me.mnubaud4.Text = "Com4"
        '
        'mnubaud5
        '
        Me.mnubaud5.Text = "Com5"
        '
        'mnubaud6
        '
        Me.mnubaud6.Text = "Com6"
        '
        'mnubaud7
        '
        Me.mnubaud7.Text = "Com7"
        '
        'mnubaud8
        '
        Me.mnubaud8.Text = "Com8"
        '
        'mnubaud9
        '
        Me.mnubaud9.Text = "Com9"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "About"
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Black
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(56, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(131, 42)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Start/Stop Timer"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(114, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 40)
        Me.Label1.Text = ":"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(65, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 40)
        Me.Label3.Text = "00"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(187, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 40)
        Me.Label2.Text = "00"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(133, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 40)
        Me.Label4.Text = "00"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.Location = New System.Drawing.Point(0, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 40)
        Me.Label5.Text = "00"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.Location = New System.Drawing.Point(47, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 40)
        Me.Label6.Text = ":"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.Location = New System.Drawing.Point(176, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 40)
        Me.Label7.Text = ":"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label8.Location = New System.Drawing.Point(3, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 20)
        Me.Label8.Text = "Hour"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(73, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 20)
        Me.Label9.Text = "Min"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label10.Location = New System.Drawing.Point(141, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 20)
        Me.Label10.Text = "Sec"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label11.Location = New System.Drawing.Point(197, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 29)
        Me.Label11.Text = "1/100 sec"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GPSPort
        '
        Me.GPSPort.BaudRate = 4800
        Me.GPSPort.PortName = "COM4"
        Me.GPSPort.ReadTimeout = 2000
        '
        'StatusBox
        '
        Me.StatusBox.Location = New System.Drawing.Point(5, 1)
        Me.StatusBox.Name = "StatusBox"
        Me.StatusBox.Size = New System.Drawing.Size(226, 16)
        Me.StatusBox.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.DPaceBox)
        Me.TabPage3.Controls.Add(Me.WeightBox)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Location = New System.Drawing.Point(0, 0)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(232, 109)
        Me.TabPage3.Text = "Weight/Set Pace"
        '
        'DPaceBox
        '
        Me.DPaceBox.Location = New System.Drawing.Point(141, 42)
        Me.DPaceBox.Name = "DPaceBox"
        Me.DPaceBox.Size = New System.Drawing.Size(84, 21)
        Me.DPaceBox.TabIndex = 13
        Me.DPaceBox.Text = "00"
        '
        'WeightBox
        '
        Me.WeightBox.Location = New System.Drawing.Point(24, 42)
        Me.WeightBox.Name = "WeightBox"
        Me.WeightBox.Size = New System.Drawing.Size(84, 21)
        Me.WeightBox.TabIndex = 12
        Me.WeightBox.Text = "00"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(37, 89)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 19)
        Me.Label20.Tag = ""
        Me.Label20.Text = "lbs"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(159, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 20)
        Me.Label21.Text = "mph"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 4)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 20)
        Me.Label24.Text = "Weight"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(132, 4)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 20)
        Me.Label25.Text = "Desired Pace"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.CalBurned)
        Me.TabPage2.Controls.Add(Me.ave_mph)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(232, 109)
        Me.TabPage2.Text = "Pace/Cal."
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(37, 89)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 19)
        Me.Label14.Text = "mph"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(159, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 20)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CalBurned
        '
        Me.CalBurned.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.CalBurned.Location = New System.Drawing.Point(132, 37)
        Me.CalBurned.Name = "CalBurned"
        Me.CalBurned.Size = New System.Drawing.Size(100, 43)
        Me.CalBurned.Text = "00"
        Me.CalBurned.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ave_mph
        '
        Me.ave_mph.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.ave_mph.Location = New System.Drawing.Point(8, 37)
        Me.ave_mph.Name = "ave_mph"
        Me.ave_mph.Size = New System.Drawing.Size(100, 43)
        Me.ave_mph.Text = "00"
        Me.ave_mph.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 4)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 20)
        Me.Label18.Text = "Average Pace"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(132, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 20)
        Me.Label19.Text = "Calories Burned"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Distance)
        Me.TabPage1.Controls.Add(Me.Speed)
        Me.TabPage1.Controls.Add(Me.SpeedLabel)
        Me.TabPage1.Controls.Add(Me.Splitter1)
        Me.TabPage1.Controls.Add(Me.DistanceLabel)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(240, 112)
        Me.TabPage1.Text = "Speed/Dist."
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(38, 89)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 19)
        Me.Label13.Text = "mph"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(160, 88)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 20)
        Me.Label12.Text = "Miles"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Distance
        '
        Me.Distance.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.Distance.Location = New System.Drawing.Point(133, 37)
        Me.Distance.Name = "Distance"
        Me.Distance.Size = New System.Drawing.Size(100, 43)
        Me.Distance.Text = "00.00"
        Me.Distance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Speed
        '
        Me.Speed.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.Speed.Location = New System.Drawing.Point(9, 37)
        Me.Speed.Name = "Speed"
        Me.Speed.Size = New System.Drawing.Size(100, 43)
        Me.Speed.Text = "00"
        Me.Speed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SpeedLabel
        '
        Me.SpeedLabel.Location = New System.Drawing.Point(9, 4)
        Me.SpeedLabel.Name = "SpeedLabel"
        Me.SpeedLabel.Size = New System.Drawing.Size(100, 20)
        Me.SpeedLabel.Text = "Speed"
        Me.SpeedLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 112)
        '
        'DistanceLabel
        '
        Me.DistanceLabel.Location = New System.Drawing.Point(133, 4)
        Me.DistanceLabel.Name = "DistanceLabel"
        Me.DistanceLabel.Size = New System.Drawing.Size(100, 20)
        Me.DistanceLabel.Text = "Distance"
        Me.DistanceLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabControl1.Location = New System.Drawing.Point(0, 133)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 135)
        Me.TabControl1.TabIndex = 11
        '
        'mnubaud0
        '
        Me.mnubaud0.Text = "Com0"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.StatusBox)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Menu = Me.mainMenu1
        Me.Name = "Form1"
        Me.Text = "GPSPedoRunner V1.03.B"
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
