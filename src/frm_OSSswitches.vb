''' <summary>
''' Modal dialog for the six score sheet switches. The caller puts them in AccessibleName as six
''' "True"/"False" texts joined by commas (TotalsOnly, PosMode, CountBack, AutoUpload,
''' AssistLiveStream, TestMode) and reads the same field back after ShowDialog; Cancel leaves it
''' unchanged. AccessibleDescription holds "SessionStarted(1),SessionClosed(last session)".
''' </summary>
Public Class frm_OSSswitches

    Private Sub frm_OSSswitches_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Switch() As String
        Dim State() As String

        chbox_CountBack.Text = txtF05T252
        chbox_AutoUploadCurHeat.Text = txtF05T254
        chbox_PosMode.Text = txtF05T256
        chbox_OSSTestMode.Text = txtF05T251
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011

        Switch = Me.AccessibleName.Split(New [Char]() {","c})
        chbox_TotalsOnly.Checked = CBool(Switch(0))
        chbox_PosMode.Checked = CBool(Switch(1))
        chbox_CountBack.Checked = CBool(Switch(2))
        chbox_AutoUploadCurHeat.Checked = CBool(Switch(3))
        chbox_AssistLiveStream.Checked = CBool(Switch(4))
        chbox_OSSTestMode.Checked = CBool(Switch(5))

        ' Totals Only cannot change once session 1 has started, and Count Back not once the last
        ' session is closed.
        State = Me.AccessibleDescription.Split(New [Char]() {","c})
        chbox_TotalsOnly.Enabled = Not CBool(State(0))
        chbox_CountBack.Enabled = Not CBool(State(1))
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.AccessibleName = CStr(chbox_TotalsOnly.Checked) + "," +
                            CStr(chbox_PosMode.Checked) + "," +
                            CStr(chbox_CountBack.Checked) + "," +
                            CStr(chbox_AutoUploadCurHeat.Checked) + "," +
                            CStr(chbox_AssistLiveStream.Checked) + "," +
                            CStr(chbox_OSSTestMode.Checked)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
