''' <summary>
''' Borderless, topmost 350x170 form showing only its background image.
''' </summary>
Public Class SplashScreen

    Public Sub New()
        MyBase.New()

        'Required by the Windows Form Designer
        InitializeComponent()
    End Sub

End Class
