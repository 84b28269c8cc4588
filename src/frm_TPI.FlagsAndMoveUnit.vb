' Lets the user attach national flags to competition units, either all Team units at once by
' matching unit names to flag image files or one unit at a time through a flag picker dialog, and
' move a unit to another TPI position. Each action runs the same sequence: stop if
' PreFormsClosed(1) reports other forms closed, get the user's choice or confirmation, change the
' shared Comp data, refresh the displayed unit with PopulateIndPairTeam, then call VerifyData
' before WriteCompFile so the file is validated before it is written. The DialogResult in
' sp_UserResponce decides which of these steps run. Focus always returns to
' btn_TpiNum(lcCurrentlyDisplayedTPI), so any change to that index also changes which button is
' focused.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown or hidden together with the flag text boxes and picture boxes whenever
    ''' Comp.UseNationalFlags is switched.
    ''' </summary>
    Private lbl2_NationalFlag As Label
    Private btn2_AttachFlagManually As Button
    ''' <summary>
    ''' Used from index 1 in this file: slot 1 holds the first participant's flag, and slot 2 is
    ''' shown only when Comp.Type is "Pair".
    ''' </summary>
    Private pbox2_NationalFlag() As PictureBox

#Region " Attach Flags "

    ''' <summary>
    ''' Switches national flag use on or off to match newValue, shows or hides the matching
    ''' controls, and saves the competition file. If the user cancels, the checkbox is set back to
    ''' its previous state.
    ''' </summary>
    Private Sub ProcessUserInputAttachFlags_OLD(ByVal newValue As Boolean)
        ' Drives the rest of the method. Only OK applies and saves the change, Cancel undoes the
        ' checkbox, and any other result is reported as an internal error.
        Dim sp_UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim spCanDrawChangesNow, spCanUpdateOSSnow As Boolean
        Dim spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics As Boolean
        Dim spDormantData As Boolean
        Dim spFieldsBlanked As String()
        Dim spWasChangeMadeToComp As Boolean
        Dim spWasChangeMadeToSplit As Boolean
        Dim spOldData, spOldDrawSetup, spOldOssSetup As Boolean
        ' Every change flag starts False, so the test at the save step takes the Else branch and
        ' asks for a plain save confirmation.
        spOldData = False
        spOldDrawSetup = False
        spOldOssSetup = False
        spWasChangeMadeToComp = False
        spWasChangeMadeToData = False
        spWasChangeMadeToDrawSetup = False
        spWasChangeMadeToOssSetup = False
        spWasChangeMadeToGraphics = False
        spWasChangeMadeToSplit = False
        spDormantData = False
        spCanDrawChangesNow = False
        spCanUpdateOSSnow = False
        ' New String(5) {} creates six slots, indexes 0 to 5.
        spFieldsBlanked = New String(5) {}
        Dim msgTitle As String = "Use National Flags"
        Dim lastCompleted As String = ""
        Dim DrawNextProcess As String = ""
        Dim OssNextProcess As String = ""

#Region " Common check code "

        ' When other forms have been closed, the user is told and the action is cancelled before
        ' anything is changed.
        If PreFormsClosed(1) Then ' Forms closed other than the form(x) you are working on
            PreFormsClosedMsg()
            sp_UserResponce = Windows.Forms.DialogResult.Cancel
        End If

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If spWasChangeMadeToData Or spWasChangeMadeToDrawSetup Or spWasChangeMadeToOssSetup Or spWasChangeMadeToGraphics Then

            Else ' following is do nothing code
                ' spDisSaveMsg1 persists outside this method, so one "do not show again" answer
                ' here also skips the confirmation in the other handlers that check it.
                If spDisSaveMsg1 Then ' = "Messages Off"
                    sp_UserResponce = Windows.Forms.DialogResult.OK ' "Save"
                Else ' = "Messages On"
                    Dim spREMsg As String = "N/A"
                    ' A one-element array is passed to the dialog so it can write the checkbox
                    ' state back through the array reference after ShowDialog returns.
                    Dim DoNotShowThisMsgAgain(0) As Boolean
                    Dim insSaveConfirm2 As New frm_SaveConfirm2(Me.Name, spREMsg, msgTitle, DoNotShowThisMsgAgain)
                    sp_UserResponce = insSaveConfirm2.ShowDialog()
                    insSaveConfirm2.Dispose()
                    If DoNotShowThisMsgAgain(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

#End Region

        If sp_UserResponce = Windows.Forms.DialogResult.OK Then

#Region " set flag "

            ' Turning flags on shows slot 1 for every type, slot 2 only for Pair, and the
            ' automatic button only for Team, because automatic matching is done only for Team
            ' competitions.
            If newValue Then
                Comp.UseNationalFlags = True
                lbl2_NationalFlag.Visible = True
                tbox2_NationalFlag(1).Visible = True
                pbox2_NationalFlag(1).Visible = True
                If Comp.Type = "Pair" Then
                    tbox2_NationalFlag(2).Visible = True
                    pbox2_NationalFlag(2).Visible = True
                End If
                If Comp.Type = "Team" Then
                    btn_AttachFlagsAutomatically.Visible = True
                End If
                btn_AttachFlagManually.Visible = True
                Dim spBlankSubData As Boolean = True
                ' A unit counts as already flagged when its slot-1 nationality is not Nothing or
                ' empty. One flagged unit is enough to trigger the delete prompt.
                For Each UnitID In Comp.AllUnitIDs
                    If Not String.IsNullOrEmpty(Comp.Nationality(UnitID, 1)) Then
                        spBlankSubData = False
                    End If
                Next
                If spBlankSubData = False Then
                    Dim DeleteTitle As String = "Delete Existing Flags"
                    Dim msg As String = "some or all of the teams have been previously allocated a national flag." & vbCrLf & vbCrLf
                    Dim DeleteMsg As String = "delete all national flags before allocating new ones?"
                    ' Button2 makes No the default, so pressing Enter keeps existing flags.
                    Dim DeleteResponce As DialogResult = MessageBox.Show(msg & DeleteMsg, DeleteTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If DeleteResponce = Windows.Forms.DialogResult.Yes Then
                        Select Case Comp.Type
                            Case "Ind"
                            Case "Pair"
                            Case "Team"
                        End Select
                    End If
                End If

#End Region

            ElseIf newValue = False Then

#Region " Remove flag "

                ' Turning flags off hides the controls and clears the UseNationalFlags setting,
                ' but leaves the stored Nationality values as they are.
                Comp.UseNationalFlags = False
                lbl2_NationalFlag.Visible = False
                tbox2_NationalFlag(1).Visible = False
                pbox2_NationalFlag(1).Visible = False
                If Comp.Type = "Pair" Then
                    tbox2_NationalFlag(2).Visible = False
                    pbox2_NationalFlag(2).Visible = False
                End If
                btn_AttachFlagsAutomatically.Visible = False
                btn_AttachFlagManually.Visible = False

#End Region

            End If

#Region " Common end code to save "

            ' These steps run after either branch, so switching flags on or off is always saved.
            ' VerifyData must run before WriteCompFile so that validated data is what gets
            ' written.
            If spCanDrawChangesNow Then
                BringForewardChangesToDraw(lastCompleted, DrawNextProcess, OssNextProcess)
            End If

            If spCanUpdateOSSnow Then
                BringForewardChangesToOSS()
            End If

            VerifyData() ' Ensures CompFile is validated AFTER processing.
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

#End Region

        ElseIf sp_UserResponce = Windows.Forms.DialogResult.Cancel Then
            ' Restores the checkbox to the value it had before the click, keeping it in step with
            ' Comp.UseNationalFlags, which was not changed.
            chbox_UseNationality.Checked = Not newValue

        Else ' Retry & Ignore (for problem with WriteCompFile)
            ' CInt shows the numeric DialogResult, for example 4 for Retry or 5 for Ignore.
            MsgBox("Internal Error! Invalid UserResponce in <" & msgTitle & ">" & vbCrLf & vbCrLf & "UserResponce = " & CInt(sp_UserResponce))
        End If

        DumpSnapShotFormInfo("AttachFlagToAll") ' Ensures that If > 1 Then delay 1000
        DumpNewUserInputControlInfoTPI("AFTER")
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub chbox_UseNationality_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chbox_UseNationality.MouseClick
    End Sub

    ''' <summary>
    ''' For Team competitions, looks up a flag file whose name matches each team name, stores the
    ''' match as the team's nationality, and then reports which teams had no match.
    ''' </summary>
    Private Sub btn_AttachFlagsAutomatically_Click(sender As System.Object, e As System.EventArgs) Handles btn_AttachFlagsAutomatically.Click
        Dim sp_UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim OverWriteResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim UseDeleteResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim spCanDrawChangesNow, spCanUpdateOSSnow As Boolean
        Dim spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics As Boolean
        Dim spDormantData As Boolean
        Dim spFieldsBlanked As String()
        Dim spWasChangeMadeToComp As Boolean
        Dim spWasChangeMadeToSplit As Boolean
        Dim spOldData, spOldDrawSetup, spOldOssSetup As Boolean
        spOldData = False
        spOldDrawSetup = False
        spOldOssSetup = False
        spWasChangeMadeToComp = False
        spWasChangeMadeToData = False
        spWasChangeMadeToDrawSetup = False
        spWasChangeMadeToOssSetup = False
        spWasChangeMadeToGraphics = False
        spWasChangeMadeToSplit = False
        spDormantData = False
        spCanDrawChangesNow = False
        spCanUpdateOSSnow = False
        spFieldsBlanked = New String(5) {}
        Dim msgTitle As String = "Automatically attach National Flags"
        Dim lastCompleted As String = ""
        Dim DrawNextProcess As String = ""
        Dim OssNextProcess As String = ""
        Dim OverWriteTitle As String = Nothing
        Dim msgtext1 As String = Nothing
        Dim msgtext2 As String = Nothing
        Dim msgtext3 As String = Nothing

#Region " Common check code "

        ' Cancel set here skips confirmation, assignment and saving. Only the closing diagnostics
        ' and focus still run.
        If PreFormsClosed(1) Then ' Forms closed other than the form(x) you are working on
            PreFormsClosedMsg()
            sp_UserResponce = Windows.Forms.DialogResult.Cancel
        End If

        If sp_UserResponce = Windows.Forms.DialogResult.None Then
        End If

        If sp_UserResponce = Windows.Forms.DialogResult.OK Then
            ' Records "AddFlags" as the last completed step for BringForewardChangesToDraw, keyed
            ' on FormIsSaved(4).
            If Comp.FormIsSaved(4) Then ' = 5_AddFlags
                lastCompleted = "AddFlags"
                DrawNextProcess = ""
                OssNextProcess = ""
            End If
            If Comp.FormIsSaved(5) Then ' = 6_MoveFlags
            End If
        End If

#End Region

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then

#Region " Save changes "

            ' All change flags are still False here, so the user sees the plain save confirmation
            ' unless spDisSaveMsg1 has turned it off.
            If spWasChangeMadeToData Or spWasChangeMadeToDrawSetup Or spWasChangeMadeToOssSetup Or spWasChangeMadeToGraphics Then

            Else ' following is do nothing code
                If spDisSaveMsg1 Then ' = "Messages Off"
                    sp_UserResponce = Windows.Forms.DialogResult.OK ' "Save"
                Else ' = "Messages On"
                    Dim spREMsg As String = "N/A"
                    Dim DoNotShowThisMsgAgain(0) As Boolean
                    Dim insSaveConfirm2 As New frm_SaveConfirm2(Me.Name, spREMsg, msgTitle, DoNotShowThisMsgAgain)
                    sp_UserResponce = insSaveConfirm2.ShowDialog()
                    insSaveConfirm2.Dispose()
                    If DoNotShowThisMsgAgain(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If

#End Region

        End If

        If sp_UserResponce = Windows.Forms.DialogResult.OK Then

#Region " Main Code "

            ' For Ind or Pair competitions no flags are assigned, but the save steps below still
            ' run when the result is OK.
            If Comp.Type = "Team" Then ' -------------------------------------------------------------------------------------------------

                Dim NatoDir As String = spNationalFlagsFolder
                ' Every file in the flag folder is a candidate. No extension filter is applied,
                ' and only the name without its extension is compared.
                Dim NatoFiles() As String = IO.Directory.GetFiles(NatoDir)

                Dim CompUnitName As String = Nothing
                Dim NatoFileName As String = Nothing
                Dim SameFlag As Boolean
                Dim AutoNatname As String

                Dim cntr As Integer

#Region " Check IF any Flags have been pre-attached to the Teams."

                ' SameFlag stays True only if no team has a slot-1 nationality yet. In that case
                ' overwriting needs no question and is treated as Yes.
                SameFlag = True
                cntr = 1
                For Each UnitId In comp.AllUnitIDs
                    If Not String.IsNullOrEmpty(comp.Nationality(UnitId, 1)) Then
                        SameFlag = False
                    End If
                    cntr += 1
                Next

#End Region

                ' When the user answers No, teams that already have a flag keep it and only teams
                ' without one are filled in.
                If Not SameFlag Then ' set 3rd notification msgs (via OverWriteResponce)

                    OverWriteTitle = "Overwrite Existing Flags"
                    msgtext1 = "This is a Team competition and new flags will be automatically assigned if the team names are identical to the official nation names." & vbNewLine & vbNewLine
                    msgtext2 = "Automatically overwrite existing national flags?"
                    OverWriteResponce = MessageBox.Show(msgtext1 & msgtext2, OverWriteTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                Else

                    OverWriteResponce = System.Windows.Forms.DialogResult.Yes

                End If

#Region " Update Flags "

                AutoNatname = ""
                cntr = 1
                ' cntr is the team's 1-based position in AllUnitIDs, and it is the number shown in
                ' the unmatched report.
                For Each Unitid In comp.AllUnitIDs

                    CompUnitName = comp.UnitName(Unitid)

                    ' Do Not update IF flag is already attached, Do not overwrite an existing flag.
                    If OverWriteResponce = Windows.Forms.DialogResult.Yes Or (OverWriteResponce = Windows.Forms.DialogResult.No AndAlso String.IsNullOrEmpty(comp.Nationality(Unitid, 1))) Then
                        For Each AllNatoFiles In NatoFiles
                            NatoFileName = IO.Path.GetFileNameWithoutExtension(AllNatoFiles)
                            ' Spaces in the team name become hyphens and both sides are
                            ' lowercased. For example, team "New Zealand" becomes "new-zealand"
                            ' and matches a file named New-Zealand.png. The first matching file
                            ' wins.
                            If NatoFileName.ToLower = Replace(CompUnitName, " ", "-").ToLower Then
                                ' The file name without its extension is stored as it is, hyphens
                                ' included, for example "New-Zealand".
                                comp.Nationality(Unitid, 1) = IO.Path.GetFileNameWithoutExtension(AllNatoFiles)
                                Exit For
                            End If
                        Next
                    End If

                    ' assign Auto saying flags not fully assigned
                    If comp.Nationality(Unitid, 1) = "" Then ' = No matching flag was automatically assigned.
                        ' Builds a list such as "3) Red Team, 7) Blue Team, ", which always ends
                        ' in a comma and a space.
                        AutoNatname &= cntr & ") " & CompUnitName & ", "
                    End If

                    cntr += 1
                Next

                ' Redraws the unit shown at lcCurrentlyDisplayedTPI so its new flag appears at
                ' once.
                PopulateIndPairTeam(comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))

#End Region

#Region " Report to User if any Unit Names not matched with a Flag "

                ' An empty list means every team ended up with a flag, whether it was matched now
                ' or kept from before.
                If AutoNatname = "" Then
                    ' report to userAllFlagsAssigned
                    OverWriteTitle = "All Teams were assigned a Flag"
                    msgtext1 = "All the Teams where automatically assigned a National Flag." & vbNewLine & vbNewLine
                    msgtext2 = "However, you should step through all the Teams to ensure they all have been assigned the correct National Flag."
                    MessageBox.Show(msgtext1 & msgtext2, OverWriteTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    'report toUserFailedAssigned
                Else
                    OverWriteTitle = "Some Teams where not assigned a Flag"
                    msgtext1 = "The following Participants where not automatically assigned a National Flag." & vbNewLine & vbNewLine
                    ' LSet to Len minus 2 removes the trailing ", ". For example, "3) Red Team, 7)
                    ' Blue Team, " becomes "3) Red Team, 7) Blue Team".
                    msgtext2 = LSet(AutoNatname, Len(AutoNatname) - 2) & vbNewLine & vbNewLine
                    msgtext3 = "Please step through these Partisipants and use the button labelled 'Attach Flag Manually' to ensure all Participants are assigned a National Flag."
                    MessageBox.Show(msgtext1 & msgtext2 & msgtext3, OverWriteTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

#End Region

            End If ' -------------------------------------------------------------------------------------------------

#End Region

#Region " Common end code to save "

            ' This runs for every competition type, so the competition file is validated and
            ' rewritten even if no flag changed.
            If spCanDrawChangesNow Then
                BringForewardChangesToDraw(lastCompleted, DrawNextProcess, OssNextProcess)
            End If

            If spCanUpdateOSSnow Then
                BringForewardChangesToOSS()
            End If

            VerifyData() ' Ensures CompFile is validated AFTER processing.
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

#End Region

        ElseIf sp_UserResponce = Windows.Forms.DialogResult.Cancel Then
            ' Do nothing

        Else ' Retry & Ignore (for problem with WriteCompFile)
            MsgBox("Internal Error! Invalid UserResponce in <" & msgTitle & ">" & vbCrLf & vbCrLf & "UserResponce = " & CInt(sp_UserResponce))
        End If

        ' These run even after Cancel, so the diagnostics and the focus reset always happen.
        DumpSnapShotFormInfo("AttachFlagToAll") ' Ensures that If > 1 Then delay 1000
        DumpNewUserInputControlInfoTPI("AFTER")
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

#End Region

#Region " Attach Flag Manually "


    Private Sub btn_AttachFlagManually_Click(sender As System.Object, e As System.EventArgs) Handles btn_AttachFlagManually.Click
        ' This must be called separately as the missing cX parameter is used within the ProcessUserInput routine
        ' to tell the routine which specific sub-data control has been actioned.
        ' Without this, the routine must call all sub-data controls as the cX-value is lost when btn click only is used.
        ProcessUserInputAttachFlagManually(0)
    End Sub

    ''' <summary>
    ''' Clicking a nationality text box opens the flag picker instead of allowing typing. The box's
    ''' Name must be a number, which becomes the participant slot cX.
    ''' </summary>
    Public Sub CommonHandler_tbox_Nationality_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If PreFormsClosed(1) Then ' Forms closed other than the form(x) you are working on
            PreFormsClosedMsg()
            Exit Sub
        End If
        ' CInt on the Name gives cX. For example, a box named "2" targets the second participant
        ' of a Pair. A non-numeric name would raise a conversion error here.
        Dim cX As Integer = CInt(DirectCast(sender, TextBox).Name)
        ProcessUserInputAttachFlagManually(cX)
    End Sub

    Public Sub CommonHandler_tbox_Nationality_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If PreFormsClosed(1) Then ' Forms closed other than the form(x) you are working on
            PreFormsClosedMsg()
            ' Setting KeyChar to ChrW(0) discards the typed character, so the text box stays
            ' unchanged while the action is refused.
            e.KeyChar = ChrW(0)
            Exit Sub
        End If
        Dim cX As Integer = CInt(DirectCast(sender, TextBox).Name)
        ' Any key pressed in the box opens the picker, so nationality text is only ever set
        ' through frm_Flags.
        ProcessUserInputAttachFlagManually(cX)
    End Sub

    ''' <summary>
    ''' Shows the flag picker, writes the chosen nation into the current unit's nationality slot or
    ''' slots, redraws the unit and saves. Every result except Cancel counts as accepted. cX is 0
    ''' from the button, or 1 or 2 from a text box.
    ''' </summary>
    Private Sub ProcessUserInputAttachFlagManually(ByVal cX As Integer)
        Dim sp_UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim spCanDrawChangesNow, spCanUpdateOSSnow As Boolean
        Dim spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics, spWasChangeMadeToGraphicsSetup As Boolean
        Dim spDormantData As Boolean
        Dim spFieldsBlanked As String()
        Dim spWasChangeMadeToComp As Boolean
        Dim spWasChangeMadeToEvent As Boolean
        Dim spWasChangeMadeToPhase As Boolean
        Dim spWasChangeMadeToSplit As Boolean
        Dim spWasChangeMadeToMatch As Boolean
        Dim spOldData, spOldDrawSetup, spOldOssSetup As Boolean
        spOldData = False
        spOldDrawSetup = False
        spOldOssSetup = False
        spWasChangeMadeToComp = False
        spWasChangeMadeToEvent = False
        spWasChangeMadeToPhase = False
        spWasChangeMadeToData = False
        spWasChangeMadeToDrawSetup = False
        spWasChangeMadeToOssSetup = False
        spWasChangeMadeToGraphics = False
        spWasChangeMadeToGraphicsSetup = False
        spWasChangeMadeToMatch = False
        spWasChangeMadeToSplit = False
        spDormantData = False
        spCanDrawChangesNow = False
        spCanUpdateOSSnow = False
        spFieldsBlanked = New String(5) {}
        Dim msgTitle As String = "Manually Attach 1 National Flag"
        Dim lastCompleted As String = ""
        Dim DrawNextProcess As String = ""
        Dim OssNextProcess As String = ""

        Dim spNationName As String = Nothing

