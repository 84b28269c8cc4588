''' <summary>
''' Form with an empty load handler, so it has no behavior yet.
''' </summary>
Public Class frm_MsgBroughtForward

    Private Sub frm_MsgBroughtForward_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
