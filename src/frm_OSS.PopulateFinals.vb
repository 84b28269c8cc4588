' Fills the draws of finals and following sessions from the ranked results of earlier sessions,
' builds a B-final heat from semi-final results, resets custom unit IDs, and writes text snapshots
' of a heat for test runs. All methods read and write the shared competition record M3b.Comp, and
' the populating and reset methods end by saving it with M3.WriteCompFile. PopulateTPIFinalNames5
' and PopulateTPIFinalNames6 work as a pair. The first writes the placeholder "uTB" where a unit
' still belongs to an unprocessed tie-break group. The second fills those positions once that
' group's tie break has been settled. SesPreResUnitID and SesSeedingUnitID supply the ranked and
' seeded unit IDs by position, counted from 1.
Imports System.IO
Imports PdfSharp

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of tie-break groups in each tie-break slot, indexed by slot. PopulateTPIFinalNames5
    ''' loops over groups 1 to TB_NumGroups(slot) for the slot it checks.
    ''' </summary>
    Private TB_NumGroups() As Integer
    ''' <summary>
    ''' Radio-button array indexed from 1. ResetCustomTPIIDs checks element 1 when it returns unit
    ''' naming to ID type 1.
    ''' </summary>
    Private rbtn_TeamID1() As RadioButton
    Private rbtn_TeamID2() As RadioButton
    Private rbtn_TeamID3() As RadioButton
    Private rbtn_TeamID4() As RadioButton
    Private pnl_TeamID() As Panel
    Private lbl_TeamID() As Label

    ''' <summary>
    ''' Builds the first final's draw, and the last final's when there are two, from one session's
    ''' ranking. CallType picks the source session, the tie-break slot to check, the heats to fill
    ''' and the rank to start from.
    ''' </summary>
    Private Sub PopulateTPIFinalNames5(ByVal CallType As String)
        '----------------------------------------------------------------------------------------------------------
        'This sub is called after a session is completed and the next stage of the competition involves a final.(1)
        'The TPI's in the final are selected using Race Placements (as the main key)
        '----------------------------------------------------------------------------------------------------------
        'Arguments
        'CallType - SessionsEnded or SemiFinalEnded.
        '----------------------------------------------------------------------------------------------------------
        'Please Notes: 
        'This logic will not populate SF's from PreSes's that have tied score. The user will then need to look carefully at who should get the final placing. 
        Dim SF_EndHeatNum As Integer
        Dim PreSes_EndHeatNum As Integer
        Dim HeatCnt As Integer
        Dim LineCnt As Integer
        Dim SF_LineNum As Integer
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim PreSes_NumSessToCheck As Integer        'When populating from SF's select from PreSes's moving along backward <- <- <-
        Dim SF_HeatNum As Integer
        Dim PreSes_StartHeatNum As Integer
        Dim TB_NumGroupCnt As Integer
        Dim PreSes_PopTPIStr() As String
        Dim TB_SesPre_Check As Integer
        Dim PSLineCounter As Integer
        Dim s_LineCnt As Integer

        Dim tActualRaceNum As Integer = 0
        ' Index 0 is left unused. The list is filled from index 1 in rank order.
        PreSes_PopTPIStr = New String(M3b.Comp.OssNumTPI(1)) {}   'Note Zero not used.
        '-----------------------------------------------------------------------------------------------------------------------------

        If CallType = "SessionsEnded" Or CallType = "SemiFinalEnded" Then
            '------------------------------------------------------------------------------------------------------
            If CallType = "SessionsEnded" Then
                ' No semi-finals: every heat of the first final is filled from rank 1 of the last
                ' session, checking tie-break slot 2.
                If M3b.Comp.NumSemiFinals = 0 Then
                    PreSes_NumSessToCheck = M3b.Comp.LastSession    'Always
                    TB_SesPre_Check = 2
                    PreSes_StartHeatNum = 2
                    PreSes_EndHeatNum = 2
                    SF_HeatNum = 1
                    SF_EndHeatNum = M3b.Comp.OssNumHeats(M3b.Comp.FirstFinal)
                    SF_LineNum = 1
                ElseIf M3b.Comp.NumSemiFinals = 1 Then
                    ' With one semi-final and no lower finals, nothing is filled when the sessions
                    ' end.
                    If M3b.Comp.LowerFinals = False Then Exit Sub
                    If M3b.Comp.LowerFinals Then
                        PreSes_NumSessToCheck = M3b.Comp.LastSession
                        TB_SesPre_Check = 1
                        PreSes_StartHeatNum = 1
                        PreSes_EndHeatNum = 2
                        ' Heats 1 and 2 are left untouched here. Heat 3 onward is filled starting
                        ' at the rank just after the lines of heats 1 and 2, so heats of 8 and 8
                        ' lines start the fill at rank 17.
                        SF_HeatNum = 3
                        SF_EndHeatNum = M3b.Comp.OssNumHeats(M3b.Comp.FirstFinal)
                        SF_LineNum = M3b.Comp.OssNumLines(M3b.Comp.FirstFinal, 1) + M3b.Comp.OssNumLines(M3b.Comp.FirstFinal, 2) + 1
                    End If
                End If
            ElseIf CallType = "SemiFinalEnded" Then
                ' Semi-final ended without lower finals: every heat of the first final is filled
                ' from rank 1 of the first semi-final, checking tie-break slot 2.
                If M3b.Comp.LowerFinals = False Then    'One Semifinal, one heat.
                    PreSes_NumSessToCheck = M3b.Comp.FirstSemiFinal
                    TB_SesPre_Check = 2
                    PreSes_StartHeatNum = 2
                    PreSes_EndHeatNum = 2
                    SF_HeatNum = 1
                    SF_EndHeatNum = M3b.Comp.OssNumHeats(M3b.Comp.FirstFinal)
                    SF_LineNum = 1
                ElseIf M3b.Comp.LowerFinals = True Then    'One Semifinal two heats.
                    PreSes_NumSessToCheck = M3b.Comp.FirstSemiFinal  'The only SF that's available at this time
                    TB_SesPre_Check = 2
                    PreSes_StartHeatNum = 2
                    PreSes_EndHeatNum = 2
                    SF_HeatNum = 1
                    SF_EndHeatNum = 1
                    SF_LineNum = 1
                End If
            End If
            '-----------------------------------------------------------------------------------
            'TB_SesPre_Check will only be available if a) sorting and b) TB required
            '-----------------------------------------------------------------------------------------------------------------------------
            s_LineCnt = 0
            ' Flattens the first final's heats into one ranked list: the n-th line counted across
            ' all heats takes the unit ranked n-th in the checked session. For example, two heats
            ' of 8 lines take ranks 1 to 16.
            For HeatCnt = 1 To M3b.Comp.OssNumHeats(M3b.Comp.FirstFinal)
                For LineCnt = 1 To M3b.Comp.OssNumLines(M3b.Comp.FirstFinal, HeatCnt)
                    s_LineCnt += 1
                    PreSes_PopTPIStr(s_LineCnt) = SesPreResUnitID(PreSes_NumSessToCheck, s_LineCnt)
                Next
            Next
            '-----------------------------------------------------------------------------------------------------------------------------
            If TB_Exists(TB_SesPre_Check) Then
                ' A unit that matches any member of an unprocessed tie-break group in the checked
                ' slot is replaced by "uTB". The draw then shows an open position until
                ' PopulateTPIFinalNames6 writes the decided unit there.
                For s_LineCnt = 1 To PreSes_PopTPIStr.Length - 1
                    For TB_NumGroupCnt = 1 To TB_NumGroups(TB_SesPre_Check)     'Should always be 1
                        For PSLineCounter = 1 To TB_NumTPIinGroups(TB_SesPre_Check, TB_NumGroupCnt)
                            If PreSes_PopTPIStr(s_LineCnt) = TB_UnitID(TB_SesPre_Check, TB_NumGroupCnt, PSLineCounter) Then
                                If Not TB_Processed(TB_SesPre_Check, TB_NumGroupCnt) Then
                                    PreSes_PopTPIStr(s_LineCnt) = "uTB"
                                End If
                            End If
                        Next
                    Next
                Next
            End If
            '-----------------------------------------------------------------------------------------------------------------------------
            For HeatCnt = SF_HeatNum To SF_EndHeatNum
                ' SF_LineNum carries over from heat to heat, so each heat continues the ranking
                ' where the previous heat stopped.
                For LineCnt = 1 To M3b.Comp.OssNumLines(M3b.Comp.FirstFinal, HeatCnt)
                    M3b.Comp.OssDraw(M3b.Comp.FirstFinal, HeatCnt, LineCnt) = PreSes_PopTPIStr(SF_LineNum)
                    ' With two finals, the last final gets the same draw in the same heat and
                    ' line.
                    If M3b.Comp.NumFinals = 2 Then
                        M3b.Comp.OssDraw(M3b.Comp.LastFinal, HeatCnt, LineCnt) = PreSes_PopTPIStr(SF_LineNum)
                    End If
                    SF_LineNum += 1
                Next
            Next
            ' Publishes the new draw and then saves the competition file, so the draw persists
            ' before the notice is shown.
            UploadLiveStream1()             'Added Jan 22 2011
            M3.WriteCompFile(M12.sp_CompFileName)
            '------------------------------------------------------------------------------------
            If Not M12.tpAutoTest Then
                Dim fGM As frm_GenMsg
                Dim GM_Msg(4) As String
                GM_Msg(0) = "Please Note: Semi-Finals must be opened manually."
                GM_Msg(1) = "From this version of SyveVel, Semi-Finals can be run simultaneously."
                GM_Msg(2) = "That is more than one Semi-Final can be open at any time."
                GM_Msg(3) = "As a consequence of this the Semi-Finals must be opened manually in the sequence and number you intend to run them."
                GM_Msg(4) = "Use the button labelled 'Open this Semi-Final' to open a Semi-Final."
                fGM = New frm_GenMsg(GM_Msg)
                fGM.ShowDialog()
                fGM.Dispose()
            End If
        Else
            ' Any other CallType changes nothing. The warning only appears in automated-test mode.
            If M12.tpAutoTest Then
                MsgBox("Invalied call to Sub PopulateTPIFinalNames5!")
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the members of a settled tie-break group into the final's draw. It finds where the
    ''' group's tied score sits in the ranking, then copies as many consecutive ranked units as the
    ''' group has members.
    ''' </summary>
    Private Sub PopulateTPIFinalNames6(ByVal xPanel As Integer, ByVal TBG As Integer)
        '------------------------------------------------------------------------
        'Arguments:
        '1) xPanel - 1,2   - Panel of Box clicked on.
        '2) TBG            - Tie break group.
        '------------------------------------------------------------------------
        If TB_Exists(1) And M3b.Comp.LowerFinals Or TB_Exists(2) Then
            '------------------------------------------------------------------------
            Dim PopTPIStr As String             'At the time this sub is called (after a session ends)
            Dim AddTPIStr As Boolean            'False means that we are looking for a line ot start populating from, True once found.
            Dim PreSes_HeatNum As Integer
            Dim PreSes_LineNum As Integer
            Dim PreSes_NumTPI As Integer
            Dim MultipleTPIStr As Boolean
            Dim PreSes_NumSes As Integer        'Number of PreSessions for final config.
            Dim TB_LastSession As Integer
            Dim DualFinal As Boolean            'True = 2 finals, false = 1 final
            If M3b.Comp.NumFinals = 2 Then DualFinal = True
            Dim PreSes_TPICnt As Integer
            Dim TB_Processed_OtherFinal As Boolean = TB_Processed(2, 1)
            ' Panel 1 reads the ranking after the regular sessions, and only when lower finals
            ' exist. Panel 2 reads the ranking after the semi-finals as well.
            If xPanel = 1 And M3b.Comp.LowerFinals Then
                PreSes_NumSes = M3b.Comp.NumSessions
            ElseIf xPanel = 2 Then
                PreSes_NumSes = M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals
            End If
            '------------------------------------------------------------------------------------------------------------------------------------
            TB_LastSession = 0
            ' Picks the session whose score is read for the group. Unlike PreSes_NumSes, it is set
            ' for panel 1 even without lower finals.
            If xPanel = 1 Then
                TB_LastSession = M3b.Comp.NumSessions
            ElseIf xPanel = 2 Then
                TB_LastSession = M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals
            End If

            ' The tied score is taken from the group's first member. The members share this score,
            ' so it marks where the group sits in the ranking.
            PopTPIStr = M3b.Comp.OssGTorTotal(TB_UnitID(xPanel, TBG, 1), TB_LastSession)
            PreSes_NumTPI = TB_NumTPIinGroups(xPanel, TBG)
            AddTPIStr = False
            MultipleTPIStr = False
            PreSes_TPICnt = 0
            Dim LineCnt As Integer
            ' Walks the first final's lines in order while PreSes_TPICnt counts ranks, so the n-th
            ' line of the flattened draw pairs with rank n.
            For PreSes_HeatNum = 1 To M3b.Comp.OssNumHeats(M3b.Comp.FirstFinal)
                For PreSes_LineNum = 1 To M3b.Comp.OssNumLines(M3b.Comp.FirstFinal, PreSes_HeatNum)          'PreSes_LineNum used for both PreSes and Final.
                    PreSes_TPICnt += 1
                    If Not AddTPIStr Then
                        ' The first rank whose score equals the tied score starts the copy, and
                        ' both scores are compared as numbers. For example, a group of 3 tied on
                        ' 12.5 at ranks 5 to 7 writes ranks 5, 6 and 7 into draw positions 5, 6
                        ' and 7.
                        If CDbl(M3b.Comp.OssGTorTotal(SesPreResUnitID(PreSes_NumSes, PreSes_TPICnt), PreSes_NumSes)) = CDbl(PopTPIStr) Then
                            ' With lower finals, panel 1 never writes into heats 1 and 2, which
                            ' PopulateTPIFinalNames5 also leaves untouched after the sessions. The
                            ' rank count still advances, so later positions stay aligned.
                            If M3b.Comp.LowerFinals = True And xPanel = 1 And PreSes_HeatNum <= 2 Then
                            Else
                                M3b.Comp.OssDraw(M3b.Comp.FirstFinal, PreSes_HeatNum, PreSes_LineNum) = SesPreResUnitID(PreSes_NumSes, PreSes_TPICnt)
                                If DualFinal Then
                                    M3b.Comp.OssDraw(M3b.Comp.LastFinal, PreSes_HeatNum, PreSes_LineNum) = SesPreResUnitID(PreSes_NumSes, PreSes_TPICnt)
                                End If
                            End If
                            LineCnt = 1
                            AddTPIStr = True
                            MultipleTPIStr = True
                        End If
                    Else
                        ' Following ranks are copied until LineCnt reaches the group size. After
                        ' that, AddTPIStr stays True and MultipleTPIStr stays False, so no more
                        ' matching or writing happens in the remaining lines.
                        If MultipleTPIStr Then
                            LineCnt += 1
                            If M3b.Comp.LowerFinals = True And xPanel = 1 And PreSes_HeatNum <= 2 Then
                            Else
                                M3b.Comp.OssDraw(M3b.Comp.FirstFinal, PreSes_HeatNum, PreSes_LineNum) = SesPreResUnitID(PreSes_NumSes, PreSes_TPICnt)
                                If DualFinal Then
                                    M3b.Comp.OssDraw(M3b.Comp.LastFinal, PreSes_HeatNum, PreSes_LineNum) = SesPreResUnitID(PreSes_NumSes, PreSes_TPICnt)
                                End If
                            End If
                            If LineCnt = PreSes_NumTPI Then MultipleTPIStr = False
                        End If
                    End If
                Next
            Next
            ' Publishes and saves the completed draw before the notice appears.
            UploadLiveStream1()
            M3.WriteCompFile(M12.sp_CompFileName)
            '------------------------------------------------------------------------------------
            If Not M12.tpAutoTest Then
                Dim fGM As frm_GenMsg
                Dim GM_Msg(4) As String
                GM_Msg(0) = "Please Note: Finals must be opened manually."
                GM_Msg(1) = "From this version of SyveVel, finals can be run in any sequence."
                GM_Msg(2) = "As a consequence of this the finals must be opened manually in the sequence you intend to run them."
                GM_Msg(3) = "Use the button labelled 'Open this Final' to open a final."
                GM_Msg(4) = "Only one final can be opened at any time."
                fGM = New frm_GenMsg(GM_Msg)
                fGM.ShowDialog()
                fGM.Dispose()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds the draw of SessionToPopulate from the previous session, either from the seeding
    ''' order or straight from its result ranking. Units are dealt across heats line by line.
    ''' </summary>
    Private Sub PopulateSeedingNextSession(ByVal SessionToPopulate As Integer)
        '-------------------------------------------------------------------------------------
        'This sub is called after the seeding for session (n) has been done and now we have to
        'populate session (n) using the seedings from session (n-1). If the last session was 
        'a Semi-Final or Final then that matter is dealt with in PopulateTPIFinalNames5.
        '-------------------------------------------------------------------------------------
        'This operation can mean any of the following:-
        '_Eliminating TPI's in session (n-1).
        '_Changing the line allocations.
        '-------------------------------------------------------------------------------------
        Dim Cs_SessionNum As Integer
        Dim Cs_HeatNum As Integer
        Dim Cs_LineNum As Integer
        Dim LineCnt As Integer
        ' Both arrays are indexed from 1 up to the new session's TPI count, and index 0 is unused.
        Dim PopulateTPI(M3b.Comp.OssNumTPI(SessionToPopulate)) As String
        Dim NextSessionTPI(M3b.Comp.OssNumTPI(SessionToPopulate)) As String
        Dim RWU_UnitPosNum As Integer

        'Is this kludge necessary!!
        If M3b.Comp.OssNumTPI(SessionToPopulate) < M3b.Comp.OssNumTPI(SessionToPopulate - 1) Then
            '----------------------------------------------------------------------
            'If the new session (= SessionToPopulate) has less TPI's than the 
            'current session then populated the TPI's into the new session that 
            'actually exist in the current session!
            Dim HeatCnt As Integer
            Dim TotalPopCnt As Integer
            Dim TotalPopTPI As Integer = 0
            ' Flattens the new session's current draw, heat by heat and line by line, into
            ' PopulateTPI.
            For HeatCnt = 1 To M3b.Comp.OssNumHeats(SessionToPopulate)
                For LineCnt = 1 To M3b.Comp.OssNumLines(SessionToPopulate, HeatCnt)
                    TotalPopTPI += 1
                    PopulateTPI(TotalPopTPI) = M3b.Comp.OssDraw(SessionToPopulate, HeatCnt, LineCnt)
                Next
            Next
            '-----------------------------------------------------------------------------
            'This kludge code is different to the logic used to eliminate a TB in sub 
            'OSSTPIReplacemnt!
            '-----------------------------------------------------------------------------
            TotalPopTPI = 0
            For RWU_UnitPosNum = 1 To M3b.Comp.OssNumTPI(SessionToPopulate - 1)
                For TotalPopCnt = 1 To M3b.Comp.OssNumTPI(SessionToPopulate)
                    If SesSeedingUnitID(RWU_UnitPosNum) = PopulateTPI(TotalPopCnt) Then
                        TotalPopTPI += 1
                        NextSessionTPI(TotalPopTPI) = SesSeedingUnitID(RWU_UnitPosNum)
                    End If
                Next
            Next
        Else
            '-----------------------------------------------------------------------------
            For RWU_UnitPosNum = 1 To M3b.Comp.OssNumTPI(SessionToPopulate)
                NextSessionTPI(RWU_UnitPosNum) = SesSeedingUnitID(RWU_UnitPosNum)
            Next
        End If

        '(B) Song and Dance (So to speak)
        Cs_SessionNum = SessionToPopulate - 1        'Current Session Num (in SesPreResUnitID)
        Cs_HeatNum = 0
        Cs_LineNum = 1
        For LineCnt = 1 To M3b.Comp.OssNumTPI(SessionToPopulate)
            If Cs_HeatNum = M3b.Comp.OssNumHeats(SessionToPopulate) Then
                Cs_HeatNum = 1
                Cs_LineNum = Cs_LineNum + 1
            Else
                Cs_HeatNum = Cs_HeatNum + 1
            End If
            ' tpTB0 selects the seeding-based order built above. Otherwise the draw follows the
            ' previous session's result ranking directly.
            If M12.tpTB0 Then
                M3b.Comp.OssDraw(SessionToPopulate, Cs_HeatNum, Cs_LineNum) = NextSessionTPI(LineCnt)
            Else
                M3b.Comp.OssDraw(SessionToPopulate, Cs_HeatNum, Cs_LineNum) = SesPreResUnitID(Cs_SessionNum, LineCnt)
            End If
        Next

        UploadLiveStream1()             'Added Jan 22 2011
        M3.WriteCompFile(M12.sp_CompFileName)

    End Sub

    ''' <summary>
    ''' Whether or not the message is shown, the End statement then terminates the whole
    ''' application.
    ''' </summary>
    Private Sub CalculateBfinal_OLD()
        If M12.tpAutoTest Then MsgBox("Do Not Use CalculateBfinal_OLD")
        End
    End Sub

    ''' <summary>
    ''' Builds the B-final heat of the last final without racing it. It copies each B-final unit's
    ''' race results from its semi-final line, then marks the heat and its races closed.
    ''' </summary>
    Private Sub CalculateBfinal()
        '---------------------------------------------------------------------------------------------------------
        'Much of the logic used here in VB6 was first developed in PRS ().
        'When we are doing B-Final we let the program do the work for us!
        'When sufficient sessions this function should also be able to populate B-Final
        '----------------------------------------------------------------------------------------------------------
        Dim yLineCnt As Integer         'LF                          'Track down number of lanes in A-final to start populating b-final
        Dim yHeatCnt As Integer
        Dim xTPI As String
        Dim xfTPI As Boolean            'LF                          'True or False
        Dim xSecondLine As Boolean      'LF                                      'Check if more that one TPI is in A still finals with the same teamid.
        Dim yyHeatNum As Integer        'LF                               'And if so by getting what heat and line number it's in we can read in the
        Dim yyLineNum As Integer        'LF                              'rest of the data and do a check to ensure we haven't got too many TPI's in A-Final.
        '------------------------------------------------------------------------------------------
        'Read in the number of TPI's which passed through the B-Final.
        'Calculate number of ScoreTable_BF TPI lines.
        '------------------------------------------------------------------------------------------
        Dim NL_LastLineNum As Integer
        Dim NL_NumTPI As Integer
        Dim NL_NumBTPI As Integer
        '--------------------------------------------------------------------------------
        NL_NumTPI = M3b.Comp.OssNumTPI(M3b.Comp.NumSessions + 1)
        '--------------------------------------------------------------------------------
        NL_LastLineNum = M3b.Comp.OssNumLines(M3b.Comp.LastFinal, 1)
        ' Units ranked after the A-final's heat 1 lines go to the B-final. For example, 12 units
        ' with 8 A-final lines give 4 B-final lines, holding ranks 9 to 12.
        NL_NumBTPI = NL_NumTPI - NL_LastLineNum
        '------------------------------------------------------------------------------------------
        Dim ad_TPIBTmp(NL_NumBTPI) As String        'Store the Teamid's for the TPI's that go into the B-Final in a temp variable.
        Dim ad_TTmp(NL_NumBTPI) As String           'Store the total for each b-Final Team.
        Dim ad_TRaceID(NL_NumBTPI) As String
        Dim ad_RacesTmp(M3b.Comp.OsxNumRaces(M3b.Comp.FirstSemiFinal, 1)) As String '    This array stores the race ID's.
        Dim ad_RRETmp(M3b.Comp.OsxNumRaces(M3b.Comp.FirstSemiFinal, 1), NL_NumBTPI) As String
        Dim ad_RRSTmp(M3b.Comp.OsxNumRaces(M3b.Comp.FirstSemiFinal, 1), NL_NumBTPI) As String
        Dim ad_TRREtmp(NL_NumBTPI) As String
        Dim ad_PPTmp(NL_NumBTPI) As String
        '------------------------------------------------------------------------------------------------
        'Read in the ID's of the teams that went into the B-Final.
        '------------------------------------------------------------------------------------------------
        For PSLineNum = NL_LastLineNum + 1 To NL_LastLineNum + NL_NumBTPI
            ' B-final line k takes the unit ranked NL_LastLineNum + k, together with its total in
            ' that session.
            ad_TPIBTmp(PSLineNum - NL_LastLineNum) = SesPreResUnitID(M3b.Comp.NumSessions + 1, PSLineNum)
            ad_TTmp(PSLineNum - NL_LastLineNum) = M3b.Comp.OssTotal(SesPreResUnitID(M3b.Comp.NumSessions + 1, PSLineNum), M3b.Comp.NumSessions + 1)
        Next
        '----------------------------------------------------------------------------------------------------------
        For yRaceNumCnt = 1 To M3b.Comp.OsxNumRaces(M3b.Comp.FirstSemiFinal, 1)
            ' Race IDs come from heat 1 of the first semi-final and are reused for the B-final.
            ad_RacesTmp(yRaceNumCnt) = M3b.Comp.OsxRaces(M3b.Comp.FirstSemiFinal, 1, yRaceNumCnt)
        Next
        '----------------------------------------------------------------------------------------------------------------
        'Want to populate TPI info from final A.
        '---------------------------------------------------------------------------------------------------------------
        For B_FinalLineCnt = 1 To NL_NumBTPI
            xTPI = ad_TPIBTmp(B_FinalLineCnt)
            xfTPI = False
            xSecondLine = False
            ' Searches every heat of the first semi-final for the unit. yyHeatNum and yyLineNum
            ' keep the last position found.
            For yHeatCnt = 1 To M3b.Comp.OssNumHeats(M3b.Comp.FirstSemiFinal)
                For yLineCnt = 1 To M3b.Comp.OssNumLines(M3b.Comp.FirstSemiFinal(), yHeatCnt)
                    If xTPI = M3b.Comp.OssDraw(M3b.Comp.FirstSemiFinal(), yHeatCnt, yLineCnt) Then
                        If xfTPI Then xSecondLine = True
                        xfTPI = True
                        yyHeatNum = yHeatCnt
                        yyLineNum = yLineCnt
                    End If
                Next
            Next
            'NOTE: Internal Changes may be required to the preceding If\Then's if \Tie is allowed for running events.
            '-----------------------------------------------------------------------------------------------------------------
            If Not xfTPI Then MsgBox("Internal ERROR =0!")
            If xSecondLine Then MsgBox("Internal ERROR >1!")
            '-----------------------------------------------------------------------------------------------------------------
            For CodeTraceRaceNum = 1 To M3b.Comp.OsxNumRaces(M3b.Comp.FirstSemiFinal, 1)
                ' Copies the per-race result columns from the unit's semi-final line into B-final
                ' line B_FinalLineCnt.
                ad_RRETmp(CodeTraceRaceNum, B_FinalLineCnt) = M3b.Comp.OssRRE(M3b.Comp.FirstSemiFinal(), yyHeatNum, CodeTraceRaceNum, yyLineNum)
                ad_RRSTmp(CodeTraceRaceNum, B_FinalLineCnt) = M3b.Comp.OssRRS(M3b.Comp.FirstSemiFinal(), yyHeatNum, CodeTraceRaceNum, yyLineNum)
            Next
            '-----------------------------------------------------------------------------------------------------------------
            ad_TRREtmp(B_FinalLineCnt) = M3b.Comp.OssTRRE(M3b.Comp.FirstSemiFinal(), yyHeatNum, yyLineNum)
            ad_PPTmp(B_FinalLineCnt) = M3b.Comp.OssPP(M3b.Comp.FirstSemiFinal(), yyHeatNum, yyLineNum)
        Next
        '----------------------------------------------------------------------------------------------------------------
        '1) Populate RRE & RRS
        '----------------------------------------------------------------------------------------------------------------
        M3b.Comp.OsxNumRaces(M3b.Comp.NumSessions + 1 + 1, M3b.Comp.B_FinalNum) = M3b.Comp.OsxNumRaces(M3b.Comp.NumSessions + 1, 1)
        M3b.Comp.OssNumLines(M3b.Comp.NumSessions + 1 + 1, M3b.Comp.B_FinalNum) = NL_NumBTPI
        For Cs_LineNum = 1 To NL_NumBTPI
            M3b.Comp.OssDraw(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum, Cs_LineNum) = ad_TPIBTmp(Cs_LineNum)
        Next

        For Cs_RaceNum = 1 To M3b.Comp.OsxNumRaces(M3b.Comp.NumSessions + 1 + 1, M3b.Comp.B_FinalNum)
            M3b.Comp.OsxRaces(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum, Cs_RaceNum) = ad_RacesTmp(Cs_RaceNum)
            For Cs_LineNum = 1 To NL_NumBTPI
                M3b.Comp.OssRRE(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum, Cs_RaceNum, Cs_LineNum) = ad_RRETmp(Cs_RaceNum, Cs_LineNum)
                M3b.Comp.OssRRS(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum, Cs_RaceNum, Cs_LineNum) = ad_RRSTmp(Cs_RaceNum, Cs_LineNum)
            Next
        Next

        For Cs_LineNum = 1 To NL_NumBTPI
            M3b.Comp.OssTRRE(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum, Cs_LineNum) = ad_TRREtmp(Cs_LineNum)
            M3b.Comp.OssPP(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum, Cs_LineNum) = ad_PPTmp(Cs_LineNum)
            M3b.Comp.OssTotal(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum, Cs_LineNum) = ad_TTmp(Cs_LineNum)
        Next

        ' Positions are worked out only after all results and totals are copied. The heat is then
        ' stored closed and sorted, with each race closed.
        FillInPositions(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum)
        M3b.Comp.OssHS(M3b.Comp.LastFinal(), M3b.Comp.B_FinalNum) = M14.HeatStatus.ClosedSorted
        For Cs_RaceNum = 1 To M3b.Comp.OsxNumRaces(M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + 1, M3b.Comp.B_FinalNum)
            M3b.Comp.OssRS(M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + 1, M3b.Comp.B_FinalNum, Cs_RaceNum) = M14.RaceStatus.Closed
        Next

        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

