Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One start of the program: Form1.Main on a thread of its own, in a folder of its own with
''' the settings file as the test sets it. A timer answers each message box and records its
''' text; once the form is shown, the test's steps run on the form's thread, then the form is
''' closed.
''' </summary>
Public Class Session
    Public Const SettingsFile As String = "/Program Files/GPSCFG/gpspedorunner.cfg"
    Public ReadOnly Boxes As New List(Of String)
    Public Form As Form1
    Private ReadOnly folder As String
    Private receiver As Process
    Private track As String

    Public Sub New(Optional settingsLine As String = Nothing)
        folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile))
        If settingsLine Is Nothing Then
            File.Delete(SettingsFile)
        Else
            File.WriteAllText(SettingsFile, settingsLine)
        End If
        Environment.CurrentDirectory = folder
    End Sub

    ''' <summary>Starts stubs/gps-receiver on the port name in this session's folder.</summary>
    Public Sub StartReceiver(port As String, ParamArray lines() As String)
        track = Path.Combine(folder, port & ".nmea")
        File.WriteAllLines(track, lines)
        Dim stub = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/gps-receiver")
        receiver = Process.Start(New ProcessStartInfo(stub, port & " " & track) With {.UseShellExecute = False})
        While Not File.Exists(Path.Combine(folder, port))
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Appends a line to the receiver's track; it is the next one sent.</summary>
    Public Sub Send(line As String)
        File.AppendAllText(track, line & vbLf)
        Thread.Sleep(300)
    End Sub

    Public Sub StopReceiver()
        If receiver IsNot Nothing AndAlso Not receiver.HasExited Then receiver.Kill()
    End Sub

    ''' <summary>A private field of the form.</summary>
    Default Public Property Item(name As String) As Object
        Get
            Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
        End Get
        Set(value As Object)
            GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Form, value)
        End Set
    End Property

    ''' <summary>Calls a private step of the form; an event handler gets no sender.</summary>
    Public Sub [Call](name As String)
        Dim method = GetType(Form1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        method.Invoke(Form, If(method.GetParameters().Length = 0, Nothing, New Object() {Nothing, EventArgs.Empty}))
    End Sub

    ''' <summary>Runs the form's message loop for a while.</summary>
    Public Shared Sub Pump(milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Public Sub Run(steps As Action)
        Dim failure As Exception = Nothing
        Dim main As New Thread(
            Sub()
                Dim answered As New List(Of Form)
                Dim boxTimer As New System.Windows.Forms.Timer With {.Interval = 20}
                Dim stepTimer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler boxTimer.Tick,
                    Sub()
                        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Not answered.Contains(f)).ToArray()
                            answered.Add(box)
                            Boxes.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                            box.Close()
                        Next
                    End Sub
                AddHandler stepTimer.Tick,
                    Sub()
                        Form = Application.OpenForms.OfType(Of Form1)().FirstOrDefault()
                        If Form Is Nothing OrElse Not Form.Visible OrElse Boxes.Count = 0 Then Return
                        stepTimer.Stop()
                        Try
                            steps()
                        Catch ex As Exception
                            failure = ex
                        End Try
                        If Not Form.IsDisposed Then Form.Close()
                    End Sub
                boxTimer.Start()
                stepTimer.Start()
                Form1.Main()
                boxTimer.Dispose()
                stepTimer.Dispose()
            End Sub)
        main.IsBackground = True
        main.SetApartmentState(ApartmentState.STA)
        main.Start()
        Dim ended = main.Join(120000)
        StopReceiver()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.True(ended, "the program did not end")
    End Sub
End Class
