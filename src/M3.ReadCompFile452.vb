' Loads one saved competition from a text stream into CC, one value per line, in a fixed order
' that the writer of the file must match exactly. The opening lines hold a read-only value and two
' strings of digits. These digits mark, per form, whether its data block was saved and whether it
' has mandatory data. Each later block is read only when its form's saved flag is set. Counts read
' early in a block (sessions, races, heats, lines, entrants, groups) size the arrays and bound the
' loops for the values after them, so one wrong count shifts every later read. CreateFirstLast
' runs between forms 1 and 2, and the session bounds on CC that it precedes drive the loops of
' forms 4 to 8.
Partial Public Module M3
#Region " Read CompFile Version 4.5.2 "
    ''' <summary>
    ''' Reads the stream from its current position and fills CC by reference. Each value comes back
    ''' from ReadLine as a string and is converted by the assignment into the field's own type, so a
    ''' line that does not parse as that type throws an exception.
    ''' </summary>
    Private Sub xReadCompFile452(ByVal FileStream As System.IO.StreamReader, ByRef CC As CompetitionData)
        Dim flagLine As String

        ' ses indexes regular sessions, semi-finals and finals in one range, with semi-finals and
        ' finals numbered after the regular sessions; heat, ln and race index within a session.
        Dim formIdx, heat, ln, lastFin, race, ses, pos, grp, totSes, idx, rider As Integer
        Dim header As String
        ' Running maxima taken from the form 5 count sections; they give the upper bounds when the
        ' rectangular arrays are ReDim'd, since each session may have its own heat, race and line
        ' counts.
        Dim maxHeats, maxLines, maxRaces, topSes, maxGrpSize As Integer
        ' These hold section marker lines that are read only to keep the stream position aligned;
        ' their text is checked once, in auto-test mode.
        Dim header6, header7, header8 As String

        CC.Read_Only = FileStream.ReadLine

        ' One digit per form, with character position formIdx giving form formIdx. For example,
        ' with 8 forms and the line "11110000", forms 1 to 4 are saved and 5 to 8 are not. Any
        ' non-zero digit counts as saved, while a line shorter than sp_TotNumFormsInSlot or a
        ' non-digit makes CInt throw.
        flagLine = FileStream.ReadLine
        For formIdx = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(flagLine, formIdx, 1)) = 0 Then
                sp_FormIsSaved(formIdx) = False
            Else
                sp_FormIsSaved(formIdx) = True
            End If
        Next
        ' Same digit layout as the line before; the values fill row 1 of sp_FormHasMandentoryData
        ' only.
        flagLine = FileStream.ReadLine
        For formIdx = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(flagLine, formIdx, 1)) = 0 Then
                sp_FormHasMandentoryData(1, formIdx) = False
            Else
                sp_FormHasMandentoryData(1, formIdx) = True
            End If
        Next

        ' The competition header fields, in the fixed order the file stores them.
        If sp_FormIsSaved(1) Then
            CC.CompID = FileStream.ReadLine
            CC.CompName = FileStream.ReadLine
            CC.CompPlace = FileStream.ReadLine
            CC.CompDate = FileStream.ReadLine
            CC.OneDayComp = FileStream.ReadLine
            CC.CompType = FileStream.ReadLine
            CC.NumSessions = FileStream.ReadLine
            CC.NumSemiFinals = FileStream.ReadLine
            CC.NumFinals = FileStream.ReadLine
            CC.UseMultiLguPrints = FileStream.ReadLine
            CC.CompStartDate = FileStream.ReadLine
            CC.CompEndDate = FileStream.ReadLine
            ' totSes covers every session kind, e.g. 3 sessions + 1 semi-final + 2 finals = 6. If
            ' form 1 was not saved, totSes stays 0 and the loops it bounds read nothing.
            totSes = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If

        ' Runs whether or not form 1 was read, using CC's current counts. lastFin is captured from
        ' CC.LastFinal right after this call, and many later loops use it as their upper bound.
        Call CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        lastFin = CC.LastFinal

        ' The two logo lines carry no form flag, so every file has them between the form 1 and
        ' form 2 blocks.
        CC.UpperLeftLogo = FileStream.ReadLine
        CC.UpperRightLogo = FileStream.ReadLine

        If sp_FormIsSaved(2) Then
            CC.SpecifyRacesIndividualy = FileStream.ReadLine
            ' One race count per session; these counts must come before the race entries because
            ' they bound the loop below.
            For ses = 1 To totSes
                CC.NumRaces(ses) = FileStream.ReadLine
            Next
            CC.MaxNumRaces = FileStream.ReadLine
            CC.RaceType = FileStream.ReadLine
            ' Race entries are stored session by session, NumRaces(ses) lines for each session.
            For ses = 1 To totSes
                For race = 1 To CC.NumRaces(ses)
                    CC.Races(ses, race) = FileStream.ReadLine
                Next
            Next
            ' Only final sessions, those after the regular sessions and semi-finals, carry this
            ' block; with 3 sessions, 1 semi-final and 2 finals that is ses 5 and 6. Element 0
            ' holds the session's flag, and only when it is true does one more line per race
            ' follow.
            For ses = CC.NumSessions + CC.NumSemiFinals + 1 To totSes
                CC.AfinalOnly(ses, 0) = FileStream.ReadLine
                If CC.AfinalOnly(ses, 0) Then
                    For race = 1 To CC.NumRaces(ses)
                        CC.AfinalOnly(ses, race) = FileStream.ReadLine
                    Next
                End If
            Next

            CC.NumTBRaces = FileStream.ReadLine
            ' ReDim gives indices 0 to NumTBRaces, and entries are stored from 1; with zero races
            ' only slot 0 exists and nothing is read.
            ReDim CC.TB_Race(CC.NumTBRaces)
            For idx = 1 To CC.NumTBRaces
                CC.TB_Race(idx) = FileStream.ReadLine
            Next
            CC.UseSwapRacesInEvenHeats = FileStream.ReadLine
            ' Per-session swap flags are present in the stream only when the setting is greater
            ' than zero.
            If CC.UseSwapRacesInEvenHeats > 0 Then
                For ses = 1 To totSes
                    CC.SwapRacesInThisSession(ses) = FileStream.ReadLine
                Next
            End If
        End If

        ' Entrant details: NumTPI entrants, each a fixed group of lines whose layout depends on
        ' CompType. A CompType other than the three cases reads nothing here, even when NumTPI is
        ' above zero.
        If sp_FormIsSaved(3) Then
            CC.NumTPI = FileStream.ReadLine
            CC.UseNationalFlags = FileStream.ReadLine

            Select Case CC.CompType
                ' Individual entrants take 11 lines each, in the order of the assignments below.
                Case "Ind"
                    ReDim CC.IndColour(CC.NumTPI)
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndNationality(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndGuardianName(CC.NumTPI)
                    ReDim CC.IndGuardianPhone(CC.NumTPI)
                    ReDim CC.IndGuardianEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    For idx = 1 To CC.NumTPI
                        CC.IndColour(idx) = FileStream.ReadLine
                        CC.IndRider(idx) = FileStream.ReadLine
                        CC.IndNationality(idx) = FileStream.ReadLine
                        CC.IndAge(idx) = FileStream.ReadLine
                        CC.IndPony(idx) = FileStream.ReadLine
                        CC.IndPhone(idx) = FileStream.ReadLine
                        CC.IndEmail(idx) = FileStream.ReadLine
                        CC.IndGuardianName(idx) = FileStream.ReadLine
                        CC.IndGuardianPhone(idx) = FileStream.ReadLine
                        CC.IndGuardianEmail(idx) = FileStream.ReadLine
                        CC.IndAddInfo(idx) = FileStream.ReadLine
                    Next

                ' Pairs take the name and colour, then 9 lines for each of the 2 riders, then one
                ' add-info line, which gives 21 lines per pair. Nationality is kept per rider
                ' here, unlike teams.
                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairNationality(CC.NumTPI, 2)
                    ReDim CC.PairRider(CC.NumTPI, 2)
                    ReDim CC.PairAge(CC.NumTPI, 2)
                    ReDim CC.PairPony(CC.NumTPI, 2)
                    ReDim CC.PairPhone(CC.NumTPI, 2)
                    ReDim CC.PairEmail(CC.NumTPI, 2)
                    ReDim CC.PairGuardianName(CC.NumTPI, 2)
                    ReDim CC.PairGuardianPhone(CC.NumTPI, 2)
                    ReDim CC.PairGuardianEmail(CC.NumTPI, 2)
                    ReDim CC.PairAddInfo(CC.NumTPI)

                    For idx = 1 To CC.NumTPI
                        CC.PairName(idx) = FileStream.ReadLine
                        CC.PairColour(idx) = FileStream.ReadLine
                        For rider = 1 To 2
                            CC.PairRider(idx, rider) = FileStream.ReadLine
                            CC.PairNationality(idx, rider) = FileStream.ReadLine
                            CC.PairAge(idx, rider) = FileStream.ReadLine
                            CC.PairPony(idx, rider) = FileStream.ReadLine
                            CC.PairPhone(idx, rider) = FileStream.ReadLine
                            CC.PairEmail(idx, rider) = FileStream.ReadLine
                            CC.PairGuardianName(idx, rider) = FileStream.ReadLine
                            CC.PairGuardianPhone(idx, rider) = FileStream.ReadLine
                            CC.PairGuardianEmail(idx, rider) = FileStream.ReadLine
                        Next rider
                        CC.PairAddInfo(idx) = FileStream.ReadLine
                    Next

                ' Teams take name, colour and nationality, then 8 lines for each of 6 rider slots,
                ' then the rider count and add-info: 3 + 48 + 2 = 53 lines per team.
                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamNationality(CC.NumTPI)
                    ReDim CC.TeamRider(CC.NumTPI, 6)
                    ReDim CC.TeamAge(CC.NumTPI, 6)
                    ReDim CC.TeamPony(CC.NumTPI, 6)
                    ReDim CC.TeamPhone(CC.NumTPI, 6)
                    ReDim CC.TeamEmail(CC.NumTPI, 6)
                    ReDim CC.TeamNumRiders(CC.NumTPI)
                    ReDim CC.TeamGuardianName(CC.NumTPI, 6)
                    ReDim CC.TeamGuardianPhone(CC.NumTPI, 6)
                    ReDim CC.TeamGuardianEmail(CC.NumTPI, 6)
                    ReDim CC.TeamAddInfo(CC.NumTPI)

                    For idx = 1 To CC.NumTPI
                        CC.TeamName(idx) = FileStream.ReadLine
                        CC.TeamColour(idx) = FileStream.ReadLine
                        CC.TeamNationality(idx) = FileStream.ReadLine
                        ' All 6 slots are read for every team whatever its rider count, because
                        ' TeamNumRiders comes only after the slots in the stream.
                        For rider = 1 To 6
                            CC.TeamRider(idx, rider) = FileStream.ReadLine
                            CC.TeamAge(idx, rider) = FileStream.ReadLine
                            CC.TeamPony(idx, rider) = FileStream.ReadLine
                            CC.TeamPhone(idx, rider) = FileStream.ReadLine
                            CC.TeamEmail(idx, rider) = FileStream.ReadLine
                            CC.TeamGuardianName(idx, rider) = FileStream.ReadLine
                            CC.TeamGuardianPhone(idx, rider) = FileStream.ReadLine
                            CC.TeamGuardianEmail(idx, rider) = FileStream.ReadLine
                        Next rider
                        CC.TeamNumRiders(idx) = FileStream.ReadLine
                        CC.TeamAddInfo(idx) = FileStream.ReadLine
                    Next
            End Select
        End If

        ' Draw settings and the draw itself.
        If sp_FormIsSaved(4) Then
            CC.MaxDefLines = FileStream.ReadLine
            CC.MaxNumLines = FileStream.ReadLine
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = FileStream.ReadLine
            CC.DrawValidationType = FileStream.ReadLine

            ' The parts line, and the draw-number line for each draw line further down, exist only
            ' in IMGADraw mode.
            If CC.DrawMode = "IMGADraw" Then CC.IMGADrawPartsDone = FileStream.ReadLine

            ' Allocated up to LastFinal, but heat counts are read only for spFirstSession to
            ' CC.LastSession.
            ReDim CC.NumHeats(CC.LastFinal)
            For ses = spFirstSession To CC.LastSession
                CC.NumHeats(ses) = FileStream.ReadLine
            Next

            ' The heat dimension is taken from NumHeats(1), the heat count of session 1.
            ReDim CC.NumLines(CC.LastFinal, CC.NumHeats(1))
            For ses = spFirstSession To CC.LastSession
                For heat = 1 To CC.NumHeats(ses)
                    CC.NumLines(ses, heat) = FileStream.ReadLine
                Next
            Next

            ReDim CC.DrawNumber(CC.NumSessions, CC.NumHeats(1), GP_MaxNumLines)
            ReDim CC.DrawName(CC.NumSessions, CC.NumHeats(1), GP_MaxNumLines)
            ' For each draw line, an IMGADraw file holds a number line followed by a name line;
            ' other modes hold the name line only.
            For ses = spFirstSession To CC.LastSession
                For heat = 1 To CC.NumHeats(ses)
                    For ln = 1 To CC.NumLines(ses, heat)
                        If CC.DrawMode = "IMGADraw" Then CC.DrawNumber(ses, heat, ln) = FileStream.ReadLine()
                        CC.DrawName(ses, heat, ln) = FileStream.ReadLine()
                    Next
                Next
            Next

            ' Three entries, alternating an assistant-referee type line and an arena-party type
            ' line.
            ReDim CC.AssistantRefereesType(3)
            ReDim CC.ArenaPartyType(3)
            For idx = 1 To 3
                CC.AssistantRefereesType(idx) = FileStream.ReadLine
                CC.ArenaPartyType(idx) = FileStream.ReadLine
            Next

        End If

        ' A run of sections, each opened by one header line. Every array here is sized by topSes
        ' and the running maxima, so each count section must be read, and its maximum found,
        ' before the arrays that use it are ReDim'd.
        If sp_FormIsSaved(5) Then
            topSes = CC.LastFinal
            maxHeats = 0
            maxRaces = 0
            maxLines = 0

            header = FileStream.ReadLine

            CC.OssStatus = FileStream.ReadLine

            header = FileStream.ReadLine
            ReDim CC.OssNumHeats(topSes)
            ' One heat count per session for 1 to lastFin; maxHeats is then the largest. Counts 4,
            ' 4 and 2, for example, give maxHeats 4, which fits every session's heats.
            For ses = 1 To lastFin
                CC.OssNumHeats(ses) = FileStream.ReadLine
            Next
            For ses = 1 To topSes
                If maxHeats < CC.OssNumHeats(ses) Then maxHeats = CC.OssNumHeats(ses)
            Next

            header = FileStream.ReadLine
            ReDim CC.OsxNumRaces(topSes, maxHeats)
            ' One race count per heat; maxRaces then bounds the race dimension of OssRS, OsxRaces,
            ' OssRRE and OssRRS.
            For ses = 1 To totSes
                For heat = 1 To CC.OssNumHeats(ses)
                    CC.OsxNumRaces(ses, heat) = FileStream.ReadLine
                Next
            Next
            maxRaces = 0
            For ses = 1 To topSes
                For heat = 1 To CC.OssNumHeats(ses)
                    If maxRaces < CC.OsxNumRaces(ses, heat) Then maxRaces = CC.OsxNumRaces(ses, heat)
                Next heat
            Next ses

            header = FileStream.ReadLine
            ' The header's text is checked only when tpAutoTest is set; a mismatch shows a message
            ' box, and reading still goes on.
            If tpAutoTest Then If Left(header, 9) <> "Num Lines" Then MsgBox("Out Of Sync at Num Lines.")

            ' One line count per heat; maxLines bounds the line dimension here and also sizes the
            ' hat-colour and custom-ID arrays near the end of this block.
            ReDim CC.OssNumLines(topSes, maxHeats)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    CC.OssNumLines(ses, heat) = FileStream.ReadLine
                Next
            Next
            For ses = 1 To topSes
                For heat = 1 To CC.OssNumHeats(ses)
                    If maxLines < CC.OssNumLines(ses, heat) Then maxLines = CC.OssNumLines(ses, heat)
                Next
            Next

            header = FileStream.ReadLine
            ReDim CC.OssHS(topSes, maxHeats)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    ' Each heat's line is passed through String2HS before it is stored.
                    CC.OssHS(ses, heat) = String2HS(FileStream.ReadLine)
                Next heat
            Next ses

            header = FileStream.ReadLine
            ReDim CC.OssRS(topSes, maxHeats, maxRaces)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    For race = 1 To CC.OsxNumRaces(ses, heat)
                        ' One line per race of each heat, each passed through String2RS.
                        CC.OssRS(ses, heat, race) = String2RS(FileStream.ReadLine)
                    Next race
                Next heat
            Next ses

            header = FileStream.ReadLine
            ' One mode flag per session; it decides the layout of the races section that follows.
            ReDim CC.OsxAdvancedRacesMode(topSes)
            For ses = 1 To totSes
                CC.OsxAdvancedRacesMode(ses) = FileStream.ReadLine()
            Next

            header = FileStream.ReadLine
            ReDim CC.OsxRaces(topSes, maxHeats, maxRaces)
            For ses = 1 To lastFin
                ' When the flag is False, the file holds only heat 1's races, and each later heat
                ' copies them up to its own race count. For example, 3 heats of 5 races take 5
                ' lines, not 15. When it is True, every heat's races are read separately.
                If CC.OsxAdvancedRacesMode(ses) = False Then
                    For race = 1 To CC.OsxNumRaces(ses, 1)
                        CC.OsxRaces(ses, 1, race) = FileStream.ReadLine
                    Next race
                    For heat = 2 To CC.OssNumHeats(ses)
                        For race = 1 To CC.OsxNumRaces(ses, heat)
                            CC.OsxRaces(ses, heat, race) = CC.OsxRaces(ses, 1, race)
                        Next race
                    Next heat
                Else
                    For heat = 1 To CC.OssNumHeats(ses)
                        For race = 1 To CC.OsxNumRaces(ses, heat)
                            CC.OsxRaces(ses, heat, race) = FileStream.ReadLine
                        Next race
                    Next heat
                End If
            Next

            header = FileStream.ReadLine
            ReDim CC.OssNumTPI(topSes)
            For ses = 1 To lastFin
                CC.OssNumTPI(ses) = FileStream.ReadLine
            Next

            header = FileStream.ReadLine
            ' One draw entry per line of each heat.
            ReDim CC.OssDraw(topSes, maxHeats, maxLines)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    For ln = 1 To CC.OssNumLines(ses, heat)
                        CC.OssDraw(ses, heat, ln) = FileStream.ReadLine
                    Next ln
                Next heat
            Next ses

            header = FileStream.ReadLine
            ' Two interleaved lines per draw line per race, an RRE value and then an RRS value, so
            ' a heat with 4 races and 6 lines takes 48 lines.
            ReDim CC.OssRRE(topSes, maxHeats, maxRaces, maxLines)
            ReDim CC.OssRRS(topSes, maxHeats, maxRaces, maxLines)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    For race = 1 To CC.OsxNumRaces(ses, heat)
                        For ln = 1 To CC.OssNumLines(ses, heat)
                            CC.OssRRE(ses, heat, race, ln) = FileStream.ReadLine()
                            CC.OssRRS(ses, heat, race, ln) = FileStream.ReadLine()
                        Next ln
                    Next race
                Next heat
            Next ses

            header = FileStream.ReadLine
            ' The TotalsOnly flag decides whether per-line totals follow. OssTRRE is allocated
            ' either way, so it exists even when nothing is read into it.
            CC.TotalsOnly = Text2Boolean(FileStream.ReadLine())
            ReDim CC.OssTRRE(topSes, maxHeats, maxLines)
            If CC.TotalsOnly Then
                For ses = 1 To lastFin
                    For heat = 1 To CC.OssNumHeats(ses)
                        For ln = 1 To CC.OssNumLines(ses, heat)
                            CC.OssTRRE(ses, heat, ln) = FileStream.ReadLine()
                        Next ln
                    Next heat
                Next ses
            End If

            header = FileStream.ReadLine
            ' One flag per heat, followed in the next section by one value per line of each heat.
            ReDim CC.OssUsePP(topSes, maxHeats)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    CC.OssUsePP(ses, heat) = FileStream.ReadLine
                Next
            Next

            header = FileStream.ReadLine
            ReDim CC.OssPP(topSes, maxHeats, maxLines)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    For ln = 1 To CC.OssNumLines(ses, heat)
                        CC.OssPP(ses, heat, ln) = FileStream.ReadLine
                    Next ln
                Next heat
            Next ses

            header = FileStream.ReadLine
            ' Four interleaved lines per draw line: total, CF, GT and position.
            ReDim CC.OssTotal(topSes, maxHeats, maxLines)
            ReDim CC.OssCF(topSes, maxHeats, maxLines)
            ReDim CC.OssGT(topSes, maxHeats, maxLines)
            ReDim CC.OssPos(topSes, maxHeats, maxLines)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    For ln = 1 To CC.OssNumLines(ses, heat)
                        CC.OssTotal(ses, heat, ln) = FileStream.ReadLine()
                        CC.OssCF(ses, heat, ln) = FileStream.ReadLine()
                        CC.OssGT(ses, heat, ln) = FileStream.ReadLine()
                        CC.OssPos(ses, heat, ln) = FileStream.ReadLine()
                    Next ln
                Next heat
            Next ses

            header = FileStream.ReadLine
            ' TotNumTPIs sizes the name and colour arrays. The rider/pony width is 6, 2 or 1 by
            ' CompType, matching the number of pairs read for each entrant below.
            CC.TotNumTPIs = FileStream.ReadLine()
            ReDim CC.OssTPIName(CC.TotNumTPIs)
            ReDim CC.OssTPIColour(CC.TotNumTPIs)
            Select Case CC.CompType
                Case "Team"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 6)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 6)
                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 2)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 2)
                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 1)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 1)
            End Select
            For idx = 1 To CC.TotNumTPIs
                CC.OssTPIName(idx) = FileStream.ReadLine()
                CC.OssTPIColour(idx) = FileStream.ReadLine()
                ' Each entrant has a name and colour line, then one rider-name and pony-name line
                ' pair per rider; with an unrecognised CompType only the two leading lines are
                ' read.
                Select Case CC.CompType
                    Case "Team"
                        For rider = 1 To 6
                            CC.OssTPIRiderName(idx, rider) = FileStream.ReadLine()
                            CC.OssTPIPonyName(idx, rider) = FileStream.ReadLine()
                        Next rider
                    Case "Pair"
                        For rider = 1 To 2
                            CC.OssTPIRiderName(idx, rider) = FileStream.ReadLine()
                            CC.OssTPIPonyName(idx, rider) = FileStream.ReadLine()
                        Next rider
                    Case "Ind"
                        CC.OssTPIRiderName(idx, 1) = FileStream.ReadLine()
                        CC.OssTPIPonyName(idx, 1) = FileStream.ReadLine()
                End Select
            Next idx

            ' maxGrpSize is reset so that this block and the next are sized independently. When
            ' the exists flag is false, nothing but the flag follows the header.
            header = FileStream.ReadLine()
            maxGrpSize = 0
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine())
            If CC.TB1_Exists Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine())
                CC.TB1_NumGroups = FileStream.ReadLine()
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                ReDim CC.TB1_GroupDescription(CC.TB1_NumGroups)
                ReDim CC.TB1_StartLowestFinal(CC.TB1_NumGroups)
                ReDim CC.TB1_Processed(CC.TB1_NumGroups)
                ' First four lines per group, then position/name/points triples for all groups, so
                ' every group size is known before the 2-D arrays are sized. Groups of 3 and 5
                ' entrants, for example, give maxGrpSize 5 and 8 triples in all.
                For grp = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(grp) = FileStream.ReadLine()
                    CC.TB1_GroupDescription(grp) = FileStream.ReadLine()
                    CC.TB1_StartLowestFinal(grp) = FileStream.ReadLine()
                    CC.TB1_Processed(grp) = FileStream.ReadLine()
                Next
                For grp = 1 To CC.TB1_NumGroups
                    If maxGrpSize < CC.TB1_NumTPIinGroups(grp) Then maxGrpSize = CC.TB1_NumTPIinGroups(grp)
                Next
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, maxGrpSize)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, maxGrpSize)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, maxGrpSize)
                For grp = 1 To CC.TB1_NumGroups
                    For pos = 1 To CC.TB1_NumTPIinGroups(grp)
                        CC.TB1_Pos(grp, pos) = FileStream.ReadLine()
                        CC.TB1_Name(grp, pos) = FileStream.ReadLine()
                        CC.TB1_Points(grp, pos) = FileStream.ReadLine()
                    Next
                Next
            End If

            ' Same layout and sizing steps as the block before, written to the TB2 fields.
            header = FileStream.ReadLine()
            maxGrpSize = 0
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine())
            If CC.TB2_Exists Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine())
                CC.TB2_NumGroups = FileStream.ReadLine()
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                For grp = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(grp) = FileStream.ReadLine()
                    CC.TB2_GroupDescription(grp) = FileStream.ReadLine()
                    CC.TB2_StartLowestFinal(grp) = FileStream.ReadLine()
                    CC.TB2_Processed(grp) = FileStream.ReadLine()
                Next
                For grp = 1 To CC.TB2_NumGroups
                    If maxGrpSize < CC.TB2_NumTPIinGroups(grp) Then maxGrpSize = CC.TB2_NumTPIinGroups(grp)
                Next
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, maxGrpSize)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, maxGrpSize)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, maxGrpSize)
                For grp = 1 To CC.TB2_NumGroups
                    For pos = 1 To CC.TB2_NumTPIinGroups(grp)
                        CC.TB2_Pos(grp, pos) = FileStream.ReadLine()
                        CC.TB2_Name(grp, pos) = FileStream.ReadLine()
                        CC.TB2_Points(grp, pos) = FileStream.ReadLine()
                    Next
                Next
            End If

            ' Holds data for the last final session only: one TBeF line per heat, then a
            ' position/group line pair per line of that heat. The arrays use the overall maxHeats
            ' and maxLines, which are at least that session's counts.
            header = FileStream.ReadLine()
            ReDim CC.TBeF(maxHeats)
            ReDim CC.TBeFPos(maxHeats, maxLines)
            ReDim CC.TBeFGroup(maxHeats, maxLines)
            For heat = 1 To CC.OssNumHeats(lastFin)
                CC.TBeF(heat) = FileStream.ReadLine()
                For ln = 1 To CC.OssNumLines(lastFin, heat)
                    CC.TBeFPos(heat, ln) = FileStream.ReadLine()
                    CC.TBeFGroup(heat, ln) = FileStream.ReadLine()
                Next
            Next

            header = FileStream.ReadLine()
            CC.SesPreResCreated = FileStream.ReadLine()
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)

            ' This line is present only with exactly one semi-final; with none or several, the
            ' next line is already the TPI ID type.
            If CC.NumSemiFinals = 1 Then CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine)
            CC.OSSTPIIDType = FileStream.ReadLine()
            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine)

            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine)
            CC.PosMode = Text2Boolean(FileStream.ReadLine)
            CC.AssistLiveStream = Text2Boolean(FileStream.ReadLine)
            ' The upper and lower final counts and the B final number follow only when LowerFinals
            ' is true; CInt throws on text that is not numeric.
            CC.LowerFinals = Text2Boolean(FileStream.ReadLine)
            If CC.LowerFinals Then
                CC.NumUpperFinals = CInt(FileStream.ReadLine())
                CC.NumLowerFinals = CInt(FileStream.ReadLine())
                CC.B_FinalNum = CInt(FileStream.ReadLine())
            End If

            header = FileStream.ReadLine()
            ' Hat colours are kept per line position 1 to maxLines, not per heat, and take five
            ' lines each: name, short code, then red, green and blue. Color.FromArgb throws
            ' ArgumentException if a component is outside 0 to 255.
            ReDim CC.OSSTPIHatColName(maxLines)
            ReDim CC.OSSTPIHatColShortCode(maxLines)
            ReDim CC.OSSTPIHatColor(maxLines)
            For ln = 1 To maxLines
                CC.OSSTPIHatColName(ln) = FileStream.ReadLine()
                CC.OSSTPIHatColShortCode(ln) = FileStream.ReadLine()
                CC.OSSTPIHatColor(ln) = System.Drawing.Color.FromArgb(FileStream.ReadLine, FileStream.ReadLine, FileStream.ReadLine)
            Next

            header = FileStream.ReadLine()
            ' Custom IDs, one per line position, follow only when the used flag is true; the array
            ' is allocated either way.
            ReDim CC.OSSTPICustomID(maxLines)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine())
            If CC.OSSTPICustomIDUsed Then
                For ln = 1 To maxLines
                    CC.OSSTPICustomID(ln) = FileStream.ReadLine()
                Next
            End If

            header = FileStream.ReadLine()
            ' The defaults sit at index 0 of one-element arrays.
            ReDim CC.DefaultStartWeekday(0)
            ReDim CC.DefaultStartTime(0)
            ReDim CC.DefaultArena(0)
            CC.DefaultStartWeekday(0) = FileStream.ReadLine()
            ' DateTime.Parse follows the current culture, so a time written under different
            ' culture settings may parse differently or throw FormatException.
            CC.DefaultStartTime(0) = DateTime.Parse(FileStream.ReadLine())
            CC.DefaultArena(0) = FileStream.ReadLine()

            ' Per-heat schedule values come in three separate passes: all weekdays, then all start
            ' times, then all arenas.
            ReDim CC.HeatStartWeekday(topSes, maxHeats)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    CC.HeatStartWeekday(ses, heat) = FileStream.ReadLine()
                Next
            Next
            ReDim CC.HeatStartTime(topSes, maxHeats)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    CC.HeatStartTime(ses, heat) = DateTime.Parse(FileStream.ReadLine())
                Next
            Next
            ReDim CC.HeatArena(topSes, maxHeats)
            For ses = 1 To lastFin
                For heat = 1 To CC.OssNumHeats(ses)
                    CC.HeatArena(ses, heat) = FileStream.ReadLine()
                Next
            Next

            header = FileStream.ReadLine()
            CC.NumRaceNameOverrides = FileStream.ReadLine()
            ' Each override takes four lines, stored in columns 1 to 4; row 0 and column 0 are
            ' allocated but not filled here.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For idx = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(idx, 1) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(idx, 2) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(idx, 3) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(idx, 4) = FileStream.ReadLine()
            Next

        End If

        ' Print settings: one header line, then 17 text fields in a fixed order.
        If sp_FormIsSaved(6) Then
            header6 = FileStream.ReadLine()

            CC.f6PrintType = FileStream.ReadLine()
            CC.f6Heading = FileStream.ReadLine()
            CC.f6HeadingStd = FileStream.ReadLine()
            CC.f6HeadingCust = FileStream.ReadLine()
            CC.f6Header = FileStream.ReadLine()
            CC.f6Footer = FileStream.ReadLine()
            CC.f6AddText1 = FileStream.ReadLine()
            CC.f6AddText2 = FileStream.ReadLine()
            CC.f6GroupName = FileStream.ReadLine()
            CC.f6TrainerName = FileStream.ReadLine()
            CC.f6TrainerPhone = FileStream.ReadLine()
            CC.f6RiderName = FileStream.ReadLine()
            CC.f6RiderPhone = FileStream.ReadLine()
            CC.f6PonyName = FileStream.ReadLine()
            CC.f6CustHeadingText = FileStream.ReadLine()
            CC.f6AddInfoText1 = FileStream.ReadLine()
            CC.f6AddInfoText2 = FileStream.ReadLine()

        End If

        ' Twelve scalar fields, then heat and line counts, then the AP grid.
        If sp_FormIsSaved(7) Then
            header7 = FileStream.ReadLine()
            CC.ApWarnUserAboutTpiUpdates = FileStream.ReadLine
            CC.ApLinesSes = FileStream.ReadLine
            CC.ApLinesSF = FileStream.ReadLine
            CC.ApLinesFin = FileStream.ReadLine
            CC.ApDistSesNormal = FileStream.ReadLine
            CC.ApDistSfNormal = FileStream.ReadLine
            CC.ApDistFinNormal = FileStream.ReadLine
            CC.ApDistSesDouble = FileStream.ReadLine
            CC.ApDistSfDouble = FileStream.ReadLine
            CC.ApDistFinDouble = FileStream.ReadLine
            CC.ApMaxNumHeats = FileStream.ReadLine
            CC.ApMaxNumLines = FileStream.ReadLine

            ' Arrays are sized by totSes but filled for sessions 1 to lastFin. Each session's heat
            ' count is followed at once by that session's line counts, unlike form 5, which puts
            ' heats and lines in separate sections.
            ReDim CC.ApNumHeats(totSes)
            ReDim CC.ApNumLines(totSes, CC.ApMaxNumHeats)
            For ses = 1 To lastFin
                CC.ApNumHeats(ses) = FileStream.ReadLine()
                For heat = 1 To CC.ApNumHeats(ses)
                    CC.ApNumLines(ses, heat) = FileStream.ReadLine()
                Next
            Next

            ' The grid is read in full for every session, using ApMaxNumHeats and ApMaxNumLines
            ' rather than the per-session counts; for example, 2 and 6 give 12 lines per session.
            ReDim CC.AP(totSes, CC.ApMaxNumHeats, CC.ApMaxNumLines)
            For ses = 1 To lastFin
                For heat = 1 To CC.ApMaxNumHeats
                    For ln = 1 To CC.ApMaxNumLines
                        CC.AP(ses, heat, ln) = FileStream.ReadLine
                    Next
                Next
            Next

        End If

        ' Same layout as the form 7 block, read into the Ar fields and the AR grid.
        If sp_FormIsSaved(8) Then
            header8 = FileStream.ReadLine()

            CC.ArWarnUserAboutTpiUpdates = FileStream.ReadLine
            CC.ArLinesSes = FileStream.ReadLine
            CC.ArLinesSF = FileStream.ReadLine
            CC.ArLinesFin = FileStream.ReadLine
            CC.ArDistSesNormal = FileStream.ReadLine
            CC.ArDistSfNormal = FileStream.ReadLine
            CC.ArDistFinNormal = FileStream.ReadLine
            CC.ArDistSesDouble = FileStream.ReadLine
            CC.ArDistSfDouble = FileStream.ReadLine
            CC.ArDistFinDouble = FileStream.ReadLine
            CC.ArMaxNumHeats = FileStream.ReadLine
            CC.ArMaxNumLines = FileStream.ReadLine

            ReDim CC.ArNumHeats(totSes)
            ReDim CC.ArNumLines(totSes, CC.ArMaxNumHeats)
            For ses = 1 To lastFin
                CC.ArNumHeats(ses) = FileStream.ReadLine()
                For heat = 1 To CC.ArNumHeats(ses)
                    CC.ArNumLines(ses, heat) = FileStream.ReadLine()
                Next
            Next
            ' Like the form 7 grid, every heat and line slot up to the Ar maxima is read for each
            ' session, whatever that session's own counts are.
            ReDim CC.AR(totSes, CC.ArMaxNumHeats, CC.ArMaxNumLines)
            For ses = 1 To lastFin
                For heat = 1 To CC.ArMaxNumHeats
                    For ln = 1 To CC.ArMaxNumLines
                        CC.AR(ses, heat, ln) = FileStream.ReadLine
                    Next ln
                Next heat
            Next ses
        End If
    End Sub
#End Region
End Module