''' <summary>
''' Returns unit naming to ID type 1 and clears the custom-ID flag. It blanks one custom ID for each
''' line of heat cH in session cS, then saves.
''' </summary>
Private Sub ResetCustomTPIIDs(ByVal cS As Integer, ByVal cH As Integer)
    rbtn_TeamID1(1).Checked = True
    M3b.Comp.OSSTPIIDType = 1
    M3b.Comp.OSSTPICustomIDUsed = False
    For CustomLineCnt = 1 To M3b.Comp.OssNumLines(cS, cH)
        M3b.Comp.OSSTPICustomID(CustomLineCnt) = ""
    Next
    M3.WriteCompFile(M12.sp_CompFileName)

End Sub

''' <summary>
''' Writes a text table of one heat's per-race results, points and positions to a new numbered file
''' in the print folder.
''' </summary>
Private Sub DumpOssInfo(ByVal DumpReason As String, ByVal cS As Integer, ByVal cH As Integer)
    ' Snapshots are only written in automated-test mode.
    If Not M12.tpAutoTest Then Exit Sub
    Dim HeatDumpFn As FileInfo
    Dim NoFileExists As Boolean
    Dim LongestName As Integer = 0
    Dim NewLong As Integer = 5
    Dim rfstr As String
    Dim LineCnt As Integer
    Dim RaceCnt As Integer
    Dim FileTypeStr As String
    Dim TestFn As FileInfo
    Dim LineNum As Integer
    NoFileExists = False
    LineNum = -1
    ' The three short reason codes are expanded into sentences; any other reason is written as
    ' given.
    If DumpReason = "Sort" Then DumpReason = "Heat has been Sorted"
    If DumpReason = "Update" Then DumpReason = "Heat has been Updated within the OSS Change functions"
    If DumpReason = "Close" Then DumpReason = "Heat has been Closed"
    ' The file name suffix records whether the heat was closed and sorted at the time of the dump.
    If M3b.Comp.OssHS(cS, cH) = M14.HeatStatus.ClosedSorted Then
        FileTypeStr = "Sorted"
    Else : FileTypeStr = "Unsorted"
    End If
    Dim HeatDumpStr As System.IO.StreamWriter
    ' A failure to create the folder only shows a message, and creating the file is still
    ' attempted.
    Try
        System.IO.Directory.CreateDirectory(M12.spFullPrintFolderName)
    Catch ex As Exception
        MsgBox(ex.Message)
    End Try
    ' Finds the first version number with neither a Sorted nor an Unsorted file. If v0 and v1
    ' exist in either form, the dump goes to v2, so earlier dumps are kept.
    While NoFileExists = False
        LineNum += 1
        TestFn = New FileInfo(M12.spFullPrintFolderName & "OssHeatDump_s" & cS & "_h" & cH & "_v" & LineNum & "_Unsorted" & ".txt")
        HeatDumpFn = New FileInfo(M12.spFullPrintFolderName & "OssHeatDump_s" & cS & "_h" & cH & "_v" & LineNum & "_Sorted" & ".txt")
        If (TestFn.Exists Or HeatDumpFn.Exists) = False Then NoFileExists = True
    End While
    HeatDumpStr = System.IO.File.CreateText(M12.spFullPrintFolderName & "OssHeatDump_s" & cS & "_h" & cH & "_v" & LineNum & "_" & FileTypeStr & ".txt")
    HeatDumpStr.WriteLine("This file containes a snapshot of Session " & cS & ", Heat " & cH)
    HeatDumpStr.WriteLine("Reason for this dump: " & DumpReason)
    HeatDumpStr.WriteLine()
    'Now write the Output File
    For LineCnt = 1 To M3b.Comp.OssNumLines(cS, cH)
        If Len(M3b.Comp.OssUnitName(cS, cH, LineCnt)) > LongestName Then
            LongestName = Len(M3b.Comp.OssUnitName(cS, cH, LineCnt))
        End If
    Next
    ' Extra heading row for tie-break results, padded by 11 characters per race, so the two "TB"
    ' labels sit above the Pos and Grp columns added at the end of the header.
    If M3b.Comp.isEF(cS) Then
        If M3b.Comp.TBeF(cH) Then
            rfstr = StrDup(LongestName - 2, CChar(" "))
            For RaceCnt = 1 To M3b.Comp.OsxNumRaces(cS, cH)
                If RaceCnt < 10 Then
                    rfstr = rfstr & "           "
                Else
                    rfstr = rfstr & "         "
                End If
            Next
            rfstr = rfstr & "                              TB   TB"
            HeatDumpStr.WriteLine(rfstr)
        End If
    End If

    ' Each race adds an 11-character R/S heading block for both one- and two-digit race numbers,
    ' as in "   R9    S9" and "  R10   S10".
    rfstr = StrDup(LongestName - 2, CChar(" "))
    For RaceCnt = 1 To M3b.Comp.OsxNumRaces(cS, cH)
        If RaceCnt < 10 Then
            rfstr = rfstr & "   R" & RaceCnt & "    S" & RaceCnt
        Else
            rfstr = rfstr & "  R" & RaceCnt & "   S" & RaceCnt
        End If
    Next
    rfstr = rfstr & "   PP   Tot    CF    GT  Pos"
    If M3b.Comp.isEF(cS) Then
        If M3b.Comp.TBeF(cH) Then
            rfstr = rfstr & "  Pos  Grp"
        End If
    End If
    HeatDumpStr.WriteLine(rfstr)

    For LineCnt = 1 To M3b.Comp.OssNumLines(cS, cH)
        ' Pads and then cuts each name so it occupies exactly LongestName characters. With a
        ' longest name of 10, "Red" becomes "Red" plus 7 spaces.
        rfstr = M3b.Comp.OssUnitName(cS, cH, LineCnt) & StrDup(LongestName, CChar(" "))
        rfstr = Microsoft.VisualBasic.Left(rfstr, LongestName)
        For RaceCnt = 1 To M3b.Comp.OsxNumRaces(cS, cH)
            rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.OssRRE(cS, cH, RaceCnt, LineCnt)), " "c, 1, True, 5, False)
            rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.OssRRS(cS, cH, RaceCnt, LineCnt)), " "c, 1, True, 6, False)
        Next
        rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.OssPP(cS, cH, LineCnt)), " "c, 1, True, 5, False)
        rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.OssTotal(cS, cH, LineCnt)), " "c, 1, True, 6, False)
        rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.OssCF(cS, cH, LineCnt)), " "c, 1, True, 6, False)
        rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.OssGT(cS, cH, LineCnt)), " "c, 1, True, 6, False)
        rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.OssPos(cS, cH, LineCnt)), " "c, 0, True, 5, False)
        If M3b.Comp.isEF(cS) Then
            If M3b.Comp.TBeF(cH) Then
                rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.TBeFPos(cH, LineCnt)), " "c, 1, True, 5, False)
                rfstr = rfstr & M4.PrepareNumForPrint2(M4.GPC_StrToDbl(M3b.Comp.TBeFGroup(cH, LineCnt)), " "c, 1, True, 5, False)
            End If
        End If
        HeatDumpStr.WriteLine(rfstr)
    Next
    ' Closing the writer flushes the buffered lines to the file.
    HeatDumpStr.Close()
End Sub
End Class
