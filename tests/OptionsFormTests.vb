Imports System.IO
Imports NUnit.Framework
Imports Traffic_Monitor

<TestFixture(), NonParallelizable()> Public Class OptionsFormTests

    <SetUp()> Public Sub CleanStart()
        CleanFolder()
    End Sub

    ' Opens the dialog as F3 does (ShowOptions shows it modally on the UI thread) and answers it once shown.
    Private Function Open(ByVal M As Monitor) As OptionsForm
        ' BeginInvoke, not Invoke: ShowOptions shows the dialog modally, so a blocking call would
        ' not return until the dialog closed; the loop below polls for it instead.
        M.BeginInvoke(New Action(Sub() M.ShowOptions(False)))
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        While Watch.Elapsed.TotalSeconds < 20
            ' OptForm is read on the UI thread; Nothing comes back until the dialog exists and is
            ' visible.
            Dim F As OptionsForm = OnUI(M, Function() If(M.OptForm IsNot Nothing AndAlso M.OptForm.Visible, M.OptForm, Nothing))
            If F IsNot Nothing Then Return F
            Threading.Thread.Sleep(100)
        End While
        Throw New TimeoutException("The options dialog did not show.")
    End Function

    ' Selects the tree node with this tag, as a click on it does.
    Private Sub Page(ByVal F As OptionsForm, ByVal Tag As Integer)
        ' Every node's Tag must convert to Integer; if two nodes carried the same tag, the last
        ' one found would stay selected.
        For Each N As TreeNode In Nodes(F)
            ' Setting SelectedNode raises the tree's selection events as a click does, so the page
            ' is shown before its controls are set.
            If CInt(N.Tag) = Tag Then F.TreeView1.SelectedNode = N
        Next
    End Sub

    ''' <summary>
    ''' Collects the top-level nodes and their direct children, each parent followed by its
    ''' children; deeper nodes are left out. PagesShowAndApplyFollowsChanges expects this order.
    ''' </summary>
    Private Function Nodes(ByVal F As OptionsForm) As List(Of TreeNode)
        Dim All As New List(Of TreeNode)
        For Each N As TreeNode In F.TreeView1.Nodes
            All.Add(N)
            All.AddRange(N.Nodes.Cast(Of TreeNode))
        Next
        Return All
    End Function

    ' Waits until ShowOptions has returned from the dialog, so the monitor is not closed under it.
    Private Sub WaitClosed(ByVal M As Monitor)
        Dim Watch As Stopwatch = Stopwatch.StartNew()
        ' M.OptForm goes back to Nothing once the dialog has closed; after 10 seconds the wait
        ' ends without an error.
        While OnUI(M, Function() M.OptForm IsNot Nothing) AndAlso Watch.Elapsed.TotalSeconds < 10
            Threading.Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' Button1 is the dialog's Cancel; the monitor is quit only after the dialog has closed.
    ''' </summary>
    Private Sub Close(ByVal M As Monitor, ByVal F As OptionsForm)
        OnUI(M, Sub() F.Button1.PerformClick())
        WaitClosed(M)
        Quit(M)
    End Sub

    ' Report.dat records as SaveReport writes them: year, month, day, hour, then received, sent and the time.
    Private Sub WriteReport(ByVal ParamArray Records() As Object)
        ' File.Create replaces any earlier Report.dat.
        Using W As New BinaryWriter(File.Create(Path.Combine(Folder, "Report.dat")))
            ' Records come in pairs, a date and an amount: Records(i) and Records(i + 1).
            For i As Integer = 0 To Records.Length - 1 Step 2
                Dim D As Date = CDate(Records(i))
                ' Each record is 29 bytes: a 2-byte year, one byte each for month, day and hour,
                ' then three 8-byte values.
                W.Write(CShort(D.Year)) : W.Write(CByte(D.Month)) : W.Write(CByte(D.Day)) : W.Write(CByte(D.Hour))
                ' The amount is written as both received and sent, so a record of 10240 stands for
                ' 20480 bytes in all; the time is 0.
                W.Write(CLng(Records(i + 1))) : W.Write(CLng(Records(i + 1))) : W.Write(0L)
            Next
        End Using
    End Sub

    ' Changes on several pages, OK: the options take them at once, the dialog closes, and the next start reads
    ' them back from Config.xml.
    <Test()> Public Sub OkAppliesAndSavesThePages()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        ' Expected back, in order: CheckBox6 as ShowToolTip False, NUD8 33, RadioButton11 as
        ' LU_Type 1, CheckBox4 as TopMostWindow False, alert 3's value 5000 with its text messages
        ' on, RadioButton17 as NI_CST 2, NUD16 40, CB13 2, CBC1 1 and colour 19 red.
        OnUI(M, Sub()
                    ' Each control is set after its page, chosen by tag, is shown, as a user would
                    ' set it.
                    Page(F, 0) : F.CheckBox6.Checked = False
                    Page(F, 1) : F.NumericUpDown8.Value = 33
                    Page(F, 2) : F.RadioButton11.Checked = True
                    Page(F, 3) : F.CheckBox4.Checked = False
                    Page(F, 4) : F.ComboBox14.SelectedIndex = 3 : F.NumericUpDown14.Value = 5000 : F.GroupBoxCheckable3.Checked = True
                    Page(F, 6) : F.RadioButton17.Checked = True
                    Page(F, 50) : F.NumericUpDown16.Value = 40
                    Page(F, 99) : F.ComboBox13.SelectedIndex = 2 : F.ComboBoxEx1.SelectedIndex = 1
                    F.Colors(19) = Color.Red
                    ' Button2 is OK; it runs inside the modal loop started by Open, so the dialog
                    ' closes after this delegate returns.
                    F.Button2.PerformClick()
                End Sub)
        WaitClosed(M)
        ' The dialog is disposed and OptForm cleared once ShowOptions has returned.
        Assert.That(OnUI(M, Function() M.OptForm Is Nothing AndAlso F.IsDisposed), [Is].True)
        ' TopMost and the label colour show the options were applied at once, before any restart;
        ' colour 19 is the back colour of Label(1).
        Assert.That(OnUI(M, Function() M.TopMost), [Is].False)
        Assert.That(OnUI(M, Function() M.Label(1).BackColor), [Is].EqualTo(Color.Red))
        Quit(M)

        ' The second start reads everything from the Config.xml left by OK and Quit; Opt is read
        ' on the test thread.
        M = Start()
        Dim O As Monitor.OptionsClass = M.Opt
        Dim Back As Object() = {O.ShowToolTip, O.NUD8, M.LU_Type, O.TopMostWindow, O.WM_SaveValues(3), O.WM_AllowTextMessages(3), _
                                O.NI_CST, O.NUD16, O.CB13, O.CBC1, O.Colors(19).ToArgb()}
        Quit(M)
        Assert.That(Back, [Is].EqualTo(New Object() {False, 33, 1, False, 5000, True, 2, 40, 2, 1, Color.Red.ToArgb()}))
    End Sub

    ' On a first start Apply also stores the language, which renews the dialog's texts: the scheme chosen for an
    ' alert stays chosen, on its page and through the next OK.
    <Test()> Public Sub AlertSchemeAndPageSurviveApply()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        Dim Shown As Object() = OnUI(M, Function()
                                            ' Adds a scheme named "Mine"; UpdateSchemes, called by
                                            ' reflection, refills the dialog's scheme list with
                                            ' "Mine" chosen for alert 3, picked just before.
                                            M.ColorScheme_AddOrReplace("Mine", New Monitor.ColorSchemeClass())
                                            Page(F, 4) : F.ComboBox14.SelectedIndex = 3
                                            Invoke(F, "UpdateSchemes", "Mine")
                                            ' Button5 is Apply; after it the scheme box, page 4's
                                            ' Panel9 and the stored option are read in the same
                                            ' delegate.
                                            F.Button5.PerformClick()
                                            Return New Object() {F.ComboBox15.Text, F.Panel9.Visible, M.Opt.WM_ColorSchemes(3)}
                                        End Function)
        ' OK then keeps the scheme for alert 3, checked below as key ColorSchemes3 in Config.xml
        ' after Quit.
        OnUI(M, Sub() F.Button2.PerformClick())
        WaitClosed(M)
        Dim Kept As String = M.Opt.WM_ColorSchemes(3)
        Quit(M)
        Assert.That(Shown, [Is].EqualTo(New Object() {"Mine", True, "Mine"}))
        Assert.That(Kept, [Is].EqualTo("Mine"))
        StringAssert.Contains("<Value Key=""ColorSchemes3"">Mine</Value>", File.ReadAllText(Path.Combine(Folder, "Config.xml")))
    End Sub

    ' Cancel closes the dialog and leaves the options as they were.
    <Test()> Public Sub CancelDiscards()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        OnUI(M, Sub()
                    ' Changes on the first shown page, then Button1 (Cancel) in the same delegate.
                    F.CheckBox6.Checked = False : F.NumericUpDown8.Value = 33
                    F.Button1.PerformClick()
                End Sub)
        WaitClosed(M)
        Assert.That(OnUI(M, Function() M.OptForm Is Nothing), [Is].True)
        ' ShowToolTip is True on a clean first start, so False would have meant the change was
        ' kept.
        Assert.That(M.Opt.ShowToolTip, [Is].True)
        Assert.That(M.Opt.NUD8, [Is].Not.EqualTo(33))
        Quit(M)
    End Sub

    ' The interface list made again with fewer interfaces than the chosen place chooses the first one.
    <Test()> Public Sub ShorterInterfaceListChoosesTheFirst()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        Dim Chosen As Object = OnUI(M, Function()
                                           ' CreateItemsInCB10, called by reflection, refills
                                           ' ComboBox10 from the three names, and "c" at index 2
                                           ' is chosen.
                                           M.AllInterfacesName = New String() {"a", "b", "c"}
                                           Invoke(M, "CreateItemsInCB10")
                                           F.ComboBox10.SelectedIndex = 2
                                           ' Refilled with one name, index 2 no longer exists, so
                                           ' the first item "a" is chosen.
                                           M.AllInterfacesName = New String() {"a"}
                                           Invoke(M, "CreateItemsInCB10")
                                           Return F.ComboBox10.SelectedItem
                                       End Function)
        ' Close cancels the dialog, so the changed interface list is not applied.
        Close(M, F)
        Assert.That(Chosen, [Is].EqualTo("a"))
    End Sub

    ' Each tree node shows its own page under its path; choosing pages, alert events or colour groups changes nothing,
    ' so Apply stays off. A value, the flagged events, and the reset buttons turn it on; Apply turns it off again.
    <Test()> Public Sub PagesShowAndApplyFollowsChanges()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        Dim Shown As New List(Of String)
        OnUI(M, Sub()
                    ' Each node in Nodes order is selected; the dialog's visible Panel children
                    ' and whether Label18 shows the node's FullPath are recorded as "tag=panels
                    ' True".
                    For Each N As TreeNode In Nodes(F)
                        F.TreeView1.SelectedNode = N
                        Dim Visible As Panel() = F.Controls.OfType(Of Panel).Where(Function(P) P.Visible).ToArray()
                        Shown.Add(N.Tag.ToString() & "=" & String.Join(",", Visible.Select(Function(P) P.Name)) & " " & (F.Label18.Text = N.FullPath))
                    Next
                    ' Choosing an alert event in ComboBox14 and a colour group in ComboBox13 must
                    ' not count as a change.
                    F.ComboBox14.SelectedIndex = 5 : F.ComboBox13.SelectedIndex = 4
                End Sub)
        ' Exactly one panel is visible per node; 11, 40, 41 and 991 are child nodes, listed after
        ' their parents.
        Assert.That(Shown, [Is].EqualTo(New String() {"0=Panel2 True", "1=Panel5 True", "11=Panel14 True", "2=Panel7 True", "3=Panel3 True", _
            "4=Panel9 True", "40=Panel11 True", "41=Panel12 True", "5=Panel6 True", "50=Panel13 True", "6=Panel8 True", "7=Panel10 True", _
            "8=Panel15 True", "99=Panel4 True", "991=Panel16 True"}))
        Assert.That(OnUI(M, Function() F.Button5.Enabled), [Is].False)

        Dim Enabled As New List(Of Boolean)
        OnUI(M, Sub()
                    ' Changes on the reset page (tag 991): a flag, four values and three reset
                    ' buttons.
                    Dim Changes As Action() = {Sub() F.CheckBox13.Checked = Not F.CheckBox13.Checked, _
                                               Sub() F.NumericUpDown14.Value += 1, Sub() F.NumericUpDown16.Value += 1, _
                                               Sub() F.NumericUpDown17.Value += 1, Sub() F.NumericUpDown18.Value += 1, _
                                               Sub() F.Button10.PerformClick(), Sub() F.Button13.PerformClick(), Sub() F.Button17.PerformClick()}
                    Page(F, 991)
                    For Each Change As Action In Changes
                        ' Apply is turned off before each change, so each entry records only what
                        ' that change did.
                        F.Button5.Enabled = False
                        Change()
                        Enabled.Add(F.Button5.Enabled)
                    Next
                    ' Apply after the eight changes turns it off again: eight True, then False.
                    F.Button5.PerformClick()
                    Enabled.Add(F.Button5.Enabled)
                End Sub)
        Assert.That(Enabled, [Is].EqualTo(New Boolean() {True, True, True, True, True, True, True, True, False}))
        Close(M, F)
    End Sub

    ' The reset page's buttons act on Apply: totals, timer, marks, peaks, alert settings, colours, old report records,
    ' then the report file itself; the pause button pauses the timer.
    <Test()> Public Sub ResetButtonsActOnApply()
        Dim M As Monitor = Start()
        ' Three records: one 100 days old and two from the last two hours; after the reset only
        ' the two recent ones remain.
        WriteReport(Now.AddDays(-100), 1000, Now.AddHours(-2), 2000, Now.AddHours(-1), 3000)
        OnUI(M, Sub()
                    ' Non-zero totals, timer, CV12 mark, a marker bit, an alert value and a
                    ' colour, so each reset shows as a change back to its default.
                    M.CV(5) = 100 : M.CV(6) = 200 : M.MTimeHour = 1 : M.MTimeMinute = 2 : M.SaveLastCV_12 = 500
                    M.MarkerBits(4) = 1 : M.Opt.WM_SaveValues(0) = 77 : M.Opt.Colors(5) = Color.Red
                End Sub)
        Dim F As OptionsForm = Open(M)
        ' Left button, one click, at (1, 1), passed to the three mouse handlers by reflection.
        Dim Up As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
        OnUI(M, Sub()
                    Page(F, 991)
                    For Each B As Button In New Button() {F.Button11, F.Button12, F.Button14, F.Button15, F.Button28}
                        B.PerformClick()
                    Next
                    ' The mouse handlers of these three.
                    Invoke(F, "Button10_MouseUp", F.Button10, Up) : Invoke(F, "Button13_MouseUp", F.Button13, Up) : Invoke(F, "Button17_MouseUp", F.Button17, Up)
                    ' One Apply carries out all eight buttons; the checks below read the monitor
                    ' on the test thread after the delegate has returned.
                    F.Button5.PerformClick()
                End Sub)
        Dim Kept As New ArrayList
        ' LoadReport fills the list with the records left in Report.dat.
        M.LoadReport(Kept)
        ' All six must be 0; the marker bits are summed as Integers.
        Assert.That(New Long() {M.CV(5), M.CV(6), M.MTimeHour, M.MTimeMinute, M.SaveLastCV_12, M.MarkerBits.Sum(Function(B) CInt(B))}, [Is].All.EqualTo(0))
        ' The CV12 offset is set to the current CV(8).
        Assert.That(M.OffsetValueCV12, [Is].EqualTo(M.CV(8)))
        Assert.That(M.TimeIsPaused, [Is].True)
        ' 3600 and GetDefaultColors(5) are the values the resets put back for alert 0's value and
        ' colour 5.
        Assert.That(M.Opt.WM_SaveValues(0), [Is].EqualTo(3600))
        Assert.That(M.Opt.Colors(5), [Is].EqualTo(Monitor.GetDefaultColors(5)))
        ' Only the record from 100 days ago was dropped.
        Assert.That(Kept.Count, [Is].EqualTo(2))

        OnUI(M, Sub()
                    ' Button20 then Apply deletes Report.dat itself.
                    F.Button20.PerformClick()
                    F.Button5.PerformClick()
                End Sub)
        Assert.That(File.Exists(Path.Combine(Folder, "Report.dat")), [Is].False)
        Close(M, F)
    End Sub

    ' SetCheckStates: each box enables what hangs on it, and re-runs when the box changes.
    <Test()> Public Sub ChecksEnableTheirControls()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        Dim States As Boolean() = OnUI(M, Function()
                                               ' CheckBox7 off disables NumericUpDown7; ComboBox8
                                               ' index 15 enables NumericUpDown2 and index 3
                                               ' disables it again.
                                               F.CheckBox7.Checked = False : Dim NUD7 As Boolean = F.NumericUpDown7.Enabled
                                               F.ComboBox8.SelectedIndex = 15 : Dim NUD2 As Boolean = F.NumericUpDown2.Enabled
                                               F.ComboBox8.SelectedIndex = 3 : Dim NUD2Off As Boolean = F.NumericUpDown2.Enabled
                                               ' A checked GroupBoxCheckable4 with RadioButton26
                                               ' enables GroupBox20, CheckBox26 and NumericUpDown17
                                               ' together.
                                               F.GroupBoxCheckable4.Checked = True : F.RadioButton26.Checked = True
                                               Dim OSD As Boolean = F.GroupBox20.Enabled AndAlso F.CheckBox26.Enabled AndAlso F.NumericUpDown17.Enabled
                                               ' GroupBoxCheckable1 with RadioButton29 leaves
                                               ' CheckBox33 off; checking CheckBox42 turns
                                               ' CheckBox40 off.
                                               F.GroupBoxCheckable1.Checked = True : F.RadioButton29.Checked = True
                                               Dim Box33 As Boolean = F.CheckBox33.Enabled
                                               F.CheckBox42.Checked = True : Dim Box40 As Boolean = F.CheckBox40.Enabled
                                               Return New Boolean() {NUD7, NUD2, NUD2Off, OSD, Box33, Box40}
                                           End Function)
        Assert.That(States, [Is].EqualTo(New Boolean() {False, True, False, True, False, False}))
        Close(M, F)
    End Sub

    ' The colour page: ComboBox13's group and ComboBoxEx1's entry give the colour's index; Default puts that colour
    ' back, and a value colour shows in the preview.
    <Test()> Public Sub ColourEntryPointsAtItsColour()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        Dim Back As Object() = OnUI(M, Function()
                                            Page(F, 99)
                                            ' Group 2 holds 10 entries; entry 3 of it is colour
                                            ' 21.
                                            F.ComboBox13.SelectedIndex = 2 : F.ComboBoxEx1.SelectedIndex = 3
                                            ' ComboBoxEx1 is cast to ComboBox to read its item
                                            ' count.
                                            Dim Count As Integer = CType(F.ComboBoxEx1, ComboBox).Items.Count
                                            Dim Index As Integer = CInt(Invoke(F, "CalculateIndex"))
                                            ' Colour 21 is set red, then Button6 (Default) puts
                                            ' back GetDefaultColors(21), which Label(3) also shows
                                            ' as the preview.
                                            F.Colors(21) = Color.Red
                                            F.Button6.PerformClick()
                                            ' Group 10, entry 2 gives colour 76, the colour used
                                            ' for every second row on the report page.
                                            F.ComboBox13.SelectedIndex = 10 : F.ComboBoxEx1.SelectedIndex = 2
                                            Return New Object() {Count, Index, F.Colors(21), F.Label(3).BackColor, CInt(Invoke(F, "CalculateIndex"))}
                                        End Function)
        Assert.That(Back, [Is].EqualTo(New Object() {10, 21, Monitor.GetDefaultColors(21), Monitor.GetDefaultColors(21), 76}))
        Close(M, F)
    End Sub

    ' The OSD lists: add, down, up and remove keep ListBox2's order, which Apply stores as the OSD's counters.
    <Test()> Public Sub OsdListMovesKeepTheOrder()
        Dim M As Monitor = Start()
        Dim F As OptionsForm = Open(M)
        Dim Queue As Byte() = OnUI(M, Function()
                                          ' Page 7 holds the OSD lists; Button22 adds, Button25
                                          ' moves down, Button24 moves up and Button23 removes,
                                          ' each handler called by reflection.
                                          Page(F, 7)
                                          F.ListBox1.SelectedIndex = 0 : F.ListBox2.SelectedIndex = 0 : Invoke(F, "Button22_Click", Nothing, EventArgs.Empty)
                                          F.ListBox2.SelectedIndex = 0 : Invoke(F, "Button25_Click", Nothing, EventArgs.Empty)
                                          F.ListBox2.SelectedIndex = 2 : Invoke(F, "Button24_Click", Nothing, EventArgs.Empty)
                                          F.ListBox2.SelectedIndex = 0 : Invoke(F, "Button23_Click", Nothing, EventArgs.Empty)
                                          ' Apply stores ListBox2's order as OSD_CountersQueue,
                                          ' read in the same delegate; the moves leave counters 2
                                          ' and 0 in that order.
                                          F.Button5.PerformClick()
                                          Return M.Opt.OSD_CountersQueue
                                      End Function)
        Assert.That(Queue, [Is].EqualTo(New Byte() {2, 0}))
        Close(M, F)
    End Sub

    ' The report page lists the day's hours from Report.dat; a column click sorts sizes by their units, ascending then
    ' descending, and colours every second row again.
    <Test()> Public Sub ReportSortsSizesByUnit()
        Dim M As Monitor = Start()
        ' Three hours of today: 10240, 786432 and 450 bytes, each written as received and as sent.
        WriteReport(Today.AddHours(1), 10240, Today.AddHours(2), 786432, Today.AddHours(3), 450)
        Dim F As OptionsForm = Open(M)
        Dim Sorted As String()() = OnUI(M, Function()
                                                Page(F, 5)
                                                ' Set to yesterday first so that choosing today
                                                ' counts as a change, even when the picker already
                                                ' showed today.
                                                F.DateTimePicker1.Value = Today.AddDays(-1) : F.DateTimePicker1.Value = Today
                                                Dim Rows As New List(Of String())
                                                ' Two clicks on column 1, with the rows recorded
                                                ' after each; "*" marks a row in colour 76.
                                                For Each Click As Integer In New Integer() {1, 1}
                                                    Invoke(F, "ListView1_ColumnClick", F.ListView1, New ColumnClickEventArgs(Click))
                                                    Rows.Add(F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text & If(I.BackColor = M.Opt.Colors(76), "*", "")).ToArray())
                                                Next
                                                Return Rows.ToArray()
                                            End Function)
        ' Unit names from TypeNameValues entries 3, 4 and 10.
        Dim KB As String = M.TypeNameValues(3), MB As String = M.TypeNameValues(4), B As String = M.TypeNameValues(10)
        ' Column 1 shows received plus sent: 900 (2 × 450) in entry 10's unit, 20 (2 × 10240 /
        ' 1024) in entry 3's, 1.5 (2 × 786432 / 1048576) in entry 4's; ascending by unit, rows 1
        ' and 3 coloured.
        Assert.That(Sorted(0), [Is].EqualTo(New String() {"900 " & B & "*", "20 " & KB, Format(1.5, "##.#") & " " & MB & "*"}))
        ' The second click reverses the order, and the colouring is laid again by row place.
        Assert.That(Sorted(1), [Is].EqualTo(New String() {Format(1.5, "##.#") & " " & MB & "*", "20 " & KB, "900 " & B & "*"}))
        Close(M, F)
    End Sub

End Class
