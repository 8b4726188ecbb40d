' Stands in for the Silverlight plug-in: it creates App and runs the dispatcher until stopped (Ctrl+C).
Module Program
    Sub Main()
        Dim app As New SL4_ParaParaTimer.App()
        System.Windows.Deployment.Current.Dispatcher.Run(TimeSpan.MaxValue)
    End Sub
End Module
