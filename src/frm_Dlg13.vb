''' <summary>
''' Second warning dialog of the same form: on load it sets its own caption, puts the txtF71 texts
''' into both rich text boxes and plays the system beep. The user's choice reaches the caller only
''' through DialogResult, set by the OK and Cancel buttons.
''' </summary>
Public Class frm_Dlg13

    Private Sub frm_Dlg13_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.Text = "Warning, - Data will be lost! (3)"

        Call ApplyLanguage()

        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

    End Sub

    Private Sub ApplyLanguage()

        Me.RichTextBox1.Text = txtF71T102
        Dim vbCRp2 As String = vbCrLf & vbCrLf

        Dim TT131 As String = txtF71T131
        Dim TT132 As String = txtF71T132
        Dim TT133 As String = txtF71T133
        Dim TT134 As String = txtF71T134

        ' Each part is followed by two line breaks except the last, giving blank-line separated
        ' paragraphs.
        rtbox_1.Text = TT131 & vbCRp2 & _
        TT132 & vbCRp2 & _
        TT133 & vbCRp2 & _
        TT134

    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        ' Cancel makes ShowDialog return Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
