' One class, so the tests run one at a time: they share the stand-in's dispatcher.
Public Class TimerTests

    ''' <summary>
    ''' Joins the Text of TextBlock1 to TextBlock4 in myNumber with single spaces; timer is typed
    ''' Object, so these calls bind late.
    ''' </summary>
    Private Shared Function Cards(ByVal app As App) As String
        Dim timer = CType(app.RootVisual, MainPage).FindName("myNumber")
        Return String.Join(" ", From n In {1, 2, 3, 4} Select timer.FindName("TextBlock" & n).Text)
    End Function

    <Fact>
    Public Sub StartsAndCountsOnceASecond()
        Dim app As New App()
        ' Run first drains the queued Startup and Loaded callbacks, then raises any timer whose
        ' Due has passed, until 1.5 seconds elapse.
        Deployment.Current.Dispatcher.Run(TimeSpan.FromSeconds(1.5))
        Assert.Equal("02 01 02 01", Cards(app))
    End Sub

    <Fact>
    Public Sub CountGoesRoundFrom59To0()
        Dim app As New App()
        ' A short run lets the queued Startup be raised before RootVisual is read.
        Deployment.Current.Dispatcher.Run(TimeSpan.FromSeconds(0.2))
        GetType(MainPage).GetField("no", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(app.RootVisual, 58)
        Deployment.Current.Dispatcher.Run(TimeSpan.FromSeconds(1.0))
        Assert.Equal("00 59 00 59", Cards(app))
        Deployment.Current.Dispatcher.Run(TimeSpan.FromSeconds(1.0))
        Assert.Equal("01 00 01 00", Cards(app))
    End Sub

    <Fact>
    Public Sub ReportsAnUnhandledExceptionToThePageAndGoesOn()
        Dim errors As New IO.StringWriter()
        Console.SetError(errors)
        Dim app As New App()
        ' Queued behind the Startup call from App's constructor; since Dispatcher.Invoke rethrows
        ' unless a handler sets Handled, the later card check shows the run continued.
        Deployment.Current.Dispatcher.BeginInvoke(New Action(Sub() Throw New InvalidOperationException("a ""quoted"" word" & vbCrLf & "next line")))
        Deployment.Current.Dispatcher.Run(TimeSpan.FromSeconds(1.5))
        Assert.Contains("throw new Error(""Unhandled Error in Silverlight Application a 'quoted' word\nnext line", errors.ToString())
        Assert.Equal("02 01 02 01", Cards(app))
    End Sub

End Class
