' Shows a borderless, click-through overlay window with a small corner handle, which is either an
' icon or a drawn box, and, unless hidden, a two-column table of counter names and values supplied
' by the owning Monitor. Refresh asks refMonitor for each counter's strings, measures them to set
' the column split and handle size, resizes the form and invalidates it; OnPaint then draws only
' from that stored state, so values appear only after Refresh has run. Mouse presses act only on
' the handle: the left button drags with a screen frame, the right button builds an options menu
' with a colour submenu, and the middle button toggles hiding. Moves and resizes are clamped to
' the primary screen, and each new position is written back into refMonitor.Opt.
Option Strict On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D

Imports mmvLibrary
Imports mmvLibrary.HelperClasses

Imports Microsoft.Win32

Class OSD_Form
    Inherits Form

    ''' <summary>
    ''' Parallel arrays indexed 0..Count and rebuilt by Refresh; OnPaint skips the table while
    ''' Values is Nothing.
    ''' </summary>
    Private NameCounters() As String
    Private Values() As String

    Dim tempSB As SolidBrush

    ''' <summary>
    ''' Shared by both columns; OnPaint switches its Alignment before each DrawString.
    ''' </summary>
    Dim SF As New StringFormat

    Dim refMonitor As Monitor

    ''' <summary>
    ''' Widest measured name plus 2 pixels; the value column starts this far right of pWidth.
    ''' </summary>
    Dim ValueOffset As Integer
    ''' <summary>
    ''' CurX/CurY hold the mouse offset inside the form at the left press; CurLeft/CurTop track the
    ''' frame position during a drag and become the form location on release.
    ''' </summary>
    Dim CurX As Integer
    Dim CurY As Integer
    Dim CurTop As Integer
    Dim CurLeft As Integer
    Dim FormIsMoved As Boolean
    Dim CM_FastOptions, CM_FastColorOptions As mmvContextMenu.ContextMenu
    ''' <summary>
    ''' pWidth/pHeight are the handle size (icon size or 10x10); tempInt is the width Refresh
    ''' computes.
    ''' </summary>
    Dim tempInt, pWidth, pHeight As Integer

    Dim tFont As Font
    ''' <summary>
    ''' -1 means no temporary visibility; otherwise it holds the OSD_Hide value (0 or 1) to restore
    ''' on MouseLeave.
    ''' </summary>
    Dim AutoShowFocusCursorState As Integer
    ''' <summary>
    ''' Index of the last counter row, so the row count is Count + 1.
    ''' </summary>
    Dim Count As Integer

    Friend _NameCountersColor As Color
    ''' <summary>
    ''' While True, OnPaint draws nothing.
    ''' </summary>
    Friend _CloseEmulate As Boolean
    Friend _Icon As Icon

    Friend Sub New(ByVal refMon As Monitor)

        refMonitor = refMon

        Me.StartPosition = FormStartPosition.Manual
        ' The form starts at zero size so that Refresh's grow-only width check starts from
        ' nothing.
        Me.ClientSize = New Size(0, 0)

        ' BackColor equals TransparencyKey, so any area left unpainted is see-through; OnPaint
        ' reuses this colour to cut out the handle corner.
        Me.BackColor = Color.FromArgb(1, 1, 1)
        Me.TransparencyKey = Color.FromArgb(1, 1, 1)

        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.ControlBox = False

        Me.Text = "Traffic_Monitor_OSD_Window"

        ' Double buffering keeps the frequent value repaints from flickering.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        tFont = New Font("Wingdings", 8)
        ' Starts with no temporary show/hide state.
        AutoShowFocusCursorState = -1

    End Sub

    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)

        If _CloseEmulate = True Then Exit Sub


        Dim Rect As Rectangle
        Dim i As Integer

        ' The background panel is drawn only in trimmed mode and only while the table is visible.
        If refMonitor.Opt.OSD_TrimRegion = True AndAlso refMonitor.Opt.OSD_Hide = False Then


            ' The panel starts at half the handle size so that the handle overlaps its corner;
            ' with a 10x10 handle it starts at (5,5) and is Width-6 by Height-6.
            Rect = New Rectangle(pWidth \ 2, pHeight \ 2, Me.Width - pWidth \ 2 - 1, Me.Height - pHeight \ 2 - 1)

            tempSB = New SolidBrush(refMonitor.Opt.Colors(68))
            pevent.Graphics.FillRectangle(tempSB, Rect)

            Dim BorderPen As New Pen(refMonitor.Opt.Colors(71))
            pevent.Graphics.DrawRectangle(BorderPen, Rect)

            ' Repaints the top-left (pWidth+2)x(pHeight+2) block in the key colour so the panel is
            ' transparent behind the handle; the two lines below redraw the border along the edges
            ' of that cut.
            tempSB = New SolidBrush(Color.FromArgb(1, 1, 1))
            pevent.Graphics.FillRectangle(tempSB, 0, 0, pWidth + 2, pHeight + 2)

            pevent.Graphics.DrawLine(BorderPen, pWidth \ 2, pHeight + 2, pWidth + 2, pHeight + 2)
            pevent.Graphics.DrawLine(BorderPen, pWidth + 2, pHeight \ 2, pWidth + 2, pHeight + 2)

        End If

        If refMonitor.Opt.OSD_IsIcon = True Then

            pevent.Graphics.DrawIcon(_Icon, New Rectangle(0, 0, refMonitor.Opt.OSD_IconWidth, refMonitor.Opt.OSD_IconHeight))

        Else

            ' The 9x9 fill plus the 10x10 outline, which covers 11 pixels, form the box handle,
            ' with a Wingdings glyph drawn over it.
            tempSB = New SolidBrush(refMonitor.Opt.Colors(72))
            pevent.Graphics.FillRectangle(tempSB, 1, 1, 9, 9)

            Dim BorderPen As New Pen(refMonitor.Opt.Colors(73))

            pevent.Graphics.DrawRectangle(BorderPen, 0, 0, 10, 10)
            tempSB = New SolidBrush(refMonitor.Opt.Colors(73))
            pevent.Graphics.DrawString(Convert.ToChar(176), tFont, tempSB, -2, 0)

        End If

        If Not Values Is Nothing AndAlso refMonitor.Opt.OSD_Hide = False Then

            Dim tNCBrush As New SolidBrush(_NameCountersColor)
            Dim tVBrush As New SolidBrush(Me.ForeColor)

            ' Row i sits at y = pHeight + i*Font.Height; the name is right-aligned in a
            ' ValueOffset-wide column starting at pWidth, and the value is left-aligned from
            ' pWidth + ValueOffset.
            For i = 0 To Count

                SF.Alignment = StringAlignment.Far
                Dim RectF As New RectangleF(pWidth, pHeight + i * Me.Font.Height, ValueOffset, Me.Font.Height)

                pevent.Graphics.DrawString(NameCounters(i), Me.Font, tNCBrush, RectF, SF)

                SF.Alignment = StringAlignment.Near
                RectF = New RectangleF(ValueOffset + pWidth, pHeight + i * Me.Font.Height, Me.Width - ValueOffset, Me.Font.Height)

                pevent.Graphics.DrawString(Values(i), Me.Font, tVBrush, RectF, SF)

            Next

        End If

    End Sub

    ' Визуальные методы
    Friend Sub Refresh(ByVal CountersIndex() As Byte)

        ' Temporary Graphics used only for measuring text; it is disposed before the repaint is
        ' requested.
        Dim gr As Graphics = Me.CreateGraphics

        ' An empty index array gives Count = -1, empty arrays and no rows, leaving only the handle
        ' height plus padding.
        Count = CountersIndex.Length - 1

        ReDim NameCounters(Count)
        ReDim Values(Count)

        Dim tempMeasureStringValue As SizeF
        Dim tempMeasureStringName As SizeF

        Dim SpacePart As Integer
        Dim tempValueMaxLength As Integer = 0
        Dim tempNameMaxLength As Integer = 0

        Dim i As Integer

        For i = 0 To Count

            ' Each counter's name and value strings are requested from refMonitor, with the array
            ' slots passed in as the targets.
            refMonitor.GetValueString(CountersIndex(i), NameCounters(i), Values(i))

            ' Widths are measured with a 1000-pixel layout limit and rounded; names get 2 extra
            ' pixels as a gap before the value column.
            tempMeasureStringValue = gr.MeasureString(Values(i), Me.Font, 1000)
            SpacePart = Convert.ToInt32(tempMeasureStringValue.Width)

            If SpacePart > tempValueMaxLength Then tempValueMaxLength = SpacePart

            tempMeasureStringName = gr.MeasureString(NameCounters(i), Me.Font, 1000)
            SpacePart = Convert.ToInt32(tempMeasureStringName.Width) + 2

            If SpacePart > tempNameMaxLength Then tempNameMaxLength = SpacePart


        Next

        ValueOffset = tempNameMaxLength

        If refMonitor.Opt.OSD_IsIcon = True Then
            pWidth = refMonitor.Opt.OSD_IconWidth
            pHeight = refMonitor.Opt.OSD_IconHeight
        Else
            pWidth = 10
            pHeight = 10
        End If

        ' The width only grows; for example, with pWidth 10, widest value 40 and widest name 52,
        ' the form needs 102 but stays 120 if it is already 120 wide. The font handler sets Width
        ' to 0 so the needed width can win again.
        If pWidth + tempValueMaxLength + tempNameMaxLength > Me.Width Then
            tempInt = pWidth + tempValueMaxLength + tempNameMaxLength
        Else
            tempInt = Me.Width
        End If

        ' Height is one font line per row plus the handle height plus 9; for example, 3 rows at 13
        ' px with a 10 px handle gives 39 + 10 + 9 = 58.
        Me.Size = New Size(tempInt, Me.Font.Height * (Count + 1) + pHeight + 9)

        gr.Dispose()

        Me.Invalidate()

    End Sub

    ' Обработка событий мыши
    Private Sub OSD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        Dim tempRectangle As Rectangle
        Dim tempRectangleF As RectangleF

        tempRectangle = New Rectangle(0, 0, pWidth, pHeight)
        ' Every button reacts only inside the handle rectangle at the top-left.
        If tempRectangle.Contains(e.X, e.Y) = False Then Exit Sub

        Select Case e.Button

            Case System.Windows.Forms.MouseButtons.Left

                tempRectangleF = New RectangleF(0, 0, pWidth, pHeight)
                FormIsMoved = tempRectangleF.Contains(e.X, e.Y)

                ' Starts a drag by recording the press offset and current location and drawing the
                ' first frame, which MouseMove and MouseUp later erase.
                If FormIsMoved = True Then Me.Cursor = Cursors.SizeAll : CurX = e.X : CurY = e.Y : CurLeft = Me.Left : CurTop = Me.Top : DrawMovedBorder()

            Case System.Windows.Forms.MouseButtons.Right

                ' Any menus still open are closed and discarded so the new ones show the current
                ' option states.
                If Not CM_FastColorOptions Is Nothing Then CM_FastColorOptions.Close() : CM_FastColorOptions = Nothing

                If Not CM_FastOptions Is Nothing Then CM_FastOptions.Close() : CM_FastOptions = Nothing

                ' Colour submenu with three owner-drawn entries whose swatches
                ' CM_FastColorOptions_OwnerDraw paints from Colors(68..70).
                CM_FastColorOptions = New mmvContextMenu.ContextMenu

                With CM_FastColorOptions
                    .MenuItems.TextOffsetX = 30
                    .MenuItems.DefaultHeight = 16

                    .MenuItems.OwnerDraw = True

                    With .MenuItems.Items
                        .Add(Monitor.Res.GetString("26", "MENU"))
                        .Add(Monitor.Res.GetString("27"))
                        .Add(Monitor.Res.GetString("28"))
                    End With

                End With

                AddHandler CM_FastColorOptions.OwnerDraw, AddressOf CM_FastColorOptions_OwnerDraw
                AddHandler CM_FastColorOptions.SelectedItem, AddressOf CM_FastColorOptions_SelectedItem

                CM_FastOptions = New mmvContextMenu.ContextMenu

                With CM_FastOptions

                    .Title.Enabled = True
                    .Title.Font = New Font("Arial", 10, FontStyle.Bold)
                    .Title.Text = refMonitor.Text
                    .Title.BackColor = Color.Blue
                    .Title.TextColor = Color.White
                    .Title.TextAlignment = ContentAlignment.TopLeft

                    .MenuItems.DefaultHeight = 24

                    .MenuImagesAndCheckBoxs.Enabled = True
                    .MenuImagesAndCheckBoxs.Width = 25
                    .MenuImagesAndCheckBoxs.SprainImage = True
                    .MenuImagesAndCheckBoxs.DrawType = mmvContextMenu.MenuImagesAndCheckBoxsPlace.DrawTypeEnum.LeftRightStruct

                    With .MenuItems.Items

                        ' The order of the items fixes the indices used in
                        ' CM_FastOptions_SelectedItem: 0-2 are checkboxes, 3 font, 4 hide/show, 5
                        ' colours, 6 and 8 separators, 7, 9 and 10 the remaining commands.
                        .Add(Monitor.Res.GetString("24", "MENU"), refMonitor.Opt.OSD_TrimRegion)
                        .Add(Monitor.Res.GetString("31"), refMonitor.Opt.OSD_IsIcon)
                        .Add(Monitor.Res.GetString("35"), refMonitor.Opt.OSD_AutoShowFocusCursor)
                        .Add(Monitor.Res.GetString("23"), refMonitor.GetImage(11))
                        ' The caption of entry 4 depends on whether the table is hidden, or is
                        ' only being shown temporarily by hover.
                        If refMonitor.Opt.OSD_Hide = True OrElse AutoShowFocusCursorState = 1 Then
                            .Add(Monitor.Res.GetString("30"), refMonitor.GetImage(12))
                        Else
                            .Add(Monitor.Res.GetString("29"), refMonitor.GetImage(12))
                        End If
                        .Add(Monitor.Res.GetString("25"), refMonitor.GetImage(10))

                        .Add("-")
                        .Add(Monitor.Res.GetString("1"), refMonitor.GetImage(2))

                        .Add("-")
                        .Add(Monitor.Res.GetString("22"), refMonitor.GetImage(16))
                        .Add(Monitor.Res.GetString("2"), refMonitor.GetImage(5))

                    End With

                End With

                ' Entry 5 opens the colour submenu instead of raising a selection.
                CM_FastOptions.MenuItems.Items(5).ParentMenu = CM_FastColorOptions

                AddHandler CM_FastOptions.SelectedItem, AddressOf CM_FastOptions_SelectedItem
                CM_FastOptions.Show(Me, Control.MousePosition)

            Case System.Windows.Forms.MouseButtons.Middle

                If refMonitor.Opt.OSD_AutoShowFocusCursor = True Then

                    ' Toggles the value MouseLeave will restore; for example, hovering over a
                    ' hidden table sets the state to 1 and shows it, a middle click turns it to 0,
                    ' and leaving then keeps the table shown.
                    If AutoShowFocusCursorState = -1 Then AutoShowFocusCursorState = Convert.ToInt32(refMonitor.Opt.OSD_Hide)

                    AutoShowFocusCursorState = Convert.ToInt32(Not Convert.ToBoolean(AutoShowFocusCursorState))

                Else

                    ' Without auto-show, the middle button flips the stored hide option directly.
                    refMonitor.Opt.OSD_Hide = Not refMonitor.Opt.OSD_Hide : CheckBounds() : Me.Invalidate()

                End If

        End Select


    End Sub

    Private Sub OSD_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso FormIsMoved = True Then

            ' The frame is drawn with XOR, so redrawing it at the old position erases it before
            ' the new position (screen mouse minus press offset) is drawn.
            DrawMovedBorder()
            CurLeft = Control.MousePosition.X - CurX
            CurTop = Control.MousePosition.Y - CurY
            DrawMovedBorder()

        ElseIf refMonitor.Opt.OSD_AutoShowFocusCursor = True AndAlso refMonitor.Opt.OSD_Hide = True Then

            ' Hovering over a hidden table with auto-show on shows it temporarily and records 1 so
            ' MouseLeave hides it again.
            AutoShowFocusCursorState = 1 : refMonitor.Opt.OSD_Hide = False : CheckBounds() : Me.Invalidate()

        End If

    End Sub

    Private Sub OSD_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        ' Erases the last frame, applies the tracked position, which raises LocationChanged for
        ' clamping and saving, and resets the cursor clip to the primary screen.
        If FormIsMoved = True Then DrawMovedBorder() : Me.Cursor = Cursors.Default : Me.Left = CurLeft : Me.Top = CurTop : System.Windows.Forms.Cursor.Clip = Screen.PrimaryScreen.Bounds : FormIsMoved = False

    End Sub

    Private Sub DrawMovedBorder()

        ' DrawReversibleFrame works in screen coordinates and XORs, so every draw must be matched
        ' by a second one with the same CurLeft/CurTop.
        Dim StartPointRectangle As New Rectangle(CurLeft - 1, CurTop - 1, Me.Width + 3, Me.Height + 3)
        ControlPaint.DrawReversibleFrame(StartPointRectangle, Color.Black, FrameStyle.Dashed)

    End Sub

    ' Проверки границ
    Private Sub OSD_Form_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

        ' Ends a temporary show or hide by restoring the recorded OSD_Hide value and clearing the
        ' state.
        If AutoShowFocusCursorState <> -1 Then refMonitor.Opt.OSD_Hide = Convert.ToBoolean(AutoShowFocusCursorState) : AutoShowFocusCursorState = -1 : CheckBounds() : Me.Invalidate()

    End Sub

    Private Sub OSD_Form_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

        ' Clamping runs before saving, so the stored position is the clamped one.
        CheckBounds()
        refMonitor.Opt.OSD_FormLeft = Me.Left
        refMonitor.Opt.OSD_FormTop = Me.Top

    End Sub

    Private Sub OSD_Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        CheckBounds()

    End Sub

    Friend Sub CheckBounds()

        ' Applies only when the option is on and the table is visible; the primary screen's Width
        ' and Height serve as its right and bottom limits.
        If refMonitor.Opt.OSD_InBoundScreen = True AndAlso refMonitor.Opt.OSD_Hide = False Then

            If Me.Left < Screen.PrimaryScreen.Bounds.Left Then Me.Left = Screen.PrimaryScreen.Bounds.Left
            If Me.Top < Screen.PrimaryScreen.Bounds.Top Then Me.Top = Screen.PrimaryScreen.Bounds.Top
            If Me.Left + Me.Width > Screen.PrimaryScreen.Bounds.Width Then Me.Left = Screen.PrimaryScreen.Bounds.Width - Me.Width
            If Me.Top + Me.Height > Screen.PrimaryScreen.Bounds.Height Then Me.Top = Screen.PrimaryScreen.Bounds.Height - Me.Height

        End If

    End Sub

    ' Обработка событий контекстных менюшек
    Private Sub CM_FastColorOptions_OwnerDraw(ByVal sender As Object, ByVal e As mmvContextMenu.OwnerDraw)

        ' Only item drawing is handled: a black-outlined swatch at x 5..31, inside the 30-pixel
        ' text offset, filled with the colour of that entry.
        If e.OwnerDrawType = mmvLibrary.mmvContextMenu.OwnerDraw.OwnerDrawTypeEnum.MenuItem = True Then

            Dim tempSB As SolidBrush

            Select Case e.Index
                Case 0 : tempSB = New SolidBrush(refMonitor.Opt.Colors(68))
                Case 1 : tempSB = New SolidBrush(refMonitor.Opt.Colors(69))
                Case 2 : tempSB = New SolidBrush(refMonitor.Opt.Colors(70))
            End Select

            Dim BorderPen As New Pen(Color.Black)

            e.Graphics.DrawRectangle(BorderPen, 5, e.Rectangle.Top + 3, 26, 11)
            e.Graphics.FillRectangle(tempSB, 6, e.Rectangle.Top + 4, 25, 10)

        End If

    End Sub

    Private Sub CM_FastOptions_SelectedItem(ByVal sender As Object, ByVal e As mmvContextMenu.MenuItem)

        Select Case e.Index
            ' Indices follow the item order in OSD_MouseDown; the separators 6 and 8 never reach
            ' here.
            Case 0 : refMonitor.Opt.OSD_TrimRegion = e.Checked : refMonitor.ApplyOptions()
            Case 1 : refMonitor.Opt.OSD_IsIcon = e.Checked : refMonitor.ApplyOptions()
            Case 2 : refMonitor.Opt.OSD_AutoShowFocusCursor = e.Checked
            Case 3
                Dim FD As New FontDialog
                FD.ShowColor = False

                FD.Font = refMonitor.Opt.OSD_Font

                If FD.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                    refMonitor.Opt.OSD_Font = FD.Font
                    ' Resetting the width lets the grow-only check in Refresh size the form for
                    ' the new font.
                    Me.Width = 0

                    refMonitor.ApplyOptions()
                End If

                FD.Dispose()

            Case 4 : refMonitor.Opt.OSD_Hide = Not refMonitor.Opt.OSD_Hide : CheckBounds() : Me.Invalidate()
            Case 7 : refMonitor.ShowOptions(False)
            Case 9 : refMonitor.Opt.OSD_Enabled = False : refMonitor.ApplyOptions() : Helper.FreeMemory()
            Case 10 : refMonitor.Close()

        End Select

        ' Drops the menu references so the next right click builds fresh menus.
        If Not CM_FastOptions Is Nothing Then CM_FastOptions = Nothing
        If Not CM_FastColorOptions Is Nothing Then CM_FastColorOptions = Nothing

    End Sub

    Private Sub CM_FastColorOptions_SelectedItem(ByVal sender As Object, ByVal e As mmvContextMenu.MenuItem)

        Dim tempCD As New ColorDialog

        tempCD.FullOpen = True

        ' The dialog opens with the current colour; Cancel returns before any option changes.
        Select Case e.Index
            Case 0 : tempCD.Color = refMonitor.Opt.Colors(68)
            Case 1 : tempCD.Color = refMonitor.Opt.Colors(69)
            Case 2 : tempCD.Color = refMonitor.Opt.Colors(70)
        End Select

        If tempCD.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then tempCD.Dispose() : Exit Sub

        Select Case e.Index
            Case 0 : refMonitor.Opt.Colors(68) = tempCD.Color
            Case 1 : refMonitor.Opt.Colors(69) = tempCD.Color
            Case 2 : refMonitor.Opt.Colors(70) = tempCD.Color
        End Select
        tempCD.Dispose()

        refMonitor.ApplyOptions()

        If Not CM_FastOptions Is Nothing Then CM_FastOptions = Nothing
        If Not CM_FastColorOptions Is Nothing Then CM_FastColorOptions = Nothing

    End Sub

    ' Сообщение родительскому классу о системных действиях
    Friend Sub CloseEmulate(ByVal State As Boolean)

        ' Stores the flag and forces a repaint, which is blank while the flag is True.
        _CloseEmulate = State
        Me.Invalidate()

    End Sub

End Class
