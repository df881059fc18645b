' Defines the main window of the monitor: a borderless form with no taskbar entry and two tray
' icons, whose shared fields hold performance counters, queued values, report values, label layout
' and timers. Main runs first and checks the platform, opens the single-instance mutex, the error
' log and the XML settings, decides whether to show the splash screen, and then runs the form.
' Each resize clamps the window and then calls CalculateHeightFont, which picks label font sizes
' by repeatedly calling CreateRectangles and measuring text, and finally recomputes graph size and
' max line position. On closing, the user is optionally asked to confirm; then the worker threads
' and the scan timer are stopped, options and report values are saved, and the mutex is released.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32
Imports System.Drawing.Text.TextRenderingHint
Imports mmvLibrary.mmvContextMenu
Imports mmvLibrary.Windows.Forms
Imports mmvLibrary.HelperClasses
Imports mmvLibrary

Partial Friend Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Disposes the components container, and with it the two tray icons created inside it, before
    ''' the base form.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Owns the tray icons because InitializeComponent passes it to their constructors, so one
    ''' Dispose call releases both.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyIcon2 As System.Windows.Forms.NotifyIcon

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Monitor))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(components)
        Me.NotifyIcon2 = New System.Windows.Forms.NotifyIcon(components)
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = ""
        Me.NotifyIcon1.Visible = True
        '
        'NotifyIcon2
        '
        Me.NotifyIcon2.Text = ""
        Me.NotifyIcon2.Visible = True
        '
        'Monitor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.ClientSize = New System.Drawing.Size(217, 74)
        Me.ControlBox = False
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Monitor"
        Me.ResizeBorderWindth = 3
        Me.ShowInTaskbar = False
        Me.Text = ""

    End Sub

