Partial Friend Class OptionsForm

#Region " Variables "
    Private refMonitor As Monitor

    ''' <summary> Working copy of Opt.Colors (77 entries), edited on the colours page. </summary>
    Friend Colors(76) As Color
    ''' <summary> Preview of the four value labels, drawn on GroupBoxDoubleBuffer1. </summary>
    Friend Label(3) As SpecLabel
    Friend LabelFont As Font
    Friend OSD_Font As Font
    Friend TimeIsPaused As Boolean

    ''' <summary> Working copies of the Opt.WM_ arrays, one entry per ComboBox14 item. </summary>
    Friend WM_AllowSoundMessages(13) As Boolean
    Friend WM_PathSounds(13) As String
    Friend WM_AllowTextMessages(13) As Boolean
    Friend WM_ColorSchemes(13) As String
    Friend WM_SaveValues(13) As Integer

    Private OSD_Image As Image
    Private tempInt As Integer
    Private saveComboBoxColorIndex As Integer
    Private EraseAllColorSettings, EraseAllMessages, EraseMT, EraseTrafficLabel, EraseMark, EraseMaxValues As Boolean
    Private DeleteReportFile, EraseReportFile As Boolean

    ''' <summary> Sizes of the ComboBox13 colour groups. </summary>
    Private Shared ReadOnly ColorGroupSizes() As Integer = New Integer() {1, 17, 10, 19, 2, 5, 6, 3, 5, 6, 3}

    ''' <summary> Item of ListBox1/ListBox2: an OSD counter. A value type, so one instance can be
    ''' changed and added again. </summary>
    Private Structure LB_Structure
        Friend CounterIndex As Byte
        Friend CounterName As String
    End Structure
#End Region

    Friend Sub New(ByVal Monitor As Monitor)
        MyBase.New()
        InitializeComponent()
        refMonitor = Monitor

        ' Two rows of two labels fill the preview group under its caption.
        Dim W As Integer = (GroupBoxDoubleBuffer1.ClientSize.Width - 12) \ 2
        Dim H As Integer = (GroupBoxDoubleBuffer1.ClientSize.Height - 20) \ 2
        For i As Integer = 0 To 3
            ' True: the preview reacts to the mouse even when the main window blocks it.
            Label(i) = New SpecLabel(GroupBoxDoubleBuffer1, Monitor, True)
            Label(i)._Left = 4 + (i Mod 2) * (W + 4)
            Label(i)._Top = 16 + (i \ 2) * (H + 2)
            Label(i)._Width = W
            Label(i)._Height = H
            Label(i).SelectedCounterIndex = Monitor.Label(i).SelectedCounterIndex
        Next
        ' Each new SpecLabel resets the shared focus border to black; put the set colour back.
        SpecLabel.FocusableBorderColor = Monitor.Opt.Colors(27)
        ' GroupBox22 may paint before Load chooses the icon.
        OSD_Image = New Bitmap(Monitor.GetImage(13), 32, 32)
        SetPagesLayout()
    End Sub

#Region " Colors Options "
    ''' <summary> Fills ComboBoxEx1 with the colours of the group chosen in ComboBox13, selects the
    ''' saved entry and shows the label colours in the preview. </summary>
    Private Sub CreateColorsOptions()
        Dim Group As Integer = ComboBox13.SelectedIndex
        ' Read before Clear, which changes the selection.
        Dim Saved As Integer = saveComboBoxColorIndex
        Dim First, i As Integer
        ComboBoxEx1.Items.Clear()
        If Group >= 0 Then
            For i = 0 To Group - 1
                First += ColorGroupSizes(i)
            Next
            ' Item names are the COLORS keys "C" + colour index.
            For i = First To First + ColorGroupSizes(Group) - 1
                ComboBoxEx1.Items.Add(Monitor.Res.GetString("C" & Convert.ToString(i), "COLORS"), String.Empty)
            Next
            ComboBoxEx1.SelectedIndex = Math.Min(Math.Max(Saved, 0), ColorGroupSizes(Group) - 1)
        End If
        ' Colors 18 to 21 are the label back colours, 22 to 25 the fore colours.
        For i = 0 To 3
            Label(i).BackColor = Colors(18 + i)
            Label(i).ForeColor = Colors(22 + i)
        Next
    End Sub
#End Region

