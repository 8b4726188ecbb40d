' Counts seconds from 0 to 59 in a loop: a one-second DispatcherTimer started on load advances the
' counter, fills the four text blocks of myNumber and replays its Storyboard1.
Imports System.Windows
Imports System.Windows.Threading

Public Class MainPage

    Private no As Integer = 0

    Private Sub MainPage_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        ' timer
        Dim myTimer As New DispatcherTimer
        AddHandler myTimer.Tick, AddressOf myTimer_Tick
        myTimer.Interval = TimeSpan.FromSeconds(1.0)
        myTimer.Start()
    End Sub

    Private Sub myTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        no += 1
        ' Wrapping at 60 keeps no within 0 to 59, so the text blocks always show two digits.
        If no = 60 Then no = 0

        ' Cards 1 and 3 get the next count, cards 2 and 4 get no; 7 gives 08 and 07, 59 gives 00 and 59.
        Me.myNumber.TextBlock1.Text = ((no + 1) Mod 60).ToString("00")
        Me.myNumber.TextBlock2.Text = no.ToString("00")
        Me.myNumber.TextBlock3.Text = ((no + 1) Mod 60).ToString("00")
        Me.myNumber.TextBlock4.Text = no.ToString("00")

        Me.myNumber.Storyboard1.Begin()

    End Sub
End Class
