' Handles the race-option controls of the race form: how many races each session group or each
' single session has, swapping or reversing lanes in even heats, and marking races as A-final
' only. Every change follows the same path. A MouseDown or MouseClick handler raises an
' ExecuteCode2 flag so that only a user action runs the matching CheckedChanged or
' SelectedIndexChanged handler. That handler checks PreFormsClosed and Comp.FormIsSaved(5), asks
' for confirmation unless spDisSaveMsg1 suppresses it, and may release open forms. On OK it writes
' the new value into Comp, refreshes the layout, runs VerifyData and WriteCompFile and updates the
' main menu; on Cancel it sets the control back from Comp.
Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

    'NOTE: In M12_GlobalVariable/Constants
    '   Race 0 in an array is reserved to be a dummy Race
    '   All F0.cbox_NumRaceXXX combo-boxes use the Text window
    '      and do not have SelectIndex property

    Private TotSessions As Integer
    ''' <summary>
    ''' Kept equal to Comp.SpecifyRacesIndividualy; both are set together in
    ''' chbox_SpecifyIndividualy_CheckedChanged when the user confirms the change.
    ''' </summary>
    Private SpecifyRacesIndividualy As Boolean

    ''' <summary>
    ''' ExecuteCode2 flags separate user edits from code-driven ones. A mouse handler sets the flag,
    ''' and the change handler exits unless the flag is set, then clears it at once. Setting a
    ''' control's value in code afterwards, for example to undo a cancelled change, therefore does
    ''' not re-run the prompt and save logic. This array is indexed by session and race and is
    ''' cleared in ResetAllExecuteCode2.
    ''' </summary>
    Private cbox_Race_ExecuteCode2(,) As Boolean
    ''' <summary>
    ''' Per tie-break race box flag; ResetAllExecuteCode2 clears indexes 1 to 3.
    ''' </summary>
    Private cbox_RaceTB_ExecuteCode2() As Boolean

    ''' <summary>
    ''' Indexed by session and race like Comp.AfinalOnly; only sessions FirstFinal to LastFinal are
    ''' cleared in ResetAllExecuteCode2.
    ''' </summary>
    Private chbox_AfinalOnly_ExecuteCode2(,) As Boolean

    ''' <summary>
    ''' Unlike the other flags, this one is not cleared on entry to its CheckedChanged handler.
    ''' While it stays True, per-session swap changes are accepted without a prompt and without
    ''' their own file write.
    ''' </summary>
    Private chbox_UseSwapRacesInEvenHeats_ExecuteCode2 As Boolean

    ''' <summary>
    ''' Raised just before rbtn_Swap or rbtn_ReverseOrder is checked from code in
    ''' chbox_UseSwapRacesInEvenHeats_CheckedChanged.
    ''' </summary>
    Private rbtn_Swap_ExecuteCode2 As Boolean
    Private rbtn_ReverseOrder_ExecuteCode2 As Boolean

    ''' <summary>
    ''' One flag per session, 1 to TotSessions, for the per-session swap check boxes; the index
    ''' comes from the leading number in the control's Name.
    ''' </summary>
    Private chbox_SwapRacesInEvenHeats_ExecuteCode2() As Boolean

    ''' <summary>
    ''' Set on MouseDown and cleared on entry to the CheckedChanged handler, so only a mouse click
    ''' toggles individual mode.
    ''' </summary>
    Private chbox_SpecifyIndividualy_ExecuteCode2 As Boolean

    ''' <summary>
    ''' One flag per individual race-count combo box. MouseDown sets only the pressed box's flag and
    ''' clears all others in 1 to TotSessions.
    ''' </summary>
    Private cbox_NumRacesIndividualy_ExecuteCode2() As Boolean

#End Region

#Region "Common Sub"

    ''' <summary>
    ''' Applies one race count to every session of a group: SesType "S" covers sessions 1 to
    ''' Comp.LastSession, "SF" covers FirstSemiFinal to LastSemiFinal, and "F" covers FirstFinal to
    ''' LastFinal. NewValue is the combo box text and goes through CInt, so it must be numeric. On
    ''' Cancel the group combo box is reset from the first session of that group.
    ''' </summary>
    Private Sub ProcessUserInputNumRaces(ByVal SesType As String, ByVal NewValue As String)

        'NewValue will be between 1 and maximum allowed number of lanes in the pool.
#Region "Code Block 20"

        ' Any other session type is reported and nothing is changed, prompted or saved.
        If SesType <> "S" And SesType <> "SF" And SesType <> "F" Then
            MsgBox("Internal Error! Invalid Session Type = " & SesType)
            Exit Sub
        End If
#End Region

#Region "Code Block 30"

        ' Each form has a Saved/NotSaved pair. These locals start False and are only raised by the
        ' checks below; they decide which confirmation dialog appears and whether open forms are
        ' released.
        Dim Form1Active_Saved As Boolean = False
        Dim Form1Active_NotSaved As Boolean = False

        Dim Form2Active_Saved As Boolean = False
        Dim Form2Active_NotSaved As Boolean = False

        Dim Form3Active_Saved As Boolean = False
        Dim Form3Active_NotSaved As Boolean = False

        Dim Form4Active_Saved As Boolean = False
        Dim Form4Active_NotSaved As Boolean = False

        Dim Form5Active_Saved As Boolean = False
        Dim Form5Active_NotSaved As Boolean = False

        Dim Form6Active_Saved As Boolean = False
        Dim Form6Active_NotSaved As Boolean = False

        Dim Form1EnteredDataSaved As Boolean = False
        Dim Form1EnteredDataNotSaved As Boolean = False

        Dim Form5EnteredDataSaved As Boolean = False
        Dim Form5EnteredDataNotSaved As Boolean = False

        ' None means no decision yet. Cancel from the closed-forms check skips every later step
        ' except the Cancel branch. Only OK applies the change.
        Dim UserResponce As DialogResult = DialogResult.None
        ' Indexed by form number; only slot 5 is filled here, and the whole array is passed to
        ' frm_SaveConfirm1a.
        Dim SaveMSg(5) As String
        Dim SaveMsgHeading As String = "Updating the number of Races in the Race List"
#End Region

#Region "Code Block 47"

        ' If PreFormsClosed(1) is True, the user is told why and the change is cancelled before
        ' any save prompt.
        If PreFormsClosed(1) Then

           PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel

        End If
#End Region

#Region "Code Block 50"
        If UserResponce <> DialogResult.Cancel Then

            ' A saved form 5 means the change cannot be carried into the Online Score Sheets, so
            ' form 5 is flagged as holding unsaved data and the notice is stored for the dialog.
            If Comp.FormIsSaved(5) Then
                Form5Active_NotSaved = True
                SaveMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' Raising form 2 with form 5 is what makes the release step below run when form 5 was
            ' saved.
            If Form5EnteredDataNotSaved Or Form5Active_NotSaved Then
                Form2Active_NotSaved = True
            End If

        End If
#End Region

#Region "Code Block 60"

        ' At this point UserResponce can only be None or Cancel, so this block runs whenever the
        ' closed-forms check passed.
        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then

            ' In this method only Form5Active_NotSaved can be raised, so frm_SaveConfirm1a appears
            ' exactly when Comp.FormIsSaved(5) was True; its result replaces UserResponce.
            If Form4Active_Saved Or Form4Active_NotSaved Or Form5Active_Saved Or Form5Active_NotSaved Then

                Dim myFrmSaveConfirm1a As New frm_SaveConfirm1a(Me.Name, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, SaveMsg)
                UserResponce = myFrmSaveConfirm1a.ShowDialog()
                myFrmSaveConfirm1a.Dispose()

            ElseIf spDisSaveMsg1 Then 'If spDisSaveMsg1 = 1 then don't show the Save message.

                ' Once the user has ticked "don't show" in frm_SaveConfirm2, spDisSaveMsg1 stays
                ' True and these handlers accept changes with no dialog.
                UserResponce = DialogResult.OK

            Else  'By default, forms do not contain saved or non-saved data so show SaveMsg2

                ' A one-element array lets frm_SaveConfirm2 pass back the user's "don't show
                ' again" choice through the reference it holds.
                Dim DontShowMsg(0) As Boolean
                Dim myfrmSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", SaveMsgHeading, DontShowMsg)
                UserResponce = myfrmSaveConfirm2.ShowDialog()
                myfrmSaveConfirm2.Dispose()

                If DontShowMsg(0) Then
                    spDisSaveMsg1 = True
                End If

            End If
        End If
#End Region

#Region "Code Block 70"

        'All open forms are turned off and their variables set to false
        'Code is the same for all procedures.
        If UserResponce = DialogResult.OK Then

            ' Release only happens when form 1 or form 2 is flagged; here that means only after
            ' the form 5 check raised Form2Active_NotSaved.
            If Form1Active_Saved Or Form1Active_NotSaved Or Form2Active_Saved Or Form2Active_NotSaved Then

                Call ReleaseOpenForms1(Me.Name, 1, Form1Active_Saved, Form1Active_NotSaved, Form2Active_Saved, Form2Active_NotSaved, Form3Active_Saved, Form3Active_NotSaved)
                Call ReleaseOpenForms2(Me.Name, 1, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, Form6Active_Saved, Form6Active_NotSaved)

            End If
        End If
#End Region

#Region "Code Block 80"

        If UserResponce = DialogResult.OK Then

            ' Example: SesType "SF" with FirstSemiFinal = 4, LastSemiFinal = 5 and NewValue "6"
            ' sets Comp.NumRaces(4) and Comp.NumRaces(5) to 6. No other session is touched.
            If SesType = "S" Then
                For SesNum = 1 To Comp.LastSession
                    Comp.NumRaces(SesNum) = CInt(NewValue)
                Next SesNum

            ElseIf SesType = "SF" Then
                For SesNum = Comp.FirstSemiFinal To Comp.LastSemiFinal
                    Comp.NumRaces(SesNum) = CInt(NewValue)
                Next SesNum

            ElseIf SesType = "F" Then
                For SesNum = Comp.FirstFinal To Comp.LastFinal
                    Comp.NumRaces(SesNum) = CInt(NewValue)
                Next SesNum

            End If

            ' The layout is rebuilt from the updated Comp.NumRaces before VerifyData and the file
            ' write, so checks and storage see the new counts.
            ReSetNumRaces()
            Sett_RaceBokser_Visible()

            If Form5EnteredDataNotSaved Then
                BringForewardChangesToOSS()
            End If

            VerifyData()
            ' The competition file is written only after VerifyData, and only on OK; a cancelled
            ' change leaves the file untouched.
            Call WriteCompFile(sp_CompFileName)

            Call F0.UpdateMainMenuItems9()  'Number of Races

        ElseIf UserResponce = DialogResult.Cancel Then

            ' Comp was not changed, so the group's first session still holds the old count; that
            ' value is put back into the combo box the user edited.
            If SesType = "S" Then
                cbox_NumRaceSes.Text = CStr(Comp.NumRaces(1))
            ElseIf SesType = "SF" Then
                cbox_NumRaceSemiFin.Text = CStr(Comp.NumRaces(Comp.FirstSemiFinal))
            ElseIf SesType = "F" Then
                cbox_NumRaceFin.Text = CStr(Comp.NumRaces(Comp.FirstFinal))
            End If

        Else

            ' Reached when a confirmation dialog returns a result other than OK or Cancel; nothing
            ' is changed.
            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsgHeading & ">" & vbNewLine & vbNewLine & "UserResponce = " & UserResponce)

        End If
#End Region

        ' Runs on every path past the type check, including Cancel and the error branch.
        DumpSnapShotFormInfo("NumRaces")
        Call DumpNewUserInputControlInfoRace("AFTER")

    End Sub

#End Region

#Region "Use Specify the Number of Individual Races in each session"

    ''' <summary>
    ''' Marks the next CheckedChanged as user-driven. The Cancel branch of the handler then flips
    ''' Checked back without the flag, so that flip is ignored.
    ''' </summary>
    Private Sub chbox_SpecifyIndividualy_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_SpecifyIndividualy.MouseDown
        chbox_SpecifyIndividualy_ExecuteCode2 = True

    End Sub

    ''' <summary>
    ''' Switches between one race count per session group and one per session. In both directions
    ''' the combo boxes that are not used are disabled or hidden. On Cancel the check box is flipped
    ''' back.
    ''' </summary>
    Private Sub chbox_SpecifyIndividualy_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_SpecifyIndividualy.CheckedChanged
        Dim NewCheckedValue As Boolean = True

        ' The flag is cleared before any work so the programmatic revert in the Cancel branch
        ' re-enters here and exits immediately.
        If Not chbox_SpecifyIndividualy_ExecuteCode2 Then Exit Sub
        chbox_SpecifyIndividualy_ExecuteCode2 = False

        Dim Form1Active_Saved As Boolean = False
        Dim Form1Active_NotSaved As Boolean = False

        Dim Form2Active_Saved As Boolean = False
        Dim Form2Active_NotSaved As Boolean = False

        Dim Form3Active_Saved As Boolean = False
        Dim Form3Active_NotSaved As Boolean = False

        Dim Form4Active_Saved As Boolean = False
        Dim Form4Active_NotSaved As Boolean = False

        Dim Form5Active_Saved As Boolean = False
        Dim Form5Active_NotSaved As Boolean = False

        Dim Form6Active_Saved As Boolean = False
        Dim Form6Active_NotSaved As Boolean = False

        Dim Form1EnteredDataSaved As Boolean = False
        Dim Form1EnteredDataNotSaved As Boolean = False

        Dim Form5EnteredDataSaved As Boolean = False
        Dim Form5EnteredDataNotSaved As Boolean = False

        Dim UserResponce As DialogResult = DialogResult.None
        Dim SaveMSg(5) As String
        Dim SaveMsgHeading As String = "Specify Individual Number of Races per Session On/Off"

