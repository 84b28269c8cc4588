''' <summary>
''' Shows a choice among both riders, the first or the second, and on OK returns it through the
''' form's AccessibleName as "B", "1" or "2" before closing.
''' </summary>
Public Class frm_03TPIb

    Private Sub frm_03TPIb_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.btn_OK.Focus()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If rbtn_Both.Checked Then
            Me.AccessibleName = "B"
        ElseIf rbtn_1stRider.Checked Then
            Me.AccessibleName = "1"
        ElseIf rbtn_2ndRider.Checked Then
            Me.AccessibleName = "2"
        End If
        Me.Close()
    End Sub

    Private Sub frm_03TPIb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Preselecting Both makes "B" the default result.
        rbtn_Both.Checked = True
    End Sub

End Class
