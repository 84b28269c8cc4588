' Checks and saves edits made in the TPI form's unit, trainer, rider, pony, guardian, groom, arena
' party, assistant referee, nationality and additional-info text boxes. A shared Leave handler
' reads the field and the slot index from the text box name. It lets an edit through only when
' that field's ExecuteCode2 flag is set, and it clears the flag as it goes. It drops the edit when
' the box text equals the value already held in M3b.Comp for the displayed unit. Accepted edits go
' to ProcessUserInputSubData, which stops when PreFormsClosed(1) returns True; otherwise it writes
' the text into M3b.Comp, saves the competition file and records a snapshot. Both methods look up
' the unit id separately from lcCurrentlyDisplayedTPI.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frm_TPI
    Inherits Form

    ''' <summary>
    ''' Shared Leave handler for the sub-data text boxes: Sender is cast to TextBox, so every
    ''' control wired to it must be one. It returns early in two cases: the field's flag was not
    ''' set, or the text is unchanged. Only when neither applies does it pass the field name, the
    ''' index and the sub-data type on to ProcessUserInputSubData.
    ''' </summary>
    Public Sub CommonHandler_tbox_SubData_Leave(ByVal Sender As Object, ByVal e As System.EventArgs)
        '20190417: new common handler
        '20190417: All these fields gets validated on each leave, similar to what we do on MainPoints Member once.
        If tpAutoTest Then
            ' Only in auto-test mode, appends one trace line to the log file; the Using block
            ' disposes the writer on each call, so every entry is flushed and the file is closed
            ' again before the handler goes on.
            Using sw As New IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing: CommonHandler_tbox_SubData_Leave")
            End Using
        End If

        '..1. get tb info
        Dim tbInfo() As String = CType(Sender, TextBox).Name.Split(CType(".", Char))

        ' Text box names follow "<field>.<index>", e.g. "RiderName.2" splits into cName
        ' "RiderName" and cX 2; a name without a dot leaves tbInfo with one element so tbInfo(1)
        ' throws, and a non-numeric suffix makes CInt throw.
        Dim cName As String = tbInfo(0)
        ' cX is parsed for every field, but only the indexed branches (rider, pony, guardian,
        ' groom, arena party, assistant referee, nationality) use it to pick the text box, the
        ' flag and the slot in M3b.Comp.
        Dim cX As Integer = CInt(tbInfo(1))
        ' A Byte starts at 0, so SubDataType is 0 for every field except AddInfo, which sets it to
        ' 2 before the call below.
        Dim SubDataType As Byte

        ' Unit id of the unit currently displayed; every comparison below reads the stored value
        ' for this id.
        Dim UnitId As String = M3b.Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, enComp.Unit)
        If cName = "UnitName" Then
            ' First gate: the edit is handled only while this field's ExecuteCode2 flag is True,
            ' and the flag is cleared at once, so a further Leave exits here until something sets
            ' the flag True again. Each branch below repeats this flag test followed by a
            ' comparison.
            If tbox2_UnitName_ExecuteCode2 Then tbox2_UnitName_ExecuteCode2 = False Else Exit Sub
            ' Second gate: the flag is already cleared, and if the box still matches the stored
            ' value the method returns before ProcessUserInputSubData, so no write, file save or
            ' snapshot happens. E.g. stored "Blue" and box "Blue" exits here; box "Blue2" falls
            ' through.
            If tbox2_UnitName.Text = M3b.Comp.UnitName(UnitId) Then Exit Sub
        ElseIf cName = "UnitColor" Then
            If tbox2_UnitColor_ExecuteCode2 Then tbox2_UnitColor_ExecuteCode2 = False Else Exit Sub
            ' The UnitColor box is compared against the RidingColor property, the same one the
            ' save path writes.
            If tbox2_UnitColor.Text = M3b.Comp.RidingColor(UnitId) Then Exit Sub
        ElseIf cName = "UnitClub" Then
            If tbox2_UnitClub_ExecuteCode2 Then tbox2_UnitClub_ExecuteCode2 = False Else Exit Sub
            If tbox2_UnitClub.Text = M3b.Comp.UnitClub(UnitId) Then Exit Sub
        ElseIf cName = "UnitPhone" Then
            If tbox2_UnitPhone_ExecuteCode2 Then tbox2_UnitPhone_ExecuteCode2 = False Else Exit Sub
            If tbox2_UnitPhone.Text = M3b.Comp.UnitPhone(UnitId) Then Exit Sub
        ElseIf cName = "UnitEmail" Then
            If tbox2_UnitEmail_ExecuteCode2 Then tbox2_UnitEmail_ExecuteCode2 = False Else Exit Sub
            If tbox2_UnitEmail.Text = M3b.Comp.UnitEmail(UnitId) Then Exit Sub
        ElseIf cName = "TrainerName" Then
            If tbox2_TrainerName_ExecuteCode2 Then tbox2_TrainerName_ExecuteCode2 = False Else Exit Sub
            If tbox2_TrainerName.Text = M3b.Comp.TrainerName(UnitId) Then Exit Sub
        ElseIf cName = "TrainerClub" Then
            If tbox2_TrainerClub_ExecuteCode2 Then tbox2_TrainerClub_ExecuteCode2 = False Else Exit Sub
            If tbox2_TrainerClub.Text = M3b.Comp.TrainerClub(UnitId) Then Exit Sub
        ElseIf cName = "TrainerLicence" Then
            If tbox2_TrainerLicence_ExecuteCode2 Then tbox2_TrainerLicence_ExecuteCode2 = False Else Exit Sub
            If tbox2_TrainerLicence.Text = M3b.Comp.TrainerLicence(UnitId) Then Exit Sub
        ElseIf cName = "TrainerAge" Then
            If tbox2_TrainerAge_ExecuteCode2 Then tbox2_TrainerAge_ExecuteCode2 = False Else Exit Sub
            If tbox2_TrainerAge.Text = M3b.Comp.TrainerAge(UnitId) Then Exit Sub
        ElseIf cName = "TrainerPhone" Then
            If tbox2_TrainerPhone_ExecuteCode2 Then tbox2_TrainerPhone_ExecuteCode2 = False Else Exit Sub
            If tbox2_TrainerPhone.Text = M3b.Comp.TrainerPhone(UnitId) Then Exit Sub
        ElseIf cName = "TrainerEmail" Then
            If tbox2_TrainerEmail_ExecuteCode2 Then tbox2_TrainerEmail_ExecuteCode2 = False Else Exit Sub
            If tbox2_TrainerEmail.Text = M3b.Comp.TrainerEmail(UnitId) Then Exit Sub
        ElseIf cName = "RiderName" Then
            ' Indexed fields keep one flag and one text box per slot, so cX picks both; for
            ' "RiderName.2" the flag tbox2_RiderName_ExecuteCode2(2) is tested and
            ' tbox2_RiderName(2) is compared with rider slot 2 of the unit.
            If tbox2_RiderName_ExecuteCode2(cX) Then tbox2_RiderName_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderName(cX).Text = M3b.Comp.RiderName(UnitId, cX) Then Exit Sub
        ElseIf cName = "RiderClub" Then
            If tbox2_RiderClub_ExecuteCode2(cX) Then tbox2_RiderClub_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderClub(cX).Text = M3b.Comp.RiderClub(UnitId, cX) Then Exit Sub
        ElseIf cName = "RiderLicence" Then
            If tbox2_RiderLicence_ExecuteCode2(cX) Then tbox2_RiderLicence_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderLicence(cX).Text = M3b.Comp.RiderLicence(UnitId, cX) Then Exit Sub
        ElseIf cName = "RiderAge" Then
            If tbox2_RiderAge_ExecuteCode2(cX) Then tbox2_RiderAge_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderAge(cX).Text = M3b.Comp.RiderAge(UnitId, cX) Then Exit Sub
        ElseIf cName = "RiderPhone" Then
            If tbox2_RiderPhone_ExecuteCode2(cX) Then tbox2_RiderPhone_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderPhone(cX).Text = M3b.Comp.RiderPhone(UnitId, cX) Then Exit Sub
        ElseIf cName = "RiderEmail" Then
            If tbox2_RiderEmail_ExecuteCode2(cX) Then tbox2_RiderEmail_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderEmail(cX).Text = M3b.Comp.RiderEmail(UnitId, cX) Then Exit Sub
        ElseIf cName = "RiderHeight" Then
            If tbox2_RiderHeight_ExecuteCode2(cX) Then tbox2_RiderHeight_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderHeight(cX).Text = M3b.Comp.RiderHeight(UnitId, cX) Then Exit Sub
        ElseIf cName = "RiderWeight" Then
            If tbox2_RiderWeight_ExecuteCode2(cX) Then tbox2_RiderWeight_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_RiderWeight(cX).Text = M3b.Comp.RiderWeight(UnitId, cX) Then Exit Sub
        ElseIf cName = "PonyName" Then
            If tbox2_PonyName_ExecuteCode2(cX) Then tbox2_PonyName_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_PonyName(cX).Text = M3b.Comp.PonyName(UnitId, cX) Then Exit Sub
        ElseIf cName = "PonyLicence" Then
            If tbox2_PonyLicence_ExecuteCode2(cX) Then tbox2_PonyLicence_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_PonyLicence(cX).Text = M3b.Comp.PonyLicence(UnitId, cX) Then Exit Sub
        ElseIf cName = "PonyAge" Then
            If tbox2_PonyAge_ExecuteCode2(cX) Then tbox2_PonyAge_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_PonyAge(cX).Text = M3b.Comp.PonyAge(UnitId, cX) Then Exit Sub
        ElseIf cName = "PonyHeight" Then
            If tbox2_PonyHeight_ExecuteCode2(cX) Then tbox2_PonyHeight_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_PonyHeight(cX).Text = M3b.Comp.PonyHeight(UnitId, cX) Then Exit Sub
        ElseIf cName = "PonySex" Then
            If tbox2_PonySex_ExecuteCode2(cX) Then tbox2_PonySex_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_PonySex(cX).Text = M3b.Comp.PonySex(UnitId, cX) Then Exit Sub
        ElseIf cName = "PonyOwner" Then
            If tbox2_PonyOwner_ExecuteCode2(cX) Then tbox2_PonyOwner_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_PonyOwner(cX).Text = M3b.Comp.PonyOwner(UnitId, cX) Then Exit Sub
        ElseIf cName = "GuardianName" Then
            ' Guardian values live under Guardian property names in M3b.Comp but are edited
            ' through the tbox2_Parent* boxes and flags; the save path reads the same boxes.
            If tbox2_ParentName_ExecuteCode2(cX) Then tbox2_ParentName_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_ParentName(cX).Text = M3b.Comp.GuardianName(UnitId, cX) Then Exit Sub
        ElseIf cName = "GuardianPhone" Then
            If tbox2_ParentPhone_ExecuteCode2(cX) Then tbox2_ParentPhone_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_ParentPhone(cX).Text = M3b.Comp.GuardianPhone(UnitId, cX) Then Exit Sub
        ElseIf cName = "GuardianEmail" Then
            If tbox2_ParentEmail_ExecuteCode2(cX) Then tbox2_ParentEmail_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_ParentEmail(cX).Text = M3b.Comp.GuardianEmail(UnitId, cX) Then Exit Sub
        ElseIf cName = "GroomName" Then
            If tbox2_GroomName_ExecuteCode2(cX) Then tbox2_GroomName_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_GroomName(cX).Text = M3b.Comp.GroomName(UnitId, cX) Then Exit Sub
        ElseIf cName = "GroomPhone" Then
            If tbox2_GroomPhone_ExecuteCode2(cX) Then tbox2_GroomPhone_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_GroomPhone(cX).Text = M3b.Comp.GroomPhone(UnitId, cX) Then Exit Sub
        ElseIf cName = "GroomEmail" Then
            If tbox2_GroomEmail_ExecuteCode2(cX) Then tbox2_GroomEmail_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_GroomEmail(cX).Text = M3b.Comp.GroomEmail(UnitId, cX) Then Exit Sub
        ElseIf cName = "ArenaPartyName" Then
            If tbox2_ArenaPartyName_ExecuteCode2(cX) Then tbox2_ArenaPartyName_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_ArenaPartyName(cX).Text = M3b.Comp.ArenaPartyName(UnitId, cX) Then Exit Sub
        ElseIf cName = "ArenaPartyClub" Then
            If tbox2_ArenaPartyClub_ExecuteCode2(cX) Then tbox2_ArenaPartyClub_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_ArenaPartyClub(cX).Text = M3b.Comp.ArenaPartyClub(UnitId, cX) Then Exit Sub
        ElseIf cName = "AssRefName" Then
            If tbox2_AssRefName_ExecuteCode2(cX) Then tbox2_AssRefName_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_AssRefName(cX).Text = M3b.Comp.AssRefName(UnitId, cX) Then Exit Sub
        ElseIf cName = "AssRefClub" Then
            If tbox2_AssRefClub_ExecuteCode2(cX) Then tbox2_AssRefClub_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_AssRefClub(cX).Text = M3b.Comp.AssRefClub(UnitId, cX) Then Exit Sub
        ElseIf cName = "AssRefLevel" Then
            If tbox2_AssRefLevel_ExecuteCode2(cX) Then tbox2_AssRefLevel_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_AssRefLevel(cX).Text = M3b.Comp.AssRefLevel(UnitId, cX) Then Exit Sub
        ElseIf cName = "AssRefAge" Then
            If tbox2_AssRefAge_ExecuteCode2(cX) Then tbox2_AssRefAge_ExecuteCode2(cX) = False Else Exit Sub
            If tbox2_AssRefAge(cX).Text = M3b.Comp.AssRefAge(UnitId, cX) Then Exit Sub
        ElseIf cName = "Nationality" Then
            If tbox2_Nationality_ExecuteCode2(cX) Then tbox2_Nationality_ExecuteCode2(cX) = False Else Exit Sub
            ' The Nationality field is compared against the text of tbox2_NationalFlag(cX), the
            ' box that ProcessUserInputSubData also stores from.
            If tbox2_NationalFlag(cX).Text = M3b.Comp.Nationality(UnitId, cX) Then Exit Sub
        ElseIf cName = "AddInfo" Then
            If tbox2_AddInfo_ExecuteCode2 Then tbox2_AddInfo_ExecuteCode2 = False Else Exit Sub
            SubDataType = 2
            ' The stored AddInfo goes through RetrieveCRLFs before the comparison, while the save
            ' path stores the box text through M4.HideCRLFs; a change to one of these conversions
            ' has to be matched in the other.
            If tbox2_AddInfo.Text = RetrieveCRLFs(M3b.Comp.AddInfo(UnitId)) Then Exit Sub
        Else
            ' An unrecognised field name only raises a message in auto-test mode; control still
            ' falls through to ProcessUserInputSubData, which reaches its own unknown-name branch
            ' and then still saves the file when no forms block it.
            If tpAutoTest Then MsgBox("CommonHandler_tbox_SubData_Leave: Unknown cName = <" & cName & ">")
        End If

        ' Reached for a known field whose flag was set and whose text differs from the stored
        ' value, or for an unrecognised name.
        ProcessUserInputSubData(cName, cX, SubDataType)

    End Sub

    ''' <summary>
    ''' Writes one edited field back into M3b.Comp for the displayed unit and then persists the
    ''' competition data. It first calls PreFormsClosed(1); when that is True it shows
    ''' PreFormsClosedMsg and cancels, so the stored value, the file and the snapshot stay untouched
    ''' and nothing here restores the box text. Otherwise it picks the setter by cName, using cX for
    ''' indexed fields. It then runs the form-release step, and finally WriteCompFile and
    ''' DumpSnapShotFormInfo.
    ''' </summary>
    Private Sub ProcessUserInputSubData(ByVal cName As String,
                                        ByVal cX As Integer,
                                        ByVal SubDataType As Byte)
        'called from:
        '                   CommonHandler_tbox_SubData_Leave
        'subdata:
        '                   UnitName, UnitColor, UnitClub, UnitPhone, UnitEmail
        '                   TrainerName, TrainerClub, TrainerLicence, TrainerAge, TrainerPhone, TrainerEmail
        '                   RiderName[*], RiderClub[*], RiderLicence[*], RiderAge[*], RiderPhone[*], RiderEmail[*], RiderHeight[*], RiderWeight[*]
        '                   PonyName[*], PonyLicence[*], PonyAge[*], PonyHeight[*], PonySex[*], PonyOwner[*]
        '                   GuardianName[*], GuardianPhone[*], GuardianEmail[*]
        '                   AssRefName[*], AssRefClub[*], AssRefLevel[*], AssRefAge[*]
        '                   AddInfo

        'NOTE:!!! because we are using the single unit's info, we can only have the ONE form opened at a time

        '..ReleaseByFormNameFields
        Dim FoundNonOverlappedOpenForm01, FoundNonOverlappedClubOrgChgForm02 As Boolean
        Dim FoundNonOverlappedGetDlsiForm03, FoundNonOverlappedGetNewTPIForm04 As Boolean
        Dim FoundNonOverlappedMainPointsForm05, FoundNonOverlappedTPIForm06 As Boolean
        Dim FoundNonOverlappedTPI_RTBDetailedForm07 As Boolean
        '..ReleaseByCI_Fields
        '..Note: these logicals allow for multiple forms having the same ClubId open.
        Dim FoundNonOverlappedOpenForm02, FoundNonOverlappedClubOrgChgForm03 As Boolean
        Dim FoundNonOverlappedGetDlsiForm04, FoundNonOverlappedGetNewTPIForm05 As Boolean
        Dim FoundNonOverlappedMainPointsForm06, FoundNonOverlappedTPIForm07 As Boolean
        Dim FoundNonOverlappedTPI_RTBDetailedForm08 As Boolean
        '..FormNames
        Dim CompOrgSectionToRedisplay(5) As String
        Dim MessageBoxHeaderText As String = "Updating Partisipant Info"

        ' Proceed serves only as a stop signal: it stays None unless the forms check sets it to
        ' Cancel, and each later stage tests it separately.
        Dim Proceed As DialogResult = DialogResult.None
        Dim tempString As String
        Dim UpdatePlaceHolder As String
        Dim UpdateKey As String

        '..initialize
        tempString = ""
        UpdatePlaceHolder = ""
        UpdateKey = ""

        'a:...make sure no Competitor specific Forms are open
        If PreFormsClosed(1) Then PreFormsClosedMsg() : Proceed = DialogResult.Cancel

        ' With Cancel, none of the three stages below run: no store, no form release, no file
        ' write.
        If Proceed <> DialogResult.Cancel Then
            '..get this competitor's unit's specific unit field update info
            Dim UnitId As String = M3b.Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, enComp.Unit)
            Dim UpdateField As String = cName
            ' Each branch copies the box text straight into the matching M3b.Comp property with no
            ' trimming or checking here, so an empty box stores an empty string.
            If UpdateField = "UnitName" Then
                M3b.Comp.UnitName(UnitId) = tbox2_UnitName.Text
            ElseIf UpdateField = "UnitColor" Then
                M3b.Comp.RidingColor(UnitId) = tbox2_UnitColor.Text
            ElseIf UpdateField = "UnitClub" Then
                M3b.Comp.UnitClub(UnitId) = tbox2_UnitClub.Text
            ElseIf UpdateField = "UnitPhone" Then
                M3b.Comp.UnitPhone(UnitId) = tbox2_UnitPhone.Text
            ElseIf UpdateField = "UnitEmail" Then
                M3b.Comp.UnitEmail(UnitId) = tbox2_UnitEmail.Text
            ElseIf UpdateField = "TrainerName" Then
                M3b.Comp.TrainerName(UnitId) = tbox2_TrainerName.Text
            ElseIf UpdateField = "TrainerClub" Then
                M3b.Comp.TrainerClub(UnitId) = tbox2_TrainerClub.Text
            ElseIf UpdateField = "TrainerLicence" Then
                M3b.Comp.TrainerLicence(UnitId) = tbox2_TrainerLicence.Text
            ElseIf UpdateField = "TrainerAge" Then
                M3b.Comp.TrainerAge(UnitId) = tbox2_TrainerAge.Text
            ElseIf UpdateField = "TrainerPhone" Then
                M3b.Comp.TrainerPhone(UnitId) = tbox2_TrainerPhone.Text
            ElseIf UpdateField = "TrainerEmail" Then
                M3b.Comp.TrainerEmail(UnitId) = tbox2_TrainerEmail.Text
            ElseIf UpdateField = "RiderName" Then
                ' Indexed properties take the same cX that came from the text box name, so box
                ' "RiderName.2" writes rider slot 2 of this unit.
                M3b.Comp.RiderName(UnitId, cX) = tbox2_RiderName(cX).Text
            ElseIf UpdateField = "RiderClub" Then
                M3b.Comp.RiderClub(UnitId, cX) = tbox2_RiderClub(cX).Text
            ElseIf UpdateField = "RiderLicence" Then
                M3b.Comp.RiderLicence(UnitId, cX) = tbox2_RiderLicence(cX).Text
            ElseIf UpdateField = "RiderAge" Then
                M3b.Comp.RiderAge(UnitId, cX) = tbox2_RiderAge(cX).Text
            ElseIf UpdateField = "RiderPhone" Then
                M3b.Comp.RiderPhone(UnitId, cX) = tbox2_RiderPhone(cX).Text
            ElseIf UpdateField = "RiderEmail" Then
                M3b.Comp.RiderEmail(UnitId, cX) = tbox2_RiderEmail(cX).Text
            ElseIf UpdateField = "RiderHeight" Then
                M3b.Comp.RiderHeight(UnitId, cX) = tbox2_RiderHeight(cX).Text
            ElseIf UpdateField = "RiderWeight" Then
                M3b.Comp.RiderWeight(UnitId, cX) = tbox2_RiderWeight(cX).Text
            ElseIf UpdateField = "PonyName" Then
                M3b.Comp.PonyName(UnitId, cX) = tbox2_PonyName(cX).Text
            ElseIf UpdateField = "PonyLicence" Then
                M3b.Comp.PonyLicence(UnitId, cX) = tbox2_PonyLicence(cX).Text
            ElseIf UpdateField = "PonyAge" Then
                M3b.Comp.PonyAge(UnitId, cX) = tbox2_PonyAge(cX).Text
            ElseIf UpdateField = "PonyHeight" Then
                M3b.Comp.PonyHeight(UnitId, cX) = tbox2_PonyHeight(cX).Text
            ElseIf UpdateField = "PonySex" Then
                M3b.Comp.PonySex(UnitId, cX) = tbox2_PonySex(cX).Text
            ElseIf UpdateField = "PonyOwner" Then
                M3b.Comp.PonyOwner(UnitId, cX) = tbox2_PonyOwner(cX).Text
            ElseIf UpdateField = "GuardianName" Then
                ' Guardian values are read from the tbox2_Parent* boxes, mirroring the comparison
                ' in the Leave handler.
                M3b.Comp.GuardianName(UnitId, cX) = tbox2_ParentName(cX).Text
            ElseIf UpdateField = "GuardianPhone" Then
                M3b.Comp.GuardianPhone(UnitId, cX) = tbox2_ParentPhone(cX).Text

            ElseIf UpdateField = "GuardianEmail" Then
                M3b.Comp.GuardianEmail(UnitId, cX) = tbox2_ParentEmail(cX).Text
            ElseIf UpdateField = "GroomName" Then
                M3b.Comp.GroomName(UnitId, cX) = tbox2_GroomName(cX).Text
            ElseIf UpdateField = "GroomPhone" Then
                M3b.Comp.GroomPhone(UnitId, cX) = tbox2_GroomPhone(cX).Text
            ElseIf UpdateField = "GroomEmail" Then
                M3b.Comp.GroomEmail(UnitId, cX) = tbox2_GroomEmail(cX).Text
            ElseIf UpdateField = "ArenaPartyName" Then
                M3b.Comp.ArenaPartyName(UnitId, cX) = tbox2_ArenaPartyName(cX).Text
            ElseIf UpdateField = "ArenaPartyClub" Then
                M3b.Comp.ArenaPartyClub(UnitId, cX) = tbox2_ArenaPartyClub(cX).Text
            ElseIf UpdateField = "AssRefName" Then
                M3b.Comp.AssRefName(UnitId, cX) = tbox2_AssRefName(cX).Text
            ElseIf UpdateField = "AssRefClub" Then
                M3b.Comp.AssRefClub(UnitId, cX) = tbox2_AssRefClub(cX).Text
            ElseIf UpdateField = "AssRefLevel" Then
                M3b.Comp.AssRefLevel(UnitId, cX) = tbox2_AssRefLevel(cX).Text
            ElseIf UpdateField = "AssRefAge" Then
                M3b.Comp.AssRefAge(UnitId, cX) = tbox2_AssRefAge(cX).Text
            ElseIf UpdateField = "Nationality" Then
                M3b.Comp.Nationality(UnitId, cX) = tbox2_NationalFlag(cX).Text
                ' Only the nationality field triggers an extra step. AttachTheNationalFlag is
                ' called after the new value is stored, with the unit id looked up once more from
                ' lcCurrentlyDisplayedTPI.
                AttachTheNationalFlag(M3b.Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, enComp.Unit))
            ElseIf UpdateField = "AddInfo" Then
                ' The box text is stored through M4.HideCRLFs with False as the second argument;
                ' the Leave handler compares through RetrieveCRLFs, so the two conversions must
                ' change together.
                M3b.Comp.AddInfo(UnitId) = M4.HideCRLFs(tbox2_AddInfo.Text, False)
            Else
                ' Unknown names only alert in auto-test mode; no field is written, but the file
                ' write and snapshot below still run.
                If tpAutoTest Then MsgBox("ProcessUserInputSubData: Unknown cName = <" & cName & ">")
            End If
        End If

        'now release all unreleased comp related forms except CompOrgForm
        If Proceed <> DialogResult.Cancel Then
            If FoundNonOverlappedOpenForm01 Or
               FoundNonOverlappedClubOrgChgForm02 Or
               FoundNonOverlappedGetDlsiForm03 Or
               FoundNonOverlappedGetNewTPIForm04 Then
                '..release the forms

                '..officialy close current open forms?
                M4x.ReleaseOpenForms1(Me.Name, enComp.Unit,
                        FoundNonOverlappedOpenForm01, FoundNonOverlappedClubOrgChgForm02,
                        FoundNonOverlappedGetDlsiForm03, FoundNonOverlappedGetNewTPIForm04,
                        FoundNonOverlappedMainPointsForm05, FoundNonOverlappedTPIForm06)

                M4x.ReleaseOpenForms2(Me.Name, enComp.Unit,
                        FoundNonOverlappedOpenForm02, FoundNonOverlappedClubOrgChgForm03,
                        FoundNonOverlappedGetDlsiForm04, FoundNonOverlappedGetNewTPIForm05,
                        FoundNonOverlappedMainPointsForm06, FoundNonOverlappedTPIForm07)

            End If
        End If

        'final PostProcessing
        If Proceed <> DialogResult.Cancel Then
            ' Saves the competition data to sp_CompFileName after every accepted edit, so each
            ' changed field costs one full file write.
            WriteCompFile(sp_CompFileName)
            ' Records form snapshot information tagged "AddSubData", after the file write and only
            ' on the same non-cancelled path.
            DumpSnapShotFormInfo("AddSubData")
        End If
    End Sub

End Class