#Region "CheckForm1Saved"

        'Form1 = This Form.  No need to check if data has been changed in THIS FORM.
        'Called whether form is open or not:

        If PreFormsClosed(1) Then

           PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel

        End If
#End Region

#Region "CheckForm5Saved"

        If UserResponce <> DialogResult.Cancel Then

            If Comp.FormIsSaved(5) Then
                ' Only turning individual mode off can lose data: sessions that differ must
                ' collapse to one group value. Example: NumRaces(1) = 4 and NumRaces(2) = 5 sets
                ' DiffNumRaces. Regular sessions are each compared with session 1, and finals only
                ' first against last. With NumSessions = 1 the loop body never runs.
                If Not chbox_SpecifyIndividualy.Checked Then
                    Dim DiffNumRaces As Boolean = False
                    For SesNum = 2 To Comp.NumSessions
                        If Comp.NumRaces(1) <> Comp.NumRaces(SesNum) Then
                            DiffNumRaces = True
                        End If
                    Next SesNum
                    If Comp.NumRaces(Comp.FirstFinal) <> Comp.NumRaces(Comp.LastFinal) Then
                        DiffNumRaces = True
                    End If
                    If DiffNumRaces Then
                        Form5Active_NotSaved = True
                        SaveMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
                    End If
                End If
            End If

            ' As in the other handlers, flagging form 5 also raises form 2 so open forms are
            ' released on OK.
            If Form5EnteredDataNotSaved Or Form5Active_NotSaved Then
                Form2Active_NotSaved = True
            End If

        End If
