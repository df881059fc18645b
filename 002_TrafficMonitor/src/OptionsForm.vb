Imports System.Threading
Imports System.Windows.Forms
Imports mmvLibrary

Partial Friend Class OptionsForm
    Inherits System.Windows.Forms.Form

#Region " Count Index in ComboBox2 "

    ''' <summary> Calculate index for ComboBox2 </summary>
    Private Function CalculateIndex() As Integer
        Dim i As Integer
        ' One entry is added for each group before the one selected in ComboBox13, giving the
        ' offset of that group's first item. For example, with group index 2 the offset is 1 + 17
        ' = 18, plus the ComboBoxEx1 index. ComboBox13 may have at most 11 entries; with no
        ' selection (-1) the offset is 0.
        For i = 0 To ComboBox13.SelectedIndex - 1
            CalculateIndex += ColorGroupSizes(i)
        Next
        Return CalculateIndex + ComboBoxEx1.SelectedIndex
    End Function
#End Region

#Region " Colors Options "

    ''' <summary> Resets all colors to their default values </summary>
    Private Sub SetAllColorsByDefault()
        Dim i As Integer
        ' The loop runs over refMonitor.Opt.Colors, so Colors must be at least that long.
        For i = 0 To refMonitor.Opt.Colors.Length - 1
            Colors(i) = Monitor.GetDefaultColors(i)
        Next
        CreateColorsOptions()
    End Sub

#End Region

