' Stand-in for the device's beep: Mono's Microsoft.VisualBasic Beep does nothing, so this
' module, in the root namespace, is bound by Form1's Beep() call in its place. It writes the
' bell character to the console, where a terminal rings it.
Module Beeper
    Public Sub Beep()
        Console.Write(Chr(7))
    End Sub
End Module
