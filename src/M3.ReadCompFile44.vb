Partial Public Module M3
    ''' <summary>
    ''' Loads a competition from a line-per-value text stream into CC, which is passed ByRef and
    ''' filled in place. Each ReadLine consumes the next line, so the order of reads must match the
    ''' writer exactly, and one missing or extra line shifts every later field. Sections are read
    ''' only for forms whose saved flag is set. Every ReDim'd array is used from index 1, so element
    ''' 0 stays empty.
    ''' </summary>
    Private Sub xReadCompFile44(ByVal FileStream As System.IO.StreamReader, ByRef CC As CompetitionData)
        ' Temp holds the two flag strings and, in the OSS section, the label lines that separate
        ' blocks; apart from one optional check, those label lines are read and thrown away.
        Dim Temp$
        Dim SessionCount%, RaceCount%, FormNumber%, HeatCount%, LineCount%, HeatsInThisSession%
        Dim LastFinal%, OssLastFinal%
        Dim TB_RaceCount%, TPICount%, RiderCount%, GroupCount%, StartNumberCount%, NumTPIinGroups%
        Dim NumRacesThisSession%, NumTPIThisHeat%, RacesThisForm%

        ' The first line is the read-only flag. CBool accepts "True", "False" or numeric text and
        ' throws InvalidCastException on anything else.
        CC.Read_Only = CBool(FileStream.ReadLine)

        '******************** Read ComPariSion Form ********************
        Temp = FileStream.ReadLine()           ' Read which Forms had been saved
        For FormNumber = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(Temp, FormNumber, 1)) = 0 Then
                sp_FormIsSaved(FormNumber) = False
            Else
                sp_FormIsSaved(FormNumber) = True
            End If
        Next FormNumber

        ' Uses the same one-digit-per-form layout as the saved flags, but the results go into the
        ' first row of a two-dimensional array.
        Temp = FileStream.ReadLine()           ' Read which Forms had all Mandatory Data Entered
        For FormNumber = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(Temp, FormNumber, 1)) = 0 Then
                sp_FormHasMandentoryData(1, FormNumber) = False
            Else
                sp_FormHasMandentoryData(1, FormNumber) = True
            End If
        Next FormNumber

        ' The competition details block is a fixed run of twelve lines.
        If sp_FormIsSaved(1) Then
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
            ' This is the number of session, semi-final and final slots; for example, 3 sessions,
            ' 1 semi-final and 2 finals give 6. If form 1 is not saved it stays 0, and every later
            ' loop bounded by it reads nothing.
            NumRacesThisSession = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If

        ' This runs even when form 1 was skipped, in which case it gets whatever counts CC already
        ' held.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' LastFinal is copied from CC only after CreateFirstLast has run with the three counts,
        ' and it bounds most OSS loops below.
        LastFinal = CC.LastFinal

        '******************** Read RacesForm *******************
        If sp_FormIsSaved(2) Then
            ' The races form starts with its flag, then one race count per slot, then the maximum
            ' race count and the race type.
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine())

            For SessionCount = 1 To NumRacesThisSession
                CC.NumRaces(SessionCount) = CInt(FileStream.ReadLine)
            Next SessionCount
            CC.MaxNumRaces = CInt(FileStream.ReadLine())
            CC.RaceType = FileStream.ReadLine()

            ' Race names are stored slot by slot, and within each slot in race order.
            For SessionCount = 1 To NumRacesThisSession
                For RaceCount = 1 To CC.NumRaces(SessionCount)
                    CC.Races(SessionCount, RaceCount) = FileStream.ReadLine()
                Next RaceCount
            Next SessionCount

            ' This loop covers only the final slots, which come after the sessions and
            ' semi-finals. With 3 sessions, 1 semi-final and 2 finals it visits slots 5 and 6.
            ' Each final has a flag at index 0, and per-race flags follow only when that flag is
            ' True.
            For SessionCount = CC.NumSessions + CC.NumSemiFinals + 1 To NumRacesThisSession
                CC.AfinalOnly(SessionCount, 0) = CBool(FileStream.ReadLine())
                If CC.AfinalOnly(SessionCount, 0) Then
                    For RaceCount = 1 To CC.NumRaces(SessionCount)
                        CC.AfinalOnly(SessionCount, RaceCount) = CBool(FileStream.ReadLine())
                    Next RaceCount
                End If
            Next SessionCount

            ' The count line is followed by that many race lines, and the array is sized 0 to
            ' count.
            CC.NumTBRaces = CInt(FileStream.ReadLine())
            ReDim CC.TB_Race(CC.NumTBRaces)
            For TB_RaceCount = 1 To CC.NumTBRaces
                CC.TB_Race(TB_RaceCount) = FileStream.ReadLine()
            Next TB_RaceCount
            ' The per-slot swap flags are present in the file only when this integer is greater
            ' than zero.
            CC.UseSwapRacesInEvenHeats = CInt(FileStream.ReadLine())
            If CC.UseSwapRacesInEvenHeats > 0 Then
                For SessionCount = 1 To NumRacesThisSession
                    CC.SwapRacesInThisSession(SessionCount) = CBool(FileStream.ReadLine())
                Next SessionCount
            End If
        End If

        '******************** Read TPIsForm ********************
        If sp_FormIsSaved(3) Then
            ' The entry count comes first, then each entry's fields in a layout chosen by
            ' CompType. A CompType other than "Ind", "Pair" or "Team" reads nothing more in this
            ' section.
            CC.NumTPI = CInt(FileStream.ReadLine())

            Select Case CC.CompType

                Case "Ind"
                    ReDim CC.IndColour(CC.NumTPI), CC.IndRider(CC.NumTPI), CC.IndAge(CC.NumTPI), CC.IndPony(CC.NumTPI)
                    ReDim CC.IndPhone(CC.NumTPI), CC.IndEmail(CC.NumTPI), CC.IndGuardianName(CC.NumTPI)
                    ReDim CC.IndGuardianPhone(CC.NumTPI), CC.IndGuardianEmail(CC.NumTPI), CC.IndAddInfo(CC.NumTPI)

                    ' Each individual entry is exactly ten consecutive lines.
                    For TPICount = 1 To CC.NumTPI
                        CC.IndColour(TPICount) = FileStream.ReadLine()
                        CC.IndRider(TPICount) = FileStream.ReadLine()
                        CC.IndAge(TPICount) = FileStream.ReadLine()
                        CC.IndPony(TPICount) = FileStream.ReadLine()
                        CC.IndPhone(TPICount) = FileStream.ReadLine()
                        CC.IndEmail(TPICount) = FileStream.ReadLine()
                        CC.IndGuardianName(TPICount) = FileStream.ReadLine()
                        CC.IndGuardianPhone(TPICount) = FileStream.ReadLine()
                        CC.IndGuardianEmail(TPICount) = FileStream.ReadLine()
                        CC.IndAddInfo(TPICount) = FileStream.ReadLine()
                    Next TPICount

                Case "Pair"
                    ReDim CC.PairName(CC.NumTPI), CC.PairColour(CC.NumTPI)
                    ReDim CC.PairRider(2, CC.NumTPI), CC.PairAge(2, CC.NumTPI), CC.PairPony(2, CC.NumTPI), CC.PairPhone(2, CC.NumTPI)
                    ReDim CC.PairEmail(2, CC.NumTPI), CC.PairGuardianName(2, CC.NumTPI), CC.PairGuardianPhone(2, CC.NumTPI)
                    ReDim CC.PairGuardianEmail(2, CC.NumTPI), CC.PairAddInfo(CC.NumTPI)

                    ' Each pair is 19 lines: the name, the colour, eight lines for each of the two
                    ' riders, then the additional info.
                    For TPICount = 1 To CC.NumTPI
                        CC.PairName(TPICount) = FileStream.ReadLine()
                        CC.PairColour(TPICount) = FileStream.ReadLine()    ' Read Riders Colour
                        For RiderCount = 1 To 2
                            CC.PairRider(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.PairAge(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.PairPony(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.PairPhone(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.PairEmail(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.PairGuardianName(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.PairGuardianPhone(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.PairGuardianEmail(RiderCount, TPICount) = FileStream.ReadLine()
                        Next RiderCount
                        CC.PairAddInfo(TPICount) = FileStream.ReadLine()
                    Next TPICount

                Case "Team"
                    ReDim CC.TeamName(CC.NumTPI), CC.TeamColour(CC.NumTPI)
                    ReDim CC.TeamRider(6, CC.NumTPI), CC.TeamAge(6, CC.NumTPI), CC.TeamPony(6, CC.NumTPI), CC.TeamPhone(6, CC.NumTPI)
                    ReDim CC.TeamEmail(6, CC.NumTPI), CC.TeamNumRiders(CC.NumTPI), CC.TeamGuardianName(6, CC.NumTPI)
                    ReDim CC.TeamGuardianPhone(6, CC.NumTPI), CC.TeamGuardianEmail(6, CC.NumTPI), CC.TeamAddInfo(CC.NumTPI)

                    ' Each team is 52 lines: the name, the colour, eight lines for each of six
                    ' rider slots, the rider count, then the additional info. All six slots are
                    ' read whatever TeamNumRiders says.
                    For TPICount = 1 To CC.NumTPI
                        CC.TeamName(TPICount) = FileStream.ReadLine()
                        CC.TeamColour(TPICount) = FileStream.ReadLine()
                        For RiderCount = 1 To 6
                            CC.TeamRider(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.TeamAge(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.TeamPony(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.TeamPhone(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.TeamEmail(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.TeamGuardianName(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.TeamGuardianPhone(RiderCount, TPICount) = FileStream.ReadLine()
                            CC.TeamGuardianEmail(RiderCount, TPICount) = FileStream.ReadLine()
                        Next RiderCount
                        CC.TeamNumRiders(TPICount) = CInt(FileStream.ReadLine())
                        CC.TeamAddInfo(TPICount) = FileStream.ReadLine()
                    Next TPICount

            End Select

        End If

        '******************** Read GradePreferencesForm ********************
        If sp_FormIsSaved(4) Then
            ' Grade preferences. CChar keeps only the first character of the validation-type line.
            CC.MaxDefLines = CInt(FileStream.ReadLine())
            CC.MaxNumLines = CInt(FileStream.ReadLine())
            CC.DrawMode = FileStream.ReadLine()
            CC.DrawQuality = CInt(FileStream.ReadLine())
            CC.DrawValidationType = CChar(FileStream.ReadLine())
            ' The parts-done count is written only in IMGADraw mode, so it is read only then.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = CInt(FileStream.ReadLine())
            End If

            ' The array is sized to LastFinal but filled only from spFirstSession to
            ' CC.LastSession. HeatsInThisSession tracks the largest heat count so it can size the
            ' heat dimension; for example, heats 2, 4 and 3 give 4.
            ReDim CC.NumHeats(CC.LastFinal)
            For SessionCount = spFirstSession To CC.LastSession
                CC.NumHeats(SessionCount) = CInt(FileStream.ReadLine())
                If HeatsInThisSession < CC.NumHeats(SessionCount) Then HeatsInThisSession = CC.NumHeats(SessionCount)
            Next SessionCount

            ReDim CC.NumLines(CC.LastFinal, HeatsInThisSession)
            For SessionCount = spFirstSession To CC.LastSession
                For HeatCount = 1 To CC.NumHeats(SessionCount)
                    CC.NumLines(SessionCount, HeatCount) = CInt(FileStream.ReadLine())
                Next HeatCount
            Next SessionCount

            ' The line dimension uses GP_MaxNumLines rather than the counts just read.
            ReDim CC.DrawNumber(CC.LastFinal, HeatsInThisSession, GP_MaxNumLines)
            ReDim CC.DrawName(CC.LastFinal, HeatsInThisSession, GP_MaxNumLines)

            For SessionCount = spFirstSession To CC.LastSession
                For HeatCount = 1 To CC.NumHeats(SessionCount)
                    ' In IMGADraw mode each draw line takes two file lines, the number then the
                    ' name; in any other mode it takes only the name.
                    For LineCount = 1 To CC.NumLines(SessionCount, HeatCount)
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                        End If
                        CC.DrawName(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                    Next LineCount
                Next HeatCount
            Next SessionCount

        End If

        '******************** Read OSSForm ********************
        If sp_FormIsSaved(5) Then

            ' These running maxima start at zero so that only OSS data sizes the arrays below. The
            ' first ReadLine skips a label line, and the notes line after the status is discarded.
            OssLastFinal = CC.LastFinal
            HeatsInThisSession = 0
            RacesThisForm = 0
            NumTPIThisHeat = 0
            Temp = FileStream.ReadLine()
            CC.OssStatus = CInt(FileStream.ReadLine())
            Temp = FileStream.ReadLine()   ' Read Notes

            ' Heat counts are read first, then scanned for the largest one, which becomes the heat
            ' dimension of every per-heat OSS array.
            ReDim CC.OssNumHeats(OssLastFinal)      ' Read the Number of heats
            For SessionCount = 1 To LastFinal
                CC.OssNumHeats(SessionCount) = CInt(FileStream.ReadLine())
            Next SessionCount
            For SessionCount = 1 To OssLastFinal
                If HeatsInThisSession < CC.OssNumHeats(SessionCount) Then
                    HeatsInThisSession = CC.OssNumHeats(SessionCount)
                End If
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' Races per heat are read for slots 1 to NumRacesThisSession.
            ReDim CC.OsxNumRaces(OssLastFinal, HeatsInThisSession)   ' Read the Number of races in each heat
            For SessionCount = 1 To NumRacesThisSession
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    CC.OsxNumRaces(SessionCount, HeatCount) = CInt(FileStream.ReadLine())
                Next HeatCount
            Next SessionCount

            ' RacesThisForm becomes the largest race count in any heat and sizes the race
            ' dimension of the status, race and result arrays.
            RacesThisForm = 0
            For SessionCount = 1 To OssLastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    If RacesThisForm < CC.OsxNumRaces(SessionCount, HeatCount) Then
                        RacesThisForm = CC.OsxNumRaces(SessionCount, HeatCount)
                    End If
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' The label check runs only in auto-test mode. A mismatch just shows a message box,
            ' and reading carries on.
            If tpAutoTest Then
                If Left(Temp, 9) <> "Num Lines" Then MsgBox("Out Of Sync at Num Lines.")
            End If

            ReDim CC.OssNumLines(OssLastFinal, HeatsInThisSession)

            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    CC.OssNumLines(SessionCount, HeatCount) = CInt(FileStream.ReadLine())
                Next HeatCount
            Next SessionCount
            ' NumTPIThisHeat becomes the largest line count in any heat. It sizes the line
            ' dimension of draws, results, penalties and totals, and the later hat-colour and
            ' custom-ID lists.
            For SessionCount = 1 To OssLastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    If NumTPIThisHeat < CC.OssNumLines(SessionCount, HeatCount) Then
                        NumTPIThisHeat = CC.OssNumLines(SessionCount, HeatCount)
                    End If
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' Heat and race statuses are stored as text, one line each, and turned into status
            ' values by String2HS and String2RS.
            ReDim CC.OssHS(OssLastFinal, HeatsInThisSession)  ' Read Heat Status's

            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    CC.OssHS(SessionCount, HeatCount) = String2HS(CStr(FileStream.ReadLine()))
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ReDim CC.OssRS(OssLastFinal, HeatsInThisSession, RacesThisForm)  ' Read Race Status's
            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    For RaceCount = 1 To CC.OsxNumRaces(SessionCount, HeatCount)
                        CC.OssRS(SessionCount, HeatCount, RaceCount) = String2RS(CStr(FileStream.ReadLine()))
                    Next RaceCount
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' The per-slot mode flag decides below whether races are stored once per slot or once
            ' per heat.
            ReDim CC.OsxAdvancedRacesMode(OssLastFinal)
            For SessionCount = 1 To NumRacesThisSession
                CC.OsxAdvancedRacesMode(SessionCount) = CBool(FileStream.ReadLine())
            Next SessionCount

            Temp = FileStream.ReadLine()

            ReDim CC.OsxRaces(OssLastFinal, HeatsInThisSession, RacesThisForm)   ' Read Races
            For SessionCount = 1 To LastFinal
                ' In the non-advanced mode only heat 1's race list is in the file, and every other
                ' heat copies it by race index. For example, if heat 1 has "A" and "B", heats 2
                ' and 3 get "A" and "B" as well.
                If Not CC.OsxAdvancedRacesMode(SessionCount) Then
                    For RaceCount = 1 To CC.OsxNumRaces(SessionCount, 1)
                        CC.OsxRaces(SessionCount, 1, RaceCount) = FileStream.ReadLine()
                    Next RaceCount
                    For HeatCount = 2 To CC.OssNumHeats(SessionCount)
                        For RaceCount = 1 To CC.OsxNumRaces(SessionCount, HeatCount)
                            CC.OsxRaces(SessionCount, HeatCount, RaceCount) = CC.OsxRaces(SessionCount, 1, RaceCount)
                        Next RaceCount
                    Next HeatCount
                Else
                    ' In the advanced mode every heat has its own race list in the file.
                    For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                        For RaceCount = 1 To CC.OsxNumRaces(SessionCount, HeatCount)
                            CC.OsxRaces(SessionCount, HeatCount, RaceCount) = FileStream.ReadLine()
                        Next RaceCount
                    Next HeatCount
                End If
            Next SessionCount

            Temp = FileStream.ReadLine()

            ReDim CC.OssNumTPI(OssLastFinal)     ' Read the Number of Take Part Ins
            For SessionCount = 1 To LastFinal
                CC.OssNumTPI(SessionCount) = CInt(FileStream.ReadLine())
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' There is one draw line per line of each heat.
            ReDim CC.OssDraw(OssLastFinal, HeatsInThisSession, NumTPIThisHeat)     ' Read Draws
            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    For LineCount = 1 To CC.OssNumLines(SessionCount, HeatCount)
                        CC.OssDraw(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                    Next LineCount
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' The two values are interleaved: for each race and line, the result line comes first
            ' and the start-time line follows it.
            ReDim CC.OssRRE(OssLastFinal, HeatsInThisSession, RacesThisForm, NumTPIThisHeat)   ' Read Race Results and Race Star Times
            ReDim CC.OssRRS(OssLastFinal, HeatsInThisSession, RacesThisForm, NumTPIThisHeat)
            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    For RaceCount = 1 To CC.OsxNumRaces(SessionCount, HeatCount)
                        For LineCount = 1 To CC.OssNumLines(SessionCount, HeatCount)
                            CC.OssRRE(SessionCount, HeatCount, RaceCount, LineCount) = FileStream.ReadLine()
                            CC.OssRRS(SessionCount, HeatCount, RaceCount, LineCount) = FileStream.ReadLine()
                        Next LineCount
                    Next RaceCount
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' The block of total entries is present only when this flag is True; otherwise the
            ' file goes straight to the next label.
            CC.TotalsOnly = Text2Boolean(FileStream.ReadLine()) ' Read Total only flag

            If CC.TotalsOnly Then    ' Read Total Race Result Entries
                ReDim CC.OssTRRE(OssLastFinal, HeatsInThisSession, NumTPIThisHeat)
                For SessionCount = 1 To LastFinal
                    For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                        For LineCount = 1 To CC.OssNumLines(SessionCount, HeatCount)
                            CC.OssTRRE(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                        Next LineCount
                    Next HeatCount
                Next SessionCount
            End If

            Temp = FileStream.ReadLine()

            ' There is one flag per heat. The penalty-point values that follow are read for every
            ' line whatever the flag says.
            ReDim CC.OssUsePP(OssLastFinal, HeatsInThisSession)         ' Use Penalty points flag
            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    CC.OssUsePP(SessionCount, HeatCount) = CBool(FileStream.ReadLine())
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ReDim CC.OssPP(OssLastFinal, HeatsInThisSession, NumTPIThisHeat)    ' Penalty Points
            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    For LineCount = 1 To CC.OssNumLines(SessionCount, HeatCount)
                        CC.OssPP(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                    Next LineCount
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' Each line of each heat carries four consecutive values in this order: total, CF, GT,
            ' position.
            ReDim CC.OssTotal(OssLastFinal, HeatsInThisSession, NumTPIThisHeat)      ' Races, Totals and Positions in Race
            ReDim CC.OssCF(OssLastFinal, HeatsInThisSession, NumTPIThisHeat)
            ReDim CC.OssGT(OssLastFinal, HeatsInThisSession, NumTPIThisHeat)
            ReDim CC.OssPos(OssLastFinal, HeatsInThisSession, NumTPIThisHeat)

            For SessionCount = 1 To LastFinal
                For HeatCount = 1 To CC.OssNumHeats(SessionCount)
                    For LineCount = 1 To CC.OssNumLines(SessionCount, HeatCount)
                        CC.OssTotal(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                        CC.OssCF(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                        CC.OssGT(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                        CC.OssPos(SessionCount, HeatCount, LineCount) = FileStream.ReadLine()
                    Next LineCount
                Next HeatCount
            Next SessionCount

            Temp = FileStream.ReadLine()

            ' The second dimension of the rider and pony arrays depends on the competition type: 6
            ' for "Team", 2 for "Pair" and 1 for "Ind".
            CC.TotNumTPIs = CInt(FileStream.ReadLine())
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

            ' Each entry is a name and a colour line, followed by rider/pony line pairs: six pairs
            ' for a team, two for a pair and one for an individual.
            For TPICount = 1 To CC.TotNumTPIs
                CC.OssTPIName(TPICount) = FileStream.ReadLine()
                CC.OssTPIColour(TPICount) = FileStream.ReadLine()

                Select Case CC.CompType
                    Case "Team"
                        For RiderCount = 1 To 6
                            CC.OssTPIRiderName(TPICount, RiderCount) = FileStream.ReadLine()    ' Read RiderName
                            CC.OssTPIPonyName(TPICount, RiderCount) = FileStream.ReadLine()
                        Next RiderCount
                    Case "Pair"
                        For RiderCount = 1 To 2
                            CC.OssTPIRiderName(TPICount, RiderCount) = FileStream.ReadLine()    ' Read RiderName
                            CC.OssTPIPonyName(TPICount, RiderCount) = FileStream.ReadLine()
                        Next RiderCount
                    Case "Ind"
                        CC.OssTPIRiderName(TPICount, 1) = FileStream.ReadLine()    ' Read RiderName
                        CC.OssTPIPonyName(TPICount, 1) = FileStream.ReadLine()
                End Select
            Next TPICount

            ' This label line begins the first tie-breaker block. Everything after its exists flag
            ' is present only when the flag is True.
            Temp = FileStream.ReadLine()  ' Tie Breaker One

            NumTPIinGroups = 0

            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine())   ' Read Flag showing that TB1 exists
            If CC.TB1_Exists Then
                CC.TB1_Status = String2TBS(CStr(FileStream.ReadLine()))
                CC.TB1_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)

                ' All group sizes are read first, and the largest one sizes the entry dimension.
                ' Each entry then takes three lines: position, name and points, with points parsed
                ' by CDbl.
                For GroupCount = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(GroupCount) = CInt(FileStream.ReadLine())   ' Read the number of TPIs in each group
                Next GroupCount
                For GroupCount = 1 To CC.TB1_NumGroups
                    If NumTPIinGroups < CC.TB1_NumTPIinGroups(GroupCount) Then
                        NumTPIinGroups = CC.TB1_NumTPIinGroups(GroupCount)
                    End If             ' Find out the maximum number of TPI's that could be in each group
                Next GroupCount

                ReDim CC.TB1_Pos(CC.TB1_NumGroups, NumTPIinGroups)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, NumTPIinGroups)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, NumTPIinGroups)

                For GroupCount = 1 To CC.TB1_NumGroups
                    For StartNumberCount = 1 To CC.TB1_NumTPIinGroups(GroupCount)
                        CC.TB1_Pos(GroupCount, StartNumberCount) = FileStream.ReadLine()           ' Read the Position
                        CC.TB1_Name(GroupCount, StartNumberCount) = FileStream.ReadLine()          ' Read the name
                        CC.TB1_Points(GroupCount, StartNumberCount) = CDbl(FileStream.ReadLine())  ' Read the Total
                    Next StartNumberCount
                Next GroupCount
            End If

            Temp = FileStream.ReadLine()

            ' The counter is reset so that the second tie-breaker's arrays are not sized by the
            ' first one's largest group.
            NumTPIinGroups = 0

            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine())   ' Read Flag showing that TB2 exists
            If CC.TB2_Exists Then
                CC.TB2_Status = String2TBS(CStr(FileStream.ReadLine()))

                CC.TB2_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)

                ' Unlike the first tie-breaker, each group here takes four interleaved lines:
                ' size, description, lowest final and processed flag.
                For GroupCount = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(GroupCount) = CInt(FileStream.ReadLine())   ' Read the number of TPIs in each group
                    CC.TB2_GroupDescription(GroupCount) = FileStream.ReadLine()      ' Read the Description of the group
                    CC.TB2_StartLowestFinal(GroupCount) = FileStream.ReadLine()  ' Read the Lowest Final that Races start
                    CC.TB2_Processed(GroupCount) = CBool(FileStream.ReadLine())
                Next GroupCount

                For GroupCount = 1 To CC.TB2_NumGroups
                    If NumTPIinGroups < CC.TB2_NumTPIinGroups(GroupCount) Then
                        NumTPIinGroups = CC.TB2_NumTPIinGroups(GroupCount)
                    End If             ' Find out the maximum number of TPI's that could be in each group
                Next GroupCount

                ReDim CC.TB2_Pos(CC.TB2_NumGroups, NumTPIinGroups)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, NumTPIinGroups)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, NumTPIinGroups)

                For GroupCount = 1 To CC.TB2_NumGroups
                    For StartNumberCount = 1 To CC.TB2_NumTPIinGroups(GroupCount)
                        CC.TB2_Pos(GroupCount, StartNumberCount) = FileStream.ReadLine()           ' Read the Position
                        CC.TB2_Name(GroupCount, StartNumberCount) = FileStream.ReadLine()          ' Read the name
                        CC.TB2_Points(GroupCount, StartNumberCount) = CDbl(FileStream.ReadLine())  ' Read the Total
                    Next StartNumberCount
                Next GroupCount
            End If

            Temp = FileStream.ReadLine()

            ' These arrays are sized by the overall maxima but filled only for the heats of the
            ' LastFinal slot. Each heat has a flag followed by a position line and a group line
            ' for each of its lines.
            ReDim CC.TBeF(HeatsInThisSession)
            ReDim CC.TBeFPos(HeatsInThisSession, NumTPIThisHeat)
            ReDim CC.TBeFGroup(HeatsInThisSession, NumTPIThisHeat)

            For HeatCount = 1 To CC.OssNumHeats(LastFinal)
                CC.TBeF(HeatCount) = CBool(FileStream.ReadLine())
                For LineCount = 1 To CC.OssNumLines(LastFinal, HeatCount)
                    CC.TBeFPos(HeatCount, LineCount) = CStr(FileStream.ReadLine())
                    CC.TBeFGroup(HeatCount, LineCount) = CStr(FileStream.ReadLine())
                Next LineCount
            Next HeatCount

            Temp = FileStream.ReadLine()

            ' Competition settings. The SFPopMethod line exists only when there is exactly one
            ' semi-final, and the three finals counts exist only when LowerFinals is True.
            CC.SesPreResCreated = CInt(FileStream.ReadLine())
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine())
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine())
            If CC.NumSemiFinals = 1 Then CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine())
            CC.OSSTPIIDType = CInt(FileStream.ReadLine())
            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine())
            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine())
            CC.PosMode = Text2Boolean(FileStream.ReadLine())
            CC.LowerFinals = Text2Boolean(FileStream.ReadLine())
            If CC.LowerFinals Then
                CC.NumUpperFinals = CInt(FileStream.ReadLine())
                CC.NumLowerFinals = CInt(FileStream.ReadLine())
                CC.B_FinalNum = CInt(FileStream.ReadLine())
            End If

            Temp = FileStream.ReadLine()

            ' There are NumTPIThisHeat hat colours of five lines each: name, short code, then red,
            ' green and blue. The arguments are evaluated left to right, so the lines map to
            ' Color.FromArgb(r, g, b) in that order, with alpha 255. The text is converted to
            ' Integer implicitly, and a component outside 0 to 255 makes FromArgb throw
            ' ArgumentException.
            ReDim CC.OSSTPIHatColName(NumTPIThisHeat)
            ReDim CC.OSSTPIHatColShortCode(NumTPIThisHeat)
            ReDim CC.OSSTPIHatColor(NumTPIThisHeat)
            For LineCount = 1 To NumTPIThisHeat
                CC.OSSTPIHatColName(LineCount) = FileStream.ReadLine()
                CC.OSSTPIHatColShortCode(LineCount) = FileStream.ReadLine()
                CC.OSSTPIHatColor(LineCount) = Color.FromArgb(FileStream.ReadLine(), FileStream.ReadLine(), FileStream.ReadLine())
            Next LineCount

            Temp = FileStream.ReadLine()

            ' The custom-ID array is always sized, but its values are read only when the used flag
            ' is True; otherwise the entries stay Nothing.
            ReDim CC.OSSTPICustomID(NumTPIThisHeat)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine())
            If CC.OSSTPICustomIDUsed Then
                For LineCount = 1 To NumTPIThisHeat
                    CC.OSSTPICustomID(LineCount) = FileStream.ReadLine()
                Next LineCount
            End If

            Temp = FileStream.ReadLine()

            ' Each override is four lines, stored in columns 1 to 4, with column 0 unused. A count
            ' of 0 reads no further lines.
            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine())
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For LineCount = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(LineCount, 1) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(LineCount, 2) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(LineCount, 3) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(LineCount, 4) = FileStream.ReadLine()
            Next LineCount

        End If

    End Sub

End Module
