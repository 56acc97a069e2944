' Stand-in for the toolkit's CascadingTextBlock, whose package is not served here: the console
' stands for the window, so its text and its cascade are written there.
Namespace WinRTXamlToolkit.Controls
    Public Class CascadingTextBlock
        Inherits FrameworkElement

        Private _text As String

        ' The control is already on screen when the app sets this, so it asks for nothing more.
        Public Property AnimateOnLoaded As Boolean

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                Console.WriteLine(value)
            End Set
        End Property

        ' The letters of the text come in one after another, a short pause apart, on one line.
        Public Async Function BeginCascadingTransitionAsync() As Task
            For Each letter In Text
                Await Task.Delay(40)
                Console.Write(letter)
            Next
            Console.WriteLine()
        End Function
    End Class
End Namespace
