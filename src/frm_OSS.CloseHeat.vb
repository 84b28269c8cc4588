' Closes the displayed heat, then works out what happens next: open the session's next heat, wait
' for heats still running, or close the whole session. When a session closes, FindSessionResults
' ranks its competitors into the form-level arrays. PopulateTPISemiFinalNames5 and the tie-break
' routines then read that ranking to fill the next round's draw. UpdateCF carries each
' competitor's score from the previous session into a heat before it opens. The competition file
' is rewritten after each status change, so the saved state follows every step.
Option Explicit On
Imports System.Math

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Ranking per session, indexed (session, rank). After FindSessionResults it holds unit IDs in
    ''' descending score order, with SesPreResPoints kept in step as the parallel score array.
    ''' </summary>
    Private SesPreResUnitID(,) As String
    Private SesPreResPoints(,) As Double
    ''' <summary>
    ''' Seeding copy of the session ranking. It is rebuilt and re-sorted on every FindSessionResults
    ''' call, so it only ever holds the most recently closed session.
    ''' </summary>
    Private SesSeedingUnitID() As String
    Private SesSeedingPoints() As Double
    ''' <summary>
    ''' Tie-break bookkeeping indexed by tie-break set and group; TB_UnitID adds a member index.
    ''' PopulateTPISemiFinalNames5 reads TB_NumTPIinGroups(1, 1) as the member count, matching
    ''' TB_UnitID(1, 1, n) against draw entries.
    ''' </summary>
    Private TB_NumTPIinGroups(,) As Integer
    Private TB_Processed(,) As Boolean
    Private TB_UnitID(,,) As String


    Private Sub CloseHeat()

        ' Set when heats in the session are still in progress but none is waiting to open, so this
        ' close advances nothing.
        Dim CloseSessionOnly As Boolean
        Dim NextSessionNum As Integer
        ' Starts at 0 as an Integer default; the semifinal branch relies on 0 meaning no unopened
        ' heat has been found yet.
        Dim NextHeatNum As Integer
        Dim RunNextHeat As Boolean
        Dim CloseSession As Boolean

        ' User input is registered before the heat is marked closed, so the written file includes
        ' the last entries.
        RegistrateUserInput()
        Comp.OssHS(CurrentlyDisplayedSession, CurrentlyDisplayedHeat) = HeatStatus.Closed
        WriteCompFile(sp_CompFileName)
        ResetOpenCloseButtonStatus(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)

        CloseSessionOnly = False
        RunNextHeat = False

        If tpAutoTest Then
            DumpOssInfo("Close", CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
        End If


        If Comp.isSession(CurrentlyDisplayedSession) Then

            Dim allClosed As Boolean = True
            Dim foundClosed As Boolean = False
            For i = 1 To Comp.OssNumHeats(CurrentlyDisplayedSession)
                ' A heat counts as finished if it is either Closed or ClosedSorted. Any other
                ' status means the session cannot close yet.
                If (Comp.OssHS(CurrentlyDisplayedSession, i) <> HeatStatus.Closed) And (Comp.OssHS(CurrentlyDisplayedSession, i) <> HeatStatus.ClosedSorted) Then
                    allClosed = False
                End If
            Next
            If Not allClosed Then
                ' Takes the lowest-numbered unopened heat. For example, with heats Closed, Active,
                ' NotOpenedYet, heat 3 becomes the next heat.
                For i = 1 To Comp.OssNumHeats(CurrentlyDisplayedSession)
                    If Comp.OssHS(CurrentlyDisplayedSession, i) = HeatStatus.NotOpenedYet Then
                        foundClosed = True
                        CloseSession = False
                        RunNextHeat = True
                        NextSessionNum = CurrentlyDisplayedSession
                        NextHeatNum = i
                        Exit For
                    End If
                Next
                If Not foundClosed Then
                    CloseSessionOnly = True
                End If
            Else
                CloseSession = True
                NextSessionNum = CurrentlyDisplayedSession + 1
                NextHeatNum = 1
            End If
        ElseIf Comp.isSemiFinal(CurrentlyDisplayedSession) Then
            Dim CloseAll As Boolean = True

            ' In a semifinal an Active heat also blocks closing, while in a final only unopened
            ' heats do. The first unopened heat becomes NextHeatNum.
            For i = 1 To Comp.OssNumHeats(CurrentlyDisplayedSession)
                If Comp.OssHS(CurrentlyDisplayedSession, i) = HeatStatus.NotOpenedYet AndAlso NextHeatNum = 0 Then
                    NextHeatNum = i
                End If
                If Comp.OssHS(CurrentlyDisplayedSession, i) = HeatStatus.NotOpenedYet Or Comp.OssHS(CurrentlyDisplayedSession, i) = HeatStatus.Active Then
                    CloseAll = False
                End If
            Next
            If CloseAll Then
                CloseSession = True
            Else
                ' Also set when only Active heats remain. NextHeatNum then stays 0, and the
                ' UpdateCF guard below skips the score transfer.
                RunNextHeat = True
            End If
        ElseIf Comp.isFinal(CurrentlyDisplayedSession) Then
            Dim CloseAll As Boolean = True

            For i = 1 To Comp.OssNumHeats(CurrentlyDisplayedSession)
                'NOTE THAT NOT ALL HEATS IN THE NEXT SESSION (PROTENTIALLY SF) NEED THE HEAT TO CLOSE BEFORE THEY CAN BEGIN.
                'THEY CAN BE STARTED UP TO THREE HEATS APART - "Warm Up" Race
                If Comp.OssHS(CurrentlyDisplayedSession, i) = HeatStatus.NotOpenedYet Then
                    CloseAll = False
                End If
            Next
            If CloseAll Then
                CloseSession = True
            Else
                RunNextHeat = True
            End If
        Else
            MsgBox("ERROR")
        End If


        '*****************************************
        '* IF THERE ARE MORE HEATS TO RUN, THEN RESET THE CUSTOMTPIIDs IN THE NEXT HEAT
        '* THIS WILL ENSURE THAT GT'S ID, EG EMPTY TB WILL APPEAR AS INVALID, NOT SEQUENTAIL
        '*****************************************
        If RunNextHeat Then
            'RESET THE CUSTOMTPIIDs
            ResetCustomTPIIDs(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)

            ' TRANSFER CF TO THE GT OF NEXT HEAT, IF NEXT HEAT IS IN THE SAME SESSION AS THIS HEAT, OTHERWISE 
            ' LOADHEAT WILL DO IT.

            If NextHeatNum > 0 And (Comp.isSession(CurrentlyDisplayedSession) Or Comp.isSemiFinal(CurrentlyDisplayedSession)) And Comp.hasCF(CurrentlyDisplayedSession) Then
                ' Scores are carried into the next heat of the same session here. A heat in a
                ' different session gets them in the later branch.
                UpdateCF(CurrentlyDisplayedSession, NextHeatNum)
            End If


            '*****************************************
            '* SET UP THE NEXT HEAT
            '*****************************************
            If Comp.isSession(CurrentlyDisplayedSession) Then
                ' Only a qualifying session opens its next heat here: the heat becomes Active and
                ' its first race Open before the file is saved.
                Comp.OssHS(CurrentlyDisplayedSession, NextHeatNum) = HeatStatus.Active
                Comp.OssRS(CurrentlyDisplayedSession, NextHeatNum, 1) = RaceStatus.Open

                ' In test mode the display jumps to the newly opened heat; otherwise the heat just
                ' closed stays on screen.
                If Comp.OSSTestMode Then
                    LoadHeat(CurrentlyDisplayedSession, NextHeatNum)
                Else
                    LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                End If
                WriteCompFile(sp_CompFileName)
            ElseIf Comp.isSemiFinal(CurrentlyDisplayedSession) Then
                ' Semifinal and final heats are not activated here, only redisplayed; the dialog
                ' in PopulateTPISemiFinalNames5 says semifinals are opened by hand.
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            ElseIf Comp.isFinal(CurrentlyDisplayedSession) Then
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            End If


        Else
            ' At the last session of the whole competition there is no next round, so only
            ' results, print buttons and display are refreshed.
            If Comp.isLastOverallSession(CurrentlyDisplayedSession) And CloseSession Then
                FindSessionResults(CurrentlyDisplayedSession)
                EnablePrintButtons(CurrentlyDisplayedSession, CurrentlyDisplayedHeat, False)
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            Else
                If CloseSession Then
                    FindSessionResults(CurrentlyDisplayedSession)
                    ' Seeding draw mode fills the next session's draw from this session's ranking,
                    ' which FindSessionResults has just built.
                    If Comp.DrawMode = "Seeding" And CurrentlyDisplayedSession < Comp.NumSessions Then
                        PopulateSeedingNextSession(CurrentlyDisplayedSession + 1)
                    End If
                    EnablePrintButtons(CurrentlyDisplayedSession, CurrentlyDisplayedHeat, False)
                End If
                ' Closing the last qualifying session feeds the semifinals if there are any,
                ' otherwise the finals. Tie-break set 2 goes with the finals, set 1 with the
                ' semifinals.
                If Comp.isLastSession(CurrentlyDisplayedSession) And CloseSession Then

                    If Comp.NumSemiFinals = 0 Then
                        If Comp.NumFinals = 0 Then
                            MsgBox("Internal Error. You should not be here")
                        Else
                            ' Tie breaks must be calculated before the final names are populated,
                            ' because populating reads the tie-break state.
                            CalculateTieBreaks(2, CurrentlyDisplayedSession)
                            PopulateTPIFinalNames5("SessionsEnded")
                            If TB_Exists(2) Then
                                TB_Status(2) = TBStatus.Active
                                BuildTieBreakPanel(2)
                                RePositionSessionButtonPanel()
                                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                                If Comp.OSSCountBack Then
                                    ExecuteCountBackTB1TB2(2)
                                End If
                                WriteTB1TB2ToClass()
                                WriteCompFile(sp_CompFileName)
                                ' Returning here leaves the tie-break panel active and skips
                                ' opening the next session's first heat until the tie is resolved.
                                Exit Sub
                            Else
                                If Comp.CFtoFinals Then
                                    'CLOSE SESSION IS ALL TPI, BUT THERE IS NO TB IN FINAL, AND ANY GT MUST BE TRANSFERRED TO THE FINAL                               
                                Else
                                    'CLOSE SESSION IS ALL TPI, BUT NO TB IN FINAL, AND ANY GT DOES NOT GO TO FINAL                                
                                End If
                            End If
                        End If
                    Else
                        ' CalculateTieBreaks must run first, because PopulateTPISemiFinalNames5
                        ' checks TB_Exists(1) and TB_Processed to mark unresolved places with
                        ' "uTB".
                        CalculateTieBreaks(1, CurrentlyDisplayedSession)
                        PopulateTPISemiFinalNames5()
                        PopulateTPIFinalNames5("SessionsEnded")
                        If TB_Exists(1) Then
                            TB_Status(1) = TBStatus.Active
                            BuildTieBreakPanel(1)
                            RePositionSessionButtonPanel()
                            LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            If Comp.OSSCountBack Then
                                ExecuteCountBackTB1TB2(1)
                            End If
                            WriteTB1TB2ToClass()
                            WriteCompFile(sp_CompFileName)
                            ' As with the finals path, a pending tie break stops the routine
                            ' before any next heat is opened.
                            Exit Sub
                        Else
                            If Comp.CFtoFinals Then
                                'CLOSE SESSION IS ALL TPI, BUT NO TB. GT TRANSFERS THROUGH TO THE FINALS


                            Else
                                'CLOSE SESSION IS ALL TPI, BUT NO TB, AND GT DOES NOT GO TOO FINALS
                            End If

                        End If
                    End If
                End If
                ' Closing a semifinal feeds the finals through tie-break set 2, in the same way as
                ' the no-semifinal path above.
                If Comp.isSemiFinal(CurrentlyDisplayedSession) And CloseSession Then
                    If Comp.NumFinals = 0 Then
                        MsgBox("Internal Error. You should not be here")
                    Else
                        CalculateTieBreaks(2, CurrentlyDisplayedSession)
                        PopulateTPIFinalNames5("SemiFinalEnded")
                        If TB_Exists(2) Then
                            TB_Status(2) = TBStatus.Active
                            BuildTieBreakPanel(2)
                            RePositionSessionButtonPanel()
                            LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                            If Comp.OSSCountBack Then
                                ExecuteCountBackTB1TB2(2)
                            End If
                            WriteTB1TB2ToClass()
                            WriteCompFile(sp_CompFileName)
                            Exit Sub

                        Else
                            ' With no tie break pending, lower finals are calculated straight
                            ' away.
                            If Comp.LowerFinals Then
                                CalculateBfinal()
                            End If
                        End If
                    End If

                End If
                ' This branch is reached only when RunNextHeat is False, so the test depends only
                ' on CloseSessionOnly. Getting inside means the session was closed.
                If Not RunNextHeat AndAlso Not CloseSessionOnly Then
                    'RUNNEXTHEAT IN THE NEXT SESSION IS TRUE, SO THE CUSTOMTPIs IN THE
                    'NEXT HEAT MUST BE RESET AND CF MOVED INTO THE GT OF THE NEXT HEAT

                    ResetCustomTPIIDs(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)

                    ' TRANSFER CF TO THE GT OF NEXT HEAT, IF NEXT HEAT IS IN THE SAME SESSION AS THIS HEAT, OTHERWISE 
                    ' LOADHEAT WILL DO IT.

                    If Comp.isSession(CurrentlyDisplayedSession) Or Comp.isSemiFinal(CurrentlyDisplayedSession) Then
                        ' Only a following qualifying session is opened automatically, with heat 1
                        ' Active. Its scores are transferred before race 1 opens, and the file is
                        ' then saved.
                        NextSessionNum = CurrentlyDisplayedSession + 1
                        If Comp.isSession(NextSessionNum) Then
                            NextHeatNum = 1
                            Comp.OssHS(NextSessionNum, NextHeatNum) = HeatStatus.Active
                            If Comp.hasCF(NextSessionNum) Then
                                UpdateCF(NextSessionNum, NextHeatNum)
                            End If
                            Comp.OssRS(NextSessionNum, NextHeatNum, 1) = RaceStatus.Open
                            WriteCompFile(sp_CompFileName)
                        ElseIf Comp.isSemiFinal(NextSessionNum) Then

                        ElseIf Comp.isFinal(NextSessionNum) Then

                        Else
                            MsgBox("Internal Error")
                        End If
                    ElseIf Comp.isFinal(CurrentlyDisplayedSession) Then
                        'DO NOTHING

                    Else
                        MsgBox("ERROR")
                    End If

                ElseIf Not CloseSessionOnly Then
                    MsgBox("Internal Error: You should not be here")
                End If
                ' The closed heat is redisplayed so the new statuses and buttons show.
                LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
            End If
        End If


        Exit Sub


    End Sub


    Private Sub CloseHeat_OLD()




    End Sub


    Private Sub UpdateCF(ByVal S As Integer, ByVal H As Integer)

        Dim Found As Boolean = False
        Dim U As String = ""
        Dim CF As Double

        'S IS THE CF SESSION
        '********************************
        '* LOOP THROUGH THE HEATS OF THE PREVIOUS SESSION TO FIND EACH COMPETITOR OF THIS HEAT
        '********************************
        For i = 1 To Comp.OssNumLines(S, H)
            U = Comp.OssDraw(S, H, i)
            Found = False
            For j = 1 To Comp.OssNumHeats(S - 1)
                For k = 1 To Comp.OssNumLines(S - 1, j)
                    If U = Comp.OssDraw(S - 1, j, k) Then
                        ' The previous session's GT is preferred, so scores accumulate across
                        ' sessions; its Total is used only when it has no GT column.
                        If Comp.hasGT(S - 1) Then
                            CF = Text2Double(Comp.OssGT(S - 1, j, k))
                        Else
                            CF = Text2Double(Comp.OssTotal(S - 1, j, k))
                        End If
                        Found = True
                    End If
                    If Found Then Exit For
                Next
                If Found Then Exit For
            Next
            If Found Then
                Comp.OssCF(S, H, i) = CStr(CF)
            Else
                ' A unit not found in the previous session gets a CF of 0 after the warning, so
                ' the heat can still run.
                MsgBox("Error when calculating CF! <" & U & "> is missing from Session " & S - 1)
                Comp.OssCF(S, H, i) = "0"
            End If
        Next
        WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub FindSessionResultsOLD2(ByVal S As Integer)
        MsgBox("Do Not Use")
    End Sub

    ''' <summary>
    ''' Builds the ranking of session S into SesPreResUnitID and SesPreResPoints. Qualifying
    ''' sessions and semifinals are ranked across all heats. Finals, and an E final when scores
    ''' carry to finals, are ranked within each heat and then reordered within TBeF groups. The
    ''' result is saved to the competition file.
    ''' </summary>
    Private Sub FindSessionResults(ByVal S As Integer)

        ' BY DEFAULT, ALL HEATS RUNNG TOGETHER RUN TOGETHER
        ' HOWEVER, WHEN F9 IS INVOKED, HEATS CAN HAVE SINGLE LANES OF OTHER HEATS INSERTED INTO THEM
        ' HOWEVER, THE E FINAL MUST BE IN THE SAME ORDER AS THE OTHER HEATS BUT DO NOT SHOW THAT.
        ' THIS CREATES A PROBLEM WHEN DETERMINING WHICH HEAT A LANE IS IN.
        ' THE DEFAULT CODE IS THAT 1-1,1-2...1-8, 2-1,2-2...2-8, ETC.
        ' HOWEVER, THIS MAY BE NOT THE CASE AND COULD BE 1-1,2-1,2-2,1-2
        ' THIS MAKE FINDING THE ROW VERY DIFICULT.
        Dim ScC As Integer
        Dim i As Integer
        Dim Sc As Integer
        Dim j As Integer
        Dim Load_Screen_Active As Boolean
        Dim FinalTotalColumn As Boolean
        Dim E As Integer
        Dim Pos() As Integer
        Dim group() As Integer
        Dim ir1 As Integer
        Dim ir2 As Integer
        Dim tempstring As String
        Dim tempstring2 As String
        Dim tempstring25 As Double
        Dim tempstring26 As Double
        Dim GroupNumToSwap As Integer
        Dim LaneGrouped As Integer
        Dim LaneEnd As Integer
        Dim Gen_TP As Boolean = False 'GENERIC TIE BREAK. THIS IS RESULTS WHEN EITHER MEMBER OF A GENERIC TB HAVE BEEN ENTERED.
        ' EG SAME GT.

        Load_Screen_Active = M12.sp_FormIsLoading(5)
        FinalTotalColumn = False

        ' Preserve keeps the rankings of earlier sessions. Visual Basic lets Preserve resize only
        ' the last dimension, so TotNumSessions must stay the same between calls.
        ReDim Preserve SesPreResUnitID(Comp.TotNumSessions, Comp.MaxUsedTPIs)
        ReDim Preserve SesPreResPoints(Comp.TotNumSessions, Comp.MaxUsedTPIs)

        ReDim SesSeedingUnitID(Comp.OssNumTPI(S))
        ReDim SesSeedingPoints(Comp.OssNumTPI(S))


        ' Records the highest session for which a ranking has been built.
        If Comp.SesPreResCreated < S Then
            Comp.SesPreResCreated = S
        End If

        ' BRINGS HEAT RESULTS into SesPreResUnitID() and SesPreResPoints
        ' THIS IS OPTIMISED FOR SINGLE HEATS (NO INTERLACED HEAT WITH F3 / F9)
        If (Comp.isSession(S) Or Comp.isSemiFinal(S)) And Not (Comp.isEF(S) And Comp.CFtoFinals) Then
            ScC = 0
            ' Heats are read in order and their lines flattened into ranks 1, 2, 3 and so on, so
            ' the sort below works on one list covering every heat.
            For j = M12.spFirstHeat To Comp.OssNumHeats(S)
                For i = M12.spFirstLine To Comp.OssNumLines(S, j)
                    ScC = ScC + 1
                    SesPreResUnitID(S, ScC) = Comp.OssDraw(S, j, i)
                    SesSeedingUnitID(ScC) = Comp.OssDraw(S, j, i)
                    ' The first session and semifinals rank on their own Total. Later sessions
                    ' rank on GT, which carries earlier sessions' scores.
                    If Comp.isFirstSession(S) Or Comp.isSemiFinal(S) Then
                        SesPreResPoints(S, ScC) = Text2Double(Comp.OssTotal(S, j, i))
                        SesSeedingPoints(ScC) = Text2Double(Comp.OssTotal(S, j, i))
                    Else
                        ' the SesSeedingPoints is used to seed B finals.
                        SesPreResPoints(S, ScC) = Text2Double(Comp.OssGT(S, j, i))
                        SesSeedingPoints(ScC) = Text2Double(Comp.OssGT(S, j, i))
                    End If
                Next
            Next

            'SORT SUBSTAINS BY POINT SCORE

            Dim FSdone As Boolean = False
            Dim tpt As Double
            Dim ttpid As String


            ' A descending bubble sort over OssNumTPI(S) entries, assuming that equals the number
            ' of lines read. The strict < keeps equal scores in draw order. Example: 10, 30, 20
            ' becomes 30, 20, 10 in one pass and stops after a pass with no swap.
            While FSdone = False
                FSdone = True
                For ZZ = 1 To Comp.OssNumTPI(S) - 1
                    If SesPreResPoints(S, ZZ) < SesPreResPoints(S, ZZ + 1) Then
                        FSdone = False
                        tpt = SesPreResPoints(S, ZZ)
                        SesPreResPoints(S, ZZ) = SesPreResPoints(S, ZZ + 1)
                        SesPreResPoints(S, ZZ + 1) = tpt
                        ttpid = SesPreResUnitID(S, ZZ)
                        SesPreResUnitID(S, ZZ) = SesPreResUnitID(S, ZZ + 1)
                        SesPreResUnitID(S, ZZ + 1) = ttpid
                    End If
                Next
            End While

            FSdone = False

            While FSdone = False
                FSdone = True
                For ZZ = 1 To Comp.OssNumTPI(S) - 1
                    If SesSeedingPoints(ZZ) < SesSeedingPoints(ZZ + 1) Then
                        FSdone = False
                        tpt = SesSeedingPoints(ZZ)
                        SesSeedingPoints(ZZ) = SesSeedingPoints(ZZ + 1)
                        SesSeedingPoints(ZZ + 1) = tpt
                        ttpid = SesSeedingUnitID(ZZ)
                        SesSeedingUnitID(ZZ) = SesSeedingUnitID(ZZ + 1)
                        SesSeedingUnitID(ZZ + 1) = ttpid
                    End If
                Next
            End While


            ' Count-back then settles the order of equal scores that the sort left in draw order.
            ExecuteCountBackSessionSeedingHeat("Session", S, 0, False, Load_Screen_Active)

            ' Seeding count-back is only run while the next session has not started, because its
            ' draw depends on this order.
            If (Comp.isSession(S + 1) Or Comp.CFtoFinals) AndAlso Not Comp.SessionStarted(S + 1) Then ' ACTUAL A USELESS CALL
                ExecuteCountBackSessionSeedingHeat("Seeding", S, 0, False, Load_Screen_Active)

            End If


        End If

        If (Comp.isFinal(S)) Or (Comp.isEF(S) And Comp.CFtoFinals) Then

            ' E selects which session's heat and line counts drive the read loop: the first final,
            ' or the last qualifying session for an E final.
            If Comp.isFinal(S) Then
                E = Comp.FirstFinal
            ElseIf Comp.isEF(S) And Comp.CFtoFinals Then
                E = Comp.NumSessions
            Else
                If tpAutoTest Then
                    MsgBox("Internal error in FindSessionResults2.")
                End If
            End If


            ' Pos and group hold each unit's TBeF position and group, sized to the ranking's rank
            ' dimension and swapped together with the IDs.
            ReDim Pos(SesPreResUnitID.GetUpperBound(1))
            ReDim group(SesPreResUnitID.GetUpperBound(1))
            'CHECK IF THE FINAL HAS A TOTAL COLUMN. MUST BE PART OF result
            ScC = 0
            For j = M12.spFirstHeat To Comp.OssNumHeats(E)
                For i = M12.spFirstLine To Comp.OssNumLines(E, j)
                    ScC = ScC + 1
                    SesPreResUnitID(S, ScC) = Comp.OssDraw(S, j, i)
                    Pos(ScC) = GPC_StrToInt(Comp.TBeFPos(j, i))
                    group(ScC) = GPC_StrToInt(Comp.TBeFGroup(j, i))
                    If Comp.hasGT(S) Then
                        SesPreResPoints(S, ScC) = Text2Double(Comp.OssGT(S, j, i))
                    Else
                        SesPreResPoints(S, ScC) = Text2Double(Comp.OssTotal(S, j, i)) 'POINT TOTALS MUST BE ADDED UP SESSION 7 since SESSION 7 = FINAL(S)
                    End If
                Next
            Next

            ' LastStart is the flat index of the current heat's first line; it moves on by the
            ' heat's line count each time.
            Dim LastStart As Integer
            LastStart = 1
            ScC = 0
            For j = M12.spFirstHeat To Comp.OssNumHeats(S)
                For i = 1 To Comp.OssNumLines(S, j)
                Next
                '******************************************
                '* SORT IN ORDER OF SCORE USING SESSION UP TO FIST DOUBLE FINAL
                '******************************************
                Dim FSdone As Boolean = False
                While FSdone = False
                    FSdone = True
                    ' The range stays inside the current heat's block, starting at offset ScC, so
                    ' units are ranked within their own heat only.
                    For ZZ = M12.spFirstLine + ScC To M12.spFirstLine + ScC + Comp.OssNumLines(S, j) - 2
                        If SesPreResPoints(S, ZZ) < SesPreResPoints(S, ZZ + 1) Then
                            FSdone = False
                            ir1 = Pos(ZZ)
                            ir2 = Pos(ZZ + 1)
                            Pos(ZZ) = ir2
                            Pos(ZZ + 1) = ir1
                            ir1 = group(ZZ)
                            ir2 = group(ZZ + 1)
                            group(ZZ) = ir2
                            group(ZZ + 1) = ir1
                            tempstring = SesPreResUnitID(S, ZZ)
                            tempstring2 = SesPreResUnitID(S, ZZ + 1)
                            SesPreResUnitID(S, ZZ) = tempstring2
                            SesPreResUnitID(S, ZZ + 1) = tempstring
                            tempstring25 = SesPreResPoints(S, ZZ)
                            tempstring26 = SesPreResPoints(S, ZZ + 1)
                            SesPreResPoints(S, ZZ) = tempstring26
                            SesPreResPoints(S, ZZ + 1) = tempstring25
                        End If
                    Next
                End While
                ScC = ScC + Comp.OssNumLines(S, j)

                ' For the first session of a double final, the TBeF reordering is skipped for the
                ' heat.
                If Comp.hasDoubleFinal Then
                    If Comp.isFirstDblFinal(S) Then
                        LastStart = LastStart + Comp.OssNumLines(S, j)
                        Continue For
                    End If
                End If
                If Not Comp.isEF(S) Then
                    MsgBox("Internal Error in FindSessionResults2.")
                End If
                If Comp.isEF(S) Then
                    'S IS THE E FINAL
                    ' USE TBeF TO FIX UP ROW ORDER.
                    If Comp.TBeF(j) Then
                        'MUST PUT SupermanSUB IN LOOP SO THAT A GROUP CAN SWAP BUT CAN DO ONLY ONE SWAP.
                        If Not Load_Screen_Active Then MsgBox("Using TBeF values to Resolve the Final Summaries (S" & S & " H" & j & ")", 64, "Using TBeF values to Resolve the Final Summaries (S" & S & " H" & j & ")")
                        ' Each run of consecutive lines sharing a non-zero group is sorted by
                        ' ascending TBeF position. Example: groups 0,2,2,2 with positions -,3,1,2
                        ' put the run into positions 1,2,3.
                        For Sc = LastStart To LastStart + Comp.OssNumLines(S, j) - 1
                            If group(Sc) > 0 Then
                                GroupNumToSwap = group(Sc)
                                LaneGrouped = Sc
                                ' Sc is moved past the run and then stepped back by one, so
                                ' LaneEnd is the run's last line and the For's Next resumes after
                                ' it.
                                While Sc <= LastStart + Comp.OssNumLines(S, j) - 1 AndAlso GroupNumToSwap = group(Sc)
                                    Sc = Sc + 1
                                End While
                                Sc = Sc - 1
                                LaneEnd = Sc
                                FSdone = False
                                While FSdone = False
                                    FSdone = True
                                    For ZZ = LaneGrouped To LaneEnd - 1
                                        If Pos(ZZ) > Pos(ZZ + 1) Then
                                            FSdone = False
                                            ir1 = Pos(ZZ)
                                            ir2 = Pos(ZZ + 1)
                                            Pos(ZZ) = ir2
                                            Pos(ZZ + 1) = ir1
                                            ir1 = group(ZZ)
                                            ir2 = group(ZZ + 1)
                                            group(ZZ) = ir2
                                            group(ZZ + 1) = ir1
                                            tempstring = SesPreResUnitID(S, ZZ)
                                            tempstring2 = SesPreResUnitID(S, ZZ + 1)
                                            SesPreResUnitID(S, ZZ) = tempstring2
                                            SesPreResUnitID(S, ZZ + 1) = tempstring
                                        End If
                                    Next
                                End While
                            End If
                        Next
                    End If
                End If
                ' Moves LastStart to the start of the next heat's block.
                LastStart = LastStart + Comp.OssNumLines(S, j)
            Next

        End If
        WriteCompFile(sp_CompFileName)


    End Sub


    Private Sub PopulateTPISemiFinalNames_OLD()
    End Sub

    ''' <summary>
    ''' Fills the first semifinal's draw from the last qualifying session's ranking, dealing ranks
    ''' across heats lane by lane. With two heats of 4 and 3 lanes, ranks 1 to 7 go to H1L1, H2L1,
    ''' H1L2, H2L2, H1L3, H2L3, H1L4. Members of an unresolved tie-break group are then replaced
    ''' with "uTB". It only runs before the semifinals start.
    ''' </summary>
    Private Sub PopulateTPISemiFinalNames5()
        ' THIS COUPLE TP ONE OF THE TBs WITH THE TB OF UNDERLING SESSION OR SF
        'BASICALLY TP HAS TO WAIT FOR MULTIPLE COMPETITORS TO FINISH BEFORE TB IN SEMI FINAL CAN BE EXECUTED
        'IT RELIES ON TPI IN SESSION OR SFs BEING THE SAME AS TP IN THE SEMI FINAL

        Dim i As Integer
        Dim j As Integer
        Dim GN As Integer
        Dim k As Integer
        Dim TotLanesInSS As Integer

        TotLanesInSS = 0

        '*******************************
        '* ONLY IF SEMI-FINAL NOT STARTED YET CAN THIS ROUTINE RUN
        '*******************************
        If Comp.SemiFinalsStarted Then
            ' Outside automatic testing this branch shows nothing and falls through to the end of
            ' the routine.
            If tpAutoTest Then
                MsgBox("Error in PopulateTPISemiFinalNames. Semi-Finals has started. Can not be populated.")
                Exit Sub
            End If
        Else
            '***********
            'FIND THE LARGEST NUMBER OF LANES IN A HEAT OF THE FIRST SEMI-FINAL
            '***********
            For i = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                ' The widest heat sets how many lane rounds the dealing loop needs; shorter heats
                ' are skipped on the extra rounds.
                If TotLanesInSS < Comp.OssNumLines(Comp.FirstSemiFinal, i) Then
                    TotLanesInSS = Comp.OssNumLines(Comp.FirstSemiFinal, i)
                End If
            Next
            k = 0
            'COPY THE PLACES OF THE LAST SESSION INTO THE SEMI-FINAL DRAW
            For j = 1 To TotLanesInSS
                For i = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                    If j <= Comp.OssNumLines(Comp.FirstSemiFinal, i) Then
                        k = k + 1
                        Comp.OssDraw(Comp.FirstSemiFinal, i, j) = SesPreResUnitID(Comp.LastSession, k)
                    End If
                Next
            Next

            ' Only group 1 of tie-break set 1 is checked; while it is unprocessed its members
            ' appear as "uTB" instead of a possibly wrong name.
            If TB_Exists(1) Then
                For i = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                    For j = 1 To Comp.OssNumLines(Comp.FirstSemiFinal, i)
                        For GN = 1 To TB_NumTPIinGroups(1, 1)
                            If Comp.OssDraw(Comp.FirstSemiFinal, i, j) = TB_UnitID(1, 1, GN) Then
                                If Not TB_Processed(1, 1) Then
                                    Comp.OssDraw(Comp.FirstSemiFinal, i, j) = "uTB"
                                End If
                            End If
                        Next
                    Next
                Next
            End If

            ' The live stream is updated and the file saved only after the draw is complete,
            ' including the "uTB" placeholders.
            UploadLiveStream1()

            WriteCompFile(sp_CompFileName)
            If tpAutoTest = False Then

                Dim team(4) As String
                team(0) = "Please Note: Semi-Finals must be opened manually."
                team(1) = "From this version of SyveVel, Semi-Finals can be run simultaneously."
                team(2) = "That is more than one Semi-Final can be open at any time."
                team(3) = "As a consequence of this the Semi-Finals must be opened manually in the sequence and number you intend to run them."
                team(4) = "Use the button labelled 'Open this Semi-Final' to open a Semi-Final."

                ' ShowDialog does not dispose the form on closing, so it is disposed explicitly.
                Dim FS1 As New frm_GenMsg(team)
                FS1.ShowDialog()
                FS1.Dispose()
            End If
        End If


    End Sub


    ''' <summary>
    ''' The End statement stops the whole application, so any call here ends the program, after a
    ''' message only in automatic testing; the three routines below behave the same.
    ''' </summary>
    Private Sub PopulateTPIFinalNames()
        If tpAutoTest Then
            MsgBox("Do Not Use PopulateTPIFinalNames")
        End If
        End
    End Sub


    Private Sub PopulateTPIFinalNames2(ByVal cH As Integer)
        If tpAutoTest Then
            MsgBox("Do Not Use PopulateTPIFinalNames2")
        End If
        End
    End Sub


    Private Sub PopulateTPIFinalNames3(ByVal xPanel As Integer)
        If tpAutoTest Then
            MsgBox("Do Not Use PopulateTPIFinalNames3")
        End If
        End
    End Sub

    Private Sub PopulateTPIFinalNames4(ByVal xPanel As Integer, ByVal TBG As Integer)
        If tpAutoTest Then
            MsgBox("Do Not Use PopulateTPIFinalNames4")
        End If
        End
    End Sub


End Class
