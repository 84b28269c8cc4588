Partial Public Module M3

    ''' <summary>
    ''' Reads one competition file strictly line by line and copies each value into CC (passed
    ''' ByRef) and into the module-level sp_FormIsSaved and sp_FormHasMandentoryData arrays. The
    ''' order of ReadLine calls is the file format. Every section after the form flags is read only
    ''' when its form is flagged as saved, so one missing or extra line shifts every later value.
    ''' Text lines are assigned straight to typed fields, so any conversion error raises an
    ''' exception that is not caught here.
    ''' </summary>
    Private Sub xReadCompFile460(ByVal FileStream As System.IO.StreamReader, ByRef CC As M13.CompetitionData)
        'Overall Changes to file structure:
        'It no longer reads Slot settings.

        Dim FileID As String
        Dim FileLine As String
        Dim s1, s3, TS1, TS2 As String
        Dim I, J, K, L, s2, Ss As Integer
        Dim Scn As String
        Dim TotNumRaces, TotNumGroups, TotNumTBRaces, TotNumRidersInTeam, TotNumRidersInPair As Integer
        Dim iSes, SS1, SS2, SS3, SS4, SS5 As Integer  'Scratch Variables.
        Dim MaxNumHeats, MaxNumLines, TotNumSessions, LastFormInSeq As Integer
        Dim TBx, Pc, tp, z, Tpi As Integer
        Dim ts As String
        Dim SS6, SS7, SS8 As Integer  'Scratch Variables.
        Dim SES1, SES2, SES3, FIN1, FIN2 As String
        Dim i2 As Integer
        Dim Temp_AR, Temp_AP As String

        ' The first two lines always come first: the read-only marker, then a string of one digit
        ' per form giving its saved state.
        CC.Read_Only = FileStream.ReadLine()
        FileLine = FileStream.ReadLine()

        For I = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(FileLine, I, 1)) = 0 Then
                sp_FormIsSaved(I) = False
            Else
                sp_FormIsSaved(I) = True
            End If
        Next I

        ' The third line uses the same one-digit-per-form layout, here for the mandatory-data
        ' flags. It only fills row 1 of sp_FormHasMandentoryData.
        FileLine = FileStream.ReadLine()

        For I = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(FileLine, I, 1)) = 0 Then
                sp_FormHasMandentoryData(1, I) = False
            Else
                sp_FormHasMandentoryData(1, I) = True
            End If
        Next I

        ' Form 1 holds twelve fixed scalar lines in this exact order. When the form is not saved,
        ' none of them are consumed and TotNumSessions stays 0, so every later loop bounded by it
        ' runs zero times.
        If sp_FormIsSaved(1) Then
            CC.CompID = FileStream.ReadLine()
            CC.CompName = FileStream.ReadLine()
            CC.CompPlace = FileStream.ReadLine()
            CC.CompDate = FileStream.ReadLine()
            CC.OneDayComp = FileStream.ReadLine()
            CC.CompType = FileStream.ReadLine()
            CC.NumSessions = FileStream.ReadLine()
            CC.NumSemiFinals = FileStream.ReadLine()
            CC.NumFinals = FileStream.ReadLine()
            CC.UseMultiLguPrints = FileStream.ReadLine()
            CC.CompStartDate = FileStream.ReadLine()
            CC.CompEndDate = FileStream.ReadLine()
            ' Counts sessions, semi-finals and finals together. For example, 3 sessions, 1
            ' semi-final and 2 finals give 6.
            TotNumSessions = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If

        ' The three counts are passed on here. LastFormInSeq is then copied from CC.LastFinal, so
        ' it holds whatever value CC.LastFinal has once this call returns. Many loops in form 5
        ' and later use it as their upper bound.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        LastFormInSeq = CC.LastFinal

        'This is normally read in Slot Data, but has been moved if form 2 not saved.
        CC.UpperLeftLogo = FileStream.ReadLine()
        ' Both logo lines are consumed whatever the form flags say, so they always sit between the
        ' form 1 block and the form 2 block.
        CC.UpperRightLogo = FileStream.ReadLine()

        '*************************************************************************************
        If sp_FormIsSaved(2) Then
            ' In form 2, one race count line per session slot (sessions, semi-finals and finals)
            ' comes before the race names. Each count then sets how many race lines that slot owns
            ' in the nested loop below.
            CC.SpecifyRacesIndividualy = FileStream.ReadLine()
            For I = 1 To TotNumSessions
                CC.NumRaces(I) = FileStream.ReadLine()
            Next
            CC.MaxNumRaces = FileStream.ReadLine()
            CC.RaceType = FileStream.ReadLine()

            For I = 1 To TotNumSessions
                For Pc = 1 To CC.NumRaces(I)
                    CC.Races(I, Pc) = FileStream.ReadLine()
                Next Pc
            Next I

            For I = CC.NumSessions + CC.NumSemiFinals + 1 To TotNumSessions
                CC.AfinalOnly(I, 0) = FileStream.ReadLine()
                If CC.AfinalOnly(I, 0) Then
                    For J = 1 To CC.NumRaces(I)
                        CC.AfinalOnly(I, J) = FileStream.ReadLine()
                    Next J
                End If
            Next I

            CC.NumTBRaces = FileStream.ReadLine()
            ' The array is sized by the count just read and filled from index 1. A count of 0
            ' leaves only index 0 and reads no race lines.
            ReDim CC.TB_Race(CC.NumTBRaces)

            For TBx = 1 To CC.NumTBRaces
                CC.TB_Race(TBx) = FileStream.ReadLine()
            Next TBx

            CC.UseSwapRacesInEvenHeats = FileStream.ReadLine()
            ' The per-session swap lines exist only when the stored value is greater than 0.
            ' Otherwise the next line already belongs to the following section.
            If CC.UseSwapRacesInEvenHeats > 0 Then
                For I = 1 To TotNumSessions
                    CC.SwapRacesInThisSession(I) = FileStream.ReadLine()
                Next I
            End If
        End If

        '*************************************************************************************
        If sp_FormIsSaved(3) Then
            CC.NumTPI = FileStream.ReadLine()
            CC.UseNationalFlags = FileStream.ReadLine()

            ' The competition type chooses both the array shapes and how many lines each
            ' participant takes. Ind uses 11 lines, Pair uses 2 + 2×9 + 1 = 21 lines, and Team
            ' uses 3 + 6×8 + 2 = 53 lines. Any other type value consumes no participant lines.
            Select Case CC.CompType 'Read TPI Data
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

                    For Tpi = 1 To CC.NumTPI
                        CC.IndColour(Tpi) = FileStream.ReadLine()
                        CC.IndRider(Tpi) = FileStream.ReadLine()
                        CC.IndNationality(Tpi) = FileStream.ReadLine()
                        CC.IndAge(Tpi) = FileStream.ReadLine()
                        CC.IndPony(Tpi) = FileStream.ReadLine()
                        CC.IndPhone(Tpi) = FileStream.ReadLine()
                        CC.IndEmail(Tpi) = FileStream.ReadLine()
                        CC.IndGuardianName(Tpi) = FileStream.ReadLine()
                        CC.IndGuardianPhone(Tpi) = FileStream.ReadLine()
                        CC.IndGuardianEmail(Tpi) = FileStream.ReadLine()
                        CC.IndAddInfo(Tpi) = FileStream.ReadLine()
                    Next Tpi

                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ' Pair rider data is indexed by participant and rider 1 or 2, while name,
                    ' colour and additional info are stored once per pair.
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

                    For Tpi = 1 To CC.NumTPI
                        CC.PairName(Tpi) = FileStream.ReadLine()
                        CC.PairColour(Tpi) = FileStream.ReadLine()
                        ' For each rider, the file order is rider, nationality, age, pony, phone,
                        ' email, then the three guardian lines. Nationality comes second here, but
                        ' first in the ReDim list above.
                        For J = 1 To 2
                            CC.PairRider(Tpi, J) = FileStream.ReadLine()
                            CC.PairNationality(Tpi, J) = FileStream.ReadLine()
                            CC.PairAge(Tpi, J) = FileStream.ReadLine()
                            CC.PairPony(Tpi, J) = FileStream.ReadLine()
                            CC.PairPhone(Tpi, J) = FileStream.ReadLine()
                            CC.PairEmail(Tpi, J) = FileStream.ReadLine()
                            CC.PairGuardianName(Tpi, J) = FileStream.ReadLine()
                            CC.PairGuardianPhone(Tpi, J) = FileStream.ReadLine()
                            CC.PairGuardianEmail(Tpi, J) = FileStream.ReadLine()
                        Next J
                        CC.PairAddInfo(Tpi) = FileStream.ReadLine()
                    Next Tpi

                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamNationality(CC.NumTPI)
                    ' Team rows always hold six rider slots. All six are read even when
                    ' TeamNumRiders, which is read after them, is smaller.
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

                    ' Team nationality is a single value per team, unlike Pair, where each rider
                    ' has one.
                    For Tpi = 1 To CC.NumTPI
                        CC.TeamName(Tpi) = FileStream.ReadLine()
                        CC.TeamColour(Tpi) = FileStream.ReadLine()
                        CC.TeamNationality(Tpi) = FileStream.ReadLine()
                        For J = 1 To 6
                            CC.TeamRider(Tpi, J) = FileStream.ReadLine()
                            CC.TeamAge(Tpi, J) = FileStream.ReadLine()
                            CC.TeamPony(Tpi, J) = FileStream.ReadLine()
                            CC.TeamPhone(Tpi, J) = FileStream.ReadLine()
                            CC.TeamEmail(Tpi, J) = FileStream.ReadLine()
                            CC.TeamGuardianName(Tpi, J) = FileStream.ReadLine()
                            CC.TeamGuardianPhone(Tpi, J) = FileStream.ReadLine()
                            CC.TeamGuardianEmail(Tpi, J) = FileStream.ReadLine()
                        Next J
                        CC.TeamNumRiders(Tpi) = FileStream.ReadLine()
                        CC.TeamAddInfo(Tpi) = FileStream.ReadLine()
                    Next Tpi

            End Select
        End If

        '*************************************************************************************
        If sp_FormIsSaved(4) Then
            ' In form 4, the IMGADraw mode adds one extra scalar here, and one extra number line
            ' per draw entry further down.
            CC.MaxDefLines = FileStream.ReadLine()
            CC.MaxNumLines = FileStream.ReadLine()
            CC.DrawMode = FileStream.ReadLine()
            CC.DrawQuality = FileStream.ReadLine()
            CC.DrawValidationType = FileStream.ReadLine()

            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = FileStream.ReadLine()
            End If
            'Read Num Heats
            ReDim CC.NumHeats(CC.LastFinal)
            ' MaxNumHeats starts at 0 and is raised to the largest heat count read. It then sets
            ' the second dimension of NumLines and the draw arrays.
            For I = spFirstSession To CC.LastSession
                CC.NumHeats(I) = FileStream.ReadLine()
                If MaxNumHeats < CC.NumHeats(I) Then MaxNumHeats = CC.NumHeats(I)
            Next I
            'Read Num Lines
            ReDim CC.NumLines(CC.LastFinal, MaxNumHeats)
            For I = spFirstSession To CC.LastSession
                For J = 1 To CC.NumHeats(I)
                    CC.NumLines(I, J) = FileStream.ReadLine()
                Next J
            Next I
            'Read Draws
            ReDim CC.DrawNumber(CC.NumSessions, MaxNumHeats, GP_MaxNumLines)
            ReDim CC.DrawName(CC.NumSessions, MaxNumHeats, GP_MaxNumLines)
            ReDim CC.DrawFlag(CC.NumSessions, MaxNumHeats, GP_MaxNumLines)
            ' Each draw entry takes 3 lines in IMGADraw mode (number, name, flag) and 2 lines
            ' otherwise. For example, a heat with 6 lines uses 18 or 12 lines of the file.
            For I = spFirstSession To CC.LastSession
                For J = 1 To CC.NumHeats(I)
                    For K = 1 To CC.NumLines(I, J)
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(I, J, K) = FileStream.ReadLine()
                        End If
                        CC.DrawName(I, J, K) = FileStream.ReadLine()
                        CC.DrawFlag(I, J, K) = FileStream.ReadLine()
                    Next K
                Next J
            Next I
            'Read Parties
            ReDim CC.AssistantRefereesType(3)
            ReDim CC.ArenaPartyType(3)
            ' Three pairs are read with the two kinds interleaved: assistant referee type, then
            ' arena party type, then the next pair.
            For I = 1 To 3
                CC.AssistantRefereesType(I) = FileStream.ReadLine()
                CC.ArenaPartyType(I) = FileStream.ReadLine()
            Next I
        End If 'End of Form 4

        '*************************************************************************************
        If sp_FormIsSaved(5) Then
            ' The form 5 arrays use TotNumRaces (CC.LastFinal) for the first dimension. SS2, SS3
            ' and SS4 track the largest heat count, races per heat and lines per heat. They are
            ' reset here and grown as each block is read, and the later ReDim statements use them
            ' as sizes.
            TotNumRaces = CC.LastFinal
            SS2 = 0
            SS3 = 0
            SS4 = 0

            ' Lines stored into FileLine in this section are label lines that are read only to
            ' move past them. Each data block below is preceded by one.
            FileLine = FileStream.ReadLine()

            'Read OsxStatus()
            CC.OssStatus = FileStream.ReadLine()
            FileLine = FileStream.ReadLine()

            ReDim CC.OssNumHeats(TotNumRaces)
            For I = 1 To LastFormInSeq   'PG_AvailableHeats
                CC.OssNumHeats(I) = FileStream.ReadLine()
            Next I

            ' SS2 becomes the largest number of heats in any slot. For example, heat counts of 2,
            ' 3 and 1 give 3, which is then the second dimension of most per-heat arrays.
            For SS1 = 1 To TotNumRaces
                If SS2 < CC.OssNumHeats(SS1) Then
                    SS2 = CC.OssNumHeats(SS1)
                End If
            Next

            FileLine = FileStream.ReadLine()

            'Old versions stored OssNumRaces as a single value.
            'However, this was replaced  by one that gave a value for each heat
            'However, in version 455 a new method for defining this was added that allowed
            'individual species for each heat in a race. This would render data entered
            'in earlier versions useless. To avoid this, when reading the competition
            'file is read, and from version 456 to 460, ignore one line if this exists
            'and in version 460, the value is read regardless of what it is.

            ReDim CC.OsxNumRaces(TotNumRaces, SS2)
            For I = 1 To TotNumSessions 'Automatically excludes TBs
                For J = 1 To CC.OssNumHeats(I)
                    CC.OsxNumRaces(I, J) = FileStream.ReadLine()
                Next J
            Next I

            ' SS3 becomes the largest race count in any single heat and is the race dimension of
            ' OssRS, OsxRaces and the result arrays.
            SS3 = 0
            For I = 1 To TotNumRaces
                For J = 1 To CC.OssNumHeats(I)
                    If SS3 < CC.OsxNumRaces(I, J) Then
                        SS3 = CC.OsxNumRaces(I, J)
                    End If
                Next
            Next

            FileLine = FileStream.ReadLine()

            ' Only in auto-test mode is the label line checked, by its first nine characters. A
            ' mismatch shows a message box, but reading continues from the same position.
            If tpAutoTest Then
                If Left(FileLine, 9) <> "Num Lines" Then
                    MsgBox("Out Of Sync at Num Lines.")
                End If
            End If

            ReDim CC.OssNumLines(TotNumRaces, SS2)
            For I = 1 To LastFormInSeq 'PG_AvailableHeats
                For J = 1 To CC.OssNumHeats(I)
                    CC.OssNumLines(I, J) = FileStream.ReadLine()
                Next J
            Next I

            ' SS4 becomes the largest line count in any heat. It sizes the per-line arrays and
            ' also the hat colour and custom ID lists further down.
            For SS1 = 1 To TotNumRaces
                For J = 1 To CC.OssNumHeats(SS1)
                    If SS4 < CC.OssNumLines(SS1, J) Then
                        SS4 = CC.OssNumLines(SS1, J)
                    End If
                Next J
            Next SS1

            FileLine = FileStream.ReadLine()
            ReDim CC.OssHS(TotNumRaces, SS2)
            For I = 1 To LastFormInSeq  'PG_AvailableHeats
                For J = 1 To CC.OssNumHeats(I)
                    ' Each heat-status text line is passed through String2HS before it is stored.
                    CC.OssHS(I, J) = String2HS(FileStream.ReadLine())
                Next J
            Next I

            FileLine = FileStream.ReadLine()
            ReDim CC.OssRS(TotNumRaces, SS2, SS3)
            For I = 1 To LastFormInSeq  'PG_AvailableHeats
                For J = 1 To CC.OssNumHeats(I)
                    For iSes = 1 To CC.OsxNumRaces(I, J)
                        CC.OssRS(I, J, iSes) = String2RS(FileStream.ReadLine())
                    Next iSes
                Next J
            Next I

            FileLine = FileStream.ReadLine()
            ReDim CC.OsxAdvancedRacesMode(TotNumRaces)
            For I = 1 To TotNumSessions 'Automatic exclude TB.
                CC.OsxAdvancedRacesMode(I) = FileStream.ReadLine()
            Next I

            FileLine = FileStream.ReadLine()

            ' When advanced mode is off for a slot, the file holds only heat 1's race list. Each
            ' later heat copies heat 1's entries, up to its own race count. For example, with 3
            ' heats of 4 races, only 4 lines are read and heats 2 and 3 reuse them. In advanced
            ' mode, every heat's races are read separately.
            ReDim CC.OsxRaces(TotNumRaces, SS2, SS3)
            For SS1 = 1 To LastFormInSeq
                If CC.OsxAdvancedRacesMode(SS1) = False Then
                    For iSes = 1 To CC.OsxNumRaces(SS1, 1)
                        CC.OsxRaces(SS1, 1, iSes) = FileStream.ReadLine()
                    Next iSes
                    For I = 2 To CC.OssNumHeats(SS1)
                        For iSes = 1 To CC.OsxNumRaces(SS1, I)
                            CC.OsxRaces(SS1, I, iSes) = CC.OsxRaces(SS1, 1, iSes)
                        Next iSes
                    Next I
                Else
                    For I = 1 To CC.OssNumHeats(SS1)
                        For iSes = 1 To CC.OsxNumRaces(SS1, I)
                            CC.OsxRaces(SS1, I, iSes) = FileStream.ReadLine()
                        Next iSes
                    Next I
                End If
            Next SS1

            FileLine = FileStream.ReadLine()
            ReDim CC.OssNumTPI(TotNumRaces)
            For I = 1 To LastFormInSeq
                CC.OssNumTPI(I) = FileStream.ReadLine()
            Next I

            FileLine = FileStream.ReadLine()
            ReDim CC.OssDraw(TotNumRaces, SS2, SS4)
            For I = 1 To LastFormInSeq
                For J = 1 To CC.OssNumheats(I)
                    For K = 1 To CC.OssNumLines(I, J)
                        CC.OssDraw(I, J, K) = FileStream.ReadLine()
                    Next K
                Next J
            Next I

            FileLine = FileStream.ReadLine()
            ' Result lines are nested by slot, heat, race and line, with RRE and RRS alternating.
            ' A heat with 2 races and 5 lines takes 2 × 5 × 2 = 20 lines.
            ReDim CC.OssRRE(TotNumRaces, SS2, SS3, SS4)
            ReDim CC.OssRRS(TotNumRaces, SS2, SS3, SS4)
            For I = 1 To LastFormInSeq
                For J = 1 To CC.OssNumheats(I)
                    For iSes = 1 To CC.OsxNumRaces(I, J)
                        For K = 1 To CC.OssNumLines(I, J)
                            CC.OssRRE(I, J, iSes, K) = FileStream.ReadLine()
                            CC.OssRRS(I, J, iSes, K) = FileStream.ReadLine()
                        Next K
                    Next iSes
                Next J
            Next I

            FileLine = FileStream.ReadLine()
            CC.TotalsOnly = Text2Boolean(FileStream.ReadLine())
            ' OssTRRE is always reallocated, which clears it, but it is filled only when the
            ' totals-only flag is set. Otherwise no lines are consumed for it.
            ReDim CC.OssTRRE(TotNumRaces, SS2, SS4)
            If CC.TotalsOnly Then
                For I = 1 To LastFormInSeq
                    For J = 1 To CC.OssNumheats(I)
                        For K = 1 To CC.OssNumLines(I, J)
                            CC.OssTRRE(I, J, K) = FileStream.ReadLine()
                        Next K
                    Next J
                Next I
            End If

            FileLine = FileStream.ReadLine()
            ReDim CC.OssUsePP(TotNumRaces, SS2)
            For I = 1 To LastFormInSeq  'PG_AvailableHeats
                For J = 1 To CC.OssNumheats(I)
                    CC.OssUsePP(I, J) = FileStream.ReadLine()
                Next J
            Next I

            FileLine = FileStream.ReadLine()
            ReDim CC.OssPP(TotNumRaces, SS2, SS4)
            For I = 1 To LastFormInSeq  'PG_AvailableHeats
                For J = 1 To CC.OssNumheats(I)
                    For K = 1 To CC.OssNumLines(I, J)
                        CC.OssPP(I, J, K) = FileStream.ReadLine()
                    Next
                Next J
            Next I

            'Read Total
            'Read CF
            'Read Global Total
            'Read POsition
            FileLine = FileStream.ReadLine()
            ' Each line of each heat carries four consecutive values: total, CF, GT, then
            ' position.
            ReDim CC.OssTotal(TotNumRaces, SS2, SS4)
            ReDim CC.OssCF(TotNumRaces, SS2, SS4)
            ReDim CC.OssGT(TotNumRaces, SS2, SS4)
            ReDim CC.OssPos(TotNumRaces, SS2, SS4)
            For I = 1 To LastFormInSeq  'PG_AvailableHeats
                For J = 1 To CC.OssNumheats(I)
                    For K = 1 To CC.OssNumLines(I, J)
                        CC.OssTotal(I, J, K) = FileStream.ReadLine()
                        CC.OssCF(I, J, K) = FileStream.ReadLine()
                        CC.OssGT(I, J, K) = FileStream.ReadLine()
                        CC.OssPos(I, J, K) = FileStream.ReadLine()
                    Next
                Next J
            Next I

            FileLine = FileStream.ReadLine()
            ' The second participant list takes 2 lines plus 2 per rider slot. That is 14 lines
            ' for Team, 6 for Pair and 4 for Ind. A type not listed leaves the rider arrays
            ' unallocated here.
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

            For Tpi = 1 To CC.TotNumTPIs
                CC.OssTPIName(Tpi) = FileStream.ReadLine()
                CC.OssTPIColour(Tpi) = FileStream.ReadLine()
                Select Case CC.CompType
                    Case "Team"
                        For J = 1 To 6
                            CC.OssTPIRiderName(Tpi, J) = FileStream.ReadLine()
                            CC.OssTPIPonyName(Tpi, J) = FileStream.ReadLine()
                        Next J
                    Case "Pair"
                        For J = 1 To 2
                            CC.OssTPIRiderName(Tpi, J) = FileStream.ReadLine()
                            CC.OssTPIPonyName(Tpi, J) = FileStream.ReadLine()
                        Next J
                    Case "Ind"
                        CC.OssTPIRiderName(Tpi, 1) = FileStream.ReadLine()
                        CC.OssTPIPonyName(Tpi, 1) = FileStream.ReadLine()
                End Select
            Next Tpi

            FileLine = FileStream.ReadLine()
            ' The two TB blocks share one layout: an existence flag, and if it is set, a status, a
            ' group count, four header lines per group, then three lines per participant in each
            ' group. SS5 is reset before each block, so the widths of the two blocks are
            ' independent.
            SS5 = 0
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine())
            If CC.TB1_Exists Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine())
                CC.TB1_NumGroups = FileStream.ReadLine()
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                ReDim CC.TB1_GroupDescription(CC.TB1_NumGroups)
                ReDim CC.TB1_StartLowestFinal(CC.TB1_NumGroups)
                ReDim CC.TB1_Processed(CC.TB1_NumGroups)
                For TotNumGroups = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(TotNumGroups) = FileStream.ReadLine()
                    CC.TB1_GroupDescription(TotNumGroups) = FileStream.ReadLine()
                    CC.TB1_StartLowestFinal(TotNumGroups) = FileStream.ReadLine()
                    CC.TB1_Processed(TotNumGroups) = FileStream.ReadLine()
                Next TotNumGroups

                ' SS5 becomes the largest group size and sets the width of the position, name and
                ' points arrays. For example, groups of 4 and 6 give width 6.
                For TotNumGroups = 1 To CC.TB1_NumGroups
                    If SS5 < CC.TB1_NumTPIinGroups(TotNumGroups) Then
                        SS5 = CC.TB1_NumTPIinGroups(TotNumGroups)
                    End If
                Next TotNumGroups
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, SS5)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, SS5)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, SS5)
                For TotNumGroups = 1 To CC.TB1_NumGroups
                    For Tpi = 1 To CC.TB1_NumTPIinGroups(TotNumGroups)
                        CC.TB1_Pos(TotNumGroups, Tpi) = FileStream.ReadLine()
                        CC.TB1_Name(TotNumGroups, Tpi) = FileStream.ReadLine()
                        CC.TB1_Points(TotNumGroups, Tpi) = FileStream.ReadLine()
                    Next Tpi
                Next TotNumGroups
            End If

            FileLine = FileStream.ReadLine()
            SS5 = 0
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine())
            If CC.TB2_Exists Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine())
                CC.TB2_NumGroups = FileStream.ReadLine()
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                For TotNumGroups = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(TotNumGroups) = FileStream.ReadLine()
                    CC.TB2_GroupDescription(TotNumGroups) = FileStream.ReadLine()
                    CC.TB2_StartLowestFinal(TotNumGroups) = FileStream.ReadLine()
                    CC.TB2_Processed(TotNumGroups) = FileStream.ReadLine()
                Next TotNumGroups
                For TotNumGroups = 1 To CC.TB2_NumGroups
                    If SS5 < CC.TB2_NumTPIinGroups(TotNumGroups) Then
                        SS5 = CC.TB2_NumTPIinGroups(TotNumGroups)
                    End If
                Next TotNumGroups
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, SS5)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, SS5)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, SS5)
                For TotNumGroups = 1 To CC.TB2_NumGroups
                    For Tpi = 1 To CC.TB2_NumTPIinGroups(TotNumGroups)
                        CC.TB2_Pos(TotNumGroups, Tpi) = FileStream.ReadLine()
                        CC.TB2_Name(TotNumGroups, Tpi) = FileStream.ReadLine()
                        CC.TB2_Points(TotNumGroups, Tpi) = FileStream.ReadLine()
                    Next
                Next
            End If

            FileLine = FileStream.ReadLine()
            ' These arrays are sized by SS2 and SS4 but are filled only for the last form in the
            ' sequence. Each heat has one TBeF line, then a position line and a group line for
            ' each of its lines.
            ReDim CC.TBeF(SS2)
            ReDim CC.TBeFPos(SS2, SS4)
            ReDim CC.TBeFGroup(SS2, SS4)
            For J = 1 To CC.OssNumHeats(LastFormInSeq)
                CC.TBeF(J) = FileStream.ReadLine()
                For K = 1 To CC.OssNumLines(LastFormInSeq, J)
                    CC.TBeFPos(J, K) = FileStream.ReadLine()
                    CC.TBeFGroup(J, K) = FileStream.ReadLine()
                Next K
            Next J

            FileLine = FileStream.ReadLine()
            CC.SesPreResCreated = FileStream.ReadLine()
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine())
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine())
            ' The SFPopMethod line exists only when there is exactly one semi-final. For any other
            ' count, the next line is already the TPI ID type.
            If CC.NumSemiFinals = 1 Then
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine())
            End If
            CC.OSSTPIIDType = FileStream.ReadLine()
            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine())
            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine())
            CC.PosMode = Text2Boolean(FileStream.ReadLine())
            CC.AssistLiveStream = Text2Boolean(FileStream.ReadLine())
            CC.LowerFinals = Text2Boolean(FileStream.ReadLine)
            ' The three final-split values follow only when LowerFinals is True.
            If CC.LowerFinals Then
                CC.NumUpperFinals = FileStream.ReadLine()
                CC.NumLowerFinals = FileStream.ReadLine()
                CC.B_FinalNum = FileStream.ReadLine()
            End If

            FileLine = FileStream.ReadLine()
            ' SS4 hat colour entries are read, five lines each: name, short code, then the red,
            ' green and blue lines. VB evaluates the FromArgb arguments left to right, so the
            ' three reads match the RGB order. Each value must be between 0 and 255, or
            ' Color.FromArgb throws.
            ReDim CC.OSSTPIHatColName(SS4)
            ReDim CC.OSSTPIHatColShortCode(SS4)
            ReDim CC.OSSTPIHatColor(SS4)
            For J = 1 To SS4
                CC.OSSTPIHatColName(J) = FileStream.ReadLine()
                CC.OSSTPIHatColShortCode(J) = FileStream.ReadLine()
                CC.OSSTPIHatColor(J) = Color.FromArgb(FileStream.ReadLine(), FileStream.ReadLine(), FileStream.ReadLine())
            Next J

            FileLine = FileStream.ReadLine()
            ReDim CC.OSSTPICustomID(SS4)
            ' The custom ID array is always reallocated to SS4, but its values are present in the
            ' file only when the flag line is True.
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine())
            If CC.OSSTPICustomIDUsed Then
                For J = 1 To SS4
                    CC.OSSTPICustomID(J) = FileStream.ReadLine()
                Next J
            End If

            'HS DOW, StartTime and Arena versions number 457
            FileLine = FileStream.ReadLine()
            'Slot level defaults
            ReDim CC.DefaultStartWeekday(0)
            ' Slot-level defaults sit at index 0 of one-element arrays. The start time goes
            ' through DateTime.Parse, which uses the current culture and throws on unparseable
            ' text.
            ReDim CC.DefaultStartTime(0)
            ReDim CC.DefaultArena(0)
            CC.DefaultStartWeekday(0) = FileStream.ReadLine()
            CC.DefaultStartTime(0) = DateTime.Parse(FileStream.ReadLine())
            CC.DefaultArena(0) = FileStream.ReadLine()
            'Heat level defaults
            ReDim CC.HeatStartWeekday(TotNumRaces, SS2)
            ' Weekday, start time and arena are stored as three separate full passes over every
            ' heat, not interleaved per heat. All weekdays come first, then all times, then all
            ' arenas.
            For I = 1 To LastFormInSeq
                For J = 1 To CC.OssNumHeats(I)
                    CC.HeatStartWeekday(I, J) = FileStream.ReadLine()
                Next J
            Next I

            ReDim CC.HeatStartTime(TotNumRaces, SS2)
            For I = 1 To LastFormInSeq
                For J = 1 To CC.OssNumHeats(I)
                    CC.HeatStartTime(I, J) = DateTime.Parse(FileStream.ReadLine())
                Next J
            Next I

            ReDim CC.HeatArena(TotNumRaces, SS2)
            For I = 1 To LastFormInSeq
                For J = 1 To CC.OssNumHeats(I)
                    CC.HeatArena(I, J) = FileStream.ReadLine()
                Next J
            Next I


            FileLine = FileStream.ReadLine()
            CC.NumRaceNameOverrides = FileStream.ReadLine()
            ' Each race name override uses four consecutive lines, stored in columns 1 to 4. A
            ' count of 0 reads nothing.
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For Tpi = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(Tpi, 1) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(Tpi, 2) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(Tpi, 3) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(Tpi, 4) = FileStream.ReadLine()
            Next
        End If

        '********************************************************************
        If sp_FormIsSaved(6) Then
            ' In form 6, the first line goes into the local FileID and is not stored in CC.
            ' Eighteen fixed print-setting lines then follow in order.
            FileID = FileStream.ReadLine()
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

        '*************************************************
        If sp_FormIsSaved(7) Then
            ' In form 7, the first line goes into the local s1 and is not kept. Twelve scalars
            ' follow, then a heat count and per-heat line counts for each slot up to
            ' LastFormInSeq.
            s1 = FileStream.ReadLine()
            CC.ApWarnUserAboutTpiUpdates = FileStream.ReadLine()
            CC.ApLinesSes = FileStream.ReadLine()
            CC.ApLinesSF = FileStream.ReadLine()
            CC.ApLinesFin = FileStream.ReadLine()
            CC.ApDistSesNormal = FileStream.ReadLine()
            CC.ApDistSfNormal = FileStream.ReadLine()
            CC.ApDistFinNormal = FileStream.ReadLine()
            CC.ApDistSesDouble = FileStream.ReadLine()
            CC.ApDistSfDouble = FileStream.ReadLine()
            CC.ApDistFinDouble = FileStream.ReadLine()
            CC.ApMaxNumHeats = FileStream.ReadLine()
            CC.ApMaxNumLines = FileStream.ReadLine()
            ReDim CC.ApNumHeats(TotNumSessions)
            ReDim CC.ApNumLines(TotNumSessions, CC.ApMaxNumHeats)
            For I = 1 To LastFormInSeq
                CC.ApNumHeats(I) = FileStream.ReadLine()
                For J = 1 To CC.ApNumHeats(I)
                    CC.ApNumLines(I, J) = FileStream.ReadLine()
                Next
            Next

            ' The AP block is a full rectangle for each slot, with ApMaxNumHeats × ApMaxNumLines
            ' lines whatever each slot's own counts are. For example, 2 slots with maxima of 3 and
            ' 4 take 24 lines.
            ReDim CC.AP(TotNumSessions, CC.ApMaxNumHeats, CC.ApMaxNumLines)
            For I = 1 To LastFormInSeq
                For J = 1 To CC.ApMaxNumHeats
                    For K = 1 To CC.ApMaxNumLines
                        CC.AP(I, J, K) = FileStream.ReadLine()
                    Next K
                Next J
            Next I
        End If

        '*************************************************
        If sp_FormIsSaved(8) Then
            ' Form 8 uses the same layout as form 7 but for the Ar fields. Its first line goes
            ' into the local s3, and its AR block is likewise a full ArMaxNumHeats × ArMaxNumLines
            ' rectangle per slot.
            s3 = FileStream.ReadLine()
            CC.ArWarnUserAboutTpiUpdates = FileStream.ReadLine()
            CC.ArLinesSes = FileStream.ReadLine()
            CC.ArLinesSF = FileStream.ReadLine()
            CC.ArLinesFin = FileStream.ReadLine()
            CC.ArDistSesNormal = FileStream.ReadLine()
            CC.ArDistSfNormal = FileStream.ReadLine()
            CC.ArDistFinNormal = FileStream.ReadLine()
            CC.ArDistSesDouble = FileStream.ReadLine()
            CC.ArDistSfDouble = FileStream.ReadLine()
            CC.ArDistFinDouble = FileStream.ReadLine()
            CC.ArMaxNumHeats = FileStream.ReadLine()
            CC.ArMaxNumLines = FileStream.ReadLine()
            ReDim CC.ArNumHeats(TotNumSessions)
            ReDim CC.ArNumLines(TotNumSessions, CC.ArMaxNumHeats)
            For I = 1 To LastFormInSeq
                CC.ArNumHeats(I) = FileStream.ReadLine()
                For J = 1 To CC.ArNumHeats(I)
                    CC.ArNumLines(I, J) = FileStream.ReadLine()
                Next
            Next

            ReDim CC.AR(TotNumSessions, CC.ArMaxNumHeats, CC.ArMaxNumLines)
            For I = 1 To LastFormInSeq
                For J = 1 To CC.ArMaxNumHeats
                    For K = 1 To CC.ArMaxNumLines
                        CC.AR(I, J, K) = FileStream.ReadLine()
                    Next K
                Next J
            Next I
        End If

    End Sub


End Module
