' Draws one selectable text row on a host control's surface and lets the user pick, through a
' right-click menu, which counter the row shows. The constructor hooks the host's Paint, MouseMove
' and MouseUp events, so the label has no window of its own. It paints into the rectangle built
' from _Left, _Top, _Width and _Height and invalidates only that area. MouseMove tracks whether
' the pointer is over the row, MouseUp builds the counter menu with a colour submenu, and the
' menu's selection handler asks the Monitor to refresh the value, its counter queue and the font
' size. The border pen, the menus and the monitor reference are Shared, so all instances use
' whatever the latest constructor or menu set.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D

''' –––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––––
Class SpecLabel
    ''' <summary>
    ''' Paired with the shared border pen: setting FocusableBorderColor recreates _BorderPen, which
    ''' changes the border of every label.
    ''' </summary>
    Private Shared _FocusableBorderColor As Color
    Private Shared _BorderPen As Pen
    ''' <summary>
    ''' Only one counter menu and one colour submenu exist at a time across all labels; MouseUp
    ''' closes a showing CM2 before building a new one.
    ''' </summary>
    Private Shared CM2 As mmvLibrary.mmvContextMenu.ContextMenu
    Private Shared CM_Color As mmvLibrary.mmvContextMenu.ContextMenu
    ''' <summary>
    ''' Shared, so every instance reads options and resources through the monitor given to the most
    ''' recent constructor.
    ''' </summary>
    Private Shared refMonitor As Monitor
    Private _BackColor As Color
    Private _ForeColor As Color
    Private _SelectedCounterIndex As Integer
    Private _Visible As Boolean
    ''' <summary>
    ''' Copy of IsSelected taken when the menu opens; CM2_SelectedItem acts only while it is True
    ''' and then clears it, so a selection is handled once.
    ''' </summary>
    Private SaveIsSelected As Boolean

    Private tempRectF As RectangleF
    Private SBText As SolidBrush
    Private SBBackColor As SolidBrush
    Private _DisableBlockedMouseEvents As Boolean
    Private refControl As Control

    ''' <summary>
    ''' Position and size in host-control pixels, set from outside and used alike by painting, hit
    ''' testing and invalidation.
    ''' </summary>
    Friend _Width As Integer
    Friend _Height As Integer
    Friend _Left As Integer
    Friend _Top As Integer
    Friend IsSelected As Boolean
    Friend _Font As Font
    Friend Text As String

#Region " Methods "
    ''' ------------------------------------------------------------------------------------------
    Friend Sub New(ByVal Control As Control, ByVal Monitor As Monitor, ByVal DisableBlockedMouseEvents As Boolean)
        refControl = Control            ' на чьей поверхности отрисовываем
        refMonitor = Monitor            ' на какой поверхности отрисовываем
        _DisableBlockedMouseEvents = DisableBlockedMouseEvents
        AddHandler refControl.MouseUp, AddressOf Control_MouseUp
        AddHandler refControl.Paint, AddressOf Control_Paint
        AddHandler refControl.MouseMove, AddressOf Control_MouseMove

        ' Each new label replaces the shared pen with a black dashed one, so a border colour set
        ' earlier through FocusableBorderColor goes back to black.
        If Not _BorderPen Is Nothing Then _BorderPen.Dispose()
        _BorderPen = New Pen(Color.Black)
        _BorderPen.DashStyle = Drawing2D.DashStyle.Dash

        _ForeColor = Color.Black
        SBText = New SolidBrush(Color.Black)
        _Font = New Font("Microsoft Sans Serif", 8)

        _Visible = True
        ' The alpha comes from the monitor options, so the label background can be translucent
        ' over the host surface.
        _BackColor = Color.FromArgb(refMonitor.Opt.AlphaBackColorInLabel, SystemColors.Control)
        SBBackColor = New SolidBrush(_BackColor)

        _FocusableBorderColor = Color.Black
    End Sub
    ''' ------------------------------------------------------------------------------------------
    Private Sub Control_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the label under the pointer, as last set by MouseMove, reacts to a button release.
        If IsSelected = False Then Exit Sub
        ' When the label is hidden, hot changes are off, or mouse events are blocked for this
        ' label, the menu is suppressed only if the host is of type Monitor; on any other host the
        ' menu still opens.
        If _Visible = False OrElse refMonitor.Opt.AllowHotChangeCounters = False OrElse _
           (refMonitor.Opt.ForbidMouseEvents AndAlso _DisableBlockedMouseEvents = False) Then
            ' типа если Монитор вообще никаких счетчиков не отображает
            If refControl.GetType.Name = "Monitor" Then Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' ––––––––––––––––– CM2 ––––––––––––––––––––
            If Not CM2 Is Nothing AndAlso CM2.IsShow = True Then CM2.Close()
            ' A fresh menu is built on each right-click and titled with the monitor's caption.
            CM2 = New mmvLibrary.mmvContextMenu.ContextMenu

            With CM2
                .Title.Enabled = True
                .Title.Font = New Font("Arial", 10, FontStyle.Bold)
                .Title.Text = refMonitor.Text
                .Title.BackColor = Color.Blue
                .Title.TextColor = Color.White
                .Title.TextAlignment = ContentAlignment.TopLeft
                .MenuItems.DefaultHeight = 16
                .Flag.DefaultSelectedColor = Color.DeepSkyBlue
            End With
            AddHandler CM2.SelectedItem, AddressOf CM2_SelectedItem

            ' Items 0 to 29 are counters named by resource keys "1" to "30", so an item's index
            ' equals its counter index.
            For i As Integer = 1 To 30
                CM2.MenuItems.Items.Add(Monitor.Res.GetString(CStr(i), "NAMES_COUNTERS"))
            Next

            ' ---
            With CM2.MenuItems.Items
                ' The menu ends with a separator at index 30, the options entry at 31, a separator
                ' at 32 and a last entry at 33.
                .Add("-")   ' и отделяем линейкой

                .Add(Monitor.Res.GetString("60", "OPTIONS"))
                .Add("-")
                .Add(Monitor.Res.GetString("22"))
            End With
            ' === ПОДМНЮ ДЛЯ ИЗМЕНЕНИЯ ФОНА И ЦВЕТА ШРИФТА ЛЕЙБЛА ===
            CM_Color = New mmvLibrary.mmvContextMenu.ContextMenu
            With CM_Color
                .MenuItems.TextOffsetX = 30
                .MenuItems.DefaultHeight = 16
                .MenuItems.OwnerDraw = True
            End With
            AddHandler CM_Color.OwnerDraw, AddressOf CM_Color_OwnerDraw
            CM_Color.MenuItems.Items.Add(Monitor.Res.GetString("C18", "COLORS") & "...", New EventHandler(AddressOf SetBackColorInLabel))
            CM_Color.MenuItems.Items.Add(Monitor.Res.GetString("C19") & "...", New EventHandler(AddressOf SetForeColorInLabel))
            ' Item 31 is the options entry added above, so the colour submenu opens from it;
            ' adding or removing counter items shifts this index.
            CM2.MenuItems.Items(31).ParentMenu = CM_Color
            ' ==========================================================

            ' индекс в CM2 совпадает с индексом счетчика, по этому Counter(i)
            For i As Integer = 0 To CM2.MenuItems.Items.Count - 1
                Dim MI As mmvLibrary.mmvContextMenu.MenuItem = CM2.MenuItems.Items(i)
                If refMonitor.Opt.SetColorsInCM2 = True Then
                    ' With colour hints on, counter items are tinted in groups with alpha 40 from
                    ' Opt.Colors 33 to 39. For example, item 10 falls in 8 To 13 and takes
                    ' Colors(35). Indices 30 to 33 are the separators and trailing entries and get
                    ' the default colour.
                    Select Case MI.Index
                        Case 0
                            MI.BackColor = Color.FromArgb(40, refMonitor.Opt.Colors(33))
                        Case 1 To 7
                            MI.BackColor = Color.FromArgb(40, refMonitor.Opt.Colors(34))
                        Case 8 To 13
                            MI.BackColor = Color.FromArgb(40, refMonitor.Opt.Colors(35))
                        Case 14 To 16
                            MI.BackColor = Color.FromArgb(40, refMonitor.Opt.Colors(36))
                        Case 17 To 22
                            MI.BackColor = Color.FromArgb(40, refMonitor.Opt.Colors(37))
                        Case 23 To 27
                            MI.BackColor = Color.FromArgb(40, refMonitor.Opt.Colors(38))
                        Case 28 To 29
                            MI.BackColor = Color.FromArgb(40, refMonitor.Opt.Colors(39))
                        Case Else
                            MI.BackColor = CM2.MenuItems.DefaultBackColor
                    End Select
                    If MI.Index = _SelectedCounterIndex Then MI.Font = New Font("Arial", 8, Drawing.FontStyle.Underline)
                ElseIf MI.Index = _SelectedCounterIndex Then
                    MI.BackColor = Color.FromArgb(200, 255, 200)
                    MI.Font = New Font("Arial", 8, Drawing.FontStyle.Underline)
                Else
                    MI.BackColor = Color.Transparent
                End If
                ' The counter already shown is disabled, so it cannot be chosen again.
                MI.Enabled = (MI.Index <> _SelectedCounterIndex)
            Next
            ' The selection is saved for CM2_SelectedItem, because MouseMove may clear IsSelected
            ' while the menu is open.
            SaveIsSelected = IsSelected
            CM2.Show(refControl, Control.MousePosition)
        End If
    End Sub
    ''' ------------------------------------------------------------------------------------------
    Private Sub Control_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If _Visible = False Then Exit Sub
        ' With mouse events blocked, IsSelected is left as it was, so the last highlight state
        ' stays.
        If refMonitor.Opt.ForbidMouseEvents = True AndAlso _DisableBlockedMouseEvents = False Then Exit Sub
        ' Hit test against this label's rectangle; the area is repainted on every move so the
        ' dashed border follows the pointer.
        IsSelected = Me.GetClientRectangle.Contains(e.X, e.Y)
        Me.Invalidate()
        ' The counter name key is the index plus one, matching the menu numbering: counter 0 uses
        ' key "1".
        If IsSelected = True AndAlso refMonitor.Opt.ShowToolTip = True Then refMonitor.ToolTip.ShowToolTip(Monitor.Res.GetString(CStr(_SelectedCounterIndex + 1), "NAMES_COUNTERS"))
    End Sub
    ''' ------------------------------------------------------------------------------------------
    Private Sub Control_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If _Visible = False Then Exit Sub
        ' The background sits one pixel lower than the label rectangle and is one pixel narrower
        ' and one pixel shorter.
        tempRectF = New RectangleF(_Left, _Top + 1, _Width - 1, _Height - 1)
        If refMonitor.Opt.AllowDrawBackColorInLabel = True Then
            e.Graphics.FillRectangle(SBBackColor, tempRectF)
        End If
        ' The dashed border shows only while the pointer is over the label, the host cursor is the
        ' default one, and mouse events are allowed for this label.
        If IsSelected = True AndAlso refControl.Cursor Is Cursors.Default Then
            If refMonitor.Opt.ForbidMouseEvents = False OrElse _DisableBlockedMouseEvents = True Then
                ' Width minus 2 and height minus 1 keep the right and bottom edges inside the
                ' invalidated rectangle, since DrawRectangle draws one pixel past the given size.
                e.Graphics.DrawRectangle(_BorderPen, _Left, _Top, _Width - 2, _Height - 1)
            End If
        End If
        ' The text area is 4 pixels narrower than the label and is laid out with the monitor's
        ' StringFormat.
        tempRectF = New RectangleF(_Left, _Top + 1, _Width - 4, _Height - 1)
        e.Graphics.DrawString(Text, _Font, SBText, tempRectF, refMonitor.LabelSF)
    End Sub
    ''' ------------------------------------------------------------------------------------------
    Friend Shared Property FocusableBorderColor() As Color
        Get
            Return _FocusableBorderColor
        End Get
        Set(ByVal Value As Color)
            _FocusableBorderColor = Value
            ' Disposing and recreating the shared pen changes the border of every label at once.
            If Not _BorderPen Is Nothing Then _BorderPen.Dispose()
            _BorderPen = New Pen(Value)
            _BorderPen.DashStyle = Drawing2D.DashStyle.Dash
        End Set
    End Property
    ''' ------------------------------------------------------------------------------------------
    Friend Sub Invalidate()
        ' Only this label's rectangle is repainted, so neighbouring labels on the same host are
        ' not redrawn.
        refControl.Invalidate(Me.GetClientRectangle)
    End Sub
    ''' ------------------------------------------------------------------------------------------
    Friend Function GetClientRectangle() As System.Drawing.Rectangle
        Return New Rectangle(_Left, _Top, _Width, _Height)
    End Function
