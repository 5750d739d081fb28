''' <summary>
''' The four actions that Form1.Kontrola_Tick runs once the chosen moment has passed. Each asks
''' Windows with its own commands; the programs are named with their .exe, so that no program of
''' the same name on another system can be reached.
''' </summary>
Module Akce

    Public Sub Shutdown()
        Process.Start("shutdown.exe", "/s /t 0")
    End Sub

    Public Sub LogOff()
        Process.Start("shutdown.exe", "/l")
    End Sub

    Public Sub Restart()
        Process.Start("shutdown.exe", "/r /t 0")
    End Sub

    Public Sub LockTheComputer()
        Process.Start("rundll32.exe", "user32.dll,LockWorkStation")
    End Sub

End Module