#Region " Events Handlers "
    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox13.SelectedIndexChanged
        ' The saved colour index is reset before CreateColorsOptions rebuilds the list for the new
        ' group.
        saveComboBoxColorIndex = 0
        CreateColorsOptions()
    End Sub

    Private Sub Button15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button15.Click
        Button5.Enabled = True
        EraseAllColorSettings = True
    End Sub

    Private Sub OptionsForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' Called directly so the report list is filled for the picker's starting date.
        DateTimePicker1_ValueChanged(Nothing, Nothing)
        CreateColorsOptions()
        SetMessagesOptions()
        RadioButton4.Checked = Not RadioButton3.Checked
        RadioButton9.Checked = Not RadioButton8.Checked

        SetCheckStates()
        SetTextInButton13()
        CheckOSD_Icon()
        ComboBoxEx2.PlaceRectangle = New Rectangle(10, 1, 28, 17)
        Label11.Text = OSD_Font.Name & "; " & Convert.ToString(OSD_Font.Size) & "; " & OSD_Font.Style.ToString
        Label22.Text = LabelFont.Name & "; " & LabelFont.Style.ToString
        CreateListBox1()
        TreeView1.ExpandAll()
        TreeView1.CollapseAll()
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        ' Done last so the dialog opens with Button5 disabled whatever the setup steps above
        ' changed.
        Button5.Enabled = False
    End Sub

    Private Sub Button10_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Button10.MouseUp
        EraseAllMessages = True
    End Sub

    Private Sub SetCheckStates()
        NumericUpDown7.Enabled = CheckBox7.Checked
        Label1.Enabled = CheckBox14.Checked
        NumericUpDown1.Enabled = CheckBox14.Checked

        ' Only ComboBox8 index 15 enables Label2 and NumericUpDown2.
        If ComboBox8.SelectedIndex = 15 Then
            Label2.Enabled = True
            NumericUpDown2.Enabled = True
        Else
            Label2.Enabled = False
            NumericUpDown2.Enabled = False
        End If

        NumericUpDown9.Enabled = CheckBox15.Checked
        RadioButton1.Enabled = GroupBoxCheckable1.Checked
        RadioButton2.Enabled = GroupBoxCheckable1.Checked
        If Not CheckBox33.Checked Then
            RadioButton29.Enabled = GroupBoxCheckable1.Checked
            NumericUpDown24.Enabled = GroupBoxCheckable1.Checked
        End If
        ' CheckBox33 cannot be turned on while RadioButton29 is checked in an enabled group.
        CheckBox33.Enabled = Not (RadioButton29.Checked AndAlso GroupBoxCheckable1.Checked)

        ' CheckBox33 and RadioButton29 exclude each other. With CheckBox33 on, RadioButton29 and
        ' its NumericUpDown24 are disabled, and a checked RadioButton29 is replaced by
        ' RadioButton1.
        If Not RadioButton29.Checked Then
            If CheckBox33.Checked Then
                RadioButton29.Enabled = False
                NumericUpDown24.Enabled = False
            ElseIf GroupBoxCheckable1.Checked Then
                RadioButton29.Enabled = True
                NumericUpDown24.Enabled = True
            End If
        Else
            If CheckBox33.Checked Then RadioButton1.Checked = True
        End If

        ComboBox3.Enabled = GroupBoxCheckable1.Checked
        NumericUpDown13.Enabled = GroupBoxCheckable1.Checked
        NumericUpDown12.Enabled = CheckBox10.Checked
        NumericUpDown10.Enabled = CheckBox1.Checked
        NumericUpDown11.Enabled = CheckBox5.Checked
        NumericUpDown8.Enabled = CheckBox12.Checked

        GroupBox20.Enabled = GroupBoxCheckable4.Checked
        GroupBox21.Enabled = GroupBoxCheckable4.Checked
        GroupBox22.Enabled = GroupBoxCheckable4.Checked
        GroupBoxCheckable5.Enabled = GroupBoxCheckable4.Checked
        CheckBox26.Enabled = GroupBoxCheckable4.Checked
        CheckBox27.Enabled = GroupBoxCheckable4.Checked
        CheckBox35.Enabled = GroupBoxCheckable4.Checked
        NumericUpDown25.Enabled = CheckBox33.Checked

        NumericUpDown5.Enabled = CheckBox20.Checked
        NumericUpDown19.Enabled = GroupBoxCheckable6.Checked
        NumericUpDown21.Enabled = CheckBox25.Checked
        NumericUpDown23.Enabled = CheckBox32.Checked
        RadioButton27.Enabled = GroupBoxCheckable5.Checked
        RadioButton28.Enabled = GroupBoxCheckable5.Checked
        Button26.Enabled = RadioButton26.Checked
        Button27.Enabled = RadioButton26.Checked
        NumericUpDown17.Enabled = RadioButton26.Checked
        NumericUpDown18.Enabled = RadioButton26.Checked

        CheckBox40.Enabled = Not CheckBox42.Checked
        CheckBox41.Enabled = Not CheckBox42.Checked
        CheckBox44.Enabled = CheckBox43.Checked
        CheckBox47.Enabled = CheckBox46.Checked

        Button35.Enabled = ComboBox15.SelectedIndex > 0
        Button37.Enabled = ComboBox15.SelectedIndex > 0 AndAlso ComboBox15.Items.Count > 1
    End Sub

    Private Sub Button4_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Button4.MouseUp
        refMonitor.ShowAbout()
    End Sub

#End Region

#Region " Set Fore & BackColors In Label "
    Friend Sub SetForeColorInLabel(ByVal [Color] As Color)
        Select Case refMonitor.SelectedLabelIndex
            Case 0
                Label(0).ForeColor = [Color]
                ' Label i keeps its fore colour in Colors(22 + i). Any index outside 0–3 changes
                ' nothing but still rebuilds the colour options.
                Colors(22) = [Color]
            Case 1
                Label(1).ForeColor = [Color]
                Colors(23) = [Color]
            Case 2
                Label(2).ForeColor = [Color]
                Colors(24) = [Color]
            Case 3
                Label(3).ForeColor = [Color]
                Colors(25) = [Color]
        End Select
        CreateColorsOptions()
    End Sub

    Friend Sub SetBackColorInLabel(ByVal [Color] As Color)
        Select Case refMonitor.SelectedLabelIndex
            Case 0
                Label(0).BackColor = [Color]
                ' Label i keeps its back colour in Colors(18 + i).
                Colors(18) = [Color]
            Case 1
                Label(1).BackColor = [Color]
                Colors(19) = [Color]
            Case 2
                Label(2).BackColor = [Color]
                Colors(20) = [Color]
            Case 3
                Label(3).BackColor = [Color]
                Colors(21) = [Color]
        End Select
        CreateColorsOptions()
    End Sub
