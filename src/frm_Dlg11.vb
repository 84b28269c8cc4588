''' <summary>
''' Warns that data will be lost and asks the user to confirm. On Load it sets a fixed title, has
''' ApplyLanguage fill both text boxes and plays a system beep, and OK or Cancel then returns the
''' matching DialogResult for the caller to act on.
''' </summary>
Public Class frm_Dlg11
    Private Sub frm_Dlg11_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ("Warning, - Data will be lost! (1)")
        ApplyLanguage()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)
    End Sub
    Private Sub ApplyLanguage()
        RichTextBox1.Text = txtF69T102
        Dim tmpnewline As String = "" & vbCrLf & vbCrLf & ""
        Dim tmptext1 As String = txtF69T111
        Dim tmptext2 As String = txtF69T112
        Dim tmptext3 As String = txtF69T113
        Dim tmptext4 As String = txtF69T114
        ' Each joint adds two CRLF pairs, so a blank line separates the four message parts.
        rtbox_1.Text = "" & tmptext1 & tmpnewline & tmptext2 & tmpnewline & tmptext3 & tmpnewline & tmptext4 & ""
    End Sub
#Region "Click OK or Cancel"
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

End Class
