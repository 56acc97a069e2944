' Stand-in for the Windows app host and XAML framework, which do not run here: it draws nothing,
' the console stands for the window, and it holds only the members that the app calls.
Namespace Windows.ApplicationModel
    Public Class SuspendingDeferral
        Friend ReadOnly Done As New Threading.ManualResetEventSlim

        Public Sub Complete()
            Done.Set()
        End Sub
    End Class

    Public Class SuspendingOperation
        Friend Deferral As SuspendingDeferral

        Public Function GetDeferral() As SuspendingDeferral
            Deferral = New SuspendingDeferral
            Return Deferral
        End Function
    End Class

    Public Class SuspendingEventArgs
        Public ReadOnly Property SuspendingOperation As New SuspendingOperation
    End Class
End Namespace

Namespace Windows.ApplicationModel.Activation
    Public Enum ApplicationExecutionState
        NotRunning
        Terminated = 3
    End Enum

    Public Class LaunchActivatedEventArgs
        Public Property Arguments As String
        Public Property PreviousExecutionState As ApplicationExecutionState
    End Class
End Namespace

Namespace Windows.Globalization
    Public Class ApplicationLanguages
        Public Shared ReadOnly Property Languages As String() = {System.Globalization.CultureInfo.CurrentUICulture.Name}
    End Class
End Namespace

Namespace Windows.UI.Xaml
    Public Class DebugSettings
        ' Kept as set: there is no renderer to draw the counter.
        Public Property EnableFrameRateCounter As Boolean
    End Class

    Public Class Application
        ' The work queued for each thread's dispatcher.
        Friend Shared ReadOnly Dispatcher As New Threading.ThreadLocal(Of BlockingCollection(Of Action))(Function() New BlockingCollection(Of Action))

        Public Event Suspending(sender As Object, e As SuspendingEventArgs)

        Public ReadOnly Property DebugSettings As New DebugSettings

        Protected Overridable Sub OnLaunched(e As LaunchActivatedEventArgs)
        End Sub

        ' Launches the app and runs its dispatcher until Enter or the end of the input closes the
        ' window, then suspends it and returns once the deferral is completed.
        Public Shared Sub Start(callback As Func(Of Application))
            Dim app = callback()
            app.OnLaunched(New LaunchActivatedEventArgs With {.Arguments = String.Join(" ", Environment.GetCommandLineArgs().Skip(1))})
            Dim queue = Dispatcher.Value, closed = False
            Task.Run(Sub()
                         Console.ReadLine()
                         queue.Add(Sub() closed = True)
                     End Sub)
            Do Until closed
                queue.Take()()
            Loop
            Dim e As New SuspendingEventArgs
            app.RaiseSuspending(e)
            e.SuspendingOperation.Deferral?.Done.Wait()
        End Sub

        Private Sub RaiseSuspending(e As SuspendingEventArgs)
            RaiseEvent Suspending(Me, e)
        End Sub

        ' Builds what the .xaml file beside the program declares into the component.
        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            Build(component, XElement.Load(AppContext.BaseDirectory & resourceLocator.AbsolutePath), component)
        End Sub

        Private Shared Sub Build(parent As Object, node As XElement, root As Object)
            For Each child In node.Elements()
                Dim ns = child.Name.NamespaceName
                Dim type = If(ns.StartsWith("using:"), ns.Substring(6), "Windows.UI.Xaml.Controls") & "." & child.Name.LocalName
                Dim element = Activator.CreateInstance(AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(type)).First(Function(t) t IsNot Nothing))
                Dim name = child.Attribute(XName.Get("Name", "http://schemas.microsoft.com/winfx/2006/xaml"))
                If name IsNot Nothing Then DirectCast(root, FrameworkElement).Names(name.Value) = element
                If TypeOf parent Is Grid Then parent.Children.Add(element) Else parent.Content = element
                Build(element, child, root)
            Next
        End Sub
    End Class

    Public Class FrameworkElement
        Friend ReadOnly Names As New Dictionary(Of String, Object)

        Public Function FindName(name As String) As Object
            Return Names.GetValueOrDefault(name)
        End Function
    End Class

    Public Class Window
        Public Shared ReadOnly Property Current As New Window
        Public Property Content As FrameworkElement

        ' The console is the window, and it is always shown.
        Public Sub Activate()
        End Sub
    End Class

    Public Class DispatcherTimer
        Public Property Interval As TimeSpan

        Public Event Tick(sender As Object, e As Object)

        ' Raises Tick every Interval on the dispatcher of the thread that starts the timer.
        Public Sub Start()
            Dim queue = Application.Dispatcher.Value
            Task.Run(Async Function()
                         Do
                             Await Task.Delay(Interval)
                             queue.Add(Sub() RaiseEvent Tick(Me, Nothing))
                         Loop
                     End Function)
        End Sub
    End Class
End Namespace

Namespace Windows.UI.Xaml.Navigation
    Public Class NavigationEventArgs
    End Class

    Public Class NavigationFailedEventArgs
        Public Property SourcePageType As Type
    End Class
End Namespace

Namespace Windows.UI.Xaml.Controls
    Public Class Page
        Inherits FrameworkElement

        Public Property Content As FrameworkElement

        Protected Friend Overridable Sub OnNavigatedTo(e As NavigationEventArgs)
        End Sub
    End Class

    Public Class Grid
        Inherits FrameworkElement

        Public ReadOnly Property Children As New List(Of FrameworkElement)
    End Class

    Public Class Frame
        Inherits FrameworkElement

        Public Property Content As Object
        Public Property Language As String

        Public Event NavigationFailed(sender As Object, e As NavigationFailedEventArgs)

        ' Shows a new page of that type; where none can be created, raises NavigationFailed.
        Public Function Navigate(sourcePageType As Type, parameter As Object) As Boolean
            Dim page As Page = Nothing
            Try
                page = TryCast(Activator.CreateInstance(sourcePageType), Page)
            Catch ex As MissingMethodException
            End Try
            If page Is Nothing Then
                RaiseEvent NavigationFailed(Me, New NavigationFailedEventArgs With {.SourcePageType = sourcePageType})
                Return False
            End If
            Content = page
            page.OnNavigatedTo(New NavigationEventArgs)
            Return True
        End Function
    End Class
End Namespace
