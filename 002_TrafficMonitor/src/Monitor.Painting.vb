' Renders the Monitor form's two tray icons and the traffic graph in its client area.
' SetNotifyIcon receives the current download and upload rates and compares each with the rate
' from its previous call, kept in the NI_SaveCST_* and NI_SaveICT_* fields. It turns the ratio
' into a row level, paints a bar gauge for NotifyIcon1 and a single-needle gauge for NotifyIcon2
' on the shared NI_Place bitmap, and counts idle calls to hide the form and show it again.
' OnPaintBackground draws the ValuesInQueue history as vertical columns scaled to MaxValueInQueue
' inside the rectangles the form keeps, then adds overlays: a peak arrow or a remote-connection
' triangle depending on Blink, the CV(5)/CV(6) readouts and a scale panel whose text comes from
' GetExValue. Colors come from fixed Opt.Colors indices throughout.
Imports System.Net.NetworkInformation
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports mmvLibrary.Windows.Forms
Imports System.Threading

Partial Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form




    ''' <summary>
    ''' Paints both 16x16 tray gauges onto the shared NI_Place bitmap and also drives hiding the
    ''' window at idle. Value_DL and Value_UL are the current download and upload rates.
    ''' </summary>
    Private Sub SetNotifyIcon(ByVal Value_DL As Int64, ByVal Value_UL As Int64)

        Try
            ' Each call builds a new Graphics over NI_Place and disposes the previous one first,
            ' so only one is alive at a time.
            If Not NI_PlaceGraph Is Nothing Then NI_PlaceGraph.Dispose()
            NI_PlaceGraph = System.Drawing.Graphics.FromImage(NI_Place)

            ' A zero previous sample or a rate below the Opt.NUD15 threshold counts as idle. Level
            ' 16 lies below every drawn row (14, 11, 8, 5, 2), so all bars are shown dimmed, and
            ' both idle counters grow.
            If NI_SaveCST_CV1 = 0 OrElse Value_DL < Opt.NUD15 Then
                NI_LevelDL = 16
                DelayHideNIPlaceGraph += 1
                If Opt.HideAtIdleTimes Then
                    DelayHideWindow += 1

                    ' Once DelayHideWindow reaches Opt.NUD11 the form hides itself.
                    ' IsWindowHideAutomatically records that this path did the hiding, so later
                    ' activity shows the form again only in that case.
                    If DelayHideWindow >= Opt.NUD11 AndAlso Me.Visible Then
                        IsWindowHideAutomatically = True
                        Me.Hide()
                    End If
                End If
            Else
                'invert position
                NI_LevelDL = (15 - ((NI_SaveCST_CV1 * 5) \ Value_DL) * 2)
                ' The level above is 15 - 2 × ((previous × 5) \ current). Example: previous 1000
                ' and current 1000 give 5000 \ 1000 = 5, so the level is 5. Current 2000 gives 2,
                ' so the level is 11. Previous 2000 with current 1000 gives 10, so the level is
                ' -5. Download activity lowers the idle counter by one only.
                If DelayHideNIPlaceGraph > 0 Then DelayHideNIPlaceGraph -= 1
                If IsWindowHideAutomatically Then
                    DelayHideWindow = 0
                    Me.Show()
                End If
            End If
            ' The current rate becomes the previous sample that the next call compares against.
            NI_SaveCST_CV1 = Value_DL

            ' NI_CST selects the bar gauge on NotifyIcon1. At 0 the form icon is shown; 1 puts
            ' download on the left and upload on the right; 2 swaps the two sides.
            If Opt.NI_CST > 0 Then
                'calculate progress UL
                If NI_SaveCST_CV2 = 0 OrElse Value_UL < Opt.NUD15 Then
                    NI_LevelUL = 16
                    ' With both directions idle, the counter rises by 2 per call, so starting from
                    ' zero it passes 10 on the sixth idle call.
                    DelayHideNIPlaceGraph += 1
                Else
                    'invert position
                    NI_LevelUL = (15 - ((NI_SaveCST_CV2 * 5) \ Value_UL) * 2)
                    ' Upload activity clears the idle counter entirely, whereas download activity
                    ' only decrements it.
                    DelayHideNIPlaceGraph = 0

                End If
                NI_SaveCST_CV2 = Value_UL

                'draw needle
                With NI_PlaceGraph
                    ' After more than 10 idle counts the plain form icon replaces the gauge
                    ' drawing.
                    If DelayHideNIPlaceGraph > 10 Then
                        .DrawIcon(Me.Icon, 0, 0)
                    Else
                        NI_tempSB = New SolidBrush(Opt.Colors(51))
                        .FillRectangle(NI_tempSB, 0, 0, 16, 16)

                        ' Rows 14, 11, 8, 5 and 2 are drawn from the bottom up. A row is lit when
                        ' its y is at or below the level value, so a smaller level lights more
                        ' bars. For example, level 5 lights 14, 11, 8 and 5 and leaves 2 dim.
                        For NI_tempInt = 14 To 1 Step -3
                            If NI_tempInt >= NI_LevelDL Then
                                NI_tempPen = New Pen(Opt.Colors(49), 2)
                            Else
                                ' Unlit rows use a darker shade of the same color from
                                ' ControlPaint.Dark, so the gauge outline stays visible.
                                NI_tempPen = New Pen(ControlPaint.Dark(Opt.Colors(49), 0.3), 2)
                            End If

                            If NI_tempInt >= NI_LevelUL Then
                                NI_tempPen2 = New Pen(Opt.Colors(50), 2)
                            Else
                                NI_tempPen2 = New Pen(ControlPaint.Dark(Opt.Colors(50), 0.3), 2)
                            End If

                            If Opt.NI_CST = 1 Then
                                .DrawLine(NI_tempPen, 1, NI_tempInt, 7, NI_tempInt)
                                .DrawLine(NI_tempPen2, 10, NI_tempInt, 16, NI_tempInt)
                            ElseIf Opt.NI_CST = 2 Then
                                .DrawLine(NI_tempPen2, 1, NI_tempInt, 7, NI_tempInt)
                                .DrawLine(NI_tempPen, 10, NI_tempInt, 16, NI_tempInt)
                            End If
                        Next
                    End If

                    ' The remote mark is drawn only on calls where NI_Blink is set. When
                    ' Opt.IsGWindowHide is on, it is drawn only while the form is not visible.
                    If RemoteConnected AndAlso Opt.DrawRE AndAlso NI_Blink Then
                        If Not Opt.IsGWindowHide OrElse Not Me.Visible Then
                            ' The mark is a 7×7 square in the lower-right quarter of the icon with
                            ' a short 2-pixel vertical stroke and a separate dot beneath it.
                            NI_tempRect = New Rectangle(8, 8, 7, 7)
                            NI_tempSB = New SolidBrush(Opt.Colors(53))
                            .FillRectangle(NI_tempSB, NI_tempRect)
                            NI_tempPen = New Pen(Opt.Colors(52), 2)
                            .DrawLine(NI_tempPen, 12, 9, 12, 12)
                            .DrawLine(NI_tempPen, 12, 13, 12, 14)
                        End If
                    End If

                    ' GetHicon allocates a native icon handle that Icon.FromHandle does not take
                    ' ownership of, so DestroyIcon releases it once the tray icon has been
                    ' assigned.
                    NI_PlacehIcon = NI_Place.GetHicon()

                    NotifyIcon1.Icon = System.Drawing.Icon.FromHandle(NI_PlacehIcon)
                    DestroyIcon(NI_PlacehIcon)
                End With

            Else
                NotifyIcon1.Icon = Me.Icon
            End If

            ' NI_ICT selects the needle gauge on NotifyIcon2, using the same 0/1/2 meaning as
            ' NI_CST.
            If Opt.NI_ICT > 0 Then
                'calculate progress DL
                If NI_SaveICT_CV1 = 0 OrElse Value_DL < Opt.NUD15 Then
                    ' An idle direction parks the needle on the middle row, 8.
                    NI_LevelDL = 8
                Else
                    ' With X = ((current - previous) × 5) \ current, truncated toward zero, the
                    ' level is 8 - 3X. Each unit of X therefore moves exactly one drawn row, and
                    ' the clamp keeps the result on row 2 or 14. Example: previous 1000 and
                    ' current 2000 give X = 2, so level 2 (top row). Previous 2000 and current
                    ' 1000 give X = -5, so 23, clamped to 14.
                    NI_LevelDL = 5 + (3 - (((Value_DL - NI_SaveICT_CV1) * 5) \ Value_DL) * 3)
                    If NI_LevelDL < 2 Then
                        NI_LevelDL = 2
                    ElseIf NI_LevelDL > 14 Then
                        NI_LevelDL = 14
                    End If
                End If
                NI_SaveICT_CV1 = CV(1)

                'calculate progress UL
                If NI_SaveICT_CV2 = 0 OrElse Value_UL < Opt.NUD15 Then
                    NI_LevelUL = 8
                Else
                    ' Upload uses the same row mapping and clamp against its own previous sample.
                    NI_LevelUL = 5 + (3 - (((Value_UL - NI_SaveICT_CV2) * 5) \ Value_UL) * 3)
                    If NI_LevelUL < 2 Then
                        NI_LevelUL = 2
                    ElseIf NI_LevelUL > 14 Then
                        NI_LevelUL = 14
                    End If
                End If
                NI_SaveICT_CV2 = Value_UL

                'draw needle
                With NI_PlaceGraph
                    ' This shares the idle counter and threshold with the bar gauge, so both icons
                    ' switch to the form icon together.
                    If DelayHideNIPlaceGraph > 10 Then
                        .DrawIcon(Me.Icon, 0, 0)
                    Else
                        NI_tempSB = New SolidBrush(Opt.Colors(57))
                        .FillRectangle(NI_tempSB, 0, 0, 16, 16)
                        ' Only the row equal to the level is lit. Color 56 marks the middle row,
                        ' 55 the rows below it (current under previous) and 54 the rows above it
                        ' (current over previous). Every other row gets a darkened version of its
                        ' color.
                        For NI_tempInt = 14 To 1 Step -3
                            If NI_tempInt = NI_LevelDL Then
                                If NI_tempInt = 8 Then
                                    NI_tempPen = New Pen(Opt.Colors(56), 2)
                                ElseIf NI_tempInt > 8 Then
                                    NI_tempPen = New Pen(Opt.Colors(55), 2)
                                Else
                                    NI_tempPen = New Pen(Opt.Colors(54), 2)
                                End If
                            Else
                                If NI_tempInt = 8 Then
                                    NI_tempPen = New Pen(ControlPaint.Dark(Opt.Colors(56), 0.3), 2)
                                ElseIf NI_tempInt > 8 Then
                                    NI_tempPen = New Pen(ControlPaint.Dark(Opt.Colors(55), 0.3), 2)
                                Else
                                    NI_tempPen = New Pen(ControlPaint.Dark(Opt.Colors(54), 0.3), 2)
                                End If
                            End If

                            If NI_tempInt = NI_LevelUL Then
                                If NI_tempInt = 8 Then
                                    NI_tempPen2 = New Pen(Opt.Colors(56), 2)
                                ElseIf NI_tempInt > 8 Then
                                    NI_tempPen2 = New Pen(Opt.Colors(55), 2)
                                Else
                                    NI_tempPen2 = New Pen(Opt.Colors(54), 2)
                                End If
                            Else
                                If NI_tempInt = 8 Then
                                    NI_tempPen2 = New Pen(ControlPaint.Dark(Opt.Colors(56), 0.3), 2)
                                ElseIf NI_tempInt > 8 Then
                                    NI_tempPen2 = New Pen(ControlPaint.Dark(Opt.Colors(55), 0.3), 2)
                                Else
                                    NI_tempPen2 = New Pen(ControlPaint.Dark(Opt.Colors(54), 0.3), 2)
                                End If
                            End If

                            If Opt.NI_ICT = 1 Then
                                .DrawLine(NI_tempPen, 1, NI_tempInt, 7, NI_tempInt)
                                .DrawLine(NI_tempPen2, 9, NI_tempInt, 15, NI_tempInt)
                            ElseIf Opt.NI_ICT = 2 Then
                                .DrawLine(NI_tempPen2, 1, NI_tempInt, 7, NI_tempInt)
                                .DrawLine(NI_tempPen, 9, NI_tempInt, 15, NI_tempInt)
                            End If
                        Next
                    End If
                    ' Here the mark requires NI_CST = 0, so it appears on NotifyIcon2 only when
                    ' NotifyIcon1 shows no gauge. It is never drawn on both icons.
                    If RemoteConnected AndAlso Opt.DrawRE AndAlso Opt.NI_CST = 0 AndAlso NI_Blink Then
                        If Not Opt.IsGWindowHide OrElse Not Me.Visible Then
                            NI_tempRect = New Rectangle(8, 8, 7, 7)
                            NI_tempSB = New SolidBrush(Opt.Colors(59))
                            .FillRectangle(NI_tempSB, NI_tempRect)
                            NI_tempPen = New Pen(Opt.Colors(58), 2)
                            .DrawLine(NI_tempPen, 12, 9, 12, 12)
                            .DrawLine(NI_tempPen, 12, 13, 12, 14)
                        End If
                    End If

                    NI_PlacehIcon = NI_Place.GetHicon()

                    NotifyIcon2.Icon = System.Drawing.Icon.FromHandle(NI_PlacehIcon)
                    DestroyIcon(NI_PlacehIcon)
                End With
            Else
                NotifyIcon2.Icon = Me.Icon
            End If
        Catch ex As Exception

        End Try

        ' These disposals sit after the Try, so they also run when the empty Catch has swallowed
        ' an exception partway through drawing.
        If Not NI_tempSB Is Nothing Then NI_tempSB.Dispose()
        If Not NI_tempPen Is Nothing Then NI_tempPen.Dispose()
        If Not NI_tempPen2 Is Nothing Then NI_tempPen2.Dispose()

    End Sub
    ''' <summary>
    ''' Paints the whole client area here instead of in OnPaint: the background and border first,
    ''' then, unless Opt.ViewGWindow is 1, the label boxes, the history graph and its overlays.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)

        Dim ptr As SolidBrush
        Dim F As Font
        Dim DL_X As Int32
        Dim SB As SolidBrush
        Dim x As Integer
        Dim p As Pen
        Dim p1 As Pen
        Dim p2 As Pen
        Dim DL As Int64
        Dim UL As Int64
        Dim pointsPolygons() As Point
        Dim rectF1 As RectangleF
        Dim Value_string_1 As String
        Dim Value_string_2 As String
        Dim wdt_dl As Integer
        Dim wdt_ul As Integer
        Dim Value_DL As Double
        Dim Value_UL As Double
        Dim stringF As StringFormat
        Dim pstring As String
        Dim uniRect As Rectangle
        Dim B1 As Integer
        Dim B2 As Integer
        Dim cnt As Integer

        ' Font heights are computed once, on the first paint.
        If FirstStartUpCreateRectangles Then
            FirstStartUpCreateRectangles = False
            CalculateHeightFont()
        End If
        ' On the first paint only, the form is hidden and nothing is drawn if Opt.AtStartUpToTurn
        ' is set. StartUpHide = 1 prevents this from repeating.
        If StartUpHide = 0 Then
            StartUpHide = 1
            If Opt.AtStartUpToTurn Then
                Me.Hide()
                Exit Sub
            End If
        End If

        If Not Me.Visible Then
            Exit Sub
        End If

        ptr = New SolidBrush(Opt.Colors(47))
        ' Only the clip rectangle is filled, while the border is always drawn around the full
        ' client area.
        pevent.Graphics.FillRectangle(ptr, pevent.ClipRectangle)

        p = New Pen(Opt.Colors(48))

        pevent.Graphics.DrawRectangle(p, 0, 0, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)
        ' Pen color 26 frames the label boxes below, and the graph area at the end of the method.
        p = New Pen(Opt.Colors(26))


        If Opt.ViewGWindow <> 1 Then
            ' With ForbidRestrictionRegion the graph fills the client area inset by 2 pixels.
            ' Otherwise the label boxes are drawn (the upper one only when not in one-line mode)
            ' and the graph is confined to rectLabelMiddle.
            If Opt.ForbidRestrictionRegion Then
                uniRect = New Rectangle(2, 2, Me.Width - 5, Me.Height - 5)
            Else
                If Opt.ViewGWindow > 0 Then
                    ptr = New SolidBrush(Opt.Colors(0))
                    If Not Opt.IsOneLine Then
                        pevent.Graphics.FillRectangle(ptr, rectLabelUp)
                        pevent.Graphics.DrawRectangle(p, rectLabelUp)
                    End If
                    pevent.Graphics.FillRectangle(ptr, rectLabelDown)
                    pevent.Graphics.DrawRectangle(p, rectLabelDown)
                End If
                uniRect = rectLabelMiddle
            End If
            ptr = New SolidBrush(Opt.Colors(6))
            pevent.Graphics.FillRectangle(ptr, uniRect)
            ' B1 is the baseline y and B2 the height of a full-scale column. With MaxSize, B2
            ' shrinks by MaxLineY, so in the rectLabelMiddle case a full column tops out at Top +
            ' 1 + MaxLineY, one pixel under the dotted line drawn later.
            If Not Opt.MaxSize Then
                If Opt.ForbidRestrictionRegion AndAlso Opt.ViewGWindow <> 0 Then
                    B1 = Me.Height - 3
                    B2 = Me.Height - 5
                Else
                    B1 = rectLabelMiddle.Top + rectLabelMiddle.Height - 1
                    B2 = rectLabelMiddle.Height - 2
                End If
            Else
                If Opt.ForbidRestrictionRegion AndAlso Opt.ViewGWindow <> 0 Then
                    B1 = Me.Height - 3
                    B2 = Me.Height - 5 - MaxLineY
                Else
                    B1 = rectLabelMiddle.Height - 1 + rectLabelMiddle.Top
                    B2 = rectLabelMiddle.Height - 2 - MaxLineY
                End If
            End If
            'chose type
            If Opt.CB8 = 0 Then
                'Dynamic change
                MaxValueInQueue = MaxSizeGraph
            Else
                ' A non-zero CB8 uses TypeConnections as a fixed scale, and the loop clips values
                ' to it.
                MaxValueInQueue = TypeConnections
            End If

            ' The first column is drawn at x = 4.
            NextVisibleValue = 4

            p = New Pen(Opt.Colors(1))
            p1 = New Pen(Opt.Colors(2))
            p2 = New Pen(Opt.Colors(3))

            ' Only entries from 1604 - rectLabelMiddle.Width to 1600 are drawn, which is Width - 3
            ' columns, and the last lands at x = Width. For example, Width 200 draws entries 1404
            ' to 1600 at x = 4 to 200.
            For cnt = 0 To 1600
                If cnt >= 1604 - rectLabelMiddle.Width Then 'this algoritm correct next visible value
                    DL = ValuesInQueue(cnt).DL
                    UL = ValuesInQueue(cnt).UL

                    If Opt.CB8 > 0 Then
                        'fixed scale
                        If DL > MaxValueInQueue Then DL = MaxValueInQueue
                        If UL > MaxValueInQueue Then UL = MaxValueInQueue
                    End If

                    ' Column height is (value × B2) \ MaxValueInQueue, because * binds before \.
                    ' For example, B1 60, B2 50, scale 1000 and value 500 draw from y = 35 to 60.
                    ' The taller value is drawn first in its own color (1 for download, 2 for
                    ' upload), and the shorter is drawn over it in color 3, so color 3 shows the
                    ' shared part.
                    If DL > UL Then
                        ''draw dl
                        pevent.Graphics.DrawLine(p, NextVisibleValue, B1 - DL * B2 \ MaxValueInQueue, NextVisibleValue, B1)
                        ''draw UL
                        pevent.Graphics.DrawLine(p2, NextVisibleValue, B1 - UL * B2 \ MaxValueInQueue, NextVisibleValue, B1)
                    ElseIf DL < UL Then
                        'draw UL
                        pevent.Graphics.DrawLine(p1, NextVisibleValue, B1 - UL * B2 \ MaxValueInQueue, NextVisibleValue, B1)
                        'draw DL
                        pevent.Graphics.DrawLine(p2, NextVisibleValue, B1 - DL * B2 \ MaxValueInQueue, NextVisibleValue, B1)
                    Else
                        ' Equal values draw only the color 3 column, and a zero value draws
                        ' nothing.
                        If DL > 0 Then pevent.Graphics.DrawLine(p2, NextVisibleValue, B1 - DL * B2 \ MaxValueInQueue, NextVisibleValue, B1)
                    End If

                    NextVisibleValue += 1
                End If
            Next
            ' A MaxLineY of -1 turns the dotted scale line off.
            If MaxLineY > -1 Then
                p = New Pen(Opt.Colors(4))
                p.DashStyle = Drawing2D.DashStyle.Dot
                pevent.Graphics.DrawLine(p, 4, uniRect.Top + MaxLineY, Me.Width - 4, uniRect.Top + MaxLineY)
            End If

            If Opt.ShowDisplayTimeGrid Then
                p = New Pen(Color.FromArgb(150, Opt.Colors(5)))
                p.DashStyle = Drawing2D.DashStyle.Dot
                ' Grid lines start near the right edge and step left every Opt.NUD9 + 2 pixels,
                ' drawn at alpha 150 so the columns show through.
                For x = rectLabelMiddle.Width + 2 To rectLabelMiddle.Left Step -(Opt.NUD9 + 2)
                    pevent.Graphics.DrawLine(p, x, uniRect.Top + 1, x, uniRect.Top + uniRect.Height)
                Next
            End If
            pevent.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            ' Blink chooses the overlay for this paint: the peak arrow when set, otherwise the
            ' remote-connection triangle.
            If Blink Then
                If Opt.ShowIndexInMaxGraph Then
                    ' This uses the same mapping as the columns, x = index - 1600 + Width, so the
                    ' arrow sits directly above the column of SavePeakIndex.
                    DL_X = SavePeakIndex - (1600 - rectLabelMiddle.Width)
                    p = New Pen(Opt.Colors(14))
                    p.SetLineCap(LineCap.Flat, LineCap.ArrowAnchor, DashCap.Flat)
                    pevent.Graphics.DrawLine(p, DL_X, rectLabelMiddle.Top, DL_X, rectLabelMiddle.Top + 6)
                End If
            Else
                ' The triangle spans Top + 2 to Top + 15, which is why more than 16 pixels of
                ' height are required.
                If RemoteConnected AndAlso Opt.ShowRemoteConnected AndAlso rectLabelMiddle.Height > 16 Then
                    ReDim pointsPolygons(2)

                    pointsPolygons(0) = New Point(rectLabelMiddle.Width - 17, rectLabelMiddle.Top + 15)
                    pointsPolygons(1) = New Point(rectLabelMiddle.Width - 10, rectLabelMiddle.Top + 2)
                    pointsPolygons(2) = New Point(rectLabelMiddle.Width - 3, rectLabelMiddle.Top + 15)
                    SB = New SolidBrush(Opt.Colors(16))
                    pevent.Graphics.FillPolygon(SB, pointsPolygons)
                    p = New Pen(Opt.Colors(17))
                    pevent.Graphics.DrawPolygon(p, pointsPolygons)
                    p = New Pen(Opt.Colors(15), 2)
                    pevent.Graphics.DrawLine(p, rectLabelMiddle.Width - 10, rectLabelMiddle.Top + 6, rectLabelMiddle.Width - 10, rectLabelMiddle.Top + 11)
                    pevent.Graphics.DrawLine(p, rectLabelMiddle.Width - 10, rectLabelMiddle.Top + 12, rectLabelMiddle.Width - 10, rectLabelMiddle.Top + 14)
                End If
            End If
            If Opt.ShowMaxDL_UL Then
                ' The download readout needs a second text row, so it requires more than 28
                ' pixels; the upload readout needs only more than 16.
                If rectLabelMiddle.Height > 28 Then
                    Value_DL = CV(6)
                    ' Bytes are turned into kilo-units times 8. As in the labels, a converted value
                    ' above 999 goes one unit up. Example: CV(6) = 2000 gives 15.625, and 256000
                    ' gives 2000, then 1.95.
                    If Opt.IsKbSet Then
                        Value_DL = Value_DL * 8 / 1024
                        If Value_DL > 999 Then Value_DL /= 1024
                    Else
                        Value_DL /= 1024
                    End If
                    ' The format gives up to seven integer digits and always two decimals.
                    Value_string_1 = Value_DL.ToString("######0.00")
                    wdt_dl = pevent.Graphics.MeasureString(Value_string_1, Me.Font).Width
                End If

                If rectLabelMiddle.Height > 16 Then
                    Value_UL = CV(5)
                    If Opt.IsKbSet Then
                        Value_UL = Value_UL * 8 / 1024
                        If Value_UL > 999 Then Value_UL /= 1024
                    Else
                        Value_UL /= 1024
                    End If
                    Value_string_2 = Value_UL.ToString("######0.00")
                    wdt_ul = pevent.Graphics.MeasureString(Value_string_2, Me.Font).Width
                End If

                ' The backing box is 7 pixels wider than the wider string, and 25 pixels tall for
                ' two rows or 13 for one.
                If rectLabelMiddle.Height > 16 Then 'background

                    If wdt_dl > wdt_ul Then wdt_ul = wdt_dl
                    SB = New SolidBrush(Color.FromArgb(180, Opt.Colors(9)))
                    If rectLabelMiddle.Height > 28 Then
                        rectF1 = New RectangleF(5, rectLabelMiddle.Top + 3, 7 + wdt_ul, 25)
                    Else
                        rectF1 = New RectangleF(5, rectLabelMiddle.Top + 3, 7 + wdt_ul, 13)
                    End If
                    pevent.Graphics.FillRectangle(SB, rectF1)
                End If


                ' Download text sits on the second row with a downward triangle, while upload text
                ' below sits on the first row with an upward triangle.
                If rectLabelMiddle.Height > 28 Then 'DL
                    SB = New SolidBrush(Opt.Colors(8))
                    pevent.Graphics.DrawString(Value_string_1, Me.Font, SB, 15, rectLabelMiddle.Top + 15)
                    ReDim pointsPolygons(2)
                    pointsPolygons(0) = New Point(5, rectLabelMiddle.Top + 18)
                    pointsPolygons(1) = New Point(9, rectLabelMiddle.Top + 26)
                    pointsPolygons(2) = New Point(13, rectLabelMiddle.Top + 18)
                    p = New Pen(SB)
                    pevent.Graphics.DrawPolygon(p, pointsPolygons)
                End If

                If rectLabelMiddle.Height > 16 Then 'UL
                    SB = New SolidBrush(Opt.Colors(7))
                    pevent.Graphics.DrawString(Value_string_2, Me.Font, SB, 15, rectLabelMiddle.Top + 3)
                    ReDim pointsPolygons(2)
                    pointsPolygons(0) = New Point(5, rectLabelMiddle.Top + 13)
                    pointsPolygons(1) = New Point(9, rectLabelMiddle.Top + 5)
                    pointsPolygons(2) = New Point(13, rectLabelMiddle.Top + 13)
                    p = New Pen(SB)
                    pevent.Graphics.DrawPolygon(p, pointsPolygons)
                End If
            End If
            ' A scale change since the last paint is stored as a signed difference, and the panel
            ' timer restarts so the panel shows again.
            If MaxValueInQueue <> saveMaxValueInQueue Then
                DifferenceMaxValueInQueue = MaxValueInQueue - saveMaxValueInQueue
                TimeLineForShowMaxValueInQueue = 0
            End If
            ' The scale panel needs more than 28 pixels of height and more than 75 of width. It
            ' appears only while TimeLineForShowMaxValueInQueue is below 31.
            If TimeLineForShowMaxValueInQueue < 31 AndAlso Opt.ShowMaxValueInQueue AndAlso rectLabelMiddle.Height > 28 AndAlso rectLabelMiddle.Width > 75 Then
                p = New Pen(Opt.Colors(10))
                rectF1 = New RectangleF(rectLabelMiddle.Width - 75, rectLabelMiddle.Top + 1, 75, rectLabelMiddle.Height - 1)
                SB = New SolidBrush(Color.FromArgb(180, Opt.Colors(13)))
                pevent.Graphics.FillRectangle(SB, rectF1)
                pevent.Graphics.DrawLine(p, rectLabelMiddle.Width - 5, rectLabelMiddle.Top + rectLabelMiddle.Height \ 2, rectLabelMiddle.Width - 75, rectLabelMiddle.Top + rectLabelMiddle.Height \ 2)
                p.SetLineCap(LineCap.ArrowAnchor, LineCap.ArrowAnchor, DashCap.Flat)
                pevent.Graphics.DrawLine(p, rectLabelMiddle.Width - 5, rectLabelMiddle.Top + 1, rectLabelMiddle.Width - 5, rectLabelMiddle.Top + rectLabelMiddle.Height - 1)
                F = New Font("Arial", 8, FontStyle.Bold)
                SB = New SolidBrush(Opt.Colors(10))
                rectF1 = New RectangleF(rectLabelMiddle.Width - 75, rectLabelMiddle.Top + rectLabelMiddle.Height \ 2 - 12, 70, 10)
                stringF = New StringFormat
                stringF.Alignment = StringAlignment.Center
                stringF.LineAlignment = StringAlignment.Center
                stringF.FormatFlags = StringFormatFlags.DisplayFormatControl
                pevent.Graphics.DrawString(GetExValue(MaxValueInQueue), F, SB, rectF1, stringF)

                'DifferenceMaxValueInQueue
                If TimeLineForShowMaxValueInQueue < 8 Then
                    ' The signed change is shown under the midline only while the timer is below
                    ' 8. A zero difference is shown as a rise.
                    If DifferenceMaxValueInQueue >= 0 Then
                        pstring = " + " & GetExValue(DifferenceMaxValueInQueue)
                        SB = New SolidBrush(Opt.Colors(11))
                    ElseIf DifferenceMaxValueInQueue < 0 Then
                        pstring = " - " & GetExValue(Math.Abs(DifferenceMaxValueInQueue))
                        SB = New SolidBrush(Opt.Colors(12))
                    End If
                    rectF1 = New RectangleF(rectLabelMiddle.Width - 75, rectLabelMiddle.Top + rectLabelMiddle.Height \ 2 + 3, 70, 10)
                    pevent.Graphics.DrawString(pstring, F, SB, rectF1, stringF)
                End If
            End If

            ' This value is stored so that the next paint can detect a scale change.
            saveMaxValueInQueue = MaxValueInQueue

            ' Anti-aliasing was turned on only for the arrows, triangles and text; the closing
            ' frame is drawn without it.
            pevent.Graphics.SmoothingMode = SmoothingMode.Default

            p = New Pen(Opt.Colors(26))
            pevent.Graphics.DrawRectangle(p, uniRect)

        End If
    End Sub
    ''' <summary>
    ''' Converts a byte count into a short label for the scale panel. The value is divided by 1024,
    ''' then divided further when it exceeds 999 or 999999, and the matching TypeNameValues entry
    ''' (3, 4 or 9) is picked. Example: 2,048,000 becomes 2000, which is over 999, so it becomes
    ''' 1.953125 and is shown as "1.95" with entry 4.
    ''' </summary>
    Private Function GetExValue(ByVal Value As Int64) As String
        Dim _mystring As String
        Dim _mydouble As Double
        _mydouble = Value / 1024 '-> Kb
        If _mydouble > 999999 Then
            _mystring = TypeNameValues(9)
            _mydouble = _mydouble / 1048576
        ElseIf _mydouble > 999 Then
            _mystring = TypeNameValues(4) '-> Mb
            _mydouble = _mydouble / 1024
        Else
            _mystring = TypeNameValues(3) '-> kb
        End If
        ' The "0.##" format keeps at most two decimals and drops trailing zeros, so 5120 bytes
        ' shows as "5".
        GetExValue = Format(_mydouble, "0.##") & " " & _mystring
    End Function
End Class
