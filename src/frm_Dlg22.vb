''' <summary>
''' Yes/No dialog whose two buttons only set DialogResult, which closes the modal form and reports
''' the choice.
''' </summary>
Public Class frm_Dlg22

    Private Sub btn_Yes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Yes.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub btn_No_Click(sender As System.Object, e As System.EventArgs) Handles btn_No.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub
End Class
