' What the XAML build step would write for MainPage.xaml: loading it when the page is created,
' and the field of each named element.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated>
Partial Class MainPage
    Private WithEvents CascadingTextBlock1 As WinRTXamlToolkit.Controls.CascadingTextBlock

    Private Sub InitializeComponent()
        Application.LoadComponent(Me, New Uri("ms-appx:///MainPage.xaml"))
        CascadingTextBlock1 = FindName("CascadingTextBlock1")
    End Sub
End Class
