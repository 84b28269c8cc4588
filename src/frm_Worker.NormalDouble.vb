' Handles the Normal and Double radio buttons of the three line groups (Ses, SF, Fin) on the
' worker form, so the user can choose how many lines a group uses. Each handler ignores the event
' from the button being unchecked and then gets a confirmation, taking OK without asking while the
' form is loading or once the user has turned the prompt off. On OK it clears the group's numeric
' line-count combo, sets which populate combos are enabled, redraws the worker boxes, saves the
' company file unless the form is loading, and takes a list snapshot. On Cancel it rebuilds the
' group's radio buttons and combo from the stored AP or AR values in Comp. DisableReset is set
' while it does this, so the Checked changes it makes do not start the handler again.
Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

#Region "Normal/Double"
    Private Sub rbtn_Normal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_NormalSes.CheckedChanged, rbtn_NormalSF.CheckedChanged, rbtn_NormalFin.CheckedChanged
        ' The cast assumes sender is a RadioButton, which holds because only the three Normal
        ' buttons are wired to this handler.
        Dim MyName As String = CType(sender, RadioButton).Name

        ' CheckedChanged fires both on the button that loses its check and on the one that gains
        ' it. Only the newly checked button goes further. For example, moving Ses from Double to
        ' Normal runs both handlers, and only this one proceeds.
        If MyName = "rbtn_NormalSes" Then
            If rbtn_NormalSes.Checked = False Then Exit Sub
        ElseIf MyName = "rbtn_NormalSF" Then
            If rbtn_NormalSF.Checked = False Then Exit Sub
        ElseIf MyName = "rbtn_NormalFin" Then
            If rbtn_NormalFin.Checked = False Then Exit Sub
        ElseIf tpAutoTest = True Then
            MsgBox("ERROR")
        End If

        Dim UserResponce As DialogResult = DialogResult.None
        Dim Title As String = "Normal number of lines has been selected"

        ' DisableReset is true while the Cancel branch below restores the buttons. Returning here
        ' stops those restoring assignments from opening the confirmation dialog again or saving.
        If DisableReset = True Then Exit Sub

        ' Changes made while the form loads are accepted without a prompt, and the save step below
        ' is skipped for them.
        If sp_FormIsLoading(FormNum) = True Then
            UserResponce = DialogResult.OK
        ElseIf UserResponce <> DialogResult.Cancel Then

            If spDisSaveMsg1 = True Then
                UserResponce = System.Windows.Forms.DialogResult.OK
            Else
                ' A one-element array is passed so the dialog can write the user's "don't show
                ' again" choice into element 0. The value is read back after ShowDialog returns.
                Dim IgnoreMessage(0) As Boolean

                Dim frm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name & FormType, "N/A", Title, IgnoreMessage)
                UserResponce = frm.ShowDialog
                frm.Dispose()

                ' Once set, spDisSaveMsg1 skips the dialog for later Normal and Double changes,
                ' which are then treated as OK.
                If IgnoreMessage(0) = True Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.OK Then
            If MyName = "rbtn_NormalSes" Then
                ' Normal replaces an explicit line count, so the count combo is cleared. Only the
                ' first populate combo stays enabled, while Double enables both.
                cbox_NumLinesSes.SelectedIndex = -1
                cbox_1stPopulateSes.Enabled = True
                cbox_2ndPopulateSes.Enabled = False
            ElseIf MyName = "rbtn_NormalSF" Then
                cbox_NumLinesSF.SelectedIndex = -1
                cbox_1stPopulateSF.Enabled = True
                cbox_2ndPopulateSF.Enabled = False
            ElseIf MyName = "rbtn_NormalFin" Then
                cbox_NumLinesFin.SelectedIndex = -1
                cbox_1stPopulateFin.Enabled = True
                cbox_2ndPopulateFin.Enabled = False
            ElseIf tpAutoTest = True Then
                MsgBox("ERROR")
            End If

            ' The worker boxes are redrawn after the combo states change so they reflect the new
            ' line mode.
            DisplayWorkerBoxes()

            ' Outside loading, the form is marked saved, the first-time defaults are stored and
            ' the company file is written straight away.
            If sp_FormIsLoading(FormNum) = False Then
                Comp.FormIsSaved(FormNum) = True
                SaveFirstTimeDefaultValues()
                WriteCompFile(sp_CompFileName)
            End If

            DumpListSnapShot()

            ' Focus moves to the first session label once the change is applied.
            lbl_Session(1).Focus()

        ElseIf UserResponce = DialogResult.Cancel Then
            ' Set before any Checked assignment below, because each assignment can raise
            ' CheckedChanged on these same handlers.
            DisableReset = True

            If MyName = "rbtn_NormalSes" Then
                ' For an AR form these AP lines clear both buttons and the combo, and the AR block
                ' then sets the stored state. Example: with FormType "AR" and ArLinesSes "Double",
                ' Normal ends up unchecked, Double ends up checked and the combo index is -1.
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Normal" Then rbtn_NormalSes.Checked = True Else rbtn_NormalSes.Checked = False
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Double" Then rbtn_DoubleSes.Checked = True Else rbtn_DoubleSes.Checked = False
                ' A numeric stored value means an explicit line count, so it goes back into the
                ' combo text instead of into either radio button.
                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSes) Then cbox_NumLinesSes.Text = Comp.ApLinesSes Else cbox_NumLinesSes.SelectedIndex = -1

                If FormType = "AR" Then
                    If FormType = "AR" AndAlso Comp.ArLinesSes = "Normal" Then rbtn_NormalSes.Checked = True Else rbtn_NormalSes.Checked = False
                    If FormType = "AR" AndAlso Comp.ArLinesSes = "Double" Then rbtn_DoubleSes.Checked = True Else rbtn_DoubleSes.Checked = False
                    If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSes) Then cbox_NumLinesSes.Text = Comp.ArLinesSes Else cbox_NumLinesSes.SelectedIndex = -1
                End If
            ElseIf MyName = "rbtn_NormalSF" Then
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Normal" Then rbtn_NormalSF.Checked = True Else rbtn_NormalSF.Checked = False
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Double" Then rbtn_DoubleSF.Checked = True Else rbtn_DoubleSF.Checked = False
                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSF) Then cbox_NumLinesSF.Text = Comp.ApLinesSF Else cbox_NumLinesSF.SelectedIndex = -1

                If FormType = "AR" Then
                    If FormType = "AR" AndAlso Comp.ArLinesSF = "Normal" Then rbtn_NormalSF.Checked = True Else rbtn_NormalSF.Checked = False
                    If FormType = "AR" AndAlso Comp.ArLinesSF = "Double" Then rbtn_DoubleSF.Checked = True Else rbtn_DoubleSF.Checked = False
                    If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSF) Then cbox_NumLinesSF.Text = Comp.ArLinesSF Else cbox_NumLinesSF.SelectedIndex = -1
                End If
            ElseIf MyName = "rbtn_NormalFin" Then
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Normal" Then rbtn_NormalFin.Checked = True Else rbtn_NormalFin.Checked = False
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Double" Then rbtn_DoubleFin.Checked = True Else rbtn_DoubleFin.Checked = False
                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesFin) Then cbox_NumLinesFin.Text = Comp.ApLinesFin Else cbox_NumLinesFin.SelectedIndex = -1

                If FormType = "AR" Then
                    If FormType = "AR" AndAlso Comp.ArLinesFin = "Normal" Then rbtn_NormalFin.Checked = True Else rbtn_NormalFin.Checked = False
                    If FormType = "AR" AndAlso Comp.ArLinesFin = "Double" Then rbtn_DoubleFin.Checked = True Else rbtn_DoubleFin.Checked = False
                    If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesFin) Then cbox_NumLinesFin.Text = Comp.ArLinesFin Else cbox_NumLinesFin.SelectedIndex = -1
                End If
            ElseIf tpAutoTest = True Then
                MsgBox("ERROR")
            End If

            ' The guard is released only after every restoring assignment has run, so later user
            ' clicks prompt as usual.
            DisableReset = False
        Else
            ' Any result other than OK or Cancel only shows this message, and nothing is changed
            ' or restored.
            MsgBox("Internal Error! Invalid UserResponce in <" & Title & ">" & vbNewLine & _
                   vbNewLine & "UserResponce = " & CInt(UserResponce))
        End If
    End Sub

    ''' <summary>
    ''' Works like the Normal handler, with the same prompt, guard, save and Cancel restore, and is
    ''' wired only to the three Double buttons. On OK it enables both populate combos of the group
    ''' instead of only the first.
    ''' </summary>
    Private Sub rbtn_Double_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_DoubleSes.CheckedChanged, rbtn_DoubleSF.CheckedChanged, rbtn_DoubleFin.CheckedChanged
        Dim MyName As String = CType(sender, RadioButton).Name

        ' Only the button that has just become checked goes further; the one being unchecked
        ' returns here.
        If MyName = "rbtn_DoubleSes" Then
            If rbtn_DoubleSes.Checked = False Then Exit Sub
        ElseIf MyName = "rbtn_DoubleSF" Then
            If rbtn_DoubleSF.Checked = False Then Exit Sub
        ElseIf MyName = "rbtn_DoubleFin" Then
            If rbtn_DoubleFin.Checked = False Then Exit Sub
        ElseIf tpAutoTest = True Then
            MsgBox("ERROR")
        End If

        Dim UserResponce As DialogResult = DialogResult.None
        Dim Title As String = "Doubel number of lines has been selected"

        ' The Cancel restore below sets these buttons' Checked values, so this early return keeps
        ' those changes from prompting again.
        If DisableReset = True Then Exit Sub

        If sp_FormIsLoading(FormNum) = True Then
            UserResponce = DialogResult.OK
        ElseIf UserResponce <> DialogResult.Cancel Then

            If spDisSaveMsg1 = True Then
                UserResponce = System.Windows.Forms.DialogResult.OK
            Else
                Dim IgnoreMessage(0) As Boolean

                Dim frm As frm_SaveConfirm2 = New frm_SaveConfirm2(Me.Name & FormType, "N/A", Title, IgnoreMessage)
                UserResponce = frm.ShowDialog
                frm.Dispose()

                ' Turning off the prompt here also affects the Normal handler, because both read
                ' spDisSaveMsg1.
                If IgnoreMessage(0) = True Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.OK Then
            If MyName = "rbtn_DoubleSes" Then
                cbox_NumLinesSes.SelectedIndex = -1
                cbox_1stPopulateSes.Enabled = True
                ' Double enables the second populate combo as well as the first, and it also
                ' clears any explicit line count.
                cbox_2ndPopulateSes.Enabled = True
            ElseIf MyName = "rbtn_DoubleSF" Then
                cbox_NumLinesSF.SelectedIndex = -1
                cbox_1stPopulateSF.Enabled = True
                cbox_2ndPopulateSF.Enabled = True
            ElseIf MyName = "rbtn_DoubleFin" Then
                cbox_NumLinesFin.SelectedIndex = -1
                cbox_1stPopulateFin.Enabled = True
                cbox_2ndPopulateFin.Enabled = True
            ElseIf tpAutoTest = True Then
                MsgBox("ERROR")
            End If

            DisplayWorkerBoxes()

            ' Saving is skipped during loading, just as in the Normal handler.
            If sp_FormIsLoading(FormNum) = False Then
                Comp.FormIsSaved(FormNum) = True
                SaveFirstTimeDefaultValues()
                WriteCompFile(sp_CompFileName)
            End If

            DumpListSnapShot()

            lbl_Session(1).Focus()

        ElseIf UserResponce = System.Windows.Forms.DialogResult.Cancel Then
            ' Keeps the Checked assignments below from running this handler again with a prompt.
            DisableReset = True

            If MyName = "rbtn_DoubleSes" Then
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Normal" Then rbtn_NormalSes.Checked = True Else rbtn_NormalSes.Checked = False
                ' If the stored value is neither "Normal" nor "Double", both buttons are
                ' unchecked. A numeric stored value is then put back into the count combo on the
                ' next line.
                If FormType = "AP" AndAlso Comp.ApLinesSes = "Double" Then rbtn_DoubleSes.Checked = True Else rbtn_DoubleSes.Checked = False
                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSes) Then cbox_NumLinesSes.Text = Comp.ApLinesSes Else cbox_NumLinesSes.SelectedIndex = -1

                ' For AR forms the AP lines above have already cleared the controls, and this
                ' block puts back the AR state.
                If FormType = "AR" Then
                    If FormType = "AR" AndAlso Comp.ArLinesSes = "Normal" Then rbtn_NormalSes.Checked = True Else rbtn_NormalSes.Checked = False
                    If FormType = "AR" AndAlso Comp.ArLinesSes = "Double" Then rbtn_DoubleSes.Checked = True Else rbtn_DoubleSes.Checked = False
                    If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSes) Then cbox_NumLinesSes.Text = Comp.ArLinesSes Else cbox_NumLinesSes.SelectedIndex = -1
                End If
            ElseIf MyName = "rbtn_DoubleSF" Then
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Normal" Then rbtn_NormalSF.Checked = True Else rbtn_NormalSF.Checked = False
                If FormType = "AP" AndAlso Comp.ApLinesSF = "Double" Then rbtn_DoubleSF.Checked = True Else rbtn_DoubleSF.Checked = False
                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSF) Then cbox_NumLinesSF.Text = Comp.ApLinesSF Else cbox_NumLinesSF.SelectedIndex = -1

                If FormType = "AR" Then
                    If FormType = "AR" AndAlso Comp.ArLinesSF = "Normal" Then rbtn_NormalSF.Checked = True Else rbtn_NormalSF.Checked = False
                    If FormType = "AR" AndAlso Comp.ArLinesSF = "Double" Then rbtn_DoubleSF.Checked = True Else rbtn_DoubleSF.Checked = False
                    If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesSF) Then cbox_NumLinesSF.Text = Comp.ArLinesSF Else cbox_NumLinesSF.SelectedIndex = -1
                End If
            ElseIf MyName = "rbtn_DoubleFin" Then
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Normal" Then rbtn_NormalFin.Checked = True Else rbtn_NormalFin.Checked = False
                If FormType = "AP" AndAlso Comp.ApLinesFin = "Double" Then rbtn_DoubleFin.Checked = True Else rbtn_DoubleFin.Checked = False
                If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesFin) Then cbox_NumLinesFin.Text = Comp.ApLinesFin Else cbox_NumLinesFin.SelectedIndex = -1

                If FormType = "AR" Then
                    If FormType = "AR" AndAlso Comp.ArLinesFin = "Normal" Then rbtn_NormalFin.Checked = True Else rbtn_NormalFin.Checked = False
                    If FormType = "AR" AndAlso Comp.ArLinesFin = "Double" Then rbtn_DoubleFin.Checked = True Else rbtn_DoubleFin.Checked = False
                    If FormType = "AR" AndAlso IsNumeric(Comp.ArLinesFin) Then cbox_NumLinesFin.Text = Comp.ArLinesFin Else cbox_NumLinesFin.SelectedIndex = -1
                End If
            ElseIf tpAutoTest = True Then
                MsgBox("ERROR")
            End If

            ' Re-enables normal handling once the group shows its stored state again.
            DisableReset = False
        Else
            ' Reached only for a dialog result other than OK or Cancel, and it leaves the controls
            ' as the user set them.
            MsgBox("Internal Error! Invalid UserResponce in <" & Title & ">" & vbNewLine & _
                   vbNewLine & "UserResponce = " & CInt(UserResponce))
        End If
    End Sub
#End Region

End Class