#Region " Warning Messages "
    ''' <summary> Shows the settings of the event selected in ComboBox14. </summary>
    Private Sub SetMessagesOptions()
        Dim Index As Integer = ComboBox14.SelectedIndex
        If Index < 0 Then Exit Sub
        GroupBoxCheckable2.Checked = WM_AllowSoundMessages(Index)
        TextBox1.Text = WM_PathSounds(Index)
        GroupBoxCheckable3.Checked = WM_AllowTextMessages(Index)
        If ComboBox15.Items.Count > 0 Then
            ' A name not in the list (or none) selects the default scheme, entry 0.
            If WM_ColorSchemes(Index) Is Nothing Then
                ComboBox15.SelectedIndex = 0
            Else
                ComboBox15.SelectedIndex = Math.Max(ComboBox15.FindStringExact(WM_ColorSchemes(Index)), 0)
            End If
        End If
        ' Events 7 (IP change), 10 (interface lost) and 11 (remote state) have no value or counter.
        Dim HasValue As Boolean = WM_ValueText(Index, 0).Length > 0
        GroupBox15.Enabled = HasValue
        Button16.Enabled = HasValue
        NumericUpDown14.Value = Math.Min(Math.Max(WM_SaveValues(Index), NumericUpDown14.Minimum), NumericUpDown14.Maximum)
        ' Also when the value is the same as the last event's.
        NumericUpDown14_ValueChanged(Nothing, Nothing)
        GroupBox13.Invalidate()
        WarningMessageCounterValueRefresh()
    End Sub

    ''' <summary> Keeps the value of the selected event and shows it in Label9 in the event's unit. </summary>
    Private Sub NumericUpDown14_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown14.ValueChanged
        Dim Index As Integer = ComboBox14.SelectedIndex
        If Index < 0 Then Exit Sub
        ' The box goes higher than an Integer holds.
        WM_SaveValues(Index) = CInt(Math.Min(NumericUpDown14.Value, Integer.MaxValue))
        ' Events 12 and 13 are set in minutes.
        If Index = 12 OrElse Index = 13 Then
            Label9.Text = WM_ValueText(Index, WM_SaveValues(Index) * 60L)
        Else
            Label9.Text = WM_ValueText(Index, WM_SaveValues(Index))
        End If
    End Sub

    ''' <summary> Shows in Label3 how far the counter of the selected event has run towards its
    ''' next message (from the applied options). Called every second by the monitor. </summary>
    Friend Sub WarningMessageCounterValueRefresh()
        Dim Index As Integer = ComboBox14.SelectedIndex
        Dim Text As String = String.Empty
        With refMonitor
            Select Case Index
                Case 0
                    Text = WM_ValueText(0, .WMC(0)) & " / " & WM_ValueText(0, .Opt.WM_SaveValues(0))
                Case 1 To 6
                    ' WMC holds the counter value at the last message.
                    Text = WM_ValueText(Index, .CV(7 + Index) - .WMC(Index)) & " / " & WM_ValueText(Index, .Opt.WM_SaveValues(Index))
                Case 8
                    Text = WM_ValueText(8, .GTimeHour * 3600L + .GTimeMinute * 60 + .GTimeSecond - .WMC(8)) & " / " & WM_ValueText(8, .Opt.WM_SaveValues(8))
                Case 9
                    Text = WM_ValueText(9, .MTimeHour * 3600L + .MTimeMinute * 60 + .MTimeSecond - .WMC(9)) & " / " & WM_ValueText(9, .Opt.WM_SaveValues(9))
                Case 12
                    ' The threshold of event 12 grows after each message, so only the time is shown.
                    Text = WM_ValueText(12, .WMC(12))
                Case 13
                    Text = WM_ValueText(13, .WMC(13)) & " / " & WM_ValueText(13, .Opt.WM_SaveValues(13) * 60L)
            End Select
        End With
        If Label3.Text <> Text Then Label3.Text = Text
    End Sub

    ''' <summary> A value of event Index as text: a size for the traffic events 1 to 6, hh:mm:ss
    ''' (from seconds) for the time events, "" for events without a value. </summary>
    Private Function WM_ValueText(ByVal Index As Integer, ByVal Value As Long) As String
        Select Case Index
            Case 1 To 6
                Return ConvertToSize(Math.Max(Value, 0))
            Case 0, 8, 9, 12, 13
                Value = Math.Max(Value, 0)
                Return Format(Value \ 3600, "00") & ":" & Format((Value \ 60) Mod 60, "00") & ":" & Format(Value Mod 60, "00")
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary> Shows a test message in the colour scheme chosen in ComboBox15. </summary>
    Friend Sub ShowTestMsg()
        refMonitor.TextMessage(-1, Monitor.Res.GetString("82", "OPTIONS"))
    End Sub
#End Region

End Class