#Region " Common check code "

        ' Cancel set here skips the picker and every later step except VerifyUnitNamesIntegrity
        ' and the focus reset.
        If PreFormsClosed(1) Then ' Forms closed other than the form(x) you are working on
            PreFormsClosedMsg()
            sp_UserResponce = Windows.Forms.DialogResult.Cancel
        End If

#End Region


        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            Dim insFlag As New frm_Flags
            sp_UserResponce = insFlag.ShowDialog()  ' If New_NatName is used, then flag idself must start with a_
            ' frm_Flags returns the chosen nation through its AccessibleName. It is read after
            ' ShowDialog and before Dispose.
            spNationName = insFlag.AccessibleName
            insFlag.Dispose()
        End If

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then ' Save Changes
        End If

        ' Because all change flags are still False, the frm_SaveConfirm1a dialog is not shown and
        ' the picker's result goes straight to the next step.
        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If spWasChangeMadeToData Or spWasChangeMadeToDrawSetup Or spWasChangeMadeToOssSetup Or spWasChangeMadeToGraphics Then
                Dim insSaveConfirm10d As New frm_SaveConfirm1a(Me.Name, spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics, spFieldsBlanked)
                sp_UserResponce = insSaveConfirm10d.ShowDialog()
                insSaveConfirm10d.Dispose()
            Else ' following is do nothing code
            End If
        End If

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then

