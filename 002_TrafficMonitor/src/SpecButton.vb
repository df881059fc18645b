' Draws an 18x18 glyph button directly onto a host control instead of being a control itself. Init
' stores the host, creates the Webdings font and subscribes to its mouse and paint events, so it
' must be called before the button reacts. Hover and push state come from hit-testing the square
' at _Left/_Top, and each change repaints only that square. A release counts as a click only after
' a press on the hovered button, and then raises MouseUp.
Option Strict On

Imports System.Drawing
Imports System.Drawing.Drawing2D

Imports mmvLibrary

Public Class SpecButton

    Friend Event MouseMove(ByVal ToolTipText As String)
    Friend Event MouseUp As System.Windows.Forms.MouseEventHandler

    Dim refControl As Control
    Dim sFont As Font
    Dim tempBrush As SolidBrush

    Dim IsFocused As Boolean
    Dim IsPushed As Boolean

    Friend _Text As String
    Friend _OffsetTextX As Integer
    Friend _OffsetTextY As Integer
    Friend _Left As Integer
    Friend _Top As Integer
    Friend _cNormal As Color
    Friend _cFocused As Color
    Friend _cPushed As Color
    Friend _cBackColor As Color
    Friend _DrawBackground As Boolean
    Friend _ToolTipText As String

    Friend Sub Init(ByVal Control As Control)

        refControl = Control

        sFont = New Font("Webdings", 14, FontStyle.Bold)
        AddHandler Control.MouseMove, AddressOf SpecButton_MouseMove
        AddHandler Control.MouseUp, AddressOf SpecButton_MouseUp
        AddHandler Control.MouseLeave, AddressOf SpecButton_MouseLeave
        AddHandler Control.Paint, AddressOf SpecButton_Paint
        AddHandler Control.MouseDown, AddressOf SpecButton_MouseDown

    End Sub

    Private Sub SpecButton_MouseMove(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' The hit test uses host-control coordinates, and the tooltip event fires on every move
        ' inside the square.
        Dim tempRect As New Rectangle(_Left, _Top, 18, 18)
        IsFocused = tempRect.Contains(e.X, e.Y)
        Invalidate()

        If IsFocused = True AndAlso Not _ToolTipText Is Nothing Then RaiseEvent MouseMove(_ToolTipText)

    End Sub

    Private Sub SpecButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If IsFocused = False Then Exit Sub

        IsPushed = True
        Invalidate()

    End Sub

    Private Sub SpecButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' A click needs both the press and the release on the button; any release ends the press.
        If IsFocused = False OrElse IsPushed = False Then IsPushed = False : Invalidate() : Exit Sub

        IsPushed = False
        Invalidate()

        RaiseEvent MouseUp(Me, e)

    End Sub

    Private Sub SpecButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        IsPushed = False
        IsFocused = False
        Invalidate()

    End Sub

    Private Sub SpecButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)


        If _DrawBackground = True Then
            ' Alpha 100 draws the background as a translucent tint over the host.
            tempBrush = New SolidBrush(Color.FromArgb(100, _cBackColor))

            e.Graphics.FillRectangle(tempBrush, _Left, _Top, 18, 18)
            tempBrush.Dispose()
        End If


        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' Colour priority: pushed, then focused, then normal.
        If IsPushed = True Then
            tempBrush = New SolidBrush(_cPushed)
        ElseIf IsFocused = True Then
            tempBrush = New SolidBrush(_cFocused)
        Else
            tempBrush = New SolidBrush(_cNormal)
        End If

        e.Graphics.DrawString(_Text, sFont, tempBrush, _Left - 4, _Top - 3)
        tempBrush.Dispose()
        e.Graphics.SmoothingMode = SmoothingMode.Default

    End Sub

    Private Sub Invalidate()

        ' Invalidates only the button's square so the rest of the host is not repainted.
        refControl.Invalidate(New Rectangle(_Left, _Top, 18, 18))

    End Sub


    Friend Sub New()

    End Sub
End Class
