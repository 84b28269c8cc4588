' Sets up the print-options form for a competition whose Comp.Type is "Ind", "Pair" or "Team", and
' keeps its choices in the F6 properties of Comp. Load suspends MDI client redraw, sets fonts and
' captions, and resets the form 6 settings when they have not been saved. Shown then hides every
' option group and lays out the one that matches the competition type. It either applies defaults
' or copies the saved F6 values back into the controls, then marks the form as loaded, restores
' redraw and maximizes. Activated records form 6 as the active form each time the form comes to
' the front.
Imports BralaRa.CompObjects_460
Imports BralaRa.ComputerModule_460

Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both header labels get their bold italic fonts in Load, from the shared screen font name and
    ''' the two header line sizes.
    ''' </summary>
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents btn_Ctrl As System.Windows.Forms.Button
    ''' <summary>
    ''' ApplyLanguage turns this tooltip into a balloon with a fixed title, and the tip stays up for
    ''' 20000 ms, which is 20 seconds.
    ''' </summary>
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip

    Private Sub frm_Label_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Sending WM_SETREDRAW with wParam 0 stops the MDI client from repainting, so the layout
        ' changes in Load and Shown do not flicker. Shown later sends -1 to turn redraw back on
        ' and then refreshes the client, so the two calls must stay paired across the two events.
        Call SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)

        lbl_CompName.Font = New Drawing.Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Drawing.Font(spScreenFontName,
                                           spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        ' With KeyPreview on, the form sees keyboard events before the focused control does.
        Me.KeyPreview = True
        ' The global active-form number is copied here when the form loads. Shown then uses it to
        ' index Comp.FormIsSaved and sp_FormIsLoading.
        FormNum = sp_ActiveFormNum
        ' Captions and the default text box contents are set during Load, before Shown runs. For a
        ' saved form, Shown later overwrites the three text boxes with the stored text.
        Call ApplyLanguage()

        ' only set up defaults if object has not yet been saved 
        ' Otherwise we are getting a new copy of an open form
        If Comp.FormIsSaved(6) = False Then
            ' Reopening a saved form skips this reset, so the stored F6 values survive for Shown
            ' to copy back into the controls.
            Call Comp.ClearComp460_Form6()
        End If

    End Sub
    Private Sub frm_Label_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        ' Align Heading Label 
        lbl_Heading.Location = New Drawing.Point(20, 20)
        ' The heading's position and font are fixed, and the layout routines place every other
        ' block below its bottom edge. For example, PrepareScreenForIndividual puts lbl_I2 at Y =
        ' 20 + heading height + 20.
        lbl_Heading.Font = New Drawing.Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)

        ' hide all controls 
        gbox_T1.Visible = False
        ' All five option groups and their Print All buttons are hidden first. Only the group
        ' matching Comp.Type is made visible again. If Type matches none of the three cases, every
        ' group stays hidden.
        btn_T1_PrintAll.Visible = False

        gbox_T2.Visible = False
        btn_T2_PrintAll.Visible = False

        gbox_P1.Visible = False
        btn_P1_PrintAll.Visible = False

        gbox_P2.Visible = False
        btn_P2_PrintAll.Visible = False

        gbox_I2.Visible = False
        btn_I2_PrintAll.Visible = False

        Select Case Comp.Type
            Case "Ind"
                Call PrepareScreenForIndividual()
            Case "Pair"
                Call PrepareScreenForPair()
            Case "Team"
                Call PrepareScreenForTeam()
        End Select

        ' The common area is prepared after the type-specific layout, so it is set up once the
        ' visible group is in place.
        Call PrepareScreenCommonArea()

        ' The code section below distinguishes between 
        ' whether we are treating this form as a new form or re-activating a saved form

        ' .....................  NEW FORM Section ...........................
        If Comp.FormIsSaved(FormNum) = False Then

            Select Case Comp.Type
                Case "Ind"
                    ' An individual competition has only one layout, so its group is simply
                    ' enabled. No radio choice is needed.
                    gbox_I2.Enabled = True
                    gbox_I2.Invalidate()

                Case "Pair"
                    ' A new pair form defaults to the first (pairs) layout. The individual-layout
                    ' group is disabled until the user picks the other radio button.
                    rbtn_P1.Checked = True
                    gbox_P2.Enabled = False
                    gbox_P1.Invalidate()

                Case "Team"
                    ' A new team form follows the same defaults as pairs: the teams layout is
                    ' selected and the individual-layout group is disabled.
                    rbtn_T1.Checked = True
                    gbox_T2.Enabled = False
                    gbox_T1.Invalidate()
            End Select

            ' .....................  END  NEW FORM Section ...........................

            '.....................REACTIVATION of SAVED FORM Section ...........................

        ElseIf Comp.FormIsSaved(FormNum) = True Then

            ' F6PrintType is expected to be "Group" or "Ind". Any other value raises a message
            ' only in auto-test mode. Otherwise the form carries on, and the type-specific blocks
            ' below set no controls for that value.
            If Comp.F6PrintType <> "Group" And Comp.F6PrintType <> "Ind" Then
                If tpAutoTest Then MsgBox("Internal Error in frm_Label_Shown (1)")
            End If

            ' do not disable controls (to allow button actions to work even though screen controls not active ) 
            Select Case Comp.Type
                Case "Ind"
                    ' For an individual competition, only the "Ind" print type has matching
                    ' controls. A "Group" value is reported in auto-test mode and leaves the
                    ' controls unrestored.
                    Select Case Comp.F6PrintType
                        Case "Group"
                            If tpAutoTest Then MsgBox("Internal Error in frm_Label_Shown (2)")
                        Case "Ind"
                            chbox_I2_Heading.Checked = Comp.F6Heading
                            rbtn_I2_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_I2_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_I2_AddText1.Checked = Comp.F6AddText1
                            chbox_I2_AddText2.Checked = Comp.F6AddText2
                            chbox_I2_Header.Checked = Comp.F6Header
                            chbox_I2_Footer.Checked = Comp.F6Footer
                            chbox_I2_RiderName.Checked = Comp.F6RiderName
                            chbox_I2_RiderPhone.Checked = Comp.F6RiderPhone

                            ' This group is re-enabled and invalidated so it repaints with the
                            ' restored check states.
                            gbox_I2.Enabled = True
                            gbox_I2.Invalidate()

                    End Select
                Case "Pair"

                    ' "Group" restores the pair-level group (P1) and "Ind" restores the per-rider
                    ' group (P2). The same F6 properties feed whichever group is chosen.
                    Select Case Comp.F6PrintType
                        Case "Group"
                            chbox_P1_Heading.Checked = Comp.F6Heading
                            rbtn_P1_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_P1_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_P1_AddText1.Checked = Comp.F6AddText1
                            chbox_P1_AddText2.Checked = Comp.F6AddText2
                            chbox_P1_Header.Checked = Comp.F6Header
                            chbox_P1_Footer.Checked = Comp.F6Footer
                            chbox_P1_RiderNames.Checked = Comp.F6RiderName
                            ' Enabled is set from the already restored rider-names box before the
                            ' phones box is checked. This way the phones option can only be
                            ' changed while names are included.
                            chbox_P1_RiderPhones.Enabled = chbox_P1_RiderNames.Checked
                            chbox_P1_RiderPhones.Checked = Comp.F6RiderPhone
                            chbox_P1_PonyNames.Checked = Comp.F6PonyName

                            ' Both radio buttons are set explicitly so the restored selection
                            ' matches the group that was just filled.
                            rbtn_P1.Checked = True
                            rbtn_P2.Checked = False

                            gbox_P1.Invalidate()

                        Case "Ind"
                            chbox_P2_Heading.Checked = Comp.F6Heading
                            rbtn_P2_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_P2_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_P2_AddText1.Checked = Comp.F6AddText1
                            chbox_P2_AddText2.Checked = Comp.F6AddText2
                            chbox_P2_Header.Checked = Comp.F6Header
                            chbox_P2_Footer.Checked = Comp.F6Footer
                            ' F6GroupName is shown here as the pair name option. The team layout
                            ' below reuses the same property for the team name.
                            chbox_P2_PairName.Checked = Comp.F6GroupName
                            chbox_P2_RiderName.Checked = Comp.F6RiderName
                            ' In the per-rider pair layout, the phone option is likewise enabled
                            ' only when rider names are checked.
                            chbox_P2_RiderPhone.Enabled = chbox_P2_RiderName.Checked
                            chbox_P2_RiderPhone.Checked = Comp.F6RiderPhone

                            rbtn_P1.Checked = False
                            rbtn_P2.Checked = True

                            gbox_P2.Invalidate()

                    End Select
                Case "Team"

                    ' Teams mirror pairs: "Group" fills T1 and "Ind" fills T2, and each radio
                    ' button is set to match.
                    Select Case Comp.F6PrintType
                        Case "Group"

                            chbox_T1_Heading.Checked = Comp.F6Heading
                            rbtn_T1_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_T1_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_T1_AddText1.Checked = Comp.F6AddText1
                            chbox_T1_AddText2.Checked = Comp.F6AddText2
                            chbox_T1_Header.Checked = Comp.F6Header
                            chbox_T1_Footer.Checked = Comp.F6Footer
                            chbox_T1_TrainerName.Checked = Comp.F6TrainerName
                            ' Two dependencies are restored in order. Trainer phone is enabled
                            ' from trainer name, and rider phones from rider names, each before
                            ' its own check state is applied.
                            chbox_T1_TrainerPhone.Enabled = chbox_T1_TrainerName.Checked
                            chbox_T1_TrainerPhone.Checked = Comp.F6TrainerPhone
                            chbox_T1_RiderNames.Checked = Comp.F6RiderName
                            chbox_T1_RiderPhones.Enabled = chbox_T1_RiderNames.Checked
                            chbox_T1_RiderPhones.Checked = Comp.F6RiderPhone
                            chbox_T1_PonyNames.Checked = Comp.F6PonyName

                            rbtn_T1.Checked = True
                            rbtn_T2.Checked = False

                            gbox_T1.Invalidate()


                        Case "Ind"

                            chbox_T2_Heading.Checked = Comp.F6Heading
                            rbtn_T2_StdHeading.Checked = Comp.F6HeadingStd
                            rbtn_T2_CustHeading.Checked = Comp.F6HeadingCust
                            chbox_T2_AddText1.Checked = Comp.F6AddText1
                            chbox_T2_AddText2.Checked = Comp.F6AddText2
                            chbox_T2_Header.Checked = Comp.F6Header
                            chbox_T2_Footer.Checked = Comp.F6Footer
                            chbox_T2_TeamName.Checked = Comp.F6GroupName
                            chbox_T2_TrainerName.Checked = Comp.F6TrainerName
                            ' The per-rider team layout applies the same rule: each phone option
                            ' is enabled only when its matching name option is checked.
                            chbox_T2_TrainerPhone.Enabled = chbox_T2_TrainerName.Checked
                            chbox_T2_TrainerPhone.Checked = Comp.F6TrainerPhone
                            chbox_T2_RiderName.Checked = Comp.F6RiderName
                            chbox_T2_RiderPhone.Enabled = chbox_T2_RiderName.Checked
                            chbox_T2_RiderPhone.Checked = Comp.F6RiderPhone

                            rbtn_T1.Checked = False
                            rbtn_T2.Checked = True

                            gbox_T2.Invalidate()

                    End Select
            End Select

            ' Set Heading Text and Additional Text 1 and 2 from the saved form
            tbox_HeadingText.Text = RetrieveCRLFs(Comp.F6CustHeadingText)
            ' Stored text goes through RetrieveCRLFs before display. This replaces the default
            ' captions that ApplyLanguage put into these boxes during Load.
            tbox_AddText1.Text = RetrieveCRLFs(Comp.F6AddInfoText1)
            tbox_AddText2.Text = RetrieveCRLFs(Comp.F6AddInfoText2)

        End If  ' saved form check 
        ' This call runs for both new and saved forms, after the control states are final.
        Call ReConfigureFormPanels2(True, "Low")

        Me.ControlBox = False
        ' Setting Minimized first makes the next assignment a real state change. The form then
        ' resizes and lays out again even if it was already maximized. With ControlBox off, the
        ' user gets no minimize, maximize or close buttons.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        ' The loading flag for this form number is cleared only after all control states above
        ' have been set.
        sp_FormIsLoading(FormNum) = False

        ' A wParam of -1 is non-zero, so this turns redraw back on. The Refresh that follows
        ' repaints everything changed while redraw was off.
        Call SendMessage(MyMdiClient.Handle, WM_SETREDRAW, -1, 0)
        MyMdiClient.Refresh()

        If tpComfirmWhenFormsOpen = True Then
            ' This confirmation box appears only when the tpComfirmWhenFormsOpen flag is set.
            MsgBox("Signs Form has Opened", vbOKOnly Or vbInformation, "Signs Form has Opened")
        End If
        Call DumpScreenToFile("Displayed")

        ' Focus goes to the heading label, so no option control starts out focused.
        Me.lbl_Heading.Focus()
    End Sub
    Private Sub frm_Label_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        ' Each activation marks form 6 as the active form and then updates the main menu items.
        ' The hard-coded 6 matches the index used by FormIsSaved(6) in Load.
        sp_ActiveFormNum = 6
        Call F0.UpdateMainMenuItems9()
        ' In auto-test mode the dump-on-bring-to-front flag is cleared whenever this form is
        ' activated. The rebuild-suppression flag is cleared on every activation.
        If tpAutoTest = True Then spDumpWhenBroughtToFront = False
        spSuppressRebuildOfPanels = False
    End Sub


    ''' <summary>
    ''' Sets every caption from the txtF06T strings. Identical captions are shared across the five
    ''' option groups, and Me.Text is left empty. In auto-test mode each caption gets a suffix
    ''' naming its group (Ind2, Pair1, Pair2, Team1, Team2), so otherwise identical texts can be
    ''' told apart.
    ''' </summary>
    Private Sub ApplyLanguage()

        Me.Text = ""

        Me.lbl_Heading.Text = txtF06T101    ' Programmes
        Me.lbl_I2.Text = txtF06T111         ' Individual 
        Me.rbtn_P1.Text = txtF06T112        ' Pairs 
        ' The individual-layout radio buttons for pairs and teams both reuse the string used for
        ' the individual label.
        Me.rbtn_P2.Text = txtF06T111        ' Individual 
        Me.rbtn_T1.Text = txtF06T113        ' Teams 
        Me.rbtn_T2.Text = txtF06T111        ' Individual 

        Me.chbox_T1_Heading.Text = txtF06T121
        Me.chbox_T2_Heading.Text = txtF06T121
        Me.chbox_P1_Heading.Text = txtF06T121
        Me.chbox_P2_Heading.Text = txtF06T121
        Me.chbox_I2_Heading.Text = txtF06T121
        If tpAutoTest Then Me.chbox_I2_Heading.Text = chbox_I2_Heading.Text & " (Ind2)"
        If tpAutoTest Then Me.chbox_P1_Heading.Text = chbox_P1_Heading.Text & " (Pair1)"
        If tpAutoTest Then Me.chbox_P2_Heading.Text = chbox_P2_Heading.Text & " (Pair2)"
        If tpAutoTest Then Me.chbox_T1_Heading.Text = chbox_T1_Heading.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T2_Heading.Text = chbox_T2_Heading.Text & " (Team2)"

        Me.rbtn_T1_StdHeading.Text = txtF06T122
        Me.rbtn_T2_StdHeading.Text = txtF06T122
        Me.rbtn_P1_StdHeading.Text = txtF06T122
        Me.rbtn_P2_StdHeading.Text = txtF06T122
        Me.rbtn_I2_StdHeading.Text = txtF06T122
        If tpAutoTest Then Me.rbtn_I2_StdHeading.Text = rbtn_I2_StdHeading.Text & " (Ind2)"
        If tpAutoTest Then Me.rbtn_P1_StdHeading.Text = rbtn_P1_StdHeading.Text & " (Pair1)"
        If tpAutoTest Then Me.rbtn_P2_StdHeading.Text = rbtn_P2_StdHeading.Text & " (Pair2)"
        If tpAutoTest Then Me.rbtn_T1_StdHeading.Text = rbtn_T1_StdHeading.Text & " (Team1)"
        If tpAutoTest Then Me.rbtn_T2_StdHeading.Text = rbtn_T2_StdHeading.Text & " (Team2)"

        Me.rbtn_T1_CustHeading.Text = txtF06T123
        Me.rbtn_T2_CustHeading.Text = txtF06T123
        Me.rbtn_P1_CustHeading.Text = txtF06T123
        Me.rbtn_P2_CustHeading.Text = txtF06T123
        Me.rbtn_I2_CustHeading.Text = txtF06T123
        If tpAutoTest Then Me.rbtn_I2_CustHeading.Text = rbtn_I2_CustHeading.Text & " (Ind2)"
        If tpAutoTest Then Me.rbtn_P1_CustHeading.Text = rbtn_P1_CustHeading.Text & " (Pair1)"
        If tpAutoTest Then Me.rbtn_P2_CustHeading.Text = rbtn_P2_CustHeading.Text & " (Pair2)"
        If tpAutoTest Then Me.rbtn_T1_CustHeading.Text = rbtn_T1_CustHeading.Text & " (Team1)"
        If tpAutoTest Then Me.rbtn_T2_CustHeading.Text = rbtn_T2_CustHeading.Text & " (Team2)"

        Me.chbox_T1_AddText1.Text = txtF06T124
        Me.chbox_T2_AddText1.Text = txtF06T124
        Me.chbox_P1_AddText1.Text = txtF06T124
        Me.chbox_P2_AddText1.Text = txtF06T124
        Me.chbox_I2_AddText1.Text = txtF06T124
        If tpAutoTest Then Me.chbox_I2_AddText1.Text = chbox_I2_AddText1.Text & " (Ind2)"
        If tpAutoTest Then Me.chbox_P1_AddText1.Text = chbox_P1_AddText1.Text & " (Pair1)"
        If tpAutoTest Then Me.chbox_P2_AddText1.Text = chbox_P2_AddText1.Text & " (Pair2)"
        If tpAutoTest Then Me.chbox_T1_AddText1.Text = chbox_T1_AddText1.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T2_AddText1.Text = chbox_T2_AddText1.Text & " (Team2)"

        Me.chbox_T1_AddText2.Text = txtF06T125
        Me.chbox_T2_AddText2.Text = txtF06T125
        Me.chbox_P1_AddText2.Text = txtF06T125
        Me.chbox_P2_AddText2.Text = txtF06T125
        Me.chbox_I2_AddText2.Text = txtF06T125
        If tpAutoTest Then Me.chbox_I2_AddText2.Text = chbox_I2_AddText2.Text & " (Ind2)"
        If tpAutoTest Then Me.chbox_P1_AddText2.Text = chbox_P1_AddText2.Text & " (Pair1)"
        If tpAutoTest Then Me.chbox_P2_AddText2.Text = chbox_P2_AddText2.Text & " (Pair2)"
        If tpAutoTest Then Me.chbox_T1_AddText2.Text = chbox_T1_AddText2.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T2_AddText2.Text = chbox_T2_AddText2.Text & " (Team2)"


        Me.chbox_T1_Header.Text = txtF06T126
        Me.chbox_T2_Header.Text = txtF06T126
        Me.chbox_P1_Header.Text = txtF06T126
        Me.chbox_P2_Header.Text = txtF06T126
        Me.chbox_I2_Header.Text = txtF06T126
        If tpAutoTest Then Me.chbox_I2_Header.Text = chbox_I2_Header.Text & " (Ind2)"
        If tpAutoTest Then Me.chbox_P1_Header.Text = chbox_P1_Header.Text & " (Pair1)"
        If tpAutoTest Then Me.chbox_P2_Header.Text = chbox_P2_Header.Text & " (Pair2)"
        If tpAutoTest Then Me.chbox_T1_Header.Text = chbox_T1_Header.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T2_Header.Text = chbox_T2_Header.Text & " (Team2)"

        Me.chbox_T1_Footer.Text = txtF06T127
        Me.chbox_T2_Footer.Text = txtF06T127
        Me.chbox_P1_Footer.Text = txtF06T127
        Me.chbox_P2_Footer.Text = txtF06T127
        Me.chbox_I2_Footer.Text = txtF06T127
        If tpAutoTest Then Me.chbox_I2_Footer.Text = chbox_I2_Footer.Text & " (Ind2)"
        If tpAutoTest Then Me.chbox_P1_Footer.Text = chbox_P1_Footer.Text & " (Pair1)"
        If tpAutoTest Then Me.chbox_P2_Footer.Text = chbox_P2_Footer.Text & " (Pair2)"
        If tpAutoTest Then Me.chbox_T1_Footer.Text = chbox_T1_Footer.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T2_Footer.Text = chbox_T2_Footer.Text & " (Team2)"

        Me.btn_T1_PrintExample.Text = txtF06T128    ' Print Example First Page 
        Me.btn_T2_PrintExample.Text = txtF06T128
        Me.btn_P1_PrintExample.Text = txtF06T128
        Me.btn_P2_PrintExample.Text = txtF06T128
        Me.btn_I2_PrintExample.Text = txtF06T128
        If tpAutoTest Then Me.btn_I2_PrintExample.Text = btn_I2_PrintExample.Text & " (Ind2)"
        If tpAutoTest Then Me.btn_P1_PrintExample.Text = btn_P1_PrintExample.Text & " (Pair1)"
        If tpAutoTest Then Me.btn_P2_PrintExample.Text = btn_P2_PrintExample.Text & " (Pair2)"
        If tpAutoTest Then Me.btn_T1_PrintExample.Text = btn_T1_PrintExample.Text & " (Team1)"
        If tpAutoTest Then Me.btn_T2_PrintExample.Text = btn_T2_PrintExample.Text & " (Team2)"

        Me.btn_T1_PrintAll.Text = txtF06T129
        Me.btn_T2_PrintAll.Text = txtF06T129
        Me.btn_P1_PrintAll.Text = txtF06T129
        Me.btn_P2_PrintAll.Text = txtF06T129
        Me.btn_I2_PrintAll.Text = txtF06T129
        If tpAutoTest Then Me.btn_I2_PrintAll.Text = btn_I2_PrintAll.Text & " (Ind2)"
        If tpAutoTest Then Me.btn_P1_PrintAll.Text = btn_P1_PrintAll.Text & " (Pair1)"
        If tpAutoTest Then Me.btn_P2_PrintAll.Text = btn_P2_PrintAll.Text & " (Pair2)"
        If tpAutoTest Then Me.btn_T1_PrintAll.Text = btn_T1_PrintAll.Text & " (Team1)"
        If tpAutoTest Then Me.btn_T2_PrintAll.Text = btn_T2_PrintAll.Text & " (Team2)"


        Me.chbox_I2_RiderName.Text = txtF06T147   ' Rider Name 
        Me.chbox_I2_RiderPhone.Text = txtF06T148   ' Rider'sPhone Number 
        If tpAutoTest Then Me.chbox_I2_RiderName.Text = chbox_I2_RiderName.Text & " (Ind2)"
        If tpAutoTest Then Me.chbox_I2_RiderPhone.Text = chbox_I2_RiderPhone.Text & " (Ind2)"


        Me.chbox_P1_PonyNames.Text = txtF06T149      ' Pony Names 
        Me.chbox_P1_RiderNames.Text = txtF06T150
        Me.chbox_P1_RiderPhones.Text = txtF06T151
        If tpAutoTest Then Me.chbox_P1_PonyNames.Text = chbox_P1_PonyNames.Text & " (Pair1)"
        If tpAutoTest Then Me.chbox_P1_RiderNames.Text = chbox_P1_RiderNames.Text & " (Pair1)"
        If tpAutoTest Then Me.chbox_P1_RiderPhones.Text = chbox_P1_RiderPhones.Text & " (Pair1)"

        Me.chbox_P2_PairName.Text = txtF06T152       ' Pair or Owner name 
        Me.chbox_P2_RiderName.Text = txtF06T147      ' Rider Name 
        Me.chbox_P2_RiderPhone.Text = txtF06T148      ' Rider'sPhone Number 
        If tpAutoTest Then Me.chbox_P2_PairName.Text = chbox_P2_PairName.Text & " (Pair2)"
        If tpAutoTest Then Me.chbox_P2_RiderName.Text = chbox_P2_RiderName.Text & " (Pair2)"
        If tpAutoTest Then Me.chbox_P2_RiderPhone.Text = chbox_P2_RiderPhone.Text & " (Pair2)"

        Me.chbox_T1_PonyNames.Text = txtF06T141      ' Pony Names 
        Me.chbox_T1_TrainerName.Text = txtF06T142      ' Trainer Name 
        Me.chbox_T1_RiderNames.Text = txtF06T143      ' Riders Names 
        Me.chbox_T1_TrainerPhone.Text = txtF06T144      ' Trainer Phone Number 
        Me.chbox_T1_RiderPhones.Text = txtF06T145      ' Rider'sPhone Number 
        If tpAutoTest Then Me.chbox_T1_PonyNames.Text = chbox_T1_PonyNames.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T1_TrainerName.Text = chbox_T1_TrainerName.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T1_RiderNames.Text = chbox_T1_RiderNames.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T1_TrainerPhone.Text = chbox_T1_TrainerPhone.Text & " (Team1)"
        If tpAutoTest Then Me.chbox_T1_RiderPhones.Text = chbox_T1_RiderPhones.Text & " (Team1)"

        Me.chbox_T2_TeamName.Text = txtF06T146         ' Team Name 
        Me.chbox_T2_RiderName.Text = txtF06T147         ' Rider Name 
        Me.chbox_T2_TrainerName.Text = txtF06T142         ' Trainer Name 
        Me.chbox_T2_RiderPhone.Text = txtF06T148         ' Rider'sPhone Number 
        Me.chbox_T2_TrainerPhone.Text = txtF06T144         ' Trainer Phone Number 
        If tpAutoTest Then Me.chbox_T2_TeamName.Text = chbox_T2_TeamName.Text & " (Team2)"
        If tpAutoTest Then Me.chbox_T2_RiderName.Text = chbox_T2_RiderName.Text & " (Team2)"
        If tpAutoTest Then Me.chbox_T2_TrainerName.Text = chbox_T2_TrainerName.Text & " (Team2)"
        If tpAutoTest Then Me.chbox_T2_RiderPhone.Text = chbox_T2_RiderPhone.Text & " (Team2)"
        If tpAutoTest Then Me.chbox_T2_TrainerPhone.Text = chbox_T2_TrainerPhone.Text & " (Team2)"

        ' These text boxes get default contents here. Shown replaces them with the saved text only
        ' when the form was saved before.
        Me.lbl_HeadingText.Text = txtF06T161     '(old) Details of Cover Page 
        Me.tbox_HeadingText.Text = txtF06T162
        Me.lbl_AddText1.Text = txtF06T171        ' Additional Information (1)
        ' The first additional-information box gets two default strings joined by a line break.
        Me.tbox_AddText1.Text = txtF06T172 & vbNewLine & txtF06T173
        Me.lbl_AddText2.Text = txtF06T181      ' Additional Information (2)
        Me.tbox_AddText2.Text = txtF06T182

        Me.ttip_CtrlButton.IsBalloon = True
        Me.ttip_CtrlButton.AutoPopDelay = 20000
        Me.ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"


    End Sub


    ''' <summary>
    ''' Lays out the individual group as a grid of five columns, each 180 pixels apart, with two
    ''' rows 30 pixels apart. For example, X = 20, 200, 380, 560 and 740, and Y = 20 and 50,
    ''' relative to gbox_I2. It then sizes the group and the control panel to fit.
    ''' </summary>
    Private Sub PrepareScreenForIndividual()

        Dim iniDX As Integer = 20
        Dim iniDY As Integer = 20
        Dim DX1 As Integer = 180
        Dim DY1 As Integer = 30
        lbl_I2.Visible = True
        ' The label sits 20 pixels below the heading, and the group box is placed directly beneath
        ' the label.
        lbl_I2.Location = New Drawing.Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        gbox_I2.Visible = True
        gbox_I2.Location = New Drawing.Point(20, lbl_I2.Location.Y + lbl_I2.Height)

        chbox_I2_Heading.Location = New Drawing.Point(iniDX, iniDY)
        rbtn_I2_StdHeading.Location = New Drawing.Point(iniDX + DX1, iniDY)
        rbtn_I2_CustHeading.Location = New Drawing.Point(iniDX + DX1, iniDY + DY1)
        chbox_I2_RiderName.Location = New Drawing.Point(iniDX + DX1 + DX1, iniDY)
        chbox_I2_RiderPhone.Location = New Drawing.Point(iniDX + DX1 + DX1, iniDY + DY1)
        chbox_I2_AddText1.Location = New Drawing.Point(iniDX + DX1 + DX1 + DX1, iniDY)
        chbox_I2_AddText2.Location = New Drawing.Point(iniDX + DX1 + DX1 + DX1, iniDY + DY1)
        chbox_I2_Header.Location = New Drawing.Point(iniDX + DX1 + DX1 + DX1 + DX1, iniDY)
        chbox_I2_Footer.Location = New Drawing.Point(iniDX + DX1 + DX1 + DX1 + DX1, iniDY + DY1)
        ' The group height runs to the bottom of the lowest control plus 10 pixels. With a footer
        ' box 17 pixels high at Y = 50, that gives 50 + 17 + 10 = 77.
        gbox_I2.Height = chbox_I2_Footer.Location.Y + chbox_I2_Footer.Height + 10

        btn_I2_PrintAll.Visible = True
        ' Subtracting the button width from the group's right edge right-aligns the Print All
        ' button with the group box. It sits 5 pixels above the label's top.
        btn_I2_PrintAll.Location =
            New Drawing.Point(gbox_I2.Location.X + gbox_I2.Width - btn_I2_PrintAll.Width, lbl_I2.Location.Y - 5)

        ' The heading-style radio buttons and the rider phone option start disabled. Shown does
        ' not re-enable them when restoring a saved individual form.
        rbtn_I2_StdHeading.Enabled = False
        rbtn_I2_CustHeading.Enabled = False
        chbox_I2_RiderPhone.Enabled = False

        ' The control panel is sized to end 20 pixels below the group box. For example, a group at
        ' Y = 100 with height 77 gives a panel height of 197.
        pnl_FormCtrl.Height = gbox_I2.Location.Y + gbox_I2.Height + 20
    End Sub


End Class
