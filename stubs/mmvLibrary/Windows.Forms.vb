' Stand-in for mmvLibrary's Windows.Forms classes (Form, ToolTip, ComboBoxEx, GroupBoxCheckable): written
' from the calls in the monitor; not the maker's code.
Option Strict On

Imports System.Drawing
Imports System.Windows.Forms

Namespace mmvLibrary.Windows.Forms

    ''' <summary>
    ''' Borderless form the user moves by dragging its body and resizes by dragging an edge band
    ''' ResizeBorderWindth pixels wide. The mouse events still reach the subclass.
    ''' </summary>
    Public Class Form
        Inherits System.Windows.Forms.Form

        Public Property ResizeBorderWindth As Integer = 4
        Public Property MinimumWindowWidth As Integer = 20
        Public Property MinimumWindowHeight As Integer = 10
        Public Property AllowResizeWindow As Boolean = True
        Public Property AllowMoveWindow As Boolean = True

        ' Edges grabbed at mouse down (1 left, 2 right, 4 top, 8 bottom); 0 with Dragging means a move.
        Private DragEdges As Integer
        Private Dragging As Boolean
        Private DragStart As Point
        Private DragBounds As Rectangle

        Public Sub New()
            MyBase.New()
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        End Sub

        Private Function EdgesAt(ByVal X As Integer, ByVal Y As Integer) As Integer
            If Not AllowResizeWindow Then Return 0
            Dim B As Integer = ResizeBorderWindth, E As Integer
            If X < B Then E = 1 Else If X >= Width - B Then E = 2
            If Y < B Then E = E Or 4 Else If Y >= Height - B Then E = E Or 8
            Return E
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            ' A click gives the form the keyboard focus, as activation on click does where a window manager runs.
            If Not ContainsFocus Then Focus()
            If e.Button = MouseButtons.Left Then
                DragEdges = EdgesAt(e.X, e.Y)
                Dragging = DragEdges <> 0 OrElse AllowMoveWindow
                DragStart = Control.MousePosition
                DragBounds = Bounds
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Left Then Dragging = False ' the release was missed
            If Dragging Then
                Dim P As Point = Control.MousePosition
                Dim DX As Integer = P.X - DragStart.X, DY As Integer = P.Y - DragStart.Y
                If DragEdges = 0 Then
                    Location = New Point(DragBounds.X + DX, DragBounds.Y + DY)
                Else
                    Dim R As Rectangle = DragBounds
                    If (DragEdges And 2) <> 0 Then R.Width = Math.Max(MinimumWindowWidth, DragBounds.Width + DX)
                    If (DragEdges And 1) <> 0 Then
                        R.Width = Math.Max(MinimumWindowWidth, DragBounds.Width - DX)
                        R.X = DragBounds.Right - R.Width
                    End If
                    If (DragEdges And 8) <> 0 Then R.Height = Math.Max(MinimumWindowHeight, DragBounds.Height + DY)
                    If (DragEdges And 4) <> 0 Then
                        R.Height = Math.Max(MinimumWindowHeight, DragBounds.Height - DY)
                        R.Y = DragBounds.Bottom - R.Height
                    End If
                    Bounds = R
                End If
            Else
                ' The subclass tests Cursor Is Cursors.Default, so off the edges the default cursor is set back.
                Dim C As Cursor
                Select Case EdgesAt(e.X, e.Y)
                    Case 1, 2 : C = Cursors.SizeWE
                    Case 4, 8 : C = Cursors.SizeNS
                    Case 5, 10 : C = Cursors.SizeNWSE
                    Case 6, 9 : C = Cursors.SizeNESW
                    Case Else : C = Cursors.Default
                End Select
                If Not Cursor Is C Then Cursor = C
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then Dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            If Not Dragging AndAlso Not Cursor Is Cursors.Default Then Cursor = Cursors.Default
            MyBase.OnMouseLeave(e)
        End Sub

        ' Mono runs a key's ProcessDialogKey outside its message loop's exception handler, where an exception
        ' ends the process: it is handed to Application.ThreadException, as Windows' message loop does.
        Public Overrides Function PreProcessMessage(ByRef msg As Message) As Boolean
            Try
                Return MyBase.PreProcessMessage(msg)
            Catch ex As Exception
                Application.OnThreadException(ex)
                Return True
            End Try
        End Function

    End Class

    ''' <summary>
    ''' A borderless, topmost window that does not take focus, sized from its Text (or FixedSize).
    ''' ShowToolTip shows it near the cursor after a delay; ShowWindow shows it at a screen point.
    ''' </summary>
    Public Class ToolTip
        Implements IDisposable

        ' The window itself: no taskbar button, no activation on show or click.
        Private Class TipWindow
            Inherits System.Windows.Forms.Form

            Public Sub New()
                FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                ShowInTaskbar = False
                TopMost = True
                StartPosition = FormStartPosition.Manual
                SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            End Sub

            Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
                Get
                    Return True
                End Get
            End Property

            Protected Overrides ReadOnly Property CreateParams As CreateParams
                Get
                    Dim CP As CreateParams = MyBase.CreateParams
                    CP.ExStyle = CP.ExStyle Or &H80 Or &H8000000 'WS_EX_TOOLWINDOW, WS_EX_NOACTIVATE
                    Return CP
                End Get
            End Property

            Protected Overrides Sub WndProc(ByRef m As Message)
                If m.Msg = &H21 Then m.Result = New IntPtr(3) : Return 'WM_MOUSEACTIVATE -> MA_NOACTIVATE
                MyBase.WndProc(m)
            End Sub
        End Class

        Public Event Paint As PaintEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event MouseLeave As EventHandler

        Public Property Text As String
        Public Property AddSize As Size
        Public Property FixedSize As Size
        Public Property ClippingWidth As Integer
        ''' <summary>Text origin inside the window is AddSize / 2 + OffsetText (OffsetText is not counted in the size).</summary>
        Public Property OffsetText As Point
        Public Property DrawBorder As Boolean = True
        Public Property BorderColor As Color = SystemColors.InfoText
        Public Property ForeColor As Color = SystemColors.InfoText
        Public Property Font As Font = Control.DefaultFont
        Public Property CheckScreenBounds As Boolean = True
        ''' <summary>Area the window is kept in; empty means the working area of the screen it is on.</summary>
        Public Property ScreenBounds As Rectangle
        ''' <summary>Delay of ShowToolTip in ticks of 100 ms.</summary>
        Public Property DelayShowToolTip As Integer = 5

        Private WithEvents Wnd As TipWindow
        Private WithEvents DelayTimer As Timer
        Private Owner As Control
        Private _IsShow As Boolean
        Private DelayCount As Integer
        Private CalledSinceTick As Boolean
        Private LastCallPos As Point

        Public Sub New(ByVal owner As Control)
            Me.Owner = owner
            Wnd = New TipWindow
            Wnd.BackColor = SystemColors.Info
            DelayTimer = New Timer
            DelayTimer.Interval = 100
            ' The window is a top-level form of its own, so it goes with its owner.
            AddHandler owner.Disposed, AddressOf Owner_Disposed
        End Sub

        Public ReadOnly Property IsShow As Boolean
            Get
                Return _IsShow
            End Get
        End Property

        Public Property BackColor As Color
            Get
                Return Wnd.BackColor
            End Get
            Set(ByVal value As Color)
                Wnd.BackColor = value
            End Set
        End Property

        Public Property Cursor As Cursor
            Get
                Return Wnd.Cursor
            End Get
            Set(ByVal value As Cursor)
                Wnd.Cursor = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return Wnd.Width
            End Get
            Set(ByVal value As Integer)
                Wnd.Width = value
            End Set
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Wnd.Height
            End Get
        End Property

        Public Property Position As Point
            Get
                Return Wnd.Location
            End Get
            Set(ByVal value As Point)
                Wnd.Location = Fit(value)
            End Set
        End Property

        Public Function GetControl() As Control
            Return Wnd
        End Function

        ''' <summary>Size of the window: FixedSize, or Text measured with Font (wrapped at ClippingWidth) plus AddSize.</summary>
        Public Sub Resize()
            If Not FixedSize.IsEmpty Then
                Wnd.Size = FixedSize
            Else
                Dim S As SizeF = MeasureText()
                Wnd.Size = New Size(CInt(Math.Ceiling(S.Width)) + AddSize.Width, CInt(Math.Ceiling(S.Height)) + AddSize.Height)
            End If
        End Sub

        Private Function MeasureText() As SizeF
            If String.IsNullOrEmpty(Text) Then Return SizeF.Empty
            Using B As New Bitmap(1, 1), G As Graphics = Graphics.FromImage(B)
                If ClippingWidth > 0 Then Return G.MeasureString(Text, Font, ClippingWidth)
                Return G.MeasureString(Text, Font)
            End Using
        End Function

        ' Keeps a window at P inside the bounds (when CheckScreenBounds).
        Private Function Fit(ByVal P As Point) As Point
            If Not CheckScreenBounds Then Return P
            Dim R As Rectangle = ScreenBounds
            If R.IsEmpty Then R = Screen.FromPoint(P).WorkingArea
            P.X = Math.Max(R.Left, Math.Min(P.X, R.Right - Wnd.Width))
            P.Y = Math.Max(R.Top, Math.Min(P.Y, R.Bottom - Wnd.Height))
            Return P
        End Function

        Public Sub ShowWindow(ByVal X As Integer, ByVal Y As Integer)
            ShowWindow(New Point(X, Y))
        End Sub

        Public Sub ShowWindow(ByVal Position As Point)
            Resize()
            Wnd.Location = Fit(Position)
            _IsShow = True
            If Wnd.Visible Then Wnd.Invalidate() Else Wnd.Show()
        End Sub

        ''' <summary>
        ''' Shows Text near the cursor after DelayShowToolTip ticks. Called on every mouse move: the same
        ''' text again only marks the call. The tip hides once the cursor has moved away and the calls stopped.
        ''' </summary>
        Public Sub ShowToolTip(ByVal Text As String)
            CalledSinceTick = True
            LastCallPos = Control.MousePosition
            If Text = Me.Text AndAlso (_IsShow OrElse DelayTimer.Enabled) Then Exit Sub
            Me.Text = Text
            If _IsShow Then
                ShowNearCursor()
            Else
                DelayCount = 0
                DelayTimer.Start()
            End If
        End Sub

        Private Sub ShowNearCursor()
            Dim C As Point = Control.MousePosition
            ShowWindow(New Point(C.X, C.Y + 20))
            ' Never under the cursor, or the control it explains would lose the mouse.
            If Wnd.Bounds.Contains(C) Then Wnd.Top = C.Y - Wnd.Height - 4
            Wnd.Refresh()
        End Sub

        Private Sub DelayTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DelayTimer.Tick
            If Not _IsShow Then
                DelayCount += 1
                If DelayCount >= DelayShowToolTip Then ShowNearCursor()
            ElseIf Not CalledSinceTick Then
                Dim C As Point = Control.MousePosition
                If Math.Abs(C.X - LastCallPos.X) > 2 OrElse Math.Abs(C.Y - LastCallPos.Y) > 2 Then Close()
            End If
            CalledSinceTick = False
        End Sub

        ''' <summary>Hides the window; the object stays usable.</summary>
        Public Sub Close()
            DelayTimer.Stop()
            _IsShow = False
            Wnd.Hide()
        End Sub

        Public Sub Invalidate()
            Wnd.Invalidate()
        End Sub

        Public Sub Refresh()
            Wnd.Refresh()
        End Sub

        ' The background is already filled with BackColor; the caller's Paint comes before the text.
        Private Sub Wnd_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Wnd.Paint
            RaiseEvent Paint(Me, e)
            If Not String.IsNullOrEmpty(Text) Then
                Dim S As SizeF = MeasureText()
                Using Br As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(Text, Font, Br, New RectangleF(AddSize.Width \ 2 + OffsetText.X, AddSize.Height \ 2 + OffsetText.Y, S.Width + 1, S.Height + 1))
                End Using
            End If
            If DrawBorder Then
                Using Pn As New Pen(BorderColor)
                    e.Graphics.DrawRectangle(Pn, 0, 0, Wnd.Width - 1, Wnd.Height - 1)
                End Using
            End If
        End Sub

        Private Sub Wnd_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Wnd.MouseUp
            RaiseEvent MouseUp(Me, e)
        End Sub

        Private Sub Wnd_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Wnd.MouseMove
            RaiseEvent MouseMove(Me, e)
        End Sub

        Private Sub Wnd_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Wnd.MouseLeave
            RaiseEvent MouseLeave(Me, e)
        End Sub

        Private Sub Owner_Disposed(ByVal sender As Object, ByVal e As EventArgs)
            Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Wnd Is Nothing OrElse Wnd.IsDisposed Then Exit Sub
            RemoveHandler Owner.Disposed, AddressOf Owner_Disposed
            _IsShow = False
            DelayTimer.Dispose()
            Wnd.Dispose()
        End Sub

    End Class

    ''' <summary>
    ''' Owner-drawn combo box whose items carry an icon (drawn in PlaceRectangle) loaded from a file.
    ''' </summary>
    Public Class ComboBoxEx
        Inherits System.Windows.Forms.ComboBox

        Public Class ItemsCollection
            Private ReadOnly Box As ComboBoxEx
            Friend ReadOnly Images As New List(Of Image)

            Friend Sub New(ByVal Box As ComboBoxEx)
                Me.Box = Box
            End Sub

            ''' <summary>Adds Text with the icon of the file IconPath; a file that cannot be read gives no icon.</summary>
            Public Function Add(ByVal Text As String, ByVal IconPath As String) As Integer
                Dim Img As Image = Nothing
                Try
                    Using FS As New IO.FileStream(IconPath.Replace("\"c, IO.Path.DirectorySeparatorChar), IO.FileMode.Open, IO.FileAccess.Read)
                        Img = New Icon(FS).ToBitmap()
                    End Using
                Catch ex As Exception
                End Try
                Images.Add(Img)
                Return Box.BaseItems.Add(Text)
            End Function

            Public Sub Clear()
                Box.BaseItems.Clear()
                For Each Img As Image In Images
                    If Not Img Is Nothing Then Img.Dispose()
                Next
                Images.Clear()
            End Sub
        End Class

        Private ReadOnly _Items As ItemsCollection

        Public Property PlaceRectangle As Rectangle = New Rectangle(2, 1, 16, 16)
        Public Property CursorColor As Color = SystemColors.Highlight

        Public Sub New()
            MyBase.New()
            _Items = New ItemsCollection(Me)
            DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        End Sub

        Public Shadows ReadOnly Property Items As ItemsCollection
            Get
                Return _Items
            End Get
        End Property

        Private ReadOnly Property BaseItems As ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            Dim Selected As Boolean = (e.State And DrawItemState.Selected) <> 0
            Using Br As New SolidBrush(If(Selected, CursorColor, BackColor))
                e.Graphics.FillRectangle(Br, e.Bounds)
            End Using
            If e.Index >= 0 AndAlso e.Index < MyBase.Items.Count Then
                Dim P As Rectangle = PlaceRectangle
                P.Offset(e.Bounds.Location)
                If e.Index < _Items.Images.Count AndAlso Not _Items.Images(e.Index) Is Nothing Then
                    e.Graphics.DrawImage(_Items.Images(e.Index), P)
                End If
                Dim T As New Rectangle(P.Right + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Right - P.Right - 4), e.Bounds.Height)
                TextRenderer.DrawText(e.Graphics, GetItemText(MyBase.Items(e.Index)), Font, T, If(Selected, SystemColors.HighlightText, ForeColor), _
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End If
            MyBase.OnDrawItem(e)
        End Sub

    End Class

    ''' <summary>
    ''' Group box with a check box in its caption showing Text. Turning it off disables the controls in
    ''' the group; turning it on enables them.
    ''' </summary>
    Public Class GroupBoxCheckable
        Inherits System.Windows.Forms.GroupBox

        Private WithEvents Check As CheckBox

        ''' <summary>Raised after the child controls have followed the new state.</summary>
        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New()
            Check = New CheckBox
            Check.AutoSize = True
            Check.Checked = True
            ' Over the place where the group box draws its caption, so the caption is the check box's.
            Check.Location = New Point(6, 0)
            Controls.Add(Check)
        End Sub

        Public Property Checked As Boolean
            Get
                Return Check.Checked
            End Get
            Set(ByVal value As Boolean)
                Check.Checked = value
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If Not Check Is Nothing Then Check.Text = Text
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            If Not e.Control Is Check Then e.Control.Enabled = Check.Checked
            MyBase.OnControlAdded(e)
        End Sub

        Private Sub Check_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check.CheckedChanged
            For Each C As Control In Controls
                If Not C Is Check Then C.Enabled = Check.Checked
            Next
            RaiseEvent CheckedChanged(Me, e)
        End Sub

    End Class

End Namespace
