' Reads one saved competition from an open text stream into a CompetitionData record, one value
' per line, in a fixed order that the stream must match exactly. A read-only flag comes first. Two
' digit strings follow: one says which forms were saved, the other which forms carry mandatory
' data. Each saved form's block then follows in form order, and a form flagged as unsaved
' contributes no lines at all. Counts read early (sessions, races, TPIs, heats, lines, groups)
' decide how many lines each later block consumes and how arrays are redimensioned, so one missing
' or extra line shifts every value after it. The form flags land in the shared sp_FormIsSaved and
' sp_FormHasMandentoryData arrays, and CreateFirstLast runs before CC.LastFinal is taken.
Partial Public Module M3

#Region "Procedures for reading files"


    ''' <summary>
    ''' CC is passed ByRef and filled field by field. A malformed line makes CInt, CBool or CDbl
    ''' throw, and nothing here catches it, so on failure the caller is left with a partly filled
    ''' record.
    ''' </summary>
    Private Sub xReadCompFile43(ByVal FileStream As System.IO.StreamReader, ByRef CC As CompetitionData)

        Dim ws, sLine As String
        Dim FNum, LN, SessionN, LineN As Integer

        Dim NumFin, tlc, i1, i2, i3, MaxTPI, MaxHeats As Integer

        ' The first line is converted with CBool, so it must hold a Boolean or numeric text such
        ' as "True" or "0".
        CC.Read_Only = CBool(FileStream.ReadLine)

        'Next bit reads the details of which formes have been saved or not
        sLine = FileStream.ReadLine()
        ' Character FNum of the line is form FNum's flag; Mid is 1-based. A digit 0 marks the form
        ' unsaved and any other digit marks it saved. A line shorter than sp_TotNumFormsInSlot
        ' gives an empty string, which CInt cannot convert.
        For FNum = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(sLine, FNum, 1)) = 0 Then sp_FormIsSaved(FNum) = False Else sp_FormIsSaved(FNum) = True
        Next FNum

        'Read in info about which formes have madentory data.
        sLine = FileStream.ReadLine()
        ' Same per-character scheme as the saved flags, but written only into the first row of
        ' sp_FormHasMandentoryData.
        For FNum = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(sLine, FNum, 1)) = 0 Then sp_FormHasMandentoryData(1, FNum) = False Else sp_FormHasMandentoryData(1, FNum) = True
        Next FNum

        'The next 40 or so lines deal with the data about the basic competition information
        If sp_FormIsSaved(1) Then
            ' These twelve lines are read strictly in this order, which is the order the file must
            ' hold them.
            CC.CompID = FileStream.ReadLine()
            CC.CompName = FileStream.ReadLine()
            CC.CompPlace = FileStream.ReadLine()
            CC.CompDate = FileStream.ReadLine()
            CC.OneDayComp = CBool(FileStream.ReadLine())
            CC.CompType = FileStream.ReadLine()
            CC.NumSessions = CInt(FileStream.ReadLine())
            CC.NumSemiFinals = CInt(FileStream.ReadLine())
            CC.NumFinals = CInt(FileStream.ReadLine())
            CC.UseMultiLguPrints = CBool(FileStream.ReadLine())
            CC.CompStartDate = FileStream.ReadLine()
            CC.CompEndDate = FileStream.ReadLine()

            ' NumFin counts every session, semi-final and final, e.g. 4 + 1 + 1 = 6. When form 1
            ' is unsaved it keeps its default of 0, so the per-session loops of form 2 read
            ' nothing.
            NumFin = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If

        ' Runs whether or not form 1 was saved, using whatever session counts CC already holds.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' LN caches CC.LastFinal as it stands after CreateFirstLast. It is the upper session bound
        ' for the reading loops of form 5 and the session whose heats the final tie-break block
        ' walks.
        LN = CC.LastFinal


        'Spec Races Individually,NumRacesS1,SS1, S2,SF1,FS,F2,F3,F4,F5,F6,F7,NumRaces,RaceType,Races,TB Race
        If sp_FormIsSaved(2) Then
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine())

            ' Form 2 layout: one race count per session, then the maximum race count, then the
            ' race type. After these come the race names grouped by session, and last a single
            ' tie-break race. For example, counts 2, 3 and 1 give 3 + 2 + 6 + 1 = 12 lines.
            For SessionN = 1 To NumFin
                CC.NumRaces(SessionN) = CInt(FileStream.ReadLine())
            Next SessionN
            CC.MaxNumRaces = CInt(FileStream.ReadLine())
            CC.RaceType = FileStream.ReadLine()

            For SessionN = 1 To NumFin
                For RN = 1 To CC.NumRaces(SessionN)
                    CC.Races(SessionN, RN) = FileStream.ReadLine()
                Next RN
            Next SessionN
            ' TB_Race is resized to hold just one entry at index 1, discarding anything it held
            ' before.
            ReDim CC.TB_Race(1)
            CC.TB_Race(1) = FileStream.ReadLine()
        End If


        'NumTPI,list of riders, pony, details etc.
        If sp_FormIsSaved(3) Then

            CC.NumTPI = CInt(FileStream.ReadLine())

            ' CompType must match "Ind", "Pair" or "Team" exactly. Any other value reads no TPI
            ' records here, though NumTPI has already been consumed.
            Select Case CC.CompType

                Case "Ind"
                    ' Arrays get upper bound NumTPI and are filled from index 1, so element 0
                    ' stays unused.
                    ReDim CC.IndColour(CC.NumTPI)
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndGuardianName(CC.NumTPI)
                    ReDim CC.IndGuardianPhone(CC.NumTPI)
                    ReDim CC.IndGuardianEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    ' Each individual takes exactly 10 lines, in the order of the assignments
                    ' below.
                    For TPIn = 1 To CC.NumTPI
                        CC.IndColour(TPIn) = FileStream.ReadLine()
                        CC.IndRider(TPIn) = FileStream.ReadLine()
                        CC.IndAge(TPIn) = FileStream.ReadLine()
                        CC.IndPony(TPIn) = FileStream.ReadLine()
                        CC.IndPhone(TPIn) = FileStream.ReadLine()
                        CC.IndEmail(TPIn) = FileStream.ReadLine()
                        CC.IndGuardianName(TPIn) = FileStream.ReadLine()
                        CC.IndGuardianPhone(TPIn) = FileStream.ReadLine()
                        CC.IndGuardianEmail(TPIn) = FileStream.ReadLine()
                        CC.IndAddInfo(TPIn) = FileStream.ReadLine()
                    Next TPIn

                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairRider(2, CC.NumTPI)
                    ReDim CC.PairAge(2, CC.NumTPI)
                    ReDim CC.PairPony(2, CC.NumTPI)
                    ReDim CC.PairPhone(2, CC.NumTPI)
                    ReDim CC.PairEmail(2, CC.NumTPI)
                    ReDim CC.PairGuardianName(2, CC.NumTPI)
                    ReDim CC.PairGuardianPhone(2, CC.NumTPI)
                    ReDim CC.PairGuardianEmail(2, CC.NumTPI)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    ' Each pair takes 19 lines: the name and colour, eight lines for each of the
                    ' two riders, then the additional info.
                    For TPIn = 1 To CC.NumTPI
                        CC.PairName(TPIn) = FileStream.ReadLine()
                        CC.PairColour(TPIn) = FileStream.ReadLine()
                        For RiderN = 1 To 2
                            CC.PairRider(RiderN, TPIn) = FileStream.ReadLine()
                            CC.PairAge(RiderN, TPIn) = FileStream.ReadLine()
                            CC.PairPony(RiderN, TPIn) = FileStream.ReadLine()
                            CC.PairPhone(RiderN, TPIn) = FileStream.ReadLine()
                            CC.PairEmail(RiderN, TPIn) = FileStream.ReadLine()
                            CC.PairGuardianName(RiderN, TPIn) = FileStream.ReadLine()
                            CC.PairGuardianPhone(RiderN, TPIn) = FileStream.ReadLine()
                            CC.PairGuardianEmail(RiderN, TPIn) = FileStream.ReadLine()
                        Next RiderN
                        CC.PairAddInfo(TPIn) = FileStream.ReadLine()
                    Next TPIn

                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamRider(6, CC.NumTPI)
                    ReDim CC.TeamAge(6, CC.NumTPI)
                    ReDim CC.TeamPony(6, CC.NumTPI)
                    ReDim CC.TeamPhone(6, CC.NumTPI)
                    ReDim CC.TeamEmail(6, CC.NumTPI)
                    ReDim CC.TeamNumRiders(CC.NumTPI)
                    ReDim CC.TeamGuardianName(6, CC.NumTPI)
                    ReDim CC.TeamGuardianPhone(6, CC.NumTPI)
                    ReDim CC.TeamGuardianEmail(6, CC.NumTPI)
                    ReDim CC.TeamAddInfo(CC.NumTPI)
                    For TPIn = 1 To CC.NumTPI
                        CC.TeamName(TPIn) = FileStream.ReadLine()
                        CC.TeamColour(TPIn) = FileStream.ReadLine()
                        ' Six rider blocks are always read, whatever the team's rider count. A
                        ' team therefore takes 2 + 6 × 8 + 2 = 52 lines.
                        For RiderN = 1 To 6
                            CC.TeamRider(RiderN, TPIn) = FileStream.ReadLine()
                            CC.TeamAge(RiderN, TPIn) = FileStream.ReadLine()
                            CC.TeamPony(RiderN, TPIn) = FileStream.ReadLine()
                            CC.TeamPhone(RiderN, TPIn) = FileStream.ReadLine()
                            CC.TeamEmail(RiderN, TPIn) = FileStream.ReadLine()

                            CC.TeamGuardianName(RiderN, TPIn) = FileStream.ReadLine()
                            CC.TeamGuardianPhone(RiderN, TPIn) = FileStream.ReadLine()
                            CC.TeamGuardianEmail(RiderN, TPIn) = FileStream.ReadLine()
                        Next RiderN
                        ' The rider count comes after all six rider blocks, so it cannot shorten
                        ' how many lines are read for the team.
                        CC.TeamNumRiders(TPIn) = CInt(FileStream.ReadLine())
                        CC.TeamAddInfo(TPIn) = FileStream.ReadLine()
                    Next TPIn
            End Select
        End If


        'DrawMode,DrawQuality,DrawValidationType,HSn,RN,Draw
        If sp_FormIsSaved(4) Then

            CC.MaxDefLines = CInt(FileStream.ReadLine())

            CC.MaxNumLines = CInt(FileStream.ReadLine())
            CC.DrawMode = FileStream.ReadLine()
            CC.DrawQuality = CInt(FileStream.ReadLine())
            ' CChar keeps only the first character of the line.
            CC.DrawValidationType = CChar(FileStream.ReadLine())

            ' The parts-done line is present only in IMGADraw mode. The draw lines below depend on
            ' the same mode.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = CInt(FileStream.ReadLine())
            End If

            ' Sized to LastFinal, but only sessions spFirstSession to LastSession are read. Later
            ' entries keep 0 heats.
            ReDim CC.NumHeats(CC.LastFinal)
            For SessionN = spFirstSession To CC.LastSession
                CC.NumHeats(SessionN) = CInt(FileStream.ReadLine())
                ' MaxHeats starts at 0, so it ends as the largest heat count read.
                If MaxHeats < CC.NumHeats(SessionN) Then MaxHeats = CC.NumHeats(SessionN)
            Next SessionN
            ' The heat dimension is sized from the largest heat count across the sessions read
            ' above, so every session fits.
            ReDim CC.NumLines(CC.LastFinal, MaxHeats)
            For SessionN = spFirstSession To CC.LastSession
                For SN = 1 To CC.NumHeats(SessionN)
                    CC.NumLines(SessionN, SN) = CInt(FileStream.ReadLine())
                Next SN
            Next SessionN

            ' The third dimension is GP_MaxNumLines, not the counts just read, so no heat's line
            ' count may exceed GP_MaxNumLines.
            ReDim CC.DrawNumber(CC.LastFinal, MaxHeats, GP_MaxNumLines)
            ReDim CC.DrawName(CC.LastFinal, MaxHeats, GP_MaxNumLines)
            For SessionN = spFirstSession To CC.LastSession
                For SN = 1 To CC.NumHeats(SessionN)
                    For LineN = 1 To CC.NumLines(SessionN, SN)
                        ' In IMGADraw mode each draw line is a number followed by a name. In other
                        ' modes it is the name alone.
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(SessionN, SN, LineN) = FileStream.ReadLine()
                        End If
                        CC.DrawName(SessionN, SN, LineN) = FileStream.ReadLine()
                    Next LineN
                Next SN
            Next SessionN

        End If


        'NumHN,MaxR,MaxL,LastOSSn,TPIType,CFTFin,NumFinTPIs
        '  EndRidEnt,tcol,Heats??,RRP,RR,Def List, Has PP e.t.c., ,TB Data, Tb1_TPIinGroup


        If sp_FormIsSaved(5) Then

            'Load a few important values.
            tlc = CC.LastFinal
            ' i1, i2 and i3 become the largest heat, race and line counts across sessions. They
            ' size every later multi-dimensional array in this form.
            i1 = 0
            i2 = 0
            i3 = 0
            ' Every block of form 5 begins with a header line that is read into ws and ignored. It
            ' must still be present, or the next value is taken from the wrong line.
            ws = FileStream.ReadLine()
            CC.OssStatus = CInt(FileStream.ReadLine())

            'First bit about number of heats at each final 
            ws = FileStream.ReadLine()
            ReDim CC.OssNumHeats(tlc)
            ' Values are read for sessions 1 to LN, while the maximum is scanned over 1 to tlc.
            ' Both bounds come from CC.LastFinal.
            For SessionN = 1 To LN
                CC.OssNumHeats(SessionN) = CInt(FileStream.ReadLine())
            Next SessionN
            For SessionN = 1 To tlc
                ' For example, heat counts 3, 2 and 1 make i1 = 3, so OssNumLines and the other
                ' heat-indexed arrays get a heat dimension of 3.
                If i1 < CC.OssNumHeats(SessionN) Then i1 = CC.OssNumHeats(SessionN)
            Next SessionN

            'Next bit of info is to do with the number of races at each final.
            ws = FileStream.ReadLine()
            ReDim CC.OssNumRaces(tlc)
            For SessionN = 1 To LN
                CC.OssNumRaces(SessionN) = CInt(FileStream.ReadLine())
            Next SessionN
            For SessionN = 1 To tlc
                If i2 < CC.OssNumRaces(SessionN) Then i2 = CC.OssNumRaces(SessionN)
            Next SessionN

            'Now get to bit about the number of lines in each performance. 
            ws = FileStream.ReadLine()
            ' The heat dimension uses i1, so it must be computed before this ReDim. Line counts
            ' are read per heat of each session.
            ReDim CC.OssNumLines(tlc, i1)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    CC.OssNumLines(SessionN, hn) = CInt(FileStream.ReadLine())
                Next hn
            Next SessionN
            For SessionN = 1 To tlc
                For hn = 1 To CC.OssNumHeats(SessionN)
                    ' Each session's own heat count bounds this scan, so unused heat slots, which
                    ' hold 0, never raise i3.
                    If i3 < CC.OssNumLines(SessionN, hn) Then i3 = CC.OssNumLines(SessionN, hn)
                Next hn
            Next SessionN

            'Next bit is about the status of each racce.
            ws = FileStream.ReadLine()
            ReDim CC.OssHS(tlc, i1)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    ' Each heat's status is converted from its text by String2HS.
                    CC.OssHS(SessionN, hn) = String2HS(FileStream.ReadLine())
                Next hn
            Next SessionN

            'Next into deails of data about each race.
            ws = FileStream.ReadLine()
            ' The race status loops nest session, then heat, then race, so the file holds races
            ' grouped within each heat.
            ReDim CC.OssRS(tlc, i1, i2)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    For r = 1 To CC.OssNumRaces(SessionN)
                        ' Each race's status is converted from its text by String2RS.
                        CC.OssRS(SessionN, hn, r) = String2RS(FileStream.ReadLine())
                    Next r
                Next hn
            Next SessionN

            'Now do info for each race
            ws = FileStream.ReadLine()
            ReDim CC.OssRaces(tlc, i2)
            For SessionN = 1 To LN
                For r = 1 To CC.OssNumRaces(SessionN)
                    CC.OssRaces(SessionN, r) = FileStream.ReadLine()
                Next r
            Next SessionN

            'Now the number of TPIs in each session
            ws = FileStream.ReadLine()
            ReDim CC.OssNumTPI(tlc)
            For SessionN = 1 To LN
                CC.OssNumTPI(SessionN) = CInt(FileStream.ReadLine())
            Next SessionN

            'Now the information about the timing of each ride.
            ws = FileStream.ReadLine()
            ' Sized by the largest heat count and largest line count, so every session's heats and
            ' lines fit.
            ReDim CC.OssDraw(tlc, i1, i3)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    For RN = 1 To CC.OssNumLines(SessionN, hn)
                        CC.OssDraw(SessionN, hn, RN) = FileStream.ReadLine()
                    Next RN
                Next hn
            Next SessionN

            'Now the stuff about the results of each ride.
            ws = FileStream.ReadLine()
            ' Both result arrays share one shape. Their values alternate in the file: for each
            ' line, the RRE value comes first and then the RRS value.
            ReDim CC.OssRRE(tlc, i1, i2, i3)
            ReDim CC.OssRRS(tlc, i1, i2, i3)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    For r = 1 To CC.OssNumRaces(SessionN)
                        For RN = 1 To CC.OssNumLines(SessionN, hn)
                            ' The loops run heat, then race, then line, so each race lists all
                            ' lines of its heat in turn.
                            CC.OssRRE(SessionN, hn, r, RN) = FileStream.ReadLine()
                            CC.OssRRS(SessionN, hn, r, RN) = FileStream.ReadLine()
                        Next RN
                    Next r
                Next hn
            Next SessionN

            'Now stuff about the results of each ride.
            ws = FileStream.ReadLine()
            ReDim CC.OssUsePP(tlc, i1)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    CC.OssUsePP(SessionN, hn) = CBool(FileStream.ReadLine())
                Next hn
            Next SessionN

            'Now stuff about the results of each ride.
            ws = FileStream.ReadLine()
            ' Per-line values are read for every heat, regardless of the heat's OssUsePP flag.
            ReDim CC.OssPP(tlc, i1, i3)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    For RN = 1 To CC.OssNumLines(SessionN, hn)
                        CC.OssPP(SessionN, hn, RN) = FileStream.ReadLine()
                    Next RN
                Next hn
            Next SessionN

            'Now the stuff about the total jdge scores.
            ws = FileStream.ReadLine()
            ReDim CC.OssTotal(tlc, i1, i3)
            ReDim CC.OssCF(tlc, i1, i3)
            ReDim CC.OssGT(tlc, i1, i3)
            ReDim CC.OssPos(tlc, i1, i3)
            For SessionN = 1 To LN
                For hn = 1 To CC.OssNumHeats(SessionN)
                    For RN = 1 To CC.OssNumLines(SessionN, hn)
                        ' Four lines per ride, in a fixed order: total, then CF, then GT, then
                        ' position.
                        CC.OssTotal(SessionN, hn, RN) = FileStream.ReadLine()
                        CC.OssCF(SessionN, hn, RN) = FileStream.ReadLine()
                        CC.OssGT(SessionN, hn, RN) = FileStream.ReadLine()
                        CC.OssPos(SessionN, hn, RN) = FileStream.ReadLine()
                    Next RN
                Next hn
            Next SessionN

            ' Fix TPi issue thing.

            ws = FileStream.ReadLine()
            ' TotNumTPIs sizes the TPI lists below independently of NumTPI from form 3.
            CC.TotNumTPIs = CInt(FileStream.ReadLine())

            ReDim CC.OssTPIName(CC.TotNumTPIs)
            ReDim CC.OssTPIColour(CC.TotNumTPIs)

            Select Case CC.CompType

                Case "Team"
                    ' The rider and pony arrays are indexed TPI first, then rider, which is the
                    ' reverse of the form 3 arrays. The rider bound follows CompType: 6, 2 or 1.
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 6)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 6)

                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 2)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 2)

                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.TotNumTPIs, 1)
                    ReDim CC.OssTPIPonyName(CC.TotNumTPIs, 1)
            End Select

            ' Each TPI takes a name and colour, then one rider and pony pair per rider slot. That
            ' makes 14 lines for a team, 6 for a pair and 4 for an individual.
            For TPIn = 1 To CC.TotNumTPIs
                CC.OssTPIName(TPIn) = FileStream.ReadLine()
                CC.OssTPIColour(TPIn) = FileStream.ReadLine()
                Select Case CC.CompType
                    Case "Team"
                        For RiderN = 1 To 6
                            CC.OssTPIRiderName(TPIn, RiderN) = FileStream.ReadLine()
                            CC.OssTPIPonyName(TPIn, RiderN) = FileStream.ReadLine()
                        Next RiderN

                    Case "Pair"
                        For RiderN = 1 To 2
                            CC.OssTPIRiderName(TPIn, RiderN) = FileStream.ReadLine()
                            CC.OssTPIPonyName(TPIn, RiderN) = FileStream.ReadLine()
                        Next RiderN

                    Case "Ind"
                        CC.OssTPIRiderName(TPIn, 1) = FileStream.ReadLine()
                        CC.OssTPIPonyName(TPIn, 1) = FileStream.ReadLine()
                End Select
            Next TPIn


            'TBNG,TB1_NG,TBMax Place,TB1_Name,TB1_Pts,TB2_NG,TB2_MP e.t.c.,NumHsPerF, DSum, ComType. 
            'per final
            ws = FileStream.ReadLine()
            MaxTPI = 0
            ' When the flag is false, nothing more is read for the first tie-break. Only its
            ' header and flag line are consumed.
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine())
            If CC.TB1_Exists Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine())
                CC.TB1_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For GrpN = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(GrpN) = CInt(FileStream.ReadLine())
                Next GrpN

                For GrpN = 1 To CC.TB1_NumGroups
                    ' MaxTPI was reset to 0 just above, so it ends as the largest group size and
                    ' sets the second dimension of the arrays below.
                    If MaxTPI < CC.TB1_NumTPIinGroups(GrpN) Then MaxTPI = CC.TB1_NumTPIinGroups(GrpN)
                Next GrpN

                ReDim CC.TB1_Pos(CC.TB1_NumGroups, MaxTPI)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, MaxTPI)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, MaxTPI)

                For GrpN = 1 To CC.TB1_NumGroups
                    For PosN = 1 To CC.TB1_NumTPIinGroups(GrpN)
                        CC.TB1_Pos(GrpN, PosN) = FileStream.ReadLine()
                        CC.TB1_Name(GrpN, PosN) = FileStream.ReadLine()
                        ' Points are parsed with CDbl, which follows the current culture's decimal
                        ' separator.
                        CC.TB1_Points(GrpN, PosN) = CDbl(FileStream.ReadLine())
                    Next PosN

                Next GrpN
            End If

            'per final
            ws = FileStream.ReadLine()
            ' Reset again so the second tie-break's sizing does not inherit the first tie-break's
            ' maximum.
            MaxTPI = 0
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine())
            If CC.TB2_Exists Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine())
                CC.TB2_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Each second tie-break group has a four-line header, interleaved group by group.
                ' The positions of all groups follow after every header.
                For GrpN = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(GrpN) = CInt(FileStream.ReadLine())
                    CC.TB2_GroupDescription(GrpN) = FileStream.ReadLine()
                    CC.TB2_StartLowestFinal(GrpN) = FileStream.ReadLine()
                    CC.TB2_Processed(GrpN) = CBool(FileStream.ReadLine())
                Next GrpN

                For GrpN = 1 To CC.TB2_NumGroups
                    If MaxTPI < CC.TB2_NumTPIinGroups(GrpN) Then MaxTPI = CC.TB2_NumTPIinGroups(GrpN)
                Next GrpN

                ReDim CC.TB2_Pos(CC.TB2_NumGroups, MaxTPI)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, MaxTPI)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, MaxTPI)

                For GrpN = 1 To CC.TB2_NumGroups
                    For PosN = 1 To CC.TB2_NumTPIinGroups(GrpN)
                        CC.TB2_Pos(GrpN, PosN) = FileStream.ReadLine()
                        CC.TB2_Name(GrpN, PosN) = FileStream.ReadLine()
                        CC.TB2_Points(GrpN, PosN) = CDbl(FileStream.ReadLine())
                    Next PosN
                Next GrpN
            End If

            'Now for tie breaks of final.
            ws = FileStream.ReadLine()
            ' The final tie-break is read only for session LN. Its arrays use i1 and i3, which
            ' cover every session, so the final's heats and lines fit.
            ReDim CC.TBeF(i1)
            ReDim CC.TBeFPos(i1, i3)
            ReDim CC.TBeFGroup(i1, i3)
            For hn = 1 To CC.OssNumHeats(LN)
                ' Per heat: one flag line, then a position line and a group line for each line of
                ' that heat.
                CC.TBeF(hn) = CBool(FileStream.ReadLine())
                For LineN = 1 To CC.OssNumLines(LN, hn)
                    CC.TBeFPos(hn, LineN) = FileStream.ReadLine()
                    CC.TBeFGroup(hn, LineN) = FileStream.ReadLine()
                Next LineN
            Next hn

            'NowDo all the other GP_OSSData structure info. –
            ws = FileStream.ReadLine()
            CC.SesPreResCreated = CInt(FileStream.ReadLine())
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine())
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine())

            ' The semi-final population method is present in the file only when there is exactly
            ' one semi-final. Otherwise this line does not exist, and the next value read is the
            ' TPI ID type.
            If CC.NumSemiFinals = 1 Then
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine())
            End If
            CC.OSSTPIIDType = CInt(FileStream.ReadLine())

            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine())
            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine())
            CC.PosMode = Text2Boolean(FileStream.ReadLine())

            'Now bit about hat colors. 
            ws = FileStream.ReadLine()
            ReDim CC.OSSTPIHatColName(i3)
            ReDim CC.OSSTPIHatColShortCode(i3)
            ReDim CC.OSSTPIHatColor(i3)
            ' One hat colour is read per line slot, from 1 to i3. Each takes five lines: a name, a
            ' short code, then red, green and blue.
            For LineN = 1 To i3
                CC.OSSTPIHatColName(LineN) = FileStream.ReadLine()
                CC.OSSTPIHatColShortCode(LineN) = FileStream.ReadLine()
                With CC.OSSTPIHatColor(LineN)
                    ' Arguments are evaluated left to right, so the three ReadLine calls supply
                    ' red, green and blue in file order. Each value must lie from 0 to 255, or
                    ' Color.FromArgb throws.
                    CC.OSSTPIHatColor(LineN) = Color.FromArgb(CInt(FileStream.ReadLine()), CInt(FileStream.ReadLine()), CInt(FileStream.ReadLine()))
                End With
            Next LineN

            ws = FileStream.ReadLine()
            ' The array is always sized to i3, but its values are present in the file only when
            ' the flag read next is true.
            ReDim CC.OSSTPICustomID(i3)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine())
            If CC.OSSTPICustomIDUsed Then
                For LineN = 1 To i3
                    CC.OSSTPICustomID(LineN) = FileStream.ReadLine()
                Next LineN
            End If

            'Get values for race name overrides
            ws = FileStream.ReadLine()
            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine())
            ' Each override takes four lines, stored in columns 1 to 4. Row and column 0 stay
            ' unused.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            ' i1 serves here as the loop counter. Its earlier use as the maximum heat count has
            ' already ended.
            For i1 = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(i1, 1) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(i1, 2) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(i1, 3) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(i1, 4) = FileStream.ReadLine()
            Next i1

        End If

    End Sub

#End Region

End Module
