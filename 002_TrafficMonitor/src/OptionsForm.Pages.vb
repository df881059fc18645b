Imports System.IO
Imports mmvLibrary.Windows.Forms

Partial Friend Class OptionsForm

#Region " Pages "
    ''' <summary> The Tag of each tree node (SetLanguagesInOptionsForm) and, at the same place in Pages, its page. </summary>
    Private Shared ReadOnly PageTags() As Integer = New Integer() {0, 1, 11, 2, 3, 4, 40, 41, 5, 50, 6, 7, 8, 99, 991}
    Private Pages() As Panel
    Private PageTag As Object

    ''' <summary> Called from New: the tree on the left, the title strip over the page, every page at one place and
    ''' hidden, the buttons under them. </summary>
    Private Sub SetPagesLayout()
        Pages = New Panel() {Panel2, Panel5, Panel14, Panel7, Panel3, Panel9, Panel11, Panel12, Panel6, Panel13, Panel8, Panel10, Panel15, Panel4, Panel16}
        TreeView1.SetBounds(6, 6, 152, 340)
        Label18.Location = New Point(164, 6)
        For Each P As Panel In Pages
            P.Location = New Point(164, 26)
            P.Visible = False
        Next
        For Each B As Button In New Button() {Button1, Button2, Button4, Button5, Button18}
            B.Top = 352
        Next
        ClientSize = New Size(722, 381)
    End Sub

    Private Sub OptionsForm_Load_Pages(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The colour chosen last time in its group; ShowOptions reset it when it chose the group.
        saveComboBoxColorIndex = refMonitor.Opt.CBC1
        ' Mono sized the form for no caption while its text was empty, which hides the buttons' lower part.
        ClientSize = New Size(ClientSize.Width, Button1.Bottom + 6)
        OptionsForm_Load(sender, e)
        ' Joined after ShowOptions and Load have filled the pages, so only the user's changes count.
        JoinValueControls(Me)
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim Index As Integer = Array.IndexOf(PageTags, CInt(e.Node.Tag))
        For i As Integer = 0 To Pages.Length - 1
            Pages(i).Visible = (i = Index)
        Next
        Label18.Text = e.Node.FullPath
        PageTag = e.Node.Tag
        ' The message log is read when its page is opened.
        If PageTags(Index) = 41 Then CreateListView2()
    End Sub

    ''' <summary> Selects the node with this Tag again, after a new language has rebuilt the tree. </summary>
    Private Sub SelectPage(ByVal Tag As Object)
        For Each N As TreeNode In TreeView1.Nodes
            If N.Tag.Equals(Tag) Then TreeView1.SelectedNode = N
            For Each C As TreeNode In N.Nodes
                If C.Tag.Equals(Tag) Then TreeView1.SelectedNode = C
            Next
        Next
    End Sub
#End Region

#Region " Changes "
    ''' <summary> Joins every check box, radio button, number box, list and checkable group on the pages to
    ''' ValueChanged. ComboBox13, ComboBoxEx1 and ComboBox14 only choose what the page shows. </summary>
    Private Sub JoinValueControls(ByVal Parent As Control)
        For Each C As Control In Parent.Controls
            If TypeOf C Is CheckBox Then
                AddHandler CType(C, CheckBox).CheckedChanged, AddressOf ValueChanged
            ElseIf TypeOf C Is RadioButton Then
                AddHandler CType(C, RadioButton).CheckedChanged, AddressOf ValueChanged
            ElseIf TypeOf C Is NumericUpDown Then
                AddHandler CType(C, NumericUpDown).ValueChanged, AddressOf ValueChanged
            ElseIf TypeOf C Is ComboBox AndAlso Not (C Is ComboBox13 OrElse C Is ComboBoxEx1 OrElse C Is ComboBox14) Then
                AddHandler CType(C, ComboBox).SelectedIndexChanged, AddressOf ValueChanged
            ElseIf TypeOf C Is GroupBoxCheckable Then
                AddHandler CType(C, GroupBoxCheckable).CheckedChanged, AddressOf ValueChanged
            End If
            JoinValueControls(C)
        Next
    End Sub

    Private Sub ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetCheckStates()
        ' GroupBox22_Paint greys the icon unless the OSD is on and shows an icon.
        GroupBox22.Invalidate()
        Button5.Enabled = True
    End Sub

    ''' <summary> The mouse handlers of these reset buttons set their flag or pause the timer; the click marks the
    ''' change, as the other reset buttons do. </summary>
    Private Sub Button10_13_17_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button10.Click, Button13.Click, Button17.Click
        Button5.Enabled = True
    End Sub