#Region " Code to IF flag accepted "

            ' The target is the unit at the currently displayed TPI. The value 1 passed with it is
            ' kept as written.
            Dim xUnitId As String = comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            Dim xCompParticipant As String
            Dim insTPIb As frm_03TPIb

            Try
                Select Case comp.Type
                    Case "Ind"
                        ' Underscores in the picked name are replaced with spaces before storing.
                        ' For example, a pick of "Sri_Lanka" is stored as "Sri Lanka".
                        comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        PopulateIndPairTeam(xUnitId) ' = Individual
                    Case "Pair"
                        ' For Pair, cX chooses the slot. 0 asks through frm_03TPIb, whose
                        ' AccessibleName is "B" for both, "1" or "2". A text box index 1 or 2
                        ' becomes "1" or "2" directly.
                        insTPIb = New frm_03TPIb
                        If cX = 0 Then ' Then show form.
                            insTPIb.ShowDialog()
                            xCompParticipant = insTPIb.AccessibleName
                        Else
                            xCompParticipant = CStr(cX)
                        End If
                        ' Any other answer, such as an empty AccessibleName when frm_03TPIb is
                        ' closed without a choice, matches no branch and leaves both slots
                        ' unchanged.
                        If xCompParticipant = "B" Then
                            comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                            comp.Nationality(xUnitId, 2) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        ElseIf xCompParticipant = "1" Then
                            comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        ElseIf xCompParticipant = "2" Then
                            comp.Nationality(xUnitId, 2) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        End If
                        insTPIb.Dispose()
                        PopulateIndPairTeam(xUnitId) ' = Pair
                    Case "Team"
                        comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        PopulateIndPairTeam(xUnitId) ' = Team
                End Select

            Catch ex As Exception
                ' Errors are swallowed. A message appears only under tpAutoTest, and the saving
                ' below still runs with whatever was stored before the error.
                If tpAutoTest Then
                    MsgBox("Internal error in btn_AttachFlagManually_Click - Could not attach Flag.")
                End If
            End Try