#End Region

#Region " DoubleBuffer. Value Index Set "
    Private Sub GroupBoxDoubleBuffer1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GroupBoxDoubleBuffer1.MouseDown
        If Label(0).IsSelected Then
            refMonitor.SelectedLabelIndex = 0
        ElseIf Label(1).IsSelected Then
            refMonitor.SelectedLabelIndex = 1
        ElseIf Label(2).IsSelected Then
            refMonitor.SelectedLabelIndex = 2
        Else : refMonitor.SelectedLabelIndex = 3
        End If
    End Sub
#End Region

#Region " Time Squeeze "
    Private Sub Button13_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Button13.MouseUp
        ' The button text comes from resource 80 while paused and 79 otherwise.
        TimeIsPaused = Not TimeIsPaused
        SetTextInButton13()
    End Sub

    Private Sub SetTextInButton13()
        If TimeIsPaused Then
            Button13.Text = Monitor.Res.GetString("80", "OPTIONS")
        Else : Button13.Text = Monitor.Res.GetString("79", "OPTIONS")
        End If
    End Sub
#End Region

#Region " Erase buttons "
    Private Sub Button12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button12.Click
        ' Only a flag is set here; nothing is erased in this handler.
        Button5.Enabled = True
        EraseMT = True
    End Sub

    Private Sub Button11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button11.Click
        Button5.Enabled = True
        EraseTrafficLabel = True
    End Sub

    Private Sub Button14_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button14.Click
        Button5.Enabled = True
        EraseMark = True
    End Sub
#End Region

#Region " Sounds Options "
    Private Sub Button7_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Button7.MouseUp
        Dim OpFD As New OpenFileDialog
        With OpFD
            .AddExtension = True
            .CheckFileExists = True
            .CheckPathExists = True
            .Filter = "All Files(*.*)|*.*|Wav(*.wav)|*.wav"
            .FilterIndex = 2
            .RestoreDirectory = True
            .Multiselect = False
            .InitialDirectory = TextBox1.Text
            If .ShowDialog() = DialogResult.Cancel Then .Dispose() : Return
            Button5.Enabled = True

            ' A file without the .wav extension is ignored, although Button5 has already been
            ' enabled.
            If System.IO.Path.GetExtension(.FileName).ToLower <> ".wav" Then .Dispose() : Return
            TextBox1.Text = .FileName
            ' The path is stored for the sound currently selected in ComboBox14.
            WM_PathSounds(ComboBox14.SelectedIndex) = TextBox1.Text
            .Dispose()
        End With
    End Sub
#End Region

#Region " Time Period(day, week and other) select for report "

    Private Sub GroupBox13_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GroupBox13.Paint
        ' ComboBox14 index 7 shows the warning icon greyed.
        If ComboBox14.SelectedIndex = 7 Then
            ControlPaint.DrawImageDisabled(e.Graphics, System.Drawing.SystemIcons.Exclamation.ToBitmap, 13, 41, Me.GroupBox13.BackColor)
        Else : e.Graphics.DrawIcon(System.Drawing.SystemIcons.Exclamation, 13, 41)
        End If
    End Sub
#End Region

#Region " Bug Report "
    Private Sub ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        ' The error is written to the file and the event log before the dialog, so it is recorded
        ' whatever the user picks.
        Monitor.Log.WriteErrorLogFile(e.Exception)
        Monitor.Log.WriteEntry(System.Windows.Forms.Application.ProductName, e.Exception, EventLogEntryType.Error)
        Dim DR As DialogResult = Dialogs.BugDialog.ShowDialog(e.Exception, "Bug report from TrafficMonitor v" & System.Windows.Forms.Application.ProductVersion)
        If DR = DialogResult.Abort Then
            ' Closed before End, since End stops the program at once and runs no later cleanup.
            Monitor.Mutex.Close()
            End
        End If
    End Sub

    Private Sub Button17_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Button17.MouseUp
        EraseMaxValues = True
    End Sub

#End Region

