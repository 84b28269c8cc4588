' Lets the user rename a participant unit or move it to another position, and records which detail
' text box was last clicked or typed into. The rename and move methods follow the same sequence:
' check that no earlier dialog is still open with PreFormsClosed(1), collect input from a modal
' dialog that writes its answer back into an array argument, confirm, apply the change through
' Comp, then run VerifyData, write the competition file and refresh the main menu. The text box
' handlers decode the sender's Name into a field key and an index. They call ResetAllExecuteCode2,
' then set the matching ExecuteCode2 flag field declared below. The unit name handlers go on to
' start the rename.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing.Printing

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One flag per single-instance text box; the sub-data handlers set the flag of the box the
    ''' user last clicked or typed into, after calling ResetAllExecuteCode2.
    ''' </summary>
    Private tbox2_UnitName_ExecuteCode2 As Boolean
    Private tbox2_UnitClub_ExecuteCode2 As Boolean
    Private tbox2_UnitColor_ExecuteCode2 As Boolean
    Private tbox2_UnitPhone_ExecuteCode2 As Boolean
    Private tbox2_UnitEmail_ExecuteCode2 As Boolean
    Private tbox2_TrainerName_ExecuteCode2 As Boolean
    Private tbox2_TrainerClub_ExecuteCode2 As Boolean
    Private tbox2_TrainerLicence_ExecuteCode2 As Boolean
    Private tbox2_TrainerAge_ExecuteCode2 As Boolean
    Private tbox2_TrainerPhone_ExecuteCode2 As Boolean
    Private tbox2_TrainerEmail_ExecuteCode2 As Boolean
    ''' <summary>
    ''' Declared with upper bound 5, so these arrays hold six flags with indices 0 to 5; the number
    ''' after the dot in a text box Name selects the slot.
    ''' </summary>
    Private tbox2_RiderName_ExecuteCode2(5) As Boolean
    Private tbox2_RiderClub_ExecuteCode2(5) As Boolean
    Private tbox2_RiderLicence_ExecuteCode2(5) As Boolean
    Private tbox2_RiderAge_ExecuteCode2(5) As Boolean
    Private tbox2_RiderPhone_ExecuteCode2(5) As Boolean
    Private tbox2_RiderEmail_ExecuteCode2(5) As Boolean
    Private tbox2_RiderHeight_ExecuteCode2(5) As Boolean
    Private tbox2_RiderWeight_ExecuteCode2(5) As Boolean
    Private tbox2_PonyName_ExecuteCode2(5) As Boolean
    Private tbox2_PonyLicence_ExecuteCode2(5) As Boolean
    Private tbox2_PonyAge_ExecuteCode2(5) As Boolean
    Private tbox2_PonyHeight_ExecuteCode2(5) As Boolean
    Private tbox2_PonySex_ExecuteCode2(5) As Boolean
    Private tbox2_PonyOwner_ExecuteCode2(5) As Boolean
    Private tbox2_ParentName_ExecuteCode2(5) As Boolean
    Private tbox2_ParentPhone_ExecuteCode2(5) As Boolean
    Private tbox2_ParentEmail_ExecuteCode2(5) As Boolean
    Private tbox2_GroomName_ExecuteCode2(5) As Boolean
    Private tbox2_GroomPhone_ExecuteCode2(5) As Boolean
    Private tbox2_GroomEmail_ExecuteCode2(5) As Boolean
    ''' <summary>
    ''' Upper bound 2 gives three slots, 0 to 2, so a text box Name such as "AssRefClub.3" would
    ''' raise IndexOutOfRangeException in the handlers.
    ''' </summary>
    Private tbox2_ArenaPartyName_ExecuteCode2(2) As Boolean
    Private tbox2_ArenaPartyClub_ExecuteCode2(2) As Boolean
    Private tbox2_AssRefName_ExecuteCode2(2) As Boolean
    Private tbox2_AssRefClub_ExecuteCode2(2) As Boolean
    Private tbox2_AssRefLevel_ExecuteCode2(2) As Boolean
    Private tbox2_AssRefAge_ExecuteCode2(2) As Boolean
    Private tbox2_Nationality_ExecuteCode2(5) As Boolean
    Private tbox2_AddInfo_ExecuteCode2 As Boolean

    ''' <summary>
    ''' Asks for a new position for unit cX with frm_MoveTPI, confirms, and then moves the unit and
    ''' saves the competition file; DumpSnapShotFormInfo runs on every path, including Cancel.
    ''' </summary>
    Private Sub ProcessUserInputMoveTPI_OLD(ByVal cX As Integer)
        Dim DialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim lcPrevWindowExcecuteCode2 As Boolean = False
        Dim lcPrevWindowExcecuteCode3 As Boolean = False
        Dim lcPrevWindowsDrawChanged As Boolean = False
        Dim lcPrevWindowOscChanged As Boolean = False
        Dim lcPrevWindowSaved_TPI_All As Boolean = False
        Dim lcPrevWindowSaved_TbmpRider As Boolean = False
        Dim lcCurrentWindowSaved_TPI_All As Boolean = False
        Dim lcCurrentWindowSaved_TbmpRider As Boolean = False
        Dim lcCurrentWindowSaved_TSS As Boolean = False
        Dim lcCurrentWindowSaved_OscChanged As Boolean = False
        Dim lcCurrentWindowSaved_DrawChanged As Boolean = False
        Dim lcCurrentWindowSaved_MsgCancled As Boolean = False
        Dim lcPrevWindowSaved_TSS As Boolean = False
        Dim lcPrevWindowSaved_MsgCancled As Boolean = False
        Dim lcDrawChanged As Boolean = False
        Dim lcOscChanged As Boolean = False
        Dim lc_OscChangedMsg1(5) As String
        Dim lcMessage As String = "Move a Partisipant"

        Dim lcSaveMsgString As String = ""
        Dim lcName1 As String = ""
        Dim lcName2 As String = ""

        'Check for Pre Form Dialog and Exit if allready open.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ' Setting Cancel instead of exiting lets every later stage skip itself while the
            ' snapshot at the end still runs.
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' Passed by reference to the dialog; after OK, element 1 is read as the destination
        ' position for the unit.
        Dim frm05ArgIn_Parm1(1) As Integer
        Dim frm05ArgIn_Parm2 As String = ""
        Dim frm05ArgIn_Id As Integer = cX
        Dim frm05ArgIn_MaxNum As Integer = Comp.TotNumTPIs()

        If DialogResult <> Windows.Forms.DialogResult.Cancel Then
            Dim frm05 As New frm_MoveTPI(frm05ArgIn_Parm1, frm05ArgIn_Parm2, frm05ArgIn_Id, frm05ArgIn_MaxNum)
            DialogResult = frm05.ShowDialog()
            frm05.Dispose()
        End If

        ' Confirmation stage: either the detailed save dialog, no dialog when the user has already
        ' chosen to suppress the message, or the generic frm_SaveConfirm2 prompt.
        If DialogResult = Windows.Forms.DialogResult.OK Or DialogResult = Windows.Forms.DialogResult.None Then
            If lcCurrentWindowSaved_TPI_All Or lcCurrentWindowSaved_TbmpRider _
                Or lcCurrentWindowSaved_TSS Or lcCurrentWindowSaved_OscChanged Then

                Dim frm10 As New frm_SaveConfirm1a(Me.Name, _
                        lcCurrentWindowSaved_TPI_All, lcCurrentWindowSaved_TbmpRider, _
                        lcCurrentWindowSaved_TSS, lcCurrentWindowSaved_OscChanged, _
                         lc_OscChangedMsg1)
                DialogResult = frm10.ShowDialog()
                frm10.Dispose()

            ElseIf spDisSaveMsg1 Then
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' One-element array used as an output slot; the dialog can write the suppress
                ' checkbox state into element 0 because arrays are passed as references.
                Dim lcSuppressMsgCB() As Boolean = New Boolean(0) {}
                Dim frm02 As New frm_SaveConfirm2(Me.Name, "N/A", lcMessage, lcSuppressMsgCB)
                DialogResult = frm02.ShowDialog()
                frm02.Dispose()

                ' Persisting the choice in spDisSaveMsg1 makes later rename and move calls skip
                ' this prompt too.
                If lcSuppressMsgCB(0) Then
                    spDisSaveMsg1 = True
                End If
            End If

        End If

        ' Other open forms are released only after a confirmed change and only when at least one
        ' previous-window flag is set.
        If DialogResult = Windows.Forms.DialogResult.OK AndAlso _
            (lcPrevWindowExcecuteCode2 Or lcPrevWindowExcecuteCode3 _
            Or lcPrevWindowsDrawChanged Or lcPrevWindowOscChanged) Then

            ReleaseOpenForms1(Me.Name, 1, lcPrevWindowExcecuteCode2, lcPrevWindowExcecuteCode3, _
                    lcPrevWindowsDrawChanged, lcPrevWindowOscChanged, lcPrevWindowSaved_TPI_All, lcPrevWindowSaved_TbmpRider)

            ReleaseOpenForms2(Me.Name, 1, lcCurrentWindowSaved_TPI_All, lcCurrentWindowSaved_TbmpRider, _
                      lcCurrentWindowSaved_TSS, lcCurrentWindowSaved_OscChanged, _
                      lcCurrentWindowSaved_DrawChanged, _
                      lcCurrentWindowSaved_MsgCancled)
        End If

        If DialogResult = Windows.Forms.DialogResult.OK Then
            ' NewU also indexes btn_TpiNum, so the dialog must return a position that exists in
            ' that array or the Focus call raises an exception.
            Dim NewU As Integer = frm05ArgIn_Parm1(1)
            Comp.MoveUnitId(cX, NewU, 1)

            btn_TpiNum(NewU).Focus()

            If lcDrawChanged Then
                'Bring Forward all changes to Draw.
                BringForewardChangesToDraw(lcSaveMsgString, lcName1, lcName2)
            End If

            If lcOscChanged Then
                'Bring Forward all changes to OnlineScoreSheets which has been opened previously
                'And Update Online Score Sheet files
                BringForewardChangesToOSS()
            End If

            'Verify processing of all draws with this name.
            VerifyData()
            ' The file is written after VerifyData, so the saved competition reflects the verified
            ' state; the main menu is refreshed afterwards.
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
        ElseIf DialogResult <> Windows.Forms.DialogResult.Cancel Then
            ' Any result other than OK or Cancel is reported as an internal error showing the
            ' numeric DialogResult value.
            MsgBox("Internal Error! Invalid UserResponce in <" + lcMessage + ">" + vbCrLf _
                 + vbCrLf + "UserResponce = " & DialogResult, vbOKOnly)
        End If

        DumpSnapShotFormInfo("MoveOneTPI")
    End Sub