#End Region

#Region " OK, Apply, Cancel "
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ApplyChanges()
        Close()
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        ApplyChanges()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    ''' <summary> Reads every page back into the options (the reverse of ShowOptions), does what the reset buttons
    ''' asked for, then saves and applies the options at once. </summary>
    Private Sub ApplyChanges()
        ' A new language rebuilds the tree, which selects another page.
        Dim Page As Object = PageTag
        With refMonitor.Opt
            .StartUp = CheckBox3.Checked
            .ShowHelpInf = CheckBox7.Checked
            .NUD7 = NumericUpDown7.Value
            .CheckCountCopyPrograms = CheckBox19.Checked
            .ShowToolTip = CheckBox6.Checked
            .GiveOutInquiryClosingProgram = CheckBox11.Checked
            .AllowHotChangeCounters = CheckBox16.Checked
            .AllowCM = CheckBox17.Checked
            .ForbidMouseEvents = CheckBox18.Checked
            .CB10 = ComboBox10.SelectedIndex
            .NUD15 = NumericUpDown15.Value
            .SplashScreen = CheckBox30.Checked
            .DelayStartUp = NumericUpDown26.Value
            .MaxSize = CheckBox12.Checked
            .NUD8 = NumericUpDown8.Value
            .ForbidRestrictionRegion = CheckBox13.Checked
            .ShowDisplayTimeGrid = CheckBox15.Checked
            .ShowMaxDL_UL = CheckBox22.Checked
            .ShowMaxValueInQueue = CheckBox31.Checked
            .NUD9 = NumericUpDown9.Value
            .ShowIndexInMaxGraph = CheckBox34.Checked
            .ShowRemoteConnected = CheckBox37.Checked
            .NUD2 = NumericUpDown2.Value
            .MaxFontSize = NumericUpDown6.Value
            .AlphaBackColorInLabel = NumericUpDown1.Value
            .AllowDrawBackColorInLabel = CheckBox14.Checked
            .FixSizeFont = CheckBox21.Checked
            .CB8 = ComboBox8.SelectedIndex
            .LabelFont = LabelFont
            .CB6 = ComboBox6.SelectedIndex
            .IsKbSet = RadioButton3.Checked
            .ViewGWindow = CheckedIndex(.ViewGWindow, RadioButton5, RadioButton6, RadioButton7)
            .IsOneLine = RadioButton8.Checked
            .SF_InLabel = CheckedIndex(.SF_InLabel, RadioButton12, RadioButton13, RadioButton14)
            .SetTimeByCalculateMiddleValue = NumericUpDown3.Value
            .ToEscapeFromMouse = GroupBoxCheckable1.Checked
            .UseAlphaWindow = CheckBox1.Checked
            .NUD10 = NumericUpDown10.Value
            .AtStartUpToTurn = CheckBox8.Checked
            .HideAtIdleTimes = CheckBox5.Checked
            .NUD11 = NumericUpDown11.Value
            .FixSizeWindow = CheckBox9.Checked
            .AllowMoveWindow = CheckBox2.Checked
            .TopMostWindow = CheckBox4.Checked
            .MagneticBorder = CheckBox10.Checked
            .NUD12 = NumericUpDown12.Value
            .NUD24 = NumericUpDown24.Value
            .revTransparent = CheckBox33.Checked
            .NUD25 = NumericUpDown25.Value
            .RB_wState = CheckedIndex(.RB_wState, RadioButton1, RadioButton2, RadioButton29)
            .CB3 = ComboBox3.SelectedIndex
            .NUD13 = NumericUpDown13.Value
            .HideWindowInterfacesIsNothing = CheckBox23.Checked
            .CB14 = ComboBox14.SelectedIndex
            Array.Copy(WM_AllowSoundMessages, .WM_AllowSoundMessages, 14)
            Array.Copy(WM_PathSounds, .WM_PathSounds, 14)
            Array.Copy(WM_AllowTextMessages, .WM_AllowTextMessages, 14)
            Array.Copy(WM_ColorSchemes, .WM_ColorSchemes, 14)
            Array.Copy(WM_SaveValues, .WM_SaveValues, 14)
            .AutoEraseReport = CheckBox24.Checked
            .HideNothingDate = CheckBox25.Checked
            .NUD16 = NumericUpDown16.Value
            .AddMessageToLog = GroupBoxCheckable6.Checked
            .MaxMessageInLog = NumericUpDown19.Value
            .SoundVolume = NumericUpDown4.Value
            .NUD5 = NumericUpDown5.Value
            .AllowDelayHideMessageWindow = CheckBox20.Checked
            .NUD21 = NumericUpDown21.Value
            .NUD22 = NumericUpDown22.Value
            .NI_CST = CheckedIndex(.NI_CST, RadioButton15, RadioButton16, RadioButton17)
            .NI_ICT = CheckedIndex(.NI_ICT, RadioButton18, RadioButton19, RadioButton20)
            .TimeRefresh = CheckedIndex(.TimeRefresh, RadioButton22, RadioButton23, RadioButton24)
            .DrawRE = CheckBox43.Checked
            .IsGWindowHide = CheckBox44.Checked
            .OSD_Enabled = GroupBoxCheckable4.Checked
            .OSD_TrimRegion = CheckBox26.Checked
            .OSD_InBoundScreen = CheckBox27.Checked
            .OSD_Font = OSD_Font
            .OSD_PathToIcon = TextBox2.Text
            .OSD_IsIcon = RadioButton26.Checked
            .OSD_IconWidth = NumericUpDown17.Value
            .OSD_IconHeight = NumericUpDown18.Value
            .OSD_AutoHideEnabled = GroupBoxCheckable5.Checked
            .OSD_AutoShowFocusCursor = CheckBox35.Checked
            .OSD_IsAutoCloseState = RadioButton27.Checked
            Dim Queue(ListBox2.Items.Count - 1) As Byte
            For i As Integer = 0 To Queue.Length - 1
                Queue(i) = CType(ListBox2.Items(i), LB_Structure).CounterIndex
            Next
            .OSD_CountersQueue = Queue
            .RO_Enabled = CheckBox36.Checked
            .RO_DI = CheckBox38.Checked
            .RO_DF = CheckBox39.Checked
            .RO_EI = CheckBox40.Checked
            .RO_EF = CheckBox41.Checked
            .RO_IFRestore = CheckBox42.Checked
            .RO_EraseCV12_13 = CheckBox45.Checked
            .RO_EraseCV15 = CheckBox46.Checked
            .RO_StopCV15 = CheckBox47.Checked
            .RO_EraseCV16 = CheckBox48.Checked
            .RO_SaveCV16 = CheckBox49.Checked
            .SetColorsInCM2 = CheckBox28.Checked
            .StartUpAutoEraseCV12_CV13 = CheckBox29.Checked
            .NUD20 = NumericUpDown20.Value
            .StartUpAutoEraseCV15 = CheckBox50.Checked
            .AutoEraseDL_UL_MaxSet = NumericUpDown23.Value
            .AutoEraseDL_UL_Max = CheckBox32.Checked
            If EraseAllColorSettings Then SetAllColorsByDefault()
            Array.Copy(Colors, .Colors, .Colors.Length)
            .CB13 = ComboBox13.SelectedIndex
            .CBC1 = ComboBoxEx1.SelectedIndex
        End With
        With refMonitor
            .LU_Type = CheckedIndex(.LU_Type, RadioButton10, RadioButton11, RadioButton21)
            .TimeIsPaused = TimeIsPaused
            ' The reset page, as the main menu's items do.
            If EraseTrafficLabel Then .SaveLastCV_12 = 0 : .SaveLastCV_13 = 0 : .OffsetValueCV12 = .CV(8) : .OffsetValueCV13 = .CV(9)
            If EraseMT Then .MTimeHour = 0 : .MTimeMinute = 0 : .MTimeSecond = 0
            If EraseMark Then Array.Clear(.MarkerBits, 0, .MarkerBits.Length) : Array.Clear(.SaveMarkerBits, 0, .SaveMarkerBits.Length)
            If EraseMaxValues Then .CV(5) = 0 : .CV(6) = 0
            If DeleteReportFile Then File.Delete(Application.StartupPath & "\Report.dat")
            ' After NUD16, whose days it keeps.
            If EraseReportFile Then .EraseReport()
            ' A newly chosen interface gets its counters made again.
            If ComboBox10.SelectedIndex >= 0 AndAlso ComboBox10.Text <> .SaveSelectedInterfaceName Then
                .SaveSelectedInterfaceName = ComboBox10.Text
                .CreatePCC()
            End If
            ' Registry values, written only when changed.
            If CheckBox51.Checked <> .IE_ShowImages(-1) Then .IE_ShowImages(If(CheckBox51.Checked, 1, 0))
            If CheckBox52.Checked <> .IE_ShowFlash(-1) Then .IE_ShowFlash(If(CheckBox52.Checked, 1, 0))
            ' Does nothing for the language in use; a new one also renews the texts of this dialog.
            If ComboBoxEx2.SelectedIndex >= 0 Then .ChangeLanguage(ComboBoxEx2.Text)
            .SaveOptions()
            If EraseAllMessages Then
                ' Without their node in Config.xml, LoadOptions gives every alert its first settings.
                Monitor.XMLres.MainNode.NamespaceNode("Page4").RemoveNamespace("WarningMessages")
                .LoadOptions()
                .SaveOptions()
                Array.Copy(.Opt.WM_AllowSoundMessages, WM_AllowSoundMessages, 14)
                Array.Copy(.Opt.WM_PathSounds, WM_PathSounds, 14)
                Array.Copy(.Opt.WM_AllowTextMessages, WM_AllowTextMessages, 14)
                Array.Copy(.Opt.WM_ColorSchemes, WM_ColorSchemes, 14)
                Array.Copy(.Opt.WM_SaveValues, WM_SaveValues, 14)
                SetMessagesOptions()
            End If
            .ApplyOptions()
        End With
        EraseAllColorSettings = False : EraseAllMessages = False : EraseMT = False : EraseTrafficLabel = False
        EraseMark = False : EraseMaxValues = False : DeleteReportFile = False : EraseReportFile = False
        ' The lists show the applied options, and a new language's names.
        CreateList(DateTimePicker1.Value)
        If Panel12.Visible Then CreateListView2()
        CreateListBox1()
        CreateColorsOptions()
        SetTextInButton13()
        SelectPage(Page)
        Button5.Enabled = False
    End Sub

    ''' <summary> Which of the buttons is checked, from 0; Old when none is, as ShowOptions checks none for a value
    ''' it does not know. </summary>
    Private Shared Function CheckedIndex(ByVal Old As Integer, ByVal ParamArray Buttons() As RadioButton) As Integer
        For i As Integer = 0 To Buttons.Length - 1
            If Buttons(i).Checked Then Return i
        Next
        Return Old
    End Function
