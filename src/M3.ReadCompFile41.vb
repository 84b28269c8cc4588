' Loads a competition saved in the 4.1.0 layout from an open text reader into CC. It reads one
' value per line, in a fixed order that must match the writer exactly. A read-only flag and a
' digit string come first; the digit string marks which forms were saved. Up to five blocks
' follow, and each is read only when its form flag is set: competition details, races, teams,
' pairs or individuals, the draw, and results. Counts read early size the arrays and bound the
' loops of later blocks, so every block depends on the values read before it.
Partial Public Module M3


    ''' <summary>
    ''' Reads strictly in sequence, and every ReadLine advances the stream. Skipping or reordering
    ''' any read shifts all later values into the wrong fields, and a CInt or CBool on a misaligned
    ''' line throws. CC is passed ByRef and its fields are assigned in place. sp_FormIsSaved is
    ''' shared state, overwritten here from the file.
    ''' </summary>
    Private Sub xReadCompFile41(ByVal FileStream As IO.StreamReader, ByRef CC As M13.CompetitionData)

        'version 4.1.0

        CC.Read_Only = CBool(FileStream.ReadLine)

        Dim sTemp As String
        Dim ci As Integer
        Dim ZahlForms As Integer
        Dim ZahlOssHSs As Integer
        Dim h, l As Integer
        Dim s As Integer
        Dim t As Integer
        Dim r As Integer
        Dim q As Integer
        Dim TotNumRaces As Integer
        Dim LF As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer
        Dim Cntf As Integer

        ci = 1

        ' Holds one character per form: digit 0 clears the flag and any other digit sets it. For
        ' example, "10110" with five forms marks forms 1, 3 and 4 as saved, so no lines of forms 2
        ' and 5 are present or read. The string needs at least sp_TotNumFormsInSlot digits.
        sTemp = FileStream.ReadLine
        For i = ci To sp_TotNumFormsInSlot
            If CInt(Mid(sTemp, i, 1)) = 0 Then
                sp_FormIsSaved(i) = False
            Else
                sp_FormIsSaved(i) = True
            End If

        Next i

        'Read saved Competition Form data into memory
        'form1.dat
        If sp_FormIsSaved(1) = True Then

            CC.CompID = FileStream.ReadLine
            CC.CompName = FileStream.ReadLine
            CC.CompPlace = FileStream.ReadLine
            CC.CompDate = FileStream.ReadLine
            CC.OneDayComp = CBool(FileStream.ReadLine)
            CC.CompType = FileStream.ReadLine
            CC.NumSessions = CInt(FileStream.ReadLine)
            CC.NumSemiFinals = CInt(FileStream.ReadLine)
            CC.NumFinals = CInt(FileStream.ReadLine)
            CC.UseMultiLguPrints = CBool(FileStream.ReadLine)
            CC.CompStartDate = FileStream.ReadLine
            CC.CompEndDate = FileStream.ReadLine

            ' TotNumRaces counts the session, semi-final and final entries, e.g. 3 + 2 + 1 = 6.
            ' Form2 uses it as the number of NumRaces values and race rows to read. It is set only
            ' here, so when form1 is not saved it stays 0 and the form2 race loops read nothing.
            TotNumRaces = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals

        End If
        ' Runs whether or not form1 was saved, using whatever counts CC already holds. LF is taken
        ' from CC.LastFinal after this call and bounds every per-entry loop in the results block.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        LF = CC.LastFinal

        'form2.dat
        If sp_FormIsSaved(2) = True Then

            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine)

            ' The file holds one race count per entry, then the maximum, then the race type, then
            ' the race names entry by entry, with NumRaces(i) names each. For example, counts 4
            ' and 3 give 7 name lines.
            For i = 1 To TotNumRaces
                CC.NumRaces(i) = CInt(FileStream.ReadLine)
            Next i

            CC.MaxNumRaces = CInt(FileStream.ReadLine)
            CC.RaceType = FileStream.ReadLine
            For i = 1 To TotNumRaces
                For j = 1 To CC.NumRaces(i)
                    CC.Races(i, j) = FileStream.ReadLine
                Next j
            Next i

            ' Recreates TB_Race with one used element, discarding its earlier contents, and fills
            ' it from a single line.
            ReDim CC.TB_Race(1)
            CC.TB_Race(1) = FileStream.ReadLine

        End If

        'form3.dat
        If sp_FormIsSaved(3) = True Then
            ' NumTPI sizes every array in the branch chosen by CC.CompType. A type other than
            ' Team, Pair or Ind reads no entry lines, which changes where the next form starts in
            ' the stream.
            CC.NumTPI = CInt(FileStream.ReadLine)
            Select Case CC.CompType
                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamRider(6, CC.NumTPI)
                    ReDim CC.TeamAge(6, CC.NumTPI)
                    ReDim CC.TeamPony(6, CC.NumTPI)
                    ReDim CC.TeamPhone(6, CC.NumTPI)
                    ReDim CC.TeamEmail(6, CC.NumTPI)
                    ReDim CC.TeamNumRiders(CC.NumTPI)
                    ReDim CC.TeamAddInfo(CC.NumTPI)
                    ' Each team takes 2 + 6×5 + 2 = 34 lines: name, colour, five fields for each
                    ' of six rider slots, rider count and extra info. All six slots are read even
                    ' when TeamNumRiders is lower.
                    For k = 1 To CC.NumTPI
                        CC.TeamName(k) = FileStream.ReadLine
                        CC.TeamColour(k) = FileStream.ReadLine
                        For j = 1 To 6
                            CC.TeamRider(j, k) = FileStream.ReadLine
                            CC.TeamAge(j, k) = FileStream.ReadLine
                            CC.TeamPony(j, k) = FileStream.ReadLine
                            CC.TeamPhone(j, k) = FileStream.ReadLine
                            CC.TeamEmail(j, k) = FileStream.ReadLine
                        Next j
                        CC.TeamNumRiders(k) = CInt(FileStream.ReadLine)
                        CC.TeamAddInfo(k) = FileStream.ReadLine
                    Next k
                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairRider(2, CC.NumTPI)
                    ReDim CC.PairAge(2, CC.NumTPI)
                    ReDim CC.PairPony(2, CC.NumTPI)
                    ReDim CC.PairPhone(2, CC.NumTPI)
                    ReDim CC.PairEmail(2, CC.NumTPI)
                    ReDim CC.PairAddInfo(CC.NumTPI)
                    ' Each pair takes 2 + 2×5 + 1 = 13 lines. Unlike teams, no rider count is
                    ' stored.
                    For k = 1 To CC.NumTPI
                        CC.PairName(k) = FileStream.ReadLine
                        CC.PairColour(k) = FileStream.ReadLine
                        For j = 1 To 2
                            CC.PairRider(j, k) = FileStream.ReadLine
                            CC.PairAge(j, k) = FileStream.ReadLine
                            CC.PairPony(j, k) = FileStream.ReadLine
                            CC.PairPhone(j, k) = FileStream.ReadLine
                            CC.PairEmail(j, k) = FileStream.ReadLine
                        Next j
                        CC.PairAddInfo(k) = FileStream.ReadLine
                    Next k
                Case "Ind"
                    ReDim CC.IndColour(CC.NumTPI)
                    ReDim CC.IndRider(CC.NumTPI)
                    ReDim CC.IndAge(CC.NumTPI)
                    ReDim CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI)
                    ReDim CC.IndEmail(CC.NumTPI)
                    ReDim CC.IndAddInfo(CC.NumTPI)
                    ' Each individual takes seven lines, starting with colour; there is no name
                    ' line.
                    For k = 1 To CC.NumTPI
                        CC.IndColour(k) = FileStream.ReadLine
                        CC.IndRider(k) = FileStream.ReadLine
                        CC.IndAge(k) = FileStream.ReadLine
                        CC.IndPony(k) = FileStream.ReadLine
                        CC.IndPhone(k) = FileStream.ReadLine
                        CC.IndEmail(k) = FileStream.ReadLine
                        CC.IndAddInfo(k) = FileStream.ReadLine
                    Next k
            End Select
        End If

        'form4.dat
        If sp_FormIsSaved(4) = True Then

            CC.MaxDefLines = CInt(FileStream.ReadLine)
            CC.MaxNumLines = CInt(FileStream.ReadLine)
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = CInt(FileStream.ReadLine)
            ' CChar keeps only the first character of the line. The IMGADraw mode adds one extra
            ' line here and one draw number per draw line below, so DrawMode must be read before
            ' both.
            CC.DrawValidationType = CChar(FileStream.ReadLine)
            If CC.DrawMode = "IMGADraw" Then CC.IMGADrawPartsDone = CInt(FileStream.ReadLine)
            ' NumHeats covers every entry up to LastFinal, but only entries spFirstSession to
            ' LastSession are read from the file. The rest keep their default of 0.
            ReDim CC.NumHeats(CC.LastFinal)
            For r = spFirstSession To CC.LastSession
                CC.NumHeats(r) = CInt(FileStream.ReadLine)
            Next r
            ' The heat dimension is the largest heat count over the first entry and all sessions.
            Dim MaxHeats As Integer = CC.NumHeats(1)
            For r = spFirstSession To CC.LastSession
                If MaxHeats < CC.NumHeats(r) Then MaxHeats = CC.NumHeats(r)
            Next r
            ' For example, sessions with 3 and 5 heats give MaxHeats 5, so NumLines is sized
            ' (LastFinal, 5). Each session reads exactly as many line counts as it has heats.
            ReDim CC.NumLines(CC.LastFinal, MaxHeats)
            For r = spFirstSession To CC.LastSession
                For h = 1 To CC.NumHeats(r)
                    CC.NumLines(r, h) = CInt(FileStream.ReadLine)
                Next h
            Next r
            ' The third dimension is the global GP_MaxNumLines rather than a count from the file,
            ' so each NumLines value read above has to fit within it.
            ReDim CC.DrawNumber(CC.LastFinal, MaxHeats, GP_MaxNumLines)
            ReDim CC.DrawName(CC.LastFinal, MaxHeats, GP_MaxNumLines)
            For r = spFirstSession To CC.LastSession
                For h = 1 To CC.NumHeats(r)
                    For l = 1 To CC.NumLines(r, h)
                        ' In IMGADraw mode each draw line is two file lines, number then name;
                        ' otherwise it is only the name.
                        If CC.DrawMode = "IMGADraw" Then CC.DrawNumber(r, h, l) = FileStream.ReadLine
                        CC.DrawName(r, h, l) = FileStream.ReadLine
                    Next l
                Next h
            Next r

        End If
        'form5.dat
        If sp_FormIsSaved(5) = True Then

            ' ZahlForms and LF both hold CC.LastFinal. TotNumRaces is reset here and reused below
            ' as the largest race count of any entry. m becomes the largest line count of any
            ' entry and heat.
            ZahlForms = CC.LastFinal
            ZahlOssHSs = 0
            TotNumRaces = 0
            m = 0

            ' Every section of this block starts with one line that is read into sTemp and not
            ' used. Each such read is needed to keep the following values aligned.
            sTemp = FileStream.ReadLine
            CC.OssStatus = CInt(FileStream.ReadLine)

            'get OssNumHeats()
            sTemp = FileStream.ReadLine
            ReDim CC.OssNumHeats(ZahlForms)
            For i = 1 To LF
                CC.OssNumHeats(i) = CInt(FileStream.ReadLine)
            Next i
            ' ZahlOssHSs becomes the largest heat count over all entries, e.g. counts 2, 4 and 1
            ' give 4. It is the heat dimension of every per-heat array below.
            For Cntf = 1 To ZahlForms
                If ZahlOssHSs < CC.OssNumHeats(Cntf) Then ZahlOssHSs = CC.OssNumHeats(Cntf)
            Next Cntf
            'get OssNumRaces()
            sTemp = FileStream.ReadLine
            ReDim CC.OssNumRaces(ZahlForms)
            For j = 1 To LF
                CC.OssNumRaces(j) = CInt(FileStream.ReadLine)
            Next j
            For Cntf = 1 To ZahlForms
                If TotNumRaces < CC.OssNumRaces(Cntf) Then TotNumRaces = CC.OssNumRaces(Cntf)
            Next Cntf
            'get OssNumLines()
            sTemp = FileStream.ReadLine
            ReDim CC.OssNumLines(ZahlForms, ZahlOssHSs)
            For i = 1 To LF
                For h = 1 To CC.OssNumHeats(i)
                    CC.OssNumLines(i, h) = CInt(FileStream.ReadLine)
                Next h
            Next i
            For Cntf = 1 To ZahlForms
                For h = 1 To CC.OssNumHeats(Cntf)
                    If m < CC.OssNumLines(Cntf, h) Then m = CC.OssNumLines(Cntf, h)
                Next h
            Next Cntf
            'get OssHS()
            sTemp = FileStream.ReadLine
            ReDim CC.OssHS(ZahlForms, ZahlOssHSs)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    ' Converts each heat's line with String2HS.
                    CC.OssHS(r, h) = String2HS(FileStream.ReadLine)
                Next h
            Next r
            'get OssRaces()
            sTemp = FileStream.ReadLine
            ' Sizes the rows to the largest race count, but each entry reads only its own
            ' OssNumRaces(r) names.
            ReDim CC.OssRaces(ZahlForms, TotNumRaces)
            For r = 1 To LF
                For q = 1 To CC.OssNumRaces(r)
                    CC.OssRaces(r, q) = FileStream.ReadLine
                Next q
            Next r
            'get OssNumTPI()
            sTemp = FileStream.ReadLine
            ReDim CC.OssNumTPI(ZahlForms)
            For r = 1 To LF
                CC.OssNumTPI(r) = CInt(FileStream.ReadLine)
            Next r
            'get OssDraw()
            sTemp = FileStream.ReadLine
            ReDim CC.OssDraw(ZahlForms, ZahlOssHSs, m)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For l = 1 To CC.OssNumLines(r, h)
                        CC.OssDraw(r, h, l) = FileStream.ReadLine
                    Next l
                Next h
            Next r
            'get OssRRE and OssRRS
            sTemp = FileStream.ReadLine
            ' Race results come as pairs of lines, the RRE value then the RRS value, nested by
            ' entry, heat, race and line. An entry with 2 heats, 3 races and 5 lines per heat
            ' contributes 2×3×5×2 = 60 lines.
            ReDim CC.OssRRE(ZahlForms, ZahlOssHSs, TotNumRaces, m)
            ReDim CC.OssRRS(ZahlForms, ZahlOssHSs, TotNumRaces, m)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For q = 1 To CC.OssNumRaces(r)
                        For l = 1 To CC.OssNumLines(r, h)
                            CC.OssRRE(r, h, q, l) = FileStream.ReadLine
                            CC.OssRRS(r, h, q, l) = FileStream.ReadLine
                        Next l
                    Next q
                Next h
            Next r
            'get OssUsePP
            sTemp = FileStream.ReadLine
            ReDim CC.OssUsePP(ZahlForms, ZahlOssHSs)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    CC.OssUsePP(r, h) = CBool(FileStream.ReadLine)
                Next h
            Next r

            'get OssPP()
            sTemp = FileStream.ReadLine
            ReDim CC.OssPP(ZahlForms, ZahlOssHSs, m)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For l = 1 To CC.OssNumLines(r, h)
                        CC.OssPP(r, h, l) = FileStream.ReadLine
                    Next l
                Next h
            Next r
            'get OssTotal,OssCF(),OssGT(),OssPos()
            sTemp = FileStream.ReadLine
            ' Reads four lines per draw line, in the order Total, CF, GT, Pos.
            ReDim CC.OssTotal(ZahlForms, ZahlOssHSs, m)
            ReDim CC.OssCF(ZahlForms, ZahlOssHSs, m)
            ReDim CC.OssGT(ZahlForms, ZahlOssHSs, m)
            ReDim CC.OssPos(ZahlForms, ZahlOssHSs, m)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For l = 1 To CC.OssNumLines(r, h)
                        CC.OssTotal(r, h, l) = FileStream.ReadLine
                        CC.OssCF(r, h, l) = FileStream.ReadLine
                        CC.OssGT(r, h, l) = FileStream.ReadLine
                        CC.OssPos(r, h, l) = FileStream.ReadLine
                    Next l
                Next h
            Next r
            'get OssTPIName(),OssTPIColour(),OssTPIRiderName,OssTPIPonyName()
            sTemp = FileStream.ReadLine
            ' The name, colour, rider and pony arrays are sized only from the TPI count of the
            ' first entry, with 6, 2 or 1 rider columns for Team, Pair or Ind. Any other CompType
            ' leaves the rider and pony arrays as they were and reads only name and colour per
            ' TPI.
            ReDim CC.OssTPIName(CC.OssNumTPI(1))
            ReDim CC.OssTPIColour(CC.OssNumTPI(1))
            Select Case CC.CompType
                Case "Team"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 6)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 6)
                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 2)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 2)
                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 1)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 1)
            End Select
            For i = 1 To CC.OssNumTPI(1)
                CC.OssTPIName(i) = FileStream.ReadLine
                CC.OssTPIColour(i) = FileStream.ReadLine
                Select Case CC.CompType
                    Case "Team"
                        For j = 1 To 6
                            CC.OssTPIRiderName(i, j) = FileStream.ReadLine
                            CC.OssTPIPonyName(i, j) = FileStream.ReadLine
                        Next j
                    Case "Pair"
                        For j = 1 To 2
                            CC.OssTPIRiderName(i, j) = FileStream.ReadLine
                            CC.OssTPIPonyName(i, j) = FileStream.ReadLine
                        Next j
                    Case "Ind"
                        CC.OssTPIRiderName(i, 1) = FileStream.ReadLine
                        CC.OssTPIPonyName(i, 1) = FileStream.ReadLine
                End Select
            Next i
            'get TBF Overall Ranking Results
            sTemp = FileStream.ReadLine
            ' n is reset before each tie-break, so it holds only that tie-break's largest group
            ' size.
            n = 0
            'get Tie Break1 results
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine)
            ' When the flag is false, no further TB1 lines follow and the next line read is the
            ' one skipped before TB2. Otherwise the file holds the status, the group count and one
            ' size per group. Then come three lines per member, group by group: position, name and
            ' points, with points converted by CDbl.
            If CC.TB1_Exists = True Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine)
                CC.TB1_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For t = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(t) = CInt(FileStream.ReadLine)
                Next t
                For t = 1 To CC.TB1_NumGroups
                    If n < CC.TB1_NumTPIinGroups(t) Then n = CC.TB1_NumTPIinGroups(t)
                Next t
                ' Groups of 3, 5 and 4 members give n = 5, so the arrays are (3, 5). Shorter
                ' groups leave their upper slots at default.
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, n)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, n)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, n)
                For t = 1 To CC.TB1_NumGroups
                    For s = 1 To CC.TB1_NumTPIinGroups(t)
                        CC.TB1_Pos(t, s) = FileStream.ReadLine
                        CC.TB1_Name(t, s) = FileStream.ReadLine
                        CC.TB1_Points(t, s) = CDbl(FileStream.ReadLine)
                    Next s
                Next t
            End If
            'get Tie Break2 results
            sTemp = FileStream.ReadLine
            n = 0
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists = True Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Each TB2 group has four header lines: size, description, start-lowest-final
                ' value and processed flag. Member lines begin only after the headers of all
                ' groups.
                For t = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(t) = CInt(FileStream.ReadLine)
                    CC.TB2_GroupDescription(t) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(t) = FileStream.ReadLine
                    CC.TB2_Processed(t) = CBool(FileStream.ReadLine)
                Next t
                For t = 1 To CC.TB2_NumGroups
                    If n < CC.TB2_NumTPIinGroups(t) Then n = CC.TB2_NumTPIinGroups(t)
                Next t
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, n)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, n)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, n)
                For t = 1 To CC.TB2_NumGroups
                    For s = 1 To CC.TB2_NumTPIinGroups(t)
                        CC.TB2_Pos(t, s) = FileStream.ReadLine
                        CC.TB2_Name(t, s) = FileStream.ReadLine
                        CC.TB2_Points(t, s) = CDbl(FileStream.ReadLine)
                    Next s
                Next t
            End If
            'get TBF and TBFPos() and TBFGroup()
            sTemp = FileStream.ReadLine
            ' TBeF data is read only for the last entry LF, but the arrays are sized by the
            ' largest heat and line counts of all entries. Each heat gives one flag line, then two
            ' lines per draw line: position then group.
            ReDim CC.TBeF(ZahlOssHSs)
            ReDim CC.TBeFPos(ZahlOssHSs, m)
            ReDim CC.TBeFGroup(ZahlOssHSs, m)
            For h = 1 To CC.OssNumHeats(LF)
                CC.TBeF(h) = CBool(FileStream.ReadLine)
                For l = 1 To CC.OssNumLines(LF, h)
                    CC.TBeFPos(h, l) = FileStream.ReadLine
                    CC.TBeFGroup(h, l) = FileStream.ReadLine
                Next l
            Next h
            'get OssOSP
            sTemp = FileStream.ReadLine
            ' These three lines follow one skipped line and are always present when form5 is
            ' saved.
            CC.SesPreResCreated = CInt(FileStream.ReadLine)
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)

            'get TPI-rider custom ID's
            ReDim CC.OSSTPICustomID(m)
            ' The ID type and the used flag are always read. The m custom IDs follow only when the
            ' flag is true, so their count comes from the largest line count found above, not from
            ' any TPI count.
            CC.OSSTPIIDType = CInt(FileStream.ReadLine)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed = True Then
                For l = 1 To m
                    CC.OSSTPICustomID(l) = FileStream.ReadLine
                Next l
            End If


            'get Race Name Overrides
            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine)
            ' Reads four lines per override, and column 0 and row 0 are left at default. A count
            ' of 0 reads nothing more but still leaves a (0, 4) array.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For i = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(i, 1) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i, 2) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i, 3) = FileStream.ReadLine
                CC.RaceNameOverrideInfo(i, 4) = FileStream.ReadLine
            Next i

        End If

    End Sub

End Module
