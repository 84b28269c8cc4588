Option Explicit On

Partial Public Class frm_OSS
    Inherits Form


#Region " Main Load Routine "

    ''' <summary>
    ''' Rebuilds the score sheet for heat H of stage S. Columns run left to right in this order:
    ''' first team name column, race entry/sum pairs (or one totals column in totals-only mode), PP,
    ''' Totals, CF, GT, tie-break, Pos, then a mirrored team name column. Fields and buttons are
    ''' then set for the heat's status.
    ''' </summary>
    Private Sub LoadHeat(ByVal S As Integer, ByVal H As Integer)
        ' Entry log. It is paired with the exit log at the end of the method, which passes False.
        If tp_FormsTestOSS Then Call LogActiveSubOSS(True, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod.Name, S, H)

        'Detach it from Main form to improve the action speed of the form paintings
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, False, 0)

        ' Redraw stays suspended until the matching SendMessage near the end. Every path through
        ' this method reaches it, so an Exit Sub added before that point would leave the MDI
        ' client without repainting. These two values must be set first, because the Active branch
        ' reads CurrentlyDisplayedSession/Heat and not S and H.
        CurrentlyDisplayedSession = S
        CurrentlyDisplayedHeat = H
        pnl_PaintS = S  'Sessions m_SessNum number, making it a global variable.
        pnl_PaintH = H  'Sessions m_HeatNum number, making it a global variable.
        Dim t As Integer
        Dim LineCount As Integer
        Dim i As Integer
        'Integer variables used to compute the panel offset
        Dim xsizeCol01 As Integer
        'Temporary integer variable used to store a work value
        Dim tempLength As Integer
        Dim n As Integer    'Macro-subset of the Race matrix, Heat race number
        Dim k As Integer
        Dim NumCheckedBoxes As Integer
        Dim V1 As Integer, V2 As Integer
        Dim r As Integer
        Dim v As Integer = 0
        Dim x As Integer

        'Assign a starting TabIndex above 1000 to the controls of the Data Info panel
        For Each ctrl As Control In pnl_FormDataInfo.Controls
            v = v + 1
            ' Data info panel controls get 1001, 1002, ... so they follow the sheet's own tab
            ' sequence. That sequence starts at 1 in the Active branch and must stay below 1001
            ' for the order to hold.
            ctrl.TabIndex = 1000 + v
        Next

        ResetOpenCloseButtonStatus(S, H)

        'Display the R button with the NotViewed Color for TB1 and TB2
        btn_TBsBeforeSemiFinals.BackColor = ColorButtonPanelNotViewed
        btn_TBsBeforeFinals.BackColor = ColorButtonPanelNotViewed

        'Display a R Button with a NotViewedColor
        For LineCount = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            ' Every stage and heat button is reset first, so only the displayed session and heat
            ' keep the viewed color.
            btn_Session(LineCount).BackColor = ColorButtonPanelNotViewed
            For t = 1 To Comp.OSSNumHeats(LineCount)
                btn_Heat(LineCount, t).BackColor = ColorButtonPanelNotViewed
            Next t
        Next

        'Display a Session R Button with a special ViewedColor
        btn_Session(S).BackColor = ColorButtonPanelViewed
        'Display a Heat R Button with a special ViewedColor
        btn_Heat(S, H).BackColor = ColorButtonPanelViewed

        'First Form Step: hides the touch buttons.
        If TB_Exists(1) Then pnl_TB(1).Visible = False
        If TB_Exists(2) Then pnl_TB(2).Visible = False

        MakeOSSInvisible()
        'make pnl_FormDataInfo and pnl_HeatHeading visible
        pnl_FormDataInfo.Visible = True
        lbl_HS.Visible = True
        lbl_HeatHeading1.Visible = True
        lbl_HeatHeading2.Visible = True

        ' Guarantees one identification option is selected, with option 1 as the default.
        If Not rbtn_TeamID1(1).Checked And Not rbtn_TeamID2(1).Checked And Not rbtn_TeamID3(1).Checked And Not rbtn_TeamID4(1).Checked Then
            rbtn_TeamID1(1).Checked = True
        End If

        'X3: Final team width after resizing
        'X1: x coord of the first HC row of data (reinitialized in ResizeRaceWidth procedure)
        X3 = 165   'Arrange columns at minimum width of 165 

        'Fix the X3 at the lenght of the longest registered unit name text for the heat.
        For LineCount = 1 To Comp.OSSNumLines(S, H)
            ' X3 never drops below 165 and grows to the widest unit name in the heat. For example,
            ' names measuring 140 and 210 give X3 = 210.
            tempLength = FindControlLength2(tbox_TeamID1(LineCount), Comp.UnitName(Comp.OSSDraw(S, H, LineCount)))
            If X3 < tempLength Then X3 = tempLength
        Next

        'Display all the textboxes in rows 1 and 2, then align them to the left
        For LineCount = 1 To Comp.OSSNumLines(S, H)

            tbox_TeamID1(LineCount).Visible = True
            tbox_TeamID1(LineCount).ReadOnly = True
            tbox_TeamID1(LineCount).TabStop = False
            tbox_TeamID2(LineCount).Visible = True
            tbox_TeamID2(LineCount).ReadOnly = True
            tbox_TeamID2(LineCount).TabStop = False


            tbox_TeamHCN1(LineCount).Visible = True
            tbox_TeamHCN1(LineCount).ReadOnly = True
            tbox_TeamHCN1(LineCount).TabStop = False
            tbox_TeamHCo1(LineCount).Visible = True
            tbox_TeamHCo1(LineCount).ReadOnly = True
            tbox_TeamHCo1(LineCount).TabStop = False
            tbox_TeamHCN2(LineCount).Visible = True
            tbox_TeamHCN2(LineCount).ReadOnly = True
            tbox_TeamHCN2(LineCount).TabStop = False
            tbox_TeamHCo2(LineCount).Visible = True
            tbox_TeamHCo2(LineCount).ReadOnly = True
            tbox_TeamHCo2(LineCount).TabStop = False

            tbox_TeamID1(LineCount).Width = X3
            tbox_TeamID2(LineCount).Width = X3

            ' CInt rounds halves to even, so X3 = 165 gives 82 per half. The two halves then span
            ' 164 pixels, one short of the name box.
            tbox_TeamHCN1(LineCount).Width = CInt(X3 / 2)
            tbox_TeamHCN2(LineCount).Width = CInt(X3 / 2)
            tbox_TeamHCN1(LineCount).Location = New Point(X1, tbox_TeamHCN1(LineCount).Location.Y)
            tbox_TeamHCN2(LineCount).Location = New Point(X1, tbox_TeamHCN2(LineCount).Location.Y)

            'Align the Name Textbox with the TeamID Textbox
            tbox_TeamHCo1(LineCount).Width = CInt(X3 / 2)
            tbox_TeamHCo2(LineCount).Width = CInt(X3 / 2)
            tbox_TeamHCo1(LineCount).Location = New Point(X1 + CInt(X3 / 2), tbox_TeamHCo1(LineCount).Location.Y)
            tbox_TeamHCo2(LineCount).Location = New Point(X1 + CInt(X3 / 2), tbox_TeamHCo2(LineCount).Location.Y)

        Next

        'The X-pos of the column just after the last RRS column is = X-pos of the last RRS column +  Compacted RRS width + Extra space
        'set xsizeCol01 at the level of the first race column
        xsizeCol01 = tbox_TeamID1(1).Location.X + X3 + X4

        FindAngledRaceNameStartPoint()

        If Not Comp.TotalsOnly = True Then
            'Display all the RRE-RRS columns
            For n = 1 To Comp.OsxNumRaces(S, H)
                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    tbox_RRE(n, LineCount).Visible = True
                    tbox_RRE(n, LineCount).Location = New Point(xsizeCol01, tbox_RRE(n, LineCount).Location.Y)
                    tbox_RRS(n, LineCount).Visible = True
                    tbox_RRS(n, LineCount).Location = New Point(xsizeCol01 + X5 + X6, tbox_RRS(n, LineCount).Location.Y)
                Next
                xsizeCol01 = xsizeCol01 + X7 + X8
            Next
        End If

        ' Race columns are hidden but still reserve half their width each, plus one extra half,
        ' before the totals column. For example, 4 races with X7 + X8 = 60 put the totals column
        ' 150 pixels right of the name column.
        If Comp.TotalsOnly = True Then
            'Each race column takes half of the adjusted width
            For n = 1 To Comp.OsxNumRaces(S, H)
                xsizeCol01 = xsizeCol01 + CInt((X7 + X8) / 2)

            Next
            xsizeCol01 = xsizeCol01 + CInt((X7 + X8) / 2)

            For LineCount = 1 To Comp.OSSNumLines(S, H)
                tbox_TRRE(LineCount).Visible = True
                tbox_TRRE(LineCount).Location = New Point(xsizeCol01, tbox_TRRE(LineCount).Location.Y)
            Next

            xsizeCol01 = xsizeCol01 + X7 + X8

        End If

        ' Optional columns take space only when enabled, so every later column shifts left when
        ' one is off.
        If Comp.OSSUsePP(S, H) = True Then
            For LineCount = 1 To Comp.OSSNumLines(S, H)
                tbox_PP(LineCount).Visible = True
                tbox_PP(LineCount).Location = New Point(xsizeCol01, tbox_PP(LineCount).Location.Y)
            Next
            xsizeCol01 = xsizeCol01 + X7 + X8
        End If

        For LineCount = 1 To Comp.OSSNumLines(S, H)
            tbox_Totals(LineCount).Visible = True
            tbox_Totals(LineCount).Location = New Point(xsizeCol01, tbox_Totals(LineCount).Location.Y)
        Next
        xsizeCol01 = xsizeCol01 + X7 + X8

        If Comp.hasCF(S) = True Then
            For LineCount = 1 To Comp.OSSNumLines(S, H)
                tbox_CF(LineCount).Visible = True
                tbox_CF(LineCount).Location = New Point(xsizeCol01, tbox_CF(LineCount).Location.Y)
            Next
            xsizeCol01 = xsizeCol01 + X7 + X8
        End If

        If Comp.hasGT(S) = True Then
            For LineCount = 1 To Comp.OSSNumLines(S, H)
                tbox_GT(LineCount).Visible = True
                tbox_GT(LineCount).Location = New Point(xsizeCol01, tbox_GT(LineCount).Location.Y)
            Next
            xsizeCol01 = xsizeCol01 + X7 + X8
        End If

        ' t now holds the highest tie-break group number on this heat. It stays 0 when no
        ' tie-break section is shown, and the later t = 1 checks depend on that.
        t = 0

        If Comp.isLastOverallSession(S) = True Then
            If Comp.TBeF(H) = True Then
                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    ' A group value above 0 marks the line as part of a tie-break group.
                    If GPC_StrToInt(Comp.TBeFGroup(H, LineCount)) > 0 Then
                        cbox_TBeF(LineCount).Visible = True
                        ' Text and group are written even for hidden rows, so every row's controls
                        ' carry the stored values.
                        cbox_TBeF(LineCount).Text = Comp.TBeFPos(H, LineCount)
                        lbl_TBeF(LineCount).Visible = True
                        lbl_TBeF(LineCount).Enabled = True
                        lbl_TBeF(LineCount).Text = Comp.TBeFGroup(H, LineCount)
                        If t < CInt(lbl_TBeF(LineCount).Text) Then t = CInt(lbl_TBeF(LineCount).Text)
                    Else
                        cbox_TBeF(LineCount).Visible = False
                        cbox_TBeF(LineCount).Text = Comp.TBeFPos(H, LineCount)
                        lbl_TBeF(LineCount).Visible = False
                        lbl_TBeF(LineCount).Text = Comp.TBeFGroup(H, LineCount)
                    End If
                Next LineCount

                'make the Tie Break comboboxes unsearchable
                For i = 1 To Comp.OSSNumLines(S, H)
                    ' DropDown style lets Text be assigned freely while the item lists are rebuilt
                    ' and restored. The Active branch switches to DropDownList only afterwards.
                    cbox_TBeF(i).DropDownStyle = ComboBoxStyle.DropDown
                Next i

                For i = 1 To Comp.OSSNumLines(S, H)

                    If GPC_StrToInt(Comp.TBeFGroup(H, i)) > 0 Then
                        NumCheckedBoxes = 0
                        cbox_TBeF(i).Items.Clear()
                        cbox_TBeF(i).Items.Add("".ToString)

                        For k = 1 To Comp.OSSNumLines(S, H)
                            ' Grouping compares the raw group text, not the parsed number. Each
                            ' list holds a blank entry plus 1..N, where N is the number of lines
                            ' sharing this group. For example, three lines in group "2" give "",
                            ' "1", "2", "3".
                            If Comp.TBeFGroup(H, i) = Comp.TBeFGroup(H, k) Then
                                NumCheckedBoxes = NumCheckedBoxes + 1
                                cbox_TBeF(i).Items.Add(NumCheckedBoxes.ToString)
                            End If
                        Next k
                        ' Restores the stored position after the item list was cleared and
                        ' refilled.
                        cbox_TBeF(i).Text = Comp.TBeFPos(H, i)
                    End If
                Next i

                If tpTB0 = True Then
                    For LineCount = 1 To Comp.OSSNumLines(S, H)
                        If GPC_StrToInt(Comp.TBeFGroup(H, LineCount)) > 0 Then cbox_TBeF(LineCount).Text = Comp.TBeFPos(H, LineCount)
                    Next LineCount
                End If

                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    lbl_TBeF(LineCount).ForeColor = Color.Black
                Next LineCount

                If tpAutoTest Then lbl_TBeF(0).Location = New Point(xsizeCol01, tbox_Totals(1).Location.Y - 50)

                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    cbox_TBeF(LineCount).Location = New Point(xsizeCol01, cbox_TBeF(LineCount).Location.Y)
                    ' The group label sits 0.7 * X7 right of the combobox. For example, X7 = 50
                    ' gives 35 pixels.
                    lbl_TBeF(LineCount).Location = New Point(CInt(xsizeCol01 + 0.7 * X7), lbl_TBeF(LineCount).Location.Y)
                Next
                xsizeCol01 = xsizeCol01 + X7 + X8
                If tpAutoTest Then lbl_TBeF(0).Visible = True
            End If
        End If

        For LineCount = 1 To Comp.OSSNumLines(S, H)
            tbox_Pos(LineCount).Visible = True
            tbox_Pos(LineCount).Location = New Point(xsizeCol01, tbox_Pos(LineCount).Location.Y)
        Next LineCount
        xsizeCol01 = xsizeCol01 + X7 + X8

        For LineCount = 1 To Comp.OSSNumLines(S, H)
            tbox_TeamID2(LineCount).Location = New Point(xsizeCol01, tbox_TeamID2(LineCount).Location.Y)
            tbox_TeamHCo2(LineCount).Location = New Point(xsizeCol01, tbox_TeamHCo2(LineCount).Location.Y)
            ' In the second name column, the HCo box takes the left half and HCN the right half.
            ' This is the reverse of the first column.
            tbox_TeamHCN2(LineCount).Location = New Point(xsizeCol01 + CInt(tbox_TeamID2(LineCount).Width / 2), tbox_TeamHCN2(LineCount).Location.Y)

        Next LineCount

        'Assign heading of pages to the two tabs relative to a Session Draw:
        'Two different titles for a session run in different park sectors
        If Comp.isSession(S) Then
            ' Only sessions carry the session description in front of the heat description.
            lbl_HeatHeading1.Text = Comp.SessionDesc(S, False, False) & ", " & Comp.HeatDesc(S, H, Comp.OSSNumHeats(S), True, False, True, False)
        ElseIf Comp.isSemiFinal(S) Then
            'same title for a Semifinal run in different park sectors
            lbl_HeatHeading1.Text = Comp.HeatDesc(S, H, Comp.OSSNumHeats(S), True, False, True, False)
        ElseIf Comp.isFinal(S) Then
            lbl_HeatHeading1.Text = Comp.HeatDesc(S, H, Comp.OSSNumHeats(S), True, False, True, False)
        End If

        lbl_HeatHeading2.Text = lbl_HeatHeading1.Text

        ' Right-aligns the copied heading to the right edge of the second name column.
        V1 = tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - FindLabelWidth(lbl_HeatHeading1)
        V2 = lbl_HeatHeading1.Location.Y
        lbl_HeatHeading2.Location = New Point(V1, V2)

        'Set the Heats and Final R Button Coord: the button is put at X = 0 pixels to align its colum to Pos1 column
        'and to the right at Heat + 25 rows.

        xbtn_ViewResults(1).Location = New Point(tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.X, tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.Y + Y5)

        xbtn_ViewResults(2).Location = New Point(tbox_TeamID2(Comp.OSSNumLines(S, H)).Location.X, tbox_TeamID2(Comp.OSSNumLines(S, H)).Location.Y + Y5)

        'The rest of the RBC buttons are under the secondary teams naming columns
        'The are 2 fictitious columns (vertically moved in pairs from each secondary team columns one) used for 
        '               the trough race func button

        xbtn_ViewResults(1).Width = tbox_TeamID1(Comp.OSSNumLines(S, H)).Width
        xbtn_ViewResults(2).Width = tbox_TeamID2(Comp.OSSNumLines(S, H)).Width

        For n = 1 To Comp.OsxNumRaces(S, H)
            ' Each close button sits Y5 below the last line, under its race's entry column.
            btn_CloseRace(n).Location = New Point(tbox_RRE(n, 1).Location.X, tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.Y + Y5)
        Next

        ' Placed even when not in totals-only mode; visibility is decided per status below.
        btn_CloseTotals.Location = New Point(tbox_TRRE(1).Location.X, tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.Y + Y5)

        xbtn_TestFill1Race(1).Location = New Point(tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.X, tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestFillAllRaces(1).Location = New Point(tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.X + 10 + xbtn_TestFill1Race(1).Width, tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestCloseHeat(1).Location = New Point(tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.X + 10 + xbtn_TestFill1Race(1).Width + 10 + xbtn_TestFillAllRaces(1).Width, tbox_TeamID1(Comp.OSSNumLines(S, H)).Location.Y + Y5 + Y5)
        ' Right-side test buttons are laid out right to left from the column's right edge with 10
        ' pixel gaps. Left-side ones are laid out left to right.
        xbtn_TestFill1Race(2).Location = New Point(tbox_TeamID2(Comp.OSSNumLines(S, H)).Location.X + tbox_TeamID2(Comp.OSSNumLines(S, H)).Width - xbtn_TestFill1Race(2).Width, tbox_TeamID2(Comp.OSSNumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestFillAllRaces(2).Location = New Point(xbtn_TestFill1Race(2).Location.X - 10 - xbtn_TestFillAllRaces(2).Width, tbox_TeamID2(Comp.OSSNumLines(S, H)).Location.Y + Y5 + Y5)
        xbtn_TestCloseHeat(2).Location = New Point(xbtn_TestFillAllRaces(2).Location.X - 10 - xbtn_TestCloseHeat(2).Width, tbox_TeamID2(Comp.OSSNumLines(S, H)).Location.Y + Y5 + Y5)

        'Display the OSS data.
        'First set the sequence of reading of the controls (Lower panel only)
        SetTPIID(S, H, 1)

        ' Values are filled only after every column has been positioned.
        If Not Comp.TotalsOnly = True Then
            For n = 1 To Comp.OsxNumRaces(S, H)
                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    tbox_RRE(n, LineCount).Text = Comp.OSSRRE(S, H, n, LineCount)
                    tbox_RRS(n, LineCount).Text = Comp.OSSRRS(S, H, n, LineCount)
                Next LineCount
            Next n
        Else
            For LineCount = 1 To Comp.OSSNumLines(S, H)
                tbox_TRRE(LineCount).Text = Comp.OSSTRRE(S, H, LineCount)
            Next LineCount
        End If

        For LineCount = 1 To Comp.OSSNumLines(S, H)
            If Comp.OSSUsePP(S, H) Then tbox_PP(LineCount).Text = Comp.OSSPP(S, H, LineCount)
            tbox_Totals(LineCount).Text = Comp.OSSTotal(S, H, LineCount)

            If Comp.hasCF(S) Then tbox_CF(LineCount).Text = Comp.OSSCF(S, H, LineCount)
            If Comp.hasGT(S) Then tbox_GT(LineCount).Text = Comp.OSSGT(S, H, LineCount)
            tbox_Pos(LineCount).Text = Comp.OSSPos(S, H, LineCount)

        Next LineCount


        Select Case Comp.OssHS(S, H)
            Case HeatStatus.Closed, HeatStatus.ClosedSorted
                'Display the CB used for Post Processing with or without a checked status
                'Set chbox_UsePP.Enabled to false because it shouldn't be changed
                'We are processing a closed heat:
                chbox_UsePP.Visible = True
                ' A closed heat shows its PP choice but does not allow changing it.
                chbox_UsePP.Enabled = False
                chbox_UsePP.Checked = Comp.OSSUsePP(S, H)

                'Set the panel background as closed, the status label to red and put a closed message
                pnl_FormDataInfo.BackColor = ColorPanelClosed
                lbl_HS.ForeColor = Color.Red
                ' Closed text first; a sorted heat replaces it on the next line.
                lbl_HS.Text = txtF05T313
                'Fix the common heading name in the middle of the sheet
                If Comp.OssHS(S, H) = HeatStatus.ClosedSorted Then lbl_HS.Text = txtF05T314

                'Find the central point of the HeatID entries and put the lbl_HS label around that point
                'Set the offset 
                V1 = CInt((tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - X1) / 2) - CInt(FindLabelWidth(lbl_HS) / 2) + X1
                V2 = lbl_HeatHeading1.Location.Y
                ' Centers the status label over the span from X1 to the right edge of the second
                ' name column. For example, X1 = 10, right edge 910 and label width 120 give V1 =
                ' 400.
                lbl_HS.Location = New Point(V1, V2)
                'Make the hc list survey headers not visible
                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    tbox_TeamHCN1(LineCount).Visible = False
                    tbox_TeamHCo1(LineCount).Visible = False
                    tbox_TeamHCN2(LineCount).Visible = False
                    tbox_TeamHCo2(LineCount).Visible = False

                Next

                If Comp.TotalsOnly Then
                    For LineCount = 1 To Comp.OSSNumLines(S, H)
                        tbox_TRRE(LineCount).BackColor = ColorInputBoxClosed
                        tbox_TRRE(LineCount).ReadOnly = True
                        tbox_TRRE(LineCount).TabStop = False
                    Next

                Else

                    'Display the data in the RRE textboxes
                    For n = 1 To Comp.OsxNumRaces(S, H)
                        For LineCount = 1 To Comp.OSSNumLines(S, H)
                            tbox_RRE(n, LineCount).BackColor = ColorInputBoxClosed
                            tbox_RRE(n, LineCount).ReadOnly = True
                            tbox_RRE(n, LineCount).TabStop = False
                            tbox_RRS(n, LineCount).BackColor = ColorSumBoxClosed
                        Next

                    Next n

                End If

                ' Runs over every prepared race button, not only this heat's races. Buttons left
                ' visible by a heat with more races are hidden too.
                For n = 1 To PreparedOSSRaces
                    btn_CloseRace(n).Visible = False
                    btn_CloseTotals.Visible = False
                Next

                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    If Comp.OSSUsePP(S, H) Then
                        tbox_PP(LineCount).ReadOnly = True
                        tbox_PP(LineCount).TabStop = False
                        tbox_PP(LineCount).BackColor = ColorInputBoxClosed
                    End If
                    ' On a second double final, the Totals background keeps whatever it already
                    ' had; this holds in both closed and open states.
                    If Comp.isSecondDblFinal(S) = False Then tbox_Totals(LineCount).BackColor = ColorSumBoxClosed
                    If Comp.hasCF(S) Then tbox_CF(LineCount).BackColor = ColorSumBoxClosed
                    If Comp.hasGT(S) Then tbox_GT(LineCount).BackColor = ColorSumBoxClosed
                    tbox_Pos(LineCount).BackColor = ColorSumBoxClosed

                Next LineCount

                If Comp.isLastOverallSession(S) = True Then
                    If Comp.TBeF(H) = True Then

                        For LineCount = 1 To Comp.OSSNumLines(S, H)
                            cbox_TBeF(LineCount).DropDownStyle = ComboBoxStyle.DropDown
                            cbox_TBeF(LineCount).Enabled = False
                        Next

                        ' With a single tie-break group, the group labels take the panel color in
                        ' place of the black set above.
                        If t = 1 Then
                            For LineCount = 1 To Comp.OSSNumLines(S, H)
                                lbl_TBeF(LineCount).ForeColor = ColorPanelClosed
                            Next LineCount
                        End If
                    End If
                End If

                xbtn_ViewResults(1).Visible = True
                xbtn_ViewResults(1).Enabled = True
                xbtn_ViewResults(2).Visible = True
                xbtn_ViewResults(2).Enabled = True
                btn_SortHeat.Visible = True
                ' Sorting is offered once: only a Closed heat can be sorted, and a ClosedSorted
                ' one cannot.
                If Comp.OssHS(S, H) = HeatStatus.Closed Then
                    btn_SortHeat.Enabled = True
                End If
                If Comp.OssHS(S, H) = HeatStatus.ClosedSorted Then
                    btn_SortHeat.Enabled = False
                End If

            Case HeatStatus.Active
                'Display the CB used for Post Processing with or without a checked status
                ' Comp.OSSUsePP(S, H) VALUE Indicates if PPounts will be used in this stage of the competition (TRUE = with PP)
                Dim sketchID As Integer
                chbox_UsePP.Visible = True
                chbox_UsePP.Enabled = True
                chbox_UsePP.Checked = Comp.OSSUsePP(S, H)

                'Set the panel background as open, the status label to green and put an open message
                pnl_FormDataInfo.BackColor = ColorPanelOpen
                lbl_HS.ForeColor = Color.Green
                lbl_HS.Text = txtF05T312
                'Find the central point of the HeatID entries and put the lbl_HS label around that point
                'Set the offset 
                V1 = CInt((tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - X1) / 2) - CInt(FindLabelWidth(lbl_HS) / 2) + X1
                V2 = lbl_HeatHeading1.Location.Y
                lbl_HS.Location = New Point(V1, V2)

                pnl_TeamID(1).Visible = True
                'Place the data in the TeamID and HCs area
                'Set HC Id Col Labels and their items invisible/visible according to Options 1 - 4
                If Comp.OSSTPIIDType > 1 Then SetTPIID(S, H, Comp.OSSTPIIDType)

                If Not Comp.TotalsOnly = True Then
                    For n = 1 To Comp.OsxNumRaces(S, H)
                        For LineCount = 1 To Comp.OSSNumLines(S, H)
                            ' Entry box state for each race is set further down by the race column
                            ' routines.
                            tbox_RRS(n, LineCount).BackColor = ColorSumBoxOpen
                        Next LineCount
                    Next n
                Else

                    'First place in red the TextBoxes to be filled in
                    For LineCount = 1 To Comp.OSSNumLines(S, H)

                        tbox_TRRE(LineCount).BackColor = ColorInputBoxOpen
                    Next LineCount

                End If

                For n = 1 To Comp.OsxNumRaces(S, H)

                Next

                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    If Comp.OSSUsePP(S, H) Then
                        tbox_PP(LineCount).ReadOnly = False
                        tbox_PP(LineCount).TabStop = True
                        tbox_PP(LineCount).BackColor = ColorInputBoxOpen
                    End If
                    If Comp.isSecondDblFinal(S) = False Then tbox_Totals(LineCount).BackColor = ColorSumBoxOpen
                    If Comp.hasCF(S) Then tbox_CF(LineCount).BackColor = ColorSumBoxOpen
                    If Comp.hasGT(S) Then tbox_GT(LineCount).BackColor = ColorSumBoxOpen

                    ' Re-reads the position already written above.
                    tbox_Pos(LineCount).Text = Comp.OSSPos(S, H, LineCount)
                    tbox_Pos(LineCount).BackColor = ColorSumBoxOpen

                Next LineCount

                If Comp.isLastOverallSession(S) = True Then
                    If Comp.TBeF(H) = True Then

                        For LineCount = 1 To Comp.OSSNumLines(S, H)
                            ' While the heat is open, positions can only be picked from the listed
                            ' values.
                            cbox_TBeF(LineCount).DropDownStyle = ComboBoxStyle.DropDownList
                            cbox_TBeF(LineCount).Enabled = True
                        Next

                        If t = 1 Then
                            For LineCount = 1 To Comp.OSSNumLines(S, H)
                                lbl_TBeF(LineCount).ForeColor = ColorPanelOpen
                            Next LineCount
                        End If
                    End If
                End If

                'Test Procedure: ban from the release version: displays the test buttons
                If Comp.OSSTestMode = True Then
                    xbtn_TestFill1Race(1).Visible = True
                    xbtn_TestFill1Race(2).Visible = True
                    xbtn_TestFillAllRaces(1).Visible = True
                    xbtn_TestFillAllRaces(2).Visible = True
                    xbtn_TestCloseHeat(1).Visible = True
                    xbtn_TestCloseHeat(2).Visible = True
                End If

                xbtn_ViewResults(1).Visible = True
                xbtn_ViewResults(2).Visible = True

                btn_SortHeat.Visible = True
                ' Sorting stays unavailable while the heat is open.
                btn_SortHeat.Enabled = False

                'First: open the right Race Column which will be open for scoring: hide/display every Race Column CloseX button

                If Not Comp.TotalsOnly = True Then
                    'Each race shoudl be closed independently: the button has to shift to the current open column of every Heat Race
                    sketchID = OpenRaceNum2(S, H)
                    ' OpenRaceNum2 gives the race currently open for scoring. Earlier races are
                    ' shown closed and later ones not yet opened. For example, 3 of 5 closes races
                    ' 1-2, opens 3 and leaves 4-5 not opened. With 0 the race columns keep the
                    ' state set above.
                    If sketchID > 0 Then
                        For n = 1 To sketchID - 1
                            SetRaceColumnClose(S, H, n, False)
                        Next n
                        SetRaceColumnOpen(S, H, sketchID)
                        'Set invisble and disabled the close buttons which are located after the current open race
                        For n = sketchID + 1 To Comp.OsxNumRaces(S, H)
                            SetRaceColumnNotOpenedYet(S, H, n, False)
                        Next n
                    End If
                Else
                    sketchID = OpenRaceNum2(S, H)
                    ' In totals-only mode, 0 means no scoring is open. All totals boxes are locked
                    ' and the close button is hidden.
                    If sketchID = 0 Then
                        'No open race: all the fields are locked

                        For LineCount = 1 To Comp.OSSNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            tbox_TRRE(LineCount).ReadOnly = True
                            tbox_TRRE(LineCount).TabStop = False
                            tbox_TRRE(LineCount).BackColor = ColorInputBoxClosed
                        Next

                        btn_CloseTotals.Visible = False

                    Else
                        'All the fields are enabled
                        For LineCount = 1 To Comp.OSSNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            tbox_TRRE(LineCount).ReadOnly = False
                            tbox_TRRE(LineCount).TabStop = True
                            tbox_TRRE(LineCount).BackColor = ColorInputBoxOpen
                        Next
                        btn_CloseTotals.Visible = True
                        btn_CloseTotals.Enabled = True
                    End If
                End If


                'Close X uitton management
                If Comp.TotalsOnly Then
                    ' Totals-only mode has a single close button and needs its own adjustment
                    ' routine.
                    AdjustHeatBottomButtonsTO(S, H)
                Else
                    AdjustHeatBottomButtons(S, H)
                End If

                'Sets TabIndex values for RRE, RRS, PP textboxes
                'Starts a new cycle for all the RRE textboxes by resetting TabIndex to 0
                x = 0
                If Not Comp.TotalsOnly = True Then
                    For n = 1 To Comp.OsxNumRaces(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                        For LineCount = 1 To Comp.OSSNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            'Cycle that adds 1 unit to x at every cycle
                            x = x + 1
                            ' Tab order runs down one race column, then to that race's close
                            ' button, then to the next race. For example, 2 races and 8 lines give
                            ' RRE(1,*) = 1-8, CloseRace(1) = 9, RRE(2,*) = 10-17, CloseRace(2) =
                            ' 18, and PP = 19-26.
                            tbox_RRE(n, LineCount).TabIndex = x
                        Next LineCount
                        x = x + 1
                        btn_CloseRace(n).TabIndex = x
                    Next n
                Else
                    For LineCount = 1 To Comp.OSSNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                        x = x + 1
                        tbox_TRRE(LineCount).TabIndex = x
                    Next LineCount
                    x = x + 1
                    btn_CloseTotals.TabIndex = x
                End If

                For LineCount = 1 To Comp.OSSNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                    'Cycle that adds 1 unit to x at every cycle
                    x = x + 1
                    ' PP indexes are assigned even when PP is unused. Hidden boxes are skipped by
                    ' Tab, so the numbers do no harm.
                    tbox_PP(LineCount).TabIndex = x
                Next LineCount


            Case HeatStatus.NotOpenedYet
                'Disable the Use PP Checkclock.
                'this is the first access to the Heat

                'Do not display the CB used for Post Processing with or without a checked status
                'Set Post Check Box.enabled to false because it shouldn't be changed
                chbox_UsePP.Visible = False
                chbox_UsePP.Enabled = False
                ' A heat not yet opened never shows a PP choice, and the box is left unchecked.
                chbox_UsePP.Checked = False

                pnl_FormDataInfo.BackColor = ColorPanelStart
                lbl_HS.ForeColor = Color.DarkGray
                lbl_HS.Text = txtF05T311
                'Find the central point of the HeatID entries and put the lbl_HS label around that point
                'Set the offset 
                V1 = CInt((tbox_TeamID2(1).Location.X + tbox_TeamID2(1).Width - X1) / 2) - CInt(FindLabelWidth(lbl_HS) / 2) + X1
                V2 = lbl_HeatHeading1.Location.Y
                lbl_HS.Location = New Point(V1, V2)

                'Make the hc list survey headers not visible
                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    tbox_TeamHCN1(LineCount).Visible = False
                    tbox_TeamHCo1(LineCount).Visible = False
                    tbox_TeamHCN2(LineCount).Visible = False
                    tbox_TeamHCo2(LineCount).Visible = False
                Next LineCount

                'Display the RRE textboxes without a default data
                If Comp.TotalsOnly Then
                    For LineCount = 1 To Comp.OSSNumLines(S, H)
                        tbox_TRRE(LineCount).BackColor = ColorInputBoxClosed
                        tbox_TRRE(LineCount).ReadOnly = True
                        tbox_TRRE(LineCount).TabStop = False
                    Next LineCount
                Else
                    For n = 1 To Comp.OsxNumRaces(S, H)
                        For LineCount = 1 To Comp.OSSNumLines(S, H)
                            tbox_RRE(n, LineCount).BackColor = ColorInputBoxStart
                            tbox_RRE(n, LineCount).ReadOnly = True
                            ' Nothing can be entered before the heat is opened.
                            tbox_RRE(n, LineCount).TabStop = False
                            'Then set background colors for the rest of the controls (they cannot be filled anyway)
                            tbox_RRS(n, LineCount).BackColor = ColorSumBoxStart
                        Next LineCount
                    Next n
                End If

                'If the Heat is not opened yet then make every CloseRace button invisible
                For n = 1 To PreparedOSSRaces
                    ' Same wide range as the closed case, so no close button stays visible.
                    btn_CloseRace(n).Visible = False
                    btn_CloseTotals.Visible = False
                Next

                For LineCount = 1 To Comp.OSSNumLines(S, H)
                    If Comp.OSSUsePP(S, H) = True Then
                        tbox_PP(LineCount).ReadOnly = True
                        tbox_PP(LineCount).TabStop = False
                        tbox_PP(LineCount).BackColor = ColorInputBoxStart
                    End If

                    'Set all the Totals, Crew Factor and Gold tie textboxes as not-open as well as the Pos one
                    tbox_Totals(LineCount).BackColor = ColorSumBoxStart
                    tbox_Totals(LineCount).ReadOnly = True
                    tbox_Totals(LineCount).TabStop = False
                    If Comp.hasCF(S) Then
                        tbox_CF(LineCount).BackColor = ColorSumBoxStart
                    End If
                    If Comp.hasGT(S) Then
                        tbox_GT(LineCount).BackColor = ColorSumBoxStart
                    End If
                    tbox_Pos(LineCount).BackColor = ColorSumBoxStart
                Next LineCount

                btn_SortHeat.Visible = True
                btn_SortHeat.Enabled = False

        End Select

        'Reset counter to 10
        r = 10

        v = 1
        x = 1

        ' Sums are hidden only during automatic test runs.
        If tpAutoTest Then
            If HideSums Then DoHideSums()
        End If

        'Re-attach it from Main form
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, True, 0)

        'Refresh that form (herited from the main form)
        MyMdiClient.Refresh()

        'Step4: set the focus to the first textbox which should be filled in (tab order 1)
        Select Case Comp.OssHS(S, H)
            Case HeatStatus.Closed, HeatStatus.ClosedSorted
                lbl_HS.Focus()
            ' Focus is set only after redraw resumes. Closed and not-opened heats park focus on
            ' the status label because they have no editable field.
            Case HeatStatus.Active
                'Move the focus to the first enabled Totals textbox
                PosFirstFree()
            Case HeatStatus.NotOpenedYet
                lbl_HS.Focus()
        End Select

        'Var used to detech which unit is actually displayed
        DisplayedUnit = "Heat"
        'Method used for test pourpouse: enable a string buildup with every OSS Heat control general information

        DumpOssControlsCoordinates()

        If tp_FormsTestOSS Then Call LogActiveSubOSS(False, Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, Reflection.MethodBase.GetCurrentMethod.Name, S, H)

    End Sub

#End Region

End Class
