''' <summary>
''' Modal notice shown after a bulk read of Registration Forms when some files were skipped. The
''' caller shows the detailed lists in message boxes after this closes.
''' </summary>
Public Class frm_TPI_RW

    Private Sub frm_TPI_RW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplyLanguage()
    End Sub

    Private Sub ApplyLanguage()
        Me.Text = txtF52T101
        lbl_Heading.Text = txtF52T101
        btn_OK.Text = txtComT010
        tbox_Info.Text = txtF52T111 & vbCrLf & txtF52T121 & vbCrLf & vbCrLf &
                         txtF52T131 & vbCrLf & txtF52T141 & vbCrLf & txtF52T151 & vbCrLf & txtF52T161 & vbCrLf & vbCrLf &
                         txtF52T171 & vbCrLf & txtF52T181 & vbCrLf & txtF52T191 & vbCrLf & vbCrLf &
                         txtF52T201
    End Sub

    Private Sub frm_TPI_RW_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        btn_OK.Focus()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
