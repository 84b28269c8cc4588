' When the Close button is pressed, revalidates the form and then takes one of six confirmation
' paths, chosen by whether there are pending changes and whether validation left errors or
' warnings. Each path saves and closes with OK, closes with OK or Cancel without saving, or keeps
' the form open by leaving DialogResult unset. Error and warning summaries go through
' frm_ChOss1Msg, which gets a numeric mode plus Errors and Warnings; the plain cases use
' MessageBox.
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

#Region " oOo "

    ''' <summary>
    ''' Errors(0) and Warnings(0) are tested as flags. When the form is shown with ShowDialog,
    ''' assigning Me.DialogResult closes it and hands OK or Cancel to the caller, so a case that
    ''' assigns nothing keeps the form open.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Dim sCaption As String
        Dim sMsg1 As String
        Dim sMsg22 As String
        Dim sButtons As MessageBoxButtons
        Dim sIcon As MessageBoxIcon
        Dim MsgBoxResult As DialogResult
        ' Must run first so the pending flag and the Errors and Warnings entries match the current
        ' field values before any branch reads them.
        Call ValidateAllData()
        If ThisFormHavePendingChanges Then
            If Errors(0) Then
                ' Pending changes with errors offer no save: No discards them by closing with
                ' Cancel, and Yes keeps the form open.
                Dim wrkMSG As New frm_ChOss1Msg(3, Errors, Warnings)
                MsgBoxResult = wrkMSG.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here once its result has been read.
                wrkMSG.Dispose()
                Select Case MsgBoxResult
                    Case DialogResult.Yes
                    Case DialogResult.No
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Case Else
                        MsgBox("Internal Error 3")
                End Select
            ElseIf Warnings(0) Then
                ' Pending changes with only warnings: Yes saves anyway and closes with OK, No
                ' discards and closes with Cancel, and Cancel stays.
                Dim wrkMSG As New frm_ChOss1Msg(4, Errors, Warnings)
                MsgBoxResult = wrkMSG.ShowDialog()
                wrkMSG.Dispose()
                Select Case MsgBoxResult
                    Case DialogResult.Yes
                        Call SaveAllData()
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Case DialogResult.No
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Case DialogResult.Cancel
                    Case Else
                        MsgBox("Internal Error 4")
                End Select
            Else
                sCaption = "Saving Changes..."
                sMsg1 = "You have unsaved changes." & vbCrLf & vbCrLf
                sMsg22 = "Do you want to save these changes before Closing?"
                sButtons = MessageBoxButtons.YesNoCancel
                sIcon = MessageBoxIcon.Information
                ' Button3 is Cancel in YesNoCancel, so pressing Enter neither saves nor discards.
                MsgBoxResult = MessageBox.Show(sMsg1 & sMsg22, sCaption, sButtons, sIcon, _
                    MessageBoxDefaultButton.Button3)
                Select Case MsgBoxResult
                    Case DialogResult.Yes
                        Call SaveAllData()
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Case DialogResult.No
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Case DialogResult.Cancel
                    Case Else
                        MsgBox("Internal Error 5")
                End Select
            End If
        Else
            ' This branch treats errors with nothing pending as an internal error, and the form
            ' stays open.
            If Errors(0) Then
                MsgBox("Internal Error 6")
            ElseIf Warnings(0) Then
                Dim wrkMSG As New frm_ChOss1Msg(5, Errors, Warnings)
                MsgBoxResult = wrkMSG.ShowDialog()
                wrkMSG.Dispose()
                Select Case MsgBoxResult
                    Case DialogResult.Yes
                    Case DialogResult.No
                        ' Nothing is pending, but an earlier save may have written data; OK
                        ' reports that to the caller, and Cancel reports that nothing was saved.
                        ' The Yes case of the plain prompt below makes the same choice.
                        If ThisFormHaveSavedChanges Then
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        Else
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        End If
                    Case Else
                        MsgBox("Internal Error 7")
                End Select
            Else
                sCaption = "Closing..."
                sMsg1 = "Do you want to Close?"
                sButtons = MessageBoxButtons.YesNo
                sIcon = MessageBoxIcon.Information
                ' Button2 is No, so Enter keeps the form open.
                MsgBoxResult = MessageBox.Show(sMsg1, sCaption, sButtons, sIcon, _
                    MessageBoxDefaultButton.Button2)
                Select Case MsgBoxResult
                    Case DialogResult.Yes
                        If ThisFormHaveSavedChanges Then
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        Else
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        End If
                    Case DialogResult.No
                    Case Else
                        MsgBox("Internal Error 8")
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Button1.Click is also handled by Button1_Click_1, whose body is empty.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("Do not use")
    End Sub

    Private Sub lbl_Heading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Heading.Click

    End Sub

    Private Sub Handler_btn_AddExistingTPI_Click(ByVal Sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub Handler_btn_AddHeat_Click(ByVal Sender As Object, ByVal e As EventArgs)


    End Sub

    Private Sub Handler_btn_DelHeat_Click(ByVal Sender As Object, ByVal e As EventArgs)


    End Sub

    Private Sub Handler_btn_AddLine_Click(ByVal Sender As Object, ByVal e As EventArgs)


    End Sub

    Private Sub Handler_btn_DelLine_Click(ByVal Sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub CreateHeatButtons()
    End Sub

    Private Sub xCreateControls()


    End Sub

    Private Sub xDisposeControls()

    End Sub

    Private Sub xDisableButtons()


    End Sub

    Private Sub xEnableButtons()


    End Sub

    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
    End Sub

#End Region

End Class
