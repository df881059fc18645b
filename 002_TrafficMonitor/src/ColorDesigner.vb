' Edits the 13 colours of one named colour scheme on a copy. It shows them on a preview of the
' monitor window and on the two spec buttons, then writes them back through the monitor object.
' The constructor copies the scheme into Colors, and OnPaint draws both the preview (top 125
' pixels) and the 13 rows below it from that array. A row click or a "..." button selects a row; a
' click also starts FlashTimer, which blinks the row by swapping its colour with Transparent while
' SaveColor keeps the real one. The OK and Save handlers copy Colors into a new scheme and hand it
' to ColorScheme_AddOrReplace.
Imports System.Drawing.Drawing2D

Public Class ColorDesigner

#Region " Variables "
    Private Const WM_Width As Integer = 563
    Private Const WM_Height As Integer = 123
    Private Const Lang_CD As String = "COLOR_DESIGNER"
#End Region

#Region " General "
    Friend Sub New(ByVal Monitor As Monitor, ByVal ColorSchemeName As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'ajout manuel pour dbl-buffering
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        Me.Text = "TrafficMonitor - ColorDesigner"
        ' The preview and the rows are painted at fixed places, so the buttons must not be scaled to a default
        ' font of other width (Mono's); and the client size is set again now that the form has its caption
        ' (Mono sized the window for none while the text was empty).
        Me.AutoScale = False
        Me.ClientSize = Me.ClientSize

        refColorSchemeName = ColorSchemeName
        refMonitor = Monitor

        'récupère les couleurs du scheme à modifier
        Dim CSC As Monitor.ColorSchemeClass = Monitor.ColorScheme_GetCSC(ColorSchemeName)
        ' Colors is a local copy, so edits reach the scheme only through the OK or Save handler;
        ' Cancel just closes and the copy is dropped.
        Array.Copy(CSC.Colors, Colors, CSC.Colors.Length)

        'Set testtext
        TestText = Monitor.Res.GetString("82", "OPTIONS")
        TestFont = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        'set button glyphs
        With sb1
            ._Top = 2
            ._Text = CStr(Convert.ToChar(114))
            ._DrawBackground = True
        End With
        With sb2
            ._Top = 2
            ._Text = "4"
            ._DrawBackground = True
        End With
        ' Colours 9 to 12 of the scheme feed both spec buttons, and they are assigned here before
        ' Init is called for each button.
        SetSB_ButtonsColors() 'initialise les couleurs des boutons des 2 sb
        'Set the position of the specbuttons
        With sb1
            ._Left = 533
            .Init(Me)
        End With
        With sb2
            ._Left = 513
            .Init(Me)
        End With

        Button1.Text = Monitor.Res.GetString("21", "OPTIONS") 'OK
        Button2.Text = Monitor.Res.GetString("34") 'Save
        Button3.Text = Monitor.Res.GetString("22") 'Cancel
        Button4.Text = Monitor.Res.GetString("69") 'MessageBox Cancel
        'Labels
        For i As Integer = 0 To 12
            ' Label keys run "1" to "13" in the COLOR_DESIGNER section, one per colour index 0 to
            ' 12.
            strLabels(i) = Monitor.Res.GetString(CStr(i + 1), Lang_CD)
        Next

        FlashTimer = New Timer
        ' At 80 ms per tick, the six visible ticks of one flash take about half a second.
        FlashTimer.Interval = 80
        AddHandler FlashTimer.Tick, AddressOf FlashTimer_Elapsed

        ' SelectedIndex starts at 0, so SaveColor starts as row 0's colour; the first row change
        ' writes it back to row 0 before moving on.
        SaveColor = Colors(SelectedIndex)
    End Sub

#End Region

#Region " Incoming Patterns "
    Private sb1 As New SpecButton
    Private sb2 As New SpecButton
#End Region

