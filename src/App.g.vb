' What the XAML build step would write for App.xaml: loading it, and the program's start.
Partial Class App
    Shared Sub Main()
        Application.Start(Function() New App())
    End Sub

    Private Sub InitializeComponent()
        Application.LoadComponent(Me, New Uri("ms-appx:///App.xaml"))
    End Sub
End Class