#End Region

#Region "CheckForm1EnteredDataSaved"

        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then

            If Form4Active_Saved Or Form4Active_NotSaved Or Form5Active_Saved Or Form5Active_NotSaved Then

                Dim myFrmSaveConfirm1a As New frm_SaveConfirm1a(Me.Name, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, SaveMsg)
                UserResponce = myFrmSaveConfirm1a.ShowDialog()
                myFrmSaveConfirm1a.Dispose()

            ElseIf spDisSaveMsg1 Then 'If spDisSaveMsg1 = 1 then don't show the Save message.

                UserResponce = DialogResult.OK

            Else  'By default, forms do not contain saved or non-saved data so show SaveMsg2

                Dim DontShowMsg(0) As Boolean
                Dim myfrmSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", SaveMsgHeading, DontShowMsg)
                UserResponce = myfrmSaveConfirm2.ShowDialog()
                myfrmSaveConfirm2.Dispose()

                If DontShowMsg(0) Then
                    spDisSaveMsg1 = True
                End If

            End If
        End If
#End Region

#Region "ReleaseOpenForms"

        'All open forms are turned off and their variables set to false
        'Code is the same for all procedures.
        If UserResponce = DialogResult.OK Then

            If Form1Active_Saved Or Form1Active_NotSaved Or Form2Active_Saved Or Form2Active_NotSaved Then

                Call ReleaseOpenForms1(Me.Name, 1, Form1Active_Saved, Form1Active_NotSaved, Form2Active_Saved, Form2Active_NotSaved, Form3Active_Saved, Form3Active_NotSaved)
                Call ReleaseOpenForms2(Me.Name, 1, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, Form6Active_Saved, Form6Active_NotSaved)

            End If
        End If
#End Region

