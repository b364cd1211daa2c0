' Splash form that closes itself three seconds after it is first shown. It uses a WinForms timer
' created in the Shown handler and stopped on its first tick.
Partial Public Class frmSplash
    Private Timer1 As System.Windows.Forms.Timer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmSplash_Shown(ByVal sender As Object, ByVal e As EventArgs)
        Timer1 = New System.Windows.Forms.Timer()
        Timer1.Interval = 3000
        Timer1.Start()
        AddHandler Timer1.Tick, New System.EventHandler(AddressOf Me.Timer1_Tick)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Timer1.Stop()
        Close()
    End Sub
End Class
