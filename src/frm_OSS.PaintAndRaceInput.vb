' Draws the rotated column headings over the race-entry grid of a panel, and handles typing in the
' per-race, total-race and PP entry boxes. Entry boxes sit in arrays indexed by race and line (or
' by line alone). The matching values in Comp are indexed by session, heat, race and line, always
' for the session and heat currently on display. Each handler runs only when its ExecuteCode flag
' for that box is True. An accepted edit is copied into Comp and clears the stored finishing
' positions before the heat is registered again. Test-fill handlers fill whole race columns with
' generated values, and the SetRaceColumn helpers switch a column between editable and read-only.
Imports System.Drawing.Drawing2D

Partial Public Class frm_OSS
    Inherits Form

    ''' <summary>
    ''' Back colours for race-entry boxes: the SetRaceColumn helpers apply the Open colour to
    ''' editable columns and the Closed colour to read-only ones.
    ''' </summary>
    Private ColorInputBoxOpen As Color
    Private ColorInputBoxClosed As Color
    Private ColorInputBoxStart As Color
    Private ColorSumBoxStart As Color
    Private ColorSumBoxOpen As Color
    Private ColorSumBoxClosed As Color
    ''' <summary>
    ''' Set to True by every input handler and test fill once any race, total or PP value has been
    ''' entered.
    ''' </summary>
    Private RacePointsEntered As Boolean
    ''' <summary>
    ''' Session and heat whose race names pnl_OSS_Paint draws, plus the horizontal spacing between
    ''' heading columns.
    ''' </summary>
    Private pnl_PaintS As Integer
    Private pnl_PaintH As Integer
    Private pnl_PaintInc As Integer
    Private tbox_TeamID1() As TextBox
    Private tbox_TeamID2() As TextBox
    ''' <summary>
    ''' Per-race entry boxes indexed (race, line). The name of each box is parsed as "race.line" by
    ''' Handler_RaceInputChanged.
    ''' </summary>
    Private tbox_RRE(,) As TextBox
    Private tbox_TRRE() As TextBox
    ''' <summary>
    ''' Running-sum boxes indexed (race, line), filled by AddUpOneLine with the sum of entries up to
    ''' and including that race.
    ''' </summary>
    Private tbox_RRS(,) As TextBox
    Private tbox_PP() As TextBox
    Private tbox_Totals() As TextBox
    Private tbox_CF() As TextBox
    Private tbox_GT() As TextBox
    Private tbox_Pos() As TextBox
    Private xbtn_ViewResults() As Button
    Private btn_CloseRace() As Button
    ''' <summary>
    ''' Gate flags parallel to the entry-box arrays. A handler ignores the change event while its
    ''' flag is False, so code can set box text without triggering a save.
    ''' </summary>
    Private tbox_RRE_ExecuteCode(,) As Boolean
    Private tbox_TRRE_ExecuteCode() As Boolean
    Private tbox_PP_ExecuteCode() As Boolean
    Private X4 As Integer
    ''' <summary>
    ''' Screen origin for the first angled heading, computed from the first team box plus these
    ''' indent offsets.
    ''' </summary>
    Private RaceNamesX As Integer
    Private RaceNamesIndentX As Integer
    Private RaceNamesY As Integer
    Private RaceNamesIndentY As Integer

    ''' <summary>
    ''' Chooses which set of headings to draw from the stage flags in Comp. Each branch draws the
    ''' race names, then its extra headings, and exits. The order of the checks matters: the session
    ''' branch wins over semifinal, and semifinal wins over the double-final checks.
    ''' </summary>
    Private Sub pnl_OSS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_FormDataInfo.Paint

        ' Recomputes the start point on every paint, so the headings follow the team boxes after
        ' they move or are rebuilt.
        If DisplayOssRaceNames = False Then Exit Sub
        FindAngledRaceNameStartPoint()

        ' Zero indents mean no heading offset has been set up yet, so nothing is drawn.
        If RaceNamesIndentX = 0 Or RaceNamesIndentY = 0 Then Exit Sub
        Dim Y As Integer
        Dim loopcount As Short
        ' X and Y2 are Shorts, so each CShort below throws OverflowException if a position passes
        ' 32767.
        Dim X As Short = CShort(RaceNamesX)
        Dim S As Integer = pnl_PaintS
        Dim H As Integer = pnl_PaintH
        Dim Inc As Integer
        Dim AngleXY As Single
        Dim AngleOther As Single
        Dim Y2 As Short = CShort(RaceNamesY)

        ' In totals-only mode the race names are packed at half spacing and tilted further, at -25
        ' degrees instead of -20.
        If Comp.TotalsOnly = False Then
            Inc = pnl_PaintInc
            AngleXY = -20
            AngleOther = -20
        Else
            Inc = CInt(pnl_PaintInc / 2)
            AngleXY = -25
            AngleOther = -20
        End If
        ' Y is the fixed gap used after the race names. Example with pnl_PaintInc = 40, RaceNamesX
        ' = 200 and three races: normal mode puts names at 200, 240, 280 and the next heading at
        ' 320. Totals-only puts names at 200, 220, 240 and the next heading at 280.
        Y = pnl_PaintInc

        ' Session branch: the first session gets only the T301 and T304 headings, while later
        ' sessions also get T302 and T303. In both, TieBreak appears in red only when isEF(S) and
        ' TBeF(H) both hold.
        If Comp.isSession(S) = True Then
            If Comp.isFirstSession(S) = True Then
                For loopcount = 1 To Comp.OsxNumRaces(S, H)
                    WriteRacesWithAngle(e, X, Y2, AngleXY, Brushes.Black, Comp.OsxRaces(S, H, loopcount))
                    ' WriteRacesWithAngle adds its rotation and translation to the current
                    ' transform. Resetting after each heading stops the offsets from piling up on
                    ' the next one.
                    e.Graphics.ResetTransform()
                    X = CShort(X + Inc)
                Next loopcount
                ' Undoes the step taken after the last race name, then moves on by the fixed gap
                ' Y.
                X = CShort(X - Inc)
                X = CShort(X + Y)
                If Comp.TotalsOnly = True Then
                    WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, "Total Race Points")
                    e.Graphics.ResetTransform()
                    X = CShort(X + Y)
                End If
                If Comp.OssUsePP(S, H) = True Then
                    WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, M15.txtF05T250)
                    e.Graphics.ResetTransform()
                    X = CShort(X + Y)
                End If
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T301)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
                If Comp.isEF(S) = True Then
                    If Comp.TBeF(H) = True Then
                        WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Red, "TieBreak")
                        e.Graphics.ResetTransform()
                        X = CShort(X + Y)
                    End If
                End If
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T304)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
                Exit Sub
            Else
                For loopcount = 1 To Comp.OsxNumRaces(S, H)
                    WriteRacesWithAngle(e, X, Y2, AngleXY, Brushes.Black, Comp.OsxRaces(S, H, loopcount))
                    e.Graphics.ResetTransform()
                    X = CShort(X + Inc)
                Next loopcount
                X = CShort(X - Inc)
                X = CShort(X + Y)
                If Comp.TotalsOnly = True Then
                    WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, "Total Race Points")
                    e.Graphics.ResetTransform()
                    X = CShort(X + Y)
                End If
                If Comp.OssUsePP(S, H) = True Then
                    WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, M15.txtF05T250)
                    e.Graphics.ResetTransform()
                    X = CShort(X + Y)
                End If
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T301)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T302)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T303)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
                If Comp.isEF(S) = True Then
                    If Comp.TBeF(H) = True Then
                        WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Red, "TieBreak")
                        e.Graphics.ResetTransform()
                        X = CShort(X + Y)
                    End If
                End If
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T304)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
                Exit Sub
            End If
        End If

        ' Semifinal: when CFtoFinals is set, T302 is drawn before T301 and T303 after it. No
        ' TieBreak heading is drawn here.
        If Comp.isSemiFinal(S) = True Then
            For loopcount = 1 To Comp.OsxNumRaces(S, H)
                WriteRacesWithAngle(e, X, Y2, AngleXY, Brushes.Black, Comp.OsxRaces(S, H, loopcount))
                e.Graphics.ResetTransform()
                X = CShort(X + Inc)
            Next loopcount
            X = CShort(X - Inc)
            X = CShort(X + Y)
            If Comp.TotalsOnly = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, "Total Race Points")
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.OssUsePP(S, H) = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, M15.txtF05T250)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.CFtoFinals = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T302)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T301)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            If Comp.CFtoFinals = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T303)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T304)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            Exit Sub
        End If

        ' Single-final competitions: T302 and T303 depend on CFtoFinals, and TieBreak depends only
        ' on TBeF(H).
        If Comp.hasDoubleFinal = False Then
            For loopcount = 1 To Comp.OsxNumRaces(S, H)
                WriteRacesWithAngle(e, X, Y2, AngleXY, Brushes.Black, Comp.OsxRaces(S, H, loopcount))
                e.Graphics.ResetTransform()
                X = CShort(X + Inc)
            Next loopcount
            X = CShort(X - Inc)
            X = CShort(X + Y)
            If Comp.TotalsOnly = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, "Total Race Points")
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.OssUsePP(S, H) = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, M15.txtF05T250)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T301)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            If Comp.CFtoFinals = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T302)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.CFtoFinals = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T303)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.TBeF(H) = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Red, "TieBreak")
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T304)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            Exit Sub
        End If

        ' First of a double final: same as the single-final case but without a TieBreak heading.
        If Comp.isFirstDblFinal(S) = True Then
            For loopcount = 1 To Comp.OsxNumRaces(S, H)
                WriteRacesWithAngle(e, X, Y2, AngleXY, Brushes.Black, Comp.OsxRaces(S, H, loopcount))
                e.Graphics.ResetTransform()
                X = CShort(X + Inc)
            Next loopcount
            X = CShort(X - Inc)
            X = CShort(X + Y)
            If Comp.TotalsOnly = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, "Total Race Points")
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.OssUsePP(S, H) = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, M15.txtF05T250)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T301)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            If Comp.CFtoFinals = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T302)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.CFtoFinals = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T303)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T304)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            Exit Sub
        Else
            ' Any later double-final stage: T302 and T303 are always drawn, and TieBreak is drawn
            ' when TBeF(H) holds.
            For loopcount = 1 To Comp.OsxNumRaces(S, H)
                WriteRacesWithAngle(e, X, Y2, AngleXY, Brushes.Black, Comp.OsxRaces(S, H, loopcount))
                e.Graphics.ResetTransform()
                X = CShort(X + Inc)
            Next loopcount
            X = CShort(X - Inc)
            X = CShort(X + Y)
            If Comp.TotalsOnly = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, "Total Race Points")
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            If Comp.OssUsePP(S, H) = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Black, M15.txtF05T250)
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T301)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T302)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T303)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            If Comp.TBeF(H) = True Then
                WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Red, "TieBreak")
                e.Graphics.ResetTransform()
                X = CShort(X + Y)
            End If
            WriteRacesWithAngle(e, X, Y2, AngleOther, Brushes.Blue, M15.txtF05T304)
            e.Graphics.ResetTransform()
            X = CShort(X + Y)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Draws one heading rotated around its own start point. The default prepend order rotates the
    ''' text about the origin, then the appended translation moves that origin to (X, Y). A negative
    ''' angle tilts the text up to the right, because screen Y grows downward.
    ''' </summary>
    Private Sub WriteRacesWithAngle(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal X As Integer, ByVal Y As Integer, ByVal xyAngle As Single, ByVal Colour As Brush, ByVal RaceName As String)
        ' A new font is created and disposed on each call, so no GDI object outlives the paint.
        Dim Drawfont As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        e.Graphics.RotateTransform(xyAngle)
        e.Graphics.TranslateTransform(X, Y, MatrixOrder.Append)
        e.Graphics.DrawString(M4.ValPrtTxt(RaceName), Drawfont, Colour, 0, 0)
        Drawfont.Dispose()
    End Sub

    Private Sub WriteDoNotUseWithAngle(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal X As Integer, ByVal Y As Integer, ByVal xyAngle As Single, ByVal Colour As Brush, ByVal RaceName As String)

    End Sub
    ''' <summary>
    ''' Places the headings right of the first team box (tbox_TeamID1(1)) and above it by
    ''' RaceNamesIndentY. If that box or array does not exist yet, the catch leaves both coordinates
    ''' at 0.
    ''' </summary>
    Private Sub FindAngledRaceNameStartPoint()
        Try
            RaceNamesX = tbox_TeamID1(1).Location.X + tbox_TeamID1(1).Width + X4 + RaceNamesIndentX
            RaceNamesY = tbox_TeamID1(1).Location.Y - RaceNamesIndentY
        Catch ex As Exception
            RaceNamesX = 0
            RaceNamesY = 0
        End Try
    End Sub
    Private Sub Handler_pnl_TB_Paint(ByVal Sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

#Region "NEW CODE"
    ''' <summary>
    ''' Handles an edit to one race-entry box. Order of steps: normalise the text, store it in Comp,
    ''' clear stored positions, disable the result and sort buttons, register the column, then save
    ''' the file.
    ''' </summary>
    Private Sub Handler_RaceInputChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim TxbName As String = CType(Sender, TextBox).Name
        ' The box name is split on "." to get the race index (first part) and the line index
        ' (second part). CInt throws if a part is not numeric.
        Dim NamesArray() As String = TxbName.Split(".")
        Dim X, Y, H, S As Integer
        X = CInt(NamesArray(0))
        Y = CInt(NamesArray(1))

        ' The flag lets code that fills the grid change the text without running the rest of the
        ' handler.
        If tbox_RRE_ExecuteCode(X, Y) = True Then
            S = CurrentlyDisplayedSession
            H = CurrentlyDisplayedHeat
            ' The normalised text is written back into the box, so the box and Comp.OssRRE hold
            ' the same string.
            tbox_RRE(X, Y).Text = M4.VeryfyUserInputOSS(tbox_RRE(X, Y).Text)
            Comp.OssRRE(S, H, X, Y) = tbox_RRE(X, Y).Text
            ' Any change to race points makes the stored finishing positions stale, so every
            ' line's position is blanked both in Comp and on screen.
            For Ln As Integer = 1 To Comp.OssNumLines(S, H)
                Comp.OssPos(S, H, Ln) = ""
                tbox_Pos(Ln).Text = ""
            Next Ln
            ' Results and sorting stay disabled until the heat is ranked again elsewhere.
            xbtn_ViewResults(1).Enabled = False
            xbtn_ViewResults(2).Enabled = False
            btn_SortHeat.Enabled = False
            RegistrateOSSPanelUserInput(X, Y)
            RacePointsEntered = True
            ' The competition file is written after every accepted keystroke-level change.
            M3.WriteCompFile(M12.sp_CompFileName)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as Handler_RaceInputChanged, but for the single total-race box of a line;
    ''' registration then goes through RegistrateUserInput.
    ''' </summary>
    Private Sub Handler_TotalRaceInputChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim TxbName As String = CType(Sender, TextBox).Name
        Dim NamesArray() As String = TxbName.Split(".")
        Dim X, Y, S, H As Integer
        ' Only the first name part is used: it is the line index for tbox_TRRE and Comp.OssTRRE.
        X = CInt(NamesArray(0))

        If tbox_TRRE_ExecuteCode(X) = True Then
            S = CurrentlyDisplayedSession
            H = CurrentlyDisplayedHeat
            tbox_TRRE(X).Text = M4.VeryfyUserInputOSS(tbox_TRRE(X).Text)
            Comp.OssTRRE(S, H, X) = tbox_TRRE(X).Text
            ' Clears the positions of every line in the heat, not only the edited one.
            For Y = 1 To Comp.OssNumLines(S, H)
                Comp.OssPos(S, H, Y) = ""
                tbox_Pos(Y).Text = ""
            Next Y
            xbtn_ViewResults(1).Enabled = False
            xbtn_ViewResults(2).Enabled = False
            btn_SortHeat.Enabled = False
            RegistrateUserInput()
            RacePointsEntered = True
            M3.WriteCompFile(M12.sp_CompFileName)
        End If
    End Sub

    ''' <summary>
    ''' Handles a PP edit for one line. It stores the normalised value, calls CloseRaceOrPP with
    ''' "PP", then registers the line. This handler does not clear positions and does not save the
    ''' file itself.
    ''' </summary>
    Private Sub Handler_PP_Changed(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim TxbName As String = CType(Sender, TextBox).Name
        Dim NamesArray() As String = TxbName.Split(".")
        Dim X, Y, H, S As Integer
        ' The first name part is the line index into tbox_PP and Comp.OssPP.
        Y = CInt(NamesArray(0))

        If tbox_PP_ExecuteCode(Y) = True Then
            S = CurrentlyDisplayedSession
            H = CurrentlyDisplayedHeat
            tbox_PP(Y).Text = M4.VeryfyUserInputOSS(tbox_PP(Y).Text)
            M3b.Comp.OssPP(S, H, Y) = tbox_PP(Y).Text
            CloseRaceOrPP("PP", 0)
            RegistrateUserInputPP(S, H, Y)
            RacePointsEntered = True
            ' Writing Text above resets the caret, so the box is refocused and the caret is placed
            ' again to let typing continue.
            tbox_PP(Y).Focus()
            tbox_PP(Y).SelectionStart = 9
        End If
    End Sub

    Private Sub Handler_TotalsInputChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        MsgBox("Do not use any more. This is Old Code")
    End Sub
#End Region

#Region "OLD CODE"


    Private Sub Handler_RaceInputChanged_OLD(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Handler_PP_Changed_OLD(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "TEST FILL"


    ''' <summary>
    ''' Test fill of the open race column (from OpenRaceNum2) for the displayed heat. Setting the
    ''' boxes and Comp directly skips the input handlers, then clicking the close button closes the
    ''' column.
    ''' </summary>
    Private Sub Handler_btn_TestFill1Race_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim H, L As Integer
        ' AutoInt is local and starts at 0, so the check below never resets it: the even-heat fill
        ' always starts at 1.
        Dim AutoInt As Integer = 0
        Dim Y, X As Integer
        Dim AutoSplit As Double = 0

        Y = CurrentlyDisplayedSession
        H = CurrentlyDisplayedHeat
        X = OpenRaceNum2(Y, H)

        If AutoInt = Comp.OssNumLines(Y, H) Then
            AutoInt = 0
        End If
        AutoInt += 1

        ' Odd heat: lines get 1, 2, 3 and so on. With split-point testing, 0.1 is added
        ' cumulatively as well, giving 1.1, 2.2, 3.3.
        If M4.isEvenNumber(H) = False Then
            For L = 1 To Comp.OssNumLines(Y, H)
                AutoSplit += 1
                If M12.tp_SplitPointTesting = True Then
                    AutoSplit += 0.1 'Splitpoint
                End If
                tbox_RRE(X, L).Text = CStr(AutoSplit)
                Comp.OssRRE(Y, H, X, L) = CStr(AutoSplit)
            Next L
            btn_CloseRace(X).PerformClick() 'now automatically closes the races
        Else
            ' Even heat: values count up from AutoInt and wrap to 1 once the line count is
            ' reached. With three lines and no split testing this gives 1, 2, 3.
            AutoSplit = AutoInt

            For L = 1 To Comp.OssNumLines(Y, H)
                tbox_RRE(X, L).Text = CStr(AutoSplit)
                Comp.OssRRE(Y, H, X, L) = CStr(AutoSplit)
                If AutoSplit = Comp.OssNumLines(Y, H) Then AutoSplit = 0
                AutoSplit += 1
                If M12.tp_SplitPointTesting = True Then
                    AutoSplit += 0.1
                End If
            Next L
            btn_CloseRace(X).PerformClick()
        End If
        ' Registration runs once, after the column has been filled and closed.
        RegistratePanelAutoInput(Y, H)
        RacePointsEntered = True
    End Sub

    ''' <summary>
    ''' Test fill of every race column in the displayed heat. Each column is closed as soon as it is
    ''' filled.
    ''' </summary>
    Private Sub Handler_btn_TestFillAllRaces_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim X, Y, S, H As Integer
        Dim AutoInt As Integer = 0
        Dim AutoSplit As Double
        S = CurrentlyDisplayedSession
        H = CurrentlyDisplayedHeat
        ' Odd heat: every race gets the same 1..N pattern, restarted for each race by resetting
        ' AutoSplit.
        If M4.isEvenNumber(H) = False Then
            For X = 1 To Comp.OsxNumRaces(S, H)
                AutoSplit = 0
                For Y = 1 To Comp.OssNumLines(S, H)
                    AutoSplit += 1
                    If M12.tp_SplitPointTesting = True Then
                        AutoSplit += 0.1
                    End If
                    tbox_RRE(X, Y).Text = CStr(AutoSplit)
                    Comp.OssRRE(S, H, X, Y) = CStr(AutoSplit)
                Next Y
                btn_CloseRace(X).PerformClick() 'now automatically closes the race
            Next X
        Else
            ' Even heat: each race starts one line later, rotating the pattern. With three lines
            ' and no split testing the races get 1,2,3, then 2,3,1, then 3,1,2, and the fourth
            ' race starts again at 1,2,3.
            For X = 1 To Comp.OsxNumRaces(S, H)
                If AutoInt = Comp.OssNumLines(S, H) Then AutoInt = 0
                AutoInt += 1
                AutoSplit = AutoInt
                If M12.tp_SplitPointTesting = True Then
                    AutoSplit += 0.1
                End If
                For Y = 1 To Comp.OssNumLines(S, H)
                    tbox_RRE(X, Y).Text = CStr(AutoSplit)
                    Comp.OssRRE(S, H, X, Y) = CStr(AutoSplit)
                    If AutoSplit = Comp.OssNumLines(S, H) Then AutoSplit = 0
                    AutoSplit += 1
                    If M12.tp_SplitPointTesting = True Then
                        AutoSplit += 0.1
                    End If
                Next Y
                btn_CloseRace(X).PerformClick() 'now automatically closes the race
            Next X
        End If
        RegistratePanelAutoInput(S, H)
        RacePointsEntered = True
    End Sub
