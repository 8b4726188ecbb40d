' What Silverlight's build generates from MainPage.xaml.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MainPage
    Inherits System.Windows.Controls.UserControl

    Friend myNumber As TimerBaseSilverlightControl

    Public Sub InitializeComponent()
        System.Windows.Application.LoadComponent(Me, New System.Uri("/SL4ParaParaTimer;component/MainPage.xaml", System.UriKind.Relative))
        Me.myNumber = CType(Me.FindName("myNumber"), TimerBaseSilverlightControl)
    End Sub

End Class