#Region " Help Window "
    Private Sub Button18_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button18.Click
        refMonitor.ShowHelpWindow()
    End Sub
#End Region

#Region " Report Window "
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker1.ValueChanged
        CreateList(DateTimePicker1.Value)
        ListView1.Focus()
    End Sub

    Private Sub Button19_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button19.Click
        refMonitor.ShowReport()
    End Sub

    Private Sub CreateList(ByVal [Date] As Date)
        ListView1.BackColor = refMonitor.Opt.Colors(74)
        ListView1.ForeColor = refMonitor.Opt.Colors(75)
        ListView1.Items.Clear()
        ListView1.Columns(0).Text = Monitor.Res.GetString("15", "REPORT")
        ListView1.BeginUpdate()

        Dim ReportArr As ArrayList
        If refMonitor.LoadReport(ReportArr) Then
            Dim ReportValue As Monitor.ReportValueStructure
            For i As Integer = 0 To ReportArr.Count - 1
                ReportValue = ReportArr(i)
                ' A row is kept only for the chosen day, compared by long date string. When
                ' HideNothingDate is set it also needs (DL + UL) \ 8 to reach NUD21; for example
                ' DL + UL = 100 gives 12.
                If ReportValue.Date.ToLongDateString = [Date].ToLongDateString AndAlso (((ReportValue.DL + ReportValue.UL) \ 8 >= refMonitor.Opt.NUD21) Or Not refMonitor.Opt.HideNothingDate) Then
                    Dim LI As ListViewItem = ListView1.Items.Add(ReportValue.Date.ToShortTimeString)
                    LI.Font = New Font("Arial", 8)
                    LI.SubItems.Add(ConvertToSize(ReportValue.DL + ReportValue.UL))
                    LI.SubItems.Add(ConvertToSize(ReportValue.DL))
                    LI.SubItems.Add(ConvertToSize(ReportValue.UL))
                    If LI.Index Mod 2 = 0 Then LI.BackColor = refMonitor.Opt.Colors(76)
                End If
            Next
        End If

        ' The placeholder makes sure Items(0) exists for the selection below. It has no subitems.
        If ListView1.Items.Count = 0 Then ListView1.Items.Add(Monitor.Res.GetString("13"))
        ListView1.Items.Item(0).Selected = True
        ListView1.Items.Item(0).Focused = True
        ListView1.EndUpdate()
    End Sub

    Private Function ConvertToSize(ByVal Value As Long) As String
        ' Thresholds are decimal but divisors are binary. For example, 1,500,000 passes the 999999
        ' test and shows as 1500000 / 1048576 ≈ 1.4 of unit 4. A value from 1000 to 1023 shows as
        ' less than one unit 3.
        If Value > 999999999 Then Return Format(Value / 1073741824, "##.#") & " " & refMonitor.TypeNameValues(9)
        If Value > 999999 Then Return Format(Value / 1048576, "##.#") & " " & refMonitor.TypeNameValues(4)
        If Value > 999 Then Return Format(Value / 1024, "##.#") & " " & refMonitor.TypeNameValues(3)
        Return Convert.ToString(Value) & " " & refMonitor.TypeNameValues(10)
    End Function

#End Region

#Region " OSD Label - set font "
    Private Sub Button21_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button21.Click
        Dim fnt As New FontDialog
        With fnt
            .ShowColor = False
            .Font = OSD_Font
            If .ShowDialog() = DialogResult.OK Then
                OSD_Font = fnt.Font
                Label11.Text = OSD_Font.Name & "; " & Convert.ToString(OSD_Font.Size) & "; " & OSD_Font.Style.ToString
                Button5.Enabled = True
            End If
        End With
    End Sub

#End Region

