' Stand-in for mmvLibrary's dialogs (the maker's library is served by no registry): the bug report dialog and
' the about window. Written from the calls in the two programs; not the maker's code.
Namespace mmvLibrary.Dialogs

    Public NotInheritable Class BugDialog

        ' A modal window showing the exception under the title; answers the button pressed
        ' (Abort ends the caller's program, Ignore goes on).
        Public Shared Function ShowDialog(ByVal ex As Exception, ByVal Title As String) As DialogResult
            Using Dialog As New System.Windows.Forms.Form
                Dialog.Text = Title
                Dialog.StartPosition = FormStartPosition.CenterScreen
                Dialog.ClientSize = New Size(480, 300)
                Dialog.TopMost = True
                Dim Details As New TextBox
                Details.Multiline = True
                Details.ReadOnly = True
                Details.ScrollBars = ScrollBars.Both
                Details.Text = ex.ToString()
                Details.SetBounds(8, 8, 464, 248)
                Dialog.Controls.Add(Details)
                Dim Left As Integer = 232
                For Each Result As DialogResult In New DialogResult() {DialogResult.Abort, DialogResult.Ignore}
                    Dim Button As New Button
                    Button.Text = Result.ToString()
                    Button.DialogResult = Result
                    Button.SetBounds(Left, 264, 112, 26)
                    Dialog.Controls.Add(Button)
                    Left += 120
                Next
                Return Dialog.ShowDialog()
            End Using
        End Function
    End Class

    ' The about window: title, program name and texts, author, version, build date, credits, e-mail and site.
    Public Class About
        Inherits System.Windows.Forms.Form

        Public Sub New(ByVal Title As String, ByVal Name As String, ByVal Description As String, ByVal Text4 As String, ByVal Text5 As String, _
                       ByVal Author As String, ByVal Version As String, ByVal BuildDate As String, ByVal Credits As String, _
                       ByVal EMail As String, ByVal Site As String)
            Me.Text = Title
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Dim Body As New Label
            Body.Text = Name & vbCrLf & Description & vbCrLf & vbCrLf & Text4 & vbCrLf & Text5 & vbCrLf & vbCrLf & _
                        Author & vbCrLf & Version & "  (" & BuildDate & ")" & vbCrLf & EMail & vbCrLf & Site & vbCrLf & vbCrLf & Credits
            ' The window grows to the height of all its texts.
            Body.SetBounds(12, 12, 376, TextRenderer.MeasureText(Body.Text, Body.Font, New Size(376, 0), TextFormatFlags.WordBreak).Height + 8)
            Me.ClientSize = New Size(400, Body.Bottom + 48)
            Controls.Add(Body)
            Dim OK As New Button
            OK.Text = "OK"
            OK.DialogResult = DialogResult.OK
            OK.SetBounds(310, Body.Bottom + 12, 78, 26)
            AddHandler OK.Click, Sub() Close()
            Controls.Add(OK)
            AcceptButton = OK
        End Sub
    End Class

End Namespace
