' Handles the delete, reset, redistribute and single-box edit actions for the worker form's grid
' of team text boxes, indexed by session, heat and line. Entered values are kept in Comp.AP or
' Comp.AR, chosen by FormType. Each handler follows the same path: an optional warning, then a
' frm_SaveConfirm2 confirmation that is skipped once spDisSaveMsg1 is set. On OK it changes the
' boxes or counts, then calls SaveFirstTimeDefaultValues to copy the form's layout into Comp, then
' writes the comp file and calls DumpListSnapShot. SaveFirstTimeDefaultValues reads wwNumHeats,
' wwNumUsedTextBoxLines and the selector controls as they stand, so it must run after they are
' updated.
Option Strict On

Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

    Private Sub cbox_2ndPopulateFin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_2ndPopulateFin.SelectedIndexChanged
        'This sub allows the user to distribute the teams when the next meet is blank. In other words
        'it is used to load the teams after the assignment has been saved.
        If sp_FormIsLoading(FormNum) Then Exit Sub      'This allows forms to load with IsSaved = 0(Unsaved)

        'Declarations
        Dim SaveMsg As String
        Dim Msg1 As String
        Dim Msg2 As String
        Dim MsgBoxStyle As String
        Dim MsgBoxTitle As String
        ' Starting at None matters: when nothing would be overwritten no warning is shown, and
        ' None then passes the not-Cancel test below and leads to the confirmation.
        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Const Caption As String = "N/A"

        SaveMsg = "2ndPopulateFin has been updated"
        ' The Cancel branch sets DisableReset before it changes SelectedIndex, which raises this
        ' event again; this guard makes that nested call return at once.
        If DisableReset Then Exit Sub

        'Give warning if info will be overwritten
        If InfoWillBeOverwritten("Fin", (MaxNumLinesFin + 1), (2 * MaxNumLinesFin)) Then
            MsgBoxTitle = "Overwrite Existing Info"

            Msg1 = "Information for the Finals in lines " & (MaxNumLinesFin + 1) & _
                   " to " & (2 * MaxNumLinesFin) & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
            Msg2 = "Please confirm by pressing the OK button or Cancel to abort."
            MsgBoxStyle = (Msg1 & Msg2)

            UserResponce = MessageBox.Show(MsgBoxStyle, MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If


        ' Only a Cancel from the overwrite warning skips the confirmation, and it then goes
        ' straight to the Cancel branch below.
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = Windows.Forms.DialogResult.OK
            Else
                Dim CheckBoxStatus(0) As Boolean        'A dummy value is required to be passed to ByRef
                Dim DisableSaveMsg As New frm_SaveConfirm2(Me.Name & FormType, Caption, SaveMsg, CheckBoxStatus)
                ' Any result other than OK or Cancel from the dialog ends in the internal error
                ' message at the bottom.
                UserResponce = DisableSaveMsg.ShowDialog()
                DisableSaveMsg.Dispose()
                ' A ticked box sets spDisSaveMsg1, so later confirmations in every handler here
                ' are treated as OK without showing the dialog.
                If CheckBoxStatus(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then
            'Do Entire Save Process
            DisplayWorkerBoxes()
            ' This copies the new cbox_2ndPopulateFin index into ApDistFinDouble or
            ' ArDistFinDouble, which the Cancel branch reads back on a later cancel.
            SaveFirstTimeDefaultValues()

            'Delete Existing Information (only the Finals section)
            For i As Integer = Comp.FirstFinal To Comp.LastFinal()
                For j As Integer = 1 To wwNumHeats(i)
                    For k As Integer = (MaxNumLinesFin + 1) To (2 * MaxNumLinesFin)
                        tbox_Team(i, j, k).Text = ""
                    Next
                Next
            Next
            ' This is called after the clearing loop, so FillInNamesFin starts from empty lines in
            ' the second block.
            Call FillInNamesFin("Double", cbox_2ndPopulateFin.SelectedIndex)
            Comp.FormIsSaved(FormNum) = True
            WriteCompFile(sp_CompFileName)
            Call DumpListSnapShot()

            lbl_Session(1).Focus()
        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            'No further action is required
            DisableReset = True

            ' This restores the index last saved for this form type. The SelectedIndexChanged it
            ' raises exits early because DisableReset is still True.
            If FormType = "AP" Then cbox_2ndPopulateFin.SelectedIndex = Comp.ApDistFinDouble
            If FormType = "AR" Then cbox_2ndPopulateFin.SelectedIndex = Comp.ArDistFinDouble
            DisableReset = False
        Else
            ' Reached only when UserResponce is neither OK nor Cancel.
            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Shared by the three delete buttons; the sender's name picks the range of session numbers.
    ''' For example, with NumSessions = 3, NumSemiFinals = 2 and NumFinals = 1, sessions are 1 to 3,
    ''' semi-finals 4 to 5 and the final is 6. The warning is always shown, and a Cancel there
    ''' leaves before anything changes.
    ''' </summary>
    Private Sub btn_DeleteContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteSes.Click, _
                                                                                                            btn_DeleteSF.Click, _
                                                                                                            btn_DeleteFin.Click
        'Declarations
        Dim btnName As String
        Dim SaveMsg As String
        Dim Msg1 As String
        Dim Msg2 As String
        Dim MsgBoxStyle As String
        Dim MsgBoxTitle As String
        Dim UserResponce As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Const Caption As String = "N/A"

        SaveMsg = "Delete Content has been selected."

        ' The three handled events all come from buttons, so the cast to Button holds for them.
        btnName = CType(sender, System.Windows.Forms.Button).Name

        Dim SesSFFin As String
        If btnName = "btn_DeleteSes" Then SesSFFin = "Sessions"
        If btnName = "btn_DeleteSF" Then SesSFFin = "Semi-Finals"
        If btnName = "btn_DeleteFin" Then SesSFFin = "Finals"

        MsgBoxTitle = "Delete Content"

        Msg1 = "All the Content for the " & SesSFFin & " will be permanently deleted." & vbCrLf & vbCrLf
        Msg2 = "Please confirm by pressing the OK button or Cancel to abort."
        MsgBoxStyle = (Msg1 & Msg2)

        UserResponce = MessageBox.Show(MsgBoxStyle, MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        If UserResponce = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' While the form is loading the confirmation is treated as OK. The delete warning above
        ' has already been answered at this point.
        If sp_FormIsLoading(FormNum) Then
            UserResponce = Windows.Forms.DialogResult.OK
        ElseIf UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = Windows.Forms.DialogResult.OK
            Else
                Dim CheckBoxStatus(0) As Boolean        'A dummy value is required to be passed to ByRef
                Dim DisableSaveMsg As New frm_SaveConfirm2(Me.Name & FormType, Caption, SaveMsg, CheckBoxStatus)
                UserResponce = DisableSaveMsg.ShowDialog()
                DisableSaveMsg.Dispose()
                If CheckBoxStatus(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then

            'Do Entire Save Process

            'Delete Existing Information
            If btnName = "btn_DeleteSes" Then
                ' Every created line is cleared, not just the used ones. Each blank is also copied
                ' into Comp.AP or Comp.AR, so the stored data matches the boxes before the file is
                ' written.
                For a As Integer = 1 To Comp.NumSessions
                    For b As Integer = 1 To wwNumHeats(a)
                        For c As Integer = 1 To wwNumCreatedTextBoxLines
                            tbox_Team(a, b, c).Text = ""
                            If FormType = "AP" Then Comp.AP(a, b, c) = tbox_Team(a, b, c).Text
                            If FormType = "AR" Then Comp.AR(a, b, c) = tbox_Team(a, b, c).Text
                        Next
                    Next
                Next
            ElseIf btnName = "btn_DeleteSF" Then
                For a As Integer = (Comp.NumSessions + 1) To (Comp.NumSessions + Comp.NumSemiFinals)
                    For b As Integer = 1 To wwNumHeats(a)
                        For c As Integer = 1 To wwNumCreatedTextBoxLines
                            tbox_Team(a, b, c).Text = ""
                            If FormType = "AP" Then Comp.AP(a, b, c) = tbox_Team(a, b, c).Text
                            If FormType = "AR" Then Comp.AR(a, b, c) = tbox_Team(a, b, c).Text
                        Next
                    Next
                Next
            ElseIf btnName = "btn_DeleteFin" Then
                For a As Integer = (Comp.NumSessions + Comp.NumSemiFinals + 1) To (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals)
                    For b As Integer = 1 To wwNumHeats(a)
                        For c As Integer = 1 To wwNumCreatedTextBoxLines
                            tbox_Team(a, b, c).Text = ""
                            If FormType = "AP" Then Comp.AP(a, b, c) = tbox_Team(a, b, c).Text
                            If FormType = "AR" Then Comp.AR(a, b, c) = tbox_Team(a, b, c).Text
                        Next
                    Next
                Next
            ElseIf tpAutoTest Then
                MsgBox("Error")
            End If

            Comp.FormIsSaved(FormNum) = True
            ' This runs after the clearing, so the heat and line counts and selections it saves
            ' describe the emptied grid.
            SaveFirstTimeDefaultValues()
            WriteCompFile(sp_CompFileName)
            Call DumpListSnapShot()

            lbl_Session(1).Focus()
        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            'No further action is required
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Shared by the three reset buttons; it has no warning, only the confirmation. It reloads heat
    ''' and line counts for one section from Comp.OssNumHeats and Comp.OssNumLines into the form's
    ''' working arrays, then recomputes that section's maximum line count. The overall maximum is
    ''' recomputed whichever button was pressed.
    ''' </summary>
    Private Sub btn_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ResetSes.Click, _
                                                                                                btn_ResetSF.Click, _
                                                                                                btn_ResetFin.Click
        'Declarations
        Dim btnName As String
        Dim SaveMsg As String
        Dim Msg1 As String
        Dim Msg2 As String
        Dim MsgBoxStyle As String
        Dim MsgBoxTitle As String
        Dim UserResponce As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Const Caption As String = "N/A"

        SaveMsg = "Updating Heats and Lines has been selected."

        btnName = CType(sender, System.Windows.Forms.Button).Name

        ' Starts as Nothing so the check below can catch a sender that is none of the three
        ' buttons. It is used only for that check in this method.
        Dim SesSFFin As String = Nothing
        If btnName = "btn_ResetSes" Then SesSFFin = "sessions"
        If btnName = "btn_ResetSF" Then SesSFFin = "semi-finals"
        If btnName = "btn_ResetFin" Then SesSFFin = "finals"
        If SesSFFin Is Nothing AndAlso tpAutoTest Then MsgBox("ERROR in Sub btn_Reset_Click")

        ' UserResponce is still None here, so when the form is not loading the ElseIf below always
        ' holds and the dialog decides.
        If sp_FormIsLoading(FormNum) Then
            UserResponce = Windows.Forms.DialogResult.OK
        ElseIf UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = Windows.Forms.DialogResult.OK
            Else
                Dim CheckBoxStatus(0) As Boolean        'A dummy value is required to be passed to ByRef
                Dim DisableSaveMsg As New frm_SaveConfirm2(Me.Name & FormType, Caption, SaveMsg, CheckBoxStatus)
                UserResponce = DisableSaveMsg.ShowDialog()
                DisableSaveMsg.Dispose()
                If CheckBoxStatus(0) Then spDisSaveMsg1 = True
            End If
        End If

        'This distribution is based on the information previously stored in the computer file.
        'Note: The reset button should endup reseting some things without showing warnings.

        If UserResponce = Windows.Forms.DialogResult.OK Then
            'Do Entire Save Process

            MaxNumLines = 0
            'Determine new number of lines for the entire tournament
            For s As Integer = 1 To Comp.TotNumSessions()
                For h As Integer = 1 To Comp.OssNumHeats(s)
                    If MaxNumLines < Comp.OssNumLines(s, h) Then MaxNumLines = Comp.OssNumLines(s, h)
                Next
            Next
            ' MaxNumLines now holds the largest OssNumLines over every heat of every session. For
            ' example, heats of 6, 8 and 7 lines give 8.
            If FormType = "AP" Then Comp.ApMaxNumLines = MaxNumLines
            If FormType = "AR" Then Comp.ArMaxNumLines = MaxNumLines

            ' Each branch follows the same three steps for its own range of session numbers. First
            ' OssNumHeats goes into wwNumHeats, then each heat's OssNumLines into
            ' wwNumUsedTextBoxLines, then the section's largest line count is found.
            If btnName = "btn_ResetSes" Then
                'Determine the new number of heats for each session
                For s As Integer = 1 To Comp.LastSession
                    wwNumHeats(s) = Comp.OssNumHeats(s)
                Next
                For s As Integer = 1 To Comp.LastSession
                    For h As Integer = 1 To wwNumHeats(s)
                        wwNumUsedTextBoxLines(s, h) = Comp.OssNumLines(s, h)
                    Next
                Next
                ' The maximum starts from 0, so a section with no heats leaves it at 0.
                MaxNumLinesSes = 0
                'Determine the new number of lines for Session Sessions only
                For s As Integer = 1 To Comp.LastSession()
                    For h As Integer = 1 To Comp.OssNumHeats(s)
                        If MaxNumLinesSes < Comp.OssNumLines(s, h) Then MaxNumLinesSes = Comp.OssNumLines(s, h)
                    Next
                Next
                If FormType = "AP" Then Comp.ApMaxNumLinesSes = MaxNumLinesSes
                If FormType = "AR" Then Comp.ArMaxNumLinesSes = MaxNumLinesSes
            ElseIf btnName = "btn_ResetSF" Then
                'Determine the new number of heats for each session
                For s As Integer = Comp.FirstSemiFinal To Comp.LastSemiFinal
                    wwNumHeats(s) = Comp.OssNumHeats(s)
                Next
                For s As Integer = Comp.FirstSemiFinal To Comp.LastSemiFinal
                    For h As Integer = 1 To wwNumHeats(s)
                        wwNumUsedTextBoxLines(s, h) = Comp.OssNumLines(s, h)
                    Next
                Next
                MaxNumLinesSF = 0
                'Determine the new number of lines for the semi's only
                For s As Integer = Comp.FirstSemiFinal To Comp.LastSemiFinal
                    For h As Integer = 1 To Comp.OssNumHeats(s)
                        If MaxNumLinesSF < Comp.OssNumLines(s, h) Then MaxNumLinesSF = Comp.OssNumLines(s, h)
                    Next
                Next
                If FormType = "AP" Then Comp.ApMaxNumLinesSF = MaxNumLinesSF
                If FormType = "AR" Then Comp.ArMaxNumLinesSF = MaxNumLinesSF
            ElseIf btnName = "btn_ResetFin" Then
                'Determine the new number of heats for each session
                For s As Integer = Comp.FirstFinal To Comp.LastFinal
                    wwNumHeats(s) = Comp.OssNumHeats(s)
                Next
                For s As Integer = Comp.FirstFinal To Comp.LastFinal
                    For h As Integer = 1 To wwNumHeats(s)
                        wwNumUsedTextBoxLines(s, h) = Comp.OssNumLines(s, h)
                    Next
                Next
                MaxNumLinesFin = 0
                'Determine the new number of lines for the Finals only
                For s As Integer = Comp.FirstFinal To Comp.LastFinal()
                    For h As Integer = 1 To Comp.OssNumHeats(s)
                        If MaxNumLinesFin < Comp.OssNumLines(s, h) Then MaxNumLinesFin = Comp.OssNumLines(s, h)
                    Next
                Next
                If FormType = "AP" Then Comp.ApMaxNumLinesFin = MaxNumLinesFin
                If FormType = "AR" Then Comp.ArMaxNumLinesFin = MaxNumLinesFin
            Else
                If tpAutoTest Then MsgBox("Error")
            End If
            ' These run before SaveFirstTimeDefaultValues, which then saves the new wwNumHeats and
            ' wwNumUsedTextBoxLines values together with the current combo and radio selections.
            Call PopulateDistributionComboBoxs()
            Call DisplayWorkerBoxes()     'This should only change a few things
            Comp.FormIsSaved(FormNum) = True
            SaveFirstTimeDefaultValues()
            WriteCompFile(sp_CompFileName)
            Call DumpListSnapShot()

            lbl_Session(1).Focus()
        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            'No further action is required
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub

    Public Sub CommonHandler_tbox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' While BulkAdd is set, leaving a box neither compares, prompts nor saves.
        If BulkAdd Then Exit Sub

        'Declarations
        Dim tempstr As String = CStr(CType(sender, System.Windows.Forms.TextBox).AccessibleName)
        Dim AccNameElements() As String
        AccNameElements = tempstr.Split(CChar("."))
        ' AccessibleName needs at least three dot-separated numeric parts; fewer parts or
        ' non-numeric text raise an exception in these conversions.
        Dim AccNameSes As Integer = CInt(AccNameElements(0))
        Dim AccNameHeat As Integer = CInt(AccNameElements(1))
        Dim AccNameLine As Integer = CInt(AccNameElements(2))
        Dim SaveMsg As String
        Dim Msg1 As String
        Dim Msg2 As String
        Dim MsgBoxStyle As String
        Dim MsgBoxTitle As String
        Dim Messages As String
        Dim UserResponce As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Const Caption As String = "N/A"

        SaveMsg = "A text field has been added or updated"
        'Check to see if anything was changed
        If FormType = "AP" Then
            If Comp.AP(AccNameSes, AccNameHeat, AccNameLine) = tbox_Team(AccNameSes, AccNameHeat, AccNameLine).Text Then
                Exit Sub
            End If
        End If
        If FormType = "AR" Then
            If Comp.AR(AccNameSes, AccNameHeat, AccNameLine) = tbox_Team(AccNameSes, AccNameHeat, AccNameLine).Text Then
                Exit Sub
            End If
        End If

        ' Unlike the other handlers there is no form-loading check here; only spDisSaveMsg1 skips
        ' the dialog.
        If spDisSaveMsg1 Then
            UserResponce = Windows.Forms.DialogResult.OK
        Else
            Dim CheckBoxStatus(0) As Boolean        'A dummy value is required to be passed to ByRef
            Dim DisableSaveMsg As New frm_SaveConfirm2(Me.Name & FormType, Caption, SaveMsg, CheckBoxStatus)
            UserResponce = DisableSaveMsg.ShowDialog()
            DisableSaveMsg.Dispose()
            If CheckBoxStatus(0) Then spDisSaveMsg1 = True
        End If

        If UserResponce = Windows.Forms.DialogResult.OK Then
            ' The layout is saved before the single edited value is copied into Comp, and both are
            ' then written in one file write.
            Call SaveFirstTimeDefaultValues()

            If FormType = "AP" Then
                Comp.AP(AccNameSes, AccNameHeat, AccNameLine) = tbox_Team(AccNameSes, AccNameHeat, AccNameLine).Text
            End If

            If FormType = "AR" Then
                Comp.AR(AccNameSes, AccNameHeat, AccNameLine) = tbox_Team(AccNameSes, AccNameHeat, AccNameLine).Text
            End If

            WriteCompFile(sp_CompFileName)
            Call DumpListSnapShot()
        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            'No further action is required

            'Change the value back
            If Me.FormType = "AP" Then
                ' Puts the stored text back, so on the next Leave the box and Comp agree again and
                ' no prompt follows.
                tbox_Team(AccNameSes, AccNameHeat, AccNameLine).Text = Comp.AP(AccNameSes, AccNameHeat, AccNameLine)
            End If

            If Me.FormType = "AR" Then
                tbox_Team(AccNameSes, AccNameHeat, AccNameLine).Text = Comp.AR(AccNameSes, AccNameHeat, AccNameLine)
            End If
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & SaveMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub

    ''' <summary>
    ''' Copies the form's current layout into the Comp fields for the active form type. It clears
    ''' the TPI-update warning flag and saves the heat and line counts per session, how lines are
    ''' chosen for each section, and the six distribution choices. It does no checking of its own;
    ''' it stores whatever the controls and working arrays hold.
    ''' </summary>
    Private Sub SaveFirstTimeDefaultValues()
        If FormType = "AP" Then
            Comp.ApWarnUserAboutTpiUpdates = False

            Comp.ApMaxNumHeats = MaxNumHeats
            Comp.ApMaxGenLines = wwNumCreatedTextBoxLines

            ' Covers every session number, including semi-finals and finals, so wwNumHeats and
            ' wwNumUsedTextBoxLines must be filled for all of them.
            For s As Integer = 1 To Comp.TotNumSessions()
                Comp.ApNumHeats(s) = wwNumHeats(s)
                For h As Integer = 1 To wwNumHeats(s)
                    Comp.ApNumLines(s, h) = wwNumUsedTextBoxLines(s, h)
                Next
            Next

            ' The mode is saved as "Normal" or "Double" when one of those radio buttons is
            ' checked. Otherwise the text of the matching line-count combo is saved for that
            ' section.
            If rbtn_NormalSes.Checked Then
                Comp.ApLinesSes = "Normal"
            ElseIf rbtn_DoubleSes.Checked = True Then
                Comp.ApLinesSes = "Double"
            Else
                Comp.ApLinesSes = cbox_NumLinesSes.Text
            End If
            If rbtn_NormalSF.Checked Then
                Comp.ApLinesSF = "Normal"
            ElseIf rbtn_DoubleSF.Checked = True Then
                Comp.ApLinesSF = "Double"
            Else
                Comp.ApLinesSF = cbox_NumLinesSF.Text
            End If
            If rbtn_NormalFin.Checked Then
                Comp.ApLinesFin = "Normal"
            ElseIf rbtn_DoubleFin.Checked = True Then
                Comp.ApLinesFin = "Double"
            Else
                Comp.ApLinesFin = cbox_NumLinesFin.Text
            End If

            ' SelectedIndex is saved as is, including -1 when a combo has no selection. These are
            ' the values the finals Cancel branch restores from.
            Comp.ApDistSesNormal = cbox_1stPopulateSes.SelectedIndex
            Comp.ApDistSesDouble = cbox_2ndPopulateSes.SelectedIndex
            Comp.ApDistSFNormal = cbox_1stPopulateSF.SelectedIndex
            Comp.ApDistSFDouble = cbox_2ndPopulateSF.SelectedIndex
            Comp.ApDistFinNormal = cbox_1stPopulateFin.SelectedIndex
            Comp.ApDistFinDouble = cbox_2ndPopulateFin.SelectedIndex
        End If

        ' Mirrors the AP block field for field, writing the Ar fields instead.
        If FormType = "AR" Then
            Comp.ArWarnUserAboutTpiUpdates = False

            Comp.ArMaxNumHeats = MaxNumHeats
            Comp.ArMaxGenLines = wwNumCreatedTextBoxLines

            For s As Integer = 1 To Comp.TotNumSessions()
                Comp.ArNumHeats(s) = wwNumHeats(s)
                For h As Integer = 1 To wwNumHeats(s)
                    Comp.ArNumLines(s, h) = wwNumUsedTextBoxLines(s, h)
                Next
            Next

            If rbtn_NormalSes.Checked Then
                Comp.ArLinesSes = "Normal"
            ElseIf rbtn_DoubleSes.Checked = True Then
                Comp.ArLinesSes = "Double"
            Else
                Comp.ArLinesSes = cbox_NumLinesSes.Text
            End If
            If rbtn_NormalSF.Checked Then
                Comp.ArLinesSF = "Normal"
            ElseIf rbtn_DoubleSF.Checked = True Then
                Comp.ArLinesSF = "Double"
            Else
                Comp.ArLinesSF = cbox_NumLinesSF.Text
            End If
            If rbtn_NormalFin.Checked Then
                Comp.ArLinesFin = "Normal"
            ElseIf rbtn_DoubleFin.Checked = True Then
                Comp.ArLinesFin = "Double"
            Else
                Comp.ArLinesFin = cbox_NumLinesFin.Text
            End If

            Comp.ArDistSesNormal = cbox_1stPopulateSes.SelectedIndex
            Comp.ArDistSesDouble = cbox_2ndPopulateSes.SelectedIndex
            Comp.ArDistSFNormal = cbox_1stPopulateSF.SelectedIndex
            Comp.ArDistSFDouble = cbox_2ndPopulateSF.SelectedIndex
            Comp.ArDistFinNormal = cbox_1stPopulateFin.SelectedIndex
            Comp.ArDistFinDouble = cbox_2ndPopulateFin.SelectedIndex
        End If

        ' Set whatever FormType is, so a form type other than AP or AR is marked saved without any
        ' layout being copied.
        Comp.FormIsSaved(FormNum) = True
    End Sub
End Class
