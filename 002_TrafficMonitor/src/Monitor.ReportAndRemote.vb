' Handles the monitor form's secondary jobs: the help window that lists all 31 counters, the
' hourly traffic report, the message log, counter text formatting, and the reaction to dial-up
' connect and disconnect events. Traffic flows from SetRVs into ReportValue, which is saved every
' SaveCurrentReportValueEvery calls to CurrentTrafficValues.dat and appended to Report.dat when
' the hour changes. LoadReport and EraseReport then read and trim Report.dat. Remote-access event
' log entries drive CheckRemoteState and ApplyRemoteState, which toggle the Internet Explorer
' image and Flash settings in the registry and reset chosen counters. NameCounters is loaded
' lazily by LoadNameCounters and released when the help window closes, unless InfTip is still
' using it.
Option Explicit On
Option Strict On

Imports Microsoft.Win32
Imports System.Threading
Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Collections.Specialized
Imports System.IO

Imports mmvLibrary.HelperClasses
Imports mmvLibrary.Windows.Forms
Imports mmvLibrary.Windows
Imports mmvLibrary.mmvContextMenu

Partial Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form


#Region "   Создание окна портретного вида П1"

    ''' <summary>
    ''' Paints a 31-row table of short and full counter names, each row 14 pixels high starting at
    ''' y=3, with the highlighted row at HelpWindow_CursorIndex drawn last so it covers the stripes.
    ''' </summary>
    Private Sub HelpWindow_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim X As Integer

        'Для выравнения текста по центру
        Dim FormatPictureNC As New StringFormat
        'Основные инструменты для рисования
        Dim Br As Brush
        Dim Fn As Font
        Dim Pn As New Pen(Color.Black)

        'Обводка окна
        e.Graphics.DrawRectangle(Pn, 0, 0, HelpWindow.Width - 1, HelpWindow.Height - 1)

        'Заголовок окна
        FormatPictureNC.FormatFlags = StringFormatFlags.DirectionVertical
        FormatPictureNC.Alignment = StringAlignment.Near
        FormatPictureNC.LineAlignment = StringAlignment.Center
        ' A 20-pixel strip down the left edge holds the vertical title over a white-to-blue
        ' gradient.
        Dim RF As New RectangleF(2, 1, 20, HelpWindow.Height - 3)
        Br = New LinearGradientBrush(RF, Color.White, Color.Blue, LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(Br, RF)
        'Текст
        Br = New SolidBrush(Color.White)
        ' The 180 degree rotation plus the fixed translation turns the vertical text so it reads
        ' bottom to top inside the strip; the offsets assume the window's fixed height.
        e.Graphics.RotateTransform(180.0F)
        e.Graphics.TranslateTransform(-26.0F, -465)
        e.Graphics.DrawString(Text, CM.Title.Font, Br, RF, FormatPictureNC)
        e.Graphics.ResetTransform()

        'Текст
        Fn = New Font("Tahoma", 8, FontStyle.Regular)
        Br = New SolidBrush(Opt.Colors(64))
        'Вывод названий сокращений
        X = 0
        ' Rows 0 to 30 match the 31 entries loaded by LoadNameCounters; odd rows get the
        ' Opt.Colors(65) stripe.
        Do
            'Цветной фон
            If X Mod 2 <> 0 Then e.Graphics.FillRectangle(New SolidBrush(Opt.Colors(65)), 24, 3 + X * 14, HelpWindow.Width - 27, 14)
            e.Graphics.DrawString(ShortNameCounters(X), Fn, Br, 25.0F, 3 + X * 14)

            e.Graphics.DrawString(NameCounters(X), Fn, Br, 90.0F, 3 + (X) * 14)
            X += 1
        Loop While X <= 30

        'Пунктирная линия
        Pn = New Pen(Opt.Colors(64))
        Pn.DashStyle = Drawing2D.DashStyle.Dot
        ' The dotted divider at x=80 separates the short-name column from the full names drawn at
        ' x=90, and spans the rows from y=3 to 435.
        e.Graphics.DrawLine(Pn, 80, 3, 80, 435)

        'Столбик выделения
        e.Graphics.FillRectangle(New SolidBrush(Opt.Colors(66)), 24, 3 + HelpWindow_CursorIndex * 14, HelpWindow.Width - 27, 14)
        'Выделенная строка
        Br = New SolidBrush(Opt.Colors(67))
        e.Graphics.DrawString(ShortNameCounters(HelpWindow_CursorIndex), Fn, Br, 25.0F, 3 + (HelpWindow_CursorIndex) * 14)
        e.Graphics.DrawString(NameCounters(HelpWindow_CursorIndex), Fn, Br, 90.0F, 3 + (HelpWindow_CursorIndex) * 14)
    End Sub

    ''' <summary>
    ''' Moves the highlight to the row under the mouse, or shows a tooltip when the mouse rests on
    ''' the row that is already highlighted.
    ''' </summary>
    Private Sub HelpWindow_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.None Then Exit Sub

        'Значение для перемещения курсора
        Dim Value As Integer = (e.Y - 3) \ 14
        ' Positions below the 31st row are ignored, so the cursor stays in 0..30.
        If Value > 30 Then Exit Sub

        'Всплывающая подсказка
        If HelpWindow_CursorIndex = Value AndAlso e.X > 80 AndAlso Opt.ShowToolTip Then
            ' The tooltip only appears right of the divider; its resource key is the one-based row
            ' number, such as "4" for row 3.
            ToolTip.ShowToolTip(Res.GetString(Convert.ToString(HelpWindow_CursorIndex + 1), Lang_TT))
            Exit Sub
        End If

        HelpWindow_CursorIndex = Value
        HelpWindow.Invalidate()
    End Sub

    ''' <summary>
    ''' Closes the help window and frees the name list unless InfTip still needs it;
    ''' LoadNameCounters reloads the list when it is next Nothing.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs)
        'Закрытие окна
        HelpWindow.Dispose()
        HelpWindow = Nothing
        If InfTip Is Nothing Then NameCounters = Nothing
        mmvLibrary.HelperClasses.Helper.FreeMemory()
    End Sub

#End Region

    ''' <summary>
    ''' F1, F2 and F3 act as hotkeys; the function returns the default False for every key, so the
    ''' base form processing is not told the key was handled.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.F1 : ShowHelpWindow() 'Показать или скрыть помощь
            Case Keys.F2 : ShowReport() 'Показать отчёт
            Case Keys.F3
                If OptForm Is Nothing Then ShowOptions(False) 'Окно настроек
        End Select
    End Function

#Region "   Сохраниение и отчёт"

    ''' <summary>
    ''' Adds this tick's download (CV(1)) and upload (CV(2)) to ReportValue, closing out the
    ''' previous hour first when the clock hour has changed.
    ''' </summary>
    Private Sub SetRVs()
        ' An hour with no traffic at all writes no record, so Report.dat holds only hours with
        ' some traffic.
        If Now.Hour <> ReportValue.Date.Hour AndAlso (ReportValue.DL > 0 OrElse ReportValue.UL > 0) Then
            ' The finished hour is appended before the counters are zeroed; reversing these steps
            ' would write an empty record.
            SaveReport()
            ReportValue.DL = 0
            ReportValue.UL = 0
            ReportValue.DU_UP_TIME = -1
            ReportValue.Date = Now
            ' Persists the zeroed totals at once so a restart does not bring back the previous
            ' hour's values.
            LoadOrSaveCurrentReportValue(False)
            SaveCurrentReportValueTime = 0
        End If
        ReportValue.DL += CV(1)
        ReportValue.UL += CV(2)
        ReportValue.DU_UP_TIME = -1

        'Периодически сохраняем текущие значения трафика
        SaveCurrentReportValueTime += 1
        If SaveCurrentReportValueTime >= SaveCurrentReportValueEvery Then
            SaveCurrentReportValueTime = 0
            LoadOrSaveCurrentReportValue(False)
        End If
    End Sub

    ''' <summary>
    ''' Reads or writes CurrentTrafficValues.dat, which holds exactly two Int64 values, DL then UL
    ''' (16 bytes); any error is ignored and both streams are still closed.
    ''' </summary>
    Private Sub LoadOrSaveCurrentReportValue(ByVal Load As Boolean)
        Dim FilePath As String = Application.StartupPath & "\CurrentTrafficValues.dat"
        Dim BinRead As BinaryReader = Nothing
        Dim FS As FileStream = Nothing
        Dim BinWrite As BinaryWriter = Nothing

        If Load Then
            If Not File.Exists(FilePath) Then Exit Sub
            Try
                FS = New FileStream(FilePath, FileMode.Open)
                BinRead = New BinaryReader(FS)
                ' If the read fails after the first value, DL has already been replaced while UL
                ' keeps its old value.
                ReportValue.DL = BinRead.ReadInt64()
                ReportValue.UL = BinRead.ReadInt64()
            Catch ex As Exception
            Finally
                If Not BinRead Is Nothing Then BinRead.Close()
                If Not FS Is Nothing Then FS.Close()
            End Try
        Else
            Try
                ' FileMode.Create overwrites the file, so it always holds only the latest totals.
                FS = New FileStream(FilePath, FileMode.Create)
                BinWrite = New BinaryWriter(FS)
                BinWrite.Write(ReportValue.DL)
                BinWrite.Write(ReportValue.UL)
            Catch ex As Exception
            Finally
                If Not BinWrite Is Nothing Then
                    BinWrite.Flush()
                    BinWrite.Close()
                End If
                If Not FS Is Nothing Then FS.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs the separate Report.exe from the program folder, or shows a localized warning when it
    ''' is missing.
    ''' </summary>
    Friend Sub ShowReport()
        Dim ReportApplicationPath As String = Application.StartupPath & "\Report.exe"
        If File.Exists(ReportApplicationPath) Then
            Diagnostics.Process.Start(ReportApplicationPath)
        Else
            MsgBox(Res.GetString("196", Lang_Opt), MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' При выходе или смене часа, сохраняет в файл в Application.Startup имя "Report.dat"
    ''' текущее значение полученого или истраченого трафика за текущий час в виде:
    ''' год месяц день час значение
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveReport()
        ' Each record is 29 bytes: Int16 year, bytes for month, day and hour, then DL, UL and
        ' DU_UP_TIME as Int64. LoadReport and EraseReport rely on this same layout.
        Dim FS As New FileStream(Application.StartupPath & "\Report.dat", FileMode.OpenOrCreate)
        Dim BinW As New BinaryWriter(FS)
        Try
            ' Seeking to the end turns OpenOrCreate into an append, keeping earlier hours.
            BinW.Seek(0, SeekOrigin.End)
            With ReportValue.Date
                'Время
                BinW.Write(Convert.ToInt16(.Year))
                BinW.Write(Convert.ToByte(.Month))
                BinW.Write(Convert.ToByte(.Day))
                BinW.Write(Convert.ToByte(.Hour))
                'Трафик
                BinW.Write(ReportValue.DL)
                BinW.Write(ReportValue.UL)
                BinW.Write(ReportValue.DU_UP_TIME)
            End With
        Catch ex As IOException
        Finally
            If Not BinW Is Nothing Then
                BinW.Flush()
                BinW.Close()
            End If
            If Not FS Is Nothing Then FS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads every 29-byte record from Report.dat into a new list, with minutes and seconds set to
    ''' zero.
    ''' </summary>
    Friend Function LoadReport(ByRef ReportCollection As ArrayList) As Boolean
        Dim BinR As BinaryReader
        Dim Collection As New ArrayList
        Dim Value As ReportValueStructure
        Dim Path As String = Application.StartupPath & "\Report.dat"
        Dim Error_ As Boolean

        ' A missing or empty file returns False and leaves ReportCollection untouched.
        If Not File.Exists(Path) Then Return False

        Dim FS As New FileStream(Path, FileMode.OpenOrCreate)
        BinR = New BinaryReader(FS)
        If FS.Length = 0 Then
            FS.Close()
            If Not BinR Is Nothing Then BinR.Close()
            Return False
        End If

        Try
            ' A truncated last record throws at end of stream. The records read so far are still
            ' handed back, but the result is False.
            Do While FS.Position < FS.Length
                'Заполняем новую структуру ReportValue
                With Value
                    'Время
                    .Date = New Date(BinR.ReadInt16, BinR.ReadByte, BinR.ReadByte, BinR.ReadByte, 0, 0)
                    'Трафик
                    .DL = BinR.ReadInt64
                    .UL = BinR.ReadInt64
                    .DU_UP_TIME = BinR.ReadInt64
                End With
                Collection.Add(Value)
            Loop
        Catch ex As Exception
            Error_ = True
        Finally
            If Not BinR Is Nothing Then BinR.Close()
            If Not FS Is Nothing Then FS.Close()
        End Try
        ReportCollection = Collection
        Return Not Error_
    End Function

    ''' <summary>
    ''' Removes records older than Opt.NUD16 days and rewrites Report.dat. For example, with
    ''' NUD16=30 a record is kept when its hour falls within the last 30 days.
    ''' </summary>
    Friend Sub EraseReport()
        Dim BinW As BinaryWriter = Nothing
        Dim LastIndex As Int32
        Dim FS As FileStream = Nothing
        Dim NewReportCollection As New ArrayList
        Dim I As Int32
        Dim Span As New TimeSpan(Opt.NUD16, 0, 0, 0)
        Dim ReportCollection As ArrayList = Nothing
        Dim Value As ReportValueStructure
        ' Runs only when LoadReport succeeds, so a file with a partial record is left as it is.
        If LoadReport(ReportCollection) Then
            For Each Value In ReportCollection
                If Value.Date >= Now.Subtract(Span) Then NewReportCollection.Add(Value)
            Next
            LastIndex = NewReportCollection.Count - 1
            ' If none remain, LastIndex is -1 and the file is truncated to empty.
            ' Nothing was dropped, so the file is not rewritten.
            If ReportCollection.Count = NewReportCollection.Count Then Exit Sub
            Try
                ' Truncate empties the file, then the kept records are written back in their
                ' original order using the layout from SaveReport.
                FS = New FileStream(Application.StartupPath & "\Report.dat", FileMode.Truncate)
                BinW = New BinaryWriter(FS)
                For I = 0 To LastIndex
                    Value = CType(NewReportCollection(I), ReportValueStructure)
                    With Value
                        'Время
                        BinW.Write(Convert.ToInt16(.Date.Year))
                        BinW.Write(Convert.ToByte(.Date.Month))
                        BinW.Write(Convert.ToByte(.Date.Day))
                        BinW.Write(Convert.ToByte(.Date.Hour))
                        'Трафик
                        BinW.Write(.DL)
                        BinW.Write(.UL)
                        BinW.Write(.DU_UP_TIME)
                    End With
                Next
            Catch ex As IOException
            Finally
                If Not BinW Is Nothing Then
                    BinW.Flush()
                    BinW.Close()
                End If
                If Not FS Is Nothing Then FS.Close()
            End Try
        End If
    End Sub

#End Region

#Region "   Привязка, отвязка счётчиков счётчики и двойного клика мыши"

    ''' <summary>
    ''' Builds the display text for one counter. It returns the full label and sets Value to the
    ''' value with its unit and CounterName to the short name plus ": ".
    ''' </summary>
    Friend Function GetValueString(ByVal CounterIndex As Integer, ByRef CounterName As String, ByRef Value As String) As String
        Dim TypeValue As String = Nothing
        Dim LocalCV As Double
        Dim LocalCVstr As String
        Dim Result As String = Nothing

        Select Case CounterIndex
            ' Index 0 and indexes 14 to 16 are text values, IP address or h:m:s times, that skip
            ' unit conversion. Opt.CB6 values 1 and 3 add the short name.
            Case 0
                'MyIP
                If Opt.CB6 = 1 OrElse Opt.CB6 = 3 Then
                    Result = ShortNameCounters(CounterIndex) & ": " & MyIP
                Else
                    Result = MyIP
                End If
                Value = MyIP
            Case 14
                'Время в системе
                Result = Format(GTimeHour, "00") & ":" & Format(GTimeMinute, "00") & ":" & Format(GTimeSecond, "00")
                Value = Result
                If Opt.CB6 = 1 OrElse Opt.CB6 = 3 Then
                    Result = ShortNameCounters(CounterIndex) & ": " & Result
                End If
            Case 15
                'Время не простоя
                Result = Format(MTimeHour, "00") & ":" & Format(MTimeMinute, "00") & ":" & Format(MTimeSecond, "00")
                Value = Result
                If Opt.CB6 = 1 OrElse Opt.CB6 = 3 Then
                    Result = ShortNameCounters(CounterIndex) & ": " & Result
                End If
            Case 16
                'Время до перезагрузки
                Result = Format(RTimeHour, "00") & ":" & Format(RTimeMinute, "00") & ":" & Format(RTimeSecond, "00")
                Value = Result
                If Opt.CB6 = 1 OrElse Opt.CB6 = 3 Then
                    Result = ShortNameCounters(CounterIndex) & ": " & Result
                End If
            Case Else
                LocalCV = CV(CounterIndex)
                'TypeValueCounters(Счётчик) - имеет тип (скорость, трафик, время) , в зависимости от этого, находим коэф., для перевода в мегабайты
                Select Case TypeValueCounters(CounterIndex)
                    Case 0 'Знач. скорости и процессора
                        TypeValue = TypeNameValues(0)
                    Case 1 'Знач. трафика
                        If Opt.IsKbSet Then 'Биты
                            ' In bit mode, for example 2,000,000 bytes times 8/1024 gives 15625,
                            ' which is over 999, so it is divided by 1024 to show 15.26 megabits.
                            LocalCV = LocalCV * 8 / 1024 'Переводим в килобайты и умножаем на 8 чтобы получить биты
                            If LocalCV > 999999 Then
                                TypeValue = TypeNameValues(8) 'Показ. TypeName Гигабиты
                                LocalCV /= 1048576
                            ElseIf LocalCV > 999 Then
                                TypeValue = TypeNameValues(6) 'Показ. TypeName Мегабиты
                                LocalCV /= 1024
                            Else
                                TypeValue = TypeNameValues(2) 'Показ. TypeName Кбиты
                            End If
                        Else 'Байты
                            ' In byte mode, 2,000,000 is over 999999 and becomes 1.91 megabytes,
                            ' while 500,000 becomes 488.28 kilobytes.
                            If LocalCV > 999999 Then 'Используем классический байт (не 1000 а 1024) т.е. КБайт=1024байт
                                LocalCV /= 1048576
                                TypeValue = TypeNameValues(7) 'Показ. TypeName Мбайты
                            Else
                                LocalCV /= 1024
                                TypeValue = TypeNameValues(1) 'Показ. TypeName Кбайты
                            End If
                        End If
                    ' Limit and volume values scale by powers of 1024 according to LU_Type. Type 6
                    ' below scales by powers of 1000 instead.
                    Case 2 'Знач. лимита и объёма
                        Select Case LU_Type
                            Case 0 'Кб
                                LocalCV /= 1024
                                TypeValue = TypeNameValues(3)
                            Case 1 'Мб
                                LocalCV /= 1048576
                                TypeValue = TypeNameValues(4)
                            Case 2 'Гб
                                LocalCV /= 1073741824
                                TypeValue = TypeNameValues(9)
                        End Select
                    Case 3 'Знач. времени
                        TypeValue = TypeNameValues(5)
                    Case 6 'Знач. скорости загрузки и отгрузки аплоадера
                        Select Case LU_Type
                            Case 0 'Кб
                                LocalCV /= 1000
                                TypeValue = TypeNameValues(3)
                            Case 1 'Мб
                                LocalCV /= 1000000
                                TypeValue = TypeNameValues(4)
                            Case 2 'Гб
                                LocalCV /= 1000000000
                                TypeValue = TypeNameValues(9)
                        End Select
                End Select
                ' Zero prints as "0". Other values always get two decimals and at least one
                ' integer digit, for example 0.5 becomes "0.50".
                If LocalCV = 0 Then
                    LocalCVstr = "0"
                Else
                    LocalCVstr = LocalCV.ToString("################0.00")
                End If
                ' CB6 picks the label form, 0 for value only, 1 for name, value and unit, 2 for
                ' value and unit, 3 for name and value. Mode 3 still puts the unit in Value.
                Select Case Opt.CB6
                    Case 0 'Только значения
                        Result = LocalCVstr
                        Value = LocalCVstr
                    Case 1 'Значения, еденицы измерения и сокращения наименования счётчиков
                        Result = ShortNameCounters(CounterIndex) & ": " & LocalCVstr & " " & TypeValue
                        Value = LocalCVstr & " " & TypeValue
                    Case 2 'Только значения и еденицы измерения
                        Result = LocalCVstr & " " & TypeValue
                        Value = LocalCVstr & " " & TypeValue
                    Case 3 'Значения и сокращения наименования счётчиков
                        Result = ShortNameCounters(CounterIndex) & ": " & LocalCVstr
                        Value = LocalCVstr & " " & TypeValue

                End Select
        End Select

        CounterName = ShortNameCounters(CounterIndex) & ": "

        Return Result
    End Function

    ''' <summary>
    ''' Drops from Opt.OSD_CountersQueue any counter in 7..9 or above 15 that no label shows. Labels
    ''' 0 to 3 are searched, or only 2 and 3 in one-line mode.
    ''' </summary>
    Friend Sub SearchCounterIndexInOSD_CountersQueue()
        Dim Found As Boolean
        Dim I As Integer
        Dim II As Integer
        Dim StartIndex As Integer
        ' Starting from an empty array (UBound -1) lets the first ReDim Preserve grow it to one
        ' element.
        Dim NewOSD_CountersQueue As Byte() = New Byte() {}
        If Opt.IsOneLine Then
            StartIndex = 2
        Else
            StartIndex = 0
        End If
        For I = 0 To Opt.OSD_CountersQueue.Length - 1
            Found = False
            'Проверка на отсутствие значения в сочитании событий OSD.Уведомления выключены И OSD Отключён
            If Opt.OSD_CountersQueue(I) > 6 AndAlso Opt.OSD_CountersQueue(I) < 10 OrElse Opt.OSD_CountersQueue(I) > 15 Then
                For II = StartIndex To 3
                    If Label(II).SelectedCounterIndex = Opt.OSD_CountersQueue(I) Then
                        Found = True
                        Exit For
                    End If
                Next
            Else
                Found = True
            End If
            'Оставляем только найденные счётчики
            If Found Then
                If NewOSD_CountersQueue Is Nothing Then
                    ReDim NewOSD_CountersQueue(0)
                Else
                    ReDim Preserve NewOSD_CountersQueue(UBound(NewOSD_CountersQueue) + 1)
                End If
                NewOSD_CountersQueue(UBound(NewOSD_CountersQueue)) = Opt.OSD_CountersQueue(I)
            End If
        Next
        ' The setting is replaced only when something was removed.
        If Opt.OSD_CountersQueue.Length <> NewOSD_CountersQueue.Length Then Opt.OSD_CountersQueue = NewOSD_CountersQueue
    End Sub

    ''' <summary>
    ''' Keeps the OSD in step with the main window when OSD auto-hide is on, either by emulating a
    ''' close or by swapping Opt.OSD_Hide between saved shown and hidden states.
    ''' </summary>
    Private Sub Monitor_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not OSD Is Nothing Then
            If Not Opt.OSD_AutoHideEnabled Then Exit Sub
            'Подправляем OSD
            If Opt.OSD_IsAutoCloseState Then
                OSD.CloseEmulate(Me.Visible)
            Else
                If OSD._CloseEmulate Then OSD.CloseEmulate(False)
                If Me.Visible Then
                    ' On first startup the OSD stays hidden instead of taking the saved shown
                    ' state.
                    If Not FirstStartUpCreateRectangles Then
                        saveOSD_HideState = Opt.OSD_Hide
                        Opt.OSD_Hide = saveOSD_ShowState
                    Else
                        Opt.OSD_Hide = True
                    End If
                Else
                    ' Saves the hide flag used while the window was shown, then restores the
                    ' hidden-window flag; the branch above does the reverse.
                    saveOSD_ShowState = Opt.OSD_Hide
                    Opt.OSD_Hide = saveOSD_HideState
                End If
                OSD.Invalidate()
            End If

            If Not ToolTip Is Nothing Then ToolTip.Close()
        End If
    End Sub

    ''' <summary>
    ''' Starts the info-tip timer only when no label is selected, mouse events are allowed, help
    ''' info is on and the context menu is closed. Each move resets the show delay.
    ''' </summary>
    Private Sub Monitor_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If Not InfTip_Timer Is Nothing Then
            If Not Label(0).IsSelected AndAlso Not Label(1).IsSelected AndAlso Not Label(2).IsSelected AndAlso Not Label(3).IsSelected AndAlso Not Opt.ForbidMouseEvents AndAlso Opt.ShowHelpInf AndAlso Not CM.IsShow Then
                InfTip_Timer.Start()
            Else
                InfTip_Timer.Stop()
            End If
        End If
        InfTipShowDelay = 0
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel, 50% hatched border that mixes the tooltip's border and back colors.
    ''' </summary>
    Private Sub ToolTip_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim HB As New HatchBrush(HatchStyle.Percent50, ToolTip.BorderColor, ToolTip.BackColor)
        Dim Pn As New Pen(HB, 2)
        e.Graphics.DrawRectangle(Pn, 1, 1, ToolTip.Width - 2, ToolTip.Height - 2)
        Pn.Dispose() : HB.Dispose()
    End Sub

    ''' <summary>
    ''' Keeps MSG.log newest first. It reads at most Opt.MaxMessageInLog lines, puts the new stamped
    ''' message on top and rewrites the whole file.
    ''' </summary>
    Friend Function MSG_Log(ByVal Message As String) As StringCollection
        Dim Path As String = Application.StartupPath & "\MSG.log"
        Dim SR As StreamReader = Nothing
        Dim SW As StreamWriter = Nothing
        Dim MSGCollection As New StringCollection

        If File.Exists(Path) Then
            Try
                SR = New StreamReader(Path)
                Do While SR.Peek() <> -1
                    MSGCollection.Add(SR.ReadLine)
                    ' Lines past the limit are not read, so the rewrite below drops them.
                    If MSGCollection.Count >= Opt.MaxMessageInLog Then
                        Exit Do
                    End If
                Loop
            Catch ex As IOException
            Finally
                If Not SR Is Nothing Then SR.Close()
            End Try
        End If

        ' A null or blank message adds nothing, but the file is still rewritten and trimmed.
        If Not Message Is Nothing AndAlso Len(Message.Trim) > 0 Then
            ' Line breaks are removed so each message stays on one line of the file.
            Message = Now.ToShortDateString & " " & Format(DateTime.Now, "HH:mm:ss") & "  > " & Replace(Message, vbNewLine, Nothing)
            If MSGCollection.Count = 0 Then
                MSGCollection.Add(Message)
            Else
                MSGCollection.Insert(0, Message)
            End If
        End If
        Try
            SW = New StreamWriter(Path, False)
            Dim I As Int32
            For I = 0 To MSGCollection.Count - 1
                SW.WriteLine(MSGCollection(I))
            Next
        Catch ex As IOException
        Finally
            If Not SW Is Nothing Then
                SW.Flush()
                SW.Close()
            End If
        End Try
        Return MSGCollection
    End Function

    ''' <summary>
    ''' Opens the Config resource in the program folder. On any error it warns, logs and retries
    ''' once; a second failure is rethrown to the caller.
    ''' </summary>
    Friend Shared Sub CreateXMLres()
        Dim ReCreationXML As Boolean
CreationXML:
        Try
            XMLres = New XMLResource(Application.StartupPath)
            XMLres.AutoSave = False
            XMLres.Create("Config", "Traffic_Monitor_ConfigFile", "This file is necessary for preservation of your options, do not delete it!", False)
            XMLres.ActiveResourceName = "Config"
        Catch ex As Exception
            MsgBox("Mistake of a format or file Config.xml it is damaged. All options will be established by default values.", MsgBoxStyle.Exclamation)
            Log.WriteEntry(Application.ProductName, ex, EventLogEntryType.Error)
            If Not ReCreationXML Then
                ReCreationXML = True
                GoTo CreationXML
            End If
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Notes a session-end query in EndSessionQueried before passing the message on, so normal
    ''' handling is kept.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case &H11 : EndSessionQueried = 1 'WM_QUERYENDSESSION
        End Select
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Loads the 31 full counter names from resource keys "1" to "31", only when the list is not
    ''' already loaded.
    ''' </summary>
    Private Sub LoadNameCounters()
        Dim I As Int32

        If NameCounters Is Nothing Then
            ReDim NameCounters(30)
            For I = 0 To 30
                NameCounters(I) = Res.GetString(Convert.ToString(I + 1), Lang_NC)
            Next
        End If
    End Sub

    Private Sub sb_MouseMove(ByVal ToolTipText As String)
        If Opt.ShowToolTip Then
            ToolTip.ShowToolTip(ToolTipText)
        End If
    End Sub

    ''' <summary>
    ''' Reports event 10 only while InterfacesIsNothing is set. It shows text and plays sound as
    ''' enabled, and logs when either is enabled.
    ''' </summary>
    Private Sub GenerateEvent10()
        If Not InterfacesIsNothing Then Exit Sub
        If Opt.WM_AllowTextMessages(10) Then TextMessage(10, strInterfacesIsNothing)
        If Opt.WM_AllowSoundMessages(10) Then PlaySound(Opt.WM_PathSounds(10))
        If Opt.AddMessageToLog AndAlso (Opt.WM_AllowTextMessages(10) OrElse Opt.WM_AllowSoundMessages(10)) Then MSG_Log(Res.GetString("1", Lang_G))
    End Sub

    ''' <summary>
    ''' Отслеживает события удалённого доступа в журнале событий
    ''' </summary>
    ''' <param name="sender">Возвращает или устанавливает объект, который получил событие.</param>
    ''' <param name="e">содержащий запись журнала событий.</param>
    ''' <remarks></remarks>
    Private Sub sysEL_Event(ByVal sender As Object, ByVal e As EntryWrittenEventArgs)
        'Generates events when Windows writes an entry to the event log.
        If e.Entry.Source = "RemoteAccess" Then
            ' The code treats 20158 as a connection and 20159 as a disconnection; either one
            ' triggers a fresh scan of the log.
            If e.Entry.EventID = 20158 OrElse e.Entry.EventID = 20159 Then
                RemoteFirstInit = 1
                CheckRemoteState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' проверяет, есть ли коннект диалапа при запуске монитора.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckRemoteState()
        ' Scans the system log from newest to oldest and stops at the first RemoteAccess 20158 or
        ' 20159 entry. With neither present, the state is disconnected.
        Dim I As Integer
        Dim Entry As EventLogEntry
        Dim DAcollection As EventLogEntryCollection = sysEL.Entries
        Dim Connected As Boolean
        For I = DAcollection.Count - 1 To 0 Step -1
            Entry = DAcollection.Item(I)
            If Entry.Source = "RemoteAccess" Then
                If Entry.EventID = 20158 Then
                    Connected = True
                    Exit For
                ElseIf Entry.EventID = 20159 Then
                    Exit For
                End If
            End If
        Next
        RemoteConnected = Connected
        ApplyRemoteState()
    End Sub

    ''' <summary>
    ''' Clears WMC(12), WMC(13) and WM_12_Offset, then applies the connect or disconnect options.
    ''' </summary>
    Private Sub ApplyRemoteState()
        WMC(12) = 0
        WM_12_Offset = 0
        WMC(13) = 0
        If RemoteConnected Then
            ' Convert.ToInt32 maps True to 1 and False to 0, the same codes IE_ShowImages and IE_ShowFlash accept, so
            ' the saved states can be passed back unchanged. Passing -1 only reads.
            SaveIE_ShowImages = Convert.ToInt32(IE_ShowImages(-1))
            SaveIE_ShowFlash = Convert.ToInt32(IE_ShowFlash(-1))
            If Opt.RO_DI Then IE_ShowImages(0)
            If Opt.RO_DF Then IE_ShowFlash(0)

            If Opt.RO_EraseCV12_13 Then
                SaveLastCV_12 = 0
                SaveLastCV_13 = 0
                ' Counters 12 and 13 restart from zero by taking the current CV(8) and CV(9) as
                ' their offsets.
                OffsetValueCV12 = CV(8)
                OffsetValueCV13 = CV(9)
            End If

            If Opt.RO_EraseCV15 Then
                MTimeSecond = 0
                MTimeMinute = 0
                MTimeHour = 0
                TimeIsPaused = False
            End If

            If Opt.RO_EraseCV16 Then
                RTimeSecond = 0
                RTimeMinute = 0
                RTimeHour = 0
            End If
        Else
            If Opt.RO_IFRestore Then
                ' A saved value of -1 returns at once, leaving both settings alone and also
                ' skipping the pause step below.
                If SaveIE_ShowImages = -1 Then Exit Sub
                If SaveIE_ShowFlash = -1 Then Exit Sub
                IE_ShowImages(SaveIE_ShowImages)
                IE_ShowFlash(SaveIE_ShowFlash)
            Else
                IE_ShowImages(1)
                IE_ShowFlash(1)
            End If

            ' Time counter 15 pauses on disconnect only when it is also reset on connect.
            If Opt.RO_EraseCV15 AndAlso Opt.RO_StopCV15 Then
                TimeIsPaused = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the two check marks from the registry each time the menu opens, so changes made
    ''' elsewhere show up.
    ''' </summary>
    Private Sub CM_Ex_PopupShow(ByVal sender As Object, ByVal e As EventArgs)
        Dim MenuItems As MenuItemsCollection = CM_Ex.MenuItems.Items
        MenuItems(0).Checked = IE_ShowImages(-1)
        MenuItems(1).Checked = IE_ShowFlash(-1)
    End Sub

    Private Sub CM_Ex_SelectedItem(ByVal sender As Object, ByVal e As mmvLibrary.mmvContextMenu.MenuItem)
        Select Case e.Index
            Case 0
                ' The item's Checked value is passed as 1 or 0, which enables or disables the
                ' setting.
                IE_ShowImages(Convert.ToInt32(e.Checked))
            Case 1
                IE_ShowFlash(Convert.ToInt32(e.Checked))
        End Select
    End Sub

    ''' <summary>
    ''' Сохраняет/восстанавливает настройки показа картинок в ИЕ, или проверяет состояние.
    ''' </summary>
    ''' <param name="state">1 - Включить, 0 - отключить, -1 - Проверить</param>
    ''' <returns>Только для state=-1. True - включено, False - отключено.</returns>
    ''' <remarks></remarks>
    Friend Function IE_ShowImages(ByVal state As Integer) As Boolean
        'Реестр > ветка CurrentUser > ключ HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Main\Display Inline Images > значение no
        Dim RK As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Internet Explorer\Main")
        'Трансляция изображения
        Select Case state
            ' CreateSubKey also creates the key when it is missing. Cases 0 and 1 return the
            ' default False.
            Case 0 : RK.SetValue("Display Inline Images", "no")
            Case 1 : RK.SetValue("Display Inline Images", "yes")
            ' A missing value reads as "no", so the check reports disabled.
            Case -1 : IE_ShowImages = Convert.ToString(RK.GetValue("Display Inline Images", "no")) = "yes"
        End Select
        RK.Close()
    End Function

    ''' <summary>
    ''' Сохраняет/восстанавливает настройки показа флеш в ИЕ 7, или проверяет состояние.
    ''' </summary>
    ''' <param name="state">1 - Включить, 0 - отключить, -1 - Проверить</param>
    ''' <returns>Только для state=-1. True - включено, False - отключено.</returns>
    ''' <remarks></remarks>
    Friend Function IE_ShowFlash(ByVal state As Integer) As Boolean
        'Реестр >  ветка "LocalMachine" > ключ HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Internet Explorer\ActiveX Compatibility\{D27CDB6E-AE6D-11cf-96B8-444553540000}\Compatibility Flags > значение 1024
        ' A check (-1) opens the key read-only, so it needs no right to write under LocalMachine.
        Dim RK As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Internet Explorer\ActiveX Compatibility\{D27CDB6E-AE6D-11cf-96B8-444553540000}", state <> -1)
        'Флеш анимация
        Select Case state
            ' 1024 disables the control and 0 enables it. The check reports True only for 0, and
            ' Convert.ToInt32 of a missing value also gives 0.
            Case 0 : RK.SetValue("Compatibility Flags", 1024)
            Case 1 : RK.SetValue("Compatibility Flags", 0)
            Case -1 : IE_ShowFlash = Convert.ToInt32(RK.GetValue("Compatibility Flags")) = 0
        End Select
        RK.Close()
    End Function


    ''' <summary>
    ''' Writes each color of the scheme under "Color", keyed by its index as text, into the scheme's
    ''' namespace. The file is saved once after all colors are written.
    ''' </summary>
    Friend Sub ColorScheme_AddOrReplace(ByVal Name As String, ByVal CSC As ColorSchemeClass)
        Dim I As Int32
        Dim Node As XMLResourceNode = CS_XMLres.MainNode.NamespaceNode(Name)
        For I = 0 To CSC.Colors.Length - 1
            Node.SetValue("Color", Convert.ToString(I), CSC.Colors(I))
        Next
        CS_XMLres.Save()
    End Sub

    ''' <summary>
    ''' Removes the whole named scheme and saves the colors file at once.
    ''' </summary>
    Friend Sub ColorScheme_Delete(ByVal Name As String)
        CS_XMLres.MainNode.RemoveNamespace(Name)
        CS_XMLres.Save()
    End Sub
End Class
