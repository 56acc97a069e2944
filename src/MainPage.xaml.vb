Imports Windows.System.Threading
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Navigation
Public NotInheritable Class MainPage
    Inherits Page

    Protected Overrides Sub OnNavigatedTo(e As NavigationEventArgs)
        Dim timer As New DispatcherTimer
        'set the value of the string you wish to re-animate with. Setting AnimateOnLoaded=True on the control makes sense for Regions, but here we are going to manually trigger the animation using a DispatcherTimer.
        Me.CascadingTextBlock1.Text = DateTime.Now.ToString
        ' Hours, minutes, seconds: the first Tick arrives ten seconds after Start, which is why
        ' the text is also set above.
        timer.Interval = New TimeSpan(0, 0, 10)

        ' DispatcherTimer raises Tick on the UI thread, so the handler can update the control
        ' directly.
        AddHandler timer.Tick, Sub()
                                   CascadingTextBlock1.AnimateOnLoaded = True
                                   CascadingTextBlock1.Text = DateTime.Now.ToString
                                   CascadingTextBlock1.BeginCascadingTransitionAsync()
                               End Sub

        timer.Start()
        MyBase.OnNavigatedTo(e)
    End Sub
End Class
