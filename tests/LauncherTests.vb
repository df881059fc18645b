Imports System.IO
Imports NUnit.Framework

<TestFixture()> Public Class LauncherTests

    ' The launcher reads Page0/DelayStartUp from Config.xml beside it, waits, then starts TrafficMonitor.exe
    ' beside it with its own command line.
    <Test()> Public Sub StartsTheMonitorAfterTheConfiguredDelay()
        ' A fresh folder under the temp path, named by a new GUID, keeps each run's Config.xml and
        ' started.txt apart from other runs.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "launcher-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Bin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each Name As String In New String() {"TrafficMonitorStartUpServer.exe", "mmvLibrary.dll"}
            ' The launcher and mmvLibrary.dll are copied from the test's own output folder,
            ' because the launcher looks for Config.xml and TrafficMonitor.exe beside itself.
            File.Copy(Path.Combine(Bin, Name), Path.Combine(Folder, Name))
        Next
        ' The assembly holding Probe is copied under the name the launcher starts, and the test
        ' expects it to write its command line to started.txt.
        File.Copy(GetType(Probe).Assembly.Location, Path.Combine(Folder, "TrafficMonitor.exe"))
        Dim Config As New mmvLibrary.HelperClasses.XMLResource(Folder)
        Config.Create("Config", "Traffic_Monitor_ConfigFile", "test", False)
        ' A delay of 3 seconds; the timing assert below accepts anything from 1.5 to 10 seconds to
        ' leave room for slow starts.
        Config.MainNode.NamespaceNode("Page0").SetValue("Page0", "DelayStartUp", 3)
        Config.Save()

        Dim Watch As Stopwatch = Stopwatch.StartNew()
        ' The launcher path is quoted so that a temp folder with spaces stays one argument, and
        ' /splashscreen:no is the command line expected to be passed on.
        Dim Launcher As Process = Process.Start("mono", """" & Path.Combine(Folder, "TrafficMonitorStartUpServer.exe") & """ /splashscreen:no")
        Dim Started As String = Path.Combine(Folder, "started.txt")
        ' Polls every 100 ms and gives up after 20 seconds, so a launcher that never starts the
        ' program cannot hang the test.
        While Not File.Exists(Started) AndAlso Watch.Elapsed.TotalSeconds < 20
            Threading.Thread.Sleep(100)
        End While
        Launcher.WaitForExit(5000)

        Assert.That(File.Exists(Started), "TrafficMonitor.exe was not started")
        Assert.That(Watch.Elapsed.TotalSeconds, [Is].GreaterThan(1.5).And.LessThan(10))
        ' File.Exists can turn true before the text is written, so a short pause comes before the
        ' content is compared.
        Threading.Thread.Sleep(200)
        Assert.That(File.ReadAllText(Started), [Is].EqualTo("/splashscreen:no"))
    End Sub

End Class
