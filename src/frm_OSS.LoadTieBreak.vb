' Shows the tie break panels, dumps control positions for automated tests, and manages the online
' score sheet's team ID display, results reset and heat bottom buttons. LoadTieBreak switches the
' view from a heat to tie break panel 1 or 2, sets DisplayedUnit to "TieBreak", and then calls
' DumpOssControlsCoordinates. That method dispatches on DisplayedUnit to the heat or the tie break
' writer, and both writers do nothing unless tpAutoTest is set. SetTPIID and the team ID handlers
' keep the paired ID text boxes and Comp's stored ID settings in step, and write the comp file
' after each change. AdjustHeatBottomButtons derives its button states from how many result
' entries each race of a heat holds.
Imports System.IO

Partial Public Class frm_OSS
    Inherits Form

#Region "-- Tie Break Preparation"
    ''' <summary>
    ''' Takes xPanel as 1 or 2; any other value changes only the shared state, the heat buttons and
    ''' the bottom buttons, because each Select and If below only handles 1 and 2.
    ''' </summary>
    Private Sub LoadTieBreak(ByVal xPanel As Integer)

        ' --- hide the Use PP check box
        chbox_UsePP.Visible = False
        chbox_UsePP.Enabled = False

        ' --- no more heat displayed
        CurrentlyDisplayedSession = 0

        ' CurrentlyDisplayedTB tells DumpOssControlsCoordinatesTieBreak which tie break's controls
        ' to write out.
        CurrentlyDisplayedTB = xPanel

        ' --- reset background colors of all session and heat buttons
        For h = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            btn_Session(h).BackColor = ColorButtonPanelNotViewed
            For s = 1 To Comp.OssNumHeats(h)
                btn_Heat(h, s).BackColor = ColorButtonPanelNotViewed
            Next
        Next

        ' --- set ColorButtonPanelViewed for the Selected TB
        Select Case xPanel
            Case 1
                btn_TBsBeforeSemiFinals.BackColor = ColorButtonPanelViewed
                btn_TBsBeforeFinals.BackColor = ColorButtonPanelNotViewed
            Case 2
                btn_TBsBeforeFinals.BackColor = ColorButtonPanelViewed
                btn_TBsBeforeSemiFinals.BackColor = ColorButtonPanelNotViewed
        End Select

        ' --- select and show correct Tie Break
        pnl_FormDataInfo.Visible = False

        ' Each other panel is hidden only when TB_Exists reports it, so a panel that was never
        ' built is not touched.
        If xPanel = 1 Then
            If TB_Exists(1) = True Then pnl_TB(1).Visible = True
            If TB_Exists(2) = True Then pnl_TB(2).Visible = False
        End If
        If xPanel = 2 Then
            If TB_Exists(2) = True Then pnl_TB(2).Visible = True
            If TB_Exists(1) = True Then pnl_TB(1).Visible = False
        End If
        ' The selected panel is made visible whatever TB_Exists says for it.
        pnl_TB(xPanel).Visible = True

        ' --- Adjust Colors (depends on Open or Closed) 
        Select Case TB_Status(xPanel)
            Case TBStatus.Active
                lbl_TB_Status(xPanel).Text = "Open"
                lbl_TB_Status(xPanel).ForeColor = Color.Green
                pnl_TB(xPanel).Enabled = True
                pnl_TB(xPanel).BackColor = ColorPanelOpen
            Case TBStatus.Closed
                lbl_TB_Status(xPanel).Text = "Closed"
                lbl_TB_Status(xPanel).ForeColor = Color.Red
                ' A closed tie break disables each position combo box one by one and leaves the
                ' panel's own Enabled value unchanged, so anything else on the panel keeps its
                ' current state.
                For g = 1 To TB_NumGroups(xPanel)
                    For t = 1 To TB_NumTPIinGroups(xPanel, g)
                        cbox_TB_Pos(xPanel, g, t).Enabled = False
                    Next
                Next
                pnl_TB(xPanel).BackColor = ColorPanelClosed
        End Select

        ' --- adjust visibility of command buttons
        btn_OpenHeat.Visible = False
        ' Opening, closing and sorting apply to heats, so these buttons are hidden while a tie
        ' break is shown.
        btn_CloseHeat.Visible = False
        btn_SortHeat.Visible = False
        xbtn_TestCloseHeat(1).Enabled = False
        xbtn_TestCloseHeat(2).Enabled = False

        ' --- reposition and resize the Tie Break Panel to overlie the existing Layout
        RePositionTBPanel(xPanel)

        '  --- remember that the current panel shows a Tie Break
        DisplayedUnit = "TieBreak"

        '  --- Dumps the current status of CoordinatesOfTheOSSComponents into a txt file for use in the debugging software
        '       written to the file D:\AutoTestTemp\ControlCoordinatesFormOSS.txt
        DumpOssControlsCoordinates()

    End Sub
    ''' <summary>
    ''' Routes the coordinate dump by DisplayedUnit, so callers must set that value first, as
    ''' LoadTieBreak does just before its call; an unknown value only shows a message box and writes
    ''' nothing.
    ''' </summary>
    Private Sub DumpOssControlsCoordinates()
        '  --- Dumps the current status of CoordinatesOfTheOSSComponents into a txt file for use in the debugging software
        '       written to the file D:\AutoTestTemp\ControlCoordinatesFormOSS.txt

        Select Case DisplayedUnit
            Case "Heat"
                DumpOssControlsCoordinatesHeat()

            Case "TieBreak"
                DumpOssControlsCoordinatesTieBreak()

            Case Else
                MsgBox("Invalid DisplayedUnit = " & DisplayedUnit)

        End Select
    End Sub
    ''' <summary>
    ''' Writes, for the displayed heat, the screen centre of each penalty point box and each TBeF
    ''' combo box as one text line per control, and replaces the file on each call.
    ''' </summary>
    Private Sub DumpOssControlsCoordinatesHeat()

        ' The dump runs only during automated testing.
        If tpAutoTest = False Then Exit Sub

        ' --- Dumps the current status of CoordinatesOfTheOSSComponents into a txt file for use in the debugging software
        '       written to the file D:\AutoTestTemp\ControlCoordinatesFormOSS.txt

        Dim linesInUse As Integer

        ' The StreamWriter is opened with a path only, so it overwrites the file each time, and
        ' the Using block closes it even if a control lookup throws.
        Using xstr_Writer As New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormOSS.txt")

            Dim xpt_PointToStore As Point
            Dim xstr_LineOfText As String

            ' --- one time only description lines
            Dim xlng_X_Coordinate(Comp.OssNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)) As Integer
            Dim xlng_Y_Coordinate(Comp.OssNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)) As Integer
            xstr_Writer.WriteLine("This file holds the current Coordinates for TextBoxes and ComboBoxes located in the OSS (the Online Score Sheet)")
            xstr_Writer.WriteLine()
            xstr_Writer.WriteLine("Name of the Control                                                   X         Y")
            xstr_Writer.WriteLine()


            ' ********** Coordinates for Penalty Points
            xstr_Writer.WriteLine("********** Coordinates for Penalty Points")
            ' CurrentlyDisplayedSession and CurrentlyDisplayedHeat must still name a valid heat
            ' here; LoadTieBreak sets the session to 0 but routes its dump to the tie break writer
            ' instead.
            For linesInUse = 1 To Comp.OssNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                ' -- centre of the control in screen coordinates
                xpt_PointToStore = New Point(tbox_PP(linesInUse).Width / 2, tbox_PP(linesInUse).Height / 2)
                ' PointToScreen turns the control-relative centre into screen coordinates, which a
                ' test tool can use to click the control.
                xlng_X_Coordinate(linesInUse) = tbox_PP(linesInUse).PointToScreen(xpt_PointToStore).X
                xlng_Y_Coordinate(linesInUse) = tbox_PP(linesInUse).PointToScreen(xpt_PointToStore).Y
                xstr_LineOfText = "tbox_PP(" & linesInUse & ")".PadRight(70, " ")
                ' Strings.Left cuts the text before each appended number to at most 70 and then 80
                ' characters; if the text is shorter, it is kept whole.
                xstr_LineOfText = Strings.Left(xstr_LineOfText, 70) & xlng_X_Coordinate(linesInUse).ToString.PadRight(10, " ")
                xstr_LineOfText = Strings.Left(xstr_LineOfText, 80) & xlng_Y_Coordinate(linesInUse).ToString
                xstr_Writer.WriteLine(xstr_LineOfText)
            Next
            xstr_Writer.WriteLine()

            ' ********** Coordinates for TBeF
            xstr_Writer.WriteLine("********** Coordinates for TBeF")
            ' Same layout as the penalty point section, applied to the TBeF combo boxes of each
            ' line.
            For linesInUse = 1 To Comp.OssNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                ' -- centre of the control in screen coordinates
                xpt_PointToStore = New Point(cbox_TBeF(linesInUse).Width / 2, cbox_TBeF(linesInUse).Height / 2)
                xlng_X_Coordinate(linesInUse) = cbox_TBeF(linesInUse).PointToScreen(xpt_PointToStore).X
                xlng_Y_Coordinate(linesInUse) = cbox_TBeF(linesInUse).PointToScreen(xpt_PointToStore).Y
                xstr_LineOfText = "cbox_TBeF(" & linesInUse & ")".PadRight(70, " ")
                xstr_LineOfText = Strings.Left(xstr_LineOfText, 70) & xlng_X_Coordinate(linesInUse).ToString.PadRight(10, " ")
                xstr_LineOfText = Strings.Left(xstr_LineOfText, 80) & xlng_Y_Coordinate(linesInUse).ToString
                xstr_Writer.WriteLine(xstr_LineOfText)
            Next
            xstr_Writer.WriteLine()

        End Using

    End Sub
    ''' <summary>
    ''' Writes the screen centres of the position combo boxes and OK buttons of the displayed tie
    ''' break only, taking the group and slot counts from the array bounds rather than from the tie
    ''' break's own counts.
    ''' </summary>
    Private Sub DumpOssControlsCoordinatesTieBreak()
        If tpAutoTest = False Then Exit Sub

        Dim xxpt_Point2Store As Point
        Dim linesInUse, xxx As Integer
        Dim xstr_LineOfText As String
        Dim xlng_XCoorTieBreakOK2 As Integer
        Dim xlng_YCoorTieBreakOK2 As Integer
        ' The first dimension of cbox_TB_Pos selects tie break 1 or 2, so dimensions 1 and 2 give
        ' the largest group index and slot index to scan.
        Dim lnmax As Integer = cbox_TB_Pos.GetUpperBound(1)
        Dim lsmax As Integer = cbox_TB_Pos.GetUpperBound(2)

        ' --- Dumps the current status of CoordinatesOfTheOSSComponents into a txt file for use in the debugging software
        '       written to the file D:\AutoTestTemp\ControlCoordinatesFormOSS.txt
        Using xstr_Writer As New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormOSS.txt")

            ' The arrays are indexed by slot (xxx) and reused for every group; each value is
            ' written out right after it is computed, so the overwriting loses nothing.
            Dim xxlng_X_Coord(lsmax) As Integer
            Dim xxlng_Y_Coord(lsmax) As Integer

            ' --- Coordinates for TB 1
            If CurrentlyDisplayedTB = 1 Then
                ' The section heading is written only if the first position box of tie break 1
                ' exists.
                If cbox_TB_Pos(1, 1, 1) IsNot Nothing Then
                    xstr_Writer.WriteLine("********** Coordinates for TB 1")
                End If
                For linesInUse = 1 To lnmax
                    For xxx = 1 To lsmax
                        ' Array slots that were never filled with a control are Nothing and are
                        ' skipped, so only real combo boxes produce lines.
                        If cbox_TB_Pos(1, linesInUse, xxx) IsNot Nothing Then
                            xxpt_Point2Store = New Point(cbox_TB_Pos(1, linesInUse, xxx).Width / 2, cbox_TB_Pos(1, linesInUse, xxx).Height / 2)
                            xxlng_X_Coord(xxx) = cbox_TB_Pos(1, linesInUse, xxx).PointToScreen(xxpt_Point2Store).X
                            xxlng_Y_Coord(xxx) = cbox_TB_Pos(1, linesInUse, xxx).PointToScreen(xxpt_Point2Store).Y

                            xstr_LineOfText = "cbox_TB_Pos(" & linesInUse & "," & xxx & ")".PadRight(70, " ")
                            xstr_LineOfText = Strings.Left(xstr_LineOfText, 70) & xxlng_X_Coord(xxx).ToString.PadRight(10, " ")
                            xstr_LineOfText = Strings.Left(xstr_LineOfText, 80) & xxlng_Y_Coord(xxx).ToString
                            xstr_Writer.WriteLine(xstr_LineOfText)
                        End If
                    Next
                    ' The OK button of each group is written after that group's position boxes, so
                    ' each group's lines stay together.
                    If btn_TieBreakOK2(1, linesInUse) IsNot Nothing Then
                        xxpt_Point2Store = New Point(btn_TieBreakOK2(1, linesInUse).Width / 2, btn_TieBreakOK2(1, linesInUse).Height / 2)
                        xlng_XCoorTieBreakOK2 = btn_TieBreakOK2(1, linesInUse).PointToScreen(xxpt_Point2Store).X
                        xlng_YCoorTieBreakOK2 = btn_TieBreakOK2(1, linesInUse).PointToScreen(xxpt_Point2Store).Y

                        xstr_LineOfText = "btn_TieBreakOK(" & linesInUse & ")".PadRight(70, " ")
                        xstr_LineOfText = Strings.Left(xstr_LineOfText, 70) & xlng_XCoorTieBreakOK2.ToString.PadRight(10, " ")
                        xstr_LineOfText = Strings.Left(xstr_LineOfText, 80) & xlng_YCoorTieBreakOK2.ToString
                        xstr_Writer.WriteLine(xstr_LineOfText)
                    End If
                Next
                xstr_Writer.WriteLine()
            End If

            ' --- Coordinates for TB 2
            If CurrentlyDisplayedTB = 2 Then
                If cbox_TB_Pos(2, 1, 1) IsNot Nothing Then
                    xstr_Writer.WriteLine("********** Coordinates for TB 2")
                End If
                For linesInUse = 1 To lnmax
                    For xxx = 1 To lsmax
                        If cbox_TB_Pos(2, linesInUse, xxx) IsNot Nothing Then
                            xxpt_Point2Store = New Point(cbox_TB_Pos(2, linesInUse, xxx).Width / 2, cbox_TB_Pos(2, linesInUse, xxx).Height / 2)
                            xxlng_X_Coord(xxx) = cbox_TB_Pos(2, linesInUse, xxx).PointToScreen(xxpt_Point2Store).X
                            xxlng_Y_Coord(xxx) = cbox_TB_Pos(2, linesInUse, xxx).PointToScreen(xxpt_Point2Store).Y

                            xstr_LineOfText = "cbox_TB_Pos(" & linesInUse & "," & xxx & ")".PadRight(70, " ")
                            xstr_LineOfText = Strings.Left(xstr_LineOfText, 70) & xxlng_X_Coord(xxx).ToString.PadRight(10, " ")
                            xstr_LineOfText = Strings.Left(xstr_LineOfText, 80) & xxlng_Y_Coord(xxx).ToString
                            xstr_Writer.WriteLine(xstr_LineOfText)
                        End If
                    Next
                    If btn_TieBreakOK2(2, linesInUse) IsNot Nothing Then
                        xxpt_Point2Store = New Point(btn_TieBreakOK2(2, linesInUse).Width / 2, btn_TieBreakOK2(2, linesInUse).Height / 2)
                        xlng_XCoorTieBreakOK2 = btn_TieBreakOK2(2, linesInUse).PointToScreen(xxpt_Point2Store).X
                        xlng_YCoorTieBreakOK2 = btn_TieBreakOK2(2, linesInUse).PointToScreen(xxpt_Point2Store).Y

                        xstr_LineOfText = "btn_TieBreakOK(" & linesInUse & ")".PadRight(70, " ")
                        xstr_LineOfText = Strings.Left(xstr_LineOfText, 70) & xlng_XCoorTieBreakOK2.ToString.PadRight(10, " ")
                        xstr_LineOfText = Strings.Left(xstr_LineOfText, 80) & xlng_YCoorTieBreakOK2.ToString
                        xstr_Writer.WriteLine(xstr_LineOfText)
                    End If
                Next
                xstr_Writer.WriteLine()
            End If

        End Using

    End Sub
    ''' <summary>
    ''' Hides every per-line and per-race control up to the prepared counts, which may exceed the
    ''' displayed heat's lines and races, so controls left from a larger heat are hidden too.
    ''' </summary>
    Private Sub MakeOSSInvisible()

        ' Upper bound is PreparedOSSLines, the number of line controls built, not the line count
        ' of any one heat.
        For i As Integer = 1 To PreparedOSSLines
            lbl_HS.Visible = False
            lbl_HeatHeading1.Visible = False
            lbl_HeatHeading2.Visible = False

            pnl_TeamID(1).Visible = False
            tbox_TeamID1(i).Visible = False
            tbox_TeamID2(i).Visible = False
            tbox_TeamHCN1(i).Visible = False
            tbox_TeamHCo1(i).Visible = False
            tbox_TeamHCN2(i).Visible = False
            tbox_TeamHCo2(i).Visible = False
            tbox_TRRE(i).Visible = False
            tbox_PP(i).Visible = False

            tbox_Totals(i).Visible = False
            tbox_CF(i).Visible = False
            tbox_GT(i).Visible = False
            cbox_TBeF(i).Visible = False
            lbl_TBeF(i).Visible = False
            tbox_Pos(i).Visible = False
        Next

        ' --- Make All Invisible
        For r = 1 To PreparedOSSRaces
            For i = 1 To PreparedOSSLines
                tbox_RRE(r, i).Visible = False
                tbox_RRS(r, i).Visible = False
            Next
            btn_CloseRace(r).Visible = False
        Next
        btn_CloseTotals.Visible = False

        ' The test and view buttons exist in pairs, index 1 and 2, and both copies are hidden.
        xbtn_ViewResults(1).Visible = False
        xbtn_ViewResults(2).Visible = False
        xbtn_TestFill1Race(1).Visible = False
        xbtn_TestFill1Race(2).Visible = False
        xbtn_TestFillAllRaces(1).Visible = False
        xbtn_TestFillAllRaces(2).Visible = False
        xbtn_TestCloseHeat(1).Visible = False
        xbtn_TestCloseHeat(2).Visible = False

    End Sub
    ''' <summary>
    ''' Clears every stored race result, total and position for all sessions, heats and lines,
    ''' resets the heat statuses, and then saves the comp file once at the end.
    ''' </summary>
    Private Sub DeleteAllRaceResults()

        For Sess As Integer = 1 To TotNumSessions
            For Heat As Integer = 1 To Comp.OssNumHeats(Sess)
                For Line As Integer = 1 To Comp.OssNumLines(Sess, Heat)
                    ' Both the element and the second result value of each race are cleared for
                    ' the line.
                    For Race As Integer = 1 To Comp.OsxNumRaces(Sess, Heat)
                        Comp.OssRRE(Sess, Heat, Race, Line) = ""
                        Comp.OssRRS(Sess, Heat, Race, Line) = ""
                    Next
                    ' Session 1 heat 1 becomes the active heat and every other heat is marked not
                    ' opened; this is set inside the line loop, so a heat with zero lines keeps
                    ' its old status.
                    If Sess = 1 And Heat = 1 Then
                        Comp.OssHS(Sess, Heat) = HeatStatus.Active
                    Else
                        Comp.OssHS(Sess, Heat) = HeatStatus.NotOpenedYet
                    End If

                    ' Penalty points are cleared only for heats set to use them; other heats keep
                    ' their stored value.
                    If Comp.OssUsePP(Sess, Heat) = True Then Comp.OssPP(Sess, Heat, Line) = ""
                    Comp.OssTotal(Sess, Heat, Line) = ""
                    Comp.OssCF(Sess, Heat, Line) = ""
                    Comp.OssGT(Sess, Heat, Line) = ""
                    Comp.OssPos(Sess, Heat, Line) = ""
                Next
            Next
        Next
        WriteCompFile(sp_CompFileName)
    End Sub
    ''' <summary>
    ''' Reacts only to a visible radio button that has become checked, which skips the event raised
    ''' when a button is unchecked.
    ''' </summary>
    Private Sub Handler_xrbtn_TeamID_Click(sender As Object, e As EventArgs)

        If CType(sender, System.Windows.Forms.RadioButton).Checked = False Then Exit Sub
        If CType(sender, System.Windows.Forms.RadioButton).Visible = False Then Exit Sub

        Dim ses, heat As Integer

        ' --- show TPI IDs of the kind selected
        ses = CurrentlyDisplayedSession
        heat = CurrentlyDisplayedHeat

        ' The radio button's Name is stored as the ID type and passed to SetTPIID as the type
        ' number.
        Comp.OSSTPIIDType = CType(sender, System.Windows.Forms.RadioButton).Name
        SetTPIID(ses, heat, Comp.OSSTPIIDType)
        ' The chosen ID type is saved to the comp file at once.
        WriteCompFile(sp_CompFileName)
    End Sub
    ''' <summary>
    ''' Fills both team ID columns of heat H in session S with the chosen ID kind: 1 unit names, 2
    ''' riding colours, 3 hat colour names and colours, 4 custom IDs.
    ''' </summary>
    Private Sub SetTPIID(ByVal S As Integer, ByVal H As Integer, ByVal IDType As Integer)
        ' --- this is not a click handler!! 

        ' --- show TPI IDs of the given kind

        Select Case IDType
            Case 1
                ' The heading text depends on whether the competition is individual, pair or team;
                ' any other type shows an error box but still fills the lines.
                Select Case Comp.Type
                    Case "Ind"
                        lbl_TeamID(1).Text = txtF05T340
                    Case "Pair"
                        lbl_TeamID(1).Text = txtF05T341
                    Case "Team"
                        lbl_TeamID(1).Text = txtF05T342
                    Case Else
                        MsgBox("Error in SetTPIID")
                End Select
                For Line As Integer = 1 To Comp.OssNumLines(S, H)
                    tbox_TeamID1(Line).BringToFront()
                    tbox_TeamID2(Line).BringToFront()
                    ' OssDraw maps the heat line to a unit index, and UnitName gives that unit's
                    ' name, so both columns show the drawn unit.
                    tbox_TeamID1(Line).Text = Comp.UnitName(Comp.OssDraw(S, H, Line))
                    tbox_TeamID2(Line).Text = Comp.UnitName(Comp.OssDraw(S, H, Line))
                    tbox_TeamID1(Line).ReadOnly = True
                    tbox_TeamID2(Line).ReadOnly = True
                    tbox_TeamID1(Line).TabStop = False
                    tbox_TeamID2(Line).TabStop = False
                Next
            Case 2
                lbl_TeamID(1).Text = txtF05T343
                For Line As Integer = 1 To Comp.OssNumLines(S, H)
                    ' BringToFront puts these boxes above the hat colour boxes drawn at the same
                    ' place, so the z-order decides which ID kind is seen.
                    tbox_TeamID1(Line).BringToFront()
                    tbox_TeamID2(Line).BringToFront()
                    tbox_TeamID1(Line).Text = Comp.OssRidingColor(S, H, Line)
                    tbox_TeamID2(Line).Text = Comp.OssRidingColor(S, H, Line)
                    tbox_TeamID1(Line).ReadOnly = True
                    tbox_TeamID2(Line).ReadOnly = True
                    tbox_TeamID1(Line).TabStop = False
                    tbox_TeamID2(Line).TabStop = False
                Next
            Case 3
                lbl_TeamID(1).Text = txtF05T344
                For Line As Integer = 1 To Comp.OssNumLines(S, H)
                    ' Hat colour names and colours are looked up by line only, so every heat shows
                    ' the same hat for a given line number.
                    tbox_TeamHCN1(Line).BringToFront()
                    tbox_TeamHCN2(Line).BringToFront()
                    tbox_TeamHCo1(Line).BringToFront()
                    tbox_TeamHCo2(Line).BringToFront()
                    tbox_TeamHCN1(Line).Text = Comp.OSSTPIHatColName(Line)
                    tbox_TeamHCN2(Line).Text = Comp.OSSTPIHatColName(Line)
                    tbox_TeamHCo1(Line).BackColor = Comp.OSSTPIHatColor(Line)
                    tbox_TeamHCo2(Line).BackColor = Comp.OSSTPIHatColor(Line)
                Next
            Case 4
                lbl_TeamID(1).Text = txtF05T345
                For Line As Integer = 1 To Comp.OssNumLines(S, H)
                    tbox_TeamID1(Line).BringToFront()
                    tbox_TeamID2(Line).BringToFront()
                    tbox_TeamID1(Line).Text = Comp.OSSTPICustomID(Line)
                    tbox_TeamID2(Line).Text = Comp.OSSTPICustomID(Line)
                    ' Only custom IDs are editable and reachable with Tab; the other kinds are
                    ' read-only and skipped by Tab.
                    tbox_TeamID1(Line).ReadOnly = False
                    tbox_TeamID2(Line).ReadOnly = False
                    tbox_TeamID1(Line).TabStop = True
                    tbox_TeamID2(Line).TabStop = True
                Next
        End Select

        ' Checks the radio button for the given kind so the selection matches the ID shown;
        ' nothing is checked for a type outside 1 to 4.
        If IDType = 1 Then rbtn_TeamID1(1).Checked = True
        If IDType = 2 Then rbtn_TeamID2(1).Checked = True
        If IDType = 3 Then rbtn_TeamID3(1).Checked = True
        If IDType = 4 Then rbtn_TeamID4(1).Checked = True

        PosFirstFree()
    End Sub
    ''' <summary>
    ''' Keeps the two team ID columns equal while the user types a custom ID, stores it in Comp, and
    ''' saves the comp file.
    ''' </summary>
    Private Sub Handler_xtbox_TeamID_TextChanged(sender As Object, e As EventArgs)

        Dim xstr_ControlName As String
        Dim xstr_CoordinateArray() As String
        Dim xlng_Column As Integer
        Dim xlng_Line As Integer

        ' Only the box being typed in goes on; setting the other box's text below raises its
        ' TextChanged, but that box is not focused, so the event stops there and does not loop.
        If CType(sender, System.Windows.Forms.TextBox).Focused = False Then Exit Sub
        ' one of the two TpiID values changed, the other one needs to follow

        ' --- which of the two controls on the form has the text that changed?
        xstr_ControlName = CType(sender, System.Windows.Forms.TextBox).Name

        ' --- extract the array Indexes from the all too convenient Control Name
        xstr_CoordinateArray = xstr_ControlName.Split(".")
        xlng_Column = CInt(xstr_CoordinateArray(0))
        xlng_Line = CInt(xstr_CoordinateArray(1))

        '   this is the ID Type 4 which can have two different values
        Select Case xlng_Column
            Case 1
                tbox_TeamID2(xlng_Line).Text = tbox_TeamID1(xlng_Line).Text
            Case 2
                tbox_TeamID1(xlng_Line).Text = tbox_TeamID2(xlng_Line).Text
        End Select
        ' --- in any case this is custom 
        Comp.OSSTPICustomID(xlng_Line) = tbox_TeamID1(xlng_Line).Text
        Comp.OSSTPICustomIDUsed = True

        ' --- nothing to do when these textboxes change except register the change and write the comp file
        Call RegistrateUserInput()
        WriteCompFile(sp_CompFileName)
    End Sub


    ''' <summary>
    ''' Sets the enabled state of the test, view, close and sort buttons of heat H from how complete
    ''' each race's entered elements are.
    ''' </summary>
    Private Sub AdjustHeatBottomButtons(ByVal S As Integer, ByVal H As Integer)

        ' --- Modifies the Heat Panel buttons depending on how complete the race results are

        '--- all defaults
        Dim xbln_Race_NoData_Yet As Boolean = False
        Dim xbln_tpi_PoolFull As Boolean = False
        Dim xbln_Race_OK As Boolean = False
        Dim xlng_X As Integer
        Dim bTBeF, bShoTBeF, bEnTBeF As Boolean

        ' Tie break info for a final (TBeF) is fetched only for the last overall session; bEnTBeF
        ' is read further down only under the same test.
        If Comp.isLastOverallSession(S) Then
            GetTBeFInfo(S, H, bTBeF, bShoTBeF, bEnTBeF)
        End If

        Dim NumLines(Comp.OsxNumRaces(S, H)) As Integer
        For Race As Integer = 1 To Comp.OsxNumRaces(S, H)
            NumLines(Race) = 0
            For xlng_X = 1 To Comp.OssNumLines(S, H)
                ' An entry counts as filled unless it is empty or a single dot; with 6 lines and 4
                ' filled entries, NumLines for that race is 4.
                If Comp.OssRRE(S, H, Race, xlng_X) <> "" And Comp.OssRRE(S, H, Race, xlng_X) <> "." Then NumLines(Race) += 1
            Next
        Next

        For Race As Integer = 1 To Comp.OsxNumRaces(S, H)
            ' All three flags come from this pass over the races: xbln_Race_OK needs the last race
            ' to be full, xbln_Race_NoData_Yet is set by any partly filled race, and
            ' xbln_tpi_PoolFull by an empty first race. With 3 races of 6 lines holding 6, 6 and 0
            ' entries, none of the flags is set.
            If NumLines(Race) = Comp.OssNumLines(S, H) Then
                If Race = Comp.OsxNumRaces(S, H) Then xbln_Race_OK = True
            ElseIf NumLines(Race) > 0 And NumLines(Race) < Comp.OssNumLines(S, H) Then
                ' this race is only partly entered
                xbln_Race_NoData_Yet = True
            ElseIf NumLines(Race) = 0 And Race = 1 Then
                xbln_tpi_PoolFull = True
                ' the first race has no data yet
            End If
        Next

        ' In automated tests, these pairs of flags are reported because the code treats each pair
        ' as contradictory.
        If tpAutoTest Then
            If xbln_tpi_PoolFull = True And xbln_Race_NoData_Yet = True Then
                MsgBox("Internal ERROR 1 in AdjustHeatBottomButtons", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Internal ERROR")
            End If
            If xbln_tpi_PoolFull = True And xbln_Race_OK = True Then
                MsgBox("Internal ERROR 2 in AdjustHeatBottomButtons", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Internal ERROR")
            End If
            If xbln_Race_NoData_Yet = True And xbln_Race_OK = True Then
                MsgBox("Internal ERROR 3 in AdjustHeatBottomButtons", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Internal ERROR")
            End If
        End If

        ' now set the True Values per the parameters above
        If xbln_Race_NoData_Yet = True Then
            If Comp.OSSTestMode Then xbtn_TestFill1Race(1).Enabled = True
            If Comp.OSSTestMode Then xbtn_TestFill1Race(2).Enabled = True
            If Comp.OSSTestMode Then xbtn_TestFillAllRaces(1).Enabled = True
            If Comp.OSSTestMode Then xbtn_TestFillAllRaces(2).Enabled = True
            xbtn_ViewResults(1).Enabled = False
            xbtn_ViewResults(2).Enabled = False
            xbtn_TestCloseHeat(1).Enabled = False
            xbtn_TestCloseHeat(2).Enabled = False
            btn_SortHeat.Enabled = False
        End If
        ' No race is partly filled and the last race is not full; results can be viewed unless the
        ' first race is still empty.
        If xbln_Race_OK = False And xbln_Race_NoData_Yet = False Then
            If Comp.OSSTestMode Then xbtn_TestFill1Race(1).Enabled = True
            If Comp.OSSTestMode Then xbtn_TestFill1Race(2).Enabled = True
            If Comp.OSSTestMode Then xbtn_TestFillAllRaces(1).Enabled = True
            If Comp.OSSTestMode Then xbtn_TestFillAllRaces(2).Enabled = True
            If xbln_tpi_PoolFull = True Then xbtn_ViewResults(1).Enabled = False Else xbtn_ViewResults(1).Enabled = True
            If xbln_tpi_PoolFull = True Then xbtn_ViewResults(2).Enabled = False Else xbtn_ViewResults(2).Enabled = True
            xbtn_TestCloseHeat(1).Enabled = False
            xbtn_TestCloseHeat(2).Enabled = False
            btn_SortHeat.Enabled = False
        End If
        ' Every line of the last race is filled, so results can be viewed; test fill is turned off
        ' only in test mode.
        If xbln_Race_OK = True Then
            If Comp.OSSTestMode Then xbtn_TestFill1Race(1).Enabled = False
            If Comp.OSSTestMode Then xbtn_TestFill1Race(2).Enabled = False
            If Comp.OSSTestMode Then xbtn_TestFillAllRaces(1).Enabled = False
            If Comp.OSSTestMode Then xbtn_TestFillAllRaces(2).Enabled = False
            xbtn_ViewResults(1).Enabled = True
            xbtn_ViewResults(2).Enabled = True
            ' When OpenRaceNum2 returns the heat's race count, the test close buttons stay
            ' disabled.
            If OpenRaceNum2(S, H) = Comp.OsxNumRaces(S, H) Then
                xbtn_TestCloseHeat(1).Enabled = False
                xbtn_TestCloseHeat(2).Enabled = False
            Else
                xbtn_TestCloseHeat(1).Enabled = True
                xbtn_TestCloseHeat(2).Enabled = True
            End If
            If Comp.isLastOverallSession(S) Then
                If Comp.TBeF(H) Then
                    ' For a final with TBeF whose TBeF input is not enabled, closing is blocked
                    ' here; the comments below say the next form decides the close.
                    If bEnTBeF = False Then
                        ' we do not yet know if all TBeF are None or not ... 
                        ' a click of the Close Heat button will take us to the next form
                        ' that form then determines if the heat has been closed because all TBeF are None
                        xbtn_TestCloseHeat(1).Enabled = False
                        xbtn_TestCloseHeat(2).Enabled = False
                    End If
                End If
            End If

            btn_SortHeat.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' The TO variant judges completeness from the single total entry per line (OssTRRE) and hides
    ''' all test and view buttons.
    ''' </summary>
    Private Sub AdjustHeatBottomButtonsTO(ByVal S As Integer, ByVal H As Integer)
        Dim bTBeF, bShoTBeF, bEnTBeF As Boolean
        Dim AllRaceLinesFull As Boolean = True
        Dim line, xlngRaceEntries As Integer
        If Comp.isLastOverallSession(S) Then
            GetTBeFInfo(S, H, bTBeF, bShoTBeF, bEnTBeF)
        End If

        ' Check for Line Completeness
        xlngRaceEntries = 0
        For line = 1 To Comp.OssNumLines(S, H)
            ' A line counts as incomplete when its total entry is empty or a single dot; one such
            ' line clears AllRaceLinesFull.
            If Comp.OssTRRE(S, H, line) = "" Or Comp.OssTRRE(S, H, line) = "." Then
                AllRaceLinesFull = False
            End If
        Next
        ' Whether the lines are complete or not, the sort button ends up visible and disabled.
        If AllRaceLinesFull = False Then
            btn_SortHeat.Visible = True
            btn_SortHeat.Enabled = False
        End If
        If AllRaceLinesFull = True Then
            If OpenRaceNum2(S, H) = 1 Then
            End If
            If Comp.isLastOverallSession(S) Then
                If Comp.TBeF(H) Then
                    If bEnTBeF = False Then
                    End If
                End If
            End If
            btn_SortHeat.Visible = True
            btn_SortHeat.Enabled = False
        End If

        ' These buttons are hidden in this mode, not just disabled.
        xbtn_TestFill1Race(1).Visible = False
        xbtn_TestFill1Race(2).Visible = False
        xbtn_TestFillAllRaces(1).Visible = False
        xbtn_TestFillAllRaces(2).Visible = False
        xbtn_TestCloseHeat(1).Visible = False
        xbtn_TestCloseHeat(2).Visible = False
        xbtn_ViewResults(1).Visible = False
        xbtn_ViewResults(2).Visible = False

    End Sub

#End Region

End Class
