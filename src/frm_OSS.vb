' The online score sheets screen. Load takes layout constants, colours, tie-break panels and
' option settings from the shared Comp object, and on a first load it copies the Draw and the
' Races into the score sheet arrays. Shown warns about an incomplete Draw or asks the user to
' confirm the semi-finals and finals, builds the session buttons and panels, saves the competition
' file and chooses which heat to open. Load sets LoadInProgres and FirstTimeLoad, and Shown works
' only while LoadInProgres is true and clears both flags at its end. If the Draw is incomplete and
' the user accepts, the screen stays in a print-only mode with most controls disabled.
Imports BralaRa.LiveStream
Imports BralaRa.M1
Imports BralaRa.M10
Imports BralaRa.M11
Imports BralaRa.M12
Imports BralaRa.M13
Imports BralaRa.M14
Imports BralaRa.M15
Imports BralaRa.M15xx
Imports BralaRa.M16
Imports BralaRa.M16a
Imports BralaRa.M17
Imports BralaRa.M2
Imports BralaRa.M3
Imports BralaRa.M3a
Imports BralaRa.M3b
Imports BralaRa.M4a
Imports BralaRa.M4b
Imports BralaRa.M5
Imports BralaRa.M6
Imports BralaRa.M6a
Imports BralaRa.M6b
Imports BralaRa.M7
Imports BralaRa.M8
Imports BralaRa.M8a
Imports BralaRa.M8bSeat
Imports BralaRa.M9a

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True only in Shown, and only in auto-test number "871"; otherwise it keeps the Boolean
    ''' default of False.
    ''' </summary>
    Private UseNewVersion3PrintFormat As Boolean
    ''' <summary>
    ''' The sum of preliminary sessions, semi-finals and finals, as worked out by
    ''' InitLocalVarFromPrevForms; Load copies it into MaxUsedSessions.
    ''' </summary>
    Private TotNumSessions As Integer
    ''' <summary>
    ''' Stays False until Shown has loaded a heat, and is set just before the info panel is
    ''' invalidated.
    ''' </summary>
    Private DisplayOssRaceNames As Boolean
    ''' <summary>
    ''' True when this screen has never been saved. It decides whether Load copies the Draw and
    ''' Races and whether Shown asks for the semi-final and final confirmation, runs
    ''' ConfigureOssArrays2 and ConfigureOssSwitches.
    ''' </summary>
    Private FirstTimeLoad As Boolean
    ''' <summary>
    ''' Set by Load and cleared at the end of Shown, so only the first Shown after a load runs the
    ''' heat selection; any later Shown returns early.
    ''' </summary>
    Private LoadInProgres As Boolean
    ''' <summary>
    ''' Indexed 1 and 2, one entry per tie-break; index 0 is never filled.
    ''' </summary>
    Private TB_Exists() As Boolean
    Private TB_Status() As TBStatus

    ''' <summary>
    ''' Load builds state only and loads no heat. Choosing and loading the heat happens in Shown,
    ''' after the form is visible.
    ''' </summary>
    Private Sub frm_OSS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Redraw of the MDI client stays off until Shown turns it back on.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)
        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        Me.KeyPreview = True
        ' 5 is this form's slot in sp_FormIsLoading, Comp.FormIsSaved and sp_ActiveFormNum. The
        ' caller is expected to have set the flag before loading, and Shown clears it.
        If sp_FormIsLoading(5) = False Then
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!")
        End If
        Me.Text = ""
        ' A saved screen already holds its own score sheet data, so only an unsaved one counts as
        ' a first load.
        FirstTimeLoad = Not Comp.FormIsSaved(5)
        LoadInProgres = True

        ' Score sheet layout: X/Y in pixels, Z1/Z3 font sizes of the headings and the unit names.
        X1 = 10 : X2 = 10 : X3 = 165 : X4 = 20
        ' X7 works out to 20 + 10 + 20 = 50 pixels.
        X5 = 20 : X6 = 10 : X7 = X5 + X6 + X5 : X8 = 10
        Y1 = 10 : Y2 = 50 : Y3 = 50 : Y4 = 60 : Y5 = 30
        Z1 = 16 : Z3 = 12
        RaceNamesIndentX = 5 : RaceNamesIndentY = 20
        CtrlInitialVisibleState = False
        ' Controls are prepared for the largest possible number of lines and races, not for the
        ' numbers this competition uses.
        PreparedOSSLines = GP_MaxNumLines
        PreparedOSSRaces = sp_MaxNumRaces

        ColorButtonPanelNotViewed = Color.White
        ColorButtonPanelViewed = Color.Aqua
        ColorPanelStart = spFormDataBackColour
        ColorPanelOpen = spFormDataDataBackColour
        ColorPanelClosed = Color.LightGray
        ColorInputBoxStart = Color.White
        ColorInputBoxOpen = Color.White
        ColorInputBoxClosed = Color.LightGray
        ColorSumBoxStart = spFormDataBackColour
        ColorSumBoxOpen = spFormCtrlBackColour
        ColorSumBoxClosed = Color.Gainsboro

        InitLocalVarFromPrevForms()
        MaxUsedSessions = TotNumSessions
        MaxUsedHeats = Comp.MaxUsedHeats()
        MaxUsedLines = Comp.MaxNumLines
        MaxUsedRaces = Comp.MaxNumRaces

        ' Index 1 is the tie-break before the semi-finals, 2 the one before the finals.
        ReDim TB_Exists(2), TB_Status(2), TB_NumGroups(2), pnl_TB(2)
        ' The inner dimensions start at 0. ReDimPreserveTBArrays is called with each group and its
        ' member count before that group's slots are written.
        ReDim TB_NumTPIinGroups(2, 0), TB_GroupDescription(2, 0), TB_StartLowestFinal(2, 0), TB_Processed(2, 0), TB_Pos(2, 0, 0), TB_UnitID(2, 0, 0)
        ReDim lbl_TieBreak1(2), lbl_TieBreak2(2), lbl_TB_Status(2), btn_TieBreakPrint(2)
        ReDim tbox_RRE_ExecuteCode(PreparedOSSRaces, PreparedOSSLines)
        ReDim tbox_TRRE_ExecuteCode(PreparedOSSLines), tbox_PP_ExecuteCode(PreparedOSSLines)

        ReConfigureFormPanels2(True, "Low")
        ApplyLanguage()
        DefinePrintBoxes()
        ReSetCtrlButtons()
        ' The tie-breaks as WriteTB1TB2ToClass saved them, each with its panel.
        TB_Exists(1) = Comp.TB1_Exists : TB_Status(1) = Comp.TB1_Status : TB_NumGroups(1) = If(Comp.TB1_Exists, Comp.TB1_NumGroups, 0)
        TB_Exists(2) = Comp.TB2_Exists : TB_Status(2) = Comp.TB2_Status : TB_NumGroups(2) = If(Comp.TB2_Exists, Comp.TB2_NumGroups, 0)
        ' x picks the source: 1 reads the TB1 members of Comp, 2 the TB2 members. A tie-break that
        ' does not exist has zero groups, so its inner loops are skipped and it gets no panel.
        For x = 1 To 2
            For g = 1 To TB_NumGroups(x)
                ReDimPreserveTBArrays(g, If(x = 1, Comp.TB1_NumTPIinGroups(g), Comp.TB2_NumTPIinGroups(g)))
                TB_NumTPIinGroups(x, g) = If(x = 1, Comp.TB1_NumTPIinGroups(g), Comp.TB2_NumTPIinGroups(g))
                TB_GroupDescription(x, g) = If(x = 1, Comp.TB1_GroupDescription(g), Comp.TB2_GroupDescription(g))
                TB_StartLowestFinal(x, g) = If(x = 1, Comp.TB1_StartLowestFinal(g), Comp.TB2_StartLowestFinal(g))
                TB_Processed(x, g) = If(x = 1, Comp.TB1_Processed(g), Comp.TB2_Processed(g))
                For n = 1 To TB_NumTPIinGroups(x, g)
                    TB_Pos(x, g, n) = If(x = 1, Comp.TB1_Pos(g, n), Comp.TB2_Pos(g, n))
                    TB_UnitID(x, g, n) = If(x = 1, Comp.TB1_UnitID(g, n), Comp.TB2_UnitID(g, n))
                Next n
            Next g
            If TB_Exists(x) Then BuildTieBreakPanel(x)
        Next x

        ' Any method other than Seeding shows as Draw.
        If Comp.SFPopMethod = SFPopulationMethod.Seeding Then rbtn_SFSeeding.Checked = True Else rbtn_SFDraw.Checked = True
        chbox_TotalsOnly.Checked = Comp.TotalsOnly
        chbox_PosMode.Checked = Comp.PosMode
        chbox_CountBack.Checked = Comp.OSSCountBack
        chbox_AutoUploadCurHeat.Checked = Comp.OSSAutoUploadMode
        chbox_AssistLiveStream.Checked = Comp.AssistLiveStream
        chbox_OSSTestMode.Checked = Comp.OSSTestMode
        chbox_AlwaysCF.Checked = Comp.CFtoFinals

        ' The copy and the default values run only for an unsaved screen, so they never overwrite
        ' score sheet data that was already saved.
        If Not Comp.FormIsSaved(5) Then
            CopyDrawAndRacesToOss()
            SaveDefaultMandentoryValues()
        End If
        ' The ranked session results the prints read live in this screen only: rank the closed sessions again.
        For s = 1 To Comp.SesPreResCreated
            If Comp.SessionStatus(s) = "Closed" Then FindSessionResults(s)
        Next
    End Sub

    ''' <summary>
    ''' On first load the score sheets take the heats, lines and draw of the sessions from the Draw
    ''' and the races of every session from the Races. Semi-final and final heats get their races
    ''' on heat 1; ConfigureOssArrays2 copies them to the other heats.
    ''' </summary>
    Private Sub CopyDrawAndRacesToOss()
        For s = 1 To Comp.LastFinal
            Comp.OssNumRaces(s) = Comp.NumRaces(s)
            For r = 1 To Comp.NumRaces(s)
                Comp.OssRaces(s, r) = Comp.RaceName(s, r)
            Next r
            ' Only preliminary sessions take their heat count from the Draw. Semi-finals and
            ' finals keep their OssNumHeats, and the heat loop runs at least once even when that
            ' count is 0.
            If s <= Comp.NumSessions Then Comp.OssNumHeats(s) = Comp.NumHeats(s)
            For h = 1 To Math.Max(Comp.OssNumHeats(s), 1)
                Comp.OsxNumRaces(s, h) = Comp.NumRaces(s)
                For r = 1 To Comp.NumRaces(s)
                    Comp.OsxRaces(s, h, r) = Comp.RaceName(s, r)
                Next r
                ' For semi-finals and finals only the race names are copied, and their lines and
                ' draw are left untouched.
                If s > Comp.NumSessions Then Continue For
                Comp.OssNumLines(s, h) = Comp.NumLines(s, h)
                For l = 1 To Comp.NumLines(s, h)
                    Comp.OssDraw(s, h, l) = Comp.Draw(s, h, l)
                Next l
            Next h
        Next s
    End Sub

    Private Sub frm_OSS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Going through Minimized first turns the Maximized assignment into a real state change,
        ' even if the form was already maximized.
        Me.ControlBox = False
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized

        ' From here on the screen no longer counts as loading; Load checks that this flag is set
        ' when it starts.
        sp_FormIsLoading(5) = False

        ' This is where the MDI client's redraw, switched off in Load, is switched back on;
        ' Refresh then repaints it at once.
        SendMessage(MyMdiClient.Handle, 11, -1, 0)

        MyMdiClient.Refresh()

        If Comp.NumSemiFinals <> 0 And Comp.FirstSemiFinal = 99 Then
            MsgBox("Internal Error: FirstSemiFinal = 99 when NumSemiFinals = 1")
        End If

        ' Only the first Shown after a Load goes past this point, because the flag is cleared at
        ' the end of this method.
        If LoadInProgres = False Then Exit Sub

        rtbox_PrintScoreSheetsOnlyMsg.Visible = False

        Dim linecounter As Integer
        Dim heatcounter As Integer

        Dim ExitNow As Boolean

        ' Both flags set means the Draw cannot be used for scoring. Cancel is the default button,
        ' and anything but OK makes the screen close.
        If Comp.RaceOnlyPrintEmptySS = True And Comp.DrawOnlyPrintEmptySS = True Then
            Dim Title As String
            Dim DrawText1 As String
            Dim DrawText2 As String
            Dim DrawText3 As String
            Dim DrawText4 As String
            Dim ResCheck As DialogResult

            Title = "The Draw is not Complete"
            DrawText1 = Nothing
            DrawText2 = "It is not possible to use the Online Score Sheets unless the Draw is complete." + vbNewLine + vbNewLine
            DrawText3 = Nothing
            DrawText4 = "If this is your intention then press OK, else press Cancel."


            If Comp.DrawMode = "IMGADraw" Then
                DrawText1 = "The Draw is empty, numbered or not complete." + vbNewLine + vbNewLine
                DrawText3 = "It is, however, possible to print the Score Sheets with the empty, numbered or not complete Draw." + vbNewLine + vbNewLine
            Else
                DrawText1 = "The Draw is empty or not complete." + vbNewLine + vbNewLine

                DrawText3 = "It is, however, possible to print the Score Sheets with the incomplete or empty Draw." + vbNewLine + vbNewLine
            End If

            ResCheck = MessageBox.Show(DrawText1 + DrawText2 + DrawText3 + DrawText4, Title, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If ResCheck <> Windows.Forms.DialogResult.OK Then
                ExitNow = True
            End If
        End If

        Dim ResCheck2 As DialogResult

        If ExitNow = False Then
            ' The confirmation is needed only on a first load with finals. Its answer comes back
            ' in ResCheck2, and anything but OK closes the screen.
            If FirstTimeLoad = True Then
                If Comp.NumFinals > 0 Then
                    ProcessUserInputConfirmSemiAndFinals(ResCheck2)
                    If ResCheck2 <> Windows.Forms.DialogResult.OK Then
                        ExitNow = True
                    End If
                End If
            End If
        End If

        If ExitNow = False Then
            ' ReCreateFinalLetters and ConfigureOssArrays2 run before the panels are built, and
            ' the competition file is written once they are built.
            If Comp.NumFinals > 0 Then ReCreateFinalLetters(Comp.FirstFinal)
            If FirstTimeLoad = True Then ConfigureOssArrays2()
            CreateSessionButtonPanel()
            RePositionSessionButtonPanel()
            CreateOSSPanel()
            WriteCompFile(sp_CompFileName)

            Dim FirstHeat As Boolean

            FirstHeat = False

            ' heatcounter runs over sessions and linecounter over the heats of each session. Every
            ' Active heat calls LoadHeat, and the loop does not stop at the first one, so when
            ' several are Active the last one found is loaded last.
            For heatcounter = 1 To Comp.LastFinal
                For linecounter = 1 To Comp.OssNumHeats(heatcounter)
                    If Comp.OssHS(heatcounter, linecounter) = HeatStatus.Active Then
                        ' For session 1 the print buttons are set with zeros and True. For later
                        ' sessions they are set for the session before it.
                        If heatcounter = 1 Then
                            EnablePrintButtons(0, 0, True)
                        Else
                            EnablePrintButtons(heatcounter - 1, linecounter, False)
                        End If
                        LoadHeat(heatcounter, linecounter)
                        FirstHeat = True
                    End If
                Next
            Next
            ' With no Active heat, an Active tie-break is next, TB1 before TB2. The print buttons
            ' then cover the last heat of the preliminaries or of the semi-finals.
            If FirstHeat = False Then
                If TB_Exists(1) = True AndAlso TB_Status(1) = TBStatus.Active Then
                    LoadTieBreak(1)
                    EnablePrintButtons(Comp.NumSessions, Comp.OssNumHeats(Comp.NumSessions), False)
                    FirstHeat = True
                ElseIf TB_Exists(2) = True AndAlso TB_Status(2) = TBStatus.Active Then
                    LoadTieBreak(2)
                    EnablePrintButtons(Comp.NumSessions + Comp.NumSemiFinals, Comp.OssNumHeats(Comp.NumSessions + Comp.NumSemiFinals), False)
                    FirstHeat = True
                End If
            End If

            ' Next choice is the heat just before the first NotOpenedYet heat. That is the
            ' previous heat of the same session, or the last heat of the previous session. For
            ' example, if session 3 heat 1 is the first unopened heat and session 2 has 4 heats,
            ' LoadHeat(2, 4) runs.
            If FirstHeat = False Then
                For heatcounter = 1 To Comp.LastFinal
                    For linecounter = 1 To Comp.OssNumHeats(heatcounter)
                        If Comp.OssHS(heatcounter, linecounter) = HeatStatus.NotOpenedYet Then

                            If linecounter > 1 Then
                                LoadHeat(heatcounter, linecounter - 1)
                                EnablePrintButtons(heatcounter, linecounter - 1, False)
                            Else
                                If heatcounter > 1 Then
                                    LoadHeat(heatcounter - 1, Comp.OssNumHeats(heatcounter - 1))
                                    EnablePrintButtons(heatcounter - 1, Comp.OssNumHeats(heatcounter - 1), False)
                                Else 'Can get here if the race has NumFinals only, and has been read in off the Draw Screen PrelimPart2

                                    LoadHeat(1, 1)
                                    EnablePrintButtons(1, 1, False)
                                End If
                            End If

                            FirstHeat = True
                            If FirstHeat = True Then Exit For
                        End If
                    Next
                    If FirstHeat = True Then Exit For
                Next
            End If

            ' Every heat is opened or closed here. After a completed For loop, VB leaves each
            ' counter one past its end. With LastFinal = 6 and 3 heats in session 6, heatcounter
            ' is 7 and linecounter is 4. That gives LoadHeat(6, 1) with finals and LoadHeat(6, 3)
            ' without.
            If FirstHeat = False Then
                If Comp.NumFinals > 0 Then
                    'heatcounter is set by the For loop. If this line is reached, then heatcounter - 1 is the last heat
                    LoadHeat(heatcounter - 1, 1)
                    EnablePrintButtons(heatcounter - 1, 1, False)
                Else
                    LoadHeat(heatcounter - 1, linecounter - 1)
                    EnablePrintButtons(heatcounter - 1, linecounter - 1, False)
                End If
            End If
            DisplayOssRaceNames = True
            pnl_FormDataInfo.Invalidate()
            If tpAutoTest = True Then btn_PrintAllResultsExcel.Enabled = True
            ' The switches are set up only on a first load that is not in print-only mode.
            If FirstTimeLoad = True And Not (Comp.RaceOnlyPrintEmptySS = True And Comp.DrawOnlyPrintEmptySS = True) Then
                ConfigureOssSwitches(False, False)
            End If
        Else
            ' Cancel on either dialog lands here: the open-forms bookkeeping is released before
            ' the form closes.
            ReleaseOpenForms2(Me.Name, 1, False, False, False, True, True, True)
            Me.Close()

        End If

        If ExitNow = False Then
            RePositionSessionButtonPanel()
            pnl_FormDataButtons.Refresh()
            UploadLiveStream1()
        End If

        If ExitNow = False Then
            ' Print-only mode. Every button, combo box and check box of the control panel is
            ' disabled, then only the confirmation and the print-all score sheets buttons are
            ' enabled again, and the data panel is shut off.
            If Comp.RaceOnlyPrintEmptySS = True And Comp.DrawOnlyPrintEmptySS = True Then
                btn_Ctrl.Visible = False
                DisableAllControls(pnl_FormCtrl)
                btn_ConfirmSemiAndFinals.Enabled = True
                btn_PrintPSSAll.Enabled = True

                pnl_FormData.Enabled = False

                rtbox_PrintScoreSheetsOnlyMsg.Visible = True
                rtbox_PrintScoreSheetsOnlyMsg.BringToFront()
                rtbox_PrintScoreSheetsOnlyMsg.Location = gbox_PrintPreRes.Location
                ' The width is six session print buttons plus 220 pixels. With 80-pixel buttons
                ' that is 480 + 220 = 700.
                rtbox_PrintScoreSheetsOnlyMsg.Width = (btn_PrintSession1.Width * 6) + 70 + 150
                rtbox_PrintScoreSheetsOnlyMsg.Height = gbox_PrintPreRes.Height

                rtbox_PrintScoreSheetsOnlyMsg.Font = New System.Drawing.Font("Arial", 11, FontStyle.Bold)

                rtbox_PrintScoreSheetsOnlyMsg.Text = vbNewLine + "The Draw is incomplete, numbered or empty!" + vbNewLine + vbNewLine
                rtbox_PrintScoreSheetsOnlyMsg.Text = rtbox_PrintScoreSheetsOnlyMsg.Text + "However, you can print the Score Sheets with the incomplete, numbered or empty Draw." + vbNewLine
                rtbox_PrintScoreSheetsOnlyMsg.Text = rtbox_PrintScoreSheetsOnlyMsg.Text + "You can also adjust the number of Heats and Lines for the Semi-Finals and Finals before printing." + vbNewLine + vbNewLine
                rtbox_PrintScoreSheetsOnlyMsg.Text = rtbox_PrintScoreSheetsOnlyMsg.Text + "All other functions on this screen have been disabled until the Draw is complete."
                rtbox_PrintScoreSheetsOnlyMsg.ReadOnly = True
                rtbox_PrintScoreSheetsOnlyMsg.TabStop = False
                rtbox_PrintScoreSheetsOnlyMsg.BorderStyle = BorderStyle.FixedSingle
                rtbox_PrintScoreSheetsOnlyMsg.BackColor = Color.Yellow

                ' SelectionAlignment works on the current selection, so the text is selected first
                ' to centre all of it.
                rtbox_PrintScoreSheetsOnlyMsg.SelectAll()
                rtbox_PrintScoreSheetsOnlyMsg.SelectionAlignment = HorizontalAlignment.Center

            End If

        End If


        ' Clearing both flags makes any later Shown return early and stops first-load steps from
        ' running again.
        LoadInProgres = False
        FirstTimeLoad = False

        If tpAutoTest = True Then
            ' Only test number "871" itself uses the new print format.
            If tpAutoTestNumber = "871" Then
                UseNewVersion3PrintFormat = True
            End If
        End If

        If tpAutoTest = True Then

            ' In auto-test mode these labels get fixed captions with an "x" prefix instead of the
            ' language texts.
            lbl_PrintSession1.Text = "xSession 1"
            lbl_PrintSession2.Text = "xSession 2"
            lbl_PrintSession3.Text = "xSession 3"
            lbl_PrintSession4.Text = "xSession 4"
            lbl_PrintSemiFinal.Text = "xSemiFinal"
            lbl_PrintFinals1.Text = "xFinal"
            lbl_PrintFinalsAll.Text = "xBoth Finals"

        End If

        btn_PrintIndividualEndResults.Text = "Print Individual End Results"
    End Sub
    ''' <summary>
    ''' The recursion only goes into Panel and GroupBox children, and only Button, ComboBox and
    ''' CheckBox are disabled. Other controls, such as radio buttons or text boxes, keep their
    ''' state, and so do controls inside any other kind of container.
    ''' </summary>
    Private Sub DisableAllControls(ByVal ctrlContainer As Control)
        'pass in a parent control, e.g. a GroupBox, Panel or Form,
        'MUST have all child controls belong to this parent control
        Dim ctrl As Object
        For Each ctrl In ctrlContainer.Controls
            If TypeOf (ctrl) Is Button Then
                CType(ctrl, Button).Enabled = False
            End If
            If TypeOf (ctrl) Is ComboBox Then
                CType(ctrl, ComboBox).Enabled = False
            End If
            If TypeOf (ctrl) Is CheckBox Then
                CType(ctrl, CheckBox).Enabled = False
            End If
            If TypeOf (ctrl) Is Panel Then
                'recursive
                DisableAllControls(ctrl)
            End If
            If TypeOf (ctrl) Is GroupBox Then
                'recursive
                DisableAllControls(ctrl)
            End If
        Next
    End Sub

    Private Sub frm_OSS_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Marks this screen as the active form, number 5, before the main menu items are updated.
        sp_ActiveFormNum = 5
        F0.UpdateMainMenuItems9()
        If tpAutoTest = True Then spDumpWhenBroughtToFront = False
        spSuppressRebuildOfPanels = False
    End Sub
    ''' <summary>
    ''' Everything that needs the total session count reads TotNumSessions, so this must run before
    ''' MaxUsedSessions is set in Load.
    ''' </summary>
    Private Sub InitLocalVarFromPrevForms()
        TotNumSessions = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
    End Sub
    ''' <summary>
    ''' Captions come from the language text variables. In auto-test mode many controls get fixed
    ''' short captions instead, so they stay the same whatever the language.
    ''' </summary>
    Private Sub ApplyLanguage()
        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002

        gbox_SFPopMethod.Text = txtF05T120
        rbtn_SFSeeding.Text = txtF05T121
        rbtn_SFDraw.Text = txtF05T122

        'Print Screens
        gbox_PrintPreRes.Text = txtF05T130
        If tpAutoTest = False Then
            btn_PrintSession1.Text = txtComT012
            btn_PrintSession2.Text = txtComT012
            btn_PrintSession3.Text = txtComT012
            btn_PrintSession4.Text = txtComT012
            btn_PrintSemiFinal.Text = txtComT012
            btn_PrintFinals1.Text = txtComT012
            btn_PrintFinalsAll.Text = txtComT012
        Else
            btn_PrintSession1.Text = "PR_S1"
            btn_PrintSession2.Text = "PR_S2"
            btn_PrintSession3.Text = "PR_S3"
            btn_PrintSession4.Text = "PR_S4"
            ' The semi-final and final buttons show competition session numbers. With 4 sessions,
            ' 1 semi-final and 2 finals they read PR_S5, PR_S6 and PR_S7.
            btn_PrintSemiFinal.Text = "PR_S" + CStr(Comp.NumSessions + 1)
            btn_PrintFinals1.Text = "PR_S" + CStr(Comp.NumSessions + Comp.NumSemiFinals + 1)
            btn_PrintFinalsAll.Text = "PR_S" + CStr(Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals)
        End If
        btn_Upload.Text = txtF05T131

        gbox_PrintPSS.Text = txtF05T140
        If tpAutoTest = False Then
            btn_PrintPSSAll.Text = txtF05T141
            btn_PrintPSSSemiFinalsOnly.Text = txtF05T142
            btn_PrintPSSFinalsOnly.Text = txtF05T143
            btn_PrintAddInfoSessions.Text = txtF05T161
            btn_PrintAddInfoSemiFinals.Text = txtF05T162
            btn_PrintAddInfoFinals.Text = txtF05T163
        Else
            btn_PrintPSSAll.Text = "SS_All"
            btn_PrintPSSSemiFinalsOnly.Text = "SS_SF"
            btn_PrintPSSFinalsOnly.Text = "SS_Fin"
            btn_PrintAddInfoSessions.Text = "HI_All"
            btn_PrintAddInfoSemiFinals.Text = "HI_SF"
            btn_PrintAddInfoFinals.Text = "HI_Fin"

        End If

        gbox_PrintAllResults.Text = txtF05T150
        btn_PrintAllResultsPDF.Text = txtF05T151
        btn_PrintAllResultsExcel.Text = txtF05T152

        gbox_PrintAddHeatInfo.Text = txtF05T160

        'Control
        If tpAutoTest = False Then btn_CloseHeat.Text = txtF05T200 Else btn_CloseHeat.Text = "Close_Heat"
        btn_DeleteAll.Text = txtF05T201
        btn_TestUpload.Text = txtF05T202
        If tpAutoTest = False Then btn_SortHeat.Text = txtF05T203 Else btn_SortHeat.Text = "Sort_Heat"
        If tpAutoTest = False Then chbox_CountBack.Text = txtF05T252 Else chbox_CountBack.Text = "Count_Back"

        btn_WriterHelp.Text = txtF05T205
        btn_ConfHatColor.Text = txtF05T206

        chbox_UsePP.Text = txtF05T250
        chbox_OSSTestMode.Text = txtF05T251

        chbox_AutoSave.Text = txtF05T253
        chbox_AutoUploadCurHeat.Text = txtF05T254

        chbox_AlwaysCF.Text = txtF05T255
        chbox_PosMode.Text = txtF05T256

        ttip_CtrlButton.IsBalloon = True
        ' The tooltip stays up for 20000 ms, which is 20 seconds.
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub


End Class
