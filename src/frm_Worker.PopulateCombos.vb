' Handles selection changes in the "number of lines" and "1st/2nd populate" combo boxes for the
' sessions, semi-finals and finals on the worker form. Each handler decides on a response in up to
' three steps. An overwrite warning appears only when existing entries would be replaced. A save
' confirmation through frm_SaveConfirm2 follows unless spDisSaveMsg1 is already set, and during
' form loading the number-of-lines handler assumes OK. On OK the change is applied, Comp is marked
' saved, the comp file is written and DumpListSnapShot refreshes the view. On Cancel the controls
' are set back from the stored Comp values, with DisableReset raised so that those changes
' re-enter the handlers and return at once instead of prompting again.
Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all three number-of-lines combos; the sender's Name selects which round's
    ''' radio buttons and populate combos are affected, both here and in the OK and Cancel branches
    ''' below.
    ''' </summary>
    Private Sub cbox_NumLines_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_NumLinesSes.SelectedIndexChanged, cbox_NumLinesSF.SelectedIndexChanged, cbox_NumLinesFin.SelectedIndexChanged
        Select Case CType(sender, ComboBox).Name
            ' Clearing a combo to index -1 (done in the Cancel branch below) also raises this
            ' event, so a negative index returns before any prompt and is never treated as a new
            ' choice.
            Case "cbox_NumLinesSes" : If cbox_NumLinesSes.SelectedIndex < 0 Then Exit Sub
            Case "cbox_NumLinesSF" : If cbox_NumLinesSF.SelectedIndex < 0 Then Exit Sub
            Case "cbox_NumLinesFin" : If cbox_NumLinesFin.SelectedIndex < 0 Then Exit Sub
            ' An unknown sender only shows a message when tpAutoTest is set; execution still
            ' continues past this Select.
            Case Else : If tpAutoTest Then MsgBox("ERROR in cbox_NumLines_SelectedIndexChanged")
        End Select
        Dim UserResponce As System.Windows.Forms.DialogResult : UserResponce = System.Windows.Forms.DialogResult.None
        ' RadioBtnChanged keeps the sender's name so the later Select statements can branch on it
        ' after the dialogs have run.
        Dim RadioBtnChanged, TestMsg As String : TestMsg = "User specified number of lines has been selected" : RadioBtnChanged = CType(sender, ComboBox).Name
        ' One-element array handed to frm_SaveConfirm2 and read back after the dialog closes; a
        ' True in element 0 switches off the confirmation for later changes.
        Dim IsFirstTimeSave() As Boolean

        ' Set only while the Cancel branch restores controls; without this exit, each restored
        ' value would start another confirmation cycle.
        If DisableReset Then Exit Sub
        ' While the form is loading, the stored setting is being shown rather than changed by the
        ' user, so it is accepted as OK without any dialog.
        If sp_FormIsLoading(FormNum) Then
            UserResponce = MsgBoxResult.Ok
        ElseIf UserResponce <> MsgBoxResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = MsgBoxResult.Ok
            Else
                ReDim IsFirstTimeSave(0)
                ' The first argument joins the form name with FormType, for example the form name
                ' followed by "AP", so the dialog is told which form variant raised the change.
                Dim SaveConfirm2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", TestMsg, IsFirstTimeSave)
                UserResponce = SaveConfirm2.ShowDialog() : SaveConfirm2.Dispose()
                If IsFirstTimeSave(0) Then spDisSaveMsg1 = True
            End If
        End If

        ' A numeric line count replaces the Normal/Double layout, so both radios are unchecked and
        ' both populate combos for that round are disabled.
        If UserResponce = DialogResult.Ok Then
            Select Case RadioBtnChanged
                Case "cbox_NumLinesSes" : rbtn_NormalSes.Checked = False : rbtn_DoubleSes.Checked = False : cbox_1stPopulateSes.Enabled = False : cbox_2ndPopulateSes.Enabled = False
                Case "cbox_NumLinesSF" : rbtn_NormalSF.Checked = False : rbtn_DoubleSF.Checked = False : cbox_1stPopulateSF.Enabled = False : cbox_2ndPopulateSF.Enabled = False
                Case "cbox_NumLinesFin" : rbtn_NormalFin.Checked = False : rbtn_DoubleFin.Checked = False : cbox_1stPopulateFin.Enabled = False : cbox_2ndPopulateFin.Enabled = False
                Case Else : If tpAutoTest Then MsgBox("ERROR in cbox_NumLines_SelectedIndexChanged")
            End Select
            DisplayWorkerBoxes()
            ' In a single-line If, every colon-separated statement belongs to the Then part, so
            ' marking saved, saving defaults and writing the comp file all happen only when not
            ' loading.
            If Not sp_FormIsLoading(FormNum) Then Comp.FormIsSaved(FormNum) = True : SaveFirstTimeDefaultValues() : WriteCompFile(sp_CompFileName)
            ' The snapshot refresh and focus move run on every accepted change, including during
            ' loading.
            DumpListSnapShot() : lbl_Session(1).Focus()
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Restores the round's previous setting from Comp. Example: if Comp.ApLinesSes is
            ' "Normal" on an AP form, Normal is checked, Double is unchecked and the combo is
            ' cleared to -1. If it is "12", both radios are unchecked and the combo text becomes
            ' "12".
            DisableReset = True
            Select Case RadioBtnChanged
                Case "cbox_NumLinesSes"
                    ' On an AR form these three AP lines first uncheck both radios and clear the
                    ' combo; the AR block that follows then sets the stored AR values, so the
                    ' order of the two blocks matters.
                    If FormType = "AP" AndAlso Comp.ApLinesSes = "Normal" Then rbtn_NormalSes.Checked = True Else rbtn_NormalSes.Checked = False
                    If FormType = "AP" AndAlso Comp.ApLinesSes = "Double" Then rbtn_DoubleSes.Checked = True Else rbtn_DoubleSes.Checked = False
                    If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSes) Then cbox_NumLinesSes.Text = Comp.ApLinesSes Else cbox_NumLinesSes.SelectedIndex = -1

                    If FormType = "AR" Then
                        If Comp.ArLinesSes = "Normal" Then rbtn_NormalSes.Checked = True Else rbtn_NormalSes.Checked = False
                        If Comp.ArLinesSes = "Double" Then rbtn_DoubleSes.Checked = True Else rbtn_DoubleSes.Checked = False
                        If IsNumeric(Comp.ArLinesSes) Then cbox_NumLinesSes.Text = Comp.ArLinesSes Else cbox_NumLinesSes.SelectedIndex = -1
                    End If

                Case "cbox_NumLinesSF"
                    If FormType = "AP" AndAlso Comp.ApLinesSF = "Normal" Then rbtn_NormalSF.Checked = True Else rbtn_NormalSF.Checked = False
                    If FormType = "AP" AndAlso Comp.ApLinesSF = "Double" Then rbtn_DoubleSF.Checked = True Else rbtn_DoubleSF.Checked = False
                    If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesSF) Then cbox_NumLinesSF.Text = Comp.ApLinesSF Else cbox_NumLinesSF.SelectedIndex = -1

                    If FormType = "AR" Then
                        If Comp.ArLinesSF = "Normal" Then rbtn_NormalSF.Checked = True Else rbtn_NormalSF.Checked = False
                        If Comp.ArLinesSF = "Double" Then rbtn_DoubleSF.Checked = True Else rbtn_DoubleSF.Checked = False
                        If IsNumeric(Comp.ArLinesSF) Then cbox_NumLinesSF.Text = Comp.ArLinesSF Else cbox_NumLinesSF.SelectedIndex = -1
                    End If

                Case "cbox_NumLinesFin"
                    If FormType = "AP" AndAlso Comp.ApLinesFin = "Normal" Then rbtn_NormalFin.Checked = True Else rbtn_NormalFin.Checked = False
                    If FormType = "AP" AndAlso Comp.ApLinesFin = "Double" Then rbtn_DoubleFin.Checked = True Else rbtn_DoubleFin.Checked = False
                    If FormType = "AP" AndAlso IsNumeric(Comp.ApLinesFin) Then cbox_NumLinesFin.Text = Comp.ApLinesFin Else cbox_NumLinesFin.SelectedIndex = -1

                    If FormType = "AR" Then
                        If Comp.ArLinesFin = "Normal" Then rbtn_NormalFin.Checked = True Else rbtn_NormalFin.Checked = False
                        If Comp.ArLinesFin = "Double" Then rbtn_DoubleFin.Checked = True Else rbtn_DoubleFin.Checked = False
                        If IsNumeric(Comp.ArLinesFin) Then cbox_NumLinesFin.Text = Comp.ArLinesFin Else cbox_NumLinesFin.SelectedIndex = -1
                    End If

                Case Else : If tpAutoTest Then MsgBox("ERROR in cbox_NumLines_SelectedIndexChanged")
            End Select

            ' Lowered only after all restore assignments, so every event they raise hits the early
            ' exit above.
            DisableReset = False
        Else
            ' Any result other than OK or Cancel leaves the controls and Comp untouched and only
            ' reports the value.
            MsgBox("Internal Error! Invalid UserResponce in <" & TestMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub

    ''' <summary>
    ''' Populates the first block of session lines, 1 to MaxNumLinesSes, for every session and heat.
    ''' </summary>
    Private Sub cbox_1stPopulateSes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_1stPopulateSes.SelectedIndexChanged
        If sp_FormIsLoading(FormNum) Then Exit Sub
        Dim DisplayMsg As String : DisplayMsg = "1stPopulateSes has been updated"
        Dim UserResponce As System.Windows.Forms.DialogResult : UserResponce = System.Windows.Forms.DialogResult.None
        ' Raised while the Cancel branch below resets this combo, so that reset does not prompt
        ' again.
        If DisableReset Then Exit Sub
        ' The warning appears only when InfoWillBeOverwritten reports existing entries in the line
        ' range. If the user cancels it, UserResponce becomes Cancel and the save confirmation
        ' below is skipped.
        If InfoWillBeOverwritten("Ses", 1, MaxNumLinesSes) Then
            Dim MsgBoxTitleString As String = "Overwrite Existing Info"
            Dim Text1 As String = "Information for the Sessions in lines 1 to " & MaxNumLinesSes & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
            Dim Text2 As String = "Please confirm by pressing the OK button or Cancel to abort."
            Dim MsgBoxString As String = Text1 & Text2
            UserResponce = MessageBox.Show(MsgBoxString, MsgBoxTitleString, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        ' MessageBox returns a DialogResult that is compared with MsgBoxResult values; both enums
        ' give Ok the value 1 and Cancel the value 2, so the comparisons match.
        If UserResponce <> MsgBoxResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = MsgBoxResult.Ok
            Else
                Dim IsFirstTimeSave(0) As Boolean
                Dim SaveConfirm2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", DisplayMsg, IsFirstTimeSave)
                UserResponce = SaveConfirm2.ShowDialog() : SaveConfirm2.Dispose()
                If IsFirstTimeSave(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.Ok Then
            ' Boxes are displayed and first-time defaults saved before the targeted lines are
            ' cleared and refilled.
            DisplayWorkerBoxes() : SaveFirstTimeDefaultValues()
            ' Sessions are numbered 1 to Comp.LastSession, and wwNumHeats(w) gives each session's
            ' heat count, so every heat's lines in this block are blanked.
            For w As Integer = 1 To Comp.LastSession()
                For k As Integer = 1 To wwNumHeats(w)
                    For LineNum As Integer = 1 To MaxNumLinesSes
                        tbox_Team(w, k, LineNum).Text = "" 'Clear all the box values first
                    Next LineNum
                Next k
            Next w
            ' FillInNamesSes receives the zero-based index of the chosen entry, with "Normal"
            ' selecting the first block of lines.
            FillInNamesSes("Normal", cbox_1stPopulateSes.SelectedIndex) 'Note: Index = value - 1 when using SelectedIndex
            Comp.FormIsSaved(FormNum) = True : WriteCompFile(sp_CompFileName) : DumpListSnapShot() : lbl_Session(1).Focus() 'Need to Present snapshot for every change
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Puts back the stored distribution; ComboBox.SelectedIndex throws if the stored value
            ' is outside -1 to Items.Count - 1. For a FormType other than AP or AR, the combo
            ' keeps the new choice.
            DisableReset = True
            If FormType = "AP" Then cbox_1stPopulateSes.SelectedIndex = Comp.ApDistSesNormal 'Note: Index = value - 1 when using SelectedIndex
            If FormType = "AR" Then cbox_1stPopulateSes.SelectedIndex = Comp.ArDistSesNormal 'Note: Index = value - 1 when using SelectedIndex
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & DisplayMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub
    ''' <summary>
    ''' Populates the second block of session lines, MaxNumLinesSes + 1 to 2 * MaxNumLinesSes.
    ''' </summary>
    Private Sub cbox_2ndPopulateSes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_2ndPopulateSes.SelectedIndexChanged
        If sp_FormIsLoading(FormNum) Then Exit Sub
        If sp_FormIsLoading(FormNum) Then Exit Sub
        Dim DisplayMsg As String : DisplayMsg = "2ndPopulateSes has been updated"
        Dim UserResponce As System.Windows.Forms.DialogResult : UserResponce = System.Windows.Forms.DialogResult.None
        If DisableReset Then Exit Sub
        If InfoWillBeOverwritten("Ses", (MaxNumLinesSes + 1), (2 * MaxNumLinesSes)) Then
            Dim MsgBoxTitleString As String = "Overwrite Existing Info"
            Dim Text1 As String = "Information for the Sessions in lines " & (MaxNumLinesSes + 1) & " to " & (2 * MaxNumLinesSes) & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
            Dim Text2 As String = "Please confirm by pressing the OK button or Cancel to abort."
            Dim MsgBoxString As String = Text1 & Text2
            UserResponce = MessageBox.Show(MsgBoxString, MsgBoxTitleString, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
        If UserResponce <> MsgBoxResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = MsgBoxResult.Ok
            Else
                Dim IsFirstTimeSave(0) As Boolean
                Dim SaveConfirm2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", DisplayMsg, IsFirstTimeSave)
                UserResponce = SaveConfirm2.ShowDialog() : SaveConfirm2.Dispose()
                If IsFirstTimeSave(0) Then spDisSaveMsg1 = True
            End If
        End If
        If UserResponce = DialogResult.Ok Then
            ' Same order as the first block: display and save defaults, then clear only the upper
            ' block, then fill it.
            DisplayWorkerBoxes() : SaveFirstTimeDefaultValues()
            For w As Integer = 1 To Comp.LastSession
                For k As Integer = 1 To wwNumHeats(w)
                    For LineNum As Integer = (MaxNumLinesSes + 1) To (2 * MaxNumLinesSes)
                        tbox_Team(w, k, LineNum).Text = "" 'Clear all the box values first
                    Next LineNum
                Next k
            Next w
            ' "Double" tells FillInNamesSes to fill the second block of lines.
            FillInNamesSes("Double", cbox_2ndPopulateSes.SelectedIndex) 'Note: Index = value - 1 when using SelectedIndex
            Comp.FormIsSaved(FormNum) = True : WriteCompFile(sp_CompFileName) : DumpListSnapShot() : lbl_Session(1).Focus() 'Need to Present snapshot for every change
        ElseIf UserResponce = DialogResult.Cancel Then
            ' DisableReset keeps the restored ApDistSesDouble or ArDistSesDouble index from
            ' re-entering this handler's dialogs.
            DisableReset = True
            If FormType = "AP" Then cbox_2ndPopulateSes.SelectedIndex = Comp.ApDistSesDouble 'Note: Index = value - 1 when using SelectedIndex
            If FormType = "AR" Then cbox_2ndPopulateSes.SelectedIndex = Comp.ArDistSesDouble 'Note: Index = value - 1 when using SelectedIndex
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & DisplayMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub
    Private Sub cbox_1stPopulateSF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_1stPopulateSF.SelectedIndexChanged
        If sp_FormIsLoading(FormNum) Then Exit Sub
        Dim DisplayMsg As String : DisplayMsg = "1stPopulateSF has been updated"
        Dim UserResponce As System.Windows.Forms.DialogResult : UserResponce = System.Windows.Forms.DialogResult.None
        If DisableReset Then Exit Sub
        If InfoWillBeOverwritten("SF", 1, MaxNumLinesSF) Then
            Dim MsgBoxTitleString As String = "Overwrite Existing Info"
            Dim Text1 As String = "Information for the Semi-Finals in lines 1 to " & MaxNumLinesSF & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
            Dim Text2 As String = "Please confirm by pressing the OK button or Cancel to abort."
            Dim MsgBoxString As String = Text1 & Text2
            UserResponce = MessageBox.Show(MsgBoxString, MsgBoxTitleString, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        If UserResponce <> MsgBoxResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = MsgBoxResult.Ok
            Else
                Dim IsFirstTimeSave(0) As Boolean
                Dim SaveConfirm2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", DisplayMsg, IsFirstTimeSave)
                UserResponce = SaveConfirm2.ShowDialog() : SaveConfirm2.Dispose()
                If IsFirstTimeSave(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.Ok Then
            DisplayWorkerBoxes() : SaveFirstTimeDefaultValues()
            ' Semi-finals use indices Comp.FirstSemiFinal to Comp.LastSemiFinal in the same
            ' wwNumHeats and tbox_Team arrays as the sessions, so only those rounds are cleared.
            For w As Integer = Comp.FirstSemiFinal To Comp.LastSemiFinal
                For k As Integer = 1 To wwNumHeats(w)
                    For LineNum As Integer = 1 To MaxNumLinesSF
                        tbox_Team(w, k, LineNum).Text = "" 'Clear all the box values first
                    Next LineNum
                Next k
            Next w
            ' FillInNamesSF fills the first block of semi-final lines from the chosen zero-based
            ' index.
            FillInNamesSF("Normal", cbox_1stPopulateSF.SelectedIndex) 'Note: Index = value - 1 when using SelectedIndex
            Comp.FormIsSaved(FormNum) = True : WriteCompFile(sp_CompFileName) : DumpListSnapShot() : lbl_Session(1).Focus() 'Need to Present snapshot for every change
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Restores ApDistSFNormal or ArDistSFNormal directly as the SelectedIndex, under
            ' DisableReset.
            DisableReset = True
            If FormType = "AP" Then cbox_1stPopulateSF.SelectedIndex = Comp.ApDistSFNormal 'Note: Index = value - 1 when using SelectedIndex
            If FormType = "AR" Then cbox_1stPopulateSF.SelectedIndex = Comp.ArDistSFNormal
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & DisplayMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub
    Private Sub cbox_2ndPopulateSF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_2ndPopulateSF.SelectedIndexChanged
        If sp_FormIsLoading(FormNum) Then Exit Sub
        Dim DisplayMsg As String : DisplayMsg = "2ndPopulateSF has been updated"
        Dim UserResponce As System.Windows.Forms.DialogResult : UserResponce = System.Windows.Forms.DialogResult.None
        If DisableReset Then Exit Sub
        If InfoWillBeOverwritten("SF", (MaxNumLinesSF + 1), (2 * MaxNumLinesSF)) Then
            Dim MsgBoxTitleString As String = "Overwrite Existing Info"
            Dim Text1 As String = "Information for the Semi-Finals in lines " & (MaxNumLinesSF + 1) & " to " & (2 * MaxNumLinesSF) & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
            Dim Text2 As String = "Please confirm by pressing the OK button or Cancel to abort."
            Dim MsgBoxString As String = Text1 & Text2
            UserResponce = MessageBox.Show(MsgBoxString, MsgBoxTitleString, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        If UserResponce <> MsgBoxResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = MsgBoxResult.Ok
            Else
                Dim IsFirstTimeSave(0) As Boolean
                Dim SaveConfirm2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", DisplayMsg, IsFirstTimeSave)
                UserResponce = SaveConfirm2.ShowDialog() : SaveConfirm2.Dispose()
                If IsFirstTimeSave(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.Ok Then
            DisplayWorkerBoxes() : SaveFirstTimeDefaultValues()
            For w As Integer = Comp.FirstSemiFinal To Comp.LastSemiFinal
                For k As Integer = 1 To wwNumHeats(w)
                    ' Only the upper block is blanked, so names placed by the first semi-final
                    ' populate survive.
                    For LineNum As Integer = (MaxNumLinesSF + 1) To (2 * MaxNumLinesSF)
                        tbox_Team(w, k, LineNum).Text = "" 'Clear all the box values first
                    Next LineNum
                Next k
            Next w
            ' "Double" selects the second block for FillInNamesSF.
            FillInNamesSF("Double", cbox_2ndPopulateSF.SelectedIndex) 'Note: Index = value - 1 when using SelectedIndex
            Comp.FormIsSaved(FormNum) = True : WriteCompFile(sp_CompFileName) : DumpListSnapShot() : lbl_Session(1).Focus() 'Need to Present snapshot for every change
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel restores ApDistSFDouble or ArDistSFDouble as the index, with re-entry blocked
            ' by DisableReset.
            DisableReset = True
            If FormType = "AP" Then cbox_2ndPopulateSF.SelectedIndex = Comp.ApDistSFDouble
            If FormType = "AR" Then cbox_2ndPopulateSF.SelectedIndex = Comp.ArDistSFDouble 'Note: Index = value - 1 when using SelectedIndex
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & DisplayMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub
    Private Sub cbox_1stPopulateFin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_1stPopulateFin.SelectedIndexChanged
        If sp_FormIsLoading(FormNum) Then Exit Sub
        Dim DisplayMsg As String : DisplayMsg = "1stPopulateFin has been updated"
        Dim UserResponce As System.Windows.Forms.DialogResult : UserResponce = System.Windows.Forms.DialogResult.None
        If DisableReset Then Exit Sub
        ' The range passed to InfoWillBeOverwritten matches the lines cleared below, so the
        ' warning describes exactly what will be erased.
        If InfoWillBeOverwritten("Fin", 1, MaxNumLinesFin) Then
            Dim MsgBoxTitleString As String = "Overwrite Existing Info"
            Dim Text1 As String = "Information for the Finals in lines 1 to " & MaxNumLinesFin & " will be deleted and overwritten with new information." & vbCrLf & vbCrLf
            Dim Text2 As String = "Please confirm by pressing the OK button or Cancel to abort."
            Dim MsgBoxString As String = Text1 & Text2
            UserResponce = MessageBox.Show(MsgBoxString, MsgBoxTitleString, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        If UserResponce <> MsgBoxResult.Cancel Then
            If spDisSaveMsg1 Then
                UserResponce = MsgBoxResult.Ok
            Else
                Dim IsFirstTimeSave(0) As Boolean
                Dim SaveConfirm2 As New frm_SaveConfirm2(Me.Name & FormType, "N/A", DisplayMsg, IsFirstTimeSave)
                UserResponce = SaveConfirm2.ShowDialog() : SaveConfirm2.Dispose()
                If IsFirstTimeSave(0) Then spDisSaveMsg1 = True
            End If
        End If

        If UserResponce = DialogResult.Ok Then
            DisplayWorkerBoxes() : SaveFirstTimeDefaultValues()
            ' Finals occupy indices Comp.FirstFinal to Comp.LastFinal in the shared round arrays.
            For w As Integer = Comp.FirstFinal To Comp.LastFinal
                For k As Integer = 1 To wwNumHeats(w)
                    For LineNum As Integer = 1 To MaxNumLinesFin
                        tbox_Team(w, k, LineNum).Text = "" 'Clear all the box values first
                    Next LineNum
                Next k
            Next w
            ' FillInNamesFin receives "Normal" and the zero-based index of the chosen entry.
            FillInNamesFin("Normal", cbox_1stPopulateFin.SelectedIndex) 'Note: Index = value - 1 when using SelectedIndex
            ' As in the other populate handlers, the snapshot is refreshed after the comp file is
            ' written, so it shows the saved state.
            Comp.FormIsSaved(FormNum) = True : WriteCompFile(sp_CompFileName) : DumpListSnapShot() : lbl_Session(1).Focus() 'Need to Present snapshot for every change
        ElseIf UserResponce = DialogResult.Cancel Then
            DisableReset = True
            ' Cancel restores ApDistFinNormal or ArDistFinNormal, and DisableReset keeps that
            ' assignment from prompting again.
            If FormType = "AP" Then cbox_1stPopulateFin.SelectedIndex = Comp.ApDistFinNormal 'Note: Index = value - 1 when using SelectedIndex
            If FormType = "AR" Then cbox_1stPopulateFin.SelectedIndex = Comp.ArDistFinNormal 'Note: Index = value - 1 when using SelectedIndex
            DisableReset = False
        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & DisplayMsg & ">" & vbCrLf & vbCrLf & "UserResponce = " & UserResponce)
        End If
    End Sub
End Class
