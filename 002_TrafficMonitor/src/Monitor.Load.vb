' Sets up the traffic-monitor window when it first loads. It builds the context menus and tooltip,
' then loads language files and the XML settings resource. It reads saved values into the form,
' labels and option fields, and starts the timers and worker threads. Settings reads sit in retry
' loops: on the first exception a message is shown, the resource is reloaded, the error is logged
' and the block runs again, while a second failure is rethrown out of Load. The order is fixed
' because later steps read fields that earlier steps fill, such as Opt values set by LoadOptions.
Imports System.Threading
Imports mmvLibrary.mmvContextMenu
Imports mmvLibrary.HelperClasses

Partial Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form

#Region "FORM LOADED"

    ''' <summary>
    ''' Runs once when the form loads. Any exception that escapes a retry loop, or comes from code
    ''' outside one, leaves the form half-initialised.
    ''' </summary>
    Private Sub Monitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SaveSelectedInterfaceName = CStr(CM_LastClickSelectIndex) 'Form_Load //must be nothing = CStr(-1)

        SaveIE_ShowFlash = -1 'Form_Load
        SaveIE_ShowImages = -1 'Form_Load
        NotResizeForm = True

        Me.StartPosition = FormStartPosition.Manual

        FirstStartUpCreateRectangles = True

        ' Each context menu is created and styled, and its SelectedItem and Popup handlers are
        ' attached here. No menu items are added in this method.
        CM = New mmvLibrary.mmvContextMenu.ContextMenu

        DXSound = New mmvLibrary.HelperClasses.DXSound(Me)

        ToolTip = New mmvLibrary.Windows.Forms.ToolTip(Me)
        With ToolTip
            .ClippingWidth = 500
            .DrawBorder = False
            .AddSize = New Size(6, 6)
            .DelayShowToolTip = 6
        End With
        AddHandler Me.ToolTip.Paint, AddressOf ToolTip_Paint

        With CM
            .MenuItems.DefaultHeight = 24
            .Title.Enabled = True
            .Title.Font = New Font("Arial", 10, FontStyle.Bold)
            .Title.Text = "Traffic Monitor"
            .Title.BackColor = Color.Blue
            .Title.TextColor = Color.White
            .Title.TextAlignment = ContentAlignment.MiddleLeft
            .MenuImagesAndCheckBoxs.Enabled = True
            .MenuImagesAndCheckBoxs.Width = 25
            .Flag.DefaultSelectedColor = Color.Magenta
            .MenuImagesAndCheckBoxs.SprainImage = True
            .MenuImagesAndCheckBoxs.DrawType = MenuImagesAndCheckBoxsPlace.DrawTypeEnum.PopupImagesBitmapTransparent
        End With
        AddHandler CM.SelectedItem, AddressOf CM_Selected
        AddHandler CM.Popup, AddressOf CM_PopupShow

        CM_FastOptions = New mmvLibrary.mmvContextMenu.ContextMenu
        With CM_FastOptions
            .MenuImagesAndCheckBoxs.Enabled = True
            .MenuImagesAndCheckBoxs.Width = 20
            .MenuItems.DefaultHeight = 22
            .MenuImagesAndCheckBoxs.SprainImage = True
            .MenuImagesAndCheckBoxs.DrawType = MenuImagesAndCheckBoxsPlace.DrawTypeEnum.PopupImagesBitmapTransparent
            .Flag.DefaultSelectedColor = Color.Magenta
        End With
        AddHandler CM_FastOptions.SelectedItem, AddressOf CM_FastOptions_Selected
        AddHandler CM_FastOptions.Popup, AddressOf CM_FastOptions_Popup

        CM_FastChangeLanguages = New mmvLibrary.mmvContextMenu.ContextMenu
        With CM_FastChangeLanguages
            .MenuImagesAndCheckBoxs.Enabled = True
            .Flag.DefaultSelectedColor = Color.Magenta
            .MenuItems.DefaultHeight = 23
            .MenuImagesAndCheckBoxs.SprainImage = True
        End With
        AddHandler CM_FastChangeLanguages.SelectedItem, AddressOf CM_FastChangeLanguages_SelectedItem

        CM_Ex = New mmvLibrary.mmvContextMenu.ContextMenu
        With CM_Ex
            .MenuImagesAndCheckBoxs.Enabled = True
            .Flag.DefaultSelectedColor = Color.Magenta
            .MenuImagesAndCheckBoxs.Width = 20
            .MenuItems.DefaultHeight = 22
            .MenuImagesAndCheckBoxs.SprainImage = True
        End With
        AddHandler CM_Ex.Popup, AddressOf CM_Ex_PopupShow
        AddHandler CM_Ex.SelectedItem, AddressOf CM_Ex_SelectedItem

        Res = New mmvLibrary.HelperClasses.Resource
        Res.ExtensionFile = ".txt"

        ' The resource looks in the Language folder beside the executable for files ending in
        ' ".txt".
        Res.DirPath = Application.StartupPath & "\Language"
        Res.Search()

        ' If no language file is found, the program stops at once: the mutex is closed and End
        ' ends the process, so nothing after this point in Load runs.
        If Res.GetCountLanguage = 0 Then
            MsgBox("Error! Any language file is not found." & vbNewLine & "Performance of the program will be interrupted!", MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
            Me.Mutex.Close()
            End
        End If

        ' Languages and CreateCS_XMLres must come before any XMLres read below, because every
        ' settings lookup after this goes through XMLres.MainNode.
        Languages()

        CreateCS_XMLres()

        WarningMessageQueue = New Queue

        'Create Label
        Label(0) = New SpecLabel(Me, Me, False)
        Label(1) = New SpecLabel(Me, Me, False)
        Label(2) = New SpecLabel(Me, Me, False)
        Label(3) = New SpecLabel(Me, Me, False)

        Dim str As String

        With XMLres.MainNode
            str = "Label"

            ' Keys are built as "Label1" to "Label4" for Label(0) to Label(3). When a key has no
            ' saved SCI value the default is used, so with an empty resource the first label shows
            ' counter index 12 and the others show 0, 1 and 2.
            Label(0).SelectedCounterIndex = .GetValue(str & "1", "SCI", 12)
            Label(1).SelectedCounterIndex = .GetValue(str & "2", "SCI", 0)
            Label(2).SelectedCounterIndex = .GetValue(str & "3", "SCI", 1)
            Label(3).SelectedCounterIndex = .GetValue(str & "4", "SCI", 2)

        End With

        ' Only the left-hand labels (0 and 2) get a fixed left offset, and only the top labels (0
        ' and 1) get a fixed top offset, both 4.
        Label(0)._Left = 4
        Label(2)._Left = 4
        Label(0)._Top = 4
        Label(1)._Top = 4

        MaxSizeGraph = 1

        'Network Interface Bitmap

        NI_Place = New Bitmap(16, 16)

        ' ReDim makes a new 31-entry array (indices 0 to 30) and drops any old contents. The
        ' values below rise strictly.
        ReDim InfCursorPos(30)
        InfCursorPos(0) = 5
        InfCursorPos(1) = 25
        InfCursorPos(2) = 37
        InfCursorPos(3) = 52
        InfCursorPos(4) = 64
        InfCursorPos(5) = 79
        InfCursorPos(6) = 91
        InfCursorPos(7) = 106
        InfCursorPos(8) = 126
        InfCursorPos(9) = 138
        InfCursorPos(10) = 153
        InfCursorPos(11) = 165
        InfCursorPos(12) = 180
        InfCursorPos(13) = 192
        InfCursorPos(14) = 212
        InfCursorPos(15) = 227
        InfCursorPos(16) = 239
        InfCursorPos(17) = 259
        InfCursorPos(18) = 271
        InfCursorPos(19) = 286
        InfCursorPos(20) = 298
        InfCursorPos(21) = 313
        InfCursorPos(22) = 325
        InfCursorPos(23) = 340
        InfCursorPos(24) = 360
        InfCursorPos(25) = 372
        InfCursorPos(26) = 387
        InfCursorPos(27) = 399
        InfCursorPos(28) = 414
        InfCursorPos(29) = 434
        InfCursorPos(30) = 449

        ' Covers the same index range 0 to 30 as InfCursorPos. The array needs at least 31
        ' elements, or the last assignment throws.
        TypeValueCounters(0) = 4
        TypeValueCounters(1) = 1
        TypeValueCounters(2) = 1
        TypeValueCounters(3) = 1
        TypeValueCounters(4) = 1
        TypeValueCounters(5) = 1
        TypeValueCounters(6) = 1
        TypeValueCounters(7) = 1
        TypeValueCounters(8) = 2
        TypeValueCounters(9) = 2
        TypeValueCounters(10) = 2
        TypeValueCounters(11) = 2
        TypeValueCounters(12) = 2
        TypeValueCounters(13) = 2
        TypeValueCounters(14) = 5
        TypeValueCounters(15) = 5
        TypeValueCounters(16) = 5
        TypeValueCounters(17) = 3
        TypeValueCounters(18) = 3
        TypeValueCounters(19) = 3
        TypeValueCounters(20) = 3
        TypeValueCounters(21) = 3
        TypeValueCounters(22) = 3
        TypeValueCounters(23) = 3
        TypeValueCounters(24) = 0
        TypeValueCounters(25) = 0
        TypeValueCounters(26) = 0
        TypeValueCounters(27) = 0
        TypeValueCounters(28) = 0
        TypeValueCounters(29) = 6
        TypeValueCounters(30) = 0

        LabelSF = New StringFormat
        ' NoClip lets label text draw past the edge of its layout rectangle instead of being cut
        ' off.
        LabelSF.FormatFlags = StringFormatFlags.NoClip

        ScanTimer = New System.Windows.Forms.Timer
        AddHandler ScanTimer.Tick, AddressOf ScanTimer_Elapsed
        ' A Windows Forms timer raises Tick through the window's message loop, so
        ' ScanTimer_Elapsed runs on the UI thread. The timer is not started until after the labels
        ' are filled further down.
        ScanTimer.Interval = 1

        ' repeatLoad is False at first, which allows exactly one retry. A second failure in the
        ' same loop reaches Throw.
        Dim repeatLoad As Boolean
        Do While True
            Try

                SaveSelectedInterfaceName = XMLres.MainNode.GetValue("Interface", "SelectedName", "Nothing")

            Catch ex As Exception
                MsgBox(Res.GetString("5", Lang_G), MsgBoxStyle.SystemModal Or MsgBoxStyle.Exclamation)
                ReloadXMLres()
                ' The name is reset before retrying, so a failed read never leaves a stale value.
                SaveSelectedInterfaceName = Nothing
                Log.WriteEntry(Application.ProductName, ex)
                If Not repeatLoad Then
                    repeatLoad = True
                    Continue Do
                Else
                    Throw
                End If

            End Try

            Exit Do
        Loop

        ' The thread is only created here. It is started later, after LoadOptions, ApplyOptions'
        ' prerequisites and CreatePCC have run.
        ValueThread = New Thread(New ThreadStart(AddressOf Me.SetValue))
        ValueThread.Name = "Traffic_Monitor_SetValuesCounters"

        PCC = New PerformanceCounterCategory(NI)

        DelayHideNIPlaceGraph = 9
        ' Reset so this loop gets its own single retry, separate from the interface-name loop
        ' above.
        repeatLoad = False
        Do While True
            Try

                ' With StartUpAutoEraseCV15 set (read here, before LoadOptions), the three MTime fields keep their default of 0.
                If Not Convert.ToBoolean(XMLres.MainNode.NamespaceNode("Page99").GetValue("Page99", "StartUpAutoEraseCV15", False)) Then
                    MTimeHour = XMLres.MainNode.GetValue("Label", "TH", 0)
                    MTimeMinute = XMLres.MainNode.GetValue("Label", "TM", 0)
                    MTimeSecond = XMLres.MainNode.GetValue("Label", "TS", 0)
                End If

                'загрузка Size/Location Формы
                str = "Form"
                Me.Left = XMLres.MainNode.GetValue(str, "Left", 0)
                Me.Top = XMLres.MainNode.GetValue(str, "Top", 0)
                ' Monitor_Resize caps the size by NUD12, read here before LoadOptions.
                Opt.NUD12 = XMLres.MainNode.NamespaceNode("Page3").GetValue("Page3", "NUD12", 10)
                Me.Width = XMLres.MainNode.GetValue(str, "Width", 217)
                Me.Height = XMLres.MainNode.GetValue(str, "Height", 74)

                MinimumWindowWidth = 70

                ' Missing values default to 0. Convert.ToInt64 throws on text that is not a
                ' number, which sends control to the Catch below.
                SaveLastCV_12 = Convert.ToInt64(XMLres.MainNode.GetValue("Save", "CV_12", 0))
                SaveLastCV_13 = Convert.ToInt64(XMLres.MainNode.GetValue("Save", "CV_13", 0))
                LastMyIP = Convert.ToString(XMLres.MainNode.GetValue("Last", "MyIP", "127.0.0.1"))

                str = "Report"
                Dim reportNode As XMLResourceNode = XMLres.MainNode.NamespaceNode(str)
                ' The defaults are strings and go through Convert, so a missing entry gives 60
                ' seconds and a DU_UP_TIME of -1.
                SaveCurrentReportValueEvery = Convert.ToInt32(reportNode.GetValue("SaveCurrentReportValueEvery", "Seconds", "60"))
                ReportValue.DU_UP_TIME = Convert.ToInt64(reportNode.GetValue("ReportValue", "DU_UP_TIME", "-1"))
                ' Minutes and seconds are always 0, and each missing part falls back to the same
                ' part of the current time. For example, with a stored hour of 14 and no other
                ' parts, the date is today at 14:00:00. An impossible combination, such as day 31
                ' in a 30-day month, throws ArgumentOutOfRangeException and is handled by the
                ' retry.
                ReportValue.Date = New Date(Convert.ToInt32(reportNode.GetValue("ReportValue", "Date.Year", Now.Year)), _
                                            Convert.ToInt32(reportNode.GetValue("ReportValue", "Date.Month", Now.Month)), _
                                            Convert.ToInt32(reportNode.GetValue("ReportValue", "Date.Day", Now.Day)), _
                                            Convert.ToInt32(reportNode.GetValue("ReportValue", "Date.Hour", Now.Hour)), 0, 0)
                ' Reached only when every read above succeeded. After an exception it is skipped
                ' and ReloadXMLres runs instead.
                XMLres.MainNode.ClearNameSpace()
            Catch ex As Exception
                MsgBox(Res.GetString("5", Lang_G), MsgBoxStyle.SystemModal Or MsgBoxStyle.Exclamation)
                ReloadXMLres()
                Log.WriteEntry(Application.ProductName, ex)
                If Not repeatLoad Then
                    repeatLoad = True
                    Continue Do
                Else
                    Throw
                End If
            End Try

            ' These two calls are outside any Try, so their exceptions leave Load without a retry.
            ' If the Remote read below fails and the loop restarts, both calls run a second time.
            LoadOptions()
            LoadOrSaveCurrentReportValue(True)

            ' Opt.RO_SaveCV16 is filled by LoadOptions, so this read has to come after it. A
            ' failure here restarts the whole loop from the top, not just the Remote read.
            If Opt.RO_SaveCV16 Then
                Try
                    RTimeHour = XMLres.MainNode.GetValue("Remote", "TH", 0)
                    RTimeMinute = XMLres.MainNode.GetValue("Remote", "TM", 0)
                    RTimeSecond = XMLres.MainNode.GetValue("Remote", "TS", 0)
                Catch ex As Exception
                    MsgBox(Res.GetString("5", Lang_G), MsgBoxStyle.SystemModal Or MsgBoxStyle.Exclamation)
                    ReloadXMLres()
                    Log.WriteEntry(Application.ProductName, ex)
                    If Not repeatLoad Then
                        repeatLoad = True
                        Continue Do
                    Else
                        Throw
                    End If

                End Try
            End If

            Exit Do
        Loop

        ' Opt.RO_Enabled is also set by LoadOptions, so event raising follows the loaded option.
        sysEL.EnableRaisingEvents = Opt.RO_Enabled
        CheckRemoteState()

        str = "Page7"
        ' These reads have no retry loop, so a failing lookup here propagates out of Load.
        Opt.OSD_FormLeft = XMLres.MainNode.NamespaceNode(str).GetValue(str, "OSD_FormLeft", 0)
        Opt.OSD_FormTop = XMLres.MainNode.NamespaceNode(str).GetValue(str, "OSD_FormTop", 0)

        CreatePCC()

        ' Started only after CreatePCC, so SetValue runs once the counters set up there exist.
        ValueThread.Start()

        ApplyOptions()

        ' Copies the current MarkerBits into SaveMarkerBits starting at index 0. CopyTo throws if
        ' the target array is shorter.
        MarkerBits.CopyTo(SaveMarkerBits, 0)

        ' Created and given its handler, but not started in this method.
        MoveWindow_Timer = New System.Windows.Forms.Timer
        MoveWindow_Timer.Interval = 100
        AddHandler MoveWindow_Timer.Tick, AddressOf MoveWindow_Timer_Elapsed

        If Opt.AutoEraseReport Then
            EraseReport()
        End If

        ' The labels are filled before ScanTimer starts, so the first tick finds values already in
        ' place.
        SetValuesInLabels()

        ScanTimer.Start()

        RefreshNI = New Thread(New ThreadStart(AddressOf RefreshNI_Thread))
        ' As a foreground thread it keeps the process alive until RefreshNI_Thread returns.
        RefreshNI.IsBackground = False
        RefreshNI.Name = "Traffic_Monitor_Refresh_NI_100or300or500ms"
        ' The tray icons' windows are made here, on the window's thread, which gets their mouse events.
        SetNotifyIcon(0, 0)
        RefreshNI.Start()

        ' The splash is closed only after the tray icons exist and both worker threads are
        ' running.
        If Splash IsNot Nothing Then
            Splash.Close()
            Splash.Dispose()
            Splash = Nothing
        End If

        ' IsDamaged is written as True and saved on every start just below. It therefore reads
        ' True on the next start unless other code resets it, and in that case the message and
        ' sound are raised.
        If CBool(XMLres.MainNode.GetValue("ProgramWork", "IsDamaged", False)) Then
            TextMessage(-2, Res.GetString("3", Lang_G))
            PlaySound(Application.StartupPath & "\Sounds\1.wav")
        End If

        repeatLoad = False
        ' Same one-retry pattern, this time around writing and saving the resource.
        Do While True
            Try
                XMLres.MainNode.SetValue("ProgramWork", "IsDamaged", True)
                XMLres.Save()
            Catch ex As Exception
                MsgBox(Res.GetString("5", Lang_G), MsgBoxStyle.SystemModal Or MsgBoxStyle.Exclamation)
                ReloadXMLres()
                Log.WriteEntry(Application.ProductName, ex)
                If Not repeatLoad Then
                    repeatLoad = True
                    Continue Do
                Else
                    Throw
                End If
            End Try
            Exit Do
        Loop

        ' A saved report date later than the current time makes the user choose. Answering No
        ' closes the mutex and ends the process. Answering Yes continues, and the date is then
        ' replaced by the current time.
        If ReportValue.Date > Now Then
            If MsgBox(Res.GetString("16", Lang_G), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) = MsgBoxResult.No Then
                Me.Mutex.Close()
                End
            End If
        End If

        ' Overwritten only after the check above, so that comparison always uses the value read
        ' from the resource.
        ReportValue.Date = Now
        GenerateEvent10()

        Helper.FreeMemory()

    End Sub
#End Region
End Class
