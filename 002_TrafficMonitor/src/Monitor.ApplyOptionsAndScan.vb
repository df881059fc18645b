' Applies the current Opt settings to the monitor window, its per-user startup entry, tray icons
' and optional on-screen display form, and keeps the network counters and per-second warnings
' running. CreatePCC builds the performance counters for the saved interface name, or for the
' first non-loopback instance when that name is gone, and records baseline raw byte totals.
' ScanTimer_Elapsed runs about once a second. It tracks the host address and remote-connection
' state, advances three clocks, fires threshold messages, and then refreshes the labels, tooltip,
' tray icon, options form and OSD. When the selected instance vanishes, a tick zeroes most shown
' values instead of counting, and both that block and CreatePCC hold LockCreatePCC while they
' work.
Imports System.IO
Imports System.Threading
Imports mmvLibrary
Imports mmvLibrary.FunctionModule
Imports mmvLibrary.Windows.Forms
Imports mmvLibrary.HelperClasses
Imports Microsoft.Win32
Imports System.Net.Dns
Imports System.Net.Sockets
Imports System.Net.NetworkInformation

Partial Friend Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form


    ''' <summary>
    ''' CB8 picks one of fifteen fixed TypeConnections values; case 15 takes NUD2 with integer
    ''' division by 8, so NUD2 = 800 gives 100. Any other CB8 leaves TypeConnections as it was.
    ''' </summary>
    Friend Sub ApplyOptions()
        Select Case Opt.CB8
            Case 1 : TypeConnections = 4301
            Case 2 : TypeConnections = 6144
            Case 3 : TypeConnections = 6822
            Case 4 : TypeConnections = 8192
            Case 5 : TypeConnections = 16384
            Case 6 : TypeConnections = 32768
            Case 7 : TypeConnections = 49152
            Case 8 : TypeConnections = 65536
            Case 9 : TypeConnections = 98304
            Case 10 : TypeConnections = 202375
            Case 11 : TypeConnections = 262144
            Case 12 : TypeConnections = 1310720
            Case 13 : TypeConnections = 5863637
            Case 14 : TypeConnections = 13107200
            Case 15 : TypeConnections = Opt.NUD2 \ 8
        End Select

        If Opt.CheckCountCopyPrograms Then
            ' A named mutex is visible system-wide, so other processes can open it by this
            ' name. The one it replaces is closed first.
            If Not Mutex Is Nothing Then Mutex.Close()
            ' The True argument makes the creating thread the initial owner. When the option is
            ' off, the existing handle is closed, which drops this process's hold on the name.
            Mutex = New Mutex(True, "Traffic_Monitor_Started")
        Else
            Mutex.Close()
        End If
        Me.AllowResizeWindow = Not Opt.FixSizeWindow

        'RegistryKey
        Dim RegKey As RegistryKey
        Dim Way = "Software\Microsoft\Windows\CurrentVersion\Run"
        ' CreateSubKey opens the current user's Run key for writing and creates it if absent, so
        ' both SetValue and DeleteValue below have a key to work on.
        RegKey = Registry.CurrentUser.CreateSubKey(Way)

        If Opt.StartUp Then
            If Opt.DelayStartUp = 0 Then
                ' With no delay, the exact command line of this run is registered, so the next
                ' logon repeats the same arguments.
                RegKey.SetValue(PName, Environment.CommandLine.TrimEnd)
            Else
                Dim Path As String
                ' The delayed variant points at a helper executable beside this one, named from
                ' PName with spaces removed; for example "Traffic Monitor" gives
                ' "TrafficMonitorStartUpServer.exe", followed by the current arguments.
                Path = Application.StartupPath & "\" & PName.Replace(" ", "") & "StartUpServer.exe"
                Path &= " " & Command() 'Command$ for vb6

                RegKey.SetValue(PName, Path.TrimEnd)
            End If
        Else
            ' Passing False means no exception is raised when the value is not there, so turning
            ' startup off repeatedly does no harm.
            RegKey.DeleteValue(PName, False)
        End If
        RegKey.Close()

        ' Clearing RemoteConnected here makes the next tick see a change against
        ' saveRemoteConnected and report the disconnect once.
        If Not Opt.RO_Enabled Then RemoteConnected = False
        sysEL.EnableRaisingEvents = Opt.RO_Enabled

        If Opt.UseAlphaWindow Then
            ' NUD10 is a transparency percentage: 25 gives an opacity of 0.75.
            Me.Opacity = 1 - Opt.NUD10 / 100
        Else
            Me.Opacity = 1
        End If
        ' This check runs after the one above, so when revTransparent is set NUD25 replaces
        ' whatever NUD10 produced.
        If Opt.revTransparent Then
            Me.Opacity = 1 - Opt.NUD25 / 100
        End If
        ' Restarts the auto-erase countdown so the configured period is counted from the moment
        ' options are applied.
        TimeForAutoEraseDL_UL_Max = 0

        If Opt.ShowMaxValueInQueue Then
            ' The tick increments this value and wraps anything above 300 back to 8; here a value
            ' above 7 is pulled back to 8 as well.
            If TimeLineForShowMaxValueInQueue > 7 Then TimeLineForShowMaxValueInQueue = 8
        End If

        'Custom colors for value in tooltip
        Me.ToolTip.BackColor = Opt.Colors(60)
        Me.ToolTip.ForeColor = Opt.Colors(61)
        Me.ToolTip.BorderColor = Opt.Colors(62)

        'Custom colors for value in labels
        Label(0).BackColor = Opt.Colors(18)
        Label(1).BackColor = Opt.Colors(19)
        Label(2).BackColor = Opt.Colors(20)
        Label(3).BackColor = Opt.Colors(21)
        Label(0).ForeColor = Opt.Colors(22)
        Label(1).ForeColor = Opt.Colors(23)
        Label(2).ForeColor = Opt.Colors(24)
        Label(3).ForeColor = Opt.Colors(25)

        'Custom color for focus border
        SpecLabel.FocusableBorderColor = Opt.Colors(27)

        Me.LabelSF.LineAlignment = StringAlignment.Center
        ' Only 0, 1 and 2 are mapped; any other SF_InLabel keeps the previous horizontal
        ' alignment.
        Select Case Opt.SF_InLabel
            Case 0 : Me.LabelSF.Alignment = StringAlignment.Near
            Case 1 : Me.LabelSF.Alignment = StringAlignment.Center
            Case 2 : Me.LabelSF.Alignment = StringAlignment.Far
        End Select


        Me.AllowMoveWindow = Opt.AllowMoveWindow
        ' This block must stay after the AllowResizeWindow and AllowMoveWindow assignments,
        ' because it overrides both.
        If Opt.ForbidMouseEvents Then
            Me.AllowMoveWindow = False
            Me.AllowResizeWindow = False
        End If

        ' This forces at least one icon setting to be non-zero, before visibility is decided below.
        If Opt.NI_CST = 0 AndAlso Opt.NI_ICT = 0 Then Opt.NI_CST = 1
        'Change visible property NI1 & NI2
        If Opt.NI_CST > 0 Then
            NotifyIcon1.Visible = True
        Else
            NotifyIcon1.Visible = False
        End If
        If Opt.NI_ICT > 0 Then
            NotifyIcon2.Visible = True
        Else
            NotifyIcon2.Visible = False
        End If

        ' With idle hiding off, any pending hide delay is cancelled.
        If Not Opt.HideAtIdleTimes Then DelayHideWindow = 0

        If Opt.OSD_Enabled Then
            ' The OSD form is created once and reused on later calls; only disabling the option
            ' disposes it.
            If OSD Is Nothing Then
                OSD = New OSD_Form(Me)
                OSD.TopMost = True
            End If
            With OSD
                ' Only when both auto-hide and the auto-close state are on does the OSD follow the
                ' main window's visibility; otherwise CloseEmulate gets False.
                If Not (Opt.OSD_AutoHideEnabled AndAlso Opt.OSD_IsAutoCloseState) Then
                    OSD.CloseEmulate(False)
                Else
                    OSD.CloseEmulate(Me.Visible)
                End If

                ' OSD_Hide is cleared in the auto-close state and set when the main window is
                ' visible; if neither holds, it is left unchanged.
                If Opt.OSD_IsAutoCloseState Then
                    Opt.OSD_Hide = False
                ElseIf Me.Visible Then
                    Opt.OSD_Hide = True
                End If

                .ForeColor = Opt.Colors(70)
                ._NameCountersColor = Opt.Colors(69)
                .Font = Opt.OSD_Font
                .Location = New Point(Opt.OSD_FormLeft, Opt.OSD_FormTop)
                .CheckBounds()
                ' A missing icon file falls back to an icon made from GetImage(13), and the stored
                ' path is replaced by resource string "61" in the options language.
                If File.Exists(Opt.OSD_PathToIcon) Then
                    ._Icon = New Icon(Opt.OSD_PathToIcon)
                Else
                    ._Icon = Icon.FromHandle(New Bitmap(GetImage(13)).GetHicon)
                    Opt.OSD_PathToIcon = Res.GetString("61", Lang_Opt)
                End If
                .Show()
            End With
        ElseIf Not OSD Is Nothing Then
            OSD.Dispose()
            OSD = Nothing
        End If

        ' MaxLineY is recomputed before the OSD refresh and before the final repaint, so both use
        ' the new NUD8 value.
        SetMaxLinePos()
        If Not OSD Is Nothing Then OSD.Refresh(Opt.OSD_CountersQueue)

        'Check topmost and set
        If Not Opt.TopMostWindow = Me.TopMost Then
            Me.TopMost = Opt.TopMostWindow
            If Not OSD Is Nothing Then OSD.TopMost = True
        End If

        'Установка позиции сообщенний на экран
        If Not WarningMessage Is Nothing Then
            ' The message sits at the right edge of the primary working area, NUD20 percent down:
            ' a height of 1000 and NUD20 = 30 place it at y = 300.
            WarningMessage.Position = New Point(Screen.PrimaryScreen.WorkingArea.Width - WarningMessage.Width, Screen.PrimaryScreen.WorkingArea.Height * Opt.NUD20 \ 100)
        End If

        MSG_Log(Nothing)

        ' Forces a repaint so the new colours, opacity and alignment show at once.
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' MaxLineY is -1 when MaxSize is off; otherwise it is NUD8 percent of the middle rectangle's
    ''' height, so 200 and 25 give 50.
    ''' </summary>
    Private Sub SetMaxLinePos()
        If Not Opt.MaxSize Then
            MaxLineY = -1
        Else
            MaxLineY = Me.rectLabelMiddle.Height * Opt.NUD8 \ 100
        End If
    End Sub
    ''' <summary>
    ''' With MagneticBorder on, the window snaps to a primary-screen working-area edge when it comes
    ''' within NUD12 pixels of it. For example, with NUD12 = 10, Left = 7 becomes 0. Setting Left or
    ''' Top raises Move again, and that second pass finds the window already aligned.
    ''' </summary>
    Private Sub Monitor_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If Opt.MagneticBorder Then
            If Me.Left < Opt.NUD12 Then
                Me.Left = 0
            End If
            If Me.Top < Opt.NUD12 Then
                Me.Top = 0
            End If
            If Me.Left + Me.Width > Screen.PrimaryScreen.WorkingArea.Width - Opt.NUD12 Then
                Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width
            End If
            If Me.Top + Me.Height > Screen.PrimaryScreen.WorkingArea.Height - Opt.NUD12 Then
                Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height
            End If
        End If
    End Sub
    Friend Sub CreatePCC()
        Dim Index As Integer
        Try
            LockCreatePCC = True
            ' Without the NI category nothing can be measured: message "22" is shown, the mutex is
            ' closed and End terminates the process.
            If Not Diagnostics.PerformanceCounterCategory.Exists(NI) Then
                MsgBox(Res.GetString("22", Lang_G), MsgBoxStyle.Critical)
                Mutex.Close()
                End
            End If
            tempInterfacesName = PCC.GetInstanceNames
            ' The name array is cleared so ReDim Preserve rebuilds it from empty. Index counts
            ' only the kept names, skipping the loopback instance.
            AllInterfacesName = Nothing
            For i = 0 To tempInterfacesName.Length - 1
                If tempInterfacesName(i) <> "MS TCP Loopback interface" Then
                    ReDim Preserve AllInterfacesName(Index)
                    AllInterfacesName(Index) = tempInterfacesName(i)
                    Index += 1
                End If
            Next
            If Not AllInterfacesName Is Nothing Then
                Dim IsFind As Integer = -1
                ' The loop variable is the SelectedInterfaceIndex field itself, so after an exit
                ' on a match it holds the position of the saved name.
                For SelectedInterfaceIndex = 0 To AllInterfacesName.Length - 1
                    If AllInterfacesName(SelectedInterfaceIndex) = SaveSelectedInterfaceName Then
                        IsFind = 1
                        Exit For
                    End If
                Next
                If IsFind = -1 Then
                    SelectedInterfaceIndex = Nothing
                    ' When the saved name is no longer listed, the first remaining instance
                    ' becomes the selection.
                    SaveSelectedInterfaceName = AllInterfacesName(0)
                End If

                ' The slot order is fixed; the code below reads slot 3 as bandwidth and slots 0
                ' and 1 as raw received and sent totals.
                Counters(0) = New Diagnostics.PerformanceCounter(NI, "Bytes Received/sec", SaveSelectedInterfaceName)
                Counters(1) = New Diagnostics.PerformanceCounter(NI, "Bytes Sent/sec", SaveSelectedInterfaceName)
                Counters(2) = New Diagnostics.PerformanceCounter(NI, "Bytes Total/sec", SaveSelectedInterfaceName)
                Counters(3) = New Diagnostics.PerformanceCounter(NI, "Current Bandwidth", SaveSelectedInterfaceName)
                Counters(4) = New Diagnostics.PerformanceCounter(NI, "Output Queue Length", SaveSelectedInterfaceName)
                Counters(5) = New Diagnostics.PerformanceCounter(NI, "Packets Outbound Discarded", SaveSelectedInterfaceName)
                Counters(6) = New Diagnostics.PerformanceCounter(NI, "Packets Outbound Errors", SaveSelectedInterfaceName)
                Counters(7) = New Diagnostics.PerformanceCounter(NI, "Packets Received Discarded", SaveSelectedInterfaceName)
                Counters(8) = New Diagnostics.PerformanceCounter(NI, "Packets Received Errors", SaveSelectedInterfaceName)
                Counters(9) = New Diagnostics.PerformanceCounter(NI, "Packets Received Non-Unicast/sec", SaveSelectedInterfaceName)
                Counters(10) = New Diagnostics.PerformanceCounter(NI, "Packets Received Unicast/sec", SaveSelectedInterfaceName)
                Counters(11) = New Diagnostics.PerformanceCounter(NI, "Packets Received Unknown", SaveSelectedInterfaceName)
                Counters(12) = New Diagnostics.PerformanceCounter(NI, "Packets Received/sec", SaveSelectedInterfaceName)
                Counters(13) = New Diagnostics.PerformanceCounter(NI, "Packets Sent Non-Unicast/sec", SaveSelectedInterfaceName)
                Counters(14) = New Diagnostics.PerformanceCounter(NI, "Packets Sent Unicast/sec", SaveSelectedInterfaceName)
                Counters(15) = New Diagnostics.PerformanceCounter(NI, "Packets Sent/sec", SaveSelectedInterfaceName)
                Counters(16) = New Diagnostics.PerformanceCounter(NI, "Packets/sec", SaveSelectedInterfaceName)

                ' Separate counter objects for download and upload are made on the same two
                ' counter names, so reading them does not touch the Counters array entries.
                Counter_DL = New Diagnostics.PerformanceCounter(NI, "Bytes Received/sec", SaveSelectedInterfaceName)
                Counter_UL = New Diagnostics.PerformanceCounter(NI, "Bytes Sent/sec", SaveSelectedInterfaceName)

                CV(29) = Counters(3).RawValue
                ' The BaseValueC0 and BaseValueC1 baselines are seeded only on the first call, so a
                ' later interface switch does not reset them.
                If FirstInitCounters = 0 Then
                    BaseValueC0 = Counters(0).RawValue
                    BaseValueC1 = Counters(1).RawValue
                End If
                InterfacesIsNothing = False
                ' The raw received and sent totals at creation become the offsets for CV 12 and
                ' 13, and they are re-taken on every rebuild.
                OffsetValueCV12 = Counters(0).RawValue
                OffsetValueCV13 = Counters(1).RawValue
            Else
                ' With no usable instance, the name "Nothing" is stored. The tick's lookup then
                ' fails, but because InterfacesIsNothing is already True, it does not zero the
                ' values again.
                InterfacesIsNothing = True
                SaveSelectedInterfaceName = "Nothing"
            End If
            ' On the first call only, and only when the option is set, the offsets are taken from
            ' CV(8) and CV(9) instead, and the saved last values are cleared.
            If FirstInitCounters = 0 AndAlso Opt.StartUpAutoEraseCV12_CV13 Then
                SaveLastCV_12 = 0
                SaveLastCV_13 = 0
                OffsetValueCV12 = CV(8)
                OffsetValueCV13 = CV(9)
            End If
        Catch ex As Exception
        Finally
            LockCreatePCC = False
        End Try
        ' This is set even when setup failed, so the first-call branches never run twice.
        FirstInitCounters = 1
    End Sub
    Private Sub ScanTimer_Elapsed(ByVal sender As Object, ByVal e As EventArgs)
        ' The interval is reset to 1000 ms on every tick, so a different starting interval applies
        ' only to the first tick.
        ScanTimer.Interval = 1000
        Blink = Not Blink
        NI_Blink = Not NI_Blink
        ' Only the host's first resolved address is watched.
        MyIP = GetHostByName(GetHostName).AddressList(0).ToString
        If MyIP <> "127.0.0.1" Then
            If String.Compare(MyIP, LastMyIP) <> 0 Then
                ' A change is reported with message "6" (old and new address) only when both
                ' addresses are non-loopback. LastMyIP is not updated while on loopback, so
                ' returning to the same address after a loopback period stays silent.
                If LastMyIP <> "127.0.0.1" Then
                    If Opt.WM_AllowTextMessages(7) Then Me.TextMessage(7, Res.GetString("6", LastMyIP, MyIP, Lang_G))
                    If Opt.WM_AllowSoundMessages(7) Then Me.PlaySound(Opt.WM_PathSounds(7))
                    If Opt.AddMessageToLog Then
                        If Opt.WM_AllowTextMessages(7) OrElse Opt.WM_AllowSoundMessages(7) Then MSG_Log(Res.GetString("6", LastMyIP, MyIP, Lang_G))
                    End If
                End If
            End If
            LastMyIP = MyIP
        End If

        ' This counter climbs once a second and wraps from 301 back to 8.
        TimeLineForShowMaxValueInQueue += 1
        If TimeLineForShowMaxValueInQueue > 300 Then TimeLineForShowMaxValueInQueue = 8

        If Opt.AutoEraseDL_UL_Max Then
            TimeForAutoEraseDL_UL_Max += 1
            ' AutoEraseDL_UL_MaxSet is in minutes and this counter in ticks: a setting of 5 clears
            ' CV(5) and CV(6) every 300 ticks.
            If TimeForAutoEraseDL_UL_Max >= Opt.AutoEraseDL_UL_MaxSet * 60 Then
                TimeForAutoEraseDL_UL_Max = 0
                CV(5) = Nothing
                CV(6) = Nothing
            End If
        End If

        ' A message fires only on a change of RemoteConnected, not on every tick while the state
        ' holds.
        If Not saveRemoteConnected = RemoteConnected Then
            saveRemoteConnected = RemoteConnected
            Dim RS As String
            If RemoteConnected Then
                ' RemoteFirstInit tells the first connection apart from later reconnections.
                If RemoteFirstInit = 0 Then
                    RS = "21"  'Сервер трафф монитор запущен
                Else
                    RS = "17" 'На трафф мониторе выполнено переподключение к удаленному серверу
                End If
            Else
                RS = "18" 'Отключено от удаленного трафф монитора
            End If
            If Opt.WM_AllowTextMessages(11) Then Me.TextMessage(11, Res.GetString(RS, Lang_G))
            If Opt.WM_AllowSoundMessages(11) Then Me.PlaySound(Opt.WM_PathSounds(11))
            If Opt.AddMessageToLog Then
                If Opt.WM_AllowTextMessages(11) OrElse Opt.WM_AllowSoundMessages(11) Then MSG_Log(Res.GetString(RS, Lang_G))
            End If
            RemoteFirstInit = 1
        End If

        ' When the selected instance has vanished, CV 0–8 and 17–30 and queue slot 1600 are
        ' zeroed, and GenerateEvent10 runs once; InterfacesIsNothing stops a repeat. None of the
        ' clocks advance during this time.
        If Array.IndexOf(PCC.GetInstanceNames(), SaveSelectedInterfaceName) < 0 Then
            If Not InterfacesIsNothing Then
                LockCreatePCC = True 'secure block for call function CreatePCC
                InterfacesIsNothing = True
                For i = 0 To 30
                    If i < 9 OrElse i > 16 Then CV(i) = 0
                Next
                ValuesInQueue(1600).DL = 0
                ValuesInQueue(1600).UL = 0
                GenerateEvent10()
                LockCreatePCC = False
            End If
        Else
            ' The G clock always counts, the M clock counts only while TimeIsPaused is False, and
            ' the R clock counts only while remote-connected; each rolls seconds into minutes and
            ' minutes into hours.
            GTimeSecond += 1
            If GTimeSecond > 59 Then
                GTimeSecond = 0
                GTimeMinute += 1
                If GTimeMinute > 59 Then
                    GTimeMinute = 0
                    GTimeHour += 1
                End If
            End If
            If Not TimeIsPaused Then
                MTimeSecond += 1
                If MTimeSecond > 59 Then
                    MTimeSecond = 0
                    MTimeMinute += 1
                    If MTimeMinute > 59 Then
                        MTimeMinute = 0
                        MTimeHour += 1
                    End If
                End If
            End If

            If RemoteConnected Then
                RTimeSecond += 1
                If RTimeSecond > 59 Then
                    RTimeSecond = 0
                    RTimeMinute += 1
                    If RTimeMinute > 59 Then
                        RTimeMinute = 0
                        RTimeHour += 1
                    End If
                End If
                ' WMC(12) counts connected seconds. The message fires at (WM_SaveValues(12) +
                ' WM_12_Offset) minutes: with 10 it fires at 600 s, then the offset grows to 1 and
                ' the next fires at 660 s.
                WMC(12) += 1
                If WMC(12) >= (Opt.WM_SaveValues(12) + WM_12_Offset) * 60 Then
                    WM_12_Offset += 1
                    If Opt.WM_AllowTextMessages(12) Then Me.TextMessage(12, Res.GetString("19", WMC(12) \ 60, Lang_G))
                    If Opt.WM_AllowSoundMessages(12) Then Me.PlaySound(Opt.WM_PathSounds(12))
                    If Opt.AddMessageToLog Then
                        If Opt.WM_AllowTextMessages(12) OrElse Opt.WM_AllowSoundMessages(12) Then MSG_Log(Res.GetString("19", WMC(12) \ 60, Lang_G))
                    End If
                End If


                ' WMC(13) counts consecutive seconds in which both CV(1) and CV(2) are below
                ' NUD15. Any busier second restarts it, and after it fires the count starts over.
                If CV(1) < Opt.NUD15 AndAlso CV(2) < Opt.NUD15 Then
                    WMC(13) += 1
                Else
                    WMC(13) = 0
                End If
                If WMC(13) >= Opt.WM_SaveValues(13) * 60 Then
                    WMC(13) = 0
                    If Opt.WM_AllowTextMessages(13) Then Me.TextMessage(13, Res.GetString("20", WMC(12) \ 60, Opt.WM_SaveValues(13), Opt.NUD15, Lang_G))
                    If Opt.WM_AllowSoundMessages(13) Then
                        Me.PlaySound(Opt.WM_PathSounds(13))
                    End If
                    If Opt.AddMessageToLog Then
                        If Opt.WM_AllowTextMessages(13) OrElse Opt.WM_AllowSoundMessages(13) Then MSG_Log(Res.GetString("20", WMC(12) \ 60, Opt.WM_SaveValues(13), Opt.NUD15, Lang_G))
                    End If
                End If
            End If

            WMC(0) += 1
            ' Unlike the others, this threshold is compared in plain ticks, with no multiplication
            ' by 60.
            If WMC(0) >= Opt.WM_SaveValues(0) Then
                WMC(0) = 0
                If Opt.WM_AllowTextMessages(0) Then Me.TextMessage(0, Res.GetString("7", Opt.WM_SaveValues(0), Lang_G))
                If Opt.WM_AllowSoundMessages(0) Then Me.PlaySound(Opt.WM_PathSounds(0))
                If Opt.AddMessageToLog Then
                    If Opt.WM_AllowTextMessages(0) OrElse Opt.WM_AllowSoundMessages(0) Then MSG_Log(Res.GetString("7", Opt.WM_SaveValues(0), Lang_G))
                End If
            End If

            For WMC_Index = 1 To 6
                ' For each of indices 1–6, WMC holds the last level that fired. With a step of 100
                ' and WMC at 0, a CV of 130 fires and stores 130, so the next message waits for
                ' 230. The message keys are "8" to "13".
                If CV(7 + WMC_Index) >= Opt.WM_SaveValues(WMC_Index) + WMC(WMC_Index) Then
                    WMC(WMC_Index) = CV(7 + WMC_Index)
                    If Opt.WM_AllowTextMessages(WMC_Index) Then Me.TextMessage(WMC_Index, Res.GetString(Convert.ToString(WMC_Index + 7), Opt.WM_SaveValues(WMC_Index), Lang_G))
                    If Opt.WM_AllowSoundMessages(WMC_Index) Then Me.PlaySound(Opt.WM_PathSounds(WMC_Index))
                    If Opt.AddMessageToLog Then
                        If Opt.WM_AllowTextMessages(WMC_Index) OrElse Opt.WM_AllowSoundMessages(WMC_Index) Then MSG_Log(Res.GetString(Convert.ToString(WMC_Index + 7), Opt.WM_SaveValues(WMC_Index), Lang_G))
                    End If
                End If
            Next

            For WMC_Index = 8 To 9
                Dim TimeIsReached As Boolean = False
                If WMC_Index = 8 Then
                    ' This is an exact-equality test on elapsed seconds against the WMC mark, so
                    ' the message fires only on the single tick that hits the value. A tick
                    ' skipped by the clock would miss it.
                    If (GTimeHour * 3600 + GTimeMinute * 60 + GTimeSecond) - WMC(8) = Opt.WM_SaveValues(8) Then TimeIsReached = True
                Else
                    If (MTimeHour * 3600 + MTimeMinute * 60 + MTimeSecond) - WMC(9) = Opt.WM_SaveValues(9) Then TimeIsReached = True
                End If
                If TimeIsReached Then
                    ' These messages come from the GLOBAL section, keys "14" and "15".
                    If Opt.WM_AllowTextMessages(WMC_Index) Then Me.TextMessage(WMC_Index, Res.GetString(Convert.ToString(WMC_Index + 6), Opt.WM_SaveValues(WMC_Index), Lang_G))
                    If Opt.WM_AllowSoundMessages(WMC_Index) Then Me.PlaySound(Opt.WM_PathSounds(WMC_Index))
                    If Opt.AddMessageToLog Then
                        If Opt.WM_AllowTextMessages(WMC_Index) OrElse Opt.WM_AllowSoundMessages(WMC_Index) Then MSG_Log(Res.GetString(Convert.ToString(WMC_Index + 6), Opt.WM_SaveValues(WMC_Index), Lang_G))
                    End If
                End If
            Next

            ' Slot 1600 of the queue receives this tick's download and upload values, but only
            ' while the interface exists.
            ValuesInQueue(1600).DL = CV(1)
            ValuesInQueue(1600).UL = CV(2)
        End If

        SetValuesInLabels()
        CalculateHeightFont()
        Me.Invalidate()
        ' The information tooltip is rebuilt only while it is shown.
        If Not InfTip Is Nothing AndAlso InfTip.IsShow Then
            InfTipRefresh()
        End If

        SetRVs()

        ' The tray icon is redrawn from the tick only when TimeRefresh is 2.
        If Opt.TimeRefresh = 2 Then
            SetNotifyIcon(CV(1), CV(2))
        End If

        ' An open options form mirrors the main labels' text and fonts and refreshes its own
        ' previews.
        If Not OptForm Is Nothing Then
            With OptForm
                .Label(0).Text = Label(0).Text
                .Label(1).Text = Label(1).Text
                .Label(2).Text = Label(2).Text
                .Label(3).Text = Label(3).Text
                .Label(0).Font = Label(0).Font
                .Label(1).Font = Label(1).Font
                .Label(2).Font = Label(2).Font
                .Label(3).Font = Label(3).Font

                .GroupBoxDoubleBuffer1.Invalidate()
                .WarningMessageCounterValueRefresh()

                .Label19.Text = .ListView1.Columns(2).Text & ": " & ReportValue.DL
                .Label20.Text = .ListView1.Columns(3).Text & ": " & ReportValue.UL
            End With
        End If

        ' AutomaticallyHideWindowInterfacesIsNothing records that this code hid the window, so
        ' only a window hidden here is shown again once an interface returns.
        If InterfacesIsNothing Then
            If Opt.HideWindowInterfacesIsNothing Then
                AutomaticallyHideWindowInterfacesIsNothing = True
                Me.Hide()
            End If
        ElseIf Opt.HideWindowInterfacesIsNothing Then
            If AutomaticallyHideWindowInterfacesIsNothing Then
                AutomaticallyHideWindowInterfacesIsNothing = False
                Me.Show()
            End If
        End If

        If Not OSD Is Nothing Then OSD.Refresh(Opt.OSD_CountersQueue)

    End Sub
    ''' <summary>
    ''' Each of the four labels displays the counter chosen by its SelectedCounterIndex, formatted
    ''' by GetValueString.
    ''' </summary>
    Private Sub SetValuesInLabels()
        Label(0).Text = GetValueString(Label(0).SelectedCounterIndex, Nothing, Nothing)
        Label(1).Text = GetValueString(Label(1).SelectedCounterIndex, Nothing, Nothing)
        Label(2).Text = GetValueString(Label(2).SelectedCounterIndex, Nothing, Nothing)
        Label(3).Text = GetValueString(Label(3).SelectedCounterIndex, Nothing, Nothing)
    End Sub


End Class