#Region " OSD Label - Show/Hide Items "
    Private Sub CreateListBox1()
        Dim Counter As New LB_Structure
        Dim i As Integer
        ListBox2.Items.Clear()
        For i = 0 To refMonitor.Opt.OSD_CountersQueue.Length - 1
            Counter.CounterIndex = refMonitor.Opt.OSD_CountersQueue(i)
            Counter.CounterName = refMonitor.ShortNameCounters(refMonitor.Opt.OSD_CountersQueue(i))
            ListBox2.Items.Add(Counter)
        Next
        ListBox1.Items.Clear()

        ' Counters 0–15 except 7, 8 and 9 are offered when not already shown in ListBox2.
        For i = 0 To 15
            If (i < 7 Or (i > 9)) AndAlso Not CheckIndexInItems(i) Then
                Counter.CounterName = refMonitor.ShortNameCounters(i)
                Counter.CounterIndex = Convert.ToByte(i)
                ListBox1.Items.Add(Counter)
            End If
        Next
        Dim StartI As Integer
        ' In one-line mode only labels 2 and 3 are checked.
        If refMonitor.Opt.IsOneLine Then
            StartI = 2
        Else : StartI = 0
        End If

        Dim ValueIndex As Integer
        Dim ResultOfSearch As Boolean
        Dim j As Integer
        For i = StartI To 3
            ValueIndex = refMonitor.Label(i).SelectedCounterIndex
            ' A counter chosen on a label is added to ListBox1 if it is in neither list, so 7–9
            ' can appear here.
            If CheckIndexInItems(ValueIndex) = False Then
                ResultOfSearch = False
                Dim LB_Struct As LB_Structure
                For j = 0 To ListBox1.Items.Count - 1
                    LB_Struct = ListBox1.Items(j)
                    If LB_Struct.CounterIndex = ValueIndex Then
                        ResultOfSearch = True
                        Exit For
                    End If
                Next
                If ResultOfSearch = False Then
                    Counter.CounterName = refMonitor.ShortNameCounters(ValueIndex)
                    Counter.CounterIndex = Convert.ToByte(ValueIndex)
                    ListBox1.Items.Add(Counter)
                End If
            End If
        Next

        If ListBox1.Items.Count > 0 Then
            ListBox1.SelectedIndex = 0
            Button22.Enabled = True
        Else : Button22.Enabled = False
        End If

        If ListBox2.Items.Count > 0 Then
            ListBox2.SelectedIndex = 0
            ' As after each move, one counter always stays shown.
            Button23.Enabled = ListBox2.Items.Count > 1
        Else : Button23.Enabled = False
        End If

        Button24.Enabled = ListBox2.SelectedIndex > 0
        Button25.Enabled = ListBox2.SelectedIndex < ListBox2.Items.Count - 1
    End Sub

    Private Function CheckIndexInItems(ByVal CounterIndex As Integer) As Boolean
        Dim i As Integer
        Dim LB_Struct As LB_Structure
        For i = 0 To ListBox2.Items.Count - 1
            LB_Struct = ListBox2.Items(i)
            If LB_Struct.CounterIndex = CounterIndex Then Return True
        Next
        Return False
    End Function

    Private Sub ListBox1_2_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles ListBox1.DrawItem, ListBox2.DrawItem
        e.DrawBackground()
        ' Items(e.Index) is only read when the list has items. Both lists draw with ListBox1's
        ' font.
        If CType(sender, ListBox).Items.Count > 0 Then
            Dim SF As New System.Drawing.StringFormat
            Dim SB As New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(CType(CType(sender, ListBox).Items(e.Index), LB_Structure).CounterName, ListBox1.Font, SB, New RectangleF(0, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height), SF)
            SB.Dispose() : SF.Dispose()
        End If
    End Sub

    Private Sub Button22_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button22.Click
        If ListBox2.Items.Count = 0 Then
            ListBox2.Items.Add(ListBox1.SelectedItem)
            ListBox2.SelectedIndex = 0
        Else : ListBox2.Items.Insert(ListBox2.SelectedIndex, ListBox1.SelectedItem)
        End If
        tempInt = ListBox1.SelectedIndex
        ListBox1.Items.RemoveAt(tempInt)
        ' Selection stays at the same position, or moves to the last item when the removed one was
        ' last.
        If tempInt < ListBox1.Items.Count Then
            ListBox1.SelectedIndex = tempInt
        Else : ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        End If
        Button22.Enabled = ListBox1.Items.Count > 0
        ' Button23 stays enabled only while more than one counter is shown, so this move never
        ' empties ListBox2.
        Button23.Enabled = ListBox2.Items.Count > 1
        Button24.Enabled = ListBox2.SelectedIndex > 0
        Button25.Enabled = ListBox2.SelectedIndex < ListBox2.Items.Count - 1
        Button5.Enabled = True
    End Sub

    Private Sub Button23_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button23.Click
        If ListBox1.Items.Count = 0 Then
            ListBox1.Items.Add(ListBox2.SelectedItem)
            ListBox1.SelectedIndex = 0
        Else : ListBox1.Items.Insert(ListBox1.SelectedIndex, ListBox2.SelectedItem)
        End If
        tempInt = ListBox2.SelectedIndex
        ListBox2.Items.RemoveAt(tempInt)
        If tempInt < ListBox2.Items.Count Then
            ListBox2.SelectedIndex = tempInt
        Else : ListBox2.SelectedIndex = ListBox2.Items.Count - 1
        End If
        Button22.Enabled = ListBox1.Items.Count > 0
        Button23.Enabled = ListBox2.Items.Count > 1
        Button24.Enabled = ListBox2.SelectedIndex > 0
        Button25.Enabled = ListBox2.SelectedIndex < ListBox2.Items.Count - 1
        Button5.Enabled = True
    End Sub

    Private Sub Button24_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button24.Click
        If ListBox2.Items.Count > 1 Then
            tempInt = ListBox2.SelectedIndex
            ' The copy goes in above, which pushes the original to tempInt + 1, where it is
            ' removed. For example, selected 3 inserts at 2, removes 4, then selects 2.
            ListBox2.Items.Insert(ListBox2.SelectedIndex - 1, ListBox2.SelectedItem)
            ListBox2.Items.RemoveAt(tempInt + 1)
            ListBox2.SelectedIndex = tempInt - 1
        End If
        Button24.Enabled = ListBox2.SelectedIndex > 0
        Button25.Enabled = ListBox2.SelectedIndex < ListBox2.Items.Count - 1
        Button5.Enabled = True
    End Sub

    Private Sub ListBox1_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListBox1.SelectedIndexChanged, ListBox2.SelectedIndexChanged
        Button24.Enabled = ListBox2.SelectedIndex > 0
        Button25.Enabled = ListBox2.SelectedIndex < ListBox2.Items.Count - 1
    End Sub

    Private Sub Button25_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button25.Click
        If ListBox2.Items.Count > 1 AndAlso ListBox2.SelectedIndex < ListBox2.Items.Count Then
            tempInt = ListBox2.SelectedIndex
            ' The copy goes in after the next item. The original at tempInt is untouched by that
            ' insert and is then removed, leaving the copy at tempInt + 1. For example, selected 1
            ' inserts at 3, removes 1, then selects 2.
            ListBox2.Items.Insert(ListBox2.SelectedIndex + 2, ListBox2.SelectedItem)
            ListBox2.Items.RemoveAt(tempInt)
            ListBox2.SelectedIndex = tempInt + 1
        End If
        Button24.Enabled = ListBox2.SelectedIndex > 0
        Button25.Enabled = ListBox2.SelectedIndex < ListBox2.Items.Count - 1
        Button5.Enabled = True
    End Sub
