' Stand-in for the Silverlight 4 plug-in's runtime, not the runtime itself: only the members that
' SL4_ParaParaTimer calls. It draws nothing; each change the screen would show is written as one
' line to standard output, and HtmlPage.Window.Eval writes its script to standard error.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Threading

Namespace System.Windows

    Public Class DependencyObject
        Friend Name As String
    End Class

    Public Class UIElement
        Inherits DependencyObject
    End Class

    Public Class FrameworkElement
        Inherits UIElement

        Friend ReadOnly Names As New Dictionary(Of String, Object)

        Public Event Loaded As EventHandler(Of RoutedEventArgs)

        Public Function FindName(ByVal name As String) As Object
            Return Names(name)
        End Function

        Friend Sub OnLoaded()
            RaiseEvent Loaded(Me, New RoutedEventArgs())
        End Sub
    End Class

    Public Class RoutedEventArgs
        Inherits EventArgs
    End Class

    Public Class StartupEventArgs
        Inherits EventArgs
    End Class

    Public Class ApplicationUnhandledExceptionEventArgs
        Inherits EventArgs

        Public Sub New(ByVal exceptionObject As Exception)
            Me.ExceptionObject = exceptionObject
        End Sub

        Public ReadOnly Property ExceptionObject As Exception
        Public Property Handled As Boolean
    End Class

    Public Class Deployment
        Public Shared ReadOnly Property Current As New Deployment
        Public ReadOnly Property Dispatcher As New Dispatcher
    End Class

    Public Class Application
        Private _rootVisual As UIElement

        Public Event Startup As EventHandler(Of StartupEventArgs)
        Public Event [Exit] As EventHandler
        Public Event UnhandledException As EventHandler(Of ApplicationUnhandledExceptionEventArgs)

        Public Shared Property Current As Application

        Public Sub New()
            Current = Me
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Sub() RaiseEvent Startup(Me, New StartupEventArgs())))
        End Sub

        ' Setting it shows the element, so the plug-in raises its Loaded.
        Public Property RootVisual As UIElement
            Get
                Return _rootVisual
            End Get
            Set(ByVal value As UIElement)
                _rootVisual = value
                Deployment.Current.Dispatcher.BeginInvoke(New Action(AddressOf DirectCast(value, FrameworkElement).OnLoaded))
            End Set
        End Property

        ' Returns whether the handlers marked the exception handled.
        Friend Function OnUnhandledException(ByVal ex As Exception) As Boolean
            Dim e As New ApplicationUnhandledExceptionEventArgs(ex)
            RaiseEvent UnhandledException(Me, e)
            Return e.Handled
        End Function

        ' Reads "/Assembly;component/File.xaml" from the assembly's embedded resources and creates each
        ' named element whose type this stand-in or the program holds; others (Grid, Border) are passed over.
        Public Shared Sub LoadComponent(ByVal component As Object, ByVal resourceLocator As Uri)
            Dim path = resourceLocator.OriginalString
            Dim split = path.IndexOf(";component/")
            Dim program = Assembly.Load(path.Substring(1, split - 1))
            Dim xaml = XDocument.Load(program.GetManifestResourceStream(path.Substring(split + 11)))
            For Each element In xaml.Root.Descendants()
                Dim name = element.Attribute(XName.Get("Name", "http://schemas.microsoft.com/winfx/2006/xaml"))
                Dim ns = element.Name.NamespaceName
                Dim type = If(ns.StartsWith("clr-namespace:"),
                              program.GetType(ns.Substring(14) & "." & element.Name.LocalName),
                              GetType(Application).Assembly.GetTypes().FirstOrDefault(Function(t) t.Name = element.Name.LocalName))
                If name IsNot Nothing AndAlso type IsNot Nothing Then
                    Dim created = DirectCast(Activator.CreateInstance(type), DependencyObject)
                    created.Name = name.Value
                    DirectCast(component, FrameworkElement).Names(name.Value) = created
                End If
            Next
        End Sub
    End Class

End Namespace

Namespace System.Windows.Controls

    Public Class UserControl
        Inherits FrameworkElement
    End Class

    Public Class TextBlock
        Inherits FrameworkElement

        Private _text As String

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                Console.WriteLine(Name & " " & value)
            End Set
        End Property
    End Class

End Namespace

Namespace System.Windows.Media.Animation

    Public Class Storyboard
        Inherits DependencyObject

        Public Sub Begin()
            Console.WriteLine(Name & " begun")
        End Sub
    End Class

End Namespace

Namespace System.Windows.Threading

    ' The plug-in's UI thread: Run runs queued calls and due timers on the calling thread, one at a time.
    Public Class Dispatcher
        Private ReadOnly queue As New Queue(Of Action)
        Friend ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
        Friend ReadOnly Timers As New List(Of DispatcherTimer)

        Public Sub BeginInvoke(ByVal d As [Delegate], ByVal ParamArray args As Object())
            queue.Enqueue(Sub() d.Method.Invoke(d.Target, BindingFlags.DoNotWrapExceptions, Nothing, args, Nothing))
        End Sub

        ' Runs for the given time (TimeSpan.MaxValue: until the process is stopped).
        Public Sub Run(ByVal time As TimeSpan)
            Dim watch = Stopwatch.StartNew()
            While watch.Elapsed < time
                Dim timer = Timers.Find(Function(t) t.Due <= Clock.Elapsed)
                If queue.Count > 0 Then
                    Invoke(queue.Dequeue())
                ElseIf timer IsNot Nothing Then
                    timer.Due = Clock.Elapsed + timer.Interval
                    Invoke(AddressOf timer.OnTick)
                Else
                    Thread.Sleep(1)
                End If
            End While
        End Sub

        ' An exception that escapes a callback goes to Application.UnhandledException; unhandled, it ends the run.
        Private Sub Invoke(ByVal callback As Action)
            Try
                callback()
            Catch ex As Exception
                If Not Application.Current.OnUnhandledException(ex) Then Throw
            End Try
        End Sub
    End Class

    Public Class DispatcherTimer
        Friend Due As TimeSpan

        Public Property Interval As TimeSpan
        Public Event Tick As EventHandler

        Public Sub Start()
            Due = Deployment.Current.Dispatcher.Clock.Elapsed + Interval
            Deployment.Current.Dispatcher.Timers.Add(Me)
        End Sub

        Friend Sub OnTick()
            RaiseEvent Tick(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace System.Windows.Browser

    Public Class HtmlPage
        Public Shared ReadOnly Property Window As New HtmlWindow
    End Class

    ' Stands in for the browser: the script goes to standard error, where a script console would show it.
    Public Class HtmlWindow
        Public Function Eval(ByVal code As String) As Object
            Console.Error.WriteLine(code)
            Return Nothing
        End Function
    End Class

End Namespace
