' Shows a warning screen before the online score sheets are updated and offers three kinds of
' update, each opening its own modal dialog. Whatever that dialog returns becomes this form's
' DialogResult, so this form also closes with the same answer when it was shown modally. Cancel
' closes it with Cancel.
Imports BralaRa.M11
Imports BralaRa.M3b
Imports BralaRa.M15


Public Class frm_ChOss0

    Private Sub frm_ChOss0_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Centres the form across F0's width, 30 pixels from the top; for example, F0 at 1000 wide
        ' and this form at 400 gives x = 300.
        Me.Location = New Point(CInt(F0.Width / 2) - CInt(Me.Width / 2), 30)

        ApplyLanguage()

    End Sub

    Private Sub frm_ChOss0_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Runs on every activation, so focus returns to Cancel rather than to an update button.
        Me.btn_Cancel.Focus()

    End Sub

    Private Sub ApplyLanguage()

        Text = "Updating the Online Score Sheets"

        Dim strWarning As String

        ' Any other competition type leaves the button's designer text unchanged.
        Select Case Comp.Type
            Case "Ind" : btn_ChangeTPI.Text = txtComT031
            Case "Pair" : btn_ChangeTPI.Text = txtComT032
            Case "Team" : btn_ChangeTPI.Text = txtComT033
        End Select

        strWarning = "It is also highly recommended to create a backup of your SyveVel data before you make " & _
                    "any updates to the Online Score Sheets. This is done from the main menu 'File – Backup'."

        rtbox_Warning.Text = txtF20T301 & vbCrLf & vbCrLf & _
                             txtF20T302 & vbCrLf & vbCrLf & _
                             txtF20T303 & vbCrLf & vbCrLf & _
                             strWarning & vbCrLf & vbCrLf & _
                             txtF20T304 & vbCrLf & vbCrLf & vbCrLf & _
                             txtF20T305

    End Sub

    Private Sub btn_ChangeTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangeTPI.Click

        Using fChOss1 As New frm_ChOss1

            ' The child dialog's result is passed straight up as this form's own.
            Me.DialogResult = fChOss1.ShowDialog()

        End Using

    End Sub

    Private Sub btn_ChangeRaces_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangeRaces.Click

        Dim fChOss2 As New frm_ChOss2

        Me.DialogResult = fChOss2.ShowDialog()

    End Sub

    Private Sub btn_ChangePoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangePoints.Click

        Dim fChOss3 As New frm_ChOss3

        Me.DialogResult = fChOss3.ShowDialog()

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
