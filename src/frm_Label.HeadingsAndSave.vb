' Keeps the label form's heading, extra-text and per-tab display options in step with the stored
' record Comp, and routes panel-layout and print requests. The radio-button and text-box handlers
' share one flow. They first leave early if suppressed or unchanged. They then settle on a
' DialogResult, which is OK automatically when spDisSaveMsg1 is set or the form is loading, and
' otherwise comes from frm_SaveConfirm2. On OK they copy controls into Comp (through one SaveAllXX
' method for radio buttons), mark the form saved, write the comp file and dump the screen; on
' Cancel they put the control back. Handlers invalidate a group box so its Paint handler
' recomputes which controls are enabled, and every layout change goes through
' ReConfigureFormPanels2 with "High", "Low" or "Auto".
Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    '=================================================================================================
    'This Form's FormNum is 6
    Private FormNum As Integer

    ''' <summary>
    ''' When True, the standard-heading handler returns at once without prompting or saving.
    ''' </summary>
    Private SupressStdHeadingRbtn As Boolean
    ''' <summary>
    ''' Set True only while a Cancel in either heading handler forces the partner radio button back
    ''' on, so the handlers fired by that change return at their first test instead of prompting
    ''' again.
    ''' </summary>
    Private SupressCanceledHeadingRbtnPressed As Boolean

    ''' <summary>
    ''' Enabled states are recomputed on every paint from the current check states, so any handler
    ''' that wants them refreshed only has to call gbox_P2.Invalidate().
    ''' </summary>
    Private Sub gbox_P2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles gbox_P2.Paint
        'The following should be called here and not in the ShowCompData sub because here you get the OnPaint event
        'so you see the changes that are made by toggling this. In ShowCompData, you don't see the OnPaint event,
        'so the toggling is done silently and when the next Paint occurs (on another groupbox in another form) it
        'is basically doing it again - so it looks as if nothing changed in the displayed form...

        If gbox_P2.Enabled Then
            '****NOTE**** in gbox that are NOT enabled, these dont assume their correct value as they should
            rbtn_P2_StdHeading.Enabled = chbox_P2_Heading.Checked
            ' Both heading choices are usable only while the heading itself is ticked.
            rbtn_P2_CustHeading.Enabled = chbox_P2_Heading.Checked

            ' The phone option depends on the name option because a phone without a name is not
            ' offered.
            chbox_P2_RiderPhone.Enabled = chbox_P2_RiderName.Checked

            ' lbl_HeadingText, tbox_HeadingText and the two AddText boxes are single controls
            ' shared by every tab, so whichever group box paints last sets their enabled state.
            lbl_HeadingText.Enabled = rbtn_P2_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_P2_CustHeading.Checked

            lbl_AddText1.Enabled = chbox_P2_AddText1.Checked
            tbox_AddText1.Enabled = chbox_P2_AddText1.Checked

            lbl_AddText2.Enabled = chbox_P2_AddText2.Checked
            tbox_AddText2.Enabled = chbox_P2_AddText2.Checked
        End If

        ' Runs outside the If, so the print-all button is also switched off when the whole group
        ' box is disabled.
        btn_P2_PrintAll.Enabled = gbox_P2.Enabled
    End Sub

    ''' <summary>
    ''' Same rules as the gbox_P2 handler, applied to the I2 controls and the same shared text
    ''' boxes.
    ''' </summary>
    Private Sub gbox_I2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles gbox_I2.Paint
        If gbox_I2.Enabled Then
            '****NOTE**** in gbox that are NOT enabled, these dont assume their correct value as they should
            rbtn_I2_StdHeading.Enabled = chbox_I2_Heading.Checked
            rbtn_I2_CustHeading.Enabled = chbox_I2_Heading.Checked

            ' The I2 phone option follows the I2 name option, as on P2.
            chbox_I2_RiderPhone.Enabled = chbox_I2_RiderName.Checked

            lbl_HeadingText.Enabled = rbtn_I2_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_I2_CustHeading.Checked

            lbl_AddText1.Enabled = chbox_I2_AddText1.Checked
            tbox_AddText1.Enabled = chbox_I2_AddText1.Checked

            lbl_AddText2.Enabled = chbox_I2_AddText2.Checked
            tbox_AddText2.Enabled = chbox_I2_AddText2.Checked
        End If

        ' Mirrors the group box's own enabled state, enabled or not.
        btn_I2_PrintAll.Enabled = gbox_I2.Enabled
    End Sub

    ''' <summary>
    ''' Shared by the standard-heading radio button on all five tabs; the tab is worked out later
    ''' from the sender's name.
    ''' </summary>
    Private Sub rbtn_xx_StdHeading_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtn_P1_StdHeading.CheckedChanged, rbtn_P2_StdHeading.CheckedChanged, rbtn_I2_StdHeading.CheckedChanged, _
                                                                                                          rbtn_T1_StdHeading.CheckedChanged, rbtn_T2_StdHeading.CheckedChanged
        ' The cast assumes the handler is wired only to RadioButtons, as the Handles list does.
        Dim CallingRbtn As RadioButton = CType(sender, RadioButton)

        If SupressStdHeadingRbtn Then Exit Sub
        ' Switching choice raises CheckedChanged on both buttons; returning for the one that
        ' became unchecked means one user click gives one prompt and one save.
        If CallingRbtn.Checked = False Then Exit Sub
        If SupressStdHeadingRbtn Then Exit Sub
        ' Set by the custom-heading handler while it reverts a Cancel, so this handler does not
        ' treat the forced re-check as a new user choice.
        If SupressCanceledHeadingRbtnPressed Then Exit Sub

        '   'Save the current state of this string and disable the checkboxes until the Users responds to <MessageText>
        Dim UserResponce As DialogResult = DialogResult.None
        Dim MessageText As String
        MessageText = "The Standard Heading was Enabled or Disabled"

        ' Once the user has ticked the session's don't-ask option, every later change is accepted
        ' without a dialog.
        If spDisSaveMsg1 Then
            UserResponce = DialogResult.OK
        ElseIf sp_FormIsLoading(FormNum) = False Then
            'Ask user if they want to save
            Dim DontTellMeAgainThisSession(0) As Boolean
            ' The flag is a one-element array so the dialog can write into it; an array is a
            ' reference type, so the value it sets can be read here after ShowDialog returns.
            Dim my_frm_SaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", MessageText, DontTellMeAgainThisSession)
            UserResponce = my_frm_SaveConfirm2.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            my_frm_SaveConfirm2.Dispose()

            If DontTellMeAgainThisSession(0) Then
                ' Sets the session-wide flag that the OK shortcut above tests, in this handler and
                ' in the others in this file.
                spDisSaveMsg1 = True
            End If
        Else
            ' While the form is loading the answer is treated as OK, but the OK branch also checks
            ' loading, so nothing is saved and only the group box is invalidated.
            UserResponce = DialogResult.OK
        End If

        If UserResponce = DialogResult.OK Then
            ' Guards against saving while controls are still being filled from Comp.
            If sp_FormIsLoading(FormNum) = False Then
                If CallingRbtn.Checked Then
                    ' A standard heading needs no typed text, so the shared custom-heading box is
                    ' disabled.
                    lbl_HeadingText.Enabled = False
                    tbox_HeadingText.Enabled = False
                End If

                ' Each radio button name holds exactly one tab code (T1, T2, P1, P2, I2), so
                ' exactly one SaveAll method runs and copies that tab's whole state into Comp.
                If CallingRbtn.Name.Contains("T1") Then SaveAllT1()
                If CallingRbtn.Name.Contains("T2") Then SaveAllT2()
                If CallingRbtn.Name.Contains("P1") Then SaveAllP1()
                If CallingRbtn.Name.Contains("P2") Then SaveAllP2()
                If CallingRbtn.Name.Contains("I2") Then SaveAllI2()

                ' Marked saved before the file write so the written file carries the saved state.
                Comp.FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                ' The sender's name labels the screen dump with the control that triggered the
                ' save.
                DumpScreenToFile(CallingRbtn.Name)
            End If

        ElseIf UserResponce = DialogResult.Cancel Then
            '   'operate on TEXT of disc, not on disc Then

            're-check the button just checked:
            CallingRbtn.Checked = Not CallingRbtn.Checked

            ' Setting a radio button to unchecked does not check its partner, so the old choice is
            ' restored by hand. Example on P2: Cust was on and the user clicks Std, then Cancel.
            ' Std is set off (its handler returns at the Checked test), Cust is set on with the
            ' flag True (the custom handler returns at once), the flag is cleared, and gbox_P2 is
            ' repainted with the heading text enabled again.
            If CallingRbtn.Checked = False Then                    'not neccessary but makes certain that the user can't ever leave the screen during a screwed UP state
                SupressCanceledHeadingRbtnPressed = True
                'regardless of the calling rbtn, the radiobtn's reset back to the original condition
                If CallingRbtn.Name.Contains("T1") Then rbtn_T1_CustHeading.Checked = True
                If CallingRbtn.Name.Contains("T2") Then rbtn_T2_CustHeading.Checked = True
                If CallingRbtn.Name.Contains("P1") Then rbtn_P1_CustHeading.Checked = True
                If CallingRbtn.Name.Contains("P2") Then rbtn_P2_CustHeading.Checked = True
                If CallingRbtn.Name.Contains("I2") Then rbtn_I2_CustHeading.Checked = True
                ' Cleared at once so later real clicks on the custom button are handled normally.
                SupressCanceledHeadingRbtnPressed = False
            End If
        Else
            ' Any result other than OK or Cancel, such as the starting None, ends here and the
            ' numeric value is shown.
            MsgBox("Internal Error! Invalid UserResponce in <" & MessageText & ">" & vbCrLf & vbCrLf _
                  & "UserResponce = " & CInt(UserResponce))
        End If

        ' For gbox_P2 and gbox_I2 this sets off the Paint handlers above, so enabled states match
        ' the heading choice now in force.
        If CallingRbtn.Name.Contains("T1") Then gbox_T1.Invalidate()
        If CallingRbtn.Name.Contains("T2") Then gbox_T2.Invalidate()
        If CallingRbtn.Name.Contains("P1") Then gbox_P1.Invalidate()
        If CallingRbtn.Name.Contains("P2") Then gbox_P2.Invalidate()
        If CallingRbtn.Name.Contains("I2") Then gbox_I2.Invalidate()
    End Sub

    ''' <summary>
    ''' Mirror of the standard-heading handler for the custom-heading radio buttons. It tests only
    ''' the cancel flag, not SupressStdHeadingRbtn.
    ''' </summary>
    Private Sub rbtn_xx_CustHeading_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtn_P1_CustHeading.CheckedChanged, rbtn_P2_CustHeading.CheckedChanged, rbtn_I2_CustHeading.CheckedChanged, _
                                                                                                           rbtn_T1_CustHeading.CheckedChanged, rbtn_T2_CustHeading.CheckedChanged
        Dim CallingRbtn As RadioButton = CType(sender, RadioButton)

        If SupressCanceledHeadingRbtnPressed Then Exit Sub
        ' Only the button that just became checked goes on, so a switch is prompted and saved
        ' once, by the handler of the new choice.
        If CallingRbtn.Checked = False Then Exit Sub

        '   'Save the current state of this string and disable the checkboxes until the Users responds to <MessageText>
        Dim UserResponce As DialogResult = DialogResult.None
        Dim MessageText As String
        ' Shown in the confirm dialog and in the error message below.
        MessageText = "The Customised Heading was Enabled or Disabled"

        ' The same session-wide shortcut as in the standard-heading handler.
        If spDisSaveMsg1 Then
            UserResponce = DialogResult.OK
        ElseIf sp_FormIsLoading(FormNum) = False Then
            'Ask user if they want to save
            Dim DontTellMeAgainThisSession(0) As Boolean
            ' As above, the dialog reports the don't-ask choice through the one-element array.
            Dim my_frm_SaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", MessageText, DontTellMeAgainThisSession)
            UserResponce = my_frm_SaveConfirm2.ShowDialog()
            my_frm_SaveConfirm2.Dispose()

            If DontTellMeAgainThisSession(0) Then
                spDisSaveMsg1 = True
            End If
        Else
            UserResponce = DialogResult.OK
        End If

        ' On OK the typed heading text is made usable and the tab's full state is saved.
        If UserResponce = DialogResult.OK Then
            If sp_FormIsLoading(FormNum) = False Then
                ' A checked custom heading needs typed text, so the shared text box is enabled for
                ' it.
                If CallingRbtn.Checked Then
                    lbl_HeadingText.Enabled = True
                    tbox_HeadingText.Enabled = True
                Else
                    lbl_HeadingText.Enabled = False
                    tbox_HeadingText.Enabled = False
                End If

                ' The tab code in the sender's name picks which tab's controls are copied into
                ' Comp.
                If CallingRbtn.Name.Contains("T1") Then SaveAllT1()
                If CallingRbtn.Name.Contains("T2") Then SaveAllT2()
                If CallingRbtn.Name.Contains("P1") Then SaveAllP1()
                If CallingRbtn.Name.Contains("P2") Then SaveAllP2()
                If CallingRbtn.Name.Contains("I2") Then SaveAllI2()

                ' The same save order as in the standard-heading handler: mark saved, write the
                ' file, then dump the screen.
                Comp.FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                DumpScreenToFile(CallingRbtn.Name)
            End If

        ElseIf UserResponce = DialogResult.Cancel Then
            '   'operate on TEXT of disc, not on disc Then

            're-check the button just checked:
            CallingRbtn.Checked = Not CallingRbtn.Checked

            ' Restores the standard heading of the same tab while the cancel flag keeps the
            ' standard-heading handler from prompting.
            If CallingRbtn.Checked = False Then                    'not neccessary but makes certain that the user can't ever leave the screen during a screwed UP state
                SupressCanceledHeadingRbtnPressed = True
                'regardless of the calling rbtn, the radiobtn's reset back to the original condition
                If CallingRbtn.Name.Contains("T1") Then rbtn_T1_StdHeading.Checked = True
                If CallingRbtn.Name.Contains("T2") Then rbtn_T2_StdHeading.Checked = True
                If CallingRbtn.Name.Contains("P1") Then rbtn_P1_StdHeading.Checked = True
                If CallingRbtn.Name.Contains("P2") Then rbtn_P2_StdHeading.Checked = True
                If CallingRbtn.Name.Contains("I2") Then rbtn_I2_StdHeading.Checked = True
                SupressCanceledHeadingRbtnPressed = False
            End If
        Else
            ' Reached only when the dialog returns something other than OK or Cancel.
            MsgBox("Internal Error! Invalid UserResponce in <" & MessageText & ">" & vbCrLf & vbCrLf _
                  & "UserResponce = " & CInt(UserResponce))
        End If

        ' Repaint so the heading text box is enabled or disabled to match the restored or saved
        ' choice.
        If CallingRbtn.Name.Contains("T1") Then gbox_T1.Invalidate()
        If CallingRbtn.Name.Contains("T2") Then gbox_T2.Invalidate()
        If CallingRbtn.Name.Contains("P1") Then gbox_P1.Invalidate()
        If CallingRbtn.Name.Contains("P2") Then gbox_P2.Invalidate()
        If CallingRbtn.Name.Contains("I2") Then gbox_I2.Invalidate()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the shared custom-heading box and saves the text only if it differs
    ''' from what Comp holds.
    ''' </summary>
    Private Sub tbox_HeadingText_Leave(sender As Object, e As System.EventArgs) Handles tbox_HeadingText.Leave
        Dim CallingTbox As TextBox = CType(sender, TextBox)

        Dim CurrentContent As String = CallingTbox.Text
        ' Comp keeps the text in its HideCRLFs form, so it is converted back before comparing with
        ' the box.
        Dim SavedVersion As String = RetrieveCRLFs(Comp.F6CustHeadingText)

        ' Leaving the box without a real change gives no prompt and no file write.
        If CurrentContent = SavedVersion Then Exit Sub

        '   'Save the current state of this string and disable the checkboxes until the Users responds to <MessageText>
        Dim UserResponce As DialogResult = DialogResult.None
        Dim MessageText As String
        MessageText = "The Customized Heading Text was Updated"

        ' The same don't-ask, loading and dialog logic as the radio-button handlers.
        If spDisSaveMsg1 Then
            UserResponce = DialogResult.OK
        ElseIf sp_FormIsLoading(FormNum) = False Then
            'Ask user if they want to save
            Dim DontTellMeAgainThisSession(0) As Boolean
            ' The dialog can set the session-wide don't-ask flag through the array.
            Dim my_frm_SaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", MessageText, DontTellMeAgainThisSession)
            UserResponce = my_frm_SaveConfirm2.ShowDialog()
            my_frm_SaveConfirm2.Dispose()

            If DontTellMeAgainThisSession(0) Then
                spDisSaveMsg1 = True
            End If
        Else
            UserResponce = DialogResult.OK
        End If

        ' On OK only Comp.F6CustHeadingText changes here, not the rest of the tab.
        If UserResponce = DialogResult.OK Then
            If sp_FormIsLoading(FormNum) = False Then
                '   'operate on DISC
                Comp.F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, True)
                Comp.FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                ' The fixed label names the field in the screen dump, since no tab is involved.
                DumpScreenToFile("Customized Heading Text")
            End If

        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel puts the stored text back into the box, throwing away the edit.
            If sp_FormIsLoading(FormNum) = False Then
                '   'operate on TEXT of disc, not on disc Then
                CallingTbox.Text = RetrieveCRLFs(Comp.F6CustHeadingText)
            End If

        Else
            ' Any result other than OK or Cancel is reported with its number.
            MsgBox("Internal Error! Invalid UserResponce in <" & MessageText & ">" & vbCrLf & vbCrLf _
                  & "UserResponce = " & CInt(UserResponce))
        End If
    End Sub

    ''' <summary>
    ''' The same compare, confirm, then save-or-revert flow as the heading text, for
    ''' Comp.F6AddInfoText1.
    ''' </summary>
    Private Sub tbox_AddText1_Leave(sender As Object, e As System.EventArgs) Handles tbox_AddText1.Leave
        Dim CallingTbox As TextBox = CType(sender, TextBox)

        Dim CurrentContent As String = CallingTbox.Text
        ' Converted back from its stored form so that text with line breaks compares equal when it
        ' is unchanged.
        Dim SavedVersion As String = RetrieveCRLFs(Comp.F6AddInfoText1)

        ' No change means no prompt.
        If CurrentContent = SavedVersion Then Exit Sub

        '   'Save the current state of this string and disable the checkboxes until the Users responds to <MessageText>
        Dim UserResponce As DialogResult = DialogResult.None
        Dim MessageText As String
        MessageText = "The Additional Text #1 was Updated"

        ' The session's don't-ask flag skips the dialog.
        If spDisSaveMsg1 Then
            UserResponce = DialogResult.OK
        ElseIf sp_FormIsLoading(FormNum) = False Then
            'Ask user if they want to save
            Dim DontTellMeAgainThisSession(0) As Boolean
            ' As in the other handlers, the dialog writes the don't-ask answer into the array.
            Dim my_frm_SaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", MessageText, DontTellMeAgainThisSession)
            UserResponce = my_frm_SaveConfirm2.ShowDialog()
            my_frm_SaveConfirm2.Dispose()

            If DontTellMeAgainThisSession(0) Then
                spDisSaveMsg1 = True
            End If
        Else
            UserResponce = DialogResult.OK
        End If

        ' On OK only the first additional text is written to Comp and the file.
        If UserResponce = DialogResult.OK Then
            If sp_FormIsLoading(FormNum) = False Then
                '   'operate on DISC
                Comp.F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)
                Comp.FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                DumpScreenToFile("Additional Text #1")
            End If

        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel restores the stored text into the box.
            If sp_FormIsLoading(FormNum) = False Then
                '   'operate on TEXT of disc, not on disc Then
                CallingTbox.Text = RetrieveCRLFs(Comp.F6AddInfoText1)
            End If

        Else
            ' Unexpected dialog results are reported rather than ignored.
            MsgBox("Internal Error! Invalid UserResponce in <" & MessageText & ">" & vbCrLf & vbCrLf _
                  & "UserResponce = " & CInt(UserResponce))
        End If
    End Sub

    ''' <summary>
    ''' The same flow for the second additional text, stored in Comp.F6AddInfoText2.
    ''' </summary>
    Private Sub tbox_AddText2_Leave(sender As Object, e As System.EventArgs) Handles tbox_AddText2.Leave
        Dim CallingTbox As TextBox = CType(sender, TextBox)

        Dim CurrentContent As String = CallingTbox.Text
        ' Compared in converted-back form, as with the other text boxes.
        Dim SavedVersion As String = RetrieveCRLFs(Comp.F6AddInfoText2)

        ' Leaving unchanged does nothing.
        If CurrentContent = SavedVersion Then Exit Sub

        '   'Save the current state of this string and disable the checkboxes until the Users responds to <MessageText>
        Dim UserResponce As DialogResult = DialogResult.None
        Dim MessageText As String
        MessageText = "The Additional Text #2 was Updated"

        ' The same shortcut and dialog path as the other handlers.
        If spDisSaveMsg1 Then
            UserResponce = DialogResult.OK
        ElseIf sp_FormIsLoading(FormNum) = False Then
            'Ask user if they want to save
            Dim DontTellMeAgainThisSession(0) As Boolean
            ' The array lets the dialog turn on the session-wide don't-ask flag.
            Dim my_frm_SaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", MessageText, DontTellMeAgainThisSession)
            UserResponce = my_frm_SaveConfirm2.ShowDialog()
            my_frm_SaveConfirm2.Dispose()

            If DontTellMeAgainThisSession(0) Then
                spDisSaveMsg1 = True
            End If
        Else
            UserResponce = DialogResult.OK
        End If

        ' On OK only F6AddInfoText2 is updated before the file write.
        If UserResponce = DialogResult.OK Then
            If sp_FormIsLoading(FormNum) = False Then
                '   'operate on DISC
                Comp.F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)
                Comp.FormIsSaved(FormNum) = True
                WriteCompFile(sp_CompFileName)
                DumpScreenToFile("Additional Text #2")
            End If

        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel brings back the stored value.
            If sp_FormIsLoading(FormNum) = False Then
                '   'operate on TEXT of disc, not on disc Then
                CallingTbox.Text = RetrieveCRLFs(Comp.F6AddInfoText2)
            End If

        Else
            ' Reports any response other than OK or Cancel.
            MsgBox("Internal Error! Invalid UserResponce in <" & MessageText & ">" & vbCrLf & vbCrLf _
                  & "UserResponce = " & CInt(UserResponce))
        End If
    End Sub

    ''' <summary>
    ''' Copies every F6 setting from the T1 tab into Comp, and sets fields the tab lacks to fixed
    ''' values, so nothing left from another tab survives the save.
    ''' </summary>
    Private Sub SaveAllT1()
        ' T1 saves as "Group", like P1; the other three tabs save as "Ind".
        Comp.F6PrintType = "Group"

        Comp.F6Heading = chbox_T1_Heading.Checked
        Comp.F6HeadingStd = rbtn_T1_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_T1_CustHeading.Checked
        Comp.F6Header = chbox_T1_Header.Checked
        Comp.F6Footer = chbox_T1_Footer.Checked

        Comp.F6AddText1 = chbox_T1_AddText1.Checked
        Comp.F6AddText2 = chbox_T1_AddText2.Checked

        ' T1 has no group-name option, so it is always stored off.
        Comp.F6GroupName = False
        Comp.F6TrainerName = chbox_T1_TrainerName.Checked
        Comp.F6TrainerPhone = chbox_T1_TrainerPhone.Checked
        Comp.F6RiderName = chbox_T1_RiderNames.Checked
        Comp.F6RiderPhone = chbox_T1_RiderPhones.Checked
        Comp.F6PonyName = chbox_T1_PonyNames.Checked

        ' The three text fields come from the shared boxes, so every tab saves the same text.
        Comp.F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)

    End Sub

    ''' <summary>
    ''' The T2 version, stored as "Ind", with the group name taken from the team-name checkbox.
    ''' </summary>
    Private Sub SaveAllT2()
        Comp.F6PrintType = "Ind"

        Comp.F6Heading = chbox_T2_Heading.Checked
        Comp.F6HeadingStd = rbtn_T2_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_T2_CustHeading.Checked
        Comp.F6Header = chbox_T2_Header.Checked
        Comp.F6Footer = chbox_T2_Footer.Checked

        Comp.F6AddText1 = chbox_T2_AddText1.Checked
        Comp.F6AddText2 = chbox_T2_AddText2.Checked

        Comp.F6GroupName = chbox_T2_TeamName.Checked
        Comp.F6TrainerName = chbox_T2_TrainerName.Checked
        Comp.F6TrainerPhone = chbox_T2_TrainerPhone.Checked
        Comp.F6RiderName = chbox_T2_RiderName.Checked
        Comp.F6RiderPhone = chbox_T2_RiderPhone.Checked
        ' T2 has no pony option, so it is stored off.
        Comp.F6PonyName = False

        ' The text fields again come from the shared boxes with the False flag.
        Comp.F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)

    End Sub

    ''' <summary>
    ''' The P1 version, stored as "Group", with no group-name or trainer options.
    ''' </summary>
    Private Sub SaveAllP1()
        Comp.F6PrintType = "Group"

        Comp.F6Heading = chbox_P1_Heading.Checked
        Comp.F6HeadingStd = rbtn_P1_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_P1_CustHeading.Checked
        Comp.F6Header = chbox_P1_Header.Checked
        Comp.F6Footer = chbox_P1_Footer.Checked

        Comp.F6AddText1 = chbox_P1_AddText1.Checked
        Comp.F6AddText2 = chbox_P1_AddText2.Checked

        ' The group name and both trainer fields are forced off for P1.
        Comp.F6GroupName = False
        Comp.F6TrainerName = False
        Comp.F6TrainerPhone = False
        Comp.F6RiderName = chbox_P1_RiderNames.Checked
        Comp.F6RiderPhone = chbox_P1_RiderPhones.Checked
        ' P1 stores pony names, like T1.
        Comp.F6PonyName = chbox_P1_PonyNames.Checked

        Comp.F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)

    End Sub

    ''' <summary>
    ''' The P2 version, stored as "Ind", with the group name taken from the pair-name checkbox.
    ''' </summary>
    Private Sub SaveAllP2()
        Comp.F6PrintType = "Ind"

        Comp.F6Heading = chbox_P2_Heading.Checked
        Comp.F6HeadingStd = rbtn_P2_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_P2_CustHeading.Checked
        Comp.F6Header = chbox_P2_Header.Checked
        Comp.F6Footer = chbox_P2_Footer.Checked

        Comp.F6AddText1 = chbox_P2_AddText1.Checked
        Comp.F6AddText2 = chbox_P2_AddText2.Checked

        ' The pair name is stored in the shared group-name field.
        Comp.F6GroupName = chbox_P2_PairName.Checked
        ' P2 has no trainer or pony options, so those are stored off.
        Comp.F6TrainerName = False
        Comp.F6TrainerPhone = False
        Comp.F6RiderName = chbox_P2_RiderName.Checked
        Comp.F6RiderPhone = chbox_P2_RiderPhone.Checked
        Comp.F6PonyName = False

        Comp.F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)

    End Sub

    ''' <summary>
    ''' The I2 version, stored as "Ind", keeping only the heading, header, footer, extra-text and
    ''' rider options.
    ''' </summary>
    Private Sub SaveAllI2()
        Comp.F6PrintType = "Ind"

        Comp.F6Heading = chbox_I2_Heading.Checked
        Comp.F6HeadingStd = rbtn_I2_StdHeading.Checked
        Comp.F6HeadingCust = rbtn_I2_CustHeading.Checked
        Comp.F6Header = chbox_I2_Header.Checked
        Comp.F6Footer = chbox_I2_Footer.Checked

        Comp.F6AddText1 = chbox_I2_AddText1.Checked
        Comp.F6AddText2 = chbox_I2_AddText2.Checked

        ' Group, trainer and pony fields are all forced off for I2.
        Comp.F6GroupName = False
        Comp.F6TrainerName = False
        Comp.F6TrainerPhone = False
        Comp.F6RiderName = chbox_I2_RiderName.Checked
        Comp.F6RiderPhone = chbox_I2_RiderPhone.Checked
        Comp.F6PonyName = False

        ' The shared text boxes supply the three text fields, as on every tab.
        Comp.F6CustHeadingText = HideCRLFs(tbox_HeadingText.Text, False)
        Comp.F6AddInfoText1 = HideCRLFs(tbox_AddText1.Text, False)
        Comp.F6AddInfoText2 = HideCRLFs(tbox_AddText2.Text, False)

    End Sub

    '=================================================================================================
    Private Sub ReConfigureFormPanels2(ByVal FirstTime As Boolean, NewFormDataStart As String)
        ' Lays out the form's three panels through ReConfMainPanels2, unless a global flag
        ' suppresses rebuilding; "High" and "Low" pick a position and also set the control
        ' button's tooltip.
        If spSuppressRebuildOfPanels Then Exit Sub

        ' Under automatic testing, counts rebuilds for this form's slot.
        If tpAutoTest Then spFormPanelsResetCounter(FormNum) += 1

        ' The form's name and its header, control and data panels are handed over so the shared
        ' routine can place them.
        ReConfMainPanels2("frm_Label", FirstTime, NewFormDataStart, Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        ' "Auto", used on resize, leaves the tooltip as it was.
        If NewFormDataStart = "High" Then
            ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgHigh)
        ElseIf NewFormDataStart = "Low" Then
            ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgLow)
        End If

        ' Focus is moved to the heading label after each layout.
        lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Re-lays out the panels with "Auto" whenever the form is resized, but only when it is safe
    ''' to.
    ''' </summary>
    Private Sub frm_Label_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' No layout while the competition is closing.
        If sp_CompIsClosing Then Exit Sub
        ' Uses the literal 6 rather than FormNum when checking whether the form is loading.
        If sp_FormIsLoading(6) Then Exit Sub

        If sp_ActiveFormNum <> 6 Then Exit Sub            'This is the keeper that stops the Resize event from getting called when this form is not the active form (And thus invisible). Seems tht the control gets sized even when it is not visible...

        ' False because this is not the first layout, and "Auto" leaves the choice of position to
        ' ReConfMainPanels2.
        ReConfigureFormPanels2(False, "Auto")
    End Sub

    ''' <summary>
    ''' Toggles the layout: if the data panel sits below the control panel it is moved "High",
    ''' otherwise "Low".
    ''' </summary>
    Private Sub btn_Ctrl_Click(sender As Object, e As System.EventArgs) Handles btn_Ctrl.Click

        ' The decision is based only on the panels' current vertical positions.
        If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then
            ReConfigureFormPanels2(False, "High")
        ElseIf pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
            ReConfigureFormPanels2(False, "Low")
        Else
            MsgBox("Internal Error in btn_Ctrl_Click")
        End If
    End Sub
    '=================================================================================================

    Private Sub pnl_FormHeader_Click(sender As Object, e As System.EventArgs) Handles pnl_FormHeader.Click
        ' Clicking the header panel asks for the "Low" layout.
        ReConfigureFormPanels2(False, "Low")
    End Sub

    Private Sub pnl_FormData_Click(sender As Object, e As System.EventArgs) Handles pnl_FormData.Click
        ' Clicking the data panel asks for the "High" layout.
        ReConfigureFormPanels2(False, "High")
    End Sub

    ''' <summary>
    ''' Page Down gives the "Low" layout and Page Up the "High" layout.
    ''' </summary>
    Private Sub Me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys.Next is the Page Down key.
        If e.KeyCode = System.Windows.Forms.Keys.Next Then
            ' SuppressKeyPress stops the key also reaching the focused control, so it does not
            ' scroll.
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "Low")
        End If

        ' Keys.Prior is the Page Up key.
        If e.KeyCode = System.Windows.Forms.Keys.Prior Then
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "High")
        End If

    End Sub

    '=================================================================================================


    Private Sub btn_T1_PrintExample_Click(sender As Object, e As System.EventArgs) Handles btn_T1_PrintExample.Click
        ' Every tab's example button calls PrintSigns(True) and every print-all button calls
        ' PrintSigns(False); the tab itself is not passed.
        PrintSigns(True)
    End Sub
    Private Sub btn_T1_PrintAll_Click(sender As Object, e As System.EventArgs) Handles btn_T1_PrintAll.Click
        ' The print-all buttons pass False.
        PrintSigns(False)
    End Sub
    Private Sub btn_T2_PrintExample_Click(sender As Object, e As System.EventArgs) Handles btn_T2_PrintExample.Click
        ' T2's example button.
        PrintSigns(True)
    End Sub
    Private Sub btn_T2_PrintAll_Click(sender As Object, e As System.EventArgs) Handles btn_T2_PrintAll.Click
        PrintSigns(False)
    End Sub
    Private Sub btn_P1_PrintExample_Click(sender As Object, e As System.EventArgs) Handles btn_P1_PrintExample.Click
        ' P1's example button.
        PrintSigns(True)
    End Sub
    Private Sub btn_P1_PrintAll_Click(sender As Object, e As System.EventArgs) Handles btn_P1_PrintAll.Click
        PrintSigns(False)
    End Sub
    Private Sub btn_P2_PrintExample_Click(sender As Object, e As System.EventArgs) Handles btn_P2_PrintExample.Click
        ' P2's example button.
        PrintSigns(True)
    End Sub
    Private Sub btn_P2_PrintAll_Click(sender As Object, e As System.EventArgs) Handles btn_P2_PrintAll.Click
        PrintSigns(False)
    End Sub
    Private Sub btn_I2_PrintExample_Click(sender As Object, e As System.EventArgs) Handles btn_I2_PrintExample.Click
        ' I2's example button.
        PrintSigns(True)
    End Sub
    Private Sub btn_I2_PrintAll_Click(sender As Object, e As System.EventArgs) Handles btn_I2_PrintAll.Click
        PrintSigns(False)
    End Sub

End Class