#End Region

        End If

#Region " If ANY form was open then release all Please Wait forms "

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            ' Open forms are released only when an old-data or competition change flag is set.
            ' Each of these starts False here.
            If spOldData Or spOldDrawSetup Or spOldOssSetup Or spWasChangeMadeToComp Then  ' Then release all (& Please Wait)
                ReleaseOpenForms1(Me.Name, 1, spOldData, spOldDrawSetup, spOldOssSetup, spWasChangeMadeToComp, spWasChangeMadeToEvent, spWasChangeMadeToPhase)
                ReleaseOpenForms2(Me.Name, 1, spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics, spWasChangeMadeToGraphicsSetup, spWasChangeMadeToMatch)
            End If
        End If

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then ' Almost common end code
        End If

#End Region

#Region " Common end code "

        ' In this method the main menu is refreshed before WriteCompFile, while in the other
        ' handlers it is refreshed after.
        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then

            VerifyData() ' Ensures CompFile is validated AFTER processing.
            F0.UpdateMainMenuItems9()

            WriteCompFile(sp_CompFileName)

            DumpSnapShotFormInfo("Attach1Flag") ' Ensures that If > 1 Then Delay 1000
            DumpControlCoordinates()

        End If

#End Region

        ' Runs whether or not the user cancelled, so unit names are checked after every attempt.
        VerifyUnitNamesIntegrity()

        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    ''' <summary>
    ''' Works like ProcessUserInputAttachFlagManually, except that it also asks for save
    ''' confirmation and changes data only when the result is exactly OK. Any other result except
    ''' Cancel is reported as an internal error.
    ''' </summary>
    Private Sub ProcessUserInputAttachFlagManually_OLD(ByVal cX As Integer)
        Dim sp_UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim spCanDrawChangesNow, spCanUpdateOSSnow As Boolean
        Dim spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics As Boolean
        Dim spDormantData As Boolean
        Dim spFieldsBlanked As String()
        Dim spWasChangeMadeToComp As Boolean
        Dim spWasChangeMadeToSplit As Boolean
        Dim spOldData, spOldDrawSetup, spOldOssSetup As Boolean
        spOldData = False
        spOldDrawSetup = False
        spOldOssSetup = False
        spWasChangeMadeToComp = False
        spWasChangeMadeToData = False
        spWasChangeMadeToDrawSetup = False
        spWasChangeMadeToOssSetup = False
        spWasChangeMadeToGraphics = False
        spWasChangeMadeToSplit = False
        spDormantData = False
        spCanDrawChangesNow = False
        spCanUpdateOSSnow = False
        spFieldsBlanked = New String(5) {}
        Dim msgTitle As String = "Manually Attach 1 National Flag"
        Dim lastCompleted As String = ""
        Dim DrawNextProcess As String = ""
        Dim OssNextProcess As String = ""

        Dim spNationName As String = Nothing

#Region " Common check code "

        If PreFormsClosed(1) Then ' Forms closed other than the form(x) you are working on
            PreFormsClosedMsg()
            sp_UserResponce = Windows.Forms.DialogResult.Cancel
        End If

#End Region


#Region " Common start code "

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            Dim insFlag As New frm_Flags
            sp_UserResponce = insFlag.ShowDialog()  ' If New_NatName is used, then flag idself must start with a_
            spNationName = insFlag.AccessibleName
            insFlag.Dispose()
        End If

        ' The confirmation step comes after the picker, so cancelling the confirmation discards a
        ' flag that was already chosen.
        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then ' Save Changes
            If spWasChangeMadeToData Or spWasChangeMadeToDrawSetup Or spWasChangeMadeToOssSetup Or spWasChangeMadeToGraphics Then
                Dim insSaveConfirm10d As New frm_SaveConfirm1a(Me.Name, spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics, spFieldsBlanked)
                sp_UserResponce = insSaveConfirm10d.ShowDialog()
                insSaveConfirm10d.Dispose()
            Else ' following is do nothing code
                ' If confirmations have been switched off, the result becomes OK. That OK, not the
                ' picker's own result, then decides whether the flag is stored.
                If spDisSaveMsg1 Then ' = "Messages Off"
                    sp_UserResponce = Windows.Forms.DialogResult.OK ' "Save"
                Else ' = "Messages On"
                    Dim spREMsg As String = "N/A"
                    Dim DoNotShowThisMsgAgain(0) As Boolean
                    Dim insSaveConfirm2 As New frm_SaveConfirm2(Me.Name, spREMsg, msgTitle, DoNotShowThisMsgAgain)
                    sp_UserResponce = insSaveConfirm2.ShowDialog()
                    insSaveConfirm2.Dispose()
                    If DoNotShowThisMsgAgain(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

#End Region


        ' Only OK continues, so a picker result such as Yes that reaches this point without
        ' confirmation would go to the error branch.
        If sp_UserResponce = Windows.Forms.DialogResult.OK Then

#Region " Code to IF flag accepted "

            Dim xUnitId As String = comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            Dim xCompParticipant As String
            Dim insTPIb As frm_03TPIb

            Try
                Select Case comp.Type
                    Case "Ind"
                        comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        PopulateIndPairTeam(xUnitId) ' = Individual
                    Case "Pair"
                        insTPIb = New frm_03TPIb
                        ' cX of 0 means the request came from the button, so frm_03TPIb asks which
                        ' Pair participant gets the flag.
                        If cX = 0 Then ' Then show form.
                            insTPIb.ShowDialog()
                            xCompParticipant = insTPIb.AccessibleName
                        Else
                            xCompParticipant = CStr(cX)
                        End If
                        If xCompParticipant = "B" Then
                            comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                            comp.Nationality(xUnitId, 2) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        ElseIf xCompParticipant = "1" Then
                            comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        ElseIf xCompParticipant = "2" Then
                            comp.Nationality(xUnitId, 2) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        End If
                        insTPIb.Dispose()
                        PopulateIndPairTeam(xUnitId) ' = Pair
                    Case "Team"
                        comp.Nationality(xUnitId, 1) = Replace(spNationName, "_", " ") ' Extract Flag name from spNationName
                        PopulateIndPairTeam(xUnitId) ' = Team
                End Select

            Catch ex As Exception
                If tpAutoTest Then
                    MsgBox("Internal error in btn_AttachFlagManually_Click - Could not attach Flag.")
                End If
            End Try

#End Region

#Region " Common end code "

            ' Validation, writing and the menu refresh all run inside the OK branch, so nothing is
            ' saved on Cancel or on an error result.
            VerifyData() ' Ensures CompFile is validated AFTER processing.
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

#End Region

        ElseIf sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            ' Since spDisSaveMsg1 = false, reaching here the first time as pressing X-corner forces a Cancel.
            MsgBox("Internal Error! Invalid UserResponce in <" & msgTitle & ">" & vbCrLf & vbCrLf & "UserResponce = " & CInt(sp_UserResponce))
        End If

        ' These diagnostics and the focus reset run for every outcome, including Cancel.
        DumpSnapShotFormInfo("Attach1Flag") ' Ensures that If > 1 Then Delay 1000
        DumpNewUserInputControlInfoTPI("AFTER")
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

#End Region

#Region " Move one TPI (via btn_TpiNum) "

    ''' <summary>
    ''' Under tpAutoTest, appends one line to a trace file (True opens it in append mode). It then
    ''' repaints the form.
    ''' </summary>
    Private Sub Handler_btn_TpiNum_MouseClick(sender As Object, e As System.EventArgs)
        If tpAutoTest Then
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing Event: CommonHandler_tbox_SubData_MouseDown")
            End Using
        End If
        Me.Refresh()
    End Sub

    Private Sub Handler_btn_TpiNum_DoubleClick(sender As Object, e As System.EventArgs)
        If tpAutoTest Then
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing Event: Handler_btn_TpiNum_DoubleClick")
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Only the right mouse button starts a move. The button's Name must be its numeric TPI
    ''' position, which becomes cX.
    ''' </summary>
    Private Sub Handler_btn_TpiNum_RightClick(Sender As Object, e As MouseEventArgs)
        If tpAutoTest Then
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing Event: Handler_btn_TpiNum_RightClick")
            End Using
        End If
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub ' It is not this button.
        Dim cX As Integer = CInt(DirectCast(Sender, Button).Name)
        ' The clicked button gets focus before the move dialog opens, so it shows as the source
        ' while the dialog is displayed.
        btn_TpiNum(cX).Focus()
        ProcessUserInputMoveTPI(cX)
    End Sub

    Private Sub Handler_btn_TpiNum_KeyDown(Sender As Object, e As KeyEventArgs)
        ' PageDown moves from the TPI buttons to the unit name box.
        If e.KeyCode = Keys.PageDown Then
            tbox2_UnitName.Focus()
        End If
    End Sub

    Private Sub Handler_btn_TpiNum_LostFocus(Sender As Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Asks frm_MoveTPI where to move the unit at position cX, moves it with comp.MoveUnitId, makes
    ''' the destination the displayed TPI and saves. For example, moving position 3 to 7 calls
    ''' MoveUnitId(3, 7, 1) and focus ends on btn_TpiNum(7).
    ''' </summary>
    Private Sub ProcessUserInputMoveTPI(ByVal cX As Integer)
        Dim sp_UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim spCanDrawChangesNow, spCanUpdateOSSnow As Boolean
        Dim spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics, spWasChangeMadeToGraphicsSetup As Boolean
        Dim spDormantData As Boolean
        Dim spFieldsBlanked As String()
        Dim spWasChangeMadeToComp As Boolean
        Dim spWasChangeMadeToEvent As Boolean
        Dim spWasChangeMadeToPhase As Boolean
        Dim spWasChangeMadeToSplit As Boolean
        Dim spWasChangeMadeToMatch As Boolean
        Dim spOldData, spOldDrawSetup, spOldOssSetup As Boolean
        spOldData = False
        spOldDrawSetup = False
        spOldOssSetup = False
        spWasChangeMadeToComp = False
        spWasChangeMadeToEvent = False
        spWasChangeMadeToPhase = False
        spWasChangeMadeToData = False
        spWasChangeMadeToDrawSetup = False
        spWasChangeMadeToOssSetup = False
        spWasChangeMadeToGraphics = False
        spWasChangeMadeToGraphicsSetup = False
        spWasChangeMadeToMatch = False
        spWasChangeMadeToSplit = False
        spDormantData = False
        spCanDrawChangesNow = False
        spCanUpdateOSSnow = False
        spFieldsBlanked = New String(5) {}
        ' The title uses the competition's singular display name from DisplayTypeSingel(False).
        Dim msgTitle As String = "Move a " & Comp.DisplayTypeSingel(False)
        Dim lastCompleted As String = ""
        Dim DrawNextProcess As String = ""
        Dim OssNextProcess As String = ""


        ' The dialog writes the destination into element 1. An array is used so the value set
        ' inside frm_MoveTPI can be read here after it closes.
        Dim MoveTPIdata(1) As Integer

