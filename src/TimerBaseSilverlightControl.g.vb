' What Silverlight's build generates from TimerBaseSilverlightControl.xaml.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class TimerBaseSilverlightControl
    Inherits System.Windows.Controls.UserControl

    Friend TextBlock1 As System.Windows.Controls.TextBlock
    Friend TextBlock2 As System.Windows.Controls.TextBlock
    Friend TextBlock3 As System.Windows.Controls.TextBlock
    Friend TextBlock4 As System.Windows.Controls.TextBlock
    Friend Storyboard1 As System.Windows.Media.Animation.Storyboard

    Public Sub InitializeComponent()
        System.Windows.Application.LoadComponent(Me, New System.Uri("/SL4ParaParaTimer;component/TimerBaseSilverlightControl.xaml", System.UriKind.Relative))
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"), System.Windows.Controls.TextBlock)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"), System.Windows.Controls.TextBlock)
        Me.TextBlock3 = CType(Me.FindName("TextBlock3"), System.Windows.Controls.TextBlock)
        Me.TextBlock4 = CType(Me.FindName("TextBlock4"), System.Windows.Controls.TextBlock)
        Me.Storyboard1 = CType(Me.FindName("Storyboard1"), System.Windows.Media.Animation.Storyboard)
    End Sub

End Class
