Imports NUnit.Framework
Imports Traffic_Monitor

' The OSD overlay and its menu; the colour designer of the warnings' colour schemes.
<TestFixture(), NonParallelizable()> Public Class OsdTests

    <SetUp()> Public Sub CleanStart()
        CleanFolder()
    End Sub

    ' Chooses an item of the OSD's menu as a click does, after the right click on its handle that builds the menu.
    Private Shared Sub ChooseInMenu(ByVal OSD As Form, ByVal Index As Integer)
        Invoke(OSD, "OSD_MouseDown", OSD, New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
        Dim Menu As mmvLibrary.mmvContextMenu.ContextMenu = CType(Field(OSD, "CM_FastOptions"), mmvLibrary.mmvContextMenu.ContextMenu)
        Invoke(Menu, "PerformClick", Menu.MenuItems.Items(Index))
    End Sub

    ' With the OSD on, the overlay stands where it was left and shows the chosen counters each second; dragging its
    ' handle moves it; its menu hides the panel and closes the OSD.
    <Test()> Public Sub OverlayShowsCountersLiveMovesAndObeysItsMenu()
        Dim Config As New mmvLibrary.HelperClasses.XMLResource(Folder)
        Config.Create("Config", "Traffic_Monitor_ConfigFile", "", False)
        With Config.MainNode.NamespaceNode("Page7")
            .SetValue("Page7", "OSD_Enabled", True)
            .SetValue("Page7", "OSD_FormLeft", 300)
            .SetValue("Page7", "OSD_FormTop", 400)
            .SetValue("Page7", "OSD_CountersQueue", New Byte() {1, 14})
        End With
        Config.Save()
        Dim M As Monitor = Start()
        Dim OSD As Form = OnUI(M, Function() CType(Field(M, "OSD"), Form))
        Dim Place As Point = OnUI(M, Function() OSD.Location)
        Dim First As String() = OnUI(M, Function() CType(Field(OSD, "Values"), String()).ToArray())
        Threading.Thread.Sleep(2100)
        Dim Later As String() = OnUI(M, Function() CType(Field(OSD, "Values"), String()).ToArray())
        Dim Back As Object() = OnUI(M, Function()
                                           Invoke(OSD, "OSD_MouseDown", OSD, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                                           Cursor.Position = New Point(502, 302)
                                           Invoke(OSD, "OSD_MouseMove", OSD, New MouseEventArgs(MouseButtons.Left, 0, 2, 2, 0))
                                           Invoke(OSD, "OSD_MouseUp", OSD, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                                           Dim Moved As Point = OSD.Location
                                           ChooseInMenu(OSD, 4)
                                           Dim Hidden As Boolean = M.Opt.OSD_Hide
                                           ChooseInMenu(OSD, 9)
                                           Return New Object() {Moved, M.Opt.OSD_FormLeft, Hidden, Field(M, "OSD"), M.Opt.OSD_Enabled}
                                       End Function)
        Quit(M)
        Assert.That(Place, [Is].EqualTo(New Point(300, 400)))
        Assert.That(First.Length, [Is].EqualTo(2))
        Assert.That(Later(1), [Is].Not.EqualTo(First(1)))
        Assert.That(Back(0), [Is].EqualTo(New Point(500, 300)))
        Assert.That(Back(1), [Is].EqualTo(500))
        Assert.That(Back(2), [Is].True)
        Assert.That(Back(3), [Is].Null)
        Assert.That(Back(4), [Is].False)
        Assert.That(OSD.IsDisposed)
    End Sub

    ' Counters 7-9 and those above 15 stay in the OSD's list only while a value label shows them (labels 2 and 3 in
    ' one-line mode); the list is kept as it is when nothing goes, and may end up empty.
    <Test()> Public Sub OsdListKeepsRareCountersOnlyWhileALabelShowsThem()
        Dim M As Monitor = Start()
        Dim Lists As Object() = OnUI(M, Function()
                                            Dim Results As New List(Of Object)
                                            Dim Shown As Integer() = {16, 1, 2, 3}
                                            For i As Integer = 0 To 3
                                                M.Label(i).SelectedCounterIndex = Shown(i)
                                            Next
                                            For Each OneLine As Boolean In {False, True}
                                                M.Opt.IsOneLine = OneLine
                                                M.Opt.OSD_CountersQueue = New Byte() {1, 7, 16, 3}
                                                M.SearchCounterIndexInOSD_CountersQueue()
                                                Results.Add(M.Opt.OSD_CountersQueue)
                                            Next
                                            Dim Same As Byte() = {1, 2, 14}
                                            M.Opt.OSD_CountersQueue = Same
                                            M.SearchCounterIndexInOSD_CountersQueue()
                                            Results.Add(M.Opt.OSD_CountersQueue Is Same)
                                            M.Opt.OSD_CountersQueue = New Byte() {8}
                                            M.SearchCounterIndexInOSD_CountersQueue()
                                            Results.Add(M.Opt.OSD_CountersQueue)
                                            M.Opt.IsOneLine = False
                                            Return Results.ToArray()
                                        End Function)
        Quit(M)
        Assert.That(Lists(0), [Is].EqualTo(New Byte() {1, 16, 3}))
        Assert.That(Lists(1), [Is].EqualTo(New Byte() {1, 3}))
        Assert.That(Lists(2), [Is].True)
        Assert.That(Lists(3), [Is].Empty)
    End Sub

    ' The colour designer, opened on a scheme as the options' New.../Edit... buttons open it, saves the scheme's 13
    ' colours to ColorSchemes.xml on OK; a warning set to that scheme then shows in its colours.
    <Test()> Public Sub DesignedSchemeIsSavedAndColoursItsWarnings()
        Dim M As Monitor = Start()
        Dim Shown As Color() = OnUI(M, Function()
                                           Dim Designer As New ColorDesigner(M, "Night")
                                           Designer.Show()
                                           ' Row 8, the message background, as its "..." button's colour dialog sets it.
                                           CType(Field(Designer, "Colors"), Color())(8) = Color.FromArgb(20, 30, 40)
                                           Designer.Button1.PerformClick()
                                           M.Opt.WM_ColorSchemes(7) = "Night"
                                           M.TextMessage(7, "IP")
                                           Dim Warning As mmvLibrary.Windows.Forms.ToolTip = CType(Field(M, "WarningMessage"), mmvLibrary.Windows.Forms.ToolTip)
                                           Return New Color() {Warning.BackColor, Warning.ForeColor, If(Designer.IsDisposed, Color.Empty, Color.White)}
                                       End Function)
        Quit(M)
        Dim Schemes As New mmvLibrary.HelperClasses.XMLResource(Folder)
        Schemes.Create("ColorSchemes", "Traffic_Monitor_ColorSchemes", "", False)
        Dim Night As mmvLibrary.HelperClasses.XMLResourceNode = Schemes.MainNode.NamespaceNode("Night")
        Assert.That(CType(Night.GetValue("Color", "8", Color.Empty), Color).ToArgb(), [Is].EqualTo(Color.FromArgb(20, 30, 40).ToArgb()))
        Assert.That(CType(Night.GetValue("Color", "12", Color.Empty), Color), [Is].EqualTo(Color.Black))
        Assert.That(Shown(0).ToArgb(), [Is].EqualTo(Color.FromArgb(20, 30, 40).ToArgb()))
        Assert.That(Shown(1), [Is].EqualTo(Color.Blue))
        Assert.That(Shown(2), [Is].EqualTo(Color.Empty))
    End Sub

    ' A row's "..." button whose colour dialog is cancelled leaves every row's colour as it was, also after a click on
    ' the next row (which puts the flashed row's colour back).
    <Test()> Public Sub CancelledPickKeepsTheRowColours()
        Dim M As Monitor = Start()
        Dim Designer As ColorDesigner = OnUI(M, Function() New ColorDesigner(M, "Night"))
        Dim Colors As Color() = CType(Field(Designer, "Colors"), Color())
        Dim Before As Color() = CType(Colors.Clone(), Color())
        OnUI(M, Sub()
                    Designer.Show()
                    Invoke(Designer, "ColorDesigner_MouseUp", Designer, New MouseEventArgs(MouseButtons.Left, 1, 10, 145, 0))
                End Sub)
        ' The flash of row 0 ends after six ticks of 80 ms.
        Threading.Thread.Sleep(1500)
        OnUI(M, Sub()
                    Dim Cancel As New Timer With {.Interval = 300}
                    AddHandler Cancel.Tick, Sub()
                                                For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                    If F IsNot Designer AndAlso F IsNot M Then F.Close() : Cancel.Stop()
                                                Next
                                            End Sub
                    Cancel.Start()
                    Designer.Button10.PerformClick()
                    Invoke(Designer, "ColorDesigner_MouseUp", Designer, New MouseEventArgs(MouseButtons.Left, 1, 10, 140 + 8 * 24 + 5, 0))
                End Sub)
        Threading.Thread.Sleep(1500)
        OnUI(M, Sub() Designer.Close())
        Quit(M)
        Assert.That(Colors, [Is].EqualTo(Before))
    End Sub

End Class