#Region " Common check code "

        If PreFormsClosed(1) Then ' Forms closed other than the form(x) you are working on
            PreFormsClosedMsg()
            sp_UserResponce = Windows.Forms.DialogResult.Cancel
        End If

#End Region


#Region " Common start code "

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            Dim CompPrefix As String = ""
            ' NewTPI starts at cX and TotTPI gives the number of positions, so the dialog opens at
            ' the clicked position with the full range available.
            Dim NewTPI As Integer = cX
            Dim TotTPI As Integer = comp.TotNumTPIs
            Dim insMoveTPI As New frm_MoveTPI(MoveTPIdata, CompPrefix, NewTPI, TotTPI)
            sp_UserResponce = insMoveTPI.ShowDialog()               ' ByRef for Integer(variable 1) IDNumbers.
            insMoveTPI.Dispose()
        End If

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then ' Save Changes

        End If

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If spWasChangeMadeToData Or spWasChangeMadeToDrawSetup Or spWasChangeMadeToOssSetup Or spWasChangeMadeToGraphics Then
                Dim insSaveConfirm10d As New frm_SaveConfirm1a(Me.Name, spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics, spFieldsBlanked)
                sp_UserResponce = insSaveConfirm10d.ShowDialog()
                insSaveConfirm10d.Dispose()
            Else ' following is do nothing code
            End If

        End If