#Region "Process User Action"

        If UserResponce = DialogResult.OK Then

            ' Turning off: each group combo box takes the value of its first session from the
            ' individual boxes; the individual boxes are then blanked and hidden.
            If chbox_SpecifyIndividualy.Checked = False Then
                SpecifyRacesIndividualy = False
                Comp.SpecifyRacesIndividualy = False

                cbox_NumRaceSes.Enabled = True
                cbox_NumRaceSemiFin.Enabled = True
                cbox_NumRaceFin.Enabled = True

                cbox_NumRaceSes.Text = cbox_NumRacesIndividualy(1).Text

                ' Individual boxes run regular sessions first, then semifinals, then finals.
                ' Example: NumSessions = 3 and NumSemiFinals = 2 gives the semifinal value from
                ' box 4 and the final value from box 6. With no semifinals, box 4 is the first
                ' final, and finals are read only if NumFinals > 0.
                If Comp.NumSemiFinals = 0 Then
                    If Comp.NumFinals > 0 Then
                        cbox_NumRaceFin.Text = cbox_NumRacesIndividualy(Comp.NumSessions + 1).Text
                    End If
                Else
                    cbox_NumRaceSemiFin.Text = cbox_NumRacesIndividualy(Comp.NumSessions + 1).Text
                    cbox_NumRaceFin.Text = cbox_NumRacesIndividualy(Comp.NumSessions + Comp.NumSemiFinals + 1).Text
                End If

                ' Covers every session up to TotSessions, including semifinals and finals, after
                ' their values were copied above.
                For SesNum = 1 To TotSessions
                    cbox_NumRacesIndividualy(SesNum).Text = ""
                    cbox_NumRacesIndividualy(SesNum).Visible = False
                Next

                ReSetNumRaces()
                Sett_RaceBokser_Visible()

            ElseIf chbox_SpecifyIndividualy.Checked = NewCheckedValue Then
                ' Turning on: every session's box shows its current Comp.NumRaces, and the group
                ' boxes are disabled so only per-session edits are possible.
                SpecifyRacesIndividualy = True
                Comp.SpecifyRacesIndividualy = True

                For SesNum As Int32 = 1 To TotSessions
                    cbox_NumRacesIndividualy(SesNum).Visible = True
                    cbox_NumRacesIndividualy(SesNum).Enabled = True
                    cbox_NumRacesIndividualy(SesNum).Text = CStr(Comp.NumRaces(SesNum))
                Next

                cbox_NumRaceSes.Enabled = False
                cbox_NumRaceSemiFin.Enabled = False
                cbox_NumRaceFin.Enabled = False

                ReSetNumRaces()

            End If

            If Form5EnteredDataNotSaved Then
                BringForewardChangesToOSS()
            End If

            VerifyData()
            Call WriteCompFile(sp_CompFileName)

            Call F0.UpdateMainMenuItems9()  'Number of Races

        ElseIf UserResponce = DialogResult.Cancel Then

            ' Because the flag was cleared on entry, this flip raises CheckedChanged again but
            ' that call exits at the guard.
            chbox_SpecifyIndividualy.Checked = Not chbox_SpecifyIndividualy.Checked

        Else

            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsgHeading & ">" & vbNewLine & vbNewLine & "UserResponce = " & UserResponce)

        End If
#End Region

        DumpSnapShotFormInfo("UseSpecifyInd")
        Call DumpNewUserInputControlInfoRace("AFTER")

    End Sub


    ''' <summary>
    ''' The control's Name starts with its session number before the first dot, for example
    ''' "3.something" gives index 3. Only that box's flag is left True, so a change on any other box
    ''' is treated as code-driven.
    ''' </summary>
    Public Sub Handler_cbox_NumRacesIndividualy_MouseDown(Sender As Object, e As EventArgs)
        Dim FullName As String = CType(Sender, ComboBox).Name
        Dim NameArray() As String = FullName.Split(CChar("."))
        Dim ControlIndex As Integer = CInt(NameArray(0))

        cbox_NumRacesIndividualy_ExecuteCode2(ControlIndex) = True

        For SesNum = 1 To TotSessions
            If SesNum <> ControlIndex Then
                cbox_NumRacesIndividualy_ExecuteCode2(SesNum) = False
            End If
        Next SesNum

    End Sub

    ''' <summary>
    ''' Applies one session's race count from its individual combo box. It uses the same
    ''' confirmation path as the other handlers. The box text must be numeric for CInt, and on
    ''' Cancel the box is reset from Comp.NumRaces.
    ''' </summary>
    Private Sub Handler_cbox_NumRacesIndividualy_SelectedIndexChanged(Sender As Object, e As EventArgs)
        Dim FullName As String = CType(Sender, ComboBox).Name
        Dim NameArray() As String = FullName.Split(CChar("."))
        Dim ControlIndex As Integer = CInt(NameArray(0))

        ' Cleared at once so that resetting the text in the Cancel branch cannot re-enter this
        ' handler.
        If Not cbox_NumRacesIndividualy_ExecuteCode2(ControlIndex) Then Exit Sub
        cbox_NumRacesIndividualy_ExecuteCode2(ControlIndex) = False

        Dim Form1Active_Saved As Boolean = False
        Dim Form1Active_NotSaved As Boolean = False

        Dim Form2Active_Saved As Boolean = False
        Dim Form2Active_NotSaved As Boolean = False

        Dim Form3Active_Saved As Boolean = False
        Dim Form3Active_NotSaved As Boolean = False

        Dim Form4Active_Saved As Boolean = False
        Dim Form4Active_NotSaved As Boolean = False

        Dim Form5Active_Saved As Boolean = False
        Dim Form5Active_NotSaved As Boolean = False

        Dim Form6Active_Saved As Boolean = False
        Dim Form6Active_NotSaved As Boolean = False

        Dim Form1EnteredDataSaved As Boolean = False
        Dim Form1EnteredDataNotSaved As Boolean = False

        Dim Form5EnteredDataSaved As Boolean = False
        Dim Form5EnteredDataNotSaved As Boolean = False

        Dim UserResponce As DialogResult = DialogResult.None
        Dim SaveMSg(5) As String
        Dim SaveMsgHeading As String = "Specify Individual Number of Races in a Session"

#Region "CheckForm1Saved"

        'Form1 = This Form.  No need to check if data has been changed in THIS FORM.
        'Called whether form is open or not:

        If PreFormsClosed(1) Then

           PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel

        End If
#End Region

#Region "CheckForm5Saved"

        If UserResponce <> DialogResult.Cancel Then

            If Comp.FormIsSaved(5) Then
                Form5Active_NotSaved = True
                SaveMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If Form5EnteredDataNotSaved Or Form5Active_NotSaved Then
                Form2Active_NotSaved = True
            End If

        End If
#End Region

