' Stands in for TrafficMonitor.exe in the launcher's test: writes the command line it was started with
' into started.txt beside itself.
Module Probe
    Sub Main()
        System.IO.File.WriteAllText(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "started.txt"), Command())
    End Sub
End Module
