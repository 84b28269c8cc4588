' Recomputes an OSS competition after edits and then refreshes the form. Each per-race table is
' reset from ChOss, and heat schedule fields and point-penalty flags are normalised. The flags
' CFtoFinals, h, e and c then decide which sessions, the semi-final and which finals have every
' line added up, positioned and sorted again. After that, TB1/TB2 tie-breaks are rebuilt once
' sessions or the semi-final are closed, and TBeF groups are rebuilt for the last final.
' Everything works on the shared Comp object and the TB_* and CurrentlyDisplayed* fields, so the
' reset must come first and the recalculations must come before the display reload and the file
' write.
Imports System.IO
Imports System.Deployment.Application
Imports GemBox.Spreadsheet
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "=== Post Process"
    ' ============================================
    Private Sub ChOssFormsPostProcess()
        '---------------------------------
        ' General procedure to recalculate a OSS Session.
        ' When Calculate=TBeF, the final to recalculate is selected
        ' When Calculate=Sessions, all Sessions & SemiFinals are recalculated.  If TB1 Or TB2 (BackGround-Only) are then also processed.
        ' Then new TBeF are then calculated.
        ' ---------------------------------------
        M4x.ReleaseOpenForms1(Me.Name, 1, False, False, False, False, False, True)
        ' Both warning flags are set before any recalculation, so every step below runs with them
        ' raised.
        Comp.ApWarnUserAboutTpiUpdates = True
        Comp.ArWarnUserAboutTpiUpdates = True

        ' Set later from UnitToReCalculate: h covers unit 1 (sessions), e covers unit 2 (the
        ' semi-final) and c covers unit 3 (finals).
        Dim c, e, h As Boolean
        Dim Race, Heat, Line As Integer
        Dim strStatus As String

        ' Index 0 is left unused. For each heat of the last final, the integer form of every
        ' line's TBeF group is concatenated; for example, groups "1","1","2" give "112". This is
        ' read before the Reset calls below replace TBeFGroup.
        Dim OldHeatX(Comp.OssNumHeats(Comp.LastFinal)) As String
        For Heat = 1 To Comp.OssNumHeats(Comp.LastFinal)
            For Line = 1 To Comp.OssNumLines(Comp.LastFinal, Heat)
                OldHeatX(Heat) = OldHeatX(Heat) & M4.GPC_StrToInt(Comp.TBeFGroup(Heat, Line))
            Next
        Next
        '-------------------------------------
        Comp.ResetUnitIDs(ChOss.AllUnitIDs)
        ' Each Reset call is given the matching ChOss.All* table, so Comp holds the saved values
        ' before anything below reads heat counts, lines, points or statuses from it.
        Comp.ResetUnitNames(ChOss.AllUnitNames)
        Comp.ResetOssNumHeats(ChOss.AllNumHeats)
        Comp.ResetOsxNumRaces(ChOss.AllNumRaces)
        Comp.ResetOssNumLines(ChOss.AllNumLines)
        Comp.ResetOssDraw(ChOss.AllDraw)
        Comp.ResetOssRRE(ChOss.AllRRE)
        Comp.ResetOssRRS(ChOss.AllRRS)
        Comp.ResetOssPP(ChOss.AllPP)
        Comp.ResetOssTotal(ChOss.AllTotal)
        Comp.ResetOssCF(ChOss.AllCF)
        Comp.ResetOssGT(ChOss.AllGT)
        Comp.ResetOssPos(ChOss.AllPos)
        Comp.ResetTBeF(ChOss.AllTBeF)
        Comp.ResetTBeFPos(ChOss.AllTBeFPos)
        Comp.ResetTBeFGroup(ChOss.AllTBeFGroup)
        Comp.ResetOsxAdvancedRacesMode(ChOss.AllAdvancedRacesMode)

        Comp.ResetOsxRaces(ChOss.AllRaces)

        Comp.ResetOssHS(ChOss.AllHS)
        Comp.ResetOssRS(ChOss.AllRS)

        ' Read only after the resets, so the bounds match the tables just loaded; MaxUsedLines
        ' limits the hat colour loop below.
        MaxUsedHeats = ChOss.MaxUsedHeats()
        MaxUsedRaces = ChOss.MaxUsedRaces()
        MaxUsedLines = ChOss.MaxUsedLines()


        ' Unit is reused later as a loop counter in the TB snapshot and TB_Processed loops, and it
        ' is set again before the file write.
        Dim Unit = 3 ' for now this loop is OK
        ' Final letters are only rebuilt when at least one final exists, starting from the first
        ' final's race index.
        If Comp.NumFinals > 0 Then ReCreateFinalLetters(Comp.FirstFinal)

        ' Preserve keeps existing results, and VB allows only the last bound to change under
        ' Preserve, so TotNumSessions must equal the current first bound.
        ReDim Preserve SesPreResUnitID(Comp.TotNumSessions, Comp.MaxUsedTPIs)
        ReDim Preserve SesPreResPoints(Comp.TotNumSessions, Comp.MaxUsedTPIs)

        ' Custom TPI IDs are cleared here so they are rebuilt during this pass.
        Comp.ClearDict("OSSTPICustomID")

        ' Normalises schedule data for every race. An empty weekday or arena is stored as "", and
        ' any start time earlier than 100 years before now, such as an unset Date, is clamped to
        ' exactly that moment.
        For Race = 1 To (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals)
            For Heat = 1 To Comp.OssNumHeats(Race)
                If Comp.HeatStartWeekday(Race, Heat) = "" Or Comp.HeatStartWeekday(Race, Heat) = Nothing Then
                    Comp.HeatStartWeekday(Race, Heat) = ""
                End If
                If Comp.HeatStartTime(Race, Heat) < Date.Now.AddYears(-100) Then
                    Comp.HeatStartTime(Race, Heat) = Date.Now.AddYears(-100)
                End If
                If Comp.HeatArena(Race, Heat) = "" Or Comp.HeatArena(Race, Heat) = Nothing Then
                    Comp.HeatArena(Race, Heat) = ""
                End If

            Next
        Next

        ' ****************************

        For Race = 1 To MaxUsedSessions
            For Heat = 1 To Comp.OssNumHeats(Race)
                Comp.OssUsePP(Race, Heat) = False
                For Line = 1 To Comp.OssNumLines(Race, Heat)
                    If Comp.OssPP(Race, Heat, Line) = "0" Then Comp.OssPP(Race, Heat, Line) = ""
                    If Comp.OssPP(Race, Heat, Line) <> "" Then Comp.OssUsePP(Race, Heat) = True
                Next
            Next
        Next
        ' Runs after PP flags are set and before any totals are recalculated.
        UploadLiveStream1()
        ' The three hat dictionaries are cleared and refilled so that line n always gets the nth
        ' predefined colour, name and short code, up to MaxUsedLines.
        Comp.ClearDict("OSSTPIHatColor")
        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        For Line = 1 To MaxUsedLines
            Comp.OSSTPIHatColor(Line) = spPreDefHatColSeqColour(Line)
            Comp.OSSTPIHatColName(Line) = spPreDefHatColSeqName(Line)
            Comp.OSSTPIHatColShortCode(Line) = spPreDefHatColSeqShortCode(Line)
        Next

        '----------------------------------------
        ' Do the Updating
        '----------------------------------------

        h = False ' h=BackGround
        e = False ' e=TB2
        c = False ' c=Finals
        ' The unit number is searched as text. A value of 13 sets h and c, provided units 1 and 3
        ' have saved updates, and leaves e False.
        If CStr(Comp.UnitToReCalculate).Contains("1") And ChOss.SavedUpdatesInUnit(1) Then h = True
        If CStr(Comp.UnitToReCalculate).Contains("2") And ChOss.SavedUpdatesInUnit(2) Then e = True
        If CStr(Comp.UnitToReCalculate).Contains("3") And ChOss.SavedUpdatesInUnit(3) Then c = True

        ' Nothing is recalculated unless CFtoFinals is on or one unit was flagged; otherwise only
        ' the autotest message is shown.
        If Comp.CFtoFinals Or h Or e Or c Then
            Dim FinalsAreAffected As Boolean = False

            ' With CFtoFinals, every race from the first session to the last final is
            ' recalculated, whatever h, e and c say.
            If Comp.CFtoFinals Then
                ' Sessions & SemiFinals part 
                ' new - here we do all sessions & SFs
                ' We can have CFtoFinals setup with Sessions only (i.e. like 2010), in which case all races only recalc if CFtoFinal=True

                If tpAutoTest Then
                    MsgBox("Recalculating all Sessions and Finals", , "Recalc_Sessions_Finals")
                End If
                For Race = Comp.FirstSession To Comp.LastFinal
                    strStatus = Comp.SessionStatus(Race)
                    ' Races in any status other than these three are skipped entirely.
                    If strStatus = "Closed" Or strStatus = "OpenNotStarted" Or strStatus = "OpenStarted" Then
                        For Heat = 1 To Comp.OssNumHeats(Race)
                            ' CF is updated for Closed, ClosedSorted and Active heats, but lines
                            ' are only summed once the heat has left OpenNotStarted.
                            If Comp.OssHS(Race, Heat) = HeatStatus.Closed Or Comp.OssHS(Race, Heat) = HeatStatus.ClosedSorted Or Comp.OssHS(Race, Heat) = HeatStatus.Active Then
                                If Comp.hasCF(Race) Then UpdateCF(Race, Heat)
                                If Comp.HeatOpenStatus(Race, Heat) <> "OpenNotStarted" Then

                                    For Line = 1 To Comp.OssNumLines(Race, Heat)
                                        AddUpOneLine(Race, Heat, Line, "BackGroundOnly")
                                    Next
                                    ' Positions are filled in only after every line of the heat
                                    ' has been added up.
                                    FillInPositions(Race, Heat)

                                    If tpTB0 AndAlso Comp.OssHS(Race, Heat) = HeatStatus.ClosedSorted Then SortHeat(Race, Heat)  ' So Hdcp DSQ ands Club Members are put at the bottom

                                End If
                            End If
                        Next
                        ' Session results are found once per race, after all its heats, and only
                        ' when the race is Closed.
                        If strStatus = "Closed" Then FindSessionResults(Race)

                        ' In seeding mode, a closed session reseeds the next one only if that race
                        ' is a session index below NumSessions, is OpenNotStarted, is populated
                        ' but not started, and ChOss.ReSeed is set. For example, closing session 2
                        ' of 4 repopulates session 3.
                        If Comp.DrawMode = "Seeding" And strStatus = "Closed" Then ' IF the last heat of a seeding session has been closed, then Populate the next session

                            If Race < Comp.NumSessions Then
                                If Comp.SessionStatus(Race + 1) = "OpenNotStarted" Then
                                    If Comp.isSession(Race + 1) Then
                                        If Comp.SessionPopulated(Race + 1) And Not Comp.SessionStarted(Race + 1) Then
                                            If ChOss.ReSeed Then
                                                PopulateSeedingNextSession(Race + 1)
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If
                Next

                FinalsAreAffected = True

            Else ' OK cFtoFinals = False

                ' Without CFtoFinals, h recalculates the sessions only, from FirstSession to
                ' LastSession, with the same per-heat steps and seeding rule as above.
                If h Then 'always done when h 
                    If tpAutoTest Then
                        MsgBox("Recalculating the Sessions only", , "Recalc_Sessions")
                    End If
                    For Race = Comp.FirstSession To Comp.LastSession
                        strStatus = Comp.SessionStatus(Race)
                        If strStatus = "Closed" Or strStatus = "OpenNotStarted" Or strStatus = "OpenStarted" Then
                            For Heat = 1 To Comp.OssNumHeats(Race)
                                If Comp.OssHS(Race, Heat) = HeatStatus.Closed Or Comp.OssHS(Race, Heat) = HeatStatus.ClosedSorted Or Comp.OssHS(Race, Heat) = HeatStatus.Active Then
                                    If Comp.hasCF(Race) Then UpdateCF(Race, Heat)
                                    If Comp.HeatOpenStatus(Race, Heat) <> "OpenNotStarted" Then
                                        For Line = 1 To Comp.OssNumLines(Race, Heat)
                                            AddUpOneLine(Race, Heat, Line, "BackGroundOnly")
                                        Next
                                        FillInPositions(Race, Heat)
                                        If tpTB0 AndAlso Comp.OssHS(Race, Heat) = HeatStatus.ClosedSorted Then SortHeat(Race, Heat)
                                    End If
                                End If
                            Next
                            If strStatus = "Closed" Then FindSessionResults(Race)

                            If Comp.DrawMode = "Seeding" And strStatus = "Closed" Then ' IF the last heat of a seeding session has been closed, then Populate the next session
                                If Race < Comp.NumSessions Then
                                    If Comp.SessionStatus(Race + 1) = "OpenNotStarted" Then
                                        If Comp.isSession(Race + 1) Then
                                            If Comp.SessionPopulated(Race + 1) And Not Comp.SessionStarted(Race + 1) Then
                                                If ChOss.ReSeed Then
                                                    PopulateSeedingNextSession(Race + 1)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    Next
                    FinalsAreAffected = True
                End If

                'e =SFs
                If e Then
                    If tpAutoTest Then
                        MsgBox("Recalculating the Semi-Finals only", , "Recalc_Semi-Finals")
                    End If
                    ' Only FirstSemiFinal is handled. Unlike sessions, no race or heat status
                    ' filter applies, so every heat is recalculated.
                    strStatus = Comp.SessionStatus(Comp.FirstSemiFinal)
                    For Heat = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                        If Comp.hasCF(Comp.FirstSemiFinal) Then UpdateCF(Comp.FirstSemiFinal, Heat)
                        For Line = 1 To Comp.OssNumLines(Comp.FirstSemiFinal, Heat)
                            AddUpOneLine(Comp.FirstSemiFinal, Heat, Line, "BackGroundOnly")
                        Next
                        FillInPositions(Comp.FirstSemiFinal, Heat)
                        If tpTB0 AndAlso Comp.OssHS(Comp.FirstSemiFinal, Heat) = HeatStatus.ClosedSorted Then SortHeat(Comp.FirstSemiFinal, Heat)  ' So Hdcp DSQ ands Club Members are put at the bottom
                    Next
                    ' Results are found after all semi-final heats are done, and only when it is
                    ' Closed.
                    If strStatus = "Closed" Then FindSessionResults(Comp.FirstSemiFinal) '18.01.2013 had been outside 'next'
                    FinalsAreAffected = True
                End If

                'c =Finals
                If c Then
                    ' A final heat is recalculated only when it has started, has saved updates and
                    ' is marked for recalculation. FinalStarted is indexed by heat and read anew
                    ' for each race.
                    Dim FinalRecalcDone As Boolean = False
                    For Race = Comp.FirstFinal To Comp.LastFinal
                        Dim bFinalStarted() As Boolean = Comp.FinalStarted
                        strStatus = Comp.SessionStatus(Race)
                        For Heat = 1 To Comp.OssNumHeats(Race)
                            If bFinalStarted(Heat) And ChOss.SavedUpdatesInFinal(Heat) And ChOss.RecalcFinal(Heat) Then ' only one final started, but two recalculated ...

                                If Comp.hasCF(Race) Then UpdateCF(Race, Heat)
                                For Line = 1 To Comp.OssNumLines(Race, Heat)
                                    AddUpOneLine(Race, Heat, Line, "BackGroundOnly")
                                Next
                                FillInPositions(Race, Heat)

                                If tpTB0 AndAlso Comp.OssHS(Race, Heat) = HeatStatus.ClosedSorted Then SortHeat(Race, Heat)  ' So Hdcp DSQ ands Club Members are put at the bottom
                                If tpAutoTest Then
                                    FinalRecalcDone = True
                                    Dim chVFN As String = Comp.HeatDesc(Race, Heat, Comp.OssNumHeats(Race), True, False, False, False)
                                    If Comp.NumFinals = 1 Then
                                        MsgBox("Recalculating the " & chVFN & ".", , "Recalc_" & chVFN)

                                    ElseIf Comp.NumFinals = 2 Then
                                        ' Gives the final's ordinal among the finals. For example,
                                        ' with 4 sessions, 1 semi-final and Race 6, the value is
                                        ' 1.
                                        Dim chVFN1st As Integer = Race - Comp.NumSessions - Comp.NumSemiFinals
                                        MsgBox("Recalculating the " & chVFN1st & ". " & chVFN & ".", , "Recalc_" & chVFN1st & "." & chVFN)
                                    End If
                                End If
                            End If
                        Next
                        ' Runs for every closed final, even when none of its heats met the
                        ' recalculation test.
                        If strStatus = "Closed" Then FindSessionResults(Race) 'to calculate CF 02.02.2013
                    Next
                    If tpAutoTest Then
                        If Not FinalRecalcDone Then MsgBox("No Recalculating done (Fin)", , "Recalc_Nothing")
                    End If
                    FinalsAreAffected = True
                End If 'c calculate final


            End If ' CF=False

            ' Recalc TB2 if necessary
            ' ------------------------------------
            If Not Comp.CFtoFinals Then
                ' And binds tighter than Or here, so the test is (h and all sessions closed) or (e
                ' and the semi-final closed).
                If h And Comp.AllSessionsClosed() Or e And Comp.SemiFinalClosed() Then
                    If tpAutoTest Then
                        If c Then
                            MsgBox("Inside TB1 & TB2 recalc, but calculateFinals are True!")
                        End If
                    End If
                    Dim PhaseToCalcFor As String
                    Dim TBlevelToUse As Integer
                    Dim EndRaceToUse As Integer
                    ' With h and one semi-final, TB1 covers the sessions. With h and no
                    ' semi-final, TB2 ends at the last session. With e, TB2 runs through the
                    ' semi-final. Any other semi-final count only shows an error box and leaves
                    ' the level at 0.
                    If h Then
                        PhaseToCalcFor = "SessionsEnded"
                        If Comp.NumSemiFinals = 1 Then
                            TBlevelToUse = 1
                            EndRaceToUse = Comp.NumSessions
                            If tpAutoTest Then
                                MsgBox("Recalculating TB1 for Sessions", , "Recalc_Sessions_TB1")
                            End If
                        ElseIf Comp.NumSemiFinals = 0 Then
                            TBlevelToUse = 2
                            EndRaceToUse = Comp.NumSessions + Comp.NumSemiFinals
                            If tpAutoTest Then
                                MsgBox("Recalculating TB2 for Sessions", , "Recalc_Sessions_TB2")
                            End If
                        Else
                            MsgBox("Internal TB ERROR 1!", MsgBoxStyle.Critical, "Internal ERROR")
                        End If
                    ElseIf e Then
                        PhaseToCalcFor = "SemiFinalEnded"
                        TBlevelToUse = 2
                        EndRaceToUse = Comp.NumSessions + Comp.NumSemiFinals
                        If tpAutoTest Then
                            MsgBox("Recalculating TB2 for SFs", , "Recalc_SFs_TB2")
                        End If
                    End If

                    ' *** Dim OldTPIs & clean OLD TB bitsa
                    Dim OldTB_Pos(,,) As String = New String(2, TB_Pos.GetUpperBound(1), TB_Pos.GetUpperBound(2)) {} : Dim OldTB_UnitID(,,) As String = New String(2, TB_UnitID.GetUpperBound(1), TB_UnitID.GetUpperBound(2)) {}
                    If (h Or e) AndAlso TB_Exists(TBlevelToUse) Then
                        For Unit = 1 To 2
                            For GroupIndex = 1 To TB_NumGroups(TBlevelToUse)
                                For LineX = 1 To TB_NumTPIinGroups(TBlevelToUse, GroupIndex)
                                    OldTB_Pos(Unit, GroupIndex, LineX) = TB_Pos(Unit, GroupIndex, LineX)
                                    OldTB_UnitID(Unit, GroupIndex, LineX) = TB_UnitID(Unit, GroupIndex, LineX)
                                Next
                            Next
                        Next
                    End If
                    CalculateTieBreaks(TBlevelToUse, EndRaceToUse) 'clears TB if required


                    ' When a tie-break exists, it is marked Active and every group is marked
                    ' unprocessed. For TB1 the semi-final names are filled, then the final names,
                    ' and the panel is built.
                    If TB_Exists(TBlevelToUse) Then
                        TB_Status(TBlevelToUse) = TBStatus.Active
                        For Unit = 1 To TB_NumGroups(TBlevelToUse)
                            TB_Processed(TBlevelToUse, Unit) = False
                        Next
                        If TBlevelToUse = 1 Then
                            PopulateTPISemiFinalNames5()
                        End If

                        PopulateTPIFinalNames5(PhaseToCalcFor) ' puts TPI into final

                        BuildTieBreakPanel(TBlevelToUse)
                        ' Later races cannot stay Active while the tie-break is pending. Each
                        ' Active heat returns to NotOpenedYet unless the final with the same heat
                        ' index has started.
                        For Race = EndRaceToUse + 1 To (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals)
                            For Heat = 1 To Comp.OssNumHeats(Race)
                                If Comp.OssHS(Race, Heat) = HeatStatus.Active And Not Comp.FinalStarted(Heat) Then Comp.OssHS(Race, Heat) = HeatStatus.NotOpenedYet
                            Next
                        Next
                        If Comp.OSSCountBack Then
                            ExecuteCountBackTB1TB2(TBlevelToUse)
                        End If

                        ' Session 0 makes the end of this sub load the tie-break rather than a
                        ' heat.
                        CurrentlyDisplayedSession = 0
                        CurrentlyDisplayedTB = TBlevelToUse
                    Else
                        ' With no tie-break, each case fills the next stage and picks the heat to
                        ' display: no semi-final fills the final, an unstarted semi-final fills
                        ' the semi-final, and a closed semi-final fills the final.
                        If Comp.NumSemiFinals = 0 Then
                            If Not (Comp.AllSessionsClosed() And Not Comp.FinalsStarted) Then
                                MsgBox("XXX1", MsgBoxStyle.Critical, "XXX1")
                            End If

                            PopulateTPIFinalNames5(PhaseToCalcFor)
                            ' The last heat of the race after the sessions, here the final, is set
                            ' back to NotOpenedYet.
                            Comp.OssHS(Comp.NumSessions + 1, Comp.OssNumHeats(Comp.NumSessions + 1)) = HeatStatus.NotOpenedYet

                            CurrentlyDisplayedSession = Comp.NumSessions
                            CurrentlyDisplayedHeat = Comp.OssNumHeats(Comp.NumSessions)
                        ElseIf Comp.NumSemiFinals = 1 And Not Comp.SemiFinalsStarted Then
                            If Not (Comp.AllSessionsClosed() And Not Comp.SemiFinalsStarted) Then
                                MsgBox("XXX2", MsgBoxStyle.Critical, "XXX2")
                            End If

                            PopulateTPISemiFinalNames5()

                            CurrentlyDisplayedSession = Comp.NumSessions + 1
                            CurrentlyDisplayedHeat = 1
                            If Comp.LowerFinals Then PopulateTPIFinalNames5(PhaseToCalcFor) ' puts TPI into final

                        ElseIf Comp.NumSemiFinals = 1 And Comp.SemiFinalClosed() And Not Comp.FinalsStarted Then
                            If Not (Comp.AllSessionsClosed() And Comp.SemiFinalClosed() And Not Comp.FinalsStarted) Then
                                MsgBox("XXX3", MsgBoxStyle.Critical, "XXX3")
                            End If

                            PopulateTPIFinalNames5(PhaseToCalcFor)
                            ' The last heat of the race two after the sessions, the final in this
                            ' layout, is set back to NotOpenedYet.
                            Comp.OssHS(Comp.NumSessions + 2, Comp.OssNumHeats(Comp.NumSessions + 2)) = HeatStatus.NotOpenedYet

                            CurrentlyDisplayedSession = Comp.NumSessions + 1
                            CurrentlyDisplayedHeat = Comp.OssNumHeats(Comp.NumSessions + 1)
                            If Comp.LowerFinals Then CalculateBfinal()
                        Else
                            MsgBox("Internal TB ERROR 3!", MsgBoxStyle.Critical, "Internal ERROR")
                        End If
                        ' Zero means no tie-break is displayed, so a heat is loaded below.
                        CurrentlyDisplayedTB = 0
                    End If

                    ' *** Check OldTPIs with the new
                    If TB_Exists(TBlevelToUse) Then
                        Dim SameAs = True
                        If TB_UnitID.GetUpperBound(1) <> OldTB_UnitID.GetUpperBound(1) Then SameAs = False
                        If TB_UnitID.GetUpperBound(2) <> OldTB_UnitID.GetUpperBound(2) Then SameAs = False
                        If SameAs Then
                            For GroupIndex = 1 To TB_NumGroups(TBlevelToUse)
                                For LineX = 1 To TB_NumTPIinGroups(TBlevelToUse, GroupIndex)
                                    If TB_UnitID(TBlevelToUse, GroupIndex, LineX) <> OldTB_UnitID(TBlevelToUse, GroupIndex, LineX) Then SameAs = False
                                Next
                            Next
                        End If
                        If SameAs Then
                            For GroupIndex = 1 To TB_NumGroups(TBlevelToUse)
                                For LineX = 1 To TB_NumTPIinGroups(TBlevelToUse, GroupIndex)
                                    TB_Pos(TBlevelToUse, GroupIndex, LineX) = OldTB_Pos(TBlevelToUse, GroupIndex, LineX)
                                    cbox_TB_Pos(TBlevelToUse, GroupIndex, LineX).Text = OldTB_Pos(TBlevelToUse, GroupIndex, LineX)
                                Next
                            Next
                        End If
                    End If
                End If
            End If


            ' Recalc TBeF if necessary
            ' ------------------------------------
            Dim IsForFinalInSessions As Boolean = False
            ' These flags force a TBeF pass when CF feeds the finals: with no final, once all
            ' session races are closed; otherwise, once the first final has finished.
            Dim IsForFinalInFinals As Boolean = False

            If Comp.CFtoFinals And Comp.NumFinals = 0 And Comp.AllSessionRacesClosed Then
                ' Don't find TBeF for the 1 Final if it has not yet started ...
                IsForFinalInSessions = True
            End If
            If Comp.CFtoFinals And Comp.NumFinals > 0 And Comp.FinalFinished(1) Then
                ' Don't find TBeF for the 2nd Final if it has not yet started ...
                IsForFinalInFinals = True
            End If
            If IsForFinalInSessions Or IsForFinalInFinals Or c Then

                If tpAutoTest Then
                    If h Or e Then
                        MsgBox("Inside TBeF recalc, but calculateSessions Or calculateSemiFinal are True!")
                    End If
                End If
                Dim CalculatedSomeTBeF As Boolean = False
                For Heat = 1 To Comp.OssNumHeats(Comp.LastFinal)
                    ' This reads as flag Or flag Or (saved And finished And recalc). If either
                    ' forcing flag is set, every heat of the last final is checked again.
                    If IsForFinalInSessions Or IsForFinalInFinals Or ChOss.SavedUpdatesInFinal(Heat) And Comp.FinalFinished(Heat) And ChOss.RecalcFinal(Heat) Then
                        If tpAutoTest Then
                            Dim chVFN As String = Comp.HeatDesc(Comp.LastFinal, Heat, Comp.OssNumHeats(Comp.LastFinal), True, False, False, False)
                            MsgBox("Recalculating TBeF for " & chVFN & ".", , "Recalc_TBeF_" & chVFN)
                        End If
                        ' The flag and the groups are cleared first, so a heat whose tie has gone
                        ' is left without TBeF.
                        Comp.TBeF(Heat) = False
                        For Line = 1 To Comp.OssNumLines(Comp.LastFinal, Heat)
                            Comp.TBeFPos(Heat, Line) = ""
                            Comp.TBeFGroup(Heat, Line) = ""
                        Next
                        Dim RestStr As String = Nothing
                        Dim TbeGroup(Comp.OssNumLines(Comp.LastFinal, Heat)) As Integer
                        CheckForTBeF(Comp.LastFinal, Heat, "Not Used", RestStr, TbeGroup)
                        ' RestStr is compared with one "0" per line. For example, with 4 lines
                        ' "0000" means no tie; anything else sets TBeF and copies the groups from
                        ' TbeGroup.
                        If StrDup(Comp.OssNumLines(Comp.LastFinal, Heat), "0") <> RestStr Then
                            Comp.TBeF(Heat) = True
                            For Line = 1 To Comp.OssNumLines(Comp.LastFinal, Heat)
                                Comp.TBeFGroup(Heat, Line) = TbeGroup(Line)
                            Next
                            ' With countback enabled under tpTB0, the tie is resolved
                            ' automatically; otherwise the heat becomes Active and the user is
                            ' told a tie-break occurred.
                            If Comp.TBeF(Heat) AndAlso Comp.OSSCountBack AndAlso tpTB0 Then
                                ExecuteCountBackTBeF(Heat)
                            Else
                                Comp.OssHS(Comp.LastFinal, Heat) = HeatStatus.Active
                                If Comp.TBeF(Heat) Then MessageBox.Show("A Tie-Break has occurred in this final.", "Tie-Break in Final", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                Next
            End If
        Else
            If tpAutoTest Then
                MsgBox("No Recalculating done (All)", , "Recalc_Nothing")
            End If
        End If


        ' The session buttons are rebuilt after all statuses above have changed, then
        ' repositioned.
        CreateSessionButtonPanel()
        RePositionSessionButtonPanel()

        RegistrateUserInput()

        ' Print debug info
        ' ****************************
        For Race = 1 To TotNumSessions
            For Heat = 1 To Comp.OssNumHeats(Race)
                If Comp.OssHS(Race, Heat) = HeatStatus.Closed Or Comp.OssHS(Race, Heat) = HeatStatus.ClosedSorted Then DumpOssInfo("Update", Race, Heat)
            Next
        Next

        ' The heat index is clamped to the heat count before loading, since recalculation may have
        ' reduced it; session 0 loads the current tie-break instead.
        If CurrentlyDisplayedSession > 0 Then
            If CurrentlyDisplayedHeat > Comp.OssNumHeats(CurrentlyDisplayedSession) Then CurrentlyDisplayedHeat = Comp.OssNumHeats(CurrentlyDisplayedSession) 'necessary?
            LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
        Else
            LoadTieBreak(CurrentlyDisplayedTB)
        End If

        ' In autotest mode the temporary update file is removed, and any error doing so is ignored
        ' by the empty Catch.
        If tpAutoTest Then
            Try
                File.Delete("D:\AutoTestTemp\OSSupdate.txt")
            Catch ex As Exception
            End Try
        End If

        ' WriteTB1TB2ToClass runs before the comp file is written, so any tie-break state it moves
        ' into the class is in place for the write.
        Unit = 4
        WriteTB1TB2ToClass()
        M3.WriteCompFile(sp_CompFileName)
    End Sub
#End Region

End Class
