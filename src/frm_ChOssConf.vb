''' <summary>
''' Shows a confirmation whose title and message depend on whether the type is "OK" or "Cancel", and
''' returns the user's "do not show again" choice. The constructor keeps the caller's one-element
''' Boolean array itself, so element 0, set when OK is pressed, is visible to the caller afterwards.
''' </summary>
Public Class frm_ChOssConf
#Region "Variables"
    Dim wrk_DisableConfirmation(0) As Boolean
    Dim wrk_ConfirmationType As String
#End Region
#Region "Constructors"
    Public Sub New(ByVal new_ConfirmationType As String, ByRef new_DisableConfirmation() As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrk_ConfirmationType = new_ConfirmationType
        wrk_DisableConfirmation = new_DisableConfirmation
    End Sub
#End Region
#Region "Private Subs"
    Private Sub ChOssConf_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chbox_DisableConfirmation.Text = "In the future, do not display these confirmation prompts."
        'Depending on the type of confirmation make appropriate translation here
        If wrk_ConfirmationType = "OK" Then
            Me.Text = "Update confirmed"
            lbl_Message.Text = "Remember to save your changes before returning to the Online Score Sheets."
        Else
            If wrk_ConfirmationType = "Cancel" Then
                Me.Text = "Update declined"
                lbl_Message.Text = "No update was made!"
            Else
                ' Any other type shows this error and keeps the designer's title and message.
                MsgBox("Internal ERROR in ChOssConf_Load")
            End If
        End If
    End Sub
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        ' Only this button records the checkbox; closing any other way leaves element 0 as the
        ' caller set it.
        wrk_DisableConfirmation(0) = chbox_DisableConfirmation.Checked
        Me.Close()
    End Sub
#End Region
End Class