#Region "CheckForm1EnteredDataSaved"

        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then

            If Form4Active_Saved Or Form4Active_NotSaved Or Form5Active_Saved Or Form5Active_NotSaved Then

                Dim myFrmSaveConfirm1a As New frm_SaveConfirm1a(Me.Name, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, SaveMsg)
                UserResponce = myFrmSaveConfirm1a.ShowDialog()
                myFrmSaveConfirm1a.Dispose()

            ElseIf spDisSaveMsg1 Then 'If spDisSaveMsg1 = 1 then don't show the Save message.

                UserResponce = DialogResult.OK

            Else  'By default, forms do not contain saved or non-saved data so show SaveMsg2

                Dim DontShowMsg(0) As Boolean
                Dim myfrmSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", SaveMsgHeading, DontShowMsg)
                UserResponce = myfrmSaveConfirm2.ShowDialog()
                myfrmSaveConfirm2.Dispose()

                If DontShowMsg(0) Then
                    spDisSaveMsg1 = True
                End If

            End If
        End If
#End Region

#Region "ReleaseOpenForms"

        'All open forms are turned off and their variables set to false
        'Code is the same for all procedures.
        If UserResponce = DialogResult.OK Then

            If Form1Active_Saved Or Form1Active_NotSaved Or Form2Active_Saved Or Form2Active_NotSaved Then

                Call ReleaseOpenForms1(Me.Name, 1, Form1Active_Saved, Form1Active_NotSaved, Form2Active_Saved, Form2Active_NotSaved, Form3Active_Saved, Form3Active_NotSaved)
                Call ReleaseOpenForms2(Me.Name, 1, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, Form6Active_Saved, Form6Active_NotSaved)

            End If
        End If
#End Region

#Region "Process User Action"

        If UserResponce = DialogResult.OK Then

            ' ControlIndex is the session number, so box n writes Comp.NumRaces(n) before the
            ' layout is rebuilt.
            Comp.NumRaces(ControlIndex) = CInt(cbox_NumRacesIndividualy(ControlIndex).Text)

            Comp.NumRaces(ControlIndex) = CInt(cbox_NumRacesIndividualy(ControlIndex).Text)
            ReSetNumRaces()
            Sett_RaceBokser_Visible()

            If Form5EnteredDataNotSaved Then
                BringForewardChangesToOSS()
            End If

            VerifyData()
            Call WriteCompFile(sp_CompFileName)

            Call F0.UpdateMainMenuItems9()  'Number of Races

        ElseIf UserResponce = DialogResult.Cancel Then

            ' Nothing in Comp was changed on Cancel, so the stored count is still the old value to
            ' restore.
            cbox_NumRacesIndividualy(ControlIndex).Text = CStr(Comp.NumRaces(ControlIndex))

        Else

            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsgHeading & ">" & vbNewLine & vbNewLine & "UserResponce = " & UserResponce)

        End If
#End Region

        DumpSnapShotFormInfo("SpecifyInd")
        Call DumpNewUserInputControlInfoRace("AFTER")

        ' Moves focus off the combo box just handled once processing is done.
        lbl_Heading.Focus()

    End Sub

#End Region

#Region "Use Swap Lanes or Reverse Laness in the Even Numbered Heats"

    'chbox_SwapRacesInEvenHeats and rbtn_Swap are set and reset in MainMenuInital2 which calls this sub.

    Private Sub chbox_UseSwapRacesInEvenHeats_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_UseSwapRacesInEvenHeats.MouseDown
        ' Marks the next CheckedChanged of the master swap check box as user-driven.
        chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True


    End Sub

    ''' <summary>
    ''' Turns lane swapping in even heats on or off for the competition. On means enabling the two
    ''' radio buttons and re-applying the mode stored in Comp.UseSwapRacesInEvenHeats. Off means
    ''' resetting that mode to 0 and clearing every session's swap setting. The flag stays set until
    ''' the end so per-session changes made meanwhile skip their own prompts.
    ''' </summary>
    Private Sub chbox_UseSwapRacesInEvenHeats_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_UseSwapRacesInEvenHeats.CheckedChanged
        If Not chbox_UseSwapRacesInEvenHeats_ExecuteCode2 Then Exit Sub

        Dim Form1Active_Saved As Boolean = False
        Dim Form1Active_NotSaved As Boolean = False

        Dim Form2Active_Saved As Boolean = False
        Dim Form2Active_NotSaved As Boolean = False

        Dim Form3Active_Saved As Boolean = False
        Dim Form3Active_NotSaved As Boolean = False

        Dim Form4Active_Saved As Boolean = False
        Dim Form4Active_NotSaved As Boolean = False

        Dim Form5Active_Saved As Boolean = False
        Dim Form5Active_NotSaved As Boolean = False

        Dim Form6Active_Saved As Boolean = False
        Dim Form6Active_NotSaved As Boolean = False

        Dim Form1EnteredDataSaved As Boolean = False
        Dim Form1EnteredDataNotSaved As Boolean = False

        Dim Form5EnteredDataSaved As Boolean = False
        Dim Form5EnteredDataNotSaved As Boolean = False

        Dim UserResponce As DialogResult = DialogResult.None
        Dim SaveMSg(5) As String
        Dim SaveMsgHeading As String = "Swap or Reverse Races On/Off"

#Region "CheckForm1Saved"

        'Form1 = This Form.  No need to check if data has been changed in THIS FORM.
        'Called whether form is open or not:

        If PreFormsClosed(1) Then

           PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel

        End If
#End Region

#Region "CheckForm5Saved"

        If UserResponce <> DialogResult.Cancel Then

            If Comp.FormIsSaved(5) Then
                Form5Active_NotSaved = True
                SaveMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If Form5EnteredDataNotSaved Or Form5Active_NotSaved Then
                Form2Active_NotSaved = True
            End If

        End If
#End Region

#Region "CheckForm1EnteredDataSaved"

        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then

            If Form4Active_Saved Or Form4Active_NotSaved Or Form5Active_Saved Or Form5Active_NotSaved Then

                Dim myFrmSaveConfirm1a As New frm_SaveConfirm1a(Me.Name, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, SaveMsg)
                UserResponce = myFrmSaveConfirm1a.ShowDialog()
                myFrmSaveConfirm1a.Dispose()

            ElseIf spDisSaveMsg1 Then 'If spDisSaveMsg1 = 1 then don't show the Save message.

                UserResponce = DialogResult.OK

            Else  'By default, forms do not contain saved or non-saved data so show SaveMsg2

                Dim DontShowMsg(0) As Boolean
                Dim myfrmSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", SaveMsgHeading, DontShowMsg)
                UserResponce = myfrmSaveConfirm2.ShowDialog()
                myfrmSaveConfirm2.Dispose()

                If DontShowMsg(0) Then
                    spDisSaveMsg1 = True
                End If

            End If
        End If
