''' <summary>
''' Splash screen shown modally at start: the program's title and version; it closes itself after
''' a moment so that loading goes on.
''' </summary>
Public Class frm_SplashScreen
    Inherits System.Windows.Forms.Form

    Private WithEvents tmrClose As New Timer With {.Interval = 1500}

    Public Sub New()
        Dim lblTitle As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Font = New Font("Tahoma", 14.0!, FontStyle.Bold),
            .Text = My.Application.Info.Title & vbCrLf & "Version " & My.Application.Info.Version.ToString(3)}
        Me.Controls.Add(lblTitle)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(320, 160)
        Me.ShowInTaskbar = False
    End Sub

    Private Sub frm_SplashScreen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        tmrClose.Start()
    End Sub

    Private Sub tmrClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        tmrClose.Stop()
        Me.Close()
    End Sub
End Class
