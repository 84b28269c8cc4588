' Sets up the worker form when it is first shown and keeps its state in step with the shared Comp
' object. The Shown handler picks one of two sources. On the first opening it copies heat and line
' counts from the Oss arrays into the Ap or Ar store chosen by FormType. On later openings it
' reads those stores back, along with the saved line modes, distribution choices and team texts.
' The Activated handler records which form is active each time it comes to the front.
Imports BralaRa.M3
Imports BralaRa.M11
Imports BralaRa.M12
Imports BralaRa.M3b

Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

#Region " Variables "

#Region " Variables "

#End Region

#End Region

#Region " Open Form "

    ''' <summary>
    ''' Each block below branches on FirstTime. True seeds the Ap/Ar fields of Comp from the Oss
    ''' data, and False restores the form from those fields. Every later block relies on wwNumHeats,
    ''' MaxNumHeats and wwNumUsedTextBoxLines, which are sized and filled first.
    ''' </summary>
    Private Sub frm_Worker_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim wwPartType As String = Nothing
        Dim i, j, k As Integer
        Dim DisplayReviewMsg As Boolean = False

        ' Sessions are indexed from 1, so element 0 stays unused and the array needs
        ' TotNumSessions + 1 slots.
        ReDim wwNumHeats(Comp.TotNumSessions())

        If FirstTime Then
            For g = 1 To Comp.TotNumSessions()
                wwNumHeats(g) = Comp.OssNumHeats(g)
                ' Saving the copied count under the current FormType lets a later opening
                ' (FirstTime False) rebuild the same layout without reading the Oss data again.
                If FormType = "AP" Then Comp.ApNumHeats(g) = wwNumHeats(g)
                If FormType = "AR" Then Comp.ArNumHeats(g) = wwNumHeats(g)
            Next
        ElseIf FirstTime = False Then
            For g = 1 To Comp.TotNumSessions()
                If FormType = "AP" Then wwNumHeats(g) = Comp.ApNumHeats(g)
                If FormType = "AR" Then wwNumHeats(g) = Comp.ArNumHeats(g)
            Next
        End If

        ' MaxNumHeats is the largest heat count of any session. It sizes the second dimension of
        ' the per-heat arrays so every session's heats fit.
        MaxNumHeats = 0
        For g = 1 To Comp.TotNumSessions()
            If MaxNumHeats < wwNumHeats(g) Then MaxNumHeats = wwNumHeats(g)
        Next

        ' ReDim without Preserve clears any earlier counts. In the first-time branch the inner
        ' loop runs to OssNumHeats(g), which equals wwNumHeats(g) as set above.
        ReDim wwNumUsedTextBoxLines(Comp.TotNumSessions(), MaxNumHeats)
        For g = 1 To Comp.TotNumSessions()
            If FirstTime Then
                For h = 1 To Comp.OssNumHeats(g)
                    wwNumUsedTextBoxLines(g, h) = Comp.OssNumLines(g, h)
                    If FormType = "AP" Then Comp.ApNumLines(g, h) = wwNumUsedTextBoxLines(g, h)
                    If FormType = "AR" Then Comp.ArNumLines(g, h) = wwNumUsedTextBoxLines(g, h)
                Next
            ElseIf FirstTime = False Then
                For h = 1 To wwNumHeats(g)
                    If FormType = "AP" Then wwNumUsedTextBoxLines(g, h) = Comp.ApNumLines(g, h)
                    If FormType = "AR" Then wwNumUsedTextBoxLines(g, h) = Comp.ArNumLines(g, h)
                Next
            End If
        Next

        ' MaxNumLines is the longest heat over every session index, semifinals and finals
        ' included. It is stored per FormType so a reopening gets the same value without
        ' rescanning.
        If FirstTime Then
            MaxNumLines = 0
            For g = 1 To Comp.TotNumSessions()
                For h = 1 To Comp.OssNumHeats(g)
                    If MaxNumLines < Comp.OssNumLines(g, h) Then MaxNumLines = Comp.OssNumLines(g, h)
                Next
            Next

            If FormType = "AP" Then Comp.ApMaxNumLines = MaxNumLines
            If FormType = "AR" Then Comp.ArMaxNumLines = MaxNumLines
        ElseIf FirstTime = False Then
            If FormType = "AP" Then MaxNumLines = Comp.ApMaxNumLines
            If FormType = "AR" Then MaxNumLines = Comp.ArMaxNumLines
        End If


        ' Session indexes are laid out in order: regular sessions, then semifinals, then finals.
        ' With NumSessions 3, NumSemiFinals 2 and NumFinals 1, sessions are 1 to 3, semifinals 4
        ' to 5 and the final 6. This loop stops at NumSessions, so it covers regular sessions
        ' only.
        If FirstTime Then
            MaxNumLinesSes = 0
            For g = 1 To Comp.NumSessions
                For h = 1 To Comp.OssNumHeats(g)
                    If MaxNumLinesSes < Comp.OssNumLines(g, h) Then MaxNumLinesSes = Comp.OssNumLines(g, h)
                Next
            Next

            If FormType = "AP" Then Comp.ApMaxNumLinesSes = MaxNumLinesSes
            If FormType = "AR" Then Comp.ArMaxNumLinesSes = MaxNumLinesSes

            ' The semifinal and final maxima are computed and stored only when those rounds exist.
            ' Otherwise MaxNumLinesSF and MaxNumLinesFin keep whatever value they already held.
            If Comp.hasSemiFinal Then
                MaxNumLinesSF = 0
                For g = Comp.NumSessions + 1 To Comp.NumSessions + Comp.NumSemiFinals
                    For h = 1 To Comp.OssNumHeats(g)
                        If MaxNumLinesSF < Comp.OssNumLines(g, h) Then MaxNumLinesSF = Comp.OssNumLines(g, h)
                    Next
                Next

                If FormType = "AP" Then Comp.ApMaxNumLinesSF = MaxNumLinesSF
                If FormType = "AR" Then Comp.ArMaxNumLinesSF = MaxNumLinesSF
            End If

            If Comp.hasFinal Then
                MaxNumLinesFin = 0
                For g = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
                    For h = 1 To Comp.OssNumHeats(g)
                        If MaxNumLinesFin < Comp.OssNumLines(g, h) Then MaxNumLinesFin = Comp.OssNumLines(g, h)
                    Next
                Next

                If FormType = "AP" Then Comp.ApMaxNumLinesFin = MaxNumLinesFin
                If FormType = "AR" Then Comp.ArMaxNumLinesFin = MaxNumLinesFin
            End If

        ElseIf FirstTime = False Then

            If FormType = "AP" Then MaxNumLinesSes = Comp.ApMaxNumLinesSes
            If FormType = "AR" Then MaxNumLinesSes = Comp.ArMaxNumLinesSes

            If Comp.hasSemiFinal Then
                If FormType = "AP" Then MaxNumLinesSF = Comp.ApMaxNumLinesSF
                If FormType = "AR" Then MaxNumLinesSF = Comp.ArMaxNumLinesSF
            End If

            If Comp.hasFinal Then
                If FormType = "AP" Then MaxNumLinesFin = Comp.ApMaxNumLinesFin
                If FormType = "AR" Then MaxNumLinesFin = Comp.ArMaxNumLinesFin
            End If

        End If

        ' Heats of the first session get letters in order. With wwNumHeats(spFirstSession) = 4,
        ' FinalLetter(1..4) is A, B, C, D. Index 0 is left empty.
        ReDim FinalLetter(wwNumHeats(spFirstSession))
        k = Asc("A")
        For l = 1 To wwNumHeats(spFirstSession)
            FinalLetter(l) = Chr(k)
            k = k + 1
        Next

        ' This is the same lettering reversed. For 4 heats, FinalLetterR(4) is A and
        ' FinalLetterR(1) is D.
        ReDim FinalLetterR(wwNumHeats(spFirstSession))
        k = Asc("A")
        For l = wwNumHeats(spFirstSession) To 1 Step -1
            FinalLetterR(l) = Chr(k)
            k = k + 1
        Next

        ' The panel, drop-down values and labels are built before any saved selection or line mode
        ' is restored below, because the restoring code sets SelectedIndex and Checked on these
        ' controls.
        ConfigureCtrlPanel()
        CreateDistributionDropDownValues()
        PopulateDistributionComboBoxs()
        CreateLables()

        Select Case FormType
            Case "AP"
                ' Both form types size the array the same way. ReDim drops any references it held
                ' before.
                ReDim tbox_Team(Comp.TotNumSessions(), MaxNumHeats, 1)
            Case "AR"
                ReDim tbox_Team(Comp.TotNumSessions(), MaxNumHeats, 1)
        End Select

        ' On a first opening the form starts in Normal mode with no distribution chosen. The
        ' stored choices are set to -1 to match, so a later reopening also restores no selection.
        If FirstTime Then
            rbtn_NormalSes.Checked = True
            rbtn_NormalSF.Checked = True
            rbtn_NormalFin.Checked = True

            ' A SelectedIndex of -1 leaves the combo box with no selected item.
            cbox_1stPopulateSes.SelectedIndex = -1

            cbox_1stPopulateSF.SelectedIndex = -1

            cbox_1stPopulateFin.SelectedIndex = -1

            cbox_2ndPopulateSes.SelectedIndex = -1

            cbox_2ndPopulateSF.SelectedIndex = -1

            cbox_2ndPopulateFin.SelectedIndex = -1

            Select Case FormType
                Case "AP"
                    Comp.ApDistSesNormal = -1
                    Comp.ApDistSesDouble = -1
                    Comp.ApDistSFNormal = -1
                    Comp.ApDistSFDouble = -1
                    Comp.ApDistFinNormal = -1
                    Comp.ApDistFinDouble = -1
                Case "AR"
                    Comp.ArDistSesNormal = -1
                    Comp.ArDistSesDouble = -1
                    Comp.ArDistSFNormal = -1
                    Comp.ArDistSFDouble = -1
                    Comp.ArDistFinNormal = -1
                    Comp.ArDistFinDouble = -1
            End Select
        End If

        ' Each saved line mode is either the word Normal, the word Double, or another value that
        ' is put into the matching line-count combo box as text.
        If FirstTime = False Then
            Select Case FormType
                Case "AP"
                    Select Case Comp.ApLinesSes
                        Case "Normal"
                            rbtn_NormalSes.Checked = True
                        Case "Double"
                            rbtn_DoubleSes.Checked = True
                        Case Else
                            cbox_NumLinesSes.Text = Comp.ApLinesSes
                    End Select
                    Select Case Comp.ApLinesSF
                        Case "Normal"
                            rbtn_NormalSF.Checked = True
                        Case "Double"
                            rbtn_DoubleSF.Checked = True
                        Case Else
                            cbox_NumLinesSF.Text = Comp.ApLinesSF
                    End Select
                    Select Case Comp.ApLinesFin
                        Case "Normal"
                            rbtn_NormalFin.Checked = True
                        Case "Double"
                            rbtn_DoubleFin.Checked = True
                        Case Else
                            cbox_NumLinesFin.Text = Comp.ApLinesFin
                    End Select
                    ' The stored distribution values are used directly as combo box indexes, so -1
                    ' from a first opening restores an empty selection.
                    cbox_1stPopulateSes.SelectedIndex = Comp.ApDistSesNormal
                    cbox_1stPopulateSF.SelectedIndex = Comp.ApDistSFNormal
                    cbox_1stPopulateFin.SelectedIndex = Comp.ApDistFinNormal
                    cbox_2ndPopulateSes.SelectedIndex = Comp.ApDistSesDouble
                    cbox_2ndPopulateSF.SelectedIndex = Comp.ApDistSFDouble
                    cbox_2ndPopulateFin.SelectedIndex = Comp.ApDistFinDouble

                    ' Team texts are restored per session, heat and line, limited to the used-line
                    ' count of each heat, so unused lines stay blank.
                    For g = 1 To Comp.TotNumSessions()
                        For h = 1 To wwNumHeats(g)
                            For i = 1 To wwNumUsedTextBoxLines(g, h)
                                tbox_Team(g, h, i).Text = Comp.AP(g, h, i)
                            Next
                        Next
                    Next
                Case "AR"
                    Select Case Comp.ArLinesSes
                        Case "Normal"
                            rbtn_NormalSes.Checked = True
                        Case "Double"
                            rbtn_DoubleSes.Checked = True
                        Case Else
                            cbox_NumLinesSes.Text = Comp.ArLinesSes
                    End Select
                    Select Case Comp.ArLinesSF
                        Case "Normal"
                            rbtn_NormalSF.Checked = True
                        Case "Double"
                            rbtn_DoubleSF.Checked = True
                        Case Else
                            cbox_NumLinesSF.Text = Comp.ArLinesSF
                    End Select
                    Select Case Comp.ArLinesFin
                        Case "Normal"
                            rbtn_NormalFin.Checked = True
                        Case "Double"
                            rbtn_DoubleFin.Checked = True
                        Case Else
                            cbox_NumLinesFin.Text = Comp.ArLinesFin
                    End Select
                    cbox_1stPopulateSes.SelectedIndex = Comp.ArDistSesNormal
                    cbox_1stPopulateSF.SelectedIndex = Comp.ArDistSFNormal
                    cbox_1stPopulateFin.SelectedIndex = Comp.ArDistFinNormal
                    cbox_2ndPopulateSes.SelectedIndex = Comp.ArDistSesDouble
                    cbox_2ndPopulateSF.SelectedIndex = Comp.ArDistSFDouble
                    cbox_2ndPopulateFin.SelectedIndex = Comp.ArDistFinDouble

                    For g = 1 To Comp.TotNumSessions()
                        For h = 1 To wwNumHeats(g)
                            For i = 1 To wwNumUsedTextBoxLines(g, h)
                                tbox_Team(g, h, i).Text = Comp.AR(g, h, i)
                            Next
                        Next
                    Next
            End Select
        End If

        ' In this one-line If, both the flag reset and WriteCompFile run only when the flag was
        ' set. The flag is saved as cleared before the message appears, so the warning is shown
        ' once per raised flag.
        Select Case FormType
            Case "AP" : DisplayReviewMsg = Comp.ApWarnUserAboutTpiUpdates : If DisplayReviewMsg Then Comp.ApWarnUserAboutTpiUpdates = False : WriteCompFile(sp_CompFileName)
            Case "AR" : DisplayReviewMsg = Comp.ArWarnUserAboutTpiUpdates : If DisplayReviewMsg Then Comp.ArWarnUserAboutTpiUpdates = False : WriteCompFile(sp_CompFileName)
        End Select

        ' wwPartType turns FormType into the name used in the text, so one message serves both
        ' form types.
        If DisplayReviewMsg Then
            If FormType = "AP" Then wwPartType = "Arena Party"
            If FormType = "AR" Then wwPartType = "Assistant Referees"

            Dim Line1 As String = "The information the " & wwPartType & " depends on (the number of heats and lines or the content of the lines from the Online Score Sheets) may have been altered." & vbCrLf & vbCrLf
            Dim Line2 As String = "As a consequence of this you may want to recreate or refresh the " & wwPartType & " from the updated Online Score Sheets." & vbCrLf & vbCrLf
            Dim Line3 As String = "If the number of heats or lines has changed you may want to press the 'Reset Heats & Lines' button." & vbCrLf & vbCrLf
            Dim Line4 As String = "If the content of the lines have changed you may also want to redistribute or update manually."

            Dim DialogBoxTitle As String = "Underlying Information may have Changed"

            MessageBox.Show(Line1 & Line2 & Line3 & Line4, DialogBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' The panels are laid out and the control box is hidden before the window is shown
        ' maximized.
        ReConfigureFormPanels2(True, "Low")
        Me.ControlBox = False

        ' Setting Minimized first means the Maximized assignment is always a real change of state,
        ' even when the form was already maximized.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        ' The loading flag for this form is cleared only after all values and layout above are in
        ' place.
        sp_FormIsLoading(FormNum) = False

        ' A message goes to the MDI client window and the client is then refreshed, so it repaints
        ' after the form has been rearranged.
        SendMessage(MyMdiClient.Handle, 11, -1, 0)
        MyMdiClient.Refresh()

        ' The confirmation box appears only when the tpComfirmWhenFormsOpen setting is on.
        If tpComfirmWhenFormsOpen = True Then
            If FormType = "AP" Then MsgBox("Arena Party Form has Opened", vbInformation, "Party Form has Opened")
            If FormType = "AR" Then MsgBox("Assistant Referees Form has Opened", vbInformation, "AssRef Form has Opened")
        End If

        DumpControlCoordinates()

    End Sub

#End Region

#Region " Dock Panel "

    ''' <summary>
    ''' This runs on every activation, not just the first. It makes this form the active one and
    ''' updates the main menu to match.
    ''' </summary>
    Private Sub frm_Worker_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        sp_ActiveFormNum = FormNum

        F0.UpdateMainMenuItems9()

        ' On activation the confirmation appears only if spDumpWhenBroughtToFront is also set.
        ' Under tpAutoTest that flag is cleared straight after, so it fires on one activation
        ' only.
        If tpComfirmWhenFormsOpen = True Then
            If spDumpWhenBroughtToFront = True Then
                If FormType = "AP" Then MsgBox("Arena Party Form has Opened", vbInformation, "Party Form has Opened")
                If FormType = "AR" Then MsgBox("Assistant Referees Form has Opened", vbInformation, "AssRef Form has Opened")
            End If
        End If

        If tpAutoTest = True Then spDumpWhenBroughtToFront = False
        ' Each activation clears spSuppressRebuildOfPanels, so a suppression set elsewhere lasts
        ' until this form is next brought to the front.
        spSuppressRebuildOfPanels = False

    End Sub

#End Region

End Class
