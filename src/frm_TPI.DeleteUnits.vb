' Deletes participants from the competition held in Comp, either all at once or only the one
' currently displayed, and adds two label-text helpers and a string conversion that cannot throw.
' Each click handler wired with Handles runs as a chain of blocks gated by its local UserResponce.
' PreFormsClosed(1) can cancel first, and a critical-action MessageBox then asks for OK. A saved
' Draw (FormIsSaved(4)) or saved Online Score Sheets (FormIsSaved(5)) set force flags that open
' frm_SaveConfirm1a as a last chance to cancel, and once any step yields Cancel every later block
' is skipped. Otherwise the units are removed through Comp.DeleteUnitID, the button panel is
' rebuilt, dependent forms are released through ReleaseOpenForms1 and ReleaseOpenForms2, and the
' competition is verified, written with WriteCompFile and snapshotted.
Imports BralaRa.M3b
Imports BralaRa.M4x

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    '**********************************************************************************************************
    'Below Subrutines are used to conver from TPI to suit the competition / participant type.
    '**********************************************************************************************************
    Private Function ConvertFromTPI(ByVal _text As String) As String
        ' When tpAutoTest is False the text passes through untouched, so labels keep their generic
        ' "TPI" wording.
        If tpAutoTest = False Then
            Return _text
        End If

        ' VB Replace substitutes every occurrence, so "Delete TPI / Edit TPI" becomes "Delete X /
        ' Edit X" where X is the singular display name Comp.DisplayTypeSingel(False) returns.
        Return (Replace(_text, "TPI", Comp.DisplayTypeSingel(False)))
    End Function

    ''' <summary>
    ''' Strips the "1" from numbered labels so forms for single participants read naturally, e.g.
    ''' "Ri1 Age" becomes "Rider Age" and "Pa1 Phone" becomes "Pa Phone".
    ''' </summary>
    Private Function ConvertFromOne(ByVal _text As String) As String
        If tpAutoTest = False Then
            Return _text
        End If

        ' Pair and Team competitions keep the numbered labels because they have a second rider,
        ' pony, groom and parent to tell apart.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            Return _text
        End If

        Dim lc As String = Nothing

        ' The patterns are tested in the order written and the function returns after the first
        ' match, so a text containing both "Ri1" and "Po1" only has "Ri1" replaced. A new pattern
        ' placed above an existing one takes priority over it.
        If InStr(_text, "Ri1") > 0 Then
            lc = Replace(_text, "Ri1", "Rider")
            Return lc
        End If

        If InStr(_text, "Pony 1 Name") > 0 Then
            lc = Replace(_text, "Pony 1 Name", "Pony Name")
            Return lc
        End If

        If InStr(_text, "Po1") > 0 Then
            lc = Replace(_text, "Po1", "Po")
            Return lc
        End If

        If InStr(_text, "Groom 1 Name") > 0 Then
            lc = Replace(_text, "Groom 1 Name", "Groom Name")
            Return lc
        End If

        If InStr(_text, "Gr1 Phone") > 0 Then
            lc = Replace(_text, "Gr1 Phone", "Gr Phone")
            Return lc
        End If

        If InStr(_text, "Gr1 Email") > 0 Then
            lc = Replace(_text, "Gr1 Email", "Gr Email")
            Return lc
        End If

        If InStr(_text, "Parent 1 Name") > 0 Then
            lc = Replace(_text, "Parent 1 Name", "Parent Name")
            Return lc
        End If

        If InStr(_text, "Pa1 Phone") > 0 Then
            lc = Replace(_text, "Pa1 Phone", "Pa Phone")
            Return lc
        End If

        If InStr(_text, "Pa1 Email") > 0 Then
            lc = Replace(_text, "Pa1 Email", "Pa Email")
            Return lc
        End If

        ' Text with none of the listed patterns comes back unchanged.
        Return _text
    End Function

    ''' <summary>
    ''' Returns a string for any input and does not throw: CStr is tried first, then the object's
    ''' own ToString, and only if both raise an exception does it return the fixed text "unknown
    ''' value".
    ''' </summary>
    Private Function toStr(ByVal _text As Object) As String
        Try
            toStr = CStr(_text)
        Catch ex As Exception
            Try
                ' Reached when CStr has no conversion for the runtime type of _text.
                toStr = _text.ToString
            Catch ex2 As Exception
                toStr = "unknown value"
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Removes every participant after the user confirms. Because a saved Draw or saved Online
    ''' Score Sheets cannot survive an empty participant list, either of them forces the
    ''' save-confirmation dialog and is later invalidated through the release calls.
    ''' </summary>
    Private Sub btn_DeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteAll.Click
        ' None until a dialog answers, and Cancel from any step makes every following block skip,
        ' so a cancelled run changes nothing and only moves focus.
        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim lcDrawInfoChangedOSS, lcDrawInfoChangedScore, lcDrawInfoChangedStart As String
        Dim lcOutYes, lcOutNo, lcOutDraw, lcOutOSS, lcOutScoreSheet, lcOutResults, lcOutStartTimes, _
            lcOutFinishTimes, lcTextAdd, lcForceDrawSave, lcinvISFdraw, lcForceOSSSave, lcinvISFoss As Boolean
        ' Slots 4 and 5 carry the warnings for the Draw and the Online Score Sheets, matching the
        ' form indexes given to Comp.FormIsSaved. The other slots stay Nothing.
        Dim lcSavMessages(5) As String
        Dim lcHeading As String

        ' All flags start False, and only the checks below switch on the ones this operation needs
        ' before they are handed to the dialogs and release calls.
        lcOutYes = False
        lcOutNo = False

        lcOutDraw = False
        lcOutOSS = False
        lcOutScoreSheet = False
        lcOutResults = False
        lcOutStartTimes = False
        lcOutFinishTimes = False

        lcinvISFdraw = False
        lcinvISFoss = False

        lcForceDrawSave = False
        lcForceOSSSave = False

        lcTextAdd = False

        lcHeading = "Delete All Partisipants"
        lcDrawInfoChangedOSS = ""
        lcDrawInfoChangedScore = ""
        lcDrawInfoChangedStart = ""

        'Note: No need to check for affected partisipant / team Draw if Draw could not be deleted for massive change.

        '************************************************************************************************************************
        'do not allow empty collumns in sheets. 
        If PreFormsClosed(1) = True Then
            ' PreFormsClosed(1) returning True blocks the deletion, and after the message the
            ' response is forced to Cancel so no later block runs.
            PreFormsClosedMsg()
            UserResponce = Windows.Forms.DialogResult.Cancel
        End If

        '********************************************************************************
        'Check for important Warnings
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'do nothing
        End If

        '********************************************************************************
        'Offer the user to cancel due to a critical action.
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            Dim lcMessage1, lcMessage2, lcMessage3 As String
            Dim lcTitle As String = "Critical Action"
            lcMessage1 = "This action is critical and cannot be reverted! Proceed?" & vbNewLine & vbNewLine
            lcMessage2 = "All partisipant info will be deleted!" & vbNewLine & vbNewLine
            lcMessage3 = "The current Draw (if any) will also be deleted and must be recreated from scratch."

            ' OKCancel means the answer is either OK or Cancel, since closing the box with Esc or
            ' the title bar also yields Cancel.
            UserResponce = MessageBox.Show(lcMessage1 & lcMessage2 & lcMessage3, lcTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        ' Runs only after OK. Without a saved Draw or saved score sheets no further dialog appears
        ' and deletion goes ahead on the first confirmation.
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'check if draw is properly saved or exists,
            'if it does it will become affected
            'if the deletion cause problems, draw shall be deleted
            If Comp.FormIsSaved(4) = True Then
                ' A saved Draw is always invalidated by deleting everyone, so both the
                ' invalidation flag and the forced save are set without any simulation.
                lcinvISFdraw = True
                lcForceDrawSave = True
                lcSavMessages(4) = "When all the participants are deleted the Draw must be deleted as well"
            End If

            'check if oss is properly saved or exists,
            'if it does it will become affected
            'if the deletion cause problems, oss shall be deleted
            'which is never the case with oss.
            If Comp.FormIsSaved(5) = True Then
                ' The same rule applies to the Online Score Sheets through index 5.
                lcinvISFoss = True
                lcForceOSSSave = True
                lcSavMessages(5) = "When all the participants are deleted the Online Score Sheets must be deleted as well"
            End If

            'Last Chance for User to cancel!
            If lcOutYes = True Or lcOutNo = True Or lcForceDrawSave = True Or lcForceOSSSave = True Then
                ' The dialog receives the force flags and the lcSavMessages array, and its
                ' DialogResult replaces UserResponce, so pressing Cancel there still aborts the
                ' whole deletion.
                Dim myFrm_SaveConfirm1A As New frm_SaveConfirm1a(Name, lcOutYes, lcOutNo, lcForceDrawSave, lcForceOSSSave, lcSavMessages)
                UserResponce = myFrm_SaveConfirm1A.ShowDialog()
                ' Disposed right after ShowDialog because a modal form is not disposed
                ' automatically when it closes.
                myFrm_SaveConfirm1A.Dispose()
            End If
        End If


        '************************************************************************************************************************
        'Everything is good to go. Delete the participant
        '************************************************************************************************************************
        If UserResponce = Windows.Forms.DialogResult.Cancel Then
            'do nothing
        End If
        ' Deletion happens before the release calls, so dependent forms are invalidated only once
        ' the participants are gone.
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            '************************************************************************************************************************

            Dim lcTotNumTPIs As Integer = Comp.TotNumTPIs
            Dim lcCount As Integer

            ' The total is read once before the loop, so exactly that many deletions run even if
            ' Comp.TotNumTPIs changes while units are removed. With zero participants the loop
            ' body never runs.
            For lcCount = CInt(1) To lcTotNumTPIs
                ' Each pass deletes the unit at index 0 with mode 0 instead of walking an index
                ' that would shift as units disappear. With 3 participants this call runs three
                ' times.
                Comp.DeleteUnitID(CInt(0), 0)
            Next

            ' After rebuilding the button panel the data panels are hidden because no participant
            ' is left to display.
            CreateTpiButtonPanel()
            pnl_FormDataButtons.Visible = False
            pnl_FormDataInfo.Visible = False

            '*******************************************
            'Bring forew change to other forms if required. 
        End If
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            ' lcOutScoreSheet and lcOutResults stay False in this handler, so the release calls
            ' run only when a saved Draw or saved score sheets set lcinvISFdraw or lcinvISFoss.
            If lcOutScoreSheet = True _
            Or lcOutResults = True _
            Or lcinvISFdraw = True _
            Or lcinvISFoss = True Then

                ' Both release routines receive the same flag set. The first takes the
                ' invalidation flags and the second the force-save flags.
                ReleaseOpenForms1(Name, 1, lcOutScoreSheet, lcOutResults, lcinvISFdraw, lcinvISFoss, lcOutStartTimes, lcOutFinishTimes)
                ReleaseOpenForms2(Name, 1, lcOutYes, lcOutNo, lcForceDrawSave, lcForceOSSSave, False, False)
            End If
        End If
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

        End If

        ' After a confirmed deletion the data is verified, the main menu refreshed, the
        ' competition written to sp_CompFileName and diagnostic snapshots dumped, always in this
        ' order and only when not cancelled.
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll")
            DumpControlCoordinates()
        End If


        ' Focus goes to the heading whether or not the deletion ran, since no participant button
        ' may exist.
        lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so this declaration wires it to no control, and its body only shows a
    ''' message box.
    ''' </summary>
    Private Sub btn_DeleteAll_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Do Not Use!")
    End Sub

    ''' <summary>
    ''' Deletes the participant shown by lcCurrentlyDisplayedTPI. Before deleting it simulates the
    ''' saved Draw without that participant to decide whether the Draw can be adjusted in place or
    ''' must be invalidated.
    ''' </summary>
    Private Sub btn_DeleteDisplayedTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteDisplayedTPI.Click
        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim lcDrawInfoChangedOSS, lcDrawInfoChangedScore, lcDrawInfoChangedStart As String
        Dim lcOutYes, lcOutNo, lcOutDraw, lcOutOSS, lcOutScoreSheet, lcOutResults, lcOutStartTimes, _
            lcOutFinishTimes, lcTextAdd, lcForceDrawSave, lcinvISFdraw, lcForceOSSSave, lcinvISFoss As Boolean
        Dim lcSavMessages(5) As String
        ' lcDeleteUnitAccessKey holds the unit's key taken before deletion, because afterwards the
        ' displayed index points at a different unit or at none.
        Dim lcDeleteUnitAccessKey, lcHeading As String

        lcOutYes = False
        lcOutNo = False

        lcOutDraw = False
        lcOutOSS = False
        lcOutScoreSheet = False
        lcOutResults = False
        lcOutStartTimes = False
        lcOutFinishTimes = False

        lcinvISFdraw = False
        lcinvISFoss = False

        lcForceDrawSave = False
        lcForceOSSSave = False

        lcTextAdd = False

        lcDeleteUnitAccessKey = ""
        lcHeading = "Delete the Displayed Partisipant"
        lcDrawInfoChangedOSS = ""
        lcDrawInfoChangedScore = ""
        lcDrawInfoChangedStart = ""

        'Note: No need to check for affected partisipant / team Draw if Draw could not be deleted for massive change.

        '************************************************************************************************************************
        'do not allow empty collumns in sheets. 
        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            ' A blocking PreFormsClosed result cancels before any question is asked.
            UserResponce = Windows.Forms.DialogResult.Cancel
        End If

        '********************************************************************************
        'Check for important Warnings
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'do nothing
        End If

        '********************************************************************************
        'Offer the user to cancel due to a critical action.
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            Dim lcMessage1 As String
            Dim lcTitle As String = "Critical Action"
            lcMessage1 = "This action is critical and cannot be reverted! Proceed?" & vbNewLine & vbNewLine

            ' OK continues to the Draw simulation; Cancel skips everything up to the final
            ' integrity check and focus handling.
            UserResponce = MessageBox.Show(lcMessage1, lcTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
        '************************************************************************************************************************
        'Get info 
        '************************************************************************************************************************
        'Check draw, do a simulation

        'allows deletion when all in a cut is the same partisipant. create switch and a invalid table when this does occur.      

        Dim lcDrawIsAffected As Boolean

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            ' The simulation is needed only when a Draw is saved; without one the unit can be
            ' removed with no Draw side effects.
            If Comp.FormIsSaved(4) = True Then
                lcDrawIsAffected = False
                ' Index bounds are 0 to 6 for sessions and 0 to 50 for heats. The loops start at
                ' 1, so session and heat numbers above those bounds would raise an
                ' IndexOutOfRangeException.
                Dim lcNumAppearances(6, 50) As Integer 'holds heats and lines.

                ' The key is captured now so BringForewardChangesToDraw can still name the removed
                ' unit after Comp.DeleteUnitID has run.
                lcDeleteUnitAccessKey = Comp.UnitIdFromIndex(CInt(lcCurrentlyDisplayedTPI), 1)
                ' lcCount is the 1-based position of each key in Comp.AllUnitIDs and is compared
                ' with lcCurrentlyDisplayedTPI, so the positions must follow the same order as the
                ' displayed index.
                Dim lcCount As Integer = 1

                'Map the Draw and whre this unit appares.
                For Each AccessKey As String In Comp.AllUnitIDs()
                    ' Skipping the unit being deleted leaves lcNumAppearances counting only the
                    ' participants that will remain.
                    If lcCount <> lcCurrentlyDisplayedTPI Then
                        Dim lcSession As Integer

                        For lcSession = CInt(1) To Comp.NumSessions
                            Dim lcHeat, lcLine As Integer

                            ' Every line of every heat in every session is compared with each
                            ' remaining unit, so the work grows with units times total lines.
                            For lcHeat = CInt(1) To Comp.NumHeats(lcSession)
                                For lcLine = CInt(1) To Comp.NumLines(lcSession, lcHeat)
                                    Select Case Comp.Type
                                        Case "Ind"
                                            ' In IMGADraw mode a line is matched by the unit's
                                            ' position against the stored draw number; in other
                                            ' modes it is matched by unit name against the stored
                                            ' draw name.
                                            If Comp.DrawMode = "IMGADraw" Then
                                                If lcCount = Comp.DrawNumber(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            Else
                                                ' Name matching counts a line for every remaining
                                                ' unit whose name equals the draw name, so duplicate
                                                ' names can raise a heat's count above its number of
                                                ' lines.
                                                If Comp.UnitName(AccessKey) = Comp.DrawName(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            End If

                                        ' The Pair and Team branches apply the same matching as
                                        ' Ind. Only a Comp.Type outside these three reaches Case
                                        ' Else.
                                        Case "Pair"
                                            If Comp.DrawMode = "IMGADraw" Then
                                                If lcCount = Comp.DrawNumber(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            Else
                                                If Comp.UnitName(AccessKey) = Comp.DrawName(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            End If

                                        Case "Team"
                                            If Comp.DrawMode = "IMGADraw" Then
                                                If lcCount = Comp.DrawNumber(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            Else
                                                If Comp.UnitName(AccessKey) = Comp.DrawName(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            End If

                                        Case Else
                                            ' This message appears once for every line visited for
                                            ' every remaining unit, and no appearance is counted
                                            ' then.
                                            MsgBox("Internal Error.")

                                    End Select
                                Next
                            Next
                        Next
                    End If
                    'increment aswe loop through all names
                    lcCount += 1
                Next

                Dim lcTotSession As Integer = CInt(Comp.NumSessions)
                Dim lcCheckSession As Integer
                Dim lcCheckHeat As Integer

                ' In Seeding mode only the first session is tested for empty heats, although all
                ' sessions were counted above.
                If Comp.DrawMode = "Seeding" Then lcTotSession = 1

                For lcCheckSession = CInt(1) To lcTotSession
                    For lcCheckHeat = CInt(1) To Comp.NumHeats(lcCheckSession)
                        ' A heat with no remaining participant marks the Draw as affected. For
                        ' example, if session 1 heat 2 held only the displayed unit, its count
                        ' stays 0 and the flag is set.
                        If lcNumAppearances(lcCheckSession, lcCheckHeat) = 0 Then
                            lcDrawIsAffected = True
                        End If
                    Next
                Next

                If lcDrawIsAffected = True Then
                    'Show Critical warning about emty heat.
                    lcForceDrawSave = True
                    ' A heat that would be left empty cannot be adjusted in place, so the save
                    ' dialog is forced with this warning.
                    lcSavMessages(4) = "Removing this " & Comp.DisplayTypeSingel(False) & " will leave one heat empty."
                Else
                    'Draw is not affected. Internally change the name
                    lcOutDraw = True
                    ' When every heat keeps at least one participant the Draw is adjusted later
                    ' through BringForewardChangesToDraw, with "Delete" as the action and the
                    ' captured key identifying the unit.
                    lcDrawInfoChangedOSS = "Delete"
                    lcDrawInfoChangedScore = lcDeleteUnitAccessKey
                    lcDrawInfoChangedStart = "N/A"
                End If
            End If

            If Comp.FormIsSaved(5) = True Then
                lcForceOSSSave = True
                ' Saved Online Score Sheets always force the save dialog here, since this handler
                ' does not carry the change forward to them.
                lcSavMessages(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' Whether the Draw is adjusted or forced to save, it is marked as invalidated for the
            ' release calls.
            If lcOutDraw = True Or lcForceDrawSave = True _
            Then lcinvISFdraw = True

            If lcOutOSS = True Or lcForceOSSSave = True _
            Then lcinvISFoss = True

            '************************************************************************************************************************
            'Last Chance for User to cancel!
            If lcOutYes = True Or lcOutNo = True Or lcForceDrawSave = True Or lcForceOSSSave = True Then
                ' The last chance to cancel appears only when a Draw or score-sheet save is
                ' forced; otherwise the earlier OK stands.
                Dim myFrm_SaveConfirm1A As New frm_SaveConfirm1a(Name, lcOutYes, lcOutNo, lcForceDrawSave, lcForceOSSSave, lcSavMessages)
                UserResponce = myFrm_SaveConfirm1A.ShowDialog()
                myFrm_SaveConfirm1A.Dispose()
            End If

        End If


        '************************************************************************************************************************
        'Everything is good to go. Delete the participant
        '************************************************************************************************************************
        If UserResponce = Windows.Forms.DialogResult.Cancel Then
            'do nothing
        End If
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            '************************************************************************************************************************

            Comp.DeleteUnitID(lcCurrentlyDisplayedTPI, 1)


            ' Clamps the displayed index after removal: with 5 participants and number 5
            ' displayed, deleting leaves 4 and the index becomes 4. If none remain it becomes 0.
            If lcCurrentlyDisplayedTPI > Comp.TotNumTPIs Then lcCurrentlyDisplayedTPI = Comp.TotNumTPIs

            ' The button panel is rebuilt from the new count before the data panel is
            ' repositioned.
            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()

            '*******************************************
            'Bring forew change to other forms if required. 
        End If
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If lcOutScoreSheet = True _
            Or lcOutResults = True _
            Or lcinvISFdraw = True _
            Or lcinvISFoss = True Then

                ' Release runs after the unit is removed and before the Draw is adjusted, matching
                ' the order of the delete-all handler.
                ReleaseOpenForms1(Name, 1, lcOutScoreSheet, lcOutResults, lcinvISFdraw, lcinvISFoss, lcOutStartTimes, lcOutFinishTimes)
                ReleaseOpenForms2(Name, 1, lcOutYes, lcOutNo, lcForceDrawSave, lcForceOSSSave, False, False)
            End If
        End If
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            If lcOutDraw = True Then
                ' Uses the values prepared during the simulation and runs only when the simulation
                ' found no empty heat.
                BringForewardChangesToDraw(lcDrawInfoChangedOSS, lcDrawInfoChangedScore, lcDrawInfoChangedStart)

            End If

            If lcOutOSS = True Then
                BringForewardChangesToOSS()
            End If
            '*************************************************************************************************
            'Inform user that the Draw was adjusted as part of this change.
            If lcOutDraw = True Then
                Dim lcmsg3 As String = "The Draw was Adjusted"
                Dim lcmsg1, lcmsg2 As String
                lcmsg1 = "The Draw was automatically adjusted acording to your last change." & vbNewLine & vbNewLine
                lcmsg2 = "It is recomended that you verify the Draw before using it."
                ' The user is told the Draw was changed automatically so it can be checked before
                ' use.
                MessageBox.Show(lcmsg1 & lcmsg2, lcmsg3, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If


        End If

        ' Persistence runs only after a confirmed deletion, with the snapshot tagged
        ' "DeleteDisplayed".
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteDisplayed")
            DumpControlCoordinates()
        End If

        ' The name integrity check runs even when the deletion was cancelled.
        VerifyUnitNamesIntegrity()

        ' Focus moves to the button of the clamped index when participants remain, which keeps the
        ' index inside btn_TpiNum's valid range; otherwise it moves to the heading.
        If Comp.TotNumTPIs > 0 Then
            btn_TpiNum(CInt(lcCurrentlyDisplayedTPI)).Focus()
        Else
            lbl_Heading.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so this declaration wires it to no control. Unlike the active handler
    ''' it asks no critical-action question, offers frm_SaveConfirm2 when no save is forced, and
    ''' releases open forms before removing the unit.
    ''' </summary>
    Private Sub btn_DeleteDisplayedTPI_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Returns at once when there are no participants, so the displayed index is never used on
        ' an empty list.
        If Comp.TotNumTPIs() = 0 Then Exit Sub


        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim lcDrawInfoChangedOSS, lcDrawInfoChangedScore, lcDrawInfoChangedStart As String
        Dim lcOutYes, lcOutNo, lcOutDraw, lcOutOSS, lcOutScoreSheet, lcOutResults, lcOutStartTimes, _
            lcOutFinishTimes, lcTextAdd, lcForceDrawSave, lcinvISFdraw, lcForceOSSSave, lcinvISFoss As Boolean
        Dim lcSavMessages(5) As String
        Dim lcTotSession, lcSession, lcHeat, lcLine, lcCount As Integer
        Dim lcDrawIsAffected As Boolean

        Dim lcDeleteUnitAccessKey, lcHeading As String

        lcOutYes = False
        lcOutNo = False

        lcOutDraw = False
        lcOutOSS = False
        lcOutScoreSheet = False
        lcOutResults = False
        lcOutStartTimes = False
        lcOutFinishTimes = False

        lcinvISFdraw = False
        lcinvISFoss = False

        lcForceDrawSave = False
        lcForceOSSSave = False

        lcTextAdd = False

        lcDeleteUnitAccessKey = ""
        lcHeading = "Delete the Displayed Partisipant"
        lcDrawInfoChangedOSS = ""
        lcDrawInfoChangedScore = ""
        lcDrawInfoChangedStart = ""

        'Note: No need to check for affected partisipant / team Draw if Draw could not be deleted for massive change.

        '************************************************************************************************************************
        'do not allow empty collumns in sheets. 
        If PreFormsClosed(1) = True Then
            PreFormsClosedMsg()
            ' Setting Cancel here makes the OK-or-None test below false, so no dialog appears and
            ' nothing is deleted.
            UserResponce = Windows.Forms.DialogResult.Cancel
        End If

        '************************************************************************************************************************
        'Get info 
        '************************************************************************************************************************
        'Check draw, do a simulation

        'allows deletion when all in a cut is the same partisipant. create switch and a invalid table when this does occur.      


        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            If Comp.FormIsSaved(4) = True _
            Then
                lcDrawIsAffected = False
                Dim lcNumAppearances(6, 50) As Integer 'holds heats and lines.

                ' The key is read before deletion for the same reason as in the active handler.
                lcDeleteUnitAccessKey = Comp.UnitIdFromIndex(CInt(lcCurrentlyDisplayedTPI), 1)
                lcCount = 1

                'Map the Draw and whre this unit appares.
                For Each AccessKey As String In Comp.AllUnitIDs()
                    ' The same simulation as in the active handler: the displayed unit is skipped
                    ' and every remaining unit is counted per session and heat.
                    If lcCount <> lcCurrentlyDisplayedTPI Then
                        For lcSession = CInt(1) To Comp.NumSessions
                            For lcHeat = CInt(1) To Comp.NumHeats(lcSession)
                                For lcLine = CInt(1) To Comp.NumLines(lcSession, lcHeat)
                                    Select Case Comp.Type
                                        Case "Ind"
                                            If Comp.DrawMode = "IMGADraw" Then
                                                If lcCount = Comp.DrawNumber(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            Else
                                                If Comp.UnitName(AccessKey) = Comp.DrawName(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            End If
                                        Case "Pair"

                                            If Comp.DrawMode = "IMGADraw" Then
                                                If lcCount = Comp.DrawNumber(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            Else
                                                If Comp.UnitName(AccessKey) = Comp.DrawName(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            End If
                                        Case "Team"

                                            If Comp.DrawMode = "IMGADraw" Then
                                                If lcCount = Comp.DrawNumber(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            Else
                                                If Comp.UnitName(AccessKey) = Comp.DrawName(lcSession, lcHeat, lcLine) Then
                                                    lcNumAppearances(lcSession, lcHeat) += 1
                                                End If
                                            End If

                                        Case Else
                                            MsgBox("Internal Error.")

                                    End Select
                                Next
                            Next
                        Next
                    End If
                    'increment aswe loop through all names
                    lcCount += 1
                Next

                lcTotSession = CInt(Comp.NumSessions)
                ' Only session 1 is checked in Seeding mode.
                If Comp.DrawMode = "Seeding" Then lcTotSession = 1
                For lcSession = CInt(1) To lcTotSession
                    For lcHeat = CInt(1) To Comp.NumHeats(lcSession)
                        If lcNumAppearances(lcSession, lcHeat) = 0 Then
                            lcDrawIsAffected = True
                        End If
                    Next
                Next

                If lcDrawIsAffected = True Then
                    'Show Critical warning about emty heat.
                    lcForceDrawSave = True
                    ' This message says "participant" literally instead of using the competition's
                    ' display type.
                    lcSavMessages(4) = "Removing this participant will leave one heat empty."
                Else
                    'Draw is not affected. Internally change the name
                    lcOutDraw = True
                    lcDrawInfoChangedOSS = "Delete"
                    lcDrawInfoChangedScore = lcDeleteUnitAccessKey
                    lcDrawInfoChangedStart = "N/A"
                End If
            End If

            If Comp.FormIsSaved(5) = True Then
                lcForceOSSSave = True
                lcSavMessages(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If lcOutDraw = True Or lcForceDrawSave = True _
            Then lcinvISFdraw = True

            ' lcOutOSS stays False in this method, so the OSS invalidation depends only on
            ' lcForceOSSSave.
            If lcOutOSS = True Or lcForceOSSSave = True _
            Then lcinvISFoss = True

        End If

        '************************************************************************************************************************
        'User Warning to run 

        If UserResponce = Windows.Forms.DialogResult.OK Or UserResponce = Windows.Forms.DialogResult.None Then
            ' UserResponce is still None here unless PreFormsClosed cancelled, so one of the three
            ' confirmation paths always runs when not blocked.
            If lcOutYes = True Or lcOutNo = True Or lcForceDrawSave = True Or lcForceOSSSave = True Then
                '************************************************************************************************************************
                'Last Chance for User to cancel!
                Dim myFrm_SaveConfirm1A As New frm_SaveConfirm1a(Name, lcOutYes, lcOutNo, lcForceDrawSave, lcForceOSSSave, lcSavMessages)
                UserResponce = myFrm_SaveConfirm1A.ShowDialog
                myFrm_SaveConfirm1A.Dispose()


            ElseIf spDisSaveMsg1 = True Then
                ' A stored "don't ask again" choice in spDisSaveMsg1 skips the generic
                ' confirmation and treats it as OK.
                UserResponce = Windows.Forms.DialogResult.OK
            Else
                ' The one-element array is read back after the dialog closes; if its element is
                ' True, spDisSaveMsg1 is set so later calls skip this confirmation.
                Dim lcDisSaveMsg(0) As Boolean
                Dim myFrmSaveConfirm2 As New frm_SaveConfirm2(Name, "N/A", lcHeading, lcDisSaveMsg)
                UserResponce = myFrmSaveConfirm2.ShowDialog
                myFrmSaveConfirm2.Dispose()
                If lcDisSaveMsg(0) = True Then spDisSaveMsg1 = True
            End If
        End If

        '*******************************************
        'Bring forew change to other forms if required. 
        If UserResponce = Windows.Forms.DialogResult.OK Then
            ' In this method the forms are released before the unit is removed, and only when the
            ' response is exactly OK.
            If lcOutScoreSheet = True _
            Or lcOutResults = True _
            Or lcinvISFdraw = True _
            Or lcinvISFoss = True Then

                ReleaseOpenForms1(Name, 1, lcOutScoreSheet, lcOutResults, lcinvISFdraw, lcinvISFoss, lcOutStartTimes, lcOutFinishTimes)
                ReleaseOpenForms2(Name, 1, lcOutYes, lcOutNo, lcForceDrawSave, lcForceOSSSave, False, False)
            End If
        End If

        '************************************************************************************************************************
        'Everything is good to go. Delete the participant
        '************************************************************************************************************************
        If UserResponce = Windows.Forms.DialogResult.OK Then
            '************************************************************************************************************************

            Comp.DeleteUnitID(lcCurrentlyDisplayedTPI, 1)


            ' The same clamp as in the active handler keeps the displayed index within the new
            ' total.
            If lcCurrentlyDisplayedTPI > Comp.TotNumTPIs Then lcCurrentlyDisplayedTPI = Comp.TotNumTPIs

            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()

            If lcOutDraw = True Then
                BringForewardChangesToDraw(lcDrawInfoChangedOSS, lcDrawInfoChangedScore, lcDrawInfoChangedStart)

            End If


            If lcOutOSS = True Then
                BringForewardChangesToOSS()
            End If


            ' Here VerifyData and WriteCompFile run before the menu refresh, and no
            ' control-coordinate dump is taken.
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

        ElseIf UserResponce <> Windows.Forms.DialogResult.Cancel Then
            ' Any response other than OK or Cancel, such as a Yes or No from a confirmation form,
            ' is reported and leaves the participants unchanged.
            MsgBox("Internal Error! Invalid UserResponce in <" & lcHeading & ">" _
            & vbNewLine & vbNewLine & "UserResponce = " & CStr(UserResponce))
        End If

        ' The Draw-adjusted notice is suppressed while spDisSaveMsg2 is True.
        If spDisSaveMsg2 = False Then
            If UserResponce = Windows.Forms.DialogResult.OK Then
                If lcOutDraw = True Then
                    Dim lcmsg3 As String = "The Draw was Adjusted"
                    Dim lcmsg1, lcmsg2 As String
                    lcmsg1 = "The Draw was automatically adjusted acording to your last change." & vbNewLine & vbNewLine
                    lcmsg2 = "It is recomended that you verify the Draw before using it."
                    MessageBox.Show(lcmsg1 & lcmsg2, lcmsg3, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                End If
            End If
        End If

        ' The snapshot and the "AFTER" input-control dump run even when the deletion was
        ' cancelled.
        DumpSnapShotFormInfo("DeleteDisplayed")
        DumpNewUserInputControlInfoTPI("AFTER")

        ' With no participants left the index is 0, so focus goes to the heading instead of a
        ' button.
        If Comp.TotNumTPIs > 0 Then
            btn_TpiNum(CInt(lcCurrentlyDisplayedTPI)).Focus()
        Else
            lbl_Heading.Focus()
        End If
    End Sub

End Class