#Region " Draw Events "
    Private refMonitor As Monitor
    Private TestText As String
    Private TestFont As Font

    Private strLabels(12) As String
    ''' <summary>
    ''' Thirteen entries, indices 0 to 12: 0 to 8 paint the preview, 9 to 12 colour the spec
    ''' buttons.
    ''' </summary>
    Private Colors(12) As Color
    Private SelectedIndex As Integer
    Private FlashTimer As Timer
    ''' <summary>
    ''' Counts flash ticks; an odd value means the selected row is currently shown as Transparent.
    ''' </summary>
    Private FlashIndex As Integer
    ''' <summary>
    ''' The real colour of the selected row, kept while a flash blanks it.
    ''' </summary>
    Private SaveColor As Color
    Private refCSC As Monitor.ColorSchemeClass
    Private refColorSchemeName As String

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        'Erase background
        e.Graphics.SetClip(New Rectangle(0, 0, Me.Width, 125), CombineMode.Intersect)

        Dim sf As New StringFormat
        Dim br As New SolidBrush(Colors(8))
        e.Graphics.FillRectangle(br, 5, 5, 553, 113)

        'Draw Test
        '---------
        'Set the Backcolor
        'And the title-text

        sf.FormatFlags = StringFormatFlags.DisplayFormatControl

        'Draw background-image
        Dim hbr As New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.WideDownwardDiagonal, Colors(0), Colors(1))
        Dim hpen As New Pen(hbr, 25)
        ' The 25-pixel pen is centred on an outline that starts left of the form and ends below
        ' the clip, so only a hatched band in colours 0 and 1 shows around the preview.
        e.Graphics.DrawRectangle(hpen, -5, 10, 573, 118)

        'Fill background client to give a 3D-look
        hbr = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Percent20, Colors(7), Colors(8))
        e.Graphics.FillRectangle(hbr, 11, 25, 542, 88)

        'Draw yellow bar
        br = New SolidBrush(Colors(2))
        Dim pa(3) As Point
        pa(0) = New Point(10, 0)
        pa(1) = New Point(150, 0)
        pa(2) = New Point(174, 23)
        pa(3) = New Point(32, 23)
        e.Graphics.FillPolygon(br, pa)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        e.Graphics.DrawIcon(System.Drawing.SystemIcons.Exclamation, 20, 32)

        'Draw Text
        br = New SolidBrush(Colors(3))
        Dim fnt As New Font("Arial", 12, FontStyle.Bold)
        e.Graphics.DrawString("TrafficMonitor", fnt, br, 32, 2)

        'Draw Version-info
        Dim rf As New RectangleF(524, 25, 30, 12)
        ' Colour 4 is drawn at alpha 150 so the hatched client area shows through the version box.
        br = New SolidBrush(Color.FromArgb(150, Colors(4)))
        e.Graphics.FillRectangle(br, rf)
        br = New SolidBrush(Colors(5))
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString("2", Me.Font, br, rf, sf)

        'Draw test-text
        rf = New RectangleF(80, 30, 462, 78)
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Center
        br = New SolidBrush(Colors(6))
        e.Graphics.DrawString(TestText, TestFont, br, rf, sf)
        ' The rows below are drawn without the clip.
        e.Graphics.ResetClip()

        'Draw buttons-example 
        e.Graphics.SmoothingMode = SmoothingMode.Default
        Dim myPen As New Pen(Color.Black)
        Dim SelectPen As New Pen(Color.Gray)
        SelectPen.DashStyle = DashStyle.Dot

        ' The loop runs to 13 so a fourteenth dotted line closes the last row; at i = 13 only that
        ' line is drawn, at y = 452.
        For i As Integer = 0 To 13
            If i < 13 Then
                If i = SelectedIndex Then
                    br = New SolidBrush(Color.DodgerBlue)
                    ' Rows are 24 pixels apart from y = 140; for example row 2 is highlighted from
                    ' y = 190 to 210, with white label text.
                    e.Graphics.FillRectangle(br, 2, 142 + i * 24, 560, 20)
                    br = New SolidBrush(Color.White)
                Else
                    br = New SolidBrush(Color.Black)
                End If
                e.Graphics.DrawString(strLabels(i), Me.Font, br, 10, 146 + i * 24)

                br = New SolidBrush(Colors(i))
                Dim rt As Rectangle = New Rectangle(480, 147 + i * 24, 25, 10)
                e.Graphics.FillRectangle(br, rt)
                e.Graphics.DrawRectangle(myPen, rt)
            End If
            e.Graphics.DrawLine(SelectPen, 5, 140 + i * 24, 560, 140 + i * 24)
        Next

        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Both buttons get the same four colours, indices 9 to 12; it is called again wherever those
    ''' may change, so the buttons follow edits and flashes.
    ''' </summary>
    Private Sub SetSB_ButtonsColors()
        With sb1
            ._cNormal = Colors(9)
            ._cFocused = Colors(10)
            ._cPushed = Colors(11)
            ._cBackColor = Colors(12)
        End With
        With sb2
            ._cNormal = Colors(9)
            ._cFocused = Colors(10)
            ._cPushed = Colors(11)
            ._cBackColor = Colors(12)
        End With
    End Sub

