Option Strict Off
Option Explicit On
Public Class PleaseWait


    Private Sub PleaseWait_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        lbl_Dummy.Focus()
        ' Update paints invalidated areas right away instead of waiting for the message loop's
        ' paint messages.
        Me.Update()
    End Sub

    Private Sub PleaseWait_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