#End Region

    ''' <summary>
    ''' Set as the form's Text in the constructor.
    ''' </summary>
    Friend Const PName As String = "TrafficMonitor"
    Friend Const P_Name As String = "Traffic_Monitor"

    Private Const NI As String = "Network Interface"
    Private Const BuildDate As String = "07.06.2005"

    Private Const CSName As String = "ColorSchemes"

    ''' <summary>
    ''' Section keys passed to Res.GetString together with a string id. For example, Monitor_Closing
    ''' reads id "2" from the Lang_G section for its confirmation prompt.
    ''' </summary>
    Friend Const Lang_R As String = "REPORT"
    Friend Const Lang_NC As String = "NAMES_COUNTERS"
    Friend Const Lang_Opt As String = "OPTIONS"
    Private Const Lang_TT As String = "TOOL_TIP"
    Friend Const Lang_G As String = "GLOBAL"
    Friend Const Lang_C As String = "COLORS"
    Private Const Lang_SNC As String = "SHORT_NAMES_COUNTERS"
    Private Const Lang_NT As String = "NAME_TYPE"
    Friend Const Lang_M As String = "MENU"

    Private Const WM_CS As String = "ColorSchemes"
    Private Const WM_Value As String = "Value"
    Private Const WM_Path As String = "Path"
    Private Const WM_ASM As String = "AllowSoundMessage"
    Private Const WM_ATM As String = "AllowTextMessage"
    Private Const WM_WM As String = "WarningMessages"

    ''' <summary>
    ''' Created and shown by Main before the form runs, and only when the splash option or the day
    ''' check asks for it.
    ''' </summary>
    Private Shared Splash As SplashScreen

    ''' <summary>
    ''' Named system-wide mutex opened in Main; it is closed in Monitor_Closing, or in Main when a
    ''' second copy exits early.
    ''' </summary>
    Friend Shared Mutex As System.Threading.Mutex
    Friend Shared XMLres As XMLResource
    Friend Shared Log As mmvLibrary.HelperClasses.EventLog
    Friend Shared Res As mmvLibrary.HelperClasses.Resource

    ''' <summary>
    ''' Win32 function that frees an icon handle; a handle obtained from Bitmap.GetHicon is not
    ''' reclaimed by garbage collection and must be released this way.
    ''' </summary>
    Declare Auto Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean

    Friend SaveSelectedInterfaceName As String

    Private ProgramIsTerminate As Boolean

#Region " Declare Variables "
    Private rectLabelUp, rectLabelMiddle, rectLabelDown As Drawing.Rectangle

    Private tempInterfacesName() As String

    Friend LU_Type As Byte
    Friend ReportValue As ReportValueStructure

    ''' <summary>
    ''' VB bounds are inclusive, so this holds 17 counters, indices 0 to 16.
    ''' </summary>
    Private Counters(16) As PerformanceCounter
    Private ValueThread As System.Threading.Thread
    ''' <summary>
    ''' Holds 1601 entries; the upper bound equals the 1600-pixel width cap applied in
    ''' Monitor_Resize.
    ''' </summary>
    Private ValuesInQueue(1600) As ValueInQueueStructure

    Friend InterfacesIsNothing As Boolean
    Private SaveWindowPosition As System.Drawing.Point

    Private BaseValueC0, BaseValueC1 As Long 'Обе переменные как src и dst в определённой последовательности данные

    Private SelectedInterfaceIndex As Integer
    Private InfTipSaveCursorPos As Integer
    Private InfTipCursorIndex As Integer

    Friend SelectedLabelIndex As Integer

    Private TypeConnections, NextVisibleValue, MaxLineY As Integer

    Private MaxSizeGraph, MaxValueInQueue As Long
    Private CM As mmvLibrary.mmvContextMenu.ContextMenu
    Private StartUpHide As Byte

    Private LockCreatePCC As Boolean

    Private ScanTimer, MoveWindow_Timer As System.Windows.Forms.Timer

    Private InfTip As mmvLibrary.Windows.Forms.ToolTip 'EXT. VAR. Показ углового тултипа (только общий часть)
    Private DelayHideNIPlaceGraph As Integer
    Private SaveFormBounds As System.Drawing.Rectangle
    Private HideInST_Time As Integer
    Private IsWindowHideAutomatically As Boolean
    Private DelayHideWindow As Integer
    Private CM_FastOptions As mmvLibrary.mmvContextMenu.ContextMenu
    Private AutomaticallyHideWindowInterfacesIsNothing As Boolean 'Автоском при отсутсвие интерфеса
    Private InfCursorPos(30) As Integer
    Private WarningMessage_Timer As System.Windows.Forms.Timer
    Private WarningMessageIsShow As Boolean
    Private LastMyIP As String
    Private DXSound As mmvLibrary.HelperClasses.DXSound
    Private DelayHideWarningMessage_Timer As System.Windows.Forms.Timer
    Private WarningMessageQueue As Queue 'Сообщения что произошло на TM
    Private FirstStartUpCreateRectangles As Boolean 'Для обхода при запуске ф-ии CreateRectangles()
    Private tempWMS As WarningMessageStructure 'Временная переменная для работы с Queue

    Private RefreshNI As System.Threading.Thread ' Для обновления информации в окошке в трейе
    Private Counter_DL, Counter_UL As PerformanceCounter ' счечтики для NI не вошедшие в основной список Counters

    Private CM_FastChangeLanguages As mmvLibrary.mmvContextMenu.ContextMenu

    Private WMC_Index As Integer
    Private HelpWindow As mmvLibrary.Windows.Forms.Form
    Private HelpWindow_CursorIndex As Integer

    Private OSD As OSD_Form
    Private strInterfacesIsNothing As String

    Private saveOSD_HideState As Boolean
    Private saveOSD_ShowState As Boolean

    Private InfTip_Timer As System.Windows.Forms.Timer
    Private InfTipShowDelay As Integer
    Private tt_Index As Integer 'Индекс для тултипа
    Private tt_SaveXPos, tt_SaveYPos As Integer
    Private tt_Text As String
    Private FirstInitCounters As Byte 'При первом подклучение сетевух не будет показыватся тултип об ошибки при подключений интерфейса

    Private EndSessionQueried As Byte

    Private sbCounter As Integer 'Номер соединения (поле в строке таблицы состояния)
    Private NameCounters() As String

    ''' <summary>
    ''' Indices 0 to 30, the same range as CV, MarkerBits and TypeValueCounters.
    ''' </summary>
    Friend ShortNameCounters(30) As String
    Friend TypeNameValues(10) As String

    Friend GTimeSecond, GTimeMinute, GTimeHour As Integer
    Friend MTimeHour, MTimeMinute, MTimeSecond As Integer
    Friend RTimeHour, RTimeMinute, RTimeSecond As Integer

    Friend TimeIsPaused As Boolean
    Friend OffsetValueCV12, OffsetValueCV13 As Long
    Friend SaveLastCV_12, SaveLastCV_13 As Long

    Friend NotResizeForm As Boolean

    Friend CS_XMLres As XMLResource
    Friend WM_CSC As ColorSchemeClass

#Region "Структуры"
    '_TypeValueCounters:
    '0 - %
    '1 - B
    '2 - b
    '3 - data
    Friend SaveMarkerBits(30) As Byte
    Friend TypeValueCounters(30) As Byte
    Friend CV(30) As Long

    Private saveMaxValueInQueue As Long
    Private TimeLineForShowMaxValueInQueue As Integer

    Private DifferenceMaxValueInQueue As Long
    Private TimeForAutoEraseDL_UL_Max As Integer
#End Region

    Friend PCC As System.Diagnostics.PerformanceCounterCategory

    ' Label
    Friend LabelSF As System.Drawing.StringFormat
    ''' <summary>
    ''' Four labels: 0 and 1 form the upper row and 2 and 3 the lower row. CreateRectangles sets
    ''' their position and size, and it does nothing while Label(0) is still Nothing.
    ''' </summary>
    Friend Label(3) As SpecLabel

    Friend ToolTip As mmvLibrary.Windows.Forms.ToolTip

    Friend OptForm As OptionsForm
    Friend Opt As New OptionsClass

    Private SavePeakIndex As Integer
    Private Blink As Boolean

    Private sysEL As System.Diagnostics.EventLog

    Private RemoteConnected As Boolean
    Private SaveIE_ShowImages, SaveIE_ShowFlash As Integer
    Private saveRemoteConnected As Boolean
    Private RemoteFirstInit As Byte

    Private CM_Ex As mmvLibrary.mmvContextMenu.ContextMenu

    Private NI_tempPen As System.Drawing.Pen
    Private NI_tempSB As System.Drawing.SolidBrush
    Private NI_tempPen2 As System.Drawing.Pen
    Private NI_tempInt, NI_LevelDL, NI_LevelUL As Integer
    Private NI_Blink As Boolean
    Private NI_tempRect As System.Drawing.Rectangle
    Private NI_Place As System.Drawing.Bitmap
    Private NI_PlacehIcon As IntPtr
    Private NI_PlaceGraph As System.Drawing.Graphics
    Private NI_SaveCST_CV1, NI_SaveCST_CV2 As Long
    Private NI_SaveICT_CV1, NI_SaveICT_CV2 As Long

#Region "WarningMessage"
    Friend MarkerBits(30) As Byte
    Friend WarningMessage As mmvLibrary.Windows.Forms.ToolTip
    Friend WMC(13) As Long

    Private WM_12_Offset As Integer

#End Region

    Friend AllInterfacesName() As String
    Friend MyIP As String

    Private SaveCurrentReportValueTime As Integer
    Private SaveCurrentReportValueEvery As Integer
#End Region

#Region " System's routines "


    ''' <summary>
    ''' STAThread is required for Windows Forms and the tray icons.
    ''' </summary>
    <STAThread()> Friend Shared Sub Main()

        ' Only the NT family or Unix is accepted; any other platform gets a message, and End stops
        ' the process before any settings are read.
        If System.Environment.OSVersion.Platform <> System.PlatformID.Win32NT AndAlso System.Environment.OSVersion.Platform <> System.PlatformID.Unix Then
            MsgBox("Excuse, but the given program works only under platform WinNT" & Chr(13) & _
                   Chr(10) & "Performance of the program will be interrupted!", MsgBoxStyle.Exclamation)
            End
        End If

        Dim MutexCreatedNew As Boolean
        ' MutexCreatedNew is False when another process already holds this name; it is acted on
        ' only further down, and only when the CheckCountCopyPrograms option is on.
        Mutex = New System.Threading.Mutex(False, "Traffic_Monitor_Started", MutexCreatedNew)
        Log = New mmvLibrary.HelperClasses.EventLog(Application.StartupPath & "\Error.log")
        CreateXMLres()

        Dim SaveTimeShowSplashScreen As Date
        Dim NeedTimeNowShow As Boolean
        Dim DefaultDate As Date

        'SplashScreen
        DefaultDate = New Date
        ' The last show date is stored as Base64 of the Int64 tick count. The default argument
        ' encodes the ticks of New Date, so a missing entry decodes back to New Date and is caught
        ' by the test below.
        SaveTimeShowSplashScreen = New Date(BitConverter.ToInt64(Convert.FromBase64String( _
                                            Convert.ToString(XMLres.MainNode.GetValue("SplashScreen", "LastShow", _
                                            Convert.ToBase64String(BitConverter.GetBytes(DefaultDate.Ticks))))), 0))

        ' No recorded show means the splash is always due.
        If SaveTimeShowSplashScreen = (New Date) Then
            NeedTimeNowShow = True
        Else
            ' Abs makes the check work in both directions, and a value of 27 days or less
            ' suppresses the periodic show. For example, a show 30 days ago gives 30 > 27, so the
            ' splash is due. Command() returns the whole argument string, so only the exact text
            ' "/splashscreen:no" matches.
            If (System.Math.Abs(DateDiff(DateInterval.Day, Now, SaveTimeShowSplashScreen))) <= 27 _
            OrElse (Command() = "/splashscreen:no") Then
                NeedTimeNowShow = False
            Else
                NeedTimeNowShow = True
            End If
        End If

        ' The Page0 SplashScreen option, which defaults to True, forces the splash regardless of
        ' the day check. Whenever the splash is shown, the date is written and saved at once, so
        ' the next 27-day period starts today.
        If Convert.ToBoolean(XMLres.MainNode.NamespaceNode("Page0").GetValue("Page0", "SplashScreen", True)) _
           OrElse NeedTimeNowShow Then
            ' Now.Date drops the time of day, so DateDiff later compares whole calendar days.
            XMLres.MainNode.SetValue("SplashScreen", "LastShow", Convert.ToBase64String(BitConverter.GetBytes(Now.Date.Ticks)))
            XMLres.Save()
            Splash = New SplashScreen
            Splash.Show()
            Splash.Refresh()
        End If

        ' A second copy exits only when the option is on and the mutex already existed; otherwise
        ' several copies can run at once.
        If Convert.ToBoolean(XMLres.MainNode.NamespaceNode("Page0").GetValue("Page0", "CheckCountCopyPrograms", True)) _
             AndAlso Not MutexCreatedNew Then
            Mutex.Close()
            Application.Exit()
        Else
            ' Blocks until the form closes, so Monitor_Closing runs before Main returns.
            Application.Run(New Monitor)
        End If
    End Sub

    ''' <summary>
    ''' InitializeComponent has to run first so the tray icons exist. Unhandled exceptions on the UI
    ''' thread are routed to ThreadException, and entries written to the System event log go to
    ''' sysEL_Event.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        InitializeComponent()
        AddHandler Application.ThreadException, AddressOf Me.ThreadException

        sysEL = New System.Diagnostics.EventLog("System")
        AddHandler sysEL.EntryWritten, AddressOf sysEL_Event

        Me.Text = PName
    End Sub

    ''' <summary>
    ''' Setting Width or Height here raises Resize again, and the second pass sees values that are
    ''' already clamped. The width is capped at 1600 first, then against the working area less the
    ''' margin.
    ''' </summary>
    Private Sub Monitor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        Dim tempDelta As Integer
        ' Margin example: NUD12 = 3 gives tempDelta = 10, so on a 1024-pixel working area any
        ' width above 1014 becomes 1012.
        tempDelta = (Opt.NUD12 + 2) * 2
        If Me.Width > (Screen.PrimaryScreen.WorkingArea.Width - tempDelta) Then Me.Width = Screen.PrimaryScreen.WorkingArea.Width - tempDelta - 2
        If Me.Height > Screen.PrimaryScreen.WorkingArea.Height - tempDelta Then Me.Height = Screen.PrimaryScreen.WorkingArea.Height - tempDelta - 2
        ' While NotResizeForm is set, resizes skip relayout. CalculateHeightFont treats the flag
        ' as a reason to refit and clears it at its end.
        If Not NotResizeForm Then
            CalculateHeightFont()
            CreateRectangles()
        End If
    End Sub

    ''' <summary>
    ''' In mode 0 (no text rows) only the rectangles are rebuilt. With a fixed font size both rows
    ''' get MaxFontSize. Otherwise each row is tested on its own and refitted by stepping the font
    ''' down. In every case the method ends by recomputing graph size and the max line.
    ''' </summary>
    Friend Sub CalculateHeightFont()
        If Me.Opt.ViewGWindow > 0 Then

            If Me.Opt.FixSizeFont = True Then
                Me.Label(0).Font = New Font(Me.Opt.LabelFont.Name, CSng(Me.Opt.MaxFontSize), Me.Opt.LabelFont.Style)
                Me.Label(1).Font = Me.Label(0).Font
                Me.Label(2).Font = New Font(Me.Opt.LabelFont.Name, CSng(Me.Opt.MaxFontSize), Me.Opt.LabelFont.Style)
                Me.Label(3).Font = Me.Label(2).Font
                CreateRectangles()
            Else
                Dim GR As System.Drawing.Graphics
                Dim TextSize1, TextSize2 As Size
                GR = CreateGraphics()

                TextSize1 = GR.MeasureString(Me.Label(0).Text, Me.Label(0).Font, 1000, Me.LabelSF).ToSize()
                TextSize2 = GR.MeasureString(Me.Label(1).Text, Me.Label(1).Font, 1000, Me.LabelSF).ToSize()

                ' A row is refitted when its text is nearly as wide as the label, below width
                ' minus twice the height, or when NotResizeForm is set. Example with width 100 and
                ' height 15: text widths from 70 to 97 keep the font, while 98 or 65 trigger a
                ' refit. The empty Then branch falls through to the loop, and the Else jumps past
                ' it.
                If TextSize1.Width >= Label(0)._Width - 2 OrElse _
                TextSize1.Width < Label(0)._Width - (Label(0)._Height * 2) OrElse _
                TextSize2.Width >= Label(1)._Width - 2 OrElse _
                TextSize2.Width < Label(1)._Width - (Label(1)._Height * 2) OrElse NotResizeForm Then
                Else : GoTo 2
                End If

                ' The refit counts down from MaxFontSize to 4 and calls CreateRectangles at each
                ' size, because row heights follow the font height and the label widths depend on
                ' them.
                Dim tempInt As Integer = Opt.MaxFontSize
                Do While tempInt >= 4
                    Me.Label(0).Font = New Font(Me.Opt.LabelFont.Name, CSng(tempInt), Me.Opt.LabelFont.Style)
                    Me.Label(1).Font = Me.Label(0).Font
                    CreateRectangles()
                    TextSize1 = GR.MeasureString(Me.Label(0).Text, Me.Label(0).Font, 1000, Me.LabelSF).ToSize()
                    TextSize2 = GR.MeasureString(Me.Label(1).Text, Me.Label(1).Font, 1000, Me.LabelSF).ToSize()

                    ' The exit threshold of width - 5 is stricter than the width - 2 trigger, so a
                    ' font that fits here does not immediately trigger another refit. If no size
                    ' fits, the last font tried is 4.
                    If TextSize1.Width < Label(0)._Width - 5 AndAlso TextSize2.Width < Label(1)._Width - 5 Then Exit Do
                    tempInt -= 1
                Loop