#End Region

#Region "DUD CODE - NOT USED"
    Private Sub Handler_btn_TestFill1Race_Click_NOTUSED(ByVal Sender As Object, ByVal e As System.EventArgs)
        'Not used

    End Sub
#End Region

    Private Sub SetRaceColumnOpen(ByVal S As Integer, ByVal H As Integer, ByVal R As Integer)
        Dim Ln As Integer
        For Ln = 1 To Comp.OssNumLines(S, H)
            tbox_RRE(R, Ln).ReadOnly = False
            tbox_RRE(R, Ln).TabStop = True
            tbox_RRE(R, Ln).BackColor = ColorInputBoxOpen
        Next Ln
        ' The close button is shown only while its column is open; both close helpers hide it.
        btn_CloseRace(R).Visible = True
        btn_CloseRace(R).Enabled = True
        Comp.OssRS(S, H, R) = M14.RaceStatus.Open
        btn_CloseRace(R).Visible = True
        M3.WriteCompFile(M12.sp_CompFileName)
        tbox_RRE(R, 1).Focus()

    End Sub

    ''' <summary>
    ''' Locks race column R and hides its close button. With SetStatus False only the display
    ''' changes and the stored status is left as it is. The file is saved either way.
    ''' </summary>
    Private Sub SetRaceColumnClose(ByVal S As Integer, ByVal H As Integer, ByVal R As Integer, Optional ByVal SetStatus As Boolean = True)
        Dim Ln As Integer
        For Ln = 1 To Comp.OssNumLines(S, H)
            tbox_RRE(R, Ln).ReadOnly = True
            tbox_RRE(R, Ln).TabStop = False
            tbox_RRE(R, Ln).BackColor = ColorInputBoxClosed
        Next Ln
        btn_CloseRace(R).Visible = False
        If SetStatus = True Then Comp.OssRS(S, H, R) = M14.RaceStatus.Closed
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Looks the same as a closed column, but records NotOpenedYet, so the two cases differ only in
    ''' the stored status.
    ''' </summary>
    Private Sub SetRaceColumnNotOpenedYet(ByVal S As Integer, ByVal H As Integer, ByVal R As Integer, Optional ByVal SetStatus As Boolean = True)

        Dim Ln As Integer
        For Ln = 1 To Comp.OssNumLines(S, H)
            tbox_RRE(R, Ln).ReadOnly = True
            tbox_RRE(R, Ln).TabStop = False
            tbox_RRE(R, Ln).BackColor = ColorInputBoxClosed
        Next Ln
        btn_CloseRace(R).Visible = False
        If SetStatus = True Then Comp.OssRS(S, H, R) = M14.RaceStatus.NotOpenedYet
        M3.WriteCompFile(M12.sp_CompFileName)

    End Sub

