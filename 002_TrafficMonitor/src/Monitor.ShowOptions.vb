' Fills the options dialog with translated captions and the current settings, and shows it
' modally. ShowOptions either creates a new OptionsForm or reuses the one held in OptForm,
' depending on ReloadOptions. It then calls SetLanguagesInOptionsForm, which rebuilds the
' navigation tree and every caption and refills the translated combo boxes. Next it copies values
' from Opt and from the main window's labels into the dialog's controls and arrays. Only on the
' non-reload path does it run the dialog, dispose it and clear OptForm. Because of that, the
' reload path depends on OptForm still existing, which is true only while the dialog is open.
Partial Friend Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form

#Region "Class"
#Region "Options Form"
    ''' <summary>
    ''' Sets every caption of OptForm for the current language, so OptForm must exist before the
    ''' call. Combo boxes with translated items are cleared and refilled. Each one saves its
    ''' SelectedIndex first and restores it afterwards, because Items.Clear resets the selection to
    ''' -1. This keeps the user's choice across a language change, as long as each list keeps the
    ''' same item order in every language.
    ''' </summary>
    Private Sub SetLanguagesInOptionsForm()
        Dim LanguageIndex, SelectedIndex As Integer
        Dim LanguageName As String
        CreateComboBoxEx2(Res.GetAllLanguageNames)
        LanguageName = GetSelectedLanguageName(Nothing)
        ' With no stored language, the first word of the UI culture's English name is used. For
        ' example, "English (United States)" gives "English", because \w+ stops at the space.
        If LanguageName Is Nothing OrElse Trim(LanguageName).Length = 0 Then LanguageName = System.Text.RegularExpressions.Regex.Match(System.Windows.Forms.Application.CurrentCulture.EnglishName, "^\w+").Value
        LanguageIndex = OptForm.ComboBoxEx2.FindString(LanguageName)
        ' If the name matches no item, the "English" entry is chosen. If that is also missing,
        ' FindString gives -1 and the selection is cleared.
        If LanguageIndex = -1 Then
            OptForm.ComboBoxEx2.SelectedIndex = OptForm.ComboBoxEx2.FindString("English")
        Else
            OptForm.ComboBoxEx2.SelectedIndex = LanguageIndex
        End If
        With OptForm
            .Button4.Text = Res.GetString("3", Lang_M)
            .Button5.Text = Res.GetString("34", Lang_Opt)
            .Text = Me.Text & " - " & Res.GetString("1")
            .Button1.Text = Res.GetString("22")
            .Button2.Text = Res.GetString("21")
            .Button18.Text = Res.GetString("63")
            ' The tree is cleared and rebuilt on every call, so repeated calls do not duplicate
            ' nodes. Top-level Tags are 0–8 and 99. The child nodes added below use parent Tag
            ' times ten plus n, for example 4 gives 40 and 41, and 99 gives 991.
            .TreeView1.Nodes.Clear()
            .TreeView1.Nodes.Add(Res.GetString("2", Lang_Opt)).Tag = 0
            .CheckBox3.Text = Res.GetString("4")
            .CheckBox7.Text = Res.GetString("8")
            .CheckBox19.Text = Res.GetString("151")
            .CheckBox6.Text = Res.GetString("7")
            .CheckBox11.Text = Res.GetString("154")
            .CheckBox16.Text = Res.GetString("85")
            .CheckBox17.Text = Res.GetString("86")
            .CheckBox18.Text = Res.GetString("87")
            .GroupBox4.Text = Res.GetString("58")
            .GroupBox5.Text = Res.GetString("59")
            .CheckBox30.Text = Res.GetString("163")
            With .ComboBox3
                ' Saved before Clear, because Clear resets the index to -1.
                SelectedIndex = .SelectedIndex
                With .Items
                    .Clear()
                    .Add(Res.GetString("18"))
                    .Add(Res.GetString("19"))
                    .Add(Res.GetString("20"))
                End With
                .SelectedIndex = SelectedIndex
            End With
            .TreeView1.Nodes.Add(Res.GetString("3", Lang_Opt)).Tag = 1
            .CheckBox12.Text = Res.GetString("17")
            .CheckBox13.Text = Res.GetString("89")
            .CheckBox15.Text = Res.GetString("24")
            .CheckBox31.Text = Res.GetString("164")
            .CheckBox22.Text = Res.GetString("156")
            .CheckBox34.Text = Res.GetString("168")
            .CheckBox37.Text = Res.GetString("173")
            ' Nodes(1) is the node just added with Tag 1. Children are found by position, so the
            ' order of the Add calls must stay as it is.
            .TreeView1.Nodes(1).Nodes.Add(Res.GetString("99", Lang_Opt)).Tag = 11
            With .ComboBox8
                SelectedIndex = .SelectedIndex
                .Items.Clear()
                ' String IDs "40" to "55" give 16 items, so item i comes from ID 40+i.
                For index As Integer = 40 To 55
                    .Items.Add(Res.GetString(Convert.ToString(index)))
                Next
                .SelectedIndex = SelectedIndex
            End With
            .GroupBox16.Text = Res.GetString("66")
            .GroupBox3.Text = Res.GetString("28")
            .GroupBox9.Text = Res.GetString("96")
            .Label1.Text = Res.GetString("91")
            .Label2.Text = Res.GetString("97")
            .Label6.Text = Res.GetString("74")
            .CheckBox14.Text = Res.GetString("90")
            .CheckBox21.Text = Res.GetString("77")
            .GroupBox17.Text = Res.GetString("120")
            .TreeView1.Nodes.Add(Res.GetString("16", Lang_Opt)).Tag = 2
            With .ComboBox6
                SelectedIndex = .SelectedIndex
                .Items.Clear()
                .Items.Add(Res.GetString("30"))
                .Items.Add(Res.GetString("31"))
                .Items.Add(Res.GetString("32"))
                .Items.Add(Res.GetString("64"))
                .SelectedIndex = SelectedIndex
            End With
            .RadioButton3.Text = Res.GetString("26")
            .RadioButton4.Text = Res.GetString("27")
            .RadioButton5.Text = Res.GetString("35")
            .RadioButton6.Text = Res.GetString("36")
            .RadioButton7.Text = Res.GetString("37")
            .RadioButton8.Text = Res.GetString("38")
            .RadioButton9.Text = Res.GetString("39")
            .RadioButton10.Text = Res.GetString("100")
            .RadioButton11.Text = Res.GetString("101")
            .RadioButton21.Text = Res.GetString("102")
            .RadioButton12.Text = Res.GetString("138")
            .RadioButton13.Text = Res.GetString("139")
            .RadioButton14.Text = Res.GetString("140")
            .GroupBox8.Text = Res.GetString("29")
            .GroupBox1.Text = Res.GetString("25")
            .GroupBox7.Text = Res.GetString("33")
            .GroupBox2.Text = Res.GetString("23")
            .GroupBox10.Text = Res.GetString("136")
            .GroupBoxDoubleBuffer1.Text = Res.GetString("83")
            .Label7.Text = Res.GetString("157")
            .TreeView1.Nodes.Add(Res.GetString("152", Lang_Opt)).Tag = 3
            .GroupBoxCheckable1.Text = Res.GetString("13")
            .CheckBox1.Text = Res.GetString("12")
            .CheckBox8.Text = Res.GetString("9")
            .CheckBox5.Text = Res.GetString("6")
            .CheckBox9.Text = Res.GetString("10")
            .CheckBox2.Text = Res.GetString("75")
            .CheckBox4.Text = Res.GetString("5")
            .CheckBox10.Text = Res.GetString("11")
            .RadioButton1.Text = Res.GetString("14")
            .RadioButton2.Text = Res.GetString("15")
            .RadioButton29.Text = Res.GetString("166")
            .CheckBox23.Text = Res.GetString("84")
            .CheckBox33.Text = Res.GetString("148")
            .TreeView1.Nodes.Add(Res.GetString("153", Lang_Opt)).Tag = 4
            .GroupBoxCheckable2.Text = Res.GetString("67")
            .GroupBoxCheckable3.Text = Res.GetString("68")
            .Button9.Text = Res.GetString("69")
            .GroupBox15.Text = Res.GetString("70")
            .Button8.Text = Res.GetString("61")
            .GroupBox13.Text = Res.GetString("94")
            .Button16.Text = Res.GetString("158")
            .Label5.Text = Res.GetString("150")
            .CheckBox32.Text = Res.GetString("165")
            .Button35.Text = Res.GetString("192")
            .Button36.Text = Res.GetString("193")
            .Button37.Text = Res.GetString("194")
            .Button38.Text = Res.GetString("199")
            ' Builds 14 entries. Six use ID "93" with ShortNameCounters 8–13, two use "130" with
            ' counters 14 and 15, and one uses "170" with counter 15. Their positions are what
            ' Opt.CB14 indexes into.
            With OptForm.ComboBox14
                SelectedIndex = .SelectedIndex
                With .Items
                    .Clear()
                    .Add(Res.GetString("92", Lang_Opt))
                    .Add(Res.GetString("93", ShortNameCounters(8), Lang_Opt))
                    .Add(Res.GetString("93", ShortNameCounters(9), Lang_Opt))
                    .Add(Res.GetString("93", ShortNameCounters(10), Lang_Opt))
                    .Add(Res.GetString("93", ShortNameCounters(11), Lang_Opt))
                    .Add(Res.GetString("93", ShortNameCounters(12), Lang_Opt))
                    .Add(Res.GetString("93", ShortNameCounters(13), Lang_Opt))
                    .Add(Res.GetString("95"))
                    .Add(Res.GetString("130", ShortNameCounters(14), Lang_Opt))
                    .Add(Res.GetString("130", ShortNameCounters(15), Lang_Opt))
                    .Add(Res.GetString("170", ShortNameCounters(15), Lang_Opt))
                    .Add(Res.GetString("182"))
                    .Add(Res.GetString("183"))
                    .Add(Res.GetString("184"))
                End With
                .SelectedIndex = SelectedIndex
            End With
            ColorScheme_UpdateCB15()
            ' Nodes(4) is the fifth top-level node, the one tagged 4. Its children get Tags 40 and
            ' 41.
            .TreeView1.Nodes(4).Nodes.Add(Res.GetString("99", Lang_Opt)).Tag = 40
            .Label4.Text = Res.GetString("71")
            .CheckBox20.Text = Res.GetString("72")
            .TreeView1.Nodes(4).Nodes.Add(Res.GetString("98", Lang_Opt)).Tag = 41
            .GroupBoxCheckable6.Text = Res.GetString("106")
            .Label15.Text = Res.GetString("105")
            .ListView2.Columns(0).Text = Res.GetString("16", Lang_R)
            .ListView2.Columns(1).Text = Res.GetString("104", Lang_Opt)
            .TreeView1.Nodes.Add(Res.GetString("129", Lang_Opt)).Tag = 5
            .GroupBox24.Text = Res.GetString("159")
            .GroupBox19.Text = Res.GetString("21", Lang_R)
            .Button19.Text = Res.GetString("22")
            With .ListView1.Columns
                .Item(0).Text = Res.GetString("15")
                .Item(1).Text = Res.GetString("9")
                .Item(2).Text = Res.GetString("10")
                .Item(3).Text = Res.GetString("11")
            End With
            ' Nodes(5) is the node tagged 5, so this child gets Tag 50.
            .TreeView1.Nodes(5).Nodes.Add(Res.GetString("99", Lang_Opt)).Tag = 50
            .Label21.Text = Res.GetString("160")
            .CheckBox24.Text = Res.GetString("18", Lang_R)
            .CheckBox25.Text = Res.GetString("19")
            .Label10.Text = Res.GetString("20")
            .TreeView1.Nodes.Add(Res.GetString("128", Lang_Opt)).Tag = 6
            .GroupBox11.Text = Res.GetString("141", Lang_Opt)
            .RadioButton15.Text = Res.GetString("143")
            .RadioButton16.Text = Res.GetString("144")
            .RadioButton17.Text = Res.GetString("145")
            .GroupBox12.Text = Res.GetString("142")
            ' The second group reuses the three captions just fetched for the first group, so both
            ' groups always show the same three labels.
            .RadioButton18.Text = .RadioButton15.Text
            .RadioButton19.Text = .RadioButton16.Text
            .RadioButton20.Text = .RadioButton17.Text
            .GroupBox18.Text = Res.GetString("135")
            ' ID "149" is formatted with 100, 300 and 500. ShowOptions maps TimeRefresh 0, 1 and 2
            ' to RadioButton22, 23 and 24, in that order.
            .RadioButton24.Text = Res.GetString("149", 500)
            .RadioButton23.Text = Res.GetString("149", 300)
            .RadioButton22.Text = Res.GetString("149", 100)
            .CheckBox43.Text = Res.GetString("173")
            .CheckBox44.Text = Res.GetString("181")
            .TreeView1.Nodes.Add(Res.GetString("125", Lang_Opt)).Tag = 7
            .GroupBoxCheckable4.Text = Res.GetString("119")
            .Label12.Text = Res.GetString("124")
            .Label13.Text = Res.GetString("123")
            .CheckBox26.Text = Res.GetString("122")
            .CheckBox27.Text = Res.GetString("121")
            .GroupBox20.Text = Res.GetString("120")
            .GroupBox22.Text = Res.GetString("116")
            .RadioButton25.Text = Res.GetString("115")
            .RadioButton26.Text = Res.GetString("114")
            .Label14.Text = Res.GetString("118")
            .Label17.Text = Res.GetString("117")
            .Button27.Text = Res.GetString("61")
            .CheckBox35.Text = Res.GetString("169")
            ' When the stored icon path is not an existing file, Opt.OSD_PathToIcon itself is
            ' replaced by the text of ID "61". Opening the dialog therefore changes that setting,
            ' and TextBox2 shows this text instead of a path.
            If System.IO.File.Exists(Opt.OSD_PathToIcon) = False Then Opt.OSD_PathToIcon = Res.GetString("61")
            .TextBox2.Text = Opt.OSD_PathToIcon
            .GroupBoxCheckable5.Text = Res.GetString("113")
            .RadioButton27.Text = Res.GetString("112")
            .RadioButton28.Text = Res.GetString("111")
            .Button32.Text = Res.GetString("190")
            .TreeView1.Nodes.Add(Res.GetString("172", Lang_Opt)).Tag = 8
            .CheckBox36.Text = Res.GetString("171")
            .GroupBox25.Text = Res.GetString("174")
            .CheckBox38.Text = Res.GetString("175")
            .CheckBox39.Text = Res.GetString("176")
            .GroupBox26.Text = Res.GetString("177")
            .CheckBox40.Text = Res.GetString("178")
            .CheckBox41.Text = Res.GetString("179")
            .CheckBox42.Text = Res.GetString("180")
            ' Shared prefix for the three erase captions. For example, with counter names "A" and
            ' "B" for 12 and 13, CheckBox45 reads "<prefix> A, B".
            Dim EraseCV As String = Res.GetString("186")
            .CheckBox45.Text = EraseCV & " " & ShortNameCounters(12) & ", " & ShortNameCounters(13)
            .CheckBox46.Text = EraseCV & " " & ShortNameCounters(15)
            .CheckBox48.Text = EraseCV & " " & ShortNameCounters(16)
            .CheckBox47.Text = Res.GetString("187", ShortNameCounters(15), Lang_Opt)
            .CheckBox49.Text = Res.GetString("188", ShortNameCounters(16), Lang_Opt)
            .TreeView1.Nodes.Add(Res.GetString("57", Lang_Opt)).Tag = 99
            .Label8.Text = Res.GetString("134")
            .CheckBox28.Text = Res.GetString("110")
            .CheckBox29.Text = Res.GetString("107", ShortNameCounters(12) & "," & ShortNameCounters(13), Lang_Opt)
            .CheckBox50.Text = Res.GetString("107", ShortNameCounters(15), Lang_Opt)
            .Label16.Text = Res.GetString("103")
            .GroupBox6.Text = Res.GetString("60")
            .CheckBox51.Text = Res.GetString("197")
            .CheckBox52.Text = Res.GetString("198")
            With OptForm.ComboBox13
                SelectedIndex = .SelectedIndex
                .Items.Clear()
                ' Eleven items from IDs "N1" to "N11" in the Lang_C group. Opt.CB13 indexes into
                ' this list.
                For index As Integer = 1 To 11
                    .Items.Add(Res.GetString("N" & Convert.ToString(index), Lang_C))
                Next
                .SelectedIndex = SelectedIndex
            End With
            ' Count - 1 is the node tagged 99 that was added last, so this child gets Tag 991.
            .TreeView1.Nodes(.TreeView1.Nodes.Count - 1).Nodes.Add(Res.GetString("127", Lang_Opt)).Tag = 991
            .Button6.Text = Res.GetString("61")
            .Button3.Text = Res.GetString("62")
            .Button10.Text = Res.GetString("73")
            .Button11.Text = Res.GetString("56")
            .Button12.Text = Res.GetString("78")
            .Button14.Text = Res.GetString("81")
            .Button15.Text = Res.GetString("88")
            .Button17.Text = Res.GetString("137")
            .Button20.Text = Res.GetString("126")
            .Button28.Text = Res.GetString("108")
            .Button29.Text = Res.GetString("65")
            .Button30.Text = Res.GetString("161")
            .Button31.Text = Res.GetString("189")
            .Button34.Text = Res.GetString("191")
        End With
        CreateItemsInCB10()
        ' Requests a repaint of the monitor window itself, not of the dialog.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' With ReloadOptions False, creates a new dialog, fills it, runs it modally and then tears it
    ''' down. With True, it only refills the existing OptForm and does not show it, so OptForm must
    ''' not be Nothing.
    ''' </summary>
    Friend Sub ShowOptions(ReloadOptions As Boolean)
        If ReloadOptions = False Then
            OptForm = New OptionsForm(Me)
        End If
        SetLanguagesInOptionsForm()
        ' Item 7 stays disabled while the dialog exists. Only the non-reload path turns it back
        ' on, after the dialog closes.
        CM.MenuItems.Items(7).Enabled = False
        With OptForm
            ' Slots 18–25 receive the back and fore colours of Label(0) to Label(3). The later
            ' full copy of Opt.Colors replaces whichever of these slots lie within its length.
            .Colors(18) = Label(0).BackColor
            .Colors(19) = Label(1).BackColor
            .Colors(20) = Label(2).BackColor
            .Colors(21) = Label(3).BackColor
            .Colors(22) = Label(0).ForeColor
            .Colors(23) = Label(1).ForeColor
            .Colors(24) = Label(2).ForeColor
            .Colors(25) = Label(3).ForeColor
        End With
        With OptForm
            .CheckBox3.Checked = Opt.StartUp
            .CheckBox7.Checked = Opt.ShowHelpInf
            ' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum..Maximum.
            ' Every stored value assigned this way must therefore lie within its control's range.
            .NumericUpDown7.Value = Opt.NUD7
            .CheckBox19.Checked = Opt.CheckCountCopyPrograms
            .CheckBox6.Checked = Opt.ShowToolTip
            .CheckBox11.Checked = Opt.GiveOutInquiryClosingProgram
            .CheckBox16.Checked = Opt.AllowHotChangeCounters
            .CheckBox17.Checked = Opt.AllowCM
            .CheckBox18.Checked = Opt.ForbidMouseEvents
            ' Clamps the stored index to the last item so that SelectedIndex does not throw. If
            ' ComboBox10 is empty, this gives -1, and the selection is simply cleared.
            If Opt.CB10 > .ComboBox10.Items.Count - 1 Then Opt.CB10 = .ComboBox10.Items.Count - 1
            .ComboBox10.SelectedIndex = Opt.CB10
            .NumericUpDown15.Value = Opt.NUD15
            .CheckBox30.Checked = Opt.SplashScreen
            .NumericUpDown26.Value = Opt.DelayStartUp
            .CheckBox12.Checked = Opt.MaxSize
            .NumericUpDown8.Value = Opt.NUD8
            .CheckBox13.Checked = Opt.ForbidRestrictionRegion
            .CheckBox15.Checked = Opt.ShowDisplayTimeGrid
            .CheckBox22.Checked = Opt.ShowMaxDL_UL
            .CheckBox31.Checked = Opt.ShowMaxValueInQueue
            .NumericUpDown9.Value = Opt.NUD9
            .CheckBox34.Checked = Opt.ShowIndexInMaxGraph
            .CheckBox37.Checked = Opt.ShowRemoteConnected
            .NumericUpDown2.Value = Opt.NUD2
            .NumericUpDown6.Value = Opt.MaxFontSize
            .NumericUpDown1.Value = Opt.AlphaBackColorInLabel
            .CheckBox14.Checked = Opt.AllowDrawBackColorInLabel
            .CheckBox21.Checked = Opt.FixSizeFont
            ' Unlike Opt.CB10, this index is not clamped. It must be -1 or a valid position in the
            ' 16 items built earlier, or the assignment throws.
            .ComboBox8.SelectedIndex = Opt.CB8
            .LabelFont = Opt.LabelFont
            .ComboBox6.SelectedIndex = Opt.CB6
            .RadioButton3.Checked = Opt.IsKbSet
            ' This reads the field LU_Type, not Opt. A value outside 0–2 matches no Case and
            ' leaves all three buttons unchanged. The Select Case blocks below behave the same
            ' way.
            Select Case LU_Type
                Case 0
                    .RadioButton10.Checked = True
                Case 1
                    .RadioButton11.Checked = True
                Case 2
                    .RadioButton21.Checked = True
            End Select
            ' Unlike the Select Case blocks, any value other than 0 or 1 falls through to
            ' RadioButton7, so one of the three is always checked.
            If Opt.ViewGWindow = 0 Then
                .RadioButton5.Checked = True
            ElseIf Opt.ViewGWindow = 1 Then
                .RadioButton6.Checked = True
            Else
                .RadioButton7.Checked = True
            End If
            .RadioButton8.Checked = Opt.IsOneLine
            Select Case Opt.SF_InLabel
                Case 0
                    .RadioButton12.Checked = True
                Case 1
                    .RadioButton13.Checked = True
                Case 2
                    .RadioButton14.Checked = True
            End Select
            .NumericUpDown3.Value = Opt.SetTimeByCalculateMiddleValue
            .GroupBoxCheckable1.Checked = Opt.ToEscapeFromMouse
            .CheckBox1.Checked = Opt.UseAlphaWindow
            .NumericUpDown10.Value = Opt.NUD10
            .CheckBox8.Checked = Opt.AtStartUpToTurn
            .CheckBox5.Checked = Opt.HideAtIdleTimes
            .NumericUpDown11.Value = Opt.NUD11
            .CheckBox9.Checked = Opt.FixSizeWindow
            .CheckBox2.Checked = Opt.AllowMoveWindow
            .CheckBox4.Checked = Opt.TopMostWindow
            .CheckBox10.Checked = Opt.MagneticBorder
            .NumericUpDown12.Value = Opt.NUD12
            .NumericUpDown24.Value = Opt.NUD24
            .CheckBox33.Checked = Opt.revTransparent
            .NumericUpDown25.Value = Opt.NUD25
            Select Case Opt.RB_wState
                Case 0
                    .RadioButton1.Checked = True
                Case 1
                    .RadioButton2.Checked = True
                Case 2
                    .RadioButton29.Checked = True
            End Select
            .ComboBox3.SelectedIndex = Opt.CB3
            .NumericUpDown13.Value = Opt.NUD13
            .CheckBox23.Checked = Opt.HideWindowInterfacesIsNothing
            .ComboBox14.SelectedIndex = Opt.CB14
            ' Copies the first 14 elements of each per-entry array into the dialog's own arrays.
            ' That is the same count as the entries put in ComboBox14. Each source and destination
            ' needs at least 14 elements, or Array.Copy throws.
            Array.Copy(Opt.WM_AllowSoundMessages, .WM_AllowSoundMessages, 14)
            Array.Copy(Opt.WM_PathSounds, .WM_PathSounds, 14)
            Array.Copy(Opt.WM_AllowTextMessages, .WM_AllowTextMessages, 14)
            Array.Copy(Opt.WM_ColorSchemes, .WM_ColorSchemes, 14)
            Array.Copy(Opt.WM_SaveValues, .WM_SaveValues, 14)
            .CheckBox24.Checked = Opt.AutoEraseReport
            .CheckBox25.Checked = Opt.HideNothingDate
            .NumericUpDown16.Value = Opt.NUD16
            .GroupBoxCheckable6.Checked = Opt.AddMessageToLog
            .NumericUpDown19.Value = Opt.MaxMessageInLog
            .NumericUpDown4.Value = Opt.SoundVolume
            .NumericUpDown5.Value = Opt.NUD5
            .CheckBox20.Checked = Opt.AllowDelayHideMessageWindow
            .NumericUpDown21.Value = Opt.NUD21
            .NumericUpDown22.Value = Opt.NUD22
            Select Case Opt.NI_CST
                Case 0
                    .RadioButton15.Checked = True
                Case 1
                    .RadioButton16.Checked = True
                Case 2
                    .RadioButton17.Checked = True
            End Select
            Select Case Opt.NI_ICT
                Case 0
                    .RadioButton18.Checked = True
                Case 1
                    .RadioButton19.Checked = True
                Case 2
                    .RadioButton20.Checked = True
            End Select
            Select Case Opt.TimeRefresh
                Case 0
                    .RadioButton22.Checked = True
                Case 1
                    .RadioButton23.Checked = True
                Case 2
                    .RadioButton24.Checked = True
            End Select
            .CheckBox43.Checked = Opt.DrawRE
            .CheckBox44.Checked = Opt.IsGWindowHide
            .GroupBoxCheckable4.Checked = Opt.OSD_Enabled
            .CheckBox26.Checked = Opt.OSD_TrimRegion
            .CheckBox27.Checked = Opt.OSD_InBoundScreen
            .OSD_Font = Opt.OSD_Font
            .TextBox2.Text = Opt.OSD_PathToIcon
            .RadioButton26.Checked = Opt.OSD_IsIcon
            .NumericUpDown17.Value = Opt.OSD_IconWidth
            .NumericUpDown18.Value = Opt.OSD_IconHeight
            .GroupBoxCheckable5.Checked = Opt.OSD_AutoHideEnabled
            .CheckBox35.Checked = Opt.OSD_AutoShowFocusCursor
            ' The Boolean picks one of two radio buttons, so exactly one of them ends up checked.
            If Opt.OSD_IsAutoCloseState Then
                .RadioButton27.Checked = True
            Else
                .RadioButton28.Checked = True
            End If
            .CheckBox36.Checked = Opt.RO_Enabled
            .CheckBox38.Checked = Opt.RO_DI
            .CheckBox39.Checked = Opt.RO_DF
            .CheckBox40.Checked = Opt.RO_EI
            .CheckBox41.Checked = Opt.RO_EF
            .CheckBox42.Checked = Opt.RO_IFRestore
            .CheckBox45.Checked = Opt.RO_EraseCV12_13
            .CheckBox46.Checked = Opt.RO_EraseCV15
            .CheckBox47.Checked = Opt.RO_StopCV15
            .CheckBox48.Checked = Opt.RO_EraseCV16
            .CheckBox49.Checked = Opt.RO_SaveCV16
            .CheckBox28.Checked = Opt.SetColorsInCM2
            .CheckBox29.Checked = Opt.StartUpAutoEraseCV12_CV13
            .NumericUpDown20.Value = Opt.NUD20
            .CheckBox50.Checked = Opt.StartUpAutoEraseCV15
            .NumericUpDown23.Value = Opt.AutoEraseDL_UL_MaxSet
            .CheckBox32.Checked = Opt.AutoEraseDL_UL_Max
            ' These two come from IE_ShowImages and IE_ShowFlash called with -1, not from Opt.
            .CheckBox51.Checked = IE_ShowImages(-1)
            .CheckBox52.Checked = IE_ShowFlash(-1)
            ' Copies all of Opt.Colors from index 0. The dialog's Colors array must be at least as
            ' long.
            Array.Copy(Opt.Colors, .Colors, Opt.Colors.Length)
            .ComboBox13.SelectedIndex = Opt.CB13
        End With
        Dim index As Integer
        ' FindString does a prefix match on the remembered interface name. A hit overrides the
        ' selection made from Opt.CB10 and refreshes the name from tempInterfacesName at
        ' SelectedInterfaceIndex. A miss resets the index to 0 and takes the first entry of
        ' AllInterfacesName. If that array is unset, it stores the literal "Nothing".
        index = OptForm.ComboBox10.FindString(SaveSelectedInterfaceName)
        If index > -1 Then
            OptForm.ComboBox10.SelectedIndex = index
            SaveSelectedInterfaceName = tempInterfacesName(SelectedInterfaceIndex)
        Else
            SelectedInterfaceIndex = 0
            If AllInterfacesName Is Nothing Then
                SaveSelectedInterfaceName = "Nothing"
            Else
                SaveSelectedInterfaceName = AllInterfacesName(0)
            End If
        End If
        ' The dialog receives the current pause flag as a copy.
        OptForm.TimeIsPaused = TimeIsPaused
        ' Lets pending window messages, such as queued repaints, run before the modal loop starts.
        Application.DoEvents()
        If ReloadOptions = False Then
            ' ShowDialog blocks until the dialog closes. The form is then disposed and OptForm set
            ' to Nothing, so the next call must use ReloadOptions False to create a new one.
            OptForm.ShowDialog()
            OptForm.Dispose()
            OptForm = Nothing
            CM.MenuItems.Items(7).Enabled = True
            mmvLibrary.HelperClasses.Helper.FreeMemory()
        End If
    End Sub
#End Region
#End Region
End Class