2:
                ' The lower row is measured after the upper row's refit, so it sees the rectangles
                ' that refit produced.
                TextSize1 = GR.MeasureString(Me.Label(2).Text, Me.Label(2).Font, 1000, Me.LabelSF).ToSize()
                TextSize2 = GR.MeasureString(Me.Label(3).Text, Me.Label(3).Font, 1000, Me.LabelSF).ToSize()

                If TextSize1.Width >= Label(2)._Width - 2 OrElse _
                TextSize1.Width < Label(2)._Width - (Label(2)._Height * 2) OrElse _
                TextSize2.Width >= Label(3)._Width - 2 OrElse _
                TextSize2.Width < Label(3)._Width - (Label(3)._Height * 2) OrElse NotResizeForm Then
                Else : GR.Dispose() : GoTo 3
                End If

                tempInt = Opt.MaxFontSize
                Do While tempInt >= 4
                    Me.Label(2).Font = New Font(Me.Opt.LabelFont.Name, CSng(tempInt), Me.Opt.LabelFont.Style)
                    Me.Label(3).Font = Me.Label(2).Font
                    CreateRectangles()
                    TextSize1 = GR.MeasureString(Me.Label(2).Text, Me.Label(2).Font, 1000, Me.LabelSF).ToSize()
                    TextSize2 = GR.MeasureString(Me.Label(3).Text, Me.Label(3).Font, 1000, Me.LabelSF).ToSize()

                    If TextSize1.Width < Label(2)._Width - 5 AndAlso TextSize2.Width < Label(3)._Width - 5 Then Exit Do
                    tempInt -= 1
                Loop
                GR.Dispose()
            End If
        Else : CreateRectangles()
        End If

