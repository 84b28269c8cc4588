' Lays out and drives the competition's navigation buttons: a row of session, semifinal and final
' buttons with optional tie-break buttons between them, and under each section a row of heat
' buttons sharing its width. RePositionSessionButtonPanel sizes them from the panel width and the
' M3b.Comp counts, and the Set routines then toggle the same btn_Session and btn_Heat arrays,
' indexed from 1 by section and heat. Click handlers read section and heat numbers from each
' button's Name and call LoadHeat or LoadTieBreak. Delete-all resets the competition and saves it,
' and the hat-color handlers keep two mirrored text box sets in step with M3b.Comp.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ' Declarations related to OSS Buttons
    ' -----------------------------------

    ' With many sessions/heats/lines, it is necessary to deal with reduced labels or enter similar data again in same text box.
    ' Therefore we will keep a class level copy of this info.

    Private tbox_TeamHCN1() As TextBox
    ''' <summary>
    ''' Each array is indexed by line number from 1 to MaxUsedLines. The HCN arrays show a hat
    ''' color's name and the HCo arrays show the color as BackColor, and every handler below writes
    ''' the same value to set 1 and set 2.
    ''' </summary>
    Private tbox_TeamHCo1() As TextBox
    Private tbox_TeamHCN2() As TextBox
    Private tbox_TeamHCo2() As TextBox

    ''' <summary>
    ''' Places buttons left to right as sessions, tie break 1, semifinals, tie break 2, finals,
    ''' sized so the row fills pnl_FormDataButtons. It then puts each section's heats in a second
    ''' row under its section button and sets the panel and tie-break heights to cover both rows. It
    ''' reads TB_Exists and the M3b.Comp counts, so it must be rerun after either changes.
    ''' </summary>
    Private Sub RePositionSessionButtonPanel()
        ' For MF only, no individual support

        Dim NumHeats As Integer

        Dim ExtraHeight As Integer

        Dim NumStaticButtons As Integer
        Dim NumSections As Integer

        Dim NumStaticSections As Integer

        Dim StartX As Integer
        Dim StartY As Integer

        Dim SectionLoopVariable As Integer
        Dim HeatLoopVariable As Integer

        Dim ButtonLine As Integer

        Dim DynamicButtonY As Integer
        Dim HeatButtonX As Integer

        Dim HorizontalSpace As Single

        Dim VerSpaceSessionsToHeats As Integer
        Dim VerSpaceHeats As Integer

        Dim HorSpaceStart As Integer
        Dim HorSpaceStatic As Single
        Dim HorSpaceDynamic As Single

        Dim ButtonSpace As Integer
        Dim RestSpace As Single

        Dim ButtonWidth As Integer
        Dim ButtonWidthStatic As Integer
        Dim ButtonWidthDynamic As Integer
        Dim ButtonsHorSpaceTot As Integer

        Dim ExactButtonSpace As Single
        Dim ExactButtonWidthStatic As Single
        Dim ExactButtonWidthDynamic As Single

        If btn_Session Is Nothing Then
            ' This can happen when the form is closed directly after competition name 
            ' without any info about teams, by pressing DEL and confirming.
            Exit Sub
        End If

        ' Each existing tie break adds one half-width button between section groups, so
        ' NumStaticSections is 0, 1 or 2.
        NumStaticSections = 0
        If TB_Exists(1) = True Then
            NumStaticSections = 1
        End If

        If TB_Exists(2) = True Then
            NumStaticSections = NumStaticSections + 1
        End If

        StartY = 1
        VerSpaceSessionsToHeats = 2
        ExtraHeight = 3

        ' Sections are numbered sessions first, then semifinals, then finals, so a section number
        ' indexes btn_Session and the first dimension of btn_Heat.
        NumSections = M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals
        NumStaticButtons = NumStaticSections

        ' VerSpaceHeats starts as a 10-pixel left margin. HorSpaceDynamic is the tie-break width,
        ' HorizontalSpace the gap between buttons, both as fractions of a section button.
        ' HorSpaceStatic is the gap between heats as a fraction of a heat button.
        VerSpaceHeats = 10
        HorSpaceStatic = 0.1
        HorSpaceDynamic = 0.5
        HorizontalSpace = 0.05

        With pnl_FormDataButtons
            .Location = New System.Drawing.Point(spPanelDataMargin, spPanelDataMargin)
            .Width = pnl_FormData.Width - (2 * spPanelDataMargin)
            .BorderStyle = BorderStyle.FixedSingle
        End With

        ' Calculate button widths so that all session and tie break buttons fill the panel width

        ButtonsHorSpaceTot = pnl_FormDataButtons.Width
        ' Solves panel width minus one margin = NumSections*w + NumStaticButtons*0.5w + (all
        ' buttons - 1)*0.05w for the section width w. Example: width 1000, four sections and two
        ' tie breaks give a divisor of 4 + 1 + 0.2 + 0.1 - 0.05 = 5.25, so w = 990 / 5.25 =
        ' 188.57, rounded to 189.
        ExactButtonWidthDynamic = (ButtonsHorSpaceTot - VerSpaceHeats) / (NumSections + NumStaticButtons * HorSpaceDynamic + NumSections * HorizontalSpace + NumStaticButtons * HorizontalSpace - HorizontalSpace)
        ButtonWidthDynamic = CInt(ExactButtonWidthDynamic)
        ' Tie-break width and gap come from the rounded section width: in the example 94.5 becomes
        ' 94 (CInt rounds halves to even) and 9.45 becomes 9.
        ExactButtonWidthStatic = ButtonWidthDynamic * HorSpaceDynamic
        ButtonWidthStatic = CInt(ExactButtonWidthStatic)
        ExactButtonSpace = ButtonWidthDynamic * HorizontalSpace
        ButtonSpace = CInt(ExactButtonSpace)

        ' Adjust the start margin for the rounding of the widths

        RestSpace = VerSpaceHeats + NumSections * ExactButtonWidthDynamic + NumStaticButtons * ExactButtonWidthStatic + (NumSections + NumStaticButtons - 1) * ExactButtonSpace + VerSpaceHeats - _
            (VerSpaceHeats + NumSections * ButtonWidthDynamic + NumStaticButtons * ButtonWidthStatic + (NumSections + NumStaticButtons - 1) * ButtonSpace + VerSpaceHeats)

        ' RestSpace is the exact row length with both margins minus the same length built from
        ' rounded widths. The example gives 1010.54 - 1009 = 1.54, so the left margin becomes
        ' CInt(11.54 / 2) = 6 and the buttons end at 6 + 756 + 188 + 45 = 995.
        If RestSpace > 0 Then
            VerSpaceHeats = CInt((VerSpaceHeats + RestSpace) / 2)
        Else
            ' When rounding lengthened the row, the margin is half the original plus the negative
            ' rest, e.g. RestSpace -2.3 gives 10 - 2 - 5 = 3.
            VerSpaceHeats = VerSpaceHeats + CInt(RestSpace) - CInt(VerSpaceHeats / 2)
        End If

        ' Make all invisible. Show only those used in this competition.

        For SectionLoopVariable = 1 To TotNumSessions
            ' Every allocated session and heat button is hidden first, so buttons left from a
            ' competition with more sections or heats do not stay on screen.
            btn_Session(SectionLoopVariable).Visible = False
            For HeatLoopVariable = 1 To MaxUsedHeats
                btn_Heat(SectionLoopVariable, HeatLoopVariable).Visible = False
            Next HeatLoopVariable
        Next SectionLoopVariable
        btn_TBsBeforeSemiFinals.Visible = False
        btn_TBsBeforeFinals.Visible = False

        ' StartX is the running left edge; each placed button advances it by its own width plus
        ' ButtonSpace.
        StartX = VerSpaceHeats

        ' Loop once for sessions, then show TBs if necessary, then show SemiFinals, then TBs if n, then Finals
        ' Sessions

        For SectionLoopVariable = 1 To M3b.Comp.NumSessions
            btn_Session(SectionLoopVariable).Text = M3b.Comp.SessionDesc(SectionLoopVariable, False, False)
            btn_Session(SectionLoopVariable).Location = New System.Drawing.Point(StartX, StartY)
            btn_Session(SectionLoopVariable).Width = ButtonWidthDynamic
            btn_Session(SectionLoopVariable).Visible = True
            StartX = StartX + ButtonWidthDynamic + ButtonSpace
        Next SectionLoopVariable

        ' TB1

        If TB_Exists(1) = True Then
            If tpAutoTest = True Then
                btn_TBsBeforeSemiFinals.Text = "TB 1"
            Else
                btn_TBsBeforeSemiFinals.Text = "Tie Break"
            End If
            btn_TBsBeforeSemiFinals.Location = New System.Drawing.Point(StartX, StartY)
            btn_TBsBeforeSemiFinals.Width = ButtonWidthStatic
            btn_TBsBeforeSemiFinals.Visible = True
            StartX = StartX + ButtonWidthStatic + ButtonSpace
        End If

        ' Semi finals

        For SectionLoopVariable = M3b.Comp.NumSessions + 1 To M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals
            ' Semifinal sections continue the numbering after the sessions and sit right of the
            ' first tie-break button.
            btn_Session(SectionLoopVariable).Text = M3b.Comp.SessionDesc(SectionLoopVariable, False, False)
            btn_Session(SectionLoopVariable).Location = New System.Drawing.Point(StartX, StartY)
            btn_Session(SectionLoopVariable).Width = ButtonWidthDynamic
            btn_Session(SectionLoopVariable).Visible = True
            StartX = StartX + ButtonWidthDynamic + ButtonSpace
        Next SectionLoopVariable

        ' TB2

        If TB_Exists(2) = True Then
            If tpAutoTest = True Then
                btn_TBsBeforeFinals.Text = "TB 2"
            Else
                btn_TBsBeforeFinals.Text = "Tie Break"
            End If
            btn_TBsBeforeFinals.Location = New System.Drawing.Point(StartX, StartY)
            btn_TBsBeforeFinals.Width = ButtonWidthStatic
            btn_TBsBeforeFinals.Visible = True
            StartX = StartX + ButtonWidthStatic + ButtonSpace
        End If

        ' Finals

        For SectionLoopVariable = M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + 1 To M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals
            btn_Session(SectionLoopVariable).Text = M3b.Comp.SessionDesc(SectionLoopVariable, False, False)
            btn_Session(SectionLoopVariable).Location = New System.Drawing.Point(StartX, StartY)
            btn_Session(SectionLoopVariable).Width = ButtonWidthDynamic
            btn_Session(SectionLoopVariable).Visible = True
            StartX = StartX + ButtonWidthDynamic + ButtonSpace
        Next SectionLoopVariable

        ' Sessions button added. Now heats without width calculations.

        DynamicButtonY = StartY + btn_Session(1).Size.Height + VerSpaceSessionsToHeats

        ' btn_Session(1) is the height reference for the second row, so at least one section must
        ' exist. Each section's heats are fitted inside the horizontal span of its own section
        ' button.
        For SectionLoopVariable = 1 To NumSections
            NumHeats = M3b.Comp.OssNumHeats(SectionLoopVariable)
            ' Splits the section width into NumHeats buttons with NumHeats - 1 gaps of 10 % of a
            ' heat button. Example: width 189 and 3 heats give 189 / 3.2 = 59.06, so heats are 59
            ' wide with a 6-pixel gap, starting at X, X + 65 and X + 130 and ending at X + 189.
            ButtonWidth = CInt(ButtonWidthDynamic / (NumHeats + (NumHeats * HorSpaceStatic) - HorSpaceStatic))
            HorSpaceStart = CInt(ButtonWidth * HorSpaceStatic)
            ' A section that none of isSession, isSemiFinal or isFinal accepts gets no heat
            ' buttons.
            If M3b.Comp.isSession(SectionLoopVariable) = True Then
                For HeatLoopVariable = 1 To NumHeats
                    StartX = btn_Session(SectionLoopVariable).Location.X
                    ' Equals StartX + (heat - 1) * (ButtonWidth + gap), so heat 1 is flush with
                    ' the section button's left edge.
                    HeatButtonX = StartX + (ButtonWidth + HorSpaceStart) * (HeatLoopVariable) - (ButtonWidth + HorSpaceStart)
                    If tpAutoTest = False Then
                        btn_Heat(SectionLoopVariable, HeatLoopVariable).Text = M3b.Comp.HeatDesc(SectionLoopVariable, HeatLoopVariable, M3b.Comp.OssNumHeats(SectionLoopVariable), True, False, False, False)
                    Else
                        ' Test captions join section and heat numbers without a separator, e.g.
                        ' section 2 heat 3 shows H23.
                        btn_Heat(SectionLoopVariable, HeatLoopVariable).Text = "H" & SectionLoopVariable & HeatLoopVariable
                    End If
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Location = New System.Drawing.Point(HeatButtonX, DynamicButtonY)
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Width = ButtonWidth
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Visible = True
                Next HeatLoopVariable
            ElseIf M3b.Comp.isSemiFinal(SectionLoopVariable) = True Then
                For HeatLoopVariable = 1 To NumHeats
                    StartX = btn_Session(SectionLoopVariable).Location.X
                    HeatButtonX = StartX + (ButtonWidth + HorSpaceStart) * (HeatLoopVariable) - (ButtonWidth + HorSpaceStart)
                    If tpAutoTest = False Then
                        btn_Heat(SectionLoopVariable, HeatLoopVariable).Text = M3b.Comp.HeatDesc(SectionLoopVariable, HeatLoopVariable, M3b.Comp.OssNumHeats(SectionLoopVariable), True, False, False, False)
                    Else
                        btn_Heat(SectionLoopVariable, HeatLoopVariable).Text = "H" & SectionLoopVariable & HeatLoopVariable
                    End If
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Location = New System.Drawing.Point(HeatButtonX, DynamicButtonY)
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Width = ButtonWidth
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Visible = True
                Next HeatLoopVariable
            ElseIf M3b.Comp.isFinal(SectionLoopVariable) = True Then
                Dim NumLowerFinals = M3b.Comp.LowerFinals
                ' ButtonLine counts screen positions from the left apart from the heat number, so
                ' with 3 heats heat 3 takes position 1 and heat 1 position 3.
                ButtonLine = 0
                For HeatLoopVariable = NumHeats To 1 Step -1 ' Heats in decreasing order from left to right
                    ButtonLine = ButtonLine + 1
                    StartX = btn_Session(SectionLoopVariable).Location.X
                    HeatButtonX = StartX + (ButtonWidth + HorSpaceStart) * (ButtonLine) - (ButtonWidth + HorSpaceStart)
                    If tpAutoTest = False Then
                        btn_Heat(SectionLoopVariable, HeatLoopVariable).Text = M3b.Comp.HeatDesc(SectionLoopVariable, HeatLoopVariable, M3b.Comp.OssNumHeats(SectionLoopVariable), True, False, False, False)
                    Else
                        btn_Heat(SectionLoopVariable, HeatLoopVariable).Text = "H" & SectionLoopVariable & HeatLoopVariable
                    End If
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Location = New System.Drawing.Point(HeatButtonX, DynamicButtonY)
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Width = ButtonWidth
                    btn_Heat(SectionLoopVariable, HeatLoopVariable).Visible = True
                Next HeatLoopVariable
            End If
        Next SectionLoopVariable

        ' Both tie-break buttons span the section row, the gap and the heat row, with btn_Heat(1,
        ' 1) as the heat-height reference.
        btn_TBsBeforeSemiFinals.Height = btn_Session(1).Size.Height + VerSpaceSessionsToHeats + btn_Heat(1, 1).Size.Height
        btn_TBsBeforeFinals.Height = btn_Session(1).Size.Height + VerSpaceSessionsToHeats + btn_Heat(1, 1).Size.Height
        ' The panel fits the two rows plus the start offset above and ExtraHeight below.
        pnl_FormDataButtons.Height = StartY + btn_Session(1).Size.Height + VerSpaceSessionsToHeats + btn_Heat(1, 1).Size.Height + ExtraHeight

    End Sub

    Private Sub ResetOssButtonColors()

    End Sub

    ''' <summary>
    ''' Covers every section from 1 to sessions + semifinals + finals and leaves visibility
    ''' unchanged.
    ''' </summary>
    Private Sub SetSessionButtonsEnabled()
        Dim SectionLoopVariable As Integer

        For SectionLoopVariable = 1 To M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals
            btn_Session(SectionLoopVariable).Enabled = True
        Next SectionLoopVariable
    End Sub

    Private Sub SetSessionButtonsDisabled()
        Dim SectionLoopVariable As Integer

        For SectionLoopVariable = 1 To M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals
            btn_Session(SectionLoopVariable).Enabled = False
        Next SectionLoopVariable
    End Sub

    ''' <summary>
    ''' Only heats up to each section's OssNumHeats are shown and enabled; higher-numbered heat
    ''' buttons keep their state.
    ''' </summary>
    Private Sub SetHeatButtonsEnabled()
        Dim SectionLoopVariable As Integer
        Dim HeatLoopVariable As Integer

        For SectionLoopVariable = 1 To M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals
            For HeatLoopVariable = 1 To M3b.Comp.OssNumHeats(SectionLoopVariable)
                btn_Heat(SectionLoopVariable, HeatLoopVariable).Visible = True
                btn_Heat(SectionLoopVariable, HeatLoopVariable).Enabled = True
            Next HeatLoopVariable
        Next SectionLoopVariable
    End Sub

    ''' <summary>
    ''' Used heat buttons stay visible but cannot be clicked, unlike SetHeatButtonsInvisible, which
    ''' hides them.
    ''' </summary>
    Private Sub SetHeatButtonsDisabled()
        Dim SectionLoopVariable As Integer
        Dim HeatLoopVariable As Integer

        For SectionLoopVariable = 1 To M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals
            For HeatLoopVariable = 1 To M3b.Comp.OssNumHeats(SectionLoopVariable)
                btn_Heat(SectionLoopVariable, HeatLoopVariable).Visible = True
                btn_Heat(SectionLoopVariable, HeatLoopVariable).Enabled = False
            Next HeatLoopVariable
        Next SectionLoopVariable
    End Sub

    Private Sub SetHeatButtonsInvisible()
        Dim SectionLoopVariable As Integer
        Dim HeatLoopVariable As Integer

        For SectionLoopVariable = 1 To M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals
            For HeatLoopVariable = 1 To M3b.Comp.OssNumHeats(SectionLoopVariable)
                btn_Heat(SectionLoopVariable, HeatLoopVariable).Visible = False
            Next HeatLoopVariable
        Next SectionLoopVariable
    End Sub

    ''' <summary>
    ''' Puts an auto-sized, hidden button in slot (0, 0) of btn_Heat, a slot the layout loops never
    ''' touch since they start at 1. Message boxes then show its width for the captions 1, H 1 and
    ''' Heat 1 beside the allowed ButtonWidth, after which it is removed from the panel.
    ''' </summary>
    Private Sub ButtonArrayDescLevel(ByVal ButtonWidth As Integer, ByVal Description As String)
        ' Test how many '1' fits in margin.

        btn_Heat(0, 0) = New System.Windows.Forms.Button
        btn_Heat(0, 0).Visible = False
        btn_Heat(0, 0).Location = New System.Drawing.Point(1, 1)
        btn_Heat(0, 0).Width = 1
        btn_Heat(0, 0).AutoSize = True
        btn_Heat(0, 0).Text = "1"
        Me.pnl_FormDataButtons.Controls.Add(btn_Heat(0, 0))
        MsgBox("1 Heat Butten lengde = " & btn_Heat(0, 0).Width.ToString & ControlChars.NewLine & _
            "Tillat brukt lengde = " & ButtonWidth.ToString)
        btn_Heat(0, 0).Text = "H 1"
        Me.pnl_FormDataButtons.Controls.Add(btn_Heat(0, 0))
        MsgBox("2 Heat Butten lengde = " & btn_Heat(0, 0).Width.ToString & ControlChars.NewLine & _
            "Tillat brukt lengde = " & ButtonWidth.ToString)
        btn_Heat(0, 0).Text = "Heat 1"
        Me.pnl_FormDataButtons.Controls.Add(btn_Heat(0, 0))
        MsgBox("3 Heat Butten lengde = " & btn_Heat(0, 0).Width.ToString & ControlChars.NewLine & _
            "Tillat brukt lengde = " & ButtonWidth.ToString)
        Me.pnl_FormDataButtons.Controls.Remove(btn_Heat(0, 0))
    End Sub

    ''' <summary>
    ''' Every section button's Name holds its section number, so clicking section 5 opens heat 1 of
    ''' section 5.
    ''' </summary>
    Private Sub Handler_btn_Session_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim Msg As String
        Dim Info As String
        Dim Msg2 As String

        Msg = "Heat is open for Edit....."
        Info = "A Heat is currently open for editing." & ControlChars.NewLine & ControlChars.NewLine
        Msg2 = "That Heat must be ReClosed before you can view or add points to another Heat ."

        Dim SelectedSession As Integer

        SelectedSession = CInt(CType(Sender, Button).Name)

        LoadHeat(SelectedSession, 1)

    End Sub

    Private Sub Handler_btn_Heat_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' Local heat names as session.heat. Ex: Sender = '7.1' (name or .text to be used). Split these, convert to int
        Dim Name As String
        Dim HeatNameParts() As String
        Dim SelectedSection As Integer
        Dim SelectedHeat As Integer

        ' The Name is parsed rather than the Text, since Text is the heat description or, in test
        ' runs, a caption like H23 with no separator.
        Name = CType(Sender, Button).Name
        HeatNameParts = Name.Split(CChar("."))
        ' The Name must contain section and heat separated by a dot: 7.1 splits into 7 and 1,
        ' giving LoadHeat(7, 1). A non-numeric part makes CInt throw InvalidCastException.
        SelectedSection = CInt(HeatNameParts(0))
        SelectedHeat = CInt(HeatNameParts(1))
        LoadHeat(SelectedSection, SelectedHeat)

    End Sub

    ''' <summary>
    ''' Right clicks on heat buttons show a message only during test runs and otherwise do nothing.
    ''' </summary>
    Private Sub Handler_btn_Heat_RightClick(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If tpAutoTest = True Then
            MsgBox("Do not use.")
        End If

    End Sub

    ''' <summary>
    ''' The argument selects tie break 1 or 2, the same numbering as TB_Exists.
    ''' </summary>
    Private Sub Handler_btn_TBSession_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        LoadTieBreak(1)

    End Sub

    Private Sub Handler_btn_TBSemiFinal_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        LoadTieBreak(2)

    End Sub

    ''' <summary>
    ''' The right arrow key steps through sections: PerformClick raises the next section button's
    ''' Click, which opens its heat 1. On the last section, and for every other key, nothing
    ''' happens.
    ''' </summary>
    Private Sub Handler_btn_Session_KeyDown(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Right Then

            ' The session button's name is its section number. Open the next section, if any.
            Dim NextSection As Integer = CInt(CType(Sender, Button).Name) + 1
            If NextSection <= M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals Then
                btn_Session(NextSection).PerformClick()
            End If

        End If
    End Sub

    Private Sub btn_WriterHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WriterHelp.Click
        Dim Message As String
        Dim Message2 As String

        Message = "Specific info for the writers is not implemented yet." & ControlChars.NewLine & ControlChars.NewLine
        Message2 = "Please use 'Help - View Documentation' or 'Help - View Presentation'."

        MsgBox(Message & Message2, MsgBoxStyle.Information, "Writers help not awailable...")

    End Sub

    ''' <summary>
    ''' Wipes all race results after a typed confirmation, resets the competition so only the first
    ''' race is open, and saves the competition file.
    ''' </summary>
    Private Sub btn_DeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteAll.Click

        Dim StrQuestion1 As String
        Dim StrInfo1 As String
        Dim StrInfo2 As String

        Dim Svar As String

        Dim SectionLoopVariable As Integer
        Dim HeatLoopVariable As Integer
        Dim LineLoopVariable As Integer
        Dim RaceLoopVariable As Integer

        StrQuestion1 = "Write 'YES' and press OK to DELETE ALL Race results entered for ALL Sessions and Heats" & ControlChars.NewLine & ControlChars.NewLine
        StrInfo1 = "Please also note that you may have to reprint documents that you may have created from this screen." & ControlChars.NewLine & ControlChars.NewLine
        StrInfo2 = "Do NOT press OK unless it has been approved by the competition host or the referee." & ControlChars.NewLine

        ' The default answer is No!, so OK without editing, or Cancel, which returns an empty
        ' string, changes nothing. The lowercase comparison accepts YES, Yes and yes alike.
        Svar = InputBox(StrQuestion1 & StrInfo2, "Do you want to delete ?", "No!")


        If Svar.ToLower = "yes" Then

            M3b.Comp.OssHS(1, 1) = M14.HeatStatus.NotOpenedYet

            ReSetCtrlButtons()
            SetSessionButtonsDisabled()
            SetHeatButtonsInvisible()
            MakeOSSInvisible()
            DeleteAllRaceResults()

            ' Clears draws from section 2 onward. In Seeding draw mode every line of these
            ' sections is emptied, otherwise only semifinal and final sections, whose indices
            ' exceed NumSessions. Section 1's draw is kept in both cases.
            For SectionLoopVariable = 2 To M3b.Comp.LastFinal
                For HeatLoopVariable = 1 To M3b.Comp.OssNumHeats(SectionLoopVariable)
                    For LineLoopVariable = 1 To M3b.Comp.OssNumLines(SectionLoopVariable, HeatLoopVariable)
                        If M3b.Comp.DrawMode = "Seeding" Then
                            M3b.Comp.OssDraw(SectionLoopVariable, HeatLoopVariable, LineLoopVariable) = ""
                        ElseIf SectionLoopVariable > M3b.Comp.NumSessions Then
                            M3b.Comp.OssDraw(SectionLoopVariable, HeatLoopVariable, LineLoopVariable) = ""
                        End If
                    Next LineLoopVariable
                Next HeatLoopVariable
            Next SectionLoopVariable

            ' Both tie-break flags are cleared before the calls below, so they see a competition
            ' without tie breaks.
            TB_Exists(1) = False
            TB_Exists(2) = False

            ' All races in sections 1 to LastFinal are closed, then race 1 of heat 1 in section 1
            ' is reopened, leaving one open race as the starting point.
            For SectionLoopVariable = 1 To M3b.Comp.LastFinal
                For HeatLoopVariable = 1 To M3b.Comp.OssNumHeats(SectionLoopVariable)
                    For RaceLoopVariable = 1 To M3b.Comp.OsxNumRaces(SectionLoopVariable, HeatLoopVariable)
                        M3b.Comp.OssRS(SectionLoopVariable, HeatLoopVariable, RaceLoopVariable) = M14.RaceStatus.NotOpenedYet
                    Next RaceLoopVariable
                Next HeatLoopVariable
            Next SectionLoopVariable

            M3b.Comp.OssRS(1, 1, 1) = M14.RaceStatus.Open

            InitialMsg()
            pnl_FormDataInfo.Refresh()
            RegistrateUserInput()
            WriteTB1TB2ToClass()

            ' The file is written after all in-memory resets, so an exception earlier in this
            ' branch leaves the saved file as it was.
            WriteCompFile(M12.sp_CompFileName)

        End If

    End Sub

    ''' <summary>
    ''' Opens the hat color dialog for all used lines. On OK, each line's name and color are copied
    ''' from M3b.Comp into both text box sets, so the dialog's choices are taken from M3b.Comp.
    ''' Unlike the single-line handler below, it does not write the competition file.
    ''' </summary>
    Private Sub btn_ConfHatColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConfHatColor.Click

        ' Refresh HeatCol variabler

        Dim HatSelectionForm As frm_ConfHatCols
        Dim DialogR As DialogResult

        Dim line As Integer

        HatSelectionForm = New frm_ConfHatCols("ThisComp", MaxUsedLines)

        DialogR = HatSelectionForm.ShowDialog

        ' DialogR is read before Dispose, so the result is still usable after the form is
        ' released.
        HatSelectionForm.Dispose()

        If DialogR = Windows.Forms.DialogResult.OK Then

            For line = 1 To MaxUsedLines
                tbox_TeamHCN1(line).Text = M3b.Comp.OSSTPIHatColName(line)
                tbox_TeamHCN2(line).Text = M3b.Comp.OSSTPIHatColName(line)
                tbox_TeamHCo1(line).BackColor = M3b.Comp.OSSTPIHatColor(line)
                tbox_TeamHCo2(line).BackColor = M3b.Comp.OSSTPIHatColor(line)
            Next line

            RegistrateUserInput()

        End If

    End Sub

    ''' <summary>
    ''' The text box's Name is its line number. Arrays are reference types, so the chooser can fill
    ''' the one-element arrays it is given. On OK, index 0 of each is read back, stored in both text
    ''' box sets and in M3b.Comp for that line, and saved to the competition file.
    ''' </summary>
    Private Sub Handler_OSSHatColor_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' Sender is a textbox. Means a HatCol color is chosen in choice class.
        ' This sub is to open this choice class

        Dim tboxThisLine As Integer
        Dim HCF As frm_PreDefCols
        Dim DR As DialogResult
        Dim HCN(0) As String  ' HatColor Names
        Dim HCSC(0) As String
        Dim HCC(0) As System.Drawing.Color

        tboxThisLine = CInt(CType(Sender, TextBox).Name)

        HCF = New frm_PreDefCols("Choose", HCN, HCSC, HCC)

        DR = HCF.ShowDialog

        HCF.Dispose()

        ' Update choice in class
        If DR = Windows.Forms.DialogResult.OK Then

            ' HCSC(0) goes only to M3b.Comp; no text box shows the short code.
            tbox_TeamHCN1(tboxThisLine).Text = HCN(0)
            tbox_TeamHCN2(tboxThisLine).Text = HCN(0)
            M3b.Comp.OSSTPIHatColName(tboxThisLine) = HCN(0)
            M3b.Comp.OSSTPIHatColShortCode(tboxThisLine) = HCSC(0)
            tbox_TeamHCo1(tboxThisLine).BackColor = HCC(0)
            tbox_TeamHCo2(tboxThisLine).BackColor = HCC(0)
            M3b.Comp.OSSTPIHatColor(tboxThisLine) = HCC(0)

            RegistrateUserInput()
            WriteCompFile(M12.sp_CompFileName)

        End If

    End Sub

    ''' <summary>
    ''' Whichever line text box raised the event, all four boxes of that line get the arrow cursor;
    ''' the sender's Name must be the line number.
    ''' </summary>
    Private Sub Handler_HatColorCursor(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Line As Integer

        Line = CInt(CType(sender, TextBox).Name)

        tbox_TeamHCN1(Line).Cursor = Cursors.Arrow
        tbox_TeamHCo1(Line).Cursor = Cursors.Arrow
        tbox_TeamHCN2(Line).Cursor = Cursors.Arrow
        tbox_TeamHCo2(Line).Cursor = Cursors.Arrow

    End Sub

End Class
