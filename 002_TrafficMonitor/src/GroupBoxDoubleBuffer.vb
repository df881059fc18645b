' A GroupBox that draws itself through an off-screen buffer to reduce flicker.
Imports System.Drawing.Drawing2D

Public Class GroupBoxDoubleBuffer
    Inherits GroupBox
    Public Sub New()
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' Double buffering needs UserPaint and AllPaintingInWmPaint set too.
        SetStyle(ControlStyles.UserPaint, True)
    End Sub
End Class