3:      NotResizeForm = False

        CalculateMaxGraphSize()
        SetMaxLinePos()
    End Sub

    ''' <summary>
    ''' Opt.ViewGWindow selects the layout: 0 is the graph alone, 1 is text rows alone, and 2 is the
    ''' graph between text rows. The layout also sets MinimumWindowHeight. Any other value leaves
    ''' the rectangles unchanged but still repositions the labels from them.
    ''' </summary>
    Private Sub CreateRectangles()
        ' Guards against resize events that arrive before the labels are created.
        If Label(0) Is Nothing Then Exit Sub

        Select Case Me.Opt.ViewGWindow

            ' The graph fills the client area inside a 2-pixel margin, and all labels are hidden.
            Case 0
                rectLabelUp = New Rectangle(0, 0, 0, 0)
                rectLabelDown = New Rectangle(0, 0, 0, 0)

                Label(0).Visible = False
                Label(1).Visible = False
                Label(2).Visible = False
                Label(3).Visible = False

                rectLabelMiddle = New Rectangle(2, 2, Width - 5, Height - 5)
                MinimumWindowHeight = 15

            Case 1
                rectLabelMiddle = New Rectangle(0, 0, 0, 0)

                If Me.Opt.IsOneLine = True Then
                    Label(0).Visible = False
                    Label(1).Visible = False
                    Label(2).Visible = True
                    Label(3).Visible = True
                    ' A single row is centred vertically. Example: Height 74 and font height 13
                    ' give a row height of 17 and a top of 37 - 8 = 29.
                    rectLabelDown = New Rectangle(2, Height \ 2 - (Label(3).Font.Height + 4) \ 2, Width - 5, Label(3).Font.Height + 4)
                    MinimumWindowHeight = rectLabelDown.Height + 4
                Else
                    Label(0).Visible = True
                    Label(1).Visible = True
                    Label(2).Visible = True
                    Label(3).Visible = True

                    ' Both rows are centred as a block using the label heights from the previous
                    ' layout. Example: Height 74 and both _Height values 14 give an upper top of
                    ' (74 - 33) \ 2 = 20 and a lower top of 74 - (14 + 44 \ 2) = 38.
                    rectLabelUp = New Rectangle(2, (Height - (Label(1)._Height + Label(3)._Height + 5)) \ 2, Width - 5, Label(1).Font.Height + 4)
                    rectLabelDown = New Rectangle(2, Height - (Label(3)._Height + (Height - (Label(1)._Height + Label(3)._Height + 2)) \ 2), Width - 5, Label(3).Font.Height + 4)
                    MinimumWindowHeight = rectLabelUp.Height + rectLabelDown.Height + 6
                End If

            Case 2
                ' Size 4 is the floor of CalculateHeightFont's refit loops, so a row whose text
                ' never fitted is hidden here, and its band collapses to zero, giving the graph
                ' the space.
                If Label(3).Font.Size > 4 Then
                    Label(2).Visible = True
                    Label(3).Visible = True
                Else
                    Label(2).Visible = False
                    Label(3).Visible = False
                End If

                If Me.Opt.IsOneLine = True Then
                    Label(0).Visible = False
                    Label(1).Visible = False

                    If Label(3).Visible Then
                        ' The lower band is anchored to the bottom edge. Example: Height 74 and
                        ' font height 13 give a top of 54 and a height of 17.
                        rectLabelDown = New Rectangle(2, Height - Label(3).Font.Height - 7, Width - 5, Label(3).Font.Height + 4)
                    Else
                        rectLabelDown = New Rectangle(0, 0, 0, 0)
                    End If
                    rectLabelMiddle = New Rectangle(2, 2, Width - 5, Height - rectLabelDown.Height - 7)
                    MinimumWindowHeight = rectLabelDown.Height + 9
                Else
                    If Label(1).Font.Size > 4 Then
                        Label(0).Visible = True
                        Label(1).Visible = True
                    Else
                        Label(0).Visible = False
                        Label(1).Visible = False
                    End If

                    If Label(1).Visible Then
                        rectLabelUp = New Rectangle(2, 2, Width - 5, Label(1).Font.Height + 4)
                    Else
                        rectLabelUp = New Rectangle(0, 0, 0, 0)
                    End If

                    If Label(3).Visible Then
                        rectLabelDown = New Rectangle(2, Height - Label(3).Font.Height - 7, Width - 5, Label(3).Font.Height + 4)
                    Else
                        rectLabelDown = New Rectangle(0, 0, 0, 0)
                    End If

                    ' The graph takes what is left between the bands. Example: Height 74 with both
                    ' bands 17 high gives a top of 21 and a height of 74 - 17 - 9 - 17 = 31.
                    rectLabelMiddle = New Rectangle(2, rectLabelUp.Height + 4, Width - 5, Height - rectLabelDown.Height - 9 - rectLabelUp.Height)
                    MinimumWindowHeight = rectLabelUp.Height + rectLabelDown.Height + 11
                End If

        End Select

        ' Each row is split into two halves, and the right-hand label starts 6 pixels past the
        ' midpoint. Example: a row width of 212 gives half-widths of 103 and a right _Left of 112.
        ' A zero-sized band gives widths of -3.
        Label(0)._Top = rectLabelUp.Top + 2
        Label(1)._Top = rectLabelUp.Top + 2
        Label(0)._Width = rectLabelUp.Width \ 2 - 3
        Label(0)._Height = rectLabelUp.Height - 3
        Label(1)._Width = rectLabelUp.Width \ 2 - 3
        Label(1)._Height = rectLabelUp.Height - 3
        Label(1)._Left = rectLabelUp.Width \ 2 + 6

        Label(2)._Width = rectLabelDown.Width \ 2 - 3
        Label(3)._Width = rectLabelDown.Width \ 2 - 3
        Label(3)._Left = rectLabelDown.Width \ 2 + 6
        Label(2)._Height = rectLabelDown.Height - 3
        Label(3)._Height = rectLabelDown.Height - 3
        Label(2)._Top = rectLabelDown.Top + 2
        Label(3)._Top = rectLabelDown.Top + 2

    End Sub

    Private Sub Monitor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Asking the user is skipped whenever EndSessionQueried is nonzero. On No, the return
        ' leaves threads and timers running and nothing is saved.
        If Opt.GiveOutInquiryClosingProgram AndAlso _
           (EndSessionQueried = 0) AndAlso _
           MsgBox(Res.GetString("2", Lang_G), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then

            e.Cancel = True
            Return
        End If

        ' RefreshNI is stopped first. ProgramIsTerminate is set before ScanTimer stops, and
        ' ValueThread is aborted before the options and current report values are saved. Closing
        ' the mutex last frees the name for the next start.
        RefreshNI.Abort()
        ProgramIsTerminate = True
        ScanTimer.Stop()

        ValueThread.Abort()
        SaveOptions()
        LoadOrSaveCurrentReportValue(False)

        Mutex.Close()
    End Sub


#End Region

End Class