#End Region

#Region " OSD Label - Image "
    Private Sub GroupBox22_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GroupBox22.Paint
        Dim P1 As New System.Drawing.Pen(Color.Black)
        e.Graphics.DrawRectangle(P1, 20, 82, 32, 32)
        ' The icon is drawn normally only when the group is enabled and RadioButton26 is checked;
        ' otherwise it is drawn greyed.
        If GroupBox22.Enabled AndAlso RadioButton26.Checked Then
            e.Graphics.DrawImage(OSD_Image, 20, 82)
        Else
            ControlPaint.DrawImageDisabled(e.Graphics, OSD_Image, 20, 82, GroupBox22.BackColor)
        End If
        P1.Dispose()
    End Sub

    Private Sub Button27_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button27.Click
        ' The path becomes Button27's own text. If that is not an existing file, CheckOSD_Icon
        ' falls back to the built-in image.
        TextBox2.Text = Button27.Text
        CheckOSD_Icon()
        Button5.Enabled = True
    End Sub

    Private Sub Button26_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button26.Click
        Dim opf As New OpenFileDialog
        With opf
            .FileName = refMonitor.Opt.OSD_PathToIcon
            .Filter = "All (*.*)|*.*|Icon (*.ico)|*.ico"
            .AddExtension = True
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "*.ico"
            .DereferenceLinks = True
            .FilterIndex = 1
            .Multiselect = False
            ' Any file can be picked under the "All" filter, but only a .ico file is taken; others
            ' are ignored.
            If .ShowDialog = DialogResult.OK AndAlso (System.IO.Path.GetExtension(.FileName).ToLower = ".ico") Then
                TextBox2.Text = opf.FileName
                Button5.Enabled = True
                CheckOSD_Icon()
            End If
        End With
        opf.Dispose()
    End Sub

    Private Sub CheckOSD_Icon()
        Dim OldImage As Image = OSD_Image
        If System.IO.File.Exists(TextBox2.Text) Then
            ' Both the chosen file and the built-in image 13 are scaled to 32×32 to fit the frame
            ' drawn in GroupBox22_Paint.
            ' The scaled copy is kept, so the file is not held open.
            Using FileImage As Image = Image.FromFile(TextBox2.Text)
                OSD_Image = New Bitmap(FileImage, 32, 32)
            End Using
        Else : OSD_Image = New Bitmap(refMonitor.GetImage(13), 32, 32)
        End If
        If Not OldImage Is Nothing Then OldImage.Dispose()
        GroupBox22.Invalidate()
    End Sub