#Region " Handle Events Rename (TextBoxes) "
    ''' <summary>
    ''' Clicking the unit name box never edits it directly; after the guard it marks the unit name
    ''' flag and opens the rename flow.
    ''' </summary>
    Public Sub Handler_tbox_Unit_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Exit Sub
        End If

        ' The reset comes first so that only the flag set on the next line is left True by this
        ' handler.
        ResetAllExecuteCode2()
        tbox2_UnitName_ExecuteCode2 = True
        ProcessUserInputRenameTPI()
    End Sub

    ''' <summary>
    ''' Keyboard equivalent of the mouse handler, so typing into the unit name box also starts the
    ''' rename flow.
    ''' </summary>
    Public Sub Handler_tbox_Unit_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ' Replacing the typed character with the null character keeps the keystroke from
            ' editing the box while another dialog is pending.
            e.KeyChar = Chr(0)
            Exit Sub
        End If

        ResetAllExecuteCode2()
        tbox2_UnitName_ExecuteCode2 = True
        ProcessUserInputRenameTPI()
    End Sub

    ''' <summary>
    ''' Renames the unit currently shown (lcCurrentlyDisplayedTPI) through the frm_TPIa dialog and,
    ''' unless cancelled, stores the name, refreshes the view and saves the competition file.
    ''' </summary>
    Private Sub ProcessUserInputRenameTPI()
        Dim DialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim lcPrevWindowExcecuteCode2 As Boolean = False
        Dim lcPrevWindowExcecuteCode3 As Boolean = False
        Dim lcPrevWindowsDrawChanged As Boolean = False
        Dim lcPrevWindowOscChanged As Boolean = False
        Dim lcPrevWindowSaved_TPI_All As Boolean = False
        Dim lcPrevWindowSaved_TbmpRider As Boolean = False
        Dim lcCurrentWindowSaved_TPI_All As Boolean = False
        Dim lcCurrentWindowSaved_TbmpRider As Boolean = False
        Dim lcCurrentWindowSaved_TSS As Boolean = False
        Dim lcCurrentWindowSaved_OscChanged As Boolean = False
        Dim lcCurrentWindowSaved_DrawChanged As Boolean = False
        Dim lcCurrentWindowSaved_MsgCancled As Boolean = False
        Dim lcPrevWindowSaved_TSS As Boolean = False
        Dim lcPrevWindowSaved_MsgCancled As Boolean = False
        Dim lcDrawChanged As Boolean = False
        Dim lcOscChanged As Boolean = False
        Dim lc_OscChangedMsg1(5) As String
        Dim lcMessage As String = "Rename a Partisipant"

        Dim lcSaveMsgString As String = ""
        Dim lcName1 As String = ""
        Dim lcName2 As String = ""

        Dim lcUnitId1 As String = ""
        Dim lcNewUnitName As String = ""

        'Check for Pre Form Dialog and Exit if allready open.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ' Cancel makes every later stage skip itself; VerifyUnitNamesIntegrity and the final
            ' focus still run.
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        'Get lcUnitID1
        If DialogResult <> Windows.Forms.DialogResult.Cancel Then
            ' Slot 1 carries the mode "Rename" and slot 2 the current unit id; on OK the dialog
            ' returns the new name in slot 2.
            Dim frm06ArgIn_Parm1(2) As String
            Dim frm06ArgIn_Parm2 As String = ""
            frm06ArgIn_Parm1(1) = "Rename"

            ' Sized TotNumTPIs()+1 and filled from index 1, so with 3 units slots 1 to 3 hold
            ' names and slot 0 stays Nothing; Comp.AllUnitIDs must not yield more than TotNumTPIs
            ' entries.
            Dim frm06ArgIn_Array1(Comp.TotNumTPIs()) As String
            lcUnitId1 = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            frm06ArgIn_Parm1(2) = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            frm06ArgIn_Parm2 = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)

            Dim ii As Integer = 1
            ' The existing unit names are passed to the dialog in the order Comp.AllUnitIDs
            ' returns them.
            For Each e As String In Comp.AllUnitIDs
                frm06ArgIn_Array1(ii) = Comp.UnitName(e)
                ii += 1
            Next

            Dim frm06 As New frm_TPIa(frm06ArgIn_Parm1, frm06ArgIn_Array1)
            DialogResult = frm06.ShowDialog()
            If DialogResult = Windows.Forms.DialogResult.OK Then
                ' lcNewUnitName is filled only on OK; for any other result it keeps its empty
                ' initial value.
                lcNewUnitName = frm06ArgIn_Parm1(2)
            End If
            frm06.Dispose()
        End If

        ' Unlike the older version, every result except Cancel counts as acceptance from here on.
        If DialogResult <> Windows.Forms.DialogResult.Cancel Then
            'Check Release Windows.
            If M3b.Comp.FormIsSaved(4) Then
                lcPrevWindowsDrawChanged = True
            End If
            If M3b.Comp.FormIsSaved(5) Then
                lcPrevWindowOscChanged = True
            End If

            If lcCurrentWindowSaved_TPI_All Or lcCurrentWindowSaved_TbmpRider Or _
                lcCurrentWindowSaved_TSS Or lcCurrentWindowSaved_OscChanged Then

                Dim frm10 As New frm_SaveConfirm1a(Me.Name, _
                           lcCurrentWindowSaved_TPI_All, lcCurrentWindowSaved_TbmpRider, _
                           lcCurrentWindowSaved_TSS, lcCurrentWindowSaved_OscChanged, _
                            lc_OscChangedMsg1)
                DialogResult = frm10.ShowDialog()
                frm10.Dispose()

            End If  'Nothing has been Saved so skiping frm10.
        End If

        If DialogResult <> Windows.Forms.DialogResult.Cancel Then

            ' The new name is stored before the open forms are released and before VerifyData
            ' runs, so those steps see the renamed unit.
            M3b.Comp.UnitName(lcUnitId1) = lcNewUnitName
            ' Repopulates the display for the renamed unit from the updated data instead of
            ' setting a single text box.
            PopulateIndPairTeam(lcUnitId1)

        End If

        ' Releasing open forms only happens when a previous-window flag was raised above, for
        ' example after FormIsSaved(4) returned True.
        If (DialogResult <> Windows.Forms.DialogResult.Cancel) AndAlso _
        (lcPrevWindowExcecuteCode2 Or lcPrevWindowExcecuteCode3 _
                    Or lcPrevWindowsDrawChanged Or lcPrevWindowOscChanged) Then
            'Close all Exicute Window Possabilities.
            ReleaseOpenForms1(Me.Name, 1, lcPrevWindowExcecuteCode2, lcPrevWindowExcecuteCode3, _
                lcPrevWindowsDrawChanged, lcPrevWindowOscChanged, lcPrevWindowSaved_TPI_All, lcPrevWindowSaved_TbmpRider)

            ReleaseOpenForms2(Me.Name, 1, lcCurrentWindowSaved_TPI_All, lcCurrentWindowSaved_TbmpRider, _
             lcCurrentWindowSaved_TSS, lcCurrentWindowSaved_OscChanged, _
             lcCurrentWindowSaved_DrawChanged, _
             lcCurrentWindowSaved_MsgCancled)

        End If

        If DialogResult <> Windows.Forms.DialogResult.Cancel Then
            If lcOscChanged Then
                'Bring Forward all changes to OnlineScoreSheets which has been opened previously
                'And Update Online Score Sheet files
                BringForewardChangesToOSS()
            End If
        End If

        If DialogResult <> Windows.Forms.DialogResult.Cancel Then
            'Verify processing of all draws with this name.
            VerifyData()

            ' Menu refresh, file write and diagnostic dumps happen only for a confirmed rename.
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("Rename")
            DumpControlCoordinates()
        End If

        'Verify Masterfile Unit Name updates to process files
        VerifyUnitNamesIntegrity()

        ' Focus returns to the button of the displayed unit, which lcCurrentlyDisplayedTPI must
        ' index in btn_TpiNum.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

    ''' <summary>
    ''' Older rename flow: it requires an explicit OK at each stage and, when the Draw form was
    ''' saved, carries the rename into the Draw and shows an informational notice.
    ''' </summary>
    Private Sub ProcessUserInputRenameTPI_OLD()
        Dim DialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim lcPrevWindowExcecuteCode2 As Boolean = False
        Dim lcPrevWindowExcecuteCode3 As Boolean = False
        Dim lcPrevWindowsDrawChanged As Boolean = False
        Dim lcPrevWindowOscChanged As Boolean = False
        Dim lcPrevWindowSaved_TPI_All As Boolean = False
        Dim lcPrevWindowSaved_TbmpRider As Boolean = False
        Dim lcCurrentWindowSaved_TPI_All As Boolean = False
        Dim lcCurrentWindowSaved_TbmpRider As Boolean = False
        Dim lcCurrentWindowSaved_TSS As Boolean = False
        Dim lcCurrentWindowSaved_OscChanged As Boolean = False
        Dim lcCurrentWindowSaved_DrawChanged As Boolean = False
        Dim lcCurrentWindowSaved_MsgCancled As Boolean = False
        Dim lcPrevWindowSaved_TSS As Boolean = False
        Dim lcPrevWindowSaved_MsgCancled As Boolean = False
        Dim lcDrawChanged As Boolean = False
        Dim lcOscChanged As Boolean = False
        Dim lc_OscChangedMsg1(5) As String
        Dim lcMessage As String = "Rename a Partisipant"
        Dim lcSaveMsgString As String = ""
        Dim lcName1 As String = ""
        Dim lcName2 As String = ""

        Dim lcUnitId1 As String = ""
        Dim lcNewUnitName As String = ""

        'Check for Pre Form Dialog and Exit if allready open.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        'Get lcUnitID1
        If DialogResult = Windows.Forms.DialogResult.None Then
            Dim frm06ArgIn_Parm1(2) As String
            Dim frm06ArgIn_Parm2 As String = ""
            frm06ArgIn_Parm1(1) = "Rename"

            Dim frm06ArgIn_Array1(Comp.TotNumTPIs()) As String
            lcUnitId1 = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            frm06ArgIn_Parm1(2) = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
            frm06ArgIn_Parm2 = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)

            Dim ii As Integer = 1
            For Each e As String In Comp.AllUnitIDs
                frm06ArgIn_Array1(ii) = Comp.UnitName(e)
                ii += 1
            Next

            Dim frm06 As New frm_TPIa(frm06ArgIn_Parm1, frm06ArgIn_Array1)
            DialogResult = frm06.ShowDialog()
            If DialogResult = Windows.Forms.DialogResult.OK Then
                lcNewUnitName = frm06ArgIn_Parm1(2)
            End If
            frm06.Dispose()
        End If

        ' Only an explicit OK from frm_TPIa builds the follow-up messages; any other result leaves
        ' these flags False.
        If DialogResult = Windows.Forms.DialogResult.OK Then
            'Build Default Warning Message
            If M3b.Comp.FormIsSaved(4) Then
                ' The Draw update receives the operation name, the unit id and the new name in
                ' lcSaveMsgString, lcName1 and lcName2.
                lcDrawChanged = True
                lcSaveMsgString = "Rename"
                lcName1 = lcUnitId1
                lcName2 = lcNewUnitName
            End If
            If M3b.Comp.FormIsSaved(5) Then
                ' Raising this flag makes the detailed frm_SaveConfirm1a dialog appear below with
                ' the text in message slot 5.
                lcCurrentWindowSaved_OscChanged = True
                lc_OscChangedMsg1(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' A Draw change also marks the previous Draw window so that ReleaseOpenForms1 and
            ' ReleaseOpenForms2 run later.
            If lcDrawChanged Or lcCurrentWindowSaved_TSS Then
                lcPrevWindowsDrawChanged = True
            End If
            If lcOscChanged Or lcCurrentWindowSaved_OscChanged Then
                lcPrevWindowOscChanged = True
            End If

        End If

        ' Same three-way confirmation as in the move flow: the detailed dialog, the suppressed
        ' prompt, or frm_SaveConfirm2.
        If DialogResult = Windows.Forms.DialogResult.OK Or DialogResult = Windows.Forms.DialogResult.None Then
            If lcCurrentWindowSaved_TPI_All Or lcCurrentWindowSaved_TbmpRider _
                Or lcCurrentWindowSaved_TSS Or lcCurrentWindowSaved_OscChanged Then

                Dim frm10 As New frm_SaveConfirm1a(Me.Name, _
                        lcCurrentWindowSaved_TPI_All, lcCurrentWindowSaved_TbmpRider, _
                        lcCurrentWindowSaved_TSS, lcCurrentWindowSaved_OscChanged, _
                         lc_OscChangedMsg1)
                DialogResult = frm10.ShowDialog()
                frm10.Dispose()

            ElseIf spDisSaveMsg1 Then
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                Dim lcSuppressMsgCB() As Boolean = New Boolean(0) {}
                Dim frm02 As New frm_SaveConfirm2(Me.Name, "N/A", lcMessage, lcSuppressMsgCB)
                DialogResult = frm02.ShowDialog()
                frm02.Dispose()

                If lcSuppressMsgCB(0) Then
                    spDisSaveMsg1 = True
                End If
            End If
        End If

        ' Open forms are released only after a confirmed rename that affected the Draw or the
        ' score sheets.
        If DialogResult = Windows.Forms.DialogResult.OK AndAlso _
        (lcPrevWindowExcecuteCode2 Or lcPrevWindowExcecuteCode3 _
                        Or lcPrevWindowsDrawChanged Or lcPrevWindowOscChanged) Then
            'Close all Exicute Window Possabilities.
            ReleaseOpenForms1(Me.Name, 1, lcPrevWindowExcecuteCode2, lcPrevWindowExcecuteCode3, _
                lcPrevWindowsDrawChanged, lcPrevWindowOscChanged, lcPrevWindowSaved_TPI_All, lcPrevWindowSaved_TbmpRider)

            ReleaseOpenForms2(Me.Name, 1, lcCurrentWindowSaved_TPI_All, lcCurrentWindowSaved_TbmpRider, _
            lcCurrentWindowSaved_TSS, lcCurrentWindowSaved_OscChanged, _
            lcCurrentWindowSaved_DrawChanged, _
            lcCurrentWindowSaved_MsgCancled)
        End If

        If DialogResult = Windows.Forms.DialogResult.OK Then
            ' Unlike the newer method, the name box is updated directly instead of repopulating
            ' the whole unit display.
            M3b.Comp.UnitName(lcUnitId1) = lcNewUnitName
            tbox2_UnitName.Text = lcNewUnitName

            If lcDrawChanged Then
                'Bring Forward all changes to Draw.
                BringForewardChangesToDraw(lcSaveMsgString, lcName1, lcName2)
            End If

            If lcOscChanged Then
                'Bring Forward all changes to OnlineScoreSheets which has been opened previously
                'And Update Online Score Sheet files
                BringForewardChangesToOSS()
            End If

            'Verify processing of all draws with this name.
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
        ElseIf DialogResult <> Windows.Forms.DialogResult.Cancel Then
            MsgBox("Internal Error! Invalid UserResponce in <" + lcMessage + ">" + vbCrLf _
                 + vbCrLf + "UserResponce = " & DialogResult, vbOKOnly)
        End If

        ' The notice appears only after a confirmed rename that adjusted the Draw, and only while
        ' spDisSaveMsg2 is False.
        If DialogResult = Windows.Forms.DialogResult.OK AndAlso _
            (lcDrawChanged And Not spDisSaveMsg2) _
            AndAlso (DialogResult = Windows.Forms.DialogResult.OK _
            And lcDrawChanged) Then

            'Dispaly Warning Message to assist users.
            Dim lcMsgTitle As String = ("The Draw was Adjusted")
            Dim lcMsgText1 As String = ("The Draw was automatically adjusted acording to your last change." & vbCrLf & vbCrLf)
            Dim lcMsgText2 As String = ("It is recomended that you verify the Draw before using it.")

            System.Windows.Forms.MessageBox.Show(lcMsgText1 & lcMsgText2, lcMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                         MessageBoxDefaultButton.Button1)
        End If

        ' The snapshot, the integrity check and the focus reset run whether the rename was applied
        ' or cancelled.
        DumpSnapShotFormInfo("Rename")

        'Verify Masterfile Unit Name updates to process files
        VerifyUnitNamesIntegrity()

        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

    ''' <summary>
    ''' Records which sub-data text box was clicked; unlike Handler_tbox_Unit_MouseDown it opens no
    ''' dialog and only sets a flag.
    ''' </summary>
    Public Sub CommonHandler_tbox_SubData_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If tpAutoTest Then
            ' In auto-test mode each call appends one line to a fixed log file; the True argument
            ' opens the file for appending instead of overwriting.
            Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing: CommonHandler_tbox_SubData_MouseDown")
            End Using
        End If

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ' When an earlier dialog is still open, no flag is reset or set.
            Exit Sub
        End If

        ' DirectCast raises InvalidCastException if the handler is attached to anything other than
        ' a TextBox.
        Dim tB1 As TextBox = DirectCast(sender, TextBox)
        Dim cName1 As String = tB1.Name

        ' Names must be "Key.Index"; for example "RiderName.3" gives cName2 "RiderName" and
        ' cIndex1 3. A name without a dot makes SplitStr(1) raise IndexOutOfRangeException, and a
        ' non-numeric index makes CInt fail.
        Dim SplitStr() As String = cName1.Split("."c)
        Dim cName2 As String = SplitStr(0)
        Dim cIndex1 As Integer = CInt(SplitStr(1))

        ' Resetting before the Select leaves at most the one flag chosen below set by this
        ' handler.
        ResetAllExecuteCode2()

        ' Single-instance keys such as "UnitName" ignore cIndex1, but their Names still need a
        ' numeric part such as "UnitName.0" for the parse above.
        Select Case cName2

            Case "UnitName"
                tbox2_UnitName_ExecuteCode2 = True
            Case "UnitColor"
                tbox2_UnitColor_ExecuteCode2 = True
            Case "UnitClub"
                tbox2_UnitClub_ExecuteCode2 = True
            Case "UnitPhone"
                tbox2_UnitPhone_ExecuteCode2 = True
            Case "UnitEmail"
                tbox2_UnitEmail_ExecuteCode2 = True

            Case "TrainerName"
                tbox2_TrainerName_ExecuteCode2 = True
            Case "TrainerClub"
                tbox2_TrainerClub_ExecuteCode2 = True
            Case "TrainerLicence"
                tbox2_TrainerLicence_ExecuteCode2 = True
            Case "TrainerAge"
                tbox2_TrainerAge_ExecuteCode2 = True
            Case "TrainerPhone"
                tbox2_TrainerPhone_ExecuteCode2 = True
            Case "TrainerEmail"
                tbox2_TrainerEmail_ExecuteCode2 = True

            ' Rider, pony, guardian, groom and nationality keys accept indices 0 to 5.
            Case "RiderName"
                tbox2_RiderName_ExecuteCode2(cIndex1) = True
            Case "RiderClub"
                tbox2_RiderClub_ExecuteCode2(cIndex1) = True
            Case "RiderLicence"
                tbox2_RiderLicence_ExecuteCode2(cIndex1) = True
            Case "RiderAge"
                tbox2_RiderAge_ExecuteCode2(cIndex1) = True
            Case "RiderPhone"
                tbox2_RiderPhone_ExecuteCode2(cIndex1) = True
            Case "RiderEmail"
                tbox2_RiderEmail_ExecuteCode2(cIndex1) = True
            Case "RiderHeight"
                tbox2_RiderHeight_ExecuteCode2(cIndex1) = True
            Case "RiderWeight"
                tbox2_RiderWeight_ExecuteCode2(cIndex1) = True

            Case "PonyName"
                tbox2_PonyName_ExecuteCode2(cIndex1) = True
            Case "PonyLicence"
                tbox2_PonyLicence_ExecuteCode2(cIndex1) = True
            Case "PonyAge"
                tbox2_PonyAge_ExecuteCode2(cIndex1) = True
            Case "PonyHeight"
                tbox2_PonyHeight_ExecuteCode2(cIndex1) = True
            Case "PonySex"
                tbox2_PonySex_ExecuteCode2(cIndex1) = True
            Case "PonyOwner"
                tbox2_PonyOwner_ExecuteCode2(cIndex1) = True

            ' Text boxes keyed "Guardian" set the Parent flag arrays.
            Case "GuardianName"
                tbox2_ParentName_ExecuteCode2(cIndex1) = True
            Case "GuardianPhone"
                tbox2_ParentPhone_ExecuteCode2(cIndex1) = True
            Case "GuardianEmail"
                tbox2_ParentEmail_ExecuteCode2(cIndex1) = True

            Case "GroomName"
                tbox2_GroomName_ExecuteCode2(cIndex1) = True
            Case "GroomPhone"
                tbox2_GroomPhone_ExecuteCode2(cIndex1) = True
            Case "GroomEmail"
                tbox2_GroomEmail_ExecuteCode2(cIndex1) = True

            ' Arena party and AssRef keys accept only indices 0 to 2.
            Case "ArenaPartyName"
                tbox2_ArenaPartyName_ExecuteCode2(cIndex1) = True
            Case "ArenaPartyClub"
                tbox2_ArenaPartyClub_ExecuteCode2(cIndex1) = True

            Case "AssRefName"
                tbox2_AssRefName_ExecuteCode2(cIndex1) = True
            Case "AssRefClub"
                tbox2_AssRefClub_ExecuteCode2(cIndex1) = True
            Case "AssRefLevel"
                tbox2_AssRefLevel_ExecuteCode2(cIndex1) = True
            Case "AssRefAge"
                tbox2_AssRefAge_ExecuteCode2(cIndex1) = True

            Case "Nationality"
                tbox2_Nationality_ExecuteCode2(cIndex1) = True

            Case "AddInfo"
                tbox2_AddInfo_ExecuteCode2 = True

            ' An unknown key leaves no flag set; it is reported only in auto-test mode and is
            ' silent otherwise.
            Case Else
                If tpAutoTest Then
                    MsgBox("CommonHandler_tbox_SubData_MouseDown: Unknown cName = <" + cName2 + ">", vbOKOnly)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Keyboard counterpart of CommonHandler_tbox_SubData_MouseDown with the same name decoding and
    ''' flag mapping.
    ''' </summary>
    Private Sub CommonHandler_tbox_SubData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If tpAutoTest Then
            Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing: CommonHandler_tbox_SubData_KeyPress")
            End Using
        End If

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            ' Setting the character to the null character keeps the keystroke from reaching the
            ' box while another dialog is pending.
            e.KeyChar = Chr(0)
            Exit Sub
        End If

        ' The same "Key.Index" Name format is required here, for example "PonyAge.2" sets
        ' tbox2_PonyAge_ExecuteCode2(2).
        Dim tB1 As TextBox = DirectCast(sender, TextBox)
        Dim cName1 As String = tB1.Name

        Dim SplitStr() As String = cName1.Split("."c)
        Dim cName2 As String = SplitStr(0)
        Dim cIndex1 As Integer = CInt(SplitStr(1))

        ' The reset comes before the Select so that a keystroke leaves only the flag for its own
        ' box set by this handler.
        ResetAllExecuteCode2()

        Select Case cName2

            Case "UnitName"
                tbox2_UnitName_ExecuteCode2 = True
            Case "UnitColor"
                tbox2_UnitColor_ExecuteCode2 = True
            Case "UnitClub"
                tbox2_UnitClub_ExecuteCode2 = True
            Case "UnitPhone"
                tbox2_UnitPhone_ExecuteCode2 = True
            Case "UnitEmail"
                tbox2_UnitEmail_ExecuteCode2 = True

            Case "TrainerName"
                tbox2_TrainerName_ExecuteCode2 = True
            Case "TrainerClub"
                tbox2_TrainerClub_ExecuteCode2 = True
            Case "TrainerLicence"
                tbox2_TrainerLicence_ExecuteCode2 = True
            Case "TrainerAge"
                tbox2_TrainerAge_ExecuteCode2 = True
            Case "TrainerPhone"
                tbox2_TrainerPhone_ExecuteCode2 = True
            Case "TrainerEmail"
                tbox2_TrainerEmail_ExecuteCode2 = True

            Case "RiderName"
                tbox2_RiderName_ExecuteCode2(cIndex1) = True
            Case "RiderClub"
                tbox2_RiderClub_ExecuteCode2(cIndex1) = True
            Case "RiderLicence"
                tbox2_RiderLicence_ExecuteCode2(cIndex1) = True
            Case "RiderAge"
                tbox2_RiderAge_ExecuteCode2(cIndex1) = True
            Case "RiderPhone"
                tbox2_RiderPhone_ExecuteCode2(cIndex1) = True
            Case "RiderEmail"
                tbox2_RiderEmail_ExecuteCode2(cIndex1) = True
            Case "RiderHeight"
                tbox2_RiderHeight_ExecuteCode2(cIndex1) = True
            Case "RiderWeight"
                tbox2_RiderWeight_ExecuteCode2(cIndex1) = True

            Case "PonyName"
                tbox2_PonyName_ExecuteCode2(cIndex1) = True
            Case "PonyLicence"
                tbox2_PonyLicence_ExecuteCode2(cIndex1) = True
            Case "PonyAge"
                tbox2_PonyAge_ExecuteCode2(cIndex1) = True
            Case "PonyHeight"
                tbox2_PonyHeight_ExecuteCode2(cIndex1) = True
            Case "PonySex"
                tbox2_PonySex_ExecuteCode2(cIndex1) = True
            Case "PonyOwner"
                tbox2_PonyOwner_ExecuteCode2(cIndex1) = True

            Case "GuardianName"
                tbox2_ParentName_ExecuteCode2(cIndex1) = True
            Case "GuardianPhone"
                tbox2_ParentPhone_ExecuteCode2(cIndex1) = True
            Case "GuardianEmail"
                tbox2_ParentEmail_ExecuteCode2(cIndex1) = True

            Case "GroomName"
                tbox2_GroomName_ExecuteCode2(cIndex1) = True
            Case "GroomPhone"
                tbox2_GroomPhone_ExecuteCode2(cIndex1) = True
            Case "GroomEmail"
                tbox2_GroomEmail_ExecuteCode2(cIndex1) = True

            Case "ArenaPartyName"
                tbox2_ArenaPartyName_ExecuteCode2(cIndex1) = True
            Case "ArenaPartyClub"
                tbox2_ArenaPartyClub_ExecuteCode2(cIndex1) = True

            Case "AssRefName"
                tbox2_AssRefName_ExecuteCode2(cIndex1) = True
            Case "AssRefClub"
                tbox2_AssRefClub_ExecuteCode2(cIndex1) = True
            Case "AssRefLevel"
                tbox2_AssRefLevel_ExecuteCode2(cIndex1) = True
            Case "AssRefAge"
                tbox2_AssRefAge_ExecuteCode2(cIndex1) = True

            Case "Nationality"
                tbox2_Nationality_ExecuteCode2(cIndex1) = True

            Case "AddInfo"
                tbox2_AddInfo_ExecuteCode2 = True

            ' As in the mouse handler, an unrecognised key sets nothing and shows a message only
            ' when tpAutoTest is on.
            Case Else
                If tpAutoTest Then
                    MsgBox("CommonHandler_tbox_SubData_KeyPress: Unknown cName = <" + cName2 + ">", vbOKOnly)
                End If

        End Select
    End Sub
#End Region

End Class