#End Region

#Region "ReleaseOpenForms"

        'All open forms are turned off and their variables set to false
        'Code is the same for all procedures.
        If UserResponce = DialogResult.OK Then

            If Form1Active_Saved Or Form1Active_NotSaved Or Form2Active_Saved Or Form2Active_NotSaved Then

                Call ReleaseOpenForms1(Me.Name, 1, Form1Active_Saved, Form1Active_NotSaved, Form2Active_Saved, Form2Active_NotSaved, Form3Active_Saved, Form3Active_NotSaved)
                Call ReleaseOpenForms2(Me.Name, 1, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, Form6Active_Saved, Form6Active_NotSaved)

            End If
        End If
#End Region

#Region "Process User Action"

        If UserResponce = DialogResult.OK Then

            If chbox_UseSwapRacesInEvenHeats.Checked = True Then
                rbtn_Swap.Enabled = True
                rbtn_ReverseOrder.Enabled = True

                ' Stored mode 0 or 1 selects swap and mode 2 selects reverse. The radio button's
                ' flag is raised before Checked is set from code, and the matching
                ' ProcessUserInput routine is then called directly.
                If Comp.UseSwapRacesInEvenHeats = 0 Or Comp.UseSwapRacesInEvenHeats = 1 Then
                    rbtn_Swap_ExecuteCode2 = True  'Need to set becasue I skip to CheckCHanged
                    rbtn_Swap.Checked = True
                    ProcessUserInputSwap()

                ElseIf Comp.UseSwapRacesInEvenHeats = 2 Then

                    rbtn_ReverseOrder_ExecuteCode2 = True
                    rbtn_ReverseOrder.Checked = True
                    ProcessUserInputReverse()

                End If

            Else

                ' Switching off stores mode 0 and clears each session's swap flag in Comp and on
                ' screen, for sessions 1 to TotSessions.
                Comp.UseSwapRacesInEvenHeats = 0

                rbtn_Swap.Enabled = False
                rbtn_ReverseOrder.Enabled = False
                rbtn_Swap.Checked = False
                rbtn_ReverseOrder.Checked = False

                For SesNum As Integer = 1 To TotSessions
                    Comp.SwapRacesInThisSession(SesNum) = False

                    chbox_SwapRacesInEvenHeats(SesNum).Visible = False
                    chbox_SwapRacesInEvenHeats(SesNum).Checked = False
                Next

            End If

            If Form5EnteredDataNotSaved Then
                BringForewardChangesToOSS()
            End If

            ' While form 2 is loading, the check box is set up from stored data, so verification,
            ' the file write and the menu update are skipped.
            If Not M12.sp_FormIsLoading(2) Then
                VerifyData()
                Call WriteCompFile(sp_CompFileName)
                Call F0.UpdateMainMenuItems9()
            End If

            ' Cleared only after all nested per-session changes have finished, so they stay in the
            ' no-prompt path.
            chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False

        ElseIf UserResponce = DialogResult.Cancel Then

            ' Cleared before flipping Checked back, so the re-raised CheckedChanged exits at the
            ' guard.
            chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False
            chbox_UseSwapRacesInEvenHeats.Checked = Not chbox_UseSwapRacesInEvenHeats.Checked

        Else

            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsgHeading & ">" & vbNewLine & vbNewLine & "UserResponce = " & UserResponce)

        End If
#End Region

        DumpSnapShotFormInfo("UseSwap")
        Call DumpNewUserInputControlInfoRace("AFTER")

    End Sub


