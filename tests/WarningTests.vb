Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports NUnit.Framework
Imports Traffic_Monitor

' Warnings, remote tracking and autostart. Options are set as saved in Config.xml or, on a running monitor,
' in its Opt fields; the remote state comes from RemoteAccess entries in Mono's local System log.
<TestFixture(), NonParallelizable()> Public Class WarningTests

    Private Const IEKey As String = "Software\Microsoft\Internet Explorer\Main"
    Private Const FlashKey As String = "SOFTWARE\Microsoft\Internet Explorer\ActiveX Compatibility\{D27CDB6E-AE6D-11cf-96B8-444553540000}"
    Private Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Private Config As mmvLibrary.HelperClasses.XMLResource

    <SetUp()> Public Sub CleanStart()
        CleanFolder()
        ClearSystemLog()
        If Not EventLog.SourceExists("RemoteAccess") Then EventLog.CreateEventSource("RemoteAccess", "System")
        Config = New mmvLibrary.HelperClasses.XMLResource(Folder)
        Config.Create("Config", "Traffic_Monitor_ConfigFile", "", False)
    End Sub

    ' Other tests then start disconnected, and with no monitor left by a failed test.
    <TearDown()> Public Sub CleanEnd()
        For Each M As Monitor In Application.OpenForms.OfType(Of Monitor)().ToArray()
            Quit(M)
        Next
        ClearSystemLog()
    End Sub

    Private Sub ClearSystemLog()
        Using Log As New EventLog("System")
            Log.Clear()
        End Using
    End Sub

    ' The IP change found on the first tick slides in at the right edge in the default scheme and is logged; the
    ' reminders of slot 0 queue behind it, the delayed hide brings the next in the slot's scheme, and the close
    ' button drops the queue.
    <Test()> Public Sub WarningsSlideInQueueAndAreLogged()
        Config.MainNode.SetValue("Last", "MyIP", "10.9.9.9")
        Save("Page4", "NUD5", 2)
        Slot(0, "AllowTextMessage", True)
        Slot(0, "Value", 1)
        Slot(0, "ColorSchemes", "Green")
        Dim Schemes As New mmvLibrary.HelperClasses.XMLResource(Folder)
        Schemes.Create("ColorSchemes", "Traffic_Monitor_ColorSchemes", "", False)
        Schemes.MainNode.NamespaceNode("Green").SetValue("Color", "8", Color.PaleGreen)
        Schemes.Save()
        Dim M As Monitor = Start()
        Dim Shown As Func(Of Boolean) = Function() M.WarningMessage IsNot Nothing AndAlso CBool(Field(M, "WarningMessageIsShow"))
        Assert.That(WaitFor(M, Shown))
        Assert.That(OnUI(M, Function() M.WarningMessage.Text), [Is].EqualTo("The IP address has changed from 10.9.9.9 to " & M.MyIP & "."))
        Assert.That(OnUI(M, Function() M.WarningMessage.GetControl().Visible))
        Assert.That(OnUI(M, Function() M.WarningMessage.Position.X + M.WarningMessage.Width), [Is].EqualTo(Screen.PrimaryScreen.WorkingArea.Width))
        Assert.That(OnUI(M, Function() M.WarningMessage.BackColor), [Is].EqualTo(Color.White))
        Assert.That(Count("The IP address has changed from 10.9.9.9"), [Is].EqualTo(1))
        Assert.That(WaitFor(M, Function() Queued(M) > 0))
        Assert.That(WaitFor(M, Function() Shown() AndAlso M.WarningMessage.Text.StartsWith("Reminder")))
        Assert.That(OnUI(M, Function() M.WarningMessage.BackColor), [Is].EqualTo(Color.PaleGreen))
        Assert.That(OnUI(M, Function()
                                Invoke(M, "sb1_MouseUp", Nothing, Nothing)
                                Return Queued(M)
                            End Function), [Is].EqualTo(0))
        Quit(M)
    End Sub

    ' Warning rules, tick by tick: a traffic step counts from the value at the last warning; the remote-time warning comes
    ' one minute later each time; the idle count restarts after its warning and on traffic; the session-time warning
    ' fires on its exact second with its own text; a lost interface warns once.
    <Test()> Public Sub ChecksFollowTheirThresholds()
        Dim M As Monitor = Start()
        OnUI(M, Sub() CType(Field(M, "ScanTimer"), System.Windows.Forms.Timer).Stop())
        For Each I As Integer In New Integer() {5, 8, 12, 13}
            M.Opt.WM_AllowTextMessages(I) = True
        Next

        M.Opt.WM_SaveValues(5) = 1000000
        M.SaveLastCV_12 = 5000000
        Assert.That(WaitFor(M, Function() M.CV(12) >= 5000000))
        Tick(M, 2)
        Assert.That(Count("grown by another 1000000 bytes"), [Is].EqualTo(1))
        Assert.That(M.WMC(5), [Is].GreaterThanOrEqualTo(5000000))
        M.SaveLastCV_12 += 1000000
        Assert.That(WaitFor(M, Function() M.CV(12) >= M.WMC(5) + 1000000))
        Tick(M, 1)
        Assert.That(Count("grown by another 1000000 bytes"), [Is].EqualTo(2))

        SetField(M, "RemoteConnected", True)
        M.Opt.WM_SaveValues(12) = 1
        M.WMC(12) = 59
        Tick(M, 1)
        M.WMC(12) = 118
        Tick(M, 1)
        Assert.That(Count("has lasted 1 minutes."), [Is].EqualTo(1))
        Assert.That(Count("has lasted 2 minutes."), [Is].EqualTo(0))
        Tick(M, 1)
        Assert.That(Count("has lasted 2 minutes."), [Is].EqualTo(1))

        M.Opt.NUD15 = Integer.MaxValue
        M.Opt.WM_SaveValues(13) = 1
        M.WMC(13) = 58
        Tick(M, 1)
        Assert.That(Count("has been idle"), [Is].EqualTo(0))
        Tick(M, 1)
        Assert.That(Count("has been idle"), [Is].EqualTo(1))
        Assert.That(M.WMC(13), [Is].EqualTo(0))
        M.WMC(13) = 30
        M.Opt.NUD15 = 0
        Tick(M, 1)
        Assert.That(M.WMC(13), [Is].EqualTo(0))

        Dim Seconds As Integer = M.GTimeHour * 3600 + M.GTimeMinute * 60 + M.GTimeSecond + 1
        M.Opt.WM_SaveValues(8) = Seconds
        Tick(M, 2)
        Assert.That(Count("The session time has reached " & Seconds & " seconds."), [Is].EqualTo(1))

        M.SaveSelectedInterfaceName = "gone"
        Tick(M, 2)
        Assert.That(Count("No network interface found"), [Is].EqualTo(1))
        Quit(M)
    End Sub

    ' MSG.log: the newest line first, line breaks dropped, and only MaxMessageInLog older lines kept.
    <Test()> Public Sub MessageLogKeepsTheNewestFirst()
        Save("Page4.1", "MaxMessageInLog", 3)
        Dim M As Monitor = Start()
        For Each Text As String In New String() {"one", "two", "three", "four" & vbNewLine & "x", "five"}
            M.MSG_Log(Text)
        Next
        Dim Lines As String() = File.ReadAllLines(Path.Combine(Folder, "MSG.log"))
        Assert.That(Lines.Select(Function(L) L.Substring(L.IndexOf("> ") + 2)), [Is].EqualTo(New String() {"five", "fourx", "three", "two"}))
        M.MSG_Log(Nothing)
        Assert.That(File.ReadAllLines(Path.Combine(Folder, "MSG.log")).Length, [Is].EqualTo(3))
        Quit(M)
    End Sub

    ' A 20158 entry written before the start makes the monitor start connected: the two registry values are
    ' turned off, the remote clock runs and the warning is logged. A 20159 entry written while it runs disconnects it,
    ' restores the values and stops the clock; a new 20158 connects it again with the clock erased and the values off.
    <Test()> Public Sub RemoteEntriesConnectAndDisconnect()
        For Each Name As String In New String() {"RO_Enabled", "RO_DI", "RO_DF", "RO_IFRestore", "RO_EraseCV16"}
            Save("Page8", Name, True)
        Next
        Preset("yes", 0)
        EventLog.WriteEntry("RemoteAccess", "connected", EventLogEntryType.Information, 20158)
        Dim M As Monitor = Start()
        Assert.That(CBool(Field(M, "RemoteConnected")))
        Assert.That(Shows(M, "no", 1024))
        Assert.That(WaitFor(M, Function() M.RTimeSecond >= 3))
        Assert.That(Count("A remote connection is active."), [Is].EqualTo(1))

        EventLog.WriteEntry("RemoteAccess", "disconnected", EventLogEntryType.Information, 20159)
        Assert.That(WaitFor(M, Function() Count("The remote connection has been closed.") = 1))
        Assert.That(CBool(Field(M, "RemoteConnected")), [Is].False)
        Assert.That(Shows(M, "yes", 0))
        Dim Stopped As Integer = M.RTimeSecond
        Threading.Thread.Sleep(1500)
        Assert.That(M.RTimeSecond, [Is].EqualTo(Stopped))

        EventLog.WriteEntry("RemoteAccess", "connected", EventLogEntryType.Information, 20158)
        Assert.That(WaitFor(M, Function() CBool(Field(M, "RemoteConnected")) AndAlso M.RTimeSecond < Stopped))
        Assert.That(WaitFor(M, Function() Count("has been established again.") = 1))
        Assert.That(Shows(M, "no", 1024))
        Quit(M)
    End Sub

    ' Watching turned on in the options takes effect at once: a 20158 entry connects; turned off, one changes nothing.
    <Test()> Public Sub RemoteWatchingFollowsAppliedOption()
        Dim M As Monitor = Start()
        Dim Watch As Action(Of Boolean) = Sub(Enabled) OnUI(M, Sub()
                                                                M.Opt.RO_Enabled = Enabled
                                                                M.ApplyOptions()
                                                            End Sub)
        Watch(True)
        EventLog.WriteEntry("RemoteAccess", "connected", EventLogEntryType.Information, 20158)
        Assert.That(WaitFor(M, Function() CBool(Field(M, "RemoteConnected"))))
        Watch(False)
        EventLog.WriteEntry("RemoteAccess", "connected", EventLogEntryType.Information, 20158)
        Threading.Thread.Sleep(1500)
        Assert.That(CBool(Field(M, "RemoteConnected")), [Is].False)
        Quit(M)
    End Sub

    ' ApplyRemoteState: on connect it saves both values, turns off only the chosen one and erases the chosen counters; on disconnect
    ' with restore it brings back what was saved, without it turns both on; the timer stops only with both its erase
    ' and stop options.
    <Test()> Public Sub ConnectAndDisconnectApplyTheRemoteOptions()
        Save("Page8", "RO_IFRestore", True)
        Preset("no", 0)
        Dim M As Monitor = Start()
        Dim EF As Action(Of Boolean) = Sub(Connected)
                                           OnUI(M, Sub()
                                                       SetField(M, "RemoteConnected", Connected)
                                                       Invoke(M, "ApplyRemoteState")
                                                   End Sub)
                                       End Sub
        With M.Opt
            .RO_DF = True
            .RO_EraseCV12_13 = True
            .RO_EraseCV15 = True
        End With
        M.SaveLastCV_12 = 777
        M.OffsetValueCV12 = -1
        M.MTimeMinute = 30
        M.TimeIsPaused = True
        M.WMC(13) = 5
        EF(True)
        Assert.That(Shows(M, "no", 1024))
        Assert.That(M.SaveLastCV_12, [Is].EqualTo(0))
        Assert.That(M.OffsetValueCV12, [Is].InRange(0, M.CV(8)))
        Assert.That(M.MTimeMinute, [Is].EqualTo(0))
        Assert.That(M.TimeIsPaused, [Is].False)
        Assert.That(M.WMC(13), [Is].EqualTo(0))

        EF(False)
        Assert.That(Shows(M, "no", 0))
        Assert.That(M.TimeIsPaused, [Is].False)

        M.Opt.RO_IFRestore = False
        M.Opt.RO_StopCV15 = True
        EF(False)
        Assert.That(Shows(M, "yes", 0))
        Assert.That(M.TimeIsPaused, [Is].True)
        Quit(M)
    End Sub

    ' StartUp writes the HKCU Run value, the command line, or with a delay the launcher beside the program with
    ' this start's arguments; turning it off deletes the value.
    <Test()> Public Sub StartUpWritesAndDeletesTheRunValue()
        Save("Page0", "StartUp", True)
        Save("Page0", "DelayStartUp", 0)
        Dim M As Monitor = Start()
        Assert.That(WaitFor(M, Function() Environment.CommandLine.TrimEnd().Equals(RunValue())))
        M.Opt.DelayStartUp = 5
        OnUI(M, Sub() M.ApplyOptions())
        Dim Launcher As String = (Application.StartupPath & "\TrafficMonitorStartUpServer.exe " & Interaction.Command()).TrimEnd()
        Assert.That(WaitFor(M, Function() Launcher.Equals(RunValue())))
        M.Opt.StartUp = False
        OnUI(M, Sub() M.ApplyOptions())
        Assert.That(WaitFor(M, Function() RunValue() Is Nothing))
        Quit(M)
    End Sub

    ' Saves an option where SaveOptions puts it.
    Private Sub Save(ByVal Page As String, ByVal Key As String, ByVal Value As Object)
        Config.MainNode.NamespaceNode(Page).SetValue(Page, Key, Value)
        Config.Save()
    End Sub

    Private Sub Slot(ByVal Index As Integer, ByVal Key As String, ByVal Value As Object)
        Config.MainNode.NamespaceNode("Page4").NamespaceNode("WarningMessages").SetValue("Page4", Key & Index, Value)
        Config.Save()
    End Sub

    ' The lines of MSG.log that hold Text.
    Private Function Count(ByVal Text As String) As Integer
        Dim LogFile As String = Path.Combine(Folder, "MSG.log")
        If Not File.Exists(LogFile) Then Return 0
        Return File.ReadAllLines(LogFile).Count(Function(L) L.Contains(Text))
    End Function

    Private Function Queued(ByVal M As Monitor) As Integer
        Return CType(Field(M, "WarningMessageQueue"), Queue).Count
    End Function

    ' Runs the per-second check as the scan timer does.
    Private Sub Tick(ByVal M As Monitor, ByVal Times As Integer)
        For I As Integer = 1 To Times
            OnUI(M, Sub() Invoke(M, "ScanTimer_Elapsed", Nothing, EventArgs.Empty))
        Next
    End Sub

    ' Polls Check on the UI thread until it holds, 10 s at most.
    Private Function WaitFor(ByVal M As Monitor, ByVal Check As Func(Of Boolean)) As Boolean
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Do Until OnUI(M, Check)
            If Watch.Elapsed.TotalSeconds > 10 Then Return False
            Threading.Thread.Sleep(50)
        Loop
        Return True
    End Function

    Private Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Target, Value)
    End Sub

    ' Mono writes a closed key's values to disk 3 s after a change, and a key opened anew reads the disk: the monitor's
    ' changes are waited for, and the test's own are made 3 s before the monitor's, which they would overwrite.
    Private Function Shows(ByVal M As Monitor, ByVal Images As String, ByVal Flags As Integer) As Boolean
        Return WaitFor(M, Function() Images.Equals(GetValue(Registry.CurrentUser, IEKey, "Display Inline Images")) _
                                     AndAlso Flags.Equals(GetValue(Registry.LocalMachine, FlashKey, "Compatibility Flags")))
    End Function

    Private Function RunValue() As Object
        Return GetValue(Registry.CurrentUser, RunKey, Monitor.PName)
    End Function

    Private Function GetValue(ByVal Root As RegistryKey, ByVal Key As String, ByVal Name As String) As Object
        Using K As RegistryKey = Root.CreateSubKey(Key)
            Return K.GetValue(Name)
        End Using
    End Function

    Private Sub Preset(ByVal Images As String, ByVal Flags As Integer)
        Using K As RegistryKey = Registry.CurrentUser.CreateSubKey(IEKey)
            K.SetValue("Display Inline Images", Images)
        End Using
        Using K As RegistryKey = Registry.LocalMachine.CreateSubKey(FlashKey)
            K.SetValue("Compatibility Flags", Flags)
        End Using
        Threading.Thread.Sleep(3500)
    End Sub

End Class
