Imports System.IO
Imports NUnit.Framework
Imports Traffic_Monitor

''' <summary>
''' Every test starts the real monitor in this process and shares its folder, its open forms and the
''' single-copy mutex name, so the fixture must not run beside other tests; each test ends with
''' Quit, which waits for that name to be free before the next Start.
''' </summary>
<TestFixture(), NonParallelizable()> Public Class MonitorTests

    ''' <summary>
    ''' Runs before each test, so each one starts with none of the files the monitor writes beside
    ''' the program; File.Delete raises no error for a file that is not there.
    ''' </summary>
    <SetUp()> Public Sub CleanStart()
        CleanFolder()
    End Sub

    ' A first start with no Config.xml shows the four labels with live values of the selected
    ' interface; Exit saves Config.xml, clears IsDamaged, and the next start restores the window's place.
    <Test()> Public Sub StartsCountsExitsAndRestores()
        Dim M As Monitor = Start()
        ' Start returns after the first scan tick; the extra 2.5 seconds let later ticks put live
        ' values into the labels before they are read.
        Threading.Thread.Sleep(2500)
        ' The labels belong to the UI thread, so their texts are copied out inside one Invoke.
        Dim Texts As String() = OnUI(M, Function() M.Label.Select(Function(L) L.Text).ToArray())
        ' The selected interface must be a name, neither empty nor "-1".
        Assert.That(M.SaveSelectedInterfaceName, [Is].Not.Empty.And.Not.EqualTo("-1"))
        Assert.That(Texts, Has.Some.Contains(":"))
        ' A place no default would give, set on the UI thread, so the second start can only match
        ' it by reading it back from Config.xml.
        OnUI(M, Sub() M.Location = New Point(123, 77))
        ' Quit also waits until the single-copy mutex name is free; without that the second Start
        ' below would find it taken.
        Quit(M)

        ' A plain text check that Exit wrote the IsDamaged key at all, before its value is read.
        Dim Config As String = File.ReadAllText(Path.Combine(Folder, "Config.xml"))
        StringAssert.Contains("IsDamaged", Config)
        ' Parses the written file with the library's XMLResource from the program folder, so the
        ' key is read by section and name rather than by its text form.
        Dim XML As New mmvLibrary.HelperClasses.XMLResource(Folder)
        XML.Create("Config", "Traffic_Monitor_ConfigFile", "", False)
        Assert.That(XML.MainNode.GetValue("ProgramWork", "IsDamaged", True), [Is].False)

        M = Start()
        ' Location is read on the UI thread after Start has returned, so after Monitor_Load has
        ' run.
        Assert.That(OnUI(M, Function() M.Location), [Is].EqualTo(New Point(123, 77)))
        Quit(M)
    End Sub

    ' A damaged Config.xml gets the message once and is put aside; the monitor starts from the default values.
    <Test()> Public Sub DamagedConfigStartsFromDefaults()
        ' The file is cut off inside an attribute, so it cannot be parsed; it sets NUD7 to 5,
        ' which a start from defaults must not pick up.
        File.WriteAllText(Path.Combine(Folder, "Config.xml"), "<?xml version=""1.0""?><Traffic_Monitor_ConfigFile><Namespace Name=""Page0""><Section Name=""Page0""><Value Key=""NUD7"">5</Value></Section></Namespace><Section Name=""Pa")
        ' Filled only by the Closer thread and read after Join, so the count is not taken while
        ' the thread still writes it.
        Dim Boxes As New List(Of Form)
        ' The message box shows during Start, before any Monitor form is open; this thread closes
        ' boxes until the monitor window appears and then ends.
        Dim Closer As New Threading.Thread(Sub()
                                               Do While Application.OpenForms.OfType(Of Monitor)().Count() = 0
                                                   ' A box closed before its loop runs stays open: it is closed again until it has gone.
                                                   Dim Box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType().Name.Contains("MessageBox"))
                                                   ' Invoke needs the box's handle; a box without one
                                                   ' yet is left for the next round.
                                                   If Box IsNot Nothing AndAlso Box.IsHandleCreated Then
                                                       ' A box closed more than once is counted once, so
                                                       ' the count is of boxes shown, not of Close calls.
                                                       If Not Boxes.Contains(Box) Then Boxes.Add(Box)
                                                       OnUI(Box, Sub() Box.Close())
                                                   End If
                                                   Threading.Thread.Sleep(200)
                                               Loop
                                           End Sub) With {.IsBackground = True}
        ' Started before Start so the box, which holds up the start, is closed while Start polls
        ' for the window.
        Closer.Start()
        Dim M As Monitor = Start()
        ' Start returns a Monitor that is among the open forms, so the Closer's loop ends at its
        ' next round and Join returns.
        Closer.Join()
        ' Read before Quit, while the options belong to a live monitor.
        Dim NUD7 As Integer = M.Opt.NUD7
        Quit(M)
        ' Exactly one box: the damaged file is reported once, however often that box had to be
        ' closed.
        Assert.That(Boxes.Count, [Is].EqualTo(1))
        ' 2 is the default, not the 5 written into the damaged file.
        Assert.That(NUD7, [Is].EqualTo(2))
        ' The damaged text was put aside under Config.xml.bad, still starting as it was written.
        StringAssert.StartsWith("<?xml", File.ReadAllText(Path.Combine(Folder, "Config.xml.bad")))
        ' Exit wrote a new Config.xml from the defaults.
        StringAssert.Contains("IsDamaged", File.ReadAllText(Path.Combine(Folder, "Config.xml")))
    End Sub

    ' GetValueString: bytes show in KB below a million and MB above, bits in Kbit, volumes in the LU_Type unit;
    ' CB6 chooses between the value alone, value and unit, and the short name before it.
    <Test()> Public Sub ValueTextFollowsUnitsAndFormat()
        Dim M As Monitor = Start()
        ' Options, counters and calls all run in one UI-thread delegate; Name and Value are filled
        ' by each GetValueString call, and Value is kept from the last one.
        Dim Texts As String() = OnUI(M, Function()
                                            Dim Name As String = Nothing, Value As String = Nothing
                                            ' CB6 = 2 asks for value and unit; with IsKbSet off,
                                            ' CV(5) shows as bytes in KB or MB.
                                            M.Opt.CB6 = 2 : M.Opt.IsKbSet = False
                                            ' 512 bytes / 1024 = 0.50, in the unit of resource
                                            ' entry "2".
                                            M.CV(5) = 512 : Dim KB As String = M.GetValueString(5, Name, Value)
                                            ' 3145728 bytes = 3 × 1048576, above a million, so
                                            ' 3.00 in the unit of entry "8".
                                            M.CV(5) = 3145728 : Dim MB As String = M.GetValueString(5, Name, Value)
                                            M.Opt.IsKbSet = True
                                            ' With IsKbSet on, 2048 bytes × 8 / 1024 = 16.00 in
                                            ' the unit of entry "3".
                                            M.CV(5) = 2048 : Dim Kbit As String = M.GetValueString(5, Name, Value)
                                            ' LU_Type 2 shows CV(12) in entry "10"'s unit:
                                            ' 3221225472 = 3 × 1024³, so 3.00.
                                            M.LU_Type = 2 : M.CV(12) = 3221225472 : Dim GB As String = M.GetValueString(12, Name, Value)
                                            ' CB6 = 0 gives the number alone; CB6 = 3 puts short
                                            ' name "13" and ": " before it.
                                            M.Opt.CB6 = 0 : Dim Bare As String = M.GetValueString(12, Name, Value)
                                            M.Opt.CB6 = 3 : Dim Named As String = M.GetValueString(12, Name, Value)
                                            ' Value, left by the CB6 = 3 call, holds value and
                                            ' unit, the same text as the CB6 = 2 result for
                                            ' CV(12).
                                            Return New String() {KB, MB, Kbit, GB, Bare, Named, Value}
                                        End Function)
        Quit(M)
        ' Expected texts are built from the monitor's own resource and ToString("0.00"), so they
        ' match whatever language and decimal separator are in use.
        Dim Res As mmvLibrary.HelperClasses.Resource = Monitor.Res
        Assert.That(Texts(0), [Is].EqualTo((0.5).ToString("0.00") & " " & Res.GetString("2", "NAME_TYPE")))
        Assert.That(Texts(1), [Is].EqualTo((3).ToString("0.00") & " " & Res.GetString("8", "NAME_TYPE")))
        Assert.That(Texts(2), [Is].EqualTo((16).ToString("0.00") & " " & Res.GetString("3", "NAME_TYPE")))
        Assert.That(Texts(3), [Is].EqualTo((3).ToString("0.00") & " " & Res.GetString("10", "NAME_TYPE")))
        Assert.That(Texts(4), [Is].EqualTo((3).ToString("0.00")))
        Assert.That(Texts(5), [Is].EqualTo(Res.GetString("13", "SHORT_NAMES_COUNTERS") & ": " & (3).ToString("0.00")))
        Assert.That(Texts(6), [Is].EqualTo(Texts(3)))
    End Sub

    ' SaveOptions and LoadOptions keep every kind of value: numbers, flags, texts, fonts, colours and byte lists.
    <Test()> Public Sub OptionsSurviveSaveAndLoad()
        Dim M As Monitor = Start()
        Dim Back As Object() = OnUI(M, Function()
                                           ' One value of each stored kind, all set and saved
                                           ' inside one UI-thread delegate.
                                           M.Opt.NUD8 = 42 : M.Opt.IsKbSet = True : M.Opt.OSD_PathToIcon = "icon.ico"
                                           M.Opt.LabelFont = New Font("Arial", 12, FontStyle.Italic) : M.Opt.Colors(40) = Color.FromArgb(10, 20, 30)
                                           M.Opt.OSD_CountersQueue = New Byte() {3, 1, 2} : M.LU_Type = 2
                                           M.SaveOptions()
                                           ' Every value is then overwritten with something else,
                                           ' so what LoadOptions brings back can only come from
                                           ' the saved file.
                                           M.Opt.NUD8 = 1 : M.Opt.IsKbSet = False : M.Opt.OSD_PathToIcon = "" : M.Opt.LabelFont = Nothing
                                           M.Opt.Colors(40) = Color.Empty : M.Opt.OSD_CountersQueue = Nothing : M.LU_Type = 0
                                           M.LoadOptions()
                                           Return New Object() {M.Opt.NUD8, M.Opt.IsKbSet, M.Opt.OSD_PathToIcon, M.Opt.LabelFont, M.Opt.Colors(40).ToArgb(), M.Opt.OSD_CountersQueue, M.LU_Type}
                                       End Function)
        Quit(M)
        Assert.That(Back(0), [Is].EqualTo(42))
        Assert.That(Back(1), [Is].True)
        Assert.That(Back(2), [Is].EqualTo("icon.ico"))
        ' The loaded font is a new object, so it is compared by size and style.
        Assert.That(CType(Back(3), Font).Size, [Is].EqualTo(12))
        Assert.That(CType(Back(3), Font).Italic, [Is].True)
        ' Colours are compared by ToArgb, since Color equality also looks at the colour's name and
        ' kind, not only its channels.
        Assert.That(Back(4), [Is].EqualTo(Color.FromArgb(10, 20, 30).ToArgb()))
        Assert.That(Back(5), [Is].EqualTo(New Byte() {3, 1, 2}))
        ' LU_Type is a Byte, so the expected 2 is a Byte too.
        Assert.That(Back(6), [Is].EqualTo(CByte(2)))
    End Sub

    ' CreatePCC keeps a saved interface that exists and falls back to the first one for a name that does not.
    <Test()> Public Sub InterfaceChoiceKeepsKnownNamesOnly()
        Dim M As Monitor = Start()
        Dim Chosen As String() = OnUI(M, Function()
                                             ' The last instance name stands for a saved choice
                                             ' that exists; on a machine with one interface it is
                                             ' also the first, and both checks pass alike.
                                             Dim Names As String() = M.PCC.GetInstanceNames()
                                             M.SaveSelectedInterfaceName = Names(Names.Length - 1)
                                             ' Each CreatePCC runs with the name set just before
                                             ' it; the second gets a name no instance has.
                                             M.CreatePCC()
                                             Dim Kept As String = M.SaveSelectedInterfaceName
                                             M.SaveSelectedInterfaceName = "no such interface"
                                             M.CreatePCC()
                                             ' Expected and chosen come in pairs: last name with
                                             ' kept name, first name with the name after the
                                             ' fallback.
                                             Return New String() {Names(Names.Length - 1), Kept, Names(0), M.SaveSelectedInterfaceName}
                                         End Function)
        Quit(M)
        Assert.That(Chosen(1), [Is].EqualTo(Chosen(0)))
        Assert.That(Chosen(3), [Is].EqualTo(Chosen(2)))
    End Sub

    ' Each tick the session clock runs and carries seconds into minutes and hours; the timer stops while paused.
    <Test()> Public Sub ClocksCarryAndPause()
        Dim M As Monitor = Start()
        Dim Clocks As Integer() = OnUI(M, Function()
                                              ' Worked case: session 0:59:59 and timer 0:00:59;
                                              ' one running tick gives 1:00:00 and 0:01:00.
                                              M.GTimeHour = 0 : M.GTimeMinute = 59 : M.GTimeSecond = 59
                                              M.MTimeHour = 0 : M.MTimeMinute = 0 : M.MTimeSecond = 59
                                              M.TimeIsPaused = False
                                              ' The handler is called directly by reflection with
                                              ' no sender; both calls run in the same delegate as
                                              ' the setup.
                                              Invoke(M, "ScanTimer_Elapsed", Nothing, EventArgs.Empty)
                                              Dim Running As Integer() = {M.GTimeHour, M.GTimeMinute, M.GTimeSecond, M.MTimeMinute, M.MTimeSecond}
                                              ' Paused, a second tick leaves the timer at 0:01:00
                                              ' while the session clock moves on to 1:00:01.
                                              M.TimeIsPaused = True
                                              Invoke(M, "ScanTimer_Elapsed", Nothing, EventArgs.Empty)
                                              Return Running.Concat({M.MTimeMinute, M.MTimeSecond, M.GTimeSecond}).ToArray()
                                          End Function)
        Quit(M)
        Assert.That(Clocks, [Is].EqualTo(New Integer() {1, 0, 0, 1, 0, 1, 0, 1}))
    End Sub

    ' The tray gauges are repainted from the counters; hovering shows the speeds, totals, IP and clocks
    ' under their own names; a left click hides and shows the window.
    <Test()> Public Sub TrayIconsShowAndToggleTheWindow()
        Dim M As Monitor = Start()
        ' Waits a second so ticks have repainted the tray gauges from live counters.
        Threading.Thread.Sleep(1000)
        Dim Tip As String = OnUI(M, Function()
                                        ' The hover handler is called directly with NotifyIcon1 as
                                        ' sender; it fills the tooltip's text, which is read in
                                        ' the same delegate.
                                        Invoke(M, "NotifyIcons_1_2_MouseMove", M.NotifyIcon1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                                        Return M.ToolTip.Text
                                    End Function)
        Dim Icon As Icon = OnUI(M, Function() M.NotifyIcon1.Icon)
        Dim Left As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        Dim Shown As Boolean() = OnUI(M, Function()
                                             ' Two left-button MouseUp calls in one delegate: the
                                             ' first hides the window, the second shows it again,
                                             ' so the pair reads {False, True}.
                                             Invoke(M, "NotifyIcons_1_2_MouseUp", M.NotifyIcon1, Left)
                                             Dim Hidden As Boolean = M.Visible
                                             Invoke(M, "NotifyIcons_1_2_MouseUp", M.NotifyIcon1, Left)
                                             Return New Boolean() {Hidden, M.Visible}
                                         End Function)
        ' The short names are read after the calls, on the test thread, and used to find each
        ' entry in the tip.
        Dim Names As String() = M.ShortNameCounters
        Quit(M)
        Assert.That(Icon.Size, [Is].EqualTo(New Size(16, 16)))
        ' Entries 1, 2, 10 to 15 and 0 must each show as "name: "; entry 8 must not.
        For Each Index As Integer In New Integer() {1, 2, 10, 11, 12, 13, 0, 14, 15}
            StringAssert.Contains(Names(Index) & ": ", Tip)
        Next
        StringAssert.DoesNotContain(Names(8) & ": ", Tip)
        Assert.That(Shown, [Is].EqualTo(New Boolean() {False, True}))
    End Sub

    ' With both tray icons set to "do not show", the first is forced on and shown.
    <Test()> Public Sub BothTrayIconsOffStillShowTheFirst()
        Dim M As Monitor = Start()
        Dim Shown As Boolean() = OnUI(M, Function()
                                             ' Both set to 0; ApplyOptions runs in the same
                                             ' delegate, and its results are read there.
                                             M.Opt.NI_CST = 0 : M.Opt.NI_ICT = 0
                                             M.ApplyOptions()
                                             Return New Boolean() {M.Opt.NI_CST = 1, M.NotifyIcon1.Visible, M.NotifyIcon2.Visible}
                                         End Function)
        Quit(M)
        ' NI_CST is forced to 1 and only NotifyIcon1 is visible.
        Assert.That(Shown, [Is].EqualTo(New Boolean() {True, True, False}))
    End Sub

    ' The graph-only view lays its graph over the whole window when chosen, and again after a resize.
    <Test()> Public Sub GraphOnlyViewFillsTheWindow()
        Dim M As Monitor = Start()
        Dim Rects As Rectangle() = OnUI(M, Function()
                                               ' ViewGWindow 0 is the graph-only view;
                                               ' CalculateHeightFont lays it out into the private
                                               ' rectLabelMiddle field, read by reflection.
                                               M.Opt.ViewGWindow = 0
                                               M.CalculateHeightFont()
                                               Dim Chosen As Rectangle = CType(Field(M, "rectLabelMiddle"), Rectangle)
                                               ' After the width grows by 40 nothing else is
                                               ' called: the resize alone must renew the field.
                                               M.Width += 40
                                               ' The first expected rectangle uses Width - 45, the
                                               ' width before the resize less 5; a 200-wide window
                                               ' gives 195 before and 235 after.
                                               Return New Rectangle() {Chosen, New Rectangle(2, 2, M.Width - 45, M.Height - 5), CType(Field(M, "rectLabelMiddle"), Rectangle), New Rectangle(2, 2, M.Width - 5, M.Height - 5)}
                                           End Function)
        Quit(M)
        Assert.That(Rects(0), [Is].EqualTo(Rects(1)))
        Assert.That(Rects(2), [Is].EqualTo(Rects(3)))
    End Sub

End Class