#Region "Swap lanes in the even num heats, one at a time for each session"

    ''' <summary>
    ''' A user click on a session's own swap box clears the master flag, so that change goes through
    ''' the normal prompt and save path instead of the silent one.
    ''' </summary>
    Private Sub Handler_chbox_SwapRacesInEvenHeats_MouseDown(Sender As Object, e As EventArgs)
        Dim FullName As String = CType(Sender, CheckBox).Name
        Dim NameArray() As String = FullName.Split(CChar("."))

        Dim ControlIndex As Integer = CInt(NameArray(0))

        chbox_SwapRacesInEvenHeats_ExecuteCode2(ControlIndex) = True
        chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False

    End Sub
    ''' <summary>
    ''' Applies the swap setting of one session, found from the leading number in the check box
    ''' Name. When the master swap check box is still mid-processing, the change is accepted
    ''' silently and the master handler does the single save. On Cancel the box is flipped back.
    ''' </summary>
    Private Sub Handler_chbox_SwapRacesInEvenHeats_CheckedChanged(Sender As Object, e As EventArgs)
        Dim FullName As String = CType(Sender, CheckBox).Name
        Dim NameArray() As String = FullName.Split(CChar("."))

        Dim ControlIndex As Integer = CInt(NameArray(0))

        If Not chbox_SwapRacesInEvenHeats_ExecuteCode2(ControlIndex) Then Exit Sub
        chbox_SwapRacesInEvenHeats_ExecuteCode2(ControlIndex) = False

        Dim Form1Active_Saved As Boolean = False
        Dim Form1Active_NotSaved As Boolean = False

        Dim Form2Active_Saved As Boolean = False
        Dim Form2Active_NotSaved As Boolean = False

        Dim Form3Active_Saved As Boolean = False
        Dim Form3Active_NotSaved As Boolean = False

        Dim Form4Active_Saved As Boolean = False
        Dim Form4Active_NotSaved As Boolean = False

        Dim Form5Active_Saved As Boolean = False
        Dim Form5Active_NotSaved As Boolean = False

        Dim Form6Active_Saved As Boolean = False
        Dim Form6Active_NotSaved As Boolean = False

        Dim Form1EnteredDataSaved As Boolean = False
        Dim Form1EnteredDataNotSaved As Boolean = False

        Dim Form5EnteredDataSaved As Boolean = False
        Dim Form5EnteredDataNotSaved As Boolean = False

        Dim UserResponce As DialogResult = DialogResult.None
        Dim SaveMSg(5) As String
        Dim SaveMsgHeading As String = "Swap or Reverse Races On/Off"

#Region "CheckForm1Saved"

        'Form1 = This Form.  No need to check if data has been changed in THIS FORM.
        'Called whether form is open or not:

        If PreFormsClosed(1) Then

           PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel

        End If
#End Region

#Region "CheckForm5Saved"

        If UserResponce <> DialogResult.Cancel Then

            If Comp.FormIsSaved(5) Then
                Form5Active_NotSaved = True
                SaveMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If Form5EnteredDataNotSaved Or Form5Active_NotSaved Then
                Form2Active_NotSaved = True
            End If

        End If
#End Region

#Region "CheckForm1EnteredDataSaved"

        ' Unlike the other handlers, this one does not re-test for OK here, because only None can
        ' reach a dialog in this block.
        If UserResponce = DialogResult.None Then

            ' A change driven by the master check box is taken as OK and all form flags it could
            ' have raised are dropped, so no dialog appears and no forms are released.
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 Then

                UserResponce = DialogResult.OK
                Form2Active_NotSaved = False
                Form5Active_NotSaved = False
                Form5EnteredDataNotSaved = False

            ElseIf Form4Active_Saved Or Form4Active_NotSaved Or Form5Active_Saved Or Form5Active_NotSaved Then

                Dim myFrmSaveConfirm1a As New frm_SaveConfirm1a(Me.Name, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, SaveMsg)
                UserResponce = myFrmSaveConfirm1a.ShowDialog()
                myFrmSaveConfirm1a.Dispose()

            ElseIf spDisSaveMsg1 Then 'If spDisSaveMsg1 = 1 then don't show the Save message.

                UserResponce = DialogResult.OK

            Else  'By default, forms do not contain saved or non-saved data so show SaveMsg2

                Dim DontShowMsg(0) As Boolean
                Dim myfrmSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", SaveMsgHeading, DontShowMsg)
                UserResponce = myfrmSaveConfirm2.ShowDialog()
                myfrmSaveConfirm2.Dispose()

                If DontShowMsg(0) Then
                    spDisSaveMsg1 = True
                End If

            End If
        End If
#End Region

#Region "ReleaseOpenForms"

        'All open forms are turned off and their variables set to false
        'Code is the same for all procedures.
        If UserResponce = DialogResult.OK Then

            If Form1Active_Saved Or Form1Active_NotSaved Or Form2Active_Saved Or Form2Active_NotSaved Then

                Call ReleaseOpenForms1(Me.Name, 1, Form1Active_Saved, Form1Active_NotSaved, Form2Active_Saved, Form2Active_NotSaved, Form3Active_Saved, Form3Active_NotSaved)
                Call ReleaseOpenForms2(Me.Name, 1, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, Form6Active_Saved, Form6Active_NotSaved)

            End If
        End If
#End Region

#Region "Process User Action"

        If UserResponce = DialogResult.OK Then

            ' The box's Checked already holds the new state, so it is copied straight into Comp
            ' for this session.
            Comp.SwapRacesInThisSession(ControlIndex) = chbox_SwapRacesInEvenHeats(ControlIndex).Checked

            If Form5EnteredDataNotSaved Then
                BringForewardChangesToOSS()
            End If

            ' When the master handler drives the change, VerifyData and WriteCompFile run once
            ' there instead of once per session.
            If Not chbox_UseSwapRacesInEvenHeats_ExecuteCode2 Then 'Not multiple changes from a single user click
                VerifyData()
                Call WriteCompFile(sp_CompFileName)
                Call F0.UpdateMainMenuItems9()

            End If

        ElseIf UserResponce = DialogResult.Cancel Then

            ' Comp was not updated, so flipping the box restores the value it had before the
            ' click.
            chbox_SwapRacesInEvenHeats(ControlIndex).Checked = Not (chbox_SwapRacesInEvenHeats(ControlIndex).Checked)

        Else

            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsgHeading & ">" & vbNewLine & vbNewLine & "UserResponce = " & UserResponce)

        End If
#End Region

        DumpSnapShotFormInfo("SwapReverse")
        Call DumpNewUserInputControlInfoRace("AFTER")

    End Sub

#End Region

#End Region

#Region "A-Final Races Only"
    ''' <summary>
    ''' AccessibleName holds "session.race", for example "7.2" gives Ses = 7 and RaceNum = 2. By
    ''' MouseClick time Checked already shows the new state, which is passed on as NewValue. All
    ''' other ExecuteCode2 flags are cleared first, so only this box counts as user-driven.
    ''' </summary>
    Private Sub Handler_chbox_AfinalOnly_MouseClick(sender As Object, e As EventArgs)
        Dim FullName As String = CType(sender, CheckBox).AccessibleName
        Dim NameArray() As String = FullName.Split(CChar("."))

        Dim Ses As Integer = CInt(NameArray(0))
        Dim RaceNum As Integer = CInt(NameArray(1))

        Dim NewValue As Boolean = CType(sender, CheckBox).Checked

        Call ResetAllExecuteCode2()

        chbox_AfinalOnly_ExecuteCode2(Ses, RaceNum) = True

        Call ProcessUserInputAfinalOnly(Ses, RaceNum, NewValue)

        chbox_AfinalOnly_ExecuteCode2(Ses, RaceNum) = True

    End Sub

    ''' <summary>
    ''' Records whether race cR of final session cS is an A-final-only race. The confirmation path
    ''' is the same as for the race counts. On Cancel the check box is reset from
    ''' Comp.AfinalOnly(cS, cR), which still holds the old value because nothing was written.
    ''' </summary>
    Private Sub ProcessUserInputAfinalOnly(ByVal cS As Integer, ByVal cR As Integer, ByVal NewValue As Boolean)
        Dim Form1Active_Saved As Boolean = False
        Dim Form1Active_NotSaved As Boolean = False

        Dim Form2Active_Saved As Boolean = False
        Dim Form2Active_NotSaved As Boolean = False

        Dim Form3Active_Saved As Boolean = False
        Dim Form3Active_NotSaved As Boolean = False

        Dim Form4Active_Saved As Boolean = False
        Dim Form4Active_NotSaved As Boolean = False

        Dim Form5Active_Saved As Boolean = False
        Dim Form5Active_NotSaved As Boolean = False

        Dim Form6Active_Saved As Boolean = False
        Dim Form6Active_NotSaved As Boolean = False

        Dim Form1EnteredDataSaved As Boolean = False
        Dim Form1EnteredDataNotSaved As Boolean = False

        Dim Form5EnteredDataSaved As Boolean = False
        Dim Form5EnteredDataNotSaved As Boolean = False

        Dim UserResponce As DialogResult = DialogResult.None
        Dim SaveMSg(5) As String
        Dim SaveMsgHeading As String = "Sepecify Races for the A-Final only"


#Region "CheckForm1Saved"

        'Form1 = This Form.  No need to check if data has been changed in THIS FORM.
        'Called whether form is open or not:

        If PreFormsClosed(1) Then

           PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel

        End If
#End Region

#Region "CheckForm5Saved"

        If UserResponce <> DialogResult.Cancel Then

            If Comp.FormIsSaved(5) Then
                Form5Active_NotSaved = True
                SaveMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If Form5EnteredDataNotSaved Or Form5Active_NotSaved Then
                Form2Active_NotSaved = True
            End If

        End If
#End Region

#Region "CheckForm1EnteredDataSaved"

        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then

            If Form4Active_Saved Or Form4Active_NotSaved Or Form5Active_Saved Or Form5Active_NotSaved Then

                Dim myFrmSaveConfirm1a As New frm_SaveConfirm1a(Me.Name, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, SaveMsg)
                UserResponce = myFrmSaveConfirm1a.ShowDialog()
                myFrmSaveConfirm1a.Dispose()

            ElseIf spDisSaveMsg1 Then 'If spDisSaveMsg1 = 1 then don't show the Save message.

                UserResponce = DialogResult.OK

            Else  'By default, forms do not contain saved or non-saved data so show SaveMsg2

                Dim DontShowMsg(0) As Boolean
                Dim myfrmSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", SaveMsgHeading, DontShowMsg)
                UserResponce = myfrmSaveConfirm2.ShowDialog()
                myfrmSaveConfirm2.Dispose()

                If DontShowMsg(0) Then
                    spDisSaveMsg1 = True
                End If

            End If
        End If
#End Region

#Region "ReleaseOpenForms"

        'All open forms are turned off and their variables set to false
        'Code is the same for all procedures.
        If UserResponce = DialogResult.OK Then

            If Form1Active_Saved Or Form1Active_NotSaved Or Form2Active_Saved Or Form2Active_NotSaved Then

                Call ReleaseOpenForms1(Me.Name, 1, Form1Active_Saved, Form1Active_NotSaved, Form2Active_Saved, Form2Active_NotSaved, Form3Active_Saved, Form3Active_NotSaved)
                Call ReleaseOpenForms2(Me.Name, 1, Form4Active_Saved, Form4Active_NotSaved, Form5Active_Saved, Form5Active_NotSaved, Form6Active_Saved, Form6Active_NotSaved)

            End If
        End If
#End Region

#Region "Process User Action"

        If UserResponce = DialogResult.OK Then

            'Complete check for change in the press CheckBox was made earlier.
            Comp.AfinalOnly(cS, 0) = True
            ' Besides the race's own entry, slot 0 of the session row is set True whenever any
            ' race in that session is changed and confirmed.
            Comp.AfinalOnly(cS, cR) = NewValue

            If Form5EnteredDataNotSaved Then
                BringForewardChangesToOSS()
            End If

            ' VerifyData and the file write follow the Comp update, as in the other OK branches.
            VerifyData()
            Call WriteCompFile(sp_CompFileName)

            Call F0.UpdateMainMenuItems9()  'Number of Races

        ElseIf UserResponce = DialogResult.Cancel Then

            'This is a control issue.  Don't care is the box is checked or not.
            'Hence the ExecuteCode2 Stuff.
            chbox_AfinalOnly(cS, cR).Checked = Comp.AfinalOnly(cS, cR)

        Else

            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsgHeading & ">" & vbNewLine & vbNewLine & "UserResponce = " & UserResponce)

        End If
#End Region

        DumpSnapShotFormInfo("AFinalOnly")
        Call DumpNewUserInputControlInfoRace("AFTER")

    End Sub

#End Region

#Region "Common Sub 3"

    ''' <summary>
    ''' Clears the ExecuteCode2 flags of the race, tie-break, A-final and tie-break-count controls
    ''' so that a later change on any of them is ignored until its own mouse handler raises its flag
    ''' again. The arrays must be sized for every index these loops reach.
    ''' </summary>
    Private Sub ResetAllExecuteCode2()
        'Only need to re-set _Execute_Code2 controls which have events.  not frames, labels or readonly boxes.

        For Ses = 1 To Comp.LastFinal
            ' Only races 1 to Comp.NumRaces(Ses) are cleared, so race 0 and any slots beyond the
            ' current count keep their values.
            For Rn = 1 To Comp.NumRaces(Ses)
                cbox_Race_ExecuteCode2(Ses, Rn) = False
            Next Rn
        Next Ses

        ' The tie-break box flags always use indexes 1 to 3, whatever the session count.
        For Ses = 1 To 3
            cbox_RaceTB_ExecuteCode2(Ses) = False
        Next Ses

        ' A-final flags exist only for final sessions, so only FirstFinal to LastFinal are cleared
        ' here.
        For Ses = Comp.FirstFinal To Comp.LastFinal
            For Rn = 1 To Comp.NumRaces(Ses)
                chbox_AfinalOnly_ExecuteCode2(Ses, Rn) = False
            Next Rn
        Next Ses

        ' Starts at 0, unlike the other loops, so index 0 of the tie-break count flags is cleared
        ' as well.
        For Ses = 0 To 3
            rbtn_NumTBRaces_ExecuteCode2(Ses) = False
        Next

    End Sub

#End Region


End Class
