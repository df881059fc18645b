' Code for the Monitor form that builds the tray tooltip, keeps the quick-options and language
' menus in step with Opt, shows the About and help windows, and reads icons from the resources
' file. It also runs the counter loop on a worker thread and shows queued pop-up messages that
' slide in from the right edge of the primary screen. TextMessage either calls WarningMessageShow
' at once or, while WarningMessage_Timer exists, adds the message to WarningMessageQueue.
' WarningMessageShow builds the window and starts a 10 ms timer whose ticks move it 20 px per
' tick, in while WarningMessageIsShow is False and out once it is True. A click, a title-bar
' button or the delay timer restarts that timer to hide the window. When the window is fully
' off-screen, it and both timers are disposed and the next queued message, if any, is shown.
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports mmvLibrary.Dialogs
Imports mmvLibrary.HelperClasses

Partial Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form

    ''' <summary>
    ''' Each value from CV is divided by 1024 and shown with two decimals and at least one integer
    ''' digit, so 2048 becomes "2.00". Indices 1 and 2 take unit TypeNameValues(1), and indices 10
    ''' to 13 take TypeNameValues(3).
    ''' </summary>
    Private Sub NotifyIcons_1_2_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NotifyIcon1.MouseMove, NotifyIcon2.MouseMove
        ' When InterfacesIsNothing is set, no counter values are read and only the fixed message
        ' is shown.
        If InterfacesIsNothing Then
            ToolTip.ShowToolTip(strInterfacesIsNothing)
        Else
            Dim Value1, Value2 As Double, TipText As String
            Value1 = CV(1) / 1024
            Value2 = CV(2) / 1024
            TipText = ShortNameCounters(1) & ": " & Value1.ToString("##########0.00") & " " & TypeNameValues(1) & vbCrLf & _
                ShortNameCounters(2) & ": " & Value2.ToString("##########0.00") & " " & TypeNameValues(1) & vbCrLf
            Value1 = CV(10) / 1024
            TipText = TipText & ShortNameCounters(10) & ": " & Value1.ToString("##########0.00") & " " & TypeNameValues(3) & vbCrLf
            Value1 = CV(11) / 1024
            TipText = TipText & ShortNameCounters(11) & ": " & Value1.ToString("##########0.00") & " " & TypeNameValues(3) & vbCrLf
            Value1 = CV(12) / 1024
            Value2 = CV(13) / 1024
            TipText = TipText & ShortNameCounters(12) & ": " & Value1.ToString("##########0.00") & " " & TypeNameValues(3) & vbCrLf & _
                ShortNameCounters(13) & ": " & Value2.ToString("##########0.00") & " " & TypeNameValues(3) & vbCrLf
            TipText = TipText & ShortNameCounters(0) & ": " & MyIP & vbCrLf
            ' Each time part is padded to two digits, so hour 5, minute 7, second 9 give
            ' "05:07:09".
            TipText = TipText & ShortNameCounters(14) & ": " & Format(GTimeHour, "00") & ":" & Format(GTimeMinute, "00") & ":" & Format(GTimeSecond, "00") & vbCrLf
            TipText = TipText & ShortNameCounters(15) & ": " & Format(MTimeHour, "00") & ":" & Format(MTimeMinute, "00") & ":" & Format(MTimeSecond, "00")
            ToolTip.ShowToolTip(TipText)
        End If
    End Sub

    ''' <summary>
    ''' The menu index must match the item order that CM_FastOptions_Popup fills. Index 8 also
    ''' recalculates the font height. Any index, even one not listed, still ends in ApplyOptions and
    ''' SaveOptions.
    ''' </summary>
    Private Sub CM_FastOptions_Selected(ByVal sender As Object, ByVal e As mmvLibrary.mmvContextMenu.MenuItem)
        Select Case e.Index
            Case 0 : Opt.ToEscapeFromMouse = e.Checked
            Case 1 : Opt.FixSizeWindow = e.Checked
            Case 2 : Opt.AllowMoveWindow = e.Checked
            Case 3 : Opt.ShowHelpInf = e.Checked
            Case 4 : Opt.MagneticBorder = e.Checked
            Case 5 : Opt.AllowCM = e.Checked
            Case 6 : Opt.AllowHotChangeCounters = e.Checked
            Case 7 : Opt.ForbidRestrictionRegion = e.Checked
            Case 8 : Opt.FixSizeFont = e.Checked : CalculateHeightFont()
            Case 9 : Opt.ForbidMouseEvents = e.Checked
            Case 10 : Opt.OSD_Enabled = e.Checked
            Case 11 : Opt.ShowMaxValueInQueue = e.Checked
        End Select
        ApplyOptions()
        SaveOptions()
    End Sub

    Friend Sub ShowAbout()
        Dim AboutDialog As About
        ' The language name is compared in upper case, so any casing of the name picks the first
        ' branch. The two branches pass the same resource strings and differ only in the credits
        ' text.
        If UCase(Res.SelectedNameLanguage) = "RUSSIAN" Then
            AboutDialog = New About(Res.GetString("1", "ABOUT"), Res.GetString("2"), Res.GetString("3"), Res.GetString("6"), Res.GetString("5"), _
                "Петров Иван Ильич", Application.ProductVersion, BuildDate, _
                "Главный бета-тестер:" & vbCrLf & Space(15) & "Сидоров Олег Павлович" & vbCrLf & vbCrLf & _
                "Дизайнер Splash screen и About окон:" & vbCrLf & Space(15) & "Кузнецов Дмитрий Андреевич" & vbCrLf & vbCrLf & _
                "Бета-тестер:" & vbCrLf & Space(15) & "Смирнов Николай Игоревич" & vbCrLf & vbCrLf & Res.GetString("4"), _
                "developer@mail.example", "program-site.example")
            AboutDialog.Show()
        Else
            AboutDialog = New About(Res.GetString("1", "ABOUT"), Res.GetString("2"), Res.GetString("3"), Res.GetString("6"), Res.GetString("5"), _
                "Petrov Ivan Ilyich", Application.ProductVersion, BuildDate, _
                "The main beta-tester:" & vbCrLf & Space(15) & "Sidorov Oleg Pavlovich" & vbCrLf & vbCrLf & _
                "Designer Splash screen and About windows:" & vbCrLf & Space(15) & "Kuznetsov Dmitry Andreevich" & vbCrLf & vbCrLf & _
                "Beta-tester:" & vbCrLf & Space(15) & "Smirnov Nikolay Igorevich" & vbCrLf & vbCrLf & Res.GetString("4"), _
                "developer@mail.example", "program-site.example")
            AboutDialog.Show()
        End If
    End Sub

    Private Sub WarningMessage_OnPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim SF As New StringFormat
        ' The hatched pen is 25 px wide and its rectangle starts left of and above the window and
        ' ends past its right edge. Only the inner half of the stroke falls inside, so it shows as
        ' a striped border along the top, sides and bottom.
        SF.FormatFlags = StringFormatFlags.DisplayFormatControl
        Dim HB As New HatchBrush(HatchStyle.WideDownwardDiagonal, WM_CSC.Colors(0), WM_CSC.Colors(1))
        Dim BorderPen As New Pen(HB, 25)
        e.Graphics.DrawRectangle(BorderPen, -5, 10, WarningMessage.Width + 10, WarningMessage.Height - 5)
        HB = New HatchBrush(HatchStyle.Percent20, WM_CSC.Colors(7), WarningMessage.BackColor)
        e.Graphics.FillRectangle(HB, 11, 25, WarningMessage.Width - 21, WarningMessage.Height - 35)
        Dim SB As New SolidBrush(WM_CSC.Colors(2))
        ' This quadrilateral is the slanted header tab, 23 px high, spanning x 10 to 174. The
        ' title drawn on it at (32, 2) is the Monitor form's own Text, not the message text.
        Dim Points() As Point = {New Point(10, 0), New Point(150, 0), New Point(174, 23), New Point(32, 23)}
        e.Graphics.FillPolygon(SB, Points)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        e.Graphics.DrawIcon(GetIcon(17), 20, 36)
        SB = New SolidBrush(WM_CSC.Colors(3))
        Dim HeaderFont As New Font("Arial", 12, FontStyle.Bold)
        e.Graphics.DrawString(Me.Text, HeaderFont, SB, 32, 2)
        ' The badge in the top-right corner shows how many messages are still waiting. Its
        ' background uses alpha 150, so the hatch behind it shows through.
        If WarningMessageQueue.Count > 0 Then
            SB = New SolidBrush(Color.FromArgb(150, WM_CSC.Colors(4)))
            e.Graphics.FillRectangle(SB, WarningMessage.Width - 39, 25, 30, 12)
            SB = New SolidBrush(WM_CSC.Colors(5))
            SF.Alignment = StringAlignment.Center
            SF.LineAlignment = StringAlignment.Center
            e.Graphics.DrawString(Convert.ToString(WarningMessageQueue.Count), Me.Font, SB, New RectangleF(WarningMessage.Width - 39, 25, 30, 12), SF)
        End If
    End Sub

    Private Sub WarningMessage_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' This 50x18 strip holds the two title buttons, which have their own MouseUp handlers.
        ' Clicks there are ignored here, so a button press does not also start the timer through
        ' this path.
        Dim ButtonsRect As New Rectangle(WarningMessage.Width - 50, 2, 50, 18)
        If Not ButtonsRect.Contains(e.X, e.Y) Then
            WarningMessage_Timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' The same tick handler both slides the window in and slides it out, and WarningMessageIsShow
    ''' picks the direction. Y is a percentage of the working-area height: a height of 1000 with
    ''' NUD20 = 40 gives y 400.
    ''' </summary>
    Private Sub WarningMessage_Timer_Elapsed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not WarningMessageIsShow Then
            WarningMessage.Position = New Point(WarningMessage.Position.X - 20, (Screen.PrimaryScreen.WorkingArea.Height * Opt.NUD20) \ 100)
            ' The window stops once its right edge, less 20 px, fits on screen. For example, a 300
            ' px window starting at x 1920 on a 1920-wide area reaches x 1640 on the 14th tick
            ' (1640 + 300 - 20 = 1920), stops there and snaps to x 1620.
            If WarningMessage.Position.X + WarningMessage.Width - 20 <= Screen.PrimaryScreen.WorkingArea.Width Then
                WarningMessage_Timer.Stop()
                WarningMessage.Position = New Point(Screen.PrimaryScreen.WorkingArea.Width - WarningMessage.Width, (Screen.PrimaryScreen.WorkingArea.Height * Opt.NUD20) \ 100)
                WarningMessageIsShow = True
                ' The auto-hide delay is NUD5 seconds. When it ends,
                ' DelayHideWarningMessage_Timer_Elapsed restarts the slide timer, which then
                ' slides the window out.
                If Opt.AllowDelayHideMessageWindow Then
                    DelayHideWarningMessage_Timer = New System.Windows.Forms.Timer
                    DelayHideWarningMessage_Timer.Interval = Opt.NUD5 * 1000
                    AddHandler DelayHideWarningMessage_Timer.Tick, AddressOf DelayHideWarningMessage_Timer_Elapsed
                    DelayHideWarningMessage_Timer.Start()
                End If
            End If
        Else
            WarningMessage.Position = New Point(WarningMessage.Position.X + 20, (Screen.PrimaryScreen.WorkingArea.Height * Opt.NUD20) \ 100)
            ' The window counts as gone only after it has passed the right edge by its own width
            ' plus 20 px. The final position is then fixed just outside the screen before
            ' everything is disposed.
            If WarningMessage.Position.X >= Screen.PrimaryScreen.WorkingArea.Width + WarningMessage.Width + 20 Then
                WarningMessage_Timer.Stop()
                WarningMessage.Position = New Point(Screen.PrimaryScreen.WorkingArea.Width + WarningMessage.Width, (Screen.PrimaryScreen.WorkingArea.Height * Opt.NUD20) \ 100)
                ' The timer is set to Nothing and WarningMessageIsShow to False before
                ' WarningMessageShow runs, because that method only acts when nothing is shown and
                ' no timer is running.
                WarningMessageIsShow = False
                WarningMessage_Timer.Dispose()
                WarningMessage_Timer = Nothing
                WarningMessage.Dispose()
                WarningMessage = Nothing
                If Not DelayHideWarningMessage_Timer Is Nothing Then
                    DelayHideWarningMessage_Timer.Stop()
                    DelayHideWarningMessage_Timer.Dispose()
                    DelayHideWarningMessage_Timer = Nothing
                End If
                'Проверяем наличие в очереди текстовых оповещений, если есть, то выводим еще одно оповещение:
                If WarningMessageQueue.Count > 0 Then
                    Dim tempWMS As WarningMessageStructure = WarningMessageQueue.Dequeue()
                    WarningMessageShow(tempWMS.Text, tempWMS.ColorScheme)
                Else
                    ' With no messages waiting, the colour scheme is released and memory is freed.
                    ' WM_CSC stays Nothing until the next WarningMessageShow.
                    WM_CSC = Nothing
                    Helper.FreeMemory()
                End If
            End If
        End If
    End Sub

    Friend Sub TextMessage(ByVal MSG_Index As Integer, ByVal Text As String)
        Dim SchemeName As String
        ' MSG_Index -1 takes the scheme name from the options form's combo box, and -2 passes an
        ' empty name. Any other value indexes Opt.WM_ColorSchemes. ColorScheme_VerifyExistName
        ' later checks whichever name is chosen.
        If MSG_Index = -1 Then
            SchemeName = OptForm.ComboBox15.Text
        ElseIf MSG_Index = -2 Then
            SchemeName = ""
        Else
            SchemeName = Opt.WM_ColorSchemes(MSG_Index)
        End If
        ' WarningMessage_Timer is Nothing only when no message window exists, so its presence
        ' means a window is active and the new message must wait. Invalidate redraws the window so
        ' the queue badge shows the new count.
        If WarningMessage_Timer Is Nothing Then
            WarningMessageShow(Text, SchemeName)
        Else
            Dim WMS As WarningMessageStructure
            WMS.Text = Text
            WMS.ColorScheme = SchemeName
            WarningMessageQueue.Enqueue(WMS)
            WarningMessage.Invalidate()
        End If
    End Sub

    Private Sub WarningMessageShow(ByVal Text As String, ByVal ColorSchemeName As String)
        If Not WarningMessageIsShow Then
            ' While the window is still sliding in, the call is dropped. Callers in this file
            ' reach it only when the timer is Nothing or has just been cleared.
            If Not WarningMessage_Timer Is Nothing AndAlso WarningMessage_Timer.Enabled Then Exit Sub
            ColorSchemeName = ColorScheme_VerifyExistName(ColorSchemeName)
            tempWMS.Text = Text
            tempWMS.ColorScheme = ColorSchemeName
            WarningMessage = New mmvLibrary.Windows.Forms.ToolTip(Me)
            WM_CSC = ColorScheme_GetCSC(ColorSchemeName)
            Dim sb1 As New SpecButton
            With sb1
                ._Top = 2
                ._Text = ChrW(114)
                ._ToolTipText = Res.GetString("41", Lang_TT)
                ._DrawBackground = True
            End With
            ' sb1 clears the queue before hiding, and sb2 only hides, so any queued message still
            ' follows. Both share one MouseMove handler.
            AddHandler sb1.MouseUp, AddressOf sb1_MouseUp
            AddHandler sb1.MouseMove, AddressOf sb_MouseMove
            Dim sb2 As New SpecButton
            With sb2
                ._Top = 2
                ._Text = "4"
                ._ToolTipText = Res.GetString("42", Lang_TT)
                ._DrawBackground = True
            End With
            AddHandler sb2.MouseUp, AddressOf sb2_MouseUp
            AddHandler sb2.MouseMove, AddressOf sb_MouseMove
            With WarningMessage
                ' AddSize and OffsetText together leave room to the left of the text for the icon
                ' drawn at (20, 36) and room at the top for the header tab.
                .AddSize = New Size(50, 70)
                .DrawBorder = False
                .Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
                .Cursor = Cursors.Hand
                .CheckScreenBounds = False
                .OffsetText = New Point(50, 15)
                .BackColor = WM_CSC.Colors(8)
                .ForeColor = WM_CSC.Colors(6)
                With sb1
                    ._cNormal = WM_CSC.Colors(9)
                    ._cFocused = WM_CSC.Colors(10)
                    ._cPushed = WM_CSC.Colors(11)
                    ._cBackColor = WM_CSC.Colors(12)
                End With
                With sb2
                    ._cNormal = WM_CSC.Colors(9)
                    ._cFocused = WM_CSC.Colors(10)
                    ._cPushed = WM_CSC.Colors(11)
                    ._cBackColor = WM_CSC.Colors(12)
                End With
            End With
            AddHandler WarningMessage.Paint, AddressOf WarningMessage_OnPaint
            AddHandler WarningMessage.MouseUp, AddressOf WarningMessage_MouseUp
            WarningMessage.Text = Text
            WarningMessage.ShowWindow(Screen.PrimaryScreen.WorkingArea.Width, (Screen.PrimaryScreen.WorkingArea.Height * Opt.NUD20) \ 100)
            ' The width is increased after ShowWindow by OffsetText.X (50 px). The buttons are
            ' placed only after this, because their _Left values depend on the final width: 30 and
            ' 50 px from the right edge, inside the strip that MouseUp ignores.
            WarningMessage.Width = WarningMessage.Width + WarningMessage.OffsetText.X
            With sb1
                ._Left = WarningMessage.Width - 30
                .Init(WarningMessage.GetControl())
            End With
            With sb2
                ._Left = WarningMessage.Width - 50
                .Init(WarningMessage.GetControl())
            End With
            WarningMessage_Timer = New System.Windows.Forms.Timer
            ' A 10 ms interval with 20 px steps sets the slide speed. Both directions reuse this
            ' one timer and handler.
            WarningMessage_Timer.Interval = 10
            AddHandler WarningMessage_Timer.Tick, AddressOf WarningMessage_Timer_Elapsed
            WarningMessage_Timer.Start()
        End If
    End Sub

    Private Sub sb1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' With the queue emptied, the slide-out ends by releasing the scheme instead of showing
        ' the next message.
        WarningMessageQueue.Clear()
        WarningMessage_Timer.Start()
    End Sub

    Private Sub sb2_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        WarningMessage_Timer.Start()
    End Sub

    Private Sub DelayHideWarningMessage_Timer_Elapsed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This timer fires only once: it stops and disposes itself on the first tick and is set to
        ' Nothing. The slide-out branch therefore finds it Nothing and does not dispose it again.
        DelayHideWarningMessage_Timer.Stop()
        DelayHideWarningMessage_Timer.Dispose()
        DelayHideWarningMessage_Timer = Nothing
        ' WarningMessageIsShow is set to True so that the restarted slide timer takes the
        ' slide-out branch.
        WarningMessageIsShow = True
        WarningMessage_Timer.Start()
    End Sub

    Private Sub CM_FastOptions_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The check states are reloaded from Opt each time the menu opens. This uses the same
        ' index order as CM_FastOptions_Selected.
        With CM_FastOptions.MenuItems.Items
            .Item(0).Checked = Opt.ToEscapeFromMouse
            .Item(1).Checked = Opt.FixSizeWindow
            .Item(2).Checked = Opt.AllowMoveWindow
            .Item(3).Checked = Opt.ShowHelpInf
            .Item(4).Checked = Opt.MagneticBorder
            .Item(5).Checked = Opt.AllowCM
            .Item(6).Checked = Opt.AllowHotChangeCounters
            .Item(7).Checked = Opt.ForbidRestrictionRegion
            .Item(8).Checked = Opt.FixSizeFont
            .Item(9).Checked = Opt.ForbidMouseEvents
            .Item(10).Checked = Opt.OSD_Enabled
            .Item(11).Checked = Opt.ShowMaxValueInQueue
        End With
        ' The language menu is cleared and rebuilt on every opening, so Items(I) matches
        ' LanguageNames(I). The selected language is highlighted with a translucent lime
        ' background, and a language with no .ico file gets no image.
        CM_FastChangeLanguages.MenuItems.Items.Clear()
        Dim LanguageNames() As String = Res.GetAllLanguageNames
        Dim I As Integer, ImagePath As String, Img As Image
        For I = 0 To LanguageNames.Length - 1
            ImagePath = Application.StartupPath & "\Language\" & LanguageNames(I) & ".ico"
            If System.IO.File.Exists(ImagePath) Then
                Img = Image.FromFile(ImagePath.Replace("\"c, System.IO.Path.DirectorySeparatorChar))
            Else
                Img = Nothing
            End If
            CM_FastChangeLanguages.MenuItems.Items.Add(LanguageNames(I), Img)
            If Res.SelectedNameLanguage = LanguageNames(I) Then
                CM_FastChangeLanguages.MenuItems.Items(I).BackColor = Color.FromArgb(80, Color.Lime)
            End If
        Next
    End Sub

    Friend Sub PlaySound(ByVal Path As String)
        ' The volume is set before each play. If Play returns False, the system beep plays
        ' instead, so a sound is always attempted.
        DXSound.Volume(Opt.SoundVolume)
        If Not DXSound.Play(Path, False) Then
            System.Media.SystemSounds.Beep.Play()
        End If
    End Sub

    Private Sub ThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        ' The exception is logged to a file and to the event log before the dialog appears. Only
        ' an Abort result closes the mutex and ends the process, and any other result lets the
        ' program go on.
        Log.WriteErrorLogFile(e.Exception)
        Log.WriteEntry(Application.ProductName, e.Exception, EventLogEntryType.Error)
        If BugDialog.ShowDialog(e.Exception, "Bug report from TrafficMonitor v" & Application.ProductVersion) = DialogResult.Abort Then
            Mutex.Close()
            End
        End If
    End Sub

    Friend Function GetImage(ByVal Name As Integer) As Image
        Dim RS As System.Resources.ResourceSet
        Try
            ' The resources file is opened on every call and closed in Finally. The Nothing check
            ' covers a constructor that failed before RS was assigned.
            RS = New System.Resources.ResourceSet(Application.StartupPath & "\TrafficMonitor.resources")
            ' The key is the decimal text of Name. A missing key yields Nothing and ToBitmap then
            ' throws, so the Catch shows the message and the program ends.
            GetImage = CType(RS.GetObject(Convert.ToString(Name)), Icon).ToBitmap()
        Catch ex As Exception
            MsgBox("The file of resources (TrafficMonitor.Resources) is not found or damaged." & vbCrLf & "Work of the program will be completed!", MsgBoxStyle.Critical)
            Mutex.Close()
            End
        Finally
            If Not RS Is Nothing Then
                RS.Close()
                RS.Dispose()
            End If
        End Try
    End Function

    Friend Function GetIcon(ByVal Name As Integer) As Icon
        Dim RS As System.Resources.ResourceSet
        Try
            RS = New System.Resources.ResourceSet(Application.StartupPath & "\TrafficMonitor.resources")
            ' Unlike GetImage, a missing key here returns Nothing without an exception, so the
            ' caller gets Nothing instead of the program ending.
            GetIcon = CType(RS.GetObject(Convert.ToString(Name)), Icon)
        Catch ex As Exception
            MsgBox("The file of resources (TrafficMonitor.Resources) is not found or damaged." & vbCrLf & "Work of the program will be completed!", MsgBoxStyle.Critical)
            Mutex.Close()
            End
        Finally
            If Not RS Is Nothing Then
                RS.Close()
                RS.Dispose()
            End If
        End Try
    End Function

    'КОД, РАБОТАЮЩИЙ В ПОТОКЕ:
    Private Sub RefreshNI_Thread()
        ' The counters are read here; the tray and the window are changed on the window's own thread.
        While True
            If Not InterfacesIsNothing Then
                Try
                    ' Counter values are rounded to Long. Invoke waits until SetNotifyIcon has run
                    ' on the window thread, and any exception from the counters or the call is
                    ' ignored, so that pass is simply skipped.
                    Invoke(New Action(Of Long, Long)(AddressOf SetNotifyIcon), Convert.ToInt64(Counter_DL.NextValue), Convert.ToInt64(Counter_UL.NextValue))
                Catch ex As Exception
                End Try
            Else
                Invoke(New Action(Of Long, Long)(AddressOf SetNotifyIcon), 0L, 0L)
            End If
            ' TimeRefresh 0, 1 and 2 give pauses of 100, 300 and 500 ms. Any other value adds no
            ' pause.
            Select Case Opt.TimeRefresh
                Case 0
                    System.Threading.Thread.Sleep(100)
                Case 1
                    System.Threading.Thread.Sleep(300)
                Case 2
                    System.Threading.Thread.Sleep(500)
            End Select
        End While
    End Sub

    Friend Function ChangeLanguage(ByVal LanguageName As String) As Boolean
        Dim FindLang As Boolean = False, ResCultureInfo As CultureInfo()
        ResCultureInfo = CultureInfo.GetCultures(CultureTypes.AllCultures)
        For i As Integer = 0 To ResCultureInfo.Length - 1
            ' Only the leading word of each culture's English name is compared, trimmed and in
            ' upper case, so "russian " matches "Russian (Russia)". The search stops at the first
            ' match.
            If UCase(Trim(LanguageName)) = UCase(Regex.Match(ResCultureInfo(i).EnglishName, "^\w*").Value) Then
                FindLang = True
                Exit For
            End If
        Next
        If FindLang Then 'Если выбранный язык был найден, тогда мы сохраняем его
            ' The setting is written, the resource file relinked and Languages() rerun only when
            ' the stored language differs. Choosing the current language still returns True.
            If Not Convert.ToString(XMLres.MainNode.GetValue("Language", "Selected", Nothing)) = LanguageName Then
                XMLres.MainNode.SetValue("Language", "Selected", LanguageName)
                Res.LinkResourceFile = LanguageName
                Languages()
            End If
            Return True
        Else
            MsgBox(Res.GetString("4", Lang_G), MsgBoxStyle.Exclamation)
            Return False
        End If
    End Function

    Private Sub CM_FastChangeLanguages_SelectedItem(ByVal sender As Object, ByVal e As mmvLibrary.mmvContextMenu.MenuItem)
        ' The menu item's text is used as the language name. Options are saved whether or not
        ' ChangeLanguage succeeds.
        ChangeLanguage(e.Text)
        SaveOptions()
    End Sub

    Friend Sub CreateComboBoxEx2(ByVal Languages() As String)
        ' Nothing happens unless the options form exists. Each item gets its .ico path even if
        ' that file is missing.
        If OptForm Is Nothing Then Exit Sub
        OptForm.ComboBoxEx2.Items.Clear()
        For Each Language As String In Languages
            OptForm.ComboBoxEx2.Items.Add(Language, Application.StartupPath & "\Language\" & Language & ".ico")
        Next
    End Sub

    Friend Sub ShowHelpWindow()
        ' While HelpWindow already refers to a window, no second one is created.
        If Not HelpWindow Is Nothing Then Exit Sub
        HelpWindow = New mmvLibrary.Windows.Forms.Form
        AddHandler HelpWindow.Paint, AddressOf HelpWindow_Paint
        AddHandler HelpWindow.MouseMove, AddressOf HelpWindow_MouseMove
        LoadNameCounters()
        Dim btn As New System.Windows.Forms.Button
        AddHandler btn.Click, AddressOf btn_Click
        With btn
            ' The OK button sits near the bottom centre of the fixed 370x470 borderless window,
            ' which cannot be resized and has no control box.
            .Left = 260
            .Top = 442
            .Width = 90
            .Text = "OK"
        End With
        With HelpWindow
            .TopMost = True
            .FormBorderStyle = FormBorderStyle.None
            .ShowInTaskbar = False
            .ControlBox = False
            .AllowResizeWindow = False
            .Width = 370
            .Height = 470
            .StartPosition = FormStartPosition.CenterScreen
            .Controls.Add(btn)
            .BackColor = Opt.Colors(63)
            .Show()
        End With
    End Sub
End Class
