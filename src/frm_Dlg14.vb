''' <summary>
''' Third warning dialog in the set: loading it sets a caption, builds the message from the txtF72
''' texts and beeps. Neither button closes the form directly; each sets DialogResult, which ends a
''' modal ShowDialog call and hands back OK or Cancel.
''' </summary>
Public Class frm_Dlg14

    Private Sub frm_Dlg14_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.Text = "Warning, - Data will be lost! (4)"

        Call ApplyLanguage()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

    End Sub

    Private Sub ApplyLanguage()

        Me.RichTextBox1.Text = txtF72T102
        Dim vbCRp2 As String = vbCrLf & vbCrLf

        Dim TT141 As String = txtF72T141
        Dim TT142 As String = txtF72T142
        Dim TT143 As String = txtF72T143
        Dim TT144 As String = txtF72T144

        ' Same layout as the other warnings: four texts, with a blank line between each pair.
        rtbox_1.Text = TT141 & vbCRp2 & _
        TT142 & vbCRp2 & _
        TT143 & vbCRp2 & _
        TT144

    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' OK tells the caller to proceed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
