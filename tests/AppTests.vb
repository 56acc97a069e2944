''' <summary>
''' Runs the app on the console-backed stubs: one test starts the entry point on its own thread with
''' scripted input and reads the printed times, while the others call OnLaunched directly.
''' </summary>
Public Class AppTests
    ' The user: keeps the window open past the first Tick and its cascade, then ends the input.
    Private Class LateEnd
        Inherits IO.TextReader

        Public Overrides Function ReadLine() As String
            ' Ending the input at 12.5 seconds falls after the first tick at ten seconds and
            ' before a second one at twenty.
            Threading.Thread.Sleep(12500)
            Return Nothing
        End Function
    End Class

    <Fact>
    Public Sub StartShowsTheTimeAndEveryTenSecondsCascadesTheNewOneUntilClosed()
        ' Every test shares Window.Current, so each clears it to launch with no frame.
        Window.Current.Content = Nothing
        Dim output As New IO.StringWriter
        Console.SetIn(New LateEnd)
        Console.SetOut(output)
        Dim start = Date.Now
        Dim program As New Threading.Thread(Sub() GetType(App).Assembly.EntryPoint.Invoke(Nothing, Nothing))
        program.Start()
        ' Start returns only once the input ends and any suspension deferral completes.
        Assert.True(program.Join(20000))
        Assert.IsType(Of MainPage)(DirectCast(Window.Current.Content, Frame).Content)
        Dim lines = output.ToString().Split(Environment.NewLine)
        ' The pieces are the start time, the ticked time, its cascade, and the empty piece after
        ' the last line break.
        Assert.Equal(4, lines.Length)
        Assert.InRange(Date.Parse(lines(0)), start.AddSeconds(-1), start.AddSeconds(1))
        Assert.InRange(Date.Parse(lines(1)), start.AddSeconds(9), start.AddSeconds(12))
        Assert.Equal(lines(1), lines(2))
    End Sub

    Private Shared Sub Launch(app As App)
        ' OnLaunched is protected, so reflection reaches it with empty launch arguments.
        GetType(App).GetMethod("OnLaunched", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, {New LaunchActivatedEventArgs})
    End Sub

    <Fact>
    Public Sub SecondLaunchKeepsThePageShown()
        Window.Current.Content = Nothing
        Dim app As New App
        Launch(app)
        Dim frame As Frame = Window.Current.Content, page = frame.Content
        Launch(app)
        Assert.Same(frame, Window.Current.Content)
        Assert.Same(page, frame.Content)
    End Sub

    <Fact>
    Public Sub FailedNavigationThrowsWithThePageName()
        Window.Current.Content = Nothing
        Launch(New App)
        ' String is not a Page, so the frame raises NavigationFailed.
        Dim ex = Assert.Throws(Of Exception)(Function() DirectCast(Window.Current.Content, Frame).Navigate(GetType(String), Nothing))
        Assert.Equal("Failed to load Page System.String", ex.Message)
    End Sub
End Class
