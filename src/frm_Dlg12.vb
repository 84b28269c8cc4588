''' <summary>
''' Warning dialog that, when loaded, sets a fixed caption, fills both rich text boxes from shared
''' text values and beeps. OK and Cancel only set DialogResult, which closes the form when shown
''' with ShowDialog.
''' </summary>
Public Class frm_Dlg12

    Private Sub frm_Dlg12_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.Text = "Warning, - Data will be lost! (2)"

        Call ApplyLanguage()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

    End Sub

    Private Sub ApplyLanguage()

        Me.RichTextBox1.Text = txtF70T102
        Dim vbCRp2 As String = vbCrLf & vbCrLf

        Dim TT121 As String = txtF70T121
        Dim TT122 As String = txtF70T122
        Dim TT123 As String = txtF70T123
        Dim TT124 As String = txtF70T124

        ' The four values are joined with a blank line between each, so rtbox_1 shows four
        ' paragraphs; an empty value still leaves its breaks.
        rtbox_1.Text = TT121 & vbCRp2 & _
        TT122 & vbCRp2 & _
        TT123 & vbCRp2 & _
        TT124

    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' The caller reads OK from ShowDialog to go ahead.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
