Imports System.IO
Imports System.Reflection
Imports NUnit.Framework
Imports Traffic_Monitor
Imports mmvLibrary.mmvContextMenu

' The main menu, the label menu, the info panel, the help window, the about dialog, window behaviour, language and
' error handling. Menu items are clicked through the menu itself: it pops up (its Popup handler runs) and the
' item is picked as a mouse release picks it.
<TestFixture(), NonParallelizable()> Public Class MenusTests

    ''' <summary>
    ''' Tests add German.txt and Foobar.txt to this folder, and the tear-down removes them again.
    ''' </summary>
    Private ReadOnly LanguageFolder As String = Path.Combine(Folder, "Language")

    ''' <summary>
    ''' Runs before every test, so each one starts from the folder state that CleanFolder leaves.
    ''' </summary>
    <SetUp()> Public Sub CleanStart()
        CleanFolder()
    End Sub

    ''' <summary>
    ''' File.Delete does not throw for a missing file, so this runs safely after tests that never
    ''' wrote these languages.
    ''' </summary>
    <TearDown()> Public Sub DropLanguages()
        File.Delete(Path.Combine(LanguageFolder, "German.txt"))
        File.Delete(Path.Combine(LanguageFolder, "Foobar.txt"))
    End Sub

    ' Reset totals rebases the user counters, reset session time zeroes the timer, pause is checked when the
    ' menu shows again, reset peaks clears them, show/hide toggles the window with its text, the info panel opens
    ' at the window's corner.
    <Test()> Public Sub MainMenuItemsDoWhatTheySay()
        Dim M As Monitor = Start()
        Dim CM As ContextMenu = CType(Field(M, "CM"), ContextMenu)
        Dim Res As mmvLibrary.HelperClasses.Resource = Monitor.Res
        ' Every step runs in one call on the monitor's UI thread. The results are gathered into an
        ' array and checked only after Quit.
        Dim R As Object() = OnUI(M, Function()
                                        ' The saved values are made nonzero first, so that their
                                        ' reset to 0 by item 0 can be seen.
                                        M.SaveLastCV_12 = 11 : M.SaveLastCV_13 = 12
                                        Pick(M, CM, 0)
                                        ' Item 0 should zero both saved values and rebase the
                                        ' offsets on the current CV(8) and CV(9).
                                        Dim Totals As Boolean = M.SaveLastCV_12 = 0 AndAlso M.SaveLastCV_13 = 0 AndAlso M.OffsetValueCV12 = M.CV(8) AndAlso M.OffsetValueCV13 = M.CV(9)
                                        M.MTimeMinute = 3 : M.MTimeSecond = 5
                                        Pick(M, CM, 2)
                                        ' Starting from 3 minutes and 5 seconds, the sum is 0 only
                                        ' if item 2 zeroed both fields.
                                        Dim Timer As Integer = M.MTimeMinute + M.MTimeSecond
                                        Pick(M, CM, 3)
                                        ' The pause item's check is read after the menu pops up
                                        ' again, because its Popup handler sets the checks.
                                        CM.Show(M, Point.Empty)
                                        Dim Checked As Boolean = CM.MenuItems.Items(3).Checked
                                        CM.Close()
                                        ' Both peaks start at 10^15, so any value the reset leaves
                                        ' is smaller.
                                        M.CV(5) = 1000000000000000 : M.CV(6) = 1000000000000000
                                        Pick(M, CM, 5)
                                        Dim Peaks As Boolean = M.CV(5) < 1000000000000000 AndAlso M.CV(6) < 1000000000000000
                                        ' Picking item 10 hides the window. The next popup shows
                                        ' its text as the show text (MENU key 30); picking it
                                        ' again brings back the hide text (key 29).
                                        Pick(M, CM, 10)
                                        Dim Hidden As Boolean = M.Visible
                                        CM.Show(M, Point.Empty)
                                        Dim ShowText As String = CM.MenuItems.Items(10).Text
                                        CM.Close()
                                        Pick(M, CM, 10)
                                        CM.Show(M, Point.Empty)
                                        Dim HideText As String = CM.MenuItems.Items(10).Text
                                        CM.Close()
                                        Pick(M, CM, 12)
                                        Dim Panel As mmvLibrary.Windows.Forms.ToolTip = CType(Field(M, "InfTip"), mmvLibrary.Windows.Forms.ToolTip)
                                        ' The last element is True only if item 12 opened InfTip
                                        ' at the window's own location.
                                        Return New Object() {Totals, Timer, M.TimeIsPaused, Checked, Peaks, Hidden, ShowText, M.Visible, HideText, Panel.Position = M.Location}
                                    End Function)
        Quit(M)
        ' The expected values follow the array order. For example, Timer is 0 and the pause check
        ' is True.
        Assert.That(R, [Is].EqualTo(New Object() {True, 0, True, True, True, False, Res.GetString("30", "MENU"), True, Res.GetString("29", "MENU"), True}))
    End Sub

    ' Fast options: a toggle is applied at once and saved in Config.xml, and its check follows the option; the
    ' language submenu lists the language files with the chosen one marked; the extra submenu reads and toggles
    ' the two registry values.
    <Test()> Public Sub FastOptionsApplySaveListLanguagesAndToggleRegistry()
        ' A copy of English.txt named German.txt gives the languages submenu a second entry to
        ' list.
        File.Copy(Path.Combine(LanguageFolder, "English.txt"), Path.Combine(LanguageFolder, "German.txt"))
        Dim M As Monitor = Start()
        Dim Fast As ContextMenu = CType(Field(M, "CM_FastOptions"), ContextMenu)
        Dim Languages As ContextMenu = CType(Field(M, "CM_FastChangeLanguages"), ContextMenu)
        Dim Ex As ContextMenu = CType(Field(M, "CM_Ex"), ContextMenu)
        Dim R As Object() = OnUI(M, Function()
                                        ' Item 1 turns resizing off, and this is saved as
                                        ' Page3/FixSizeWindow = True in Config.xml.
                                        Pick(M, Fast, 1)
                                        Dim Resizable As Boolean = M.AllowResizeWindow
                                        ' Item 9 is picked twice, so the move option ends where it
                                        ' started. Its check then reads False while
                                        ' AllowMoveWindow is True, just as item 1 reads True while
                                        ' resizing is off.
                                        Pick(M, Fast, 9)
                                        Dim Movable As Boolean = M.AllowMoveWindow
                                        Pick(M, Fast, 9)
                                        Fast.Show(M, Point.Empty)
                                        Dim Checks As Boolean() = {Fast.MenuItems.Items(1).Checked, Fast.MenuItems.Items(9).Checked}
                                        Fast.Close()
                                        Dim Names As New List(Of String)
                                        ' The names come from the files in LanguageFolder, and the
                                        ' test expects exactly English and German in that order.
                                        For i As Integer = 0 To Languages.MenuItems.Items.Count - 1
                                            Names.Add(Languages.MenuItems.Items(i).Text)
                                        Next
                                        ' The chosen language is marked by its item's back colour,
                                        ' which is expected to be Lime at alpha 80.
                                        Dim Marked As Color = Languages.MenuItems.Items(Names.IndexOf("English")).BackColor
                                        ' A value of -1 only reads the registry value; the restore
                                        ' further down writes 1 for True and 0 for False through
                                        ' Convert.ToInt32.
                                        Dim Before As Boolean() = {M.IE_ShowImages(-1), M.IE_ShowFlash(-1)}
                                        ' Ex items 0 and 1 each flip one registry value, so After
                                        ' should be the inverse of Before.
                                        Pick(M, Ex, 0)
                                        Pick(M, Ex, 1)
                                        Dim After As Boolean() = {M.IE_ShowImages(-1), M.IE_ShowFlash(-1)}
                                        Ex.Show(M, Point.Empty)
                                        Dim ExChecks As Boolean() = {Ex.MenuItems.Items(0).Checked, Ex.MenuItems.Items(1).Checked}
                                        Ex.Close()
                                        ' The registry values are written back as they were read,
                                        ' so the test leaves the machine's settings unchanged.
                                        M.IE_ShowImages(Convert.ToInt32(Before(0))) : M.IE_ShowFlash(Convert.ToInt32(Before(1)))
                                        Return New Object() {Resizable, Movable, M.AllowMoveWindow, Checks, Names.ToArray(), Marked, Before, After, ExChecks}
                                    End Function)
        ' A second XMLResource on the same folder reads Config.xml as the monitor saved it. This
        ' happens before Quit, so only the toggle's own save is seen.
        Dim XML As New mmvLibrary.HelperClasses.XMLResource(Folder)
        XML.Create("Config", "Traffic_Monitor_ConfigFile", "", False)
        Quit(M)
        Assert.That(R(0), [Is].False)
        Assert.That(R(1), [Is].False)
        Assert.That(R(2), [Is].True)
        Assert.That(R(3), [Is].EqualTo(New Boolean() {True, False}))
        Assert.That(XML.MainNode.NamespaceNode("Page3").GetValue("Page3", "FixSizeWindow", False), [Is].True)
        Assert.That(R(4), [Is].EqualTo(New String() {"English", "German"}))
        Assert.That(R(5), [Is].EqualTo(Color.FromArgb(80, Color.Lime)))
        Dim Was As Boolean() = CType(R(6), Boolean())
        ' The expected values are derived from those read before, so the check holds whatever the
        ' registry started with.
        Assert.That(R(7), [Is].EqualTo(New Boolean() {Not Was(0), Not Was(1)}))
        Assert.That(R(8), [Is].EqualTo(R(7)))
    End Sub

    ' A right click on a label lists the 30 counters with the shown one disabled and underlined; picking one
    ' makes the label show it; the commands below the counters leave it as it is.
    <Test()> Public Sub LabelMenuChoosesTheCounter()
        Dim M As Monitor = Start()
        Dim R As Object() = OnUI(M, Function()
                                        Dim L As SpecLabel = M.Label(1)
                                        Dim Shown As Integer = L.SelectedCounterIndex
                                        ' The move comes first, so the label sees the cursor two
                                        ' pixels inside its corner before the right-button release
                                        ' opens CM2.
                                        Invoke(L, "Control_MouseMove", M, New MouseEventArgs(MouseButtons.None, 0, L._Left + 2, L._Top + 2, 0))
                                        Invoke(L, "Control_MouseUp", M, New MouseEventArgs(MouseButtons.Right, 1, L._Left + 2, L._Top + 2, 0))
                                        Dim CM2 As ContextMenu = CType(Field(L, "CM2"), ContextMenu)
                                        ' The item at the shown counter's index is expected to be
                                        ' disabled and underlined, so the current counter cannot
                                        ' be picked again.
                                        Dim Item As MenuItem = CM2.MenuItems.Items(Shown)
                                        ' Item 29 is the thirtieth counter, and its text comes
                                        ' from NAMES_COUNTERS key "30", since the keys count from
                                        ' 1.
                                        Dim Listed As Object() = {CM2.IsShow, CM2.MenuItems.Items(29).Text, Item.Enabled, Item.Font.Underline}
                                        Pick(M, CM2, 8)
                                        Dim Chosen As Object() = {L.SelectedCounterIndex, L.Text = M.GetValueString(8, Nothing, Nothing)}
                                        ' A second right click opens the menu again. CM2 is read
                                        ' from the field afresh, and its last item, one of the
                                        ' commands below the counters, must leave
                                        ' SelectedCounterIndex at 8.
                                        Invoke(L, "Control_MouseUp", M, New MouseEventArgs(MouseButtons.Right, 1, L._Left + 2, L._Top + 2, 0))
                                        CM2 = CType(Field(L, "CM2"), ContextMenu)
                                        Pick(M, CM2, CM2.MenuItems.Items.Count - 1)
                                        Return Listed.Concat(Chosen).Concat({L.SelectedCounterIndex}).ToArray()
                                    End Function)
        Quit(M)
        Assert.That(R, [Is].EqualTo(New Object() {True, Monitor.Res.GetString("30", "NAMES_COUNTERS"), False, True, 8, True, 8}))
    End Sub

    ' A text colour chosen from a label's Colours submenu is kept in the options, so the next ApplyOptions and
    ' save keep it.
    <Test()> Public Sub LabelMenuColourIsKeptInTheOptions()
        Dim M As Monitor = Start()
        Dim L As SpecLabel = M.Label(1)
        Dim At As New MouseEventArgs(MouseButtons.Right, 1, L._Left + 2, L._Top + 2, 0)
        OnUI(M, Sub()
                    Invoke(L, "Control_MouseMove", M, At)
                    ' The same right-click arguments also go through the window's MouseDown before
                    ' the label's MouseUp, in the order a real click takes.
                    Invoke(M, "Monitor_MouseDown", M, At)
                    Invoke(L, "Control_MouseUp", M, At)
                    ' Index 31 lies past the 30 counter items (0 to 29) and opens the Colours
                    ' submenu.
                    Invoke(Field(L, "CM2"), "OpenSubMenu", 31)
                End Sub)
        Dim CM_Color As ContextMenu = CType(Field(L, "CM_Color"), ContextMenu)
        ' Picking the colour item shows a modal dialog that blocks the UI thread until it closes.
        ' So the pick is queued with BeginInvoke, and this thread looks for the dialog.
        Dim Picked As IAsyncResult = M.BeginInvoke(New Action(Sub() Invoke(CM_Color, "PerformClick", CM_Color.MenuItems.Items(1))))
        Dim Dialog As Form = Nothing
        Assert.That(WaitFor(M, Function()
                                   ' The colour dialog is found by the type name of its form,
                                   ' DialogForm, among the open forms.
                                   Dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType().Name = "DialogForm")
                                   Return Dialog IsNot Nothing
                               End Function))
        OnUI(Dialog, Sub()
                         ' The form's owner field holds the dialog object. Its private
                         ' UpdateControls sets the colour, and its OK button closes it, both
                         ' reached by reflection.
                         Dim CD As Object = Field(Dialog, "owner")
                         Invoke(CD, "UpdateControls", Color.Red)
                         CType(Field(CD, "okButton"), Button).PerformClick()
                     End Sub)
        ' EndInvoke waits until the queued pick has returned from the closed dialog.
        M.EndInvoke(Picked)
        Dim Kept As Integer() = OnUI(M, Function()
                                            M.ApplyOptions()
                                            ' ApplyOptions re-applies the stored options, so a
                                            ' colour held only on the label and not in
                                            ' Opt.Colors(23) would be replaced here.
                                            Return New Integer() {M.Opt.Colors(23).ToArgb(), L.ForeColor.ToArgb()}
                                        End Function)
        Quit(M)
        Assert.That(Kept, [Is].EqualTo(New Integer() {Color.Red.ToArgb(), Color.Red.ToArgb()}))
    End Sub

    ' Resting on the window opens the panel after the delay at the cursor; it follows the row under the cursor,
    ' a right click in the marker column marks that row, and leaving closes it.
    <Test()> Public Sub InfoPanelOpensFollowsAndCloses()
        Dim M As Monitor = Start()
        OnUI(M, Sub()
                    M.Opt.NUD7 = 1
                    Invoke(M, "Monitor_MouseEnter", M, EventArgs.Empty)
                    Invoke(M, "Monitor_MouseMove", M, New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
                End Sub)
        ' InfTip is created by the hover timer, not by the calls above, so the test polls until it
        ' appears.
        Assert.That(WaitFor(M, Function() Field(M, "InfTip") IsNot Nothing))
        Dim R As Object() = OnUI(M, Function()
                                        Dim Panel As mmvLibrary.Windows.Forms.ToolTip = CType(Field(M, "InfTip"), mmvLibrary.Windows.Forms.ToolTip)
                                        ' InfCursorPos holds the rows' top positions, so adding 5
                                        ' to row 8's top puts the cursor inside row 8.
                                        Dim Y As Integer = CType(Field(M, "InfCursorPos"), Integer())(8) + 5
                                        Dim Mark As Byte = M.MarkerBits(8)
                                        ' At x = 100 the cursor is over the row's text, while the
                                        ' right click below at x = 30 falls in the marker column.
                                        Invoke(M, "InfTip_MouseMove", Panel, New MouseEventArgs(MouseButtons.None, 0, 100, Y, 0))
                                        Panel.Refresh()
                                        Dim Row As Integer = CInt(Field(M, "InfTipCursorIndex"))
                                        Invoke(M, "InfTip_MouseUp", Panel, New MouseEventArgs(MouseButtons.Right, 1, 30, Y, 0))
                                        ' Comparing with the bit read before makes the check pass
                                        ' from either starting state of the marker.
                                        Dim Marked As Boolean = M.MarkerBits(8) <> Mark
                                        ' The hover timer ticking again while the panel is open opens no second one.
                                        Invoke(M, "InfTip_Timer_Elapsed", M, EventArgs.Empty)
                                        Marked = Marked AndAlso Field(M, "InfTip") Is Panel
                                        ' The panel must be visible at the width of 332 the test
                                        ' expects.
                                        Dim Place As Boolean = Panel.GetControl().Visible AndAlso Panel.Width = 332
                                        M.ToolTip.Close()
                                        Invoke(M, "InfTip_MouseLeave", Panel, EventArgs.Empty)
                                        Return New Object() {Place, Row, Marked, Field(M, "InfTip") Is Nothing}
                                    End Function)
        Quit(M)
        Assert.That(R, [Is].EqualTo(New Object() {True, 8, True, True}))
    End Sub

    ' F1 opens one help window with the short and full names; resting on a row shows its tooltip; OK closes it.
    <Test()> Public Sub HelpWindowShowsNamesTooltipsAndCloses()
        Dim M As Monitor = Start()
        Dim R As Object() = OnUI(M, Function()
                                        ' ProcessDialogKey is called directly with F1, as the form
                                        ' does for that key.
                                        Invoke(M, "ProcessDialogKey", Keys.F1)
                                        Dim Help As Form = CType(Field(M, "HelpWindow"), Form)
                                        ' A second F1 must reuse the window: the field still holds
                                        ' the same object.
                                        Invoke(M, "ProcessDialogKey", Keys.F1)
                                        Dim One As Boolean = Field(M, "HelpWindow") Is Help
                                        Dim Names As String() = CType(Field(M, "NameCounters"), String())
                                        ' The rows are 14 pixels high from y = 3, so 3 + 5 × 14 +
                                        ' 2 = 75 lies two pixels into row 5.
                                        Dim Row5 As New MouseEventArgs(MouseButtons.None, 0, 120, 3 + 5 * 14 + 2, 0)
                                        Invoke(M, "HelpWindow_MouseMove", Help, Row5)
                                        ' The same move is sent twice; the tooltip text is read
                                        ' only after the second one.
                                        Invoke(M, "HelpWindow_MouseMove", Help, Row5)
                                        Dim Tip As String = M.ToolTip.Text
                                        Dim Visible As Boolean = Help.Visible
                                        CType(Help.Controls(0), Button).PerformClick()
                                        ' Index 30 of the names matches resource key "31", since
                                        ' the keys count from 1. After OK, the field must be
                                        ' Nothing and the form disposed.
                                        Return New Object() {Visible, One, Names(30), M.ShortNameCounters(30), Tip, Field(M, "HelpWindow") Is Nothing, Help.IsDisposed}
                                    End Function)
        Quit(M)
        Dim Res As mmvLibrary.HelperClasses.Resource = Monitor.Res
        Assert.That(R, [Is].EqualTo(New Object() {True, True, Res.GetString("31", "NAMES_COUNTERS"), Res.GetString("31", "SHORT_NAMES_COUNTERS"), Res.GetString("6", "TOOL_TIP"), True, True}))
    End Sub

    ' The About item shows the name, texts, version and build date, with the English credits for English.
    <Test()> Public Sub AboutShowsTheTexts()
        Dim M As Monitor = Start()
        Dim Text As String = OnUI(M, Function()
                                         ' Item 17 of the main menu opens About. Single fails the
                                         ' test if no About dialog, or more than one, is open.
                                         Pick(M, CType(Field(M, "CM"), ContextMenu), 17)
                                         Dim About As Form = Application.OpenForms.OfType(Of mmvLibrary.Dialogs.About)().Single()
                                         ' The caption and every child control's text are joined,
                                         ' so each expected text can be found with Contains.
                                         Dim Body As String = About.Text & String.Join("|", About.Controls.Cast(Of Control).Select(Function(C) C.Text))
                                         About.Close()
                                         Return Body
                                     End Function)
        Quit(M)
        For Each Key As String In New String() {"1", "2", "3", "4", "5", "6"}
            StringAssert.Contains(Monitor.Res.GetString(Key, "ABOUT"), Text)
        Next
        StringAssert.Contains(Application.ProductVersion, Text)
        StringAssert.Contains(CStr(Field(M, "BuildDate")), Text)
        ' The English credits line is expected because English is the language in use.
        StringAssert.Contains("The main beta-tester:", Text)
    End Sub

    ' The magnetic border snaps the window to the edge; opacity and topmost follow the options; idle traffic
    ' hides the window after the set time and traffic brings it back; a lost interface hides it until one is found.
    <Test()> Public Sub WindowFollowsBorderOpacityTopmostIdleAndInterface()
        Dim M As Monitor = Start()
        Dim R As Object() = OnUI(M, Function()
                                        M.Opt.MagneticBorder = True : M.Opt.NUD12 = 10
                                        ' With a 10-pixel magnetic border, x = 6 lies inside it,
                                        ' so the window is expected to snap to Left = 0.
                                        M.Location = New Point(6, 300)
                                        Dim Snapped As Integer = M.Left
                                        ' With alpha on, NUD10 = 20 gives an expected opacity of
                                        ' 0.8, that is 1 − 20/100.
                                        M.Opt.UseAlphaWindow = True : M.Opt.NUD10 = 20 : M.Opt.TopMostWindow = False
                                        M.ApplyOptions()
                                        M.Opt.NUD15 = 100000 : M.Opt.NUD11 = 2 : M.Opt.HideAtIdleTimes = True
                                        ' The private hide counter is zeroed, so the count of idle
                                        ' calls starts from nothing.
                                        SetField(M, "DelayHideWindow", 0)
                                        ' Three SetNotifyIcon calls follow, with NUD11 = 2 and
                                        ' NUD15 = 100000. The window is expected visible after the
                                        ' first, hidden after the second and shown again after the
                                        ' third.
                                        Invoke(M, "SetNotifyIcon", 0L, 0L)
                                        Dim Early As Boolean = M.Visible
                                        Invoke(M, "SetNotifyIcon", 200000L, 200000L)
                                        Dim Idle As Boolean = M.Visible
                                        Invoke(M, "SetNotifyIcon", 200000L, 200000L)
                                        Dim Busy As Boolean = M.Visible
                                        M.Opt.HideAtIdleTimes = False
                                        M.Opt.HideWindowInterfacesIsNothing = True
                                        ' A name that matches no interface makes the scan find
                                        ' none, and with HideWindowInterfacesIsNothing the window
                                        ' hides. After CreatePCC, the next scan must show it
                                        ' again.
                                        M.SaveSelectedInterfaceName = "no such interface"
                                        Invoke(M, "ScanTimer_Elapsed", Nothing, EventArgs.Empty)
                                        Dim Lost As Boolean = M.Visible
                                        M.CreatePCC()
                                        Invoke(M, "ScanTimer_Elapsed", Nothing, EventArgs.Empty)
                                        Return New Object() {Snapped, Math.Round(M.Opacity, 2), M.TopMost, Early, Idle, Busy, Lost, M.Visible}
                                    End Function)
        Quit(M)
        Assert.That(R, [Is].EqualTo(New Object() {0, 0.8, False, True, False, True, False, True}))
    End Sub

    ' A saved window wider than the screen starts fitted inside the magnetic border.
    <Test()> Public Sub WideSavedWindowStartsFitted()
        ' The expected bounds depend on the working area of the primary screen where the test
        ' runs.
        Dim Area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim XML As New mmvLibrary.HelperClasses.XMLResource(Folder)
        XML.Create("Config", "Traffic_Monitor_ConfigFile", "", False)
        ' The saved width is 20 pixels wider than the working area.
        XML.MainNode.SetValue("Form", "Width", Area.Width + 20)
        XML.Save()
        Dim M As Monitor = Start()
        Dim Place As Rectangle = OnUI(M, Function() M.Bounds)
        Quit(M)
        ' The expected width is the screen width minus (10 + 2) × 2 minus 2. For example, a
        ' 1920-pixel area gives 1920 − 24 − 2 = 1894, at 0,0 with height 74.
        Assert.That(Place, [Is].EqualTo(New Rectangle(0, 0, Area.Width - (10 + 2) * 2 - 2, 74)))
    End Sub

    ' Escape from the mouse: the window jumps to the other half, hides, or turns transparent on enter, and is
    ' restored once the cursor is off its old place (the hidden one only after the set time).
    <Test()> Public Sub EscapeFromMouseDodgesHidesOrFades()
        Dim M As Monitor = Start()
        Dim R As Object() = OnUI(M, Function()
                                        Dim Area As Rectangle = Screen.PrimaryScreen.WorkingArea
                                        ' The window's place must not hold the cursor, or nothing is restored.
                                        Dim Home As New Point(0, If(Control.MousePosition.Y > Area.Height \ 2, 0, Area.Height - M.Height))
                                        M.Opt.MagneticBorder = False : M.Opt.ToEscapeFromMouse = True : M.Opt.NUD13 = 2 : M.Opt.NUD24 = 70
                                        Dim Enter As Action = Sub() Invoke(M, "Monitor_MouseEnter", M, EventArgs.Empty)
                                        Dim Tick As Action = Sub() Invoke(M, "MoveWindow_Timer_Elapsed", M, EventArgs.Empty)
                                        ' RB_wState picks the escape: 0 jumps, 1 hides and 2
                                        ' fades, in the order the test runs them.
                                        M.Location = Home : M.Opt.RB_wState = 0 : M.Opt.CB3 = 0
                                        Enter()
                                        ' Starting at x = 0, the jump is expected to put the
                                        ' window's right edge at the screen's right edge, Left =
                                        ' Area.Width − Width.
                                        Dim Dodged As Integer = M.Left
                                        Tick()
                                        Dim Back As Boolean = M.Location = Home
                                        M.Opt.RB_wState = 1
                                        Enter()
                                        Dim Hidden As Boolean = Not M.Visible
                                        ' With NUD13 = 2, the window is still hidden after 19
                                        ' timer ticks, and the 20th tick brings it back.
                                        For i As Integer = 1 To 19 : Tick() : Next
                                        Dim StillHidden As Boolean = Not M.Visible
                                        Tick()
                                        Dim Shown As Boolean = M.Visible
                                        M.Opt.RB_wState = 2
                                        Enter()
                                        ' NUD24 = 70 is expected to give opacity 0.3 on enter,
                                        ' that is 1 − 0.70, and one tick restores it to 1.0.
                                        Dim Faded As Double = M.Opacity
                                        Tick()
                                        Return New Object() {Dodged = Area.Width - M.Width, Back, Hidden, StillHidden, Shown, Math.Round(Faded, 2), Math.Round(M.Opacity, 2)}
                                    End Function)
        Quit(M)
        Assert.That(R, [Is].EqualTo(New Object() {True, True, True, True, True, 0.3, 1.0}))
    End Sub

    ' A language chosen in the fast menu is taken, saved and changes the texts; choosing it again is taken
    ' as it is; a name that is no culture's gets the message and changes nothing.
    <Test()> Public Sub LanguageChoiceIsSavedOrRefused()
        Dim English As String = File.ReadAllText(Path.Combine(LanguageFolder, "English.txt"))
        ' German differs from English only in key 4's text, so the main menu's first item shows
        ' which file is loaded.
        File.WriteAllText(Path.Combine(LanguageFolder, "German.txt"), English.Replace("4=Reset traffic counters", "4=Zähler zurücksetzen"))
        ' Foobar.txt is a complete copy of English.txt, but its name is no culture's name, so the
        ' refusal comes from the name alone.
        File.WriteAllText(Path.Combine(LanguageFolder, "Foobar.txt"), English)
        Dim M As Monitor = Start()
        Dim CM As ContextMenu = CType(Field(M, "CM"), ContextMenu)
        Dim Fast As ContextMenu = CType(Field(M, "CM_FastOptions"), ContextMenu)
        Dim Languages As ContextMenu = CType(Field(M, "CM_FastChangeLanguages"), ContextMenu)
        ' Finds a language item by its text. First throws if no item has that text, which fails
        ' the test.
        Dim Index As Func(Of String, Integer) = Function(Name) Enumerable.Range(0, Languages.MenuItems.Items.Count).First(Function(i) Languages.MenuItems.Items(i).Text = Name)
        Dim R As Object() = OnUI(M, Function()
                                        ' The fast menu is popped up and closed first, so its
                                        ' Popup handler runs before the languages submenu is used.
                                        Fast.Show(M, Point.Empty) : Fast.Close()
                                        Pick(M, Languages, Index("German"))
                                        ' Calling ChangeLanguage with the language already chosen
                                        ' must still return True.
                                        Return New Object() {CM.MenuItems.Items(0).Text, M.ChangeLanguage("German")}
                                    End Function)
        ' The file is read now, before the refused choice, so the check sees the saved German
        ' selection.
        Dim Saved As String = File.ReadAllText(Path.Combine(Folder, "Config.xml"))
        ' The refused pick shows a modal message box, so it is queued with BeginInvoke and the box
        ' is found by polling from this thread.
        Dim Refused As IAsyncResult = M.BeginInvoke(New Action(Sub()
                                                                   Fast.Show(M, Point.Empty) : Fast.Close()
                                                                   Pick(M, Languages, Index("Foobar"))
                                                               End Sub))
        Dim Box As Form = Nothing
        Assert.That(WaitFor(M, Function()
                                   Box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType().Name.Contains("MessageBox"))
                                   Return Box IsNot Nothing
                               End Function))
        ' The message text is read by reflection from the box's private string fields and joined
        ' with "|".
        Dim Message As String = OnUI(Box, Function() String.Join("|", Box.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(F) F.FieldType Is GetType(String)).Select(Function(F) CStr(F.GetValue(Box)))))
        OnUI(Box, Sub() Box.Close())
        ' Its loop must end first: a window closed inside it leaves the monitor's own loop running.
        M.EndInvoke(Refused)
        ' After the refusal, both the selected language and the menu text must still be German's.
        Dim After As String = OnUI(M, Function() CStr(M.GetSelectedLanguageName(Nothing)) & "|" & CM.MenuItems.Items(0).Text)
        Quit(M)
        Assert.That(R, [Is].EqualTo(New Object() {"Zähler zurücksetzen", True}))
        StringAssert.Contains("<Value Key=""Selected"">German</Value>", Saved)
        StringAssert.Contains(Monitor.Res.GetString("4", "GLOBAL"), Message)
        Assert.That(After, [Is].EqualTo("German|Zähler zurücksetzen"))
    End Sub

    ' An unhandled exception on the UI thread is written to Error.log and shows the bug dialog; Ignore goes on.
    <Test()> Public Sub UIExceptionIsLoggedAndShowsTheBugDialog()
        Dim M As Monitor = Start()
        Dim Faulty As Form = OnUI(M, Function()
                                         ' The first Paint sets Tag and then throws, so later
                                         ' paints pass and exactly one fault comes from this form.
                                         Dim F As New Form With {.ShowInTaskbar = False}
                                         AddHandler F.Paint, Sub(sender, e)
                                                                 If F.Tag Is Nothing Then F.Tag = True : Throw New InvalidOperationException("menus test fault")
                                                             End Sub
                                         F.Show()
                                         Return F
                                     End Function)
        ' Dialogs receives how many bug dialogs appeared, and Log receives Error.log as the first
        ' dialog found it.
        Dim Dialogs As Integer, Log As String = IgnoreBugDialogs(M, Dialogs)
        Dim Running As Boolean = OnUI(M, Function() M.Visible)
        OnUI(M, Sub() Faulty.Close())
        Quit(M)
        Assert.That(Dialogs, [Is].GreaterThan(0))
        StringAssert.Contains("InvalidOperationException: menus test fault", Log)
        Assert.That(Running)
    End Sub

    ' An exception from F3 and from a clicked menu item (run after the click) reaches the same handler.
    <Test()> Public Sub KeyAndMenuItemExceptionsShowTheBugDialog()
        Dim M As Monitor = Start()
        Dim CM As ContextMenu = CType(Field(M, "CM"), ContextMenu)
        ' Beyond its control's maximum, so that showing the options throws.
        M.Opt.NUD7 = 30
        Dim Logs As New List(Of String), Dialogs As Integer
        ' A WM_KEYDOWN message (&H100) for F3 goes through PreProcessMessage. It is queued because
        ' the bug dialog would block a direct call.
        M.BeginInvoke(New Action(Sub() M.PreProcessMessage(Message.Create(M.Handle, &H100, New IntPtr(Keys.F3), IntPtr.Zero))))
        Logs.Add(IgnoreBugDialogs(M, Dialogs))
        ' The first fault's log is removed, so the log read for the menu fault comes only from
        ' that fault.
        File.Delete(Path.Combine(Folder, "Error.log"))
        M.BeginInvoke(New Action(Sub()
                                     ' The failed ShowOptions left its item disabled.
                                     CM.MenuItems.Items(7).Enabled = True
                                     CM.Show(M, Point.Empty)
                                     ' The release is placed one pixel below the top of item 7's
                                     ' rectangle, as a mouse release over that item.
                                     Invoke(CM, "MouseReleased", CType(Field(CM, "Rects"), List(Of Rectangle))(7).Top + 1)
                                 End Sub))
        Logs.Add(IgnoreBugDialogs(M, Dialogs))
        Dim Running As Boolean = OnUI(M, Function() M.Visible)
        Quit(M)
        ' Every entry, or "no dialog" when no dialog appeared, must name the exception, so a
        ' missing dialog fails as well.
        Assert.That(Logs.Select(Function(L) If(L, "no dialog")), Has.All.Contains("ArgumentOutOfRangeException"))
        Assert.That(Running)
    End Sub

    ' Mono keeps the handler of every monitor this test process started, and each shows its dialog in turn: Ignore in
    ' each; answers Error.log as the first dialog found it, and counts the dialogs.
    Private Shared Function IgnoreBugDialogs(ByVal M As Monitor, ByRef Dialogs As Integer) As String
        ' Found counts the dialogs seen in this call only; the total goes to the caller through
        ' Dialogs.
        Dim Log As String = Nothing, Found As Integer
        Do
            Dim Dialog As Form = Nothing
            If Not WaitFor(M, Function()
                                  Dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.Text.StartsWith("Bug report from TrafficMonitor v"))
                                  Return Dialog IsNot Nothing
                              End Function, If(Found = 0, 8, 2)) Then Exit Do
            ' Error.log is read once, at the first dialog, before later handlers can add to it.
            If Log Is Nothing Then Log = File.ReadAllText(Path.Combine(Folder, "Error.log"))
            ' The Ignore button is clicked on the dialog's own thread, so that handler goes on
            ' rather than ending the program.
            OnUI(Dialog, Sub() Dialog.Controls.OfType(Of Button)().Single(Function(B) B.DialogResult = DialogResult.Ignore).PerformClick())
            ' Waiting until the dialog is disposed keeps the next search from finding the same
            ' dialog again.
            WaitFor(M, Function() Dialog.IsDisposed)
            Found += 1
        Loop
        ' Added rather than assigned, so one counter can add up over several calls.
        Dialogs += Found
        Return Log
    End Function

    ' Pops the menu up, so its Popup handler runs, and picks the item as a click on it does.
    Private Shared Sub Pick(ByVal M As Monitor, ByVal Menu As ContextMenu, ByVal Index As Integer)
        ' Showing the menu first runs its Popup handler, which sets checks, texts and enabled
        ' states before the click.
        Menu.Show(M, Point.Empty)
        ' PerformClick is private to the menu and is called by reflection with the item itself.
        Invoke(Menu, "PerformClick", Menu.MenuItems.Items(Index))
    End Sub

    ''' <summary>
    ''' Sets a private instance field by name. A wrong name makes GetField return Nothing, and the
    ''' call then fails with a NullReferenceException.
    ''' </summary>
    Private Shared Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Target, Value)
    End Sub

    ''' <summary>
    ''' The condition runs on M's UI thread at least once and then every 100 ms. The result is True
    ''' as soon as it holds, and False once Seconds have passed.
    ''' </summary>
    Private Shared Function WaitFor(ByVal M As Form, ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 8) As Boolean
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        Do
            If OnUI(M, Condition) Then Return True
            Threading.Thread.Sleep(100)
        Loop While Watch.Elapsed.TotalSeconds < Seconds
        Return False
    End Function

End Class