#End Region

#Region " Eventhandlers "

    Private Sub Button1_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click
        Dim newCSC As New Monitor.ColorSchemeClass
        Array.Copy(Colors, newCSC.Colors, Colors.Length)
        ' A flash on its Transparent tick saves the row's real colour.
        If FlashTimer.Enabled AndAlso FlashIndex Mod 2 = 1 Then newCSC.Colors(SelectedIndex) = SaveColor
        refMonitor.ColorScheme_AddOrReplace(refColorSchemeName, newCSC)
        ' Save stays disabled until another colour is accepted in the dialog.
        Button2.Enabled = False
        If sender Is Button1 Then Me.Close()
    End Sub

    Private Sub ColorDesigner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' The rectangle covers y 140 to 451, the 13 rows; a click at y = 200 gives (200 - 140) \
        ' 24 = 2, and y = 451 gives 12.
        Dim rt As New Rectangle(2, 140, 560, 312)
        If rt.Contains(e.X, e.Y) = False Then Exit Sub
        ' Puts the previous row's real colour back in case a running flash left it Transparent.
        Colors(SelectedIndex) = SaveColor
        SelectedIndex = (e.Y - 140) \ 24
        ' Restarting the count gives the new row a full cycle; SaveColor is taken from that row on
        ' the first tick.
        FlashIndex = 0
        FlashTimer.Start()
    End Sub

    Private Sub FlashTimer_Elapsed(ByVal sender As Object, ByVal e As EventArgs)
        FlashIndex += 1
        ' Ticks 1, 3 and 5 blank the row and 2, 4 and 6 restore it, so the timer stops on tick 7
        ' with the real colour in place.
        If FlashIndex > 6 Then FlashTimer.Stop() : Exit Sub
        If FlashIndex Mod 2 = 1 Then
            SaveColor = Colors(SelectedIndex)
            Colors(SelectedIndex) = Color.Transparent
        Else
            Colors(SelectedIndex) = SaveColor
        End If
        ' A flash on rows 9 to 12 blinks the spec buttons as well.
        SetSB_ButtonsColors()
        Me.Invalidate()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button5_6_7_8_9_10_11_12_13_14_15_16_17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click, Button6.Click, Button7.Click, Button8.Click, _
Button9.Click, Button10.Click, Button11.Click, Button12.Click, Button13.Click, Button14.Click, _
Button15.Click, Button16.Click, Button17.Click
        ' Each "..." button's Tag, "0" to "12", is the index of its row. As on a row click, the
        ' previous row gets its real colour back first, and SaveColor then holds the new row's.
        Colors(SelectedIndex) = SaveColor
        ' The Tag string is converted with CInt to the row index.
        SelectedIndex = CInt(DirectCast(sender, Button).Tag)
        SaveColor = Colors(SelectedIndex)
        Me.Invalidate()

        Dim cd As New ColorDialog
        With cd
            .AllowFullOpen = True
            .AnyColor = True
            ' The dialog opens on the row's real colour, since SaveColor was just written back to
            ' it.
            .Color = Colors(SelectedIndex)
            .FullOpen = True
        End With

        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Colors(SelectedIndex) = cd.Color
            SaveColor = Colors(SelectedIndex)
            SetSB_ButtonsColors()
            ' Save becomes available only after a colour is accepted.
            Button2.Enabled = True
        End If
        cd.Dispose()
        Me.Invalidate()
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        refMonitor.OptForm.ShowTestMsg()
    End Sub
#End Region

End Class