#End Region

#Region " Report "
    Private Sub Button20_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button20.Click
        Button5.Enabled = True
        DeleteReportFile = True
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ListViewSorted(ListView1, e.Column)
    End Sub

    Private Sub Button28_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button28.Click
        Button5.Enabled = True
        EraseReportFile = True
    End Sub
#End Region

#Region " Messages Log and Sorting "
    Private Sub CreateListView2()
        Dim i As Integer
        ListView2.Items.Clear()
        ListView2.BackColor = refMonitor.Opt.Colors(74)
        ListView2.ForeColor = refMonitor.Opt.Colors(75)
        Dim sc As System.Collections.Specialized.StringCollection = refMonitor.MSG_Log(Nothing)
        For i = 0 To sc.Count - 1
            ' Each log line must contain '>'. Text before it goes to column 0 and text up to a
            ' second '>' to column 1; anything after a second '>' is dropped.
            Dim items() As String = sc.Item(i).Split(New Char() {">"c}) 'UNSAFE
            ListView2.Items.Add(items(0)).SubItems.Add(items(1))
            If (i Mod 2) = 0 Then ListView2.Items(i).BackColor = refMonitor.Opt.Colors(76)
        Next
    End Sub

    Private Sub ListView2_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView2.ColumnClick
        Me.ListViewSorted(ListView2, e.Column)
    End Sub

    Private Sub ListViewSorted(ByVal LV As ListView, ByVal Column As Integer)
        ' Assigning a sorter makes the ListView sort at once. Clearing it straight after keeps the
        ' order but stops later adds from being re-sorted. Units 10, 3, 4 and 9 are the same ones
        ' ConvertToSize writes, so the sorter can read sizes back; keep both in step.
        LV.ListViewItemSorter = New HelperClasses.ListViewSort(Column, LV, refMonitor.TypeNameValues(10), refMonitor.TypeNameValues(3), refMonitor.TypeNameValues(4), refMonitor.TypeNameValues(9))
        LV.ListViewItemSorter = Nothing
        ' Rows have moved, so the alternate-row colouring is rebuilt from scratch, with even rows
        ' taking Colors(76).
        For i As Integer = 0 To LV.Items.Count - 1
            If (i Mod 2) = 0 Then
                LV.Items(i).BackColor = refMonitor.Opt.Colors(76)
            Else : LV.Items(i).BackColor = LV.BackColor
            End If
        Next
    End Sub
#End Region

End Class
