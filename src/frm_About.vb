' Shows an about box with captions taken from shared text fields and shared version and build
' values, centred over MyMdiClient when it loads. Clicking the form, the close button or most of
' the labels sets DialogResult to Cancel, which closes the box when it was opened with ShowDialog.
' Double-clicking two labels flips shared test flags that live outside this form, so the new
' setting lasts after the box closes. The licence button opens a second modal dialog on top of
' this one.
Option Explicit On
Public Class frm_About


    Private Sub frm_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        '==== ALL the user Setting items!
        Me.btn_Licence.Font = New Font("Arial", 12.0!)
        Me.btn_Close.Font = New Font("Arial", 12.0!)
        ApplyLanguage()
        'set the location of the form
        Me.Location = New Point(CInt((MyMdiClient.Width - Me.Width) / 2), CInt((MyMdiClient.Height - Me.Height) / 2))
    End Sub
    Private Sub ApplyLanguage()
        Dim myCrLf As String
        myCrLf = vbCrLf + vbCrLf
        Me.Text = txtF89T101
        Me.lbl_SyveVel.Text = txtF89T111
        ' The word "Version" is a literal here, so unlike the other captions it is not taken from
        ' the shared language text.
        Me.lbl_Version.Text = "Version " & sp_thisGP_VersionDotReleaseDotFix
        Me.lbl_Build.Text = "Build: " & CStr(sp_thisGP_BuildNum)
        Me.lbl_Me.Text = txtF89T131
        Me.lbl_MeEmail.Text = txtF89T132
        Me.btn_Close.Text = txtF89T171
        Me.lbl_Copywrite.Text = txtF89T181
    End Sub

    Private Sub frm_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' A click on the form's background dismisses the box in the same way as the close button.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lbl_SyveVel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_SyveVel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub lbl_Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Version.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub lbl_Build_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Build.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub lbl_Me_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Me.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub lbl_MeEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_MeEmail.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub tbox_Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub lbl_Copywrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Copywrite.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lbl_DevelopmentPhase_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lbl_DevelopmentPhase.MouseDoubleClick
        ' Each double-click inverts the shared flag and reports the new state, so a second
        ' double-click restores the earlier setting.
        If spDevelopmentPhase Then
            spDevelopmentPhase = False
            MsgBox("Test mode is off")
        Else
            spDevelopmentPhase = True
            MsgBox("Test mode is on!")
        End If
    End Sub

    Private Sub lbl_TestDataInput_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lbl_TestDataInput.MouseDoubleClick
        If sp_TestDataInput Then
            sp_TestDataInput = False
            MsgBox("Testing of data input is off")
        Else
            sp_TestDataInput = True
            MsgBox("Testing of data input is on!")
        End If
    End Sub

    Private Sub btn_Licence_Click(sender As Object, e As EventArgs) Handles btn_Licence.Click

        Dim license As New frm_Licence()
        license.ShowDialog()
        ' A form shown with ShowDialog is only hidden when it closes, so it is disposed here to
        ' release it.
        license.Dispose()

    End Sub
End Class
