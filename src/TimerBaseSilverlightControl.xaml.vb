''' <summary>
''' Loads its XAML-defined layout in the constructor and holds no other logic.
''' </summary>
Public Class TimerBaseSilverlightControl

    Public Sub New()

        ' この呼び出しは、デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

End Class