#End Region

#Region " Properties "
    ''' ------------------------------------------------------------------------------------------
    Friend Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal Value As Boolean)
            _Visible = Value
            Me.Invalidate()
        End Set
    End Property
    ''' ------------------------------------------------------------------------------------------
    Friend Property ForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Color)
            ' The text brush is replaced rather than recoloured: the old one is disposed before
            ' the new one is made.
            _ForeColor = Value
            SBText.Dispose()
            SBText = New SolidBrush(Value)
            Me.Invalidate()
        End Set
    End Property
    ''' ------------------------------------------------------------------------------------------
    Friend Property SelectedCounterIndex() As Integer
        Get
            Return _SelectedCounterIndex
        End Get
        Set(ByVal Value As Integer)
            ' Setting the index only stores the counter and repaints; Text is not refreshed here,
            ' unlike in CM2_SelectedItem.
            _SelectedCounterIndex = Value
            Me.Invalidate()
        End Set
    End Property
    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Выбор счетчика, параметры которого отображаются в данной строке лейбла
    ''' </summary>
    Private Sub CM2_SelectedItem(ByVal sender As Object, ByVal e As mmvLibrary.mmvContextMenu.MenuItem)
        ' универсальный метод, проверка для того, чтоб не срабатывал 2 раза в разных формах
        If SaveIsSelected = False Then Exit Sub
        SaveIsSelected = False

        ' Only the 30 counter items change the counter; choosing a separator or a trailing entry
        ' just drops the menus.
        If e.Index < 30 Then
            _SelectedCounterIndex = e.Index                                 ' устанавливаем счетчкик для данной строки лейбла
            Me.Text = refMonitor.GetValueString(_SelectedCounterIndex, Nothing, Nothing)      ' получаем начальное значение параметра счетчика
            ' The value is read for the new counter first, then the monitor updates its counter
            ' queue and recomputes the font height.
            refMonitor.SearchCounterIndexInOSD_CountersQueue()                       ' обновляем список счетчиков
            refMonitor.CalculateHeightFont()                                ' пересчитываем величину шрифта
        End If

        ' Dropping the shared menu references lets the next right-click build them again.
        CM2 = Nothing
        CM_Color = Nothing
    End Sub
    ''' ------------------------------------------------------------------------------------------
    Friend Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As Color)
            ' The stored colour keeps the value as given, while the brush applies the options
            ' alpha, so the getter returns the colour without that adjustment.
            _BackColor = Value
            SBBackColor.Dispose()
            SBBackColor = New SolidBrush(Color.FromArgb(refMonitor.Opt.AlphaBackColorInLabel, Value))
            Me.Invalidate()
        End Set
    End Property
    Friend Property Font() As Font
        Get
            Return _Font
        End Get
        Set(ByVal Value As Font)
            _Font = Value
            Me.Invalidate()
        End Set
    End Property
    ''' ------------------------------------------------------------------------------------------
    Private Sub SetBackColorInLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Edits the background of the label at SelectedLabelIndex. It reads that label from the
        ' options form when the form is open, otherwise from the monitor's own labels.
        Dim CD As New ColorDialog
        With CD
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            If refMonitor.OptForm Is Nothing Then
                .Color = refMonitor.Label(refMonitor.SelectedLabelIndex).BackColor
            Else
                .Color = refMonitor.OptForm.Label(refMonitor.SelectedLabelIndex).BackColor
            End If
        End With
        ' Cancel leaves every colour untouched.
        If CD.ShowDialog = Windows.Forms.DialogResult.Cancel Then CD.Dispose() : Exit Sub
        If refMonitor.OptForm Is Nothing Then
            ' Back colours are stored at Opt.Colors 18 plus the label index, so label 2 writes
            ' Colors(20). With the options form open, the change goes to that form instead and its
            ' Button5 is enabled.
            refMonitor.Opt.Colors(18 + refMonitor.SelectedLabelIndex) = CD.Color
            refMonitor.Label(refMonitor.SelectedLabelIndex).BackColor = CD.Color
        Else
            refMonitor.OptForm.Button5.Enabled = True
            refMonitor.OptForm.SetBackColorInLabel(CD.Color)
        End If
        CD.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as SetBackColorInLabel, applied to the text colour.
    ''' </summary>
    Private Sub SetForeColorInLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CD As New ColorDialog
        With CD
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            If refMonitor.OptForm Is Nothing Then
                .Color = refMonitor.Label(refMonitor.SelectedLabelIndex).ForeColor
            Else
                .Color = refMonitor.OptForm.Label(refMonitor.SelectedLabelIndex).ForeColor
            End If
        End With
        If CD.ShowDialog = Windows.Forms.DialogResult.Cancel Then CD.Dispose() : Exit Sub
        If refMonitor.OptForm Is Nothing Then
            ' Fore colours are stored at Opt.Colors 22 plus the label index, so label 2 writes
            ' Colors(24).
            refMonitor.Opt.Colors(22 + refMonitor.SelectedLabelIndex) = CD.Color
            refMonitor.Label(refMonitor.SelectedLabelIndex).ForeColor = CD.Color
        Else
            refMonitor.OptForm.Button5.Enabled = True
            refMonitor.OptForm.SetForeColorInLabel(CD.Color)
        End If
        CD.Dispose()
    End Sub
    Private Sub CM_Color_OwnerDraw(ByVal sender As Object, ByVal e As mmvLibrary.mmvContextMenu.OwnerDraw)
        ' Draws a colour swatch in the space left by TextOffsetX 30: item 0 shows the current
        ' background and any other item the current text colour.
        If e.OwnerDrawType = mmvLibrary.mmvContextMenu.OwnerDraw.OwnerDrawTypeEnum.MenuItem Then
            Dim SB As SolidBrush
            If e.Index = 0 Then
                If refMonitor.OptForm Is Nothing Then
                    SB = New SolidBrush(refMonitor.Label(refMonitor.SelectedLabelIndex).BackColor)
                Else
                    SB = New SolidBrush(refMonitor.OptForm.Label(refMonitor.SelectedLabelIndex).BackColor)
                End If
            Else
                If refMonitor.OptForm Is Nothing Then
                    SB = New SolidBrush(refMonitor.Label(refMonitor.SelectedLabelIndex).ForeColor)
                Else
                    SB = New SolidBrush(refMonitor.OptForm.Label(refMonitor.SelectedLabelIndex).ForeColor)
                End If
            End If
            Dim P As New Pen(Color.Black)
            ' The black frame spans x 5 to 31 and y top+3 to top+14; the fill covers x 6 to 30 and
            ' y top+4 to top+13, just inside it.
            e.Graphics.DrawRectangle(P, 5, e.Rectangle.Top + 3, 26, 11)
            e.Graphics.FillRectangle(SB, 6, e.Rectangle.Top + 4, 25, 10)
            P.Dispose()
            SB.Dispose()
        End If
    End Sub

#End Region

End Class
