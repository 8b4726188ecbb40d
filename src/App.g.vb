' What Silverlight's build generates from App.xaml.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class App

    Public Sub InitializeComponent()
        System.Windows.Application.LoadComponent(Me, New System.Uri("/SL4ParaParaTimer;component/App.xaml", System.UriKind.Relative))
    End Sub

End Class