#End Region

#Region " Alerts page "
    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox14.SelectedIndexChanged
        ' Showing another event's settings changes none of them, so Apply keeps its state.
        Dim Changed As Boolean = Button5.Enabled
        SetMessagesOptions()
        Button5.Enabled = Changed
    End Sub

    Private Sub GroupBoxCheckable2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBoxCheckable2.CheckedChanged
        If ComboBox14.SelectedIndex >= 0 Then WM_AllowSoundMessages(ComboBox14.SelectedIndex) = GroupBoxCheckable2.Checked
    End Sub

    Private Sub GroupBoxCheckable3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBoxCheckable3.CheckedChanged
        If ComboBox14.SelectedIndex >= 0 Then WM_AllowTextMessages(ComboBox14.SelectedIndex) = GroupBoxCheckable3.Checked
    End Sub

    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox15.SelectedIndexChanged
        ' Entry 0 is the default scheme, kept as no name.
        If ComboBox14.SelectedIndex >= 0 Then WM_ColorSchemes(ComboBox14.SelectedIndex) = If(ComboBox15.SelectedIndex > 0, ComboBox15.Text, "")
    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        ' As Button27 does for the OSD icon, the button's own text stands for the default: PlaySound beeps for it.
        TextBox1.Text = Button8.Text
        WM_PathSounds(ComboBox14.SelectedIndex) = TextBox1.Text
        Button5.Enabled = True
    End Sub

    Private Sub Button9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click
        ShowTestMsg()
    End Sub

    ''' <summary> Starts the count of the selected event again from now. </summary>
    Private Sub Button16_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button16.Click
        Dim Index As Integer = ComboBox14.SelectedIndex
        With refMonitor
            Select Case Index
                Case 1 To 6 : .WMC(Index) = .CV(7 + Index)
                Case 8 : .WMC(8) = .GTimeHour * 3600L + .GTimeMinute * 60 + .GTimeSecond
                Case 9 : .WMC(9) = .MTimeHour * 3600L + .MTimeMinute * 60 + .MTimeSecond
                Case Else : .WMC(Index) = 0
            End Select
        End With
        WarningMessageCounterValueRefresh()
    End Sub

    ''' <summary> New colour scheme: asks its name and opens the colour designer on it. </summary>
    Private Sub Button36_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button36.Click
        Dim Name As String = Trim(InputBox(Monitor.Res.GetString("200", Monitor.Lang_Opt), Button36.Text))
        If Name.Length > 0 Then EditScheme(Name)
    End Sub

    Private Sub Button35_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button35.Click
        EditScheme(ComboBox15.Text)
    End Sub

    Private Sub Button37_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button37.Click
        Dim Name As String = ComboBox15.Text
        refMonitor.ColorScheme_Delete(Name)
        ' The events that used it take the default scheme.
        For i As Integer = 0 To 13
            If WM_ColorSchemes(i) = Name Then WM_ColorSchemes(i) = ""
        Next
        UpdateSchemes("")
    End Sub

    Private Sub EditScheme(ByVal Name As String)
        Dim CD As New ColorDesigner(refMonitor, Name)
        CD.ShowDialog(Me)
        CD.Dispose()
        UpdateSchemes(Name)
    End Sub

    ''' <summary> Lists the schemes again and chooses Name, or the default when it was not saved. </summary>
    Private Sub UpdateSchemes(ByVal Name As String)
        ' ColorScheme_UpdateCB15 reads its default entry from the language section used last.
        Monitor.Res.GetString("146", Monitor.Lang_Opt)
        refMonitor.ColorScheme_UpdateCB15()
        ComboBox15.SelectedIndex = Math.Max(ComboBox15.FindStringExact(Name), 0)
    End Sub
#End Region

#Region " Colours page "
    Private Sub ComboBoxEx1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxEx1.SelectedIndexChanged
        saveComboBoxColorIndex = ComboBoxEx1.SelectedIndex
    End Sub

    ''' <summary> Each entry shows its colour in the place the list keeps for an icon. </summary>
    Private Sub ComboBoxEx1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles ComboBoxEx1.DrawItem
        If e.Index < 0 Then Exit Sub
        Dim R As New Rectangle(e.Bounds.Left + ComboBoxEx1.PlaceRectangle.Left, e.Bounds.Top + 2, ComboBoxEx1.PlaceRectangle.Width, e.Bounds.Height - 5)
        ' CalculateIndex less the selected entry is the group's first colour.
        Using B As New SolidBrush(Colors(CalculateIndex() - ComboBoxEx1.SelectedIndex + e.Index))
            e.Graphics.FillRectangle(B, R)
        End Using
        e.Graphics.DrawRectangle(Pens.Black, R)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Dim CD As New ColorDialog
        CD.FullOpen = True
        CD.Color = Colors(CalculateIndex())
        If CD.ShowDialog(Me) = DialogResult.OK Then SetColor(CD.Color)
        CD.Dispose()
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        SetColor(Monitor.GetDefaultColors(CalculateIndex()))
    End Sub

    Private Sub SetColor(ByVal [Color] As Color)
        Colors(CalculateIndex()) = [Color]
        ' Shows it in the list and, for the value colours, in the preview.
        CreateColorsOptions()
        Button5.Enabled = True
    End Sub

    ''' <summary> The font of the values, as Button21 sets the OSD's. </summary>
    Private Sub Button33_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button33.Click
        Dim fnt As New FontDialog
        fnt.ShowColor = False
        fnt.Font = LabelFont
        If fnt.ShowDialog() = DialogResult.OK Then
            LabelFont = fnt.Font
            Label22.Text = LabelFont.Name & "; " & LabelFont.Style.ToString
            Button5.Enabled = True
        End If
    End Sub
#End Region

End Class