#End Region


        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then


#Region " Main code "
            ' Uses element 1 as the destination. If the dialog did not set it, it stays 0.
            comp.MoveUnitId(cX, MoveTPIdata(1), 1)
            ' Updating the displayed index makes the later Focus call land on the moved unit's new
            ' button rather than on its old position.
            lcCurrentlyDisplayedTPI = MoveTPIdata(1)
#End Region

        End If


#Region " If ANY form was open then release save open form with a Please Wait form "

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then
            ' Open forms are released only when an old-data or competition change flag is set. All
            ' of them start False in this method.
            If spOldData Or spOldDrawSetup Or spOldOssSetup Or spWasChangeMadeToComp Then  ' Then release all (& Please Wait)
                ReleaseOpenForms1(Me.Name, 1, spOldData, spOldDrawSetup, spOldOssSetup, spWasChangeMadeToComp, spWasChangeMadeToEvent, spWasChangeMadeToPhase)
                ReleaseOpenForms2(Me.Name, 1, spWasChangeMadeToData, spWasChangeMadeToDrawSetup, spWasChangeMadeToOssSetup, spWasChangeMadeToGraphics, spWasChangeMadeToGraphicsSetup, spWasChangeMadeToMatch)
            End If
        End If

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then ' Almost common end code
        End If

#End Region

#Region " Common end Code "

        If sp_UserResponce <> Windows.Forms.DialogResult.Cancel Then

            ' Here the menu refresh comes before the file write, and DumpControlCoordinates runs
            ' before the snapshot.
            VerifyData() ' Ensures CompFile is validated AFTER processing.
            F0.UpdateMainMenuItems9()

            WriteCompFile(sp_CompFileName)

            DumpControlCoordinates()
            DumpSnapShotFormInfo("MoveOneTPI")

        End If

#End Region

        ' These run after every outcome. On Cancel, lcCurrentlyDisplayedTPI is unchanged, so focus
        ' returns to the previously displayed button.
        VerifyUnitNamesIntegrity()
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

#End Region

End Class
