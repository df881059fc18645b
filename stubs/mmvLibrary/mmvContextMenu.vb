' Stand-in for mmvLibrary's owner-drawn context menu (namespace mmvLibrary.mmvContextMenu): written from the
' calls in the monitor; not the maker's code. A menu is a borderless, topmost window popped up at a screen point.
Namespace mmvLibrary.mmvContextMenu
    ' Holds the index of the item last clicked in any menu: -1 until the first click.
    Public Module ContextMenuGlobals
        Friend LastClickIndex As Integer = -1

        Public ReadOnly Property CM_LastClickSelectIndex() As Integer
            Get
                Return LastClickIndex
            End Get
        End Property
    End Module

    ' The left column of the menu, where check marks and item images are drawn.
    Public Class MenuImagesAndCheckBoxsPlace
        Public Enum DrawTypeEnum
            ' Images are drawn with the colour of their lower-left pixel made transparent.
            PopupImagesBitmapTransparent
            ' The column is a shaded strip of its own, split from the text by a line.
            LeftRightStruct
        End Enum

        Public Property Enabled As Boolean
        Public Property Width As Integer = 20
        ' True stretches each image to fill the column; False keeps its size where it fits.
        Public Property SprainImage As Boolean
        Public Property DrawType As DrawTypeEnum = DrawTypeEnum.PopupImagesBitmapTransparent
    End Class

    Public Class MenuItem
        Friend IsCheckItem As Boolean, ItemImage As Image, OnClick As EventHandler
        Friend Sub New(ByVal Index As Integer, ByVal Text As String)
            Me.Index = Index
            Me.Text = Text
        End Sub
        ' Position in its own menu, separators included.
        Public ReadOnly Property Index As Integer
        Public Property Checked As Boolean
        Public Property Text As String
        Public Property Enabled As Boolean = True
        Public Property BackColor As Color = Color.Transparent
        Public Property Font As Font
        ' The submenu this item opens.
        Public Property ParentMenu As ContextMenu
        Friend ReadOnly Property IsSeparator As Boolean
            Get
                Return Text = "-"
            End Get
        End Property
    End Class

    Public Class MenuItemsCollection
        Private ReadOnly ItemList As New List(Of MenuItem)
        Default Public ReadOnly Property Item(ByVal Index As Integer) As MenuItem
            Get
                Return ItemList(Index)
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return ItemList.Count
            End Get
        End Property
        Public Sub Clear()
            ItemList.Clear()
        End Sub
        ' A plain item; "-" makes a separator.
        Public Sub Add(ByVal Text As String)
            Append(Text)
        End Sub
        ' A check item: clicking it toggles Checked.
        Public Sub Add(ByVal Text As String, ByVal Checked As Boolean)
            With Append(Text)
                .IsCheckItem = True
                .Checked = Checked
            End With
        End Sub
        Public Sub Add(ByVal Text As String, ByVal Image As Image)
            Append(Text).ItemImage = Image
        End Sub
        ' An item whose click calls OnClick(item, EventArgs.Empty).
        Public Sub Add(ByVal Text As String, ByVal OnClick As EventHandler)
            Append(Text).OnClick = OnClick
        End Sub
        Private Function Append(ByVal Text As String) As MenuItem
            Dim MI As New MenuItem(ItemList.Count, Text)
            ItemList.Add(MI)
            Return MI
        End Function
    End Class

    ' Argument of ContextMenu.OwnerDraw: the caller paints into Graphics inside Rectangle.
    Public Class OwnerDraw
        Inherits EventArgs
        Public Enum OwnerDrawTypeEnum
            Title
            MenuItem
        End Enum
        Friend Sub New(ByVal DrawType As OwnerDrawTypeEnum, ByVal Index As Integer, ByVal G As Graphics, ByVal R As Rectangle)
            OwnerDrawType = DrawType
            Me.Index = Index
            Graphics = G
            Rectangle = R
        End Sub
        Public ReadOnly Property OwnerDrawType As OwnerDrawTypeEnum
        ' The item index; -1 for the title.
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Rectangle As Rectangle
    End Class

    Public Class ContextMenu
        Public Class MenuItemsProperties
            Public ReadOnly Property Items As New MenuItemsCollection
            Public Property DefaultHeight As Integer = 20
            ' Where the item text starts, counted from the right edge of the image column.
            Public Property TextOffsetX As Integer = 6
            ' True raises ContextMenu.OwnerDraw for each item.
            Public Property OwnerDraw As Boolean
            Public ReadOnly Property DefaultBackColor As Color = SystemColors.Menu
        End Class

        Public Class TitleProperties
            Public Property Enabled As Boolean
            Public Property Font As Font = Control.DefaultFont
            Public Property Text As String = ""
            Public Property BackColor As Color = SystemColors.ActiveCaption
            Public Property TextColor As Color = SystemColors.ActiveCaptionText
            Public Property TextAlignment As ContentAlignment = ContentAlignment.MiddleLeft
        End Class

        Public Class FlagProperties
            ' Highlight of the item under the mouse.
            Public Property DefaultSelectedColor As Color = SystemColors.Highlight
        End Class

        Public ReadOnly Property MenuItems As New MenuItemsProperties
        Public ReadOnly Property Title As New TitleProperties
        Public ReadOnly Property Flag As New FlagProperties
        Public ReadOnly Property MenuImagesAndCheckBoxs As New MenuImagesAndCheckBoxsPlace

        ' Raised by the menu owning the clicked item, after the menus have closed.
        Public Event SelectedItem(ByVal sender As Object, ByVal e As MenuItem)
        ' Raised just before the menu (or a submenu) appears.
        Public Event Popup As EventHandler
        Public Event OwnerDraw(ByVal sender As Object, ByVal e As Global.mmvLibrary.mmvContextMenu.OwnerDraw)

        Private Window As MenuWindow           ' Nothing while the menu is closed
        Private Opener As ContextMenu          ' the menu whose item opened this one
        Private OpenSub As ContextMenu         ' the submenu opened from this one
        Private Hover As Integer = -1
        Private ReadOnly Rects As New List(Of Rectangle)
        Private ColumnWidth, TextX, TitleHeight As Integer

        Public ReadOnly Property IsShow() As Boolean
            Get
                Return Window IsNot Nothing AndAlso Window.Visible
            End Get
        End Property

        ' Pops the menu up at the screen point pt. The window is top-level and has no owner, so it
        ' also shows while the owner is hidden (tray icon); owner only names who asked for it.
        Public Sub Show(ByVal owner As Control, ByVal pt As Point)
            Close()
            Open(pt, pt.X)
        End Sub

        ' Hides the menu and any submenu opened from it.
        Public Sub Close()
            If OpenSub IsNot Nothing Then OpenSub.Close()
            If Opener IsNot Nothing AndAlso Opener.OpenSub Is Me Then Opener.OpenSub = Nothing
            Opener = Nothing
            Hover = -1
            If Window IsNot Nothing Then
                Dim W As MenuWindow = Window
                Window = Nothing
                Application.RemoveMessageFilter(W)
                W.Dispose()
            End If
        End Sub

        ' Shows the window at pt; when it does not fit to the right, it ends at AltX instead.
        Private Sub Open(ByVal pt As Point, ByVal AltX As Integer)
            RaiseEvent Popup(Me, EventArgs.Empty)
            Window = New MenuWindow(Me)
            AddHandler Window.Paint, Sub(sender As Object, e As PaintEventArgs) PaintMenu(e.Graphics)
            AddHandler Window.MouseMove, Sub(sender As Object, e As MouseEventArgs) MouseMoved(e.Y)
            AddHandler Window.MouseUp, Sub(sender As Object, e As MouseEventArgs) MouseReleased(e.Y)
            AddHandler Window.Deactivate, AddressOf WindowDeactivated
            Dim Size As Size
            Using G As Graphics = Window.CreateGraphics()
                Size = Layout(G)
            End Using
            Dim Area As Rectangle = Screen.FromPoint(pt).WorkingArea
            Dim X As Integer = pt.X, Y As Integer = pt.Y
            If X + Size.Width > Area.Right Then X = Math.Max(Area.Left, AltX - Size.Width)
            If Y + Size.Height > Area.Bottom Then Y = Math.Max(Area.Top, Area.Bottom - Size.Height)
            Window.Bounds = New Rectangle(X, Y, Size.Width, Size.Height)
            If Opener Is Nothing Then Application.AddMessageFilter(Window)
            Window.Show()
            Window.Activate()
        End Sub

        ' Measures the title and items; fills Rects and answers the window size.
        Private Function Layout(ByVal G As Graphics) As Size
            ColumnWidth = If(MenuImagesAndCheckBoxs.Enabled, MenuImagesAndCheckBoxs.Width, 0)
            TextX = ColumnWidth + MenuItems.TextOffsetX
            Dim W As Integer = 100
            TitleHeight = 0
            If Title.Enabled Then
                Dim TS As SizeF = G.MeasureString(Title.Text & "", Title.Font)
                TitleHeight = CInt(TS.Height) + 6
                W = Math.Max(W, CInt(TS.Width) + 12)
            End If
            Dim Items As MenuItemsCollection = MenuItems.Items
            For i As Integer = 0 To Items.Count - 1
                If Not Items(i).IsSeparator Then W = Math.Max(W, TextX + CInt(G.MeasureString(Items(i).Text & "", ItemFont(Items(i))).Width) + 24)
            Next
            Rects.Clear()
            Dim Y As Integer = 1 + TitleHeight
            For i As Integer = 0 To Items.Count - 1
                Dim H As Integer = If(Items(i).IsSeparator, 7, MenuItems.DefaultHeight)
                Rects.Add(New Rectangle(1, Y, W - 2, H))
                Y += H
            Next
            Return New Size(W, Y + 1)
        End Function

        Private Shared Function ItemFont(ByVal MI As MenuItem) As Font
            Return If(MI.Font, Control.DefaultFont)
        End Function

        Private Function ItemAt(ByVal Y As Integer) As Integer
            For i As Integer = 0 To Math.Min(Rects.Count, MenuItems.Items.Count) - 1
                If Y >= Rects(i).Top AndAlso Y < Rects(i).Bottom Then Return i
            Next
            Return -1
        End Function

        Private Sub PaintMenu(ByVal G As Graphics)
            Dim W As Integer = Window.ClientSize.Width, H As Integer = Window.ClientSize.Height
            Fill(G, MenuItems.DefaultBackColor, New Rectangle(0, 0, W, H))
            If ColumnWidth > 0 AndAlso MenuImagesAndCheckBoxs.DrawType = MenuImagesAndCheckBoxsPlace.DrawTypeEnum.LeftRightStruct Then
                Fill(G, Color.FromArgb(24, Color.Black), New Rectangle(1, 1 + TitleHeight, ColumnWidth, H - TitleHeight - 2))
                G.DrawLine(SystemPens.ControlDark, ColumnWidth + 1, 1 + TitleHeight, ColumnWidth + 1, H - 2)
            End If
            If TitleHeight > 0 Then
                Dim R As New Rectangle(1, 1, W - 2, TitleHeight)
                Fill(G, Title.BackColor, R)
                RaiseOwnerDraw(Global.mmvLibrary.mmvContextMenu.OwnerDraw.OwnerDrawTypeEnum.Title, -1, G, R)
                Using B As New SolidBrush(Title.TextColor), SF As StringFormat = AlignFormat(Title.TextAlignment)
                    G.DrawString(Title.Text, Title.Font, B, Rectangle.Inflate(R, -4, -2), SF)
                End Using
            End If
            For i As Integer = 0 To Math.Min(Rects.Count, MenuItems.Items.Count) - 1
                Dim MI As MenuItem = MenuItems.Items(i), R As Rectangle = Rects(i)
                Fill(G, MI.BackColor, R)
                If MI.IsSeparator Then
                    G.DrawLine(SystemPens.ControlDark, ColumnWidth + 3, R.Top + R.Height \ 2, R.Right - 3, R.Top + R.Height \ 2)
                    Continue For
                End If
                If i = Hover Then
                    Fill(G, Color.FromArgb(96, Flag.DefaultSelectedColor), R)
                    Using P As New Pen(Flag.DefaultSelectedColor)
                        G.DrawRectangle(P, R.X, R.Y, R.Width - 1, R.Height - 1)
                    End Using
                End If
                If ColumnWidth > 0 Then DrawColumn(G, MI, New Rectangle(R.X, R.Y, ColumnWidth, R.Height))
                RaiseOwnerDraw(Global.mmvLibrary.mmvContextMenu.OwnerDraw.OwnerDrawTypeEnum.MenuItem, i, G, R)
                Using B As New SolidBrush(If(MI.Enabled, SystemColors.MenuText, SystemColors.GrayText)), SF As New StringFormat(StringFormatFlags.NoWrap)
                    SF.LineAlignment = StringAlignment.Center
                    SF.Trimming = StringTrimming.EllipsisCharacter
                    G.DrawString(MI.Text & "", ItemFont(MI), B, New RectangleF(TextX, R.Y, R.Right - TextX - 14, R.Height), SF)
                    ' A small arrow marks an item that opens a submenu.
                    Dim CY As Integer = R.Y + R.Height \ 2
                    If MI.ParentMenu IsNot Nothing Then G.FillPolygon(B, New Point() {New Point(R.Right - 10, CY - 4), New Point(R.Right - 10, CY + 4), New Point(R.Right - 6, CY)})
                End Using
            Next
            G.DrawRectangle(SystemPens.ControlDarkDark, 0, 0, W - 1, H - 1)
        End Sub

        Private Shared Sub Fill(ByVal G As Graphics, ByVal C As Color, ByVal R As Rectangle)
            Using B As New SolidBrush(C)
                G.FillRectangle(B, R)
            End Using
        End Sub

        ' ContentAlignment: rows are top 1-4, middle 16-64, bottom 256-1024; columns left 1/16/256, centre 2/32/512.
        Private Shared Function AlignFormat(ByVal A As ContentAlignment) As StringFormat
            Dim SF As New StringFormat(StringFormatFlags.NoWrap)
            Dim V As Integer = CInt(A)
            SF.LineAlignment = If(V < 16, StringAlignment.Near, If(V < 256, StringAlignment.Center, StringAlignment.Far))
            SF.Alignment = If((V And &H111) <> 0, StringAlignment.Near, If((V And &H222) <> 0, StringAlignment.Center, StringAlignment.Far))
            SF.Trimming = StringTrimming.EllipsisCharacter
            Return SF
        End Function

        ' Draws the check mark, or else the image, of one item into its part R of the left column.
        Private Sub DrawColumn(ByVal G As Graphics, ByVal MI As MenuItem, ByVal R As Rectangle)
            If MI.Checked Then
                Dim X As Integer = R.X + R.Width \ 2, Y As Integer = R.Y + R.Height \ 2
                Using P As New Pen(If(MI.Enabled, SystemColors.MenuText, SystemColors.GrayText), 2)
                    G.DrawLines(P, New Point() {New Point(X - 4, Y), New Point(X - 1, Y + 3), New Point(X + 4, Y - 3)})
                End Using
            ElseIf MI.ItemImage IsNot Nothing Then
                Dim Img As Image = MI.ItemImage
                Dim Side As Integer = Math.Max(1, Math.Min(R.Width, R.Height) - 4)
                Dim S As Size = Img.Size
                If MenuImagesAndCheckBoxs.SprainImage OrElse S.Width > Side OrElse S.Height > Side Then S = New Size(Side, Side)
                Dim Dest As New Rectangle(R.X + (R.Width - S.Width) \ 2, R.Y + (R.Height - S.Height) \ 2, S.Width, S.Height)
                Dim Bmp As Bitmap = TryCast(Img, Bitmap)
                If Bmp IsNot Nothing AndAlso MenuImagesAndCheckBoxs.DrawType = MenuImagesAndCheckBoxsPlace.DrawTypeEnum.PopupImagesBitmapTransparent Then
                    Using IA As New System.Drawing.Imaging.ImageAttributes
                        Dim Key As Color = Bmp.GetPixel(0, Bmp.Height - 1)
                        IA.SetColorKey(Key, Key)
                        G.DrawImage(Img, Dest, 0, 0, Img.Width, Img.Height, GraphicsUnit.Pixel, IA)
                    End Using
                Else
                    G.DrawImage(Img, Dest)
                End If
            End If
        End Sub

        Private Sub RaiseOwnerDraw(ByVal DrawType As Global.mmvLibrary.mmvContextMenu.OwnerDraw.OwnerDrawTypeEnum, ByVal Index As Integer, ByVal G As Graphics, ByVal R As Rectangle)
            If MenuItems.OwnerDraw Then RaiseEvent OwnerDraw(Me, New Global.mmvLibrary.mmvContextMenu.OwnerDraw(DrawType, Index, G, R))
        End Sub

        ' Hover: highlights a selectable item and opens its submenu, closing another one.
        Private Sub MouseMoved(ByVal Y As Integer)
            Dim i As Integer = ItemAt(Y)
            If i = -1 OrElse i = Hover OrElse MenuItems.Items(i).IsSeparator OrElse Not MenuItems.Items(i).Enabled Then Return
            Hover = i
            Window.Invalidate()
            Dim SubMenu As ContextMenu = MenuItems.Items(i).ParentMenu
            If OpenSub IsNot Nothing AndAlso OpenSub IsNot SubMenu Then
                OpenSub.Close()
                Window.Activate()
            End If
            If SubMenu IsNot Nothing AndAlso OpenSub Is Nothing Then OpenSubMenu(i)
        End Sub

        Private Sub OpenSubMenu(ByVal i As Integer)
            Dim SubMenu As ContextMenu = MenuItems.Items(i).ParentMenu
            If SubMenu Is Me Then Return
            SubMenu.Close()
            SubMenu.Opener = Me
            OpenSub = SubMenu
            SubMenu.Open(Window.PointToScreen(New Point(Rects(i).Right, Rects(i).Top)), Window.Left)
        End Sub

        Private Sub MouseReleased(ByVal Y As Integer)
            Dim i As Integer = ItemAt(Y)
            If i = -1 Then Return
            Dim MI As MenuItem = MenuItems.Items(i)
            If MI.IsSeparator OrElse Not MI.Enabled Then Return
            If MI.ParentMenu IsNot Nothing Then
                If OpenSub Is Nothing Then Hover = i : OpenSubMenu(i)
                Return
            End If
            ' Run after the mouse message, so the handlers may open modal dialogs.
            Window.BeginInvoke(New Action(Of MenuItem)(AddressOf PerformClick), MI)
        End Sub

        ' A check item toggles first; the menu chain closes, then the item's handler and SelectedItem run.
        ' Mono keeps an exception of a call run by BeginInvoke in its async result, so it is handed to
        ' Application.ThreadException here, as Windows' message loop does.
        Private Sub PerformClick(ByVal MI As MenuItem)
            Try
                If MI.IsCheckItem Then MI.Checked = Not MI.Checked
                LastClickIndex = MI.Index
                Root().Close()
                If MI.OnClick IsNot Nothing Then MI.OnClick.Invoke(MI, EventArgs.Empty)
                RaiseEvent SelectedItem(Me, MI)
            Catch ex As Exception
                Application.OnThreadException(ex)
            End Try
        End Sub

        Private Function Root() As ContextMenu
            Dim M As ContextMenu = Me
            Do While M.Opener IsNot Nothing
                M = M.Opener
            Loop
            Return M
        End Function

        ' A window of the chain lost activation: once that has settled, close the chain unless
        ' another of its windows is the active one (the user moved into a submenu).
        Private Sub WindowDeactivated(ByVal sender As Object, ByVal e As EventArgs)
            Dim R As ContextMenu = Root()
            If R.Window Is Nothing OrElse R.Window.IsDisposed Then Return
            R.Window.BeginInvoke(New MethodInvoker(Sub() If Not R.ChainHas(Form.ActiveForm) Then R.Close()))
        End Sub

        ' Whether C lies in a window of this menu or of its open submenus.
        Private Function ChainHas(ByVal C As Control) As Boolean
            Dim F As Form = If(C Is Nothing, Nothing, C.FindForm())
            Dim M As ContextMenu = Me
            Do While M IsNot Nothing
                If F IsNot Nothing AndAlso M.Window Is F Then Return True
                M = M.OpenSub
            Loop
            Return False
        End Function

        Private Class MenuWindow
            Inherits Form
            Implements IMessageFilter
            Private ReadOnly Target As ContextMenu

            Friend Sub New(ByVal Target As ContextMenu)
                Me.Target = Target
                FormBorderStyle = FormBorderStyle.None
                ShowInTaskbar = False
                TopMost = True
                StartPosition = FormStartPosition.Manual
                DoubleBuffered = True
            End Sub

            ' Filters the messages of the root menu's thread: a button pressed in any other window of
            ' this program closes the chain, also where no window manager reports deactivation.
            Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Select Case m.Msg
                    Case &H201, &H204, &H207, &HA1, &HA4, &HA7 ' WM_L/R/MBUTTONDOWN, WM_NCL/R/MBUTTONDOWN
                        If Not Target.ChainHas(Control.FromHandle(m.HWnd)) Then BeginInvoke(New MethodInvoker(AddressOf Target.Close))
                End Select
                Return False
            End Function
        End Class
    End Class
End Namespace