#Region "Old Methodes"
    Private Sub CheckRaceColumns_OLD(ByVal S As Integer, ByVal H As Integer)
        MsgBox("Entering Sub CheckRaceColumns.")
    End Sub

#End Region

#Region "unused Old"
    Private Sub SetRaceColumnOpen_OLD(ByVal S As Integer, ByVal H As Integer, ByVal R As Integer)

    End Sub

    Private Sub SetRaceColumnClose_OLD(ByVal S As Integer, ByVal H As Integer, ByVal R As Integer)

    End Sub

    ''' <summary>
    ''' Recomputes the stored totals for line L of session S, heat H. The on-screen boxes are
    ''' updated only when that heat is the one on display.
    ''' </summary>
    Private Sub AddUpOneLine(ByVal S As Integer, ByVal H As Integer, ByVal L As Integer, ByVal AddType As String)

        Dim R As Integer
        Dim SplitAdd As Single = 0
        ' An unexpected AddType only raises a message. The value is overwritten below in any case.
        If (AddType <> "Both") And (AddType <> "BackGroundOnly") Then
            MsgBox("Error in AddUpOneLine, invalied AddType: " & AddType)
        End If

        ' The caller's AddType is replaced by a check against the displayed session and heat. This
        ' stops writes to boxes that show a different heat.
        If S = CurrentlyDisplayedSession And H = CurrentlyDisplayedHeat Then
            AddType = "Both"
        Else
            AddType = "BackGroundOnly"
        End If

        ' Running sum across races. Empty entries leave that race's cumulative value empty, but
        ' the sum carries on. For example, entries "2", "", "3" give cumulative values "2", "",
        ' "5".
        If Comp.TotalsOnly = False Then
            SplitAdd = 0
            For R = 1 To Comp.OsxNumRaces(S, H)
                If Comp.OssRRE(S, H, R, L) <> "" Then
                    SplitAdd += M4.Text2Single(Comp.OssRRE(S, H, R, L))
                    If AddType <> "BackGroundOnly" Then
                        tbox_RRS(R, L).Text = CStr(SplitAdd)
                    End If
                    Comp.OssRRS(S, H, R, L) = CStr(SplitAdd)
                Else
                    If AddType <> "BackGroundOnly" Then
                        tbox_RRS(R, L).Text = ""
                    End If
                    Comp.OssRRS(S, H, R, L) = ""
                End If
            Next R
        ElseIf Comp.TotalsOnly = True Then
            ' In totals-only mode the single total-race entry replaces the per-race sum.
            SplitAdd = M4.Text2Single(Comp.OssTRRE(S, H, L))
        End If

        ' PP is subtracted. For example, races summing to 5 with PP 1 give a total of 4.
        If Comp.OssUsePP(S, H) = True Then
            SplitAdd -= M4.Text2Single(Comp.OssPP(S, H, L))
        End If

        If AddType <> "BackGroundOnly" Then
            tbox_Totals(L).Text = CStr(SplitAdd)
        End If
        ' The total is stored before CF is added, so OssTotal never includes CF.
        Comp.OssTotal(S, H, L) = CStr(SplitAdd)
        ' CF is added after the total is stored. Continuing the example, CF 2 gives 6, which is
        ' stored as GT only when hasGT(S) holds.
        If Comp.hasCF(S) = True Then
            SplitAdd += CSng(Comp.OssCF(S, H, L))
        End If
        If Comp.hasGT(S) = True Then
            If AddType <> "BackGroundOnly" Then
                tbox_GT(L).Text = CStr(SplitAdd)
            End If
            Comp.OssGT(S, H, L) = CStr(SplitAdd)
        End If
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub


#End Region

End Class
