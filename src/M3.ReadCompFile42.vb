' Loads one saved competition from a line-oriented text file into a CompetitionData record. The
' file holds one value per line in a fixed order that must match the writer exactly, because
' nothing marks field boundaries. A header string of digits decides which of the numbered form
' sections are present. Those flags go into the module-level sp_FormIsSaved, and each later block
' tests them. Counts read early, such as race groups, heats, lines and entries, set both the array
' bounds and how many lines each later loop consumes. A wrong count therefore shifts every value
' read after it.
Imports System.Drawing.Printing
Imports System.IO

Partial Public Module M3

    ''' <summary>
    ''' CC is passed ByRef so the caller sees every field and array that is assigned or ReDim'd
    ''' here, even if CompetitionData is a structure.
    ''' </summary>
    Private Sub xReadCompFile42(ByVal FileStream As StreamReader, ByRef CC As CompetitionData)

        Dim i, j, k, m As Integer
        Dim num_race_groups As Integer
        Dim loopstring As String
        ' These running maxima size the rectangular OSS arrays so that the group with the most
        ' heats, races or lines still fits. Groups with smaller counts leave their higher slots
        ' unused.
        Dim max_oss_sessions, max_oss_num_heats, max_oss_num_races, max_oss_num_lines As Integer
        Dim max_tb_groups As Integer
        Dim max_numlines As Integer
        Dim max_num_heats As Integer

        ' The first line is always the read-only flag. CBool parses text such as "True" or
        ' "False".
        CC.Read_Only = CBool(FileStream.ReadLine)
        ' The second line holds one digit per form. It must hold at least sp_TotNumFormsInSlot
        ' digits, because Mid past the end returns an empty string and CInt of that throws.
        loopstring = FileStream.ReadLine
        For i = 1 To sp_TotNumFormsInSlot
            ' A 0 digit marks the form as unsaved, and any other digit marks it saved. For
            ' example, "10110" flags forms 1, 3 and 4 and clears 2 and 5.
            If CInt(Mid(loopstring, i, 1)) = 0 Then
                sp_FormIsSaved(i) = False
            Else
                sp_FormIsSaved(i) = True
            End If
        Next

        If sp_FormIsSaved(1) = True Then
            ' The form 1 section is twelve lines, always in this order.
            CC.CompID = FileStream.ReadLine                     'Read in competition file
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
            ' This is the total number of race groups. For example, 3 sessions, 1 semi-final and 1
            ' final give 5 groups. Form 2 reads one race count per group.
            num_race_groups = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If
        ' This runs whether or not form 1 was read. Every later block that sizes by CC.LastSession
        ' or CC.LastFinal relies on the values present after this call.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        max_numlines = CC.LastFinal


        If sp_FormIsSaved(2) = True Then
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine)
            ' The race counts come first as one block, and the race names follow grouped by race
            ' group. The inner loop reads exactly CC.NumRaces(i) names for group i.
            For i = 1 To num_race_groups
                CC.NumRaces(i) = CInt(FileStream.ReadLine)
            Next i
            CC.MaxNumRaces = CInt(FileStream.ReadLine)
            CC.RaceType = FileStream.ReadLine
            For i = 1 To num_race_groups
                For j = 1 To CC.NumRaces(i)
                    CC.Races(i, j) = FileStream.ReadLine
                Next j
            Next i
            ' ReDim with bound 1 gives indexes 0 and 1, and only index 1 is filled.
            ReDim CC.TB_Race(1)
            CC.TB_Race(1) = FileStream.ReadLine
        End If

        If sp_FormIsSaved(3) = True Then
            ' The entry count comes first. Each ReDim(n) yields indexes 0..n, so the 1-based loops
            ' fit and index 0 stays unused. A CompType other than the three cases consumes no
            ' entry lines.
            CC.NumTPI = CInt(FileStream.ReadLine)
            Select Case CC.CompType
                Case "Ind"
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
                    ' An individual entry takes ten lines.
                    For j = 1 To CC.NumTPI
                        CC.IndColour(j) = FileStream.ReadLine
                        CC.IndRider(j) = FileStream.ReadLine
                        CC.IndAge(j) = FileStream.ReadLine
                        CC.IndPony(j) = FileStream.ReadLine
                        CC.IndPhone(j) = FileStream.ReadLine
                        CC.IndEmail(j) = FileStream.ReadLine
                        CC.IndGuardianName(j) = FileStream.ReadLine
                        CC.IndGuardianPhone(j) = FileStream.ReadLine
                        CC.IndGuardianEmail(j) = FileStream.ReadLine
                        CC.IndAddInfo(j) = FileStream.ReadLine
                    Next j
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
                    ' A pair entry takes 19 lines: name, colour, eight lines for each of two
                    ' riders, then the additional info.
                    For j = 1 To CC.NumTPI
                        CC.PairName(j) = FileStream.ReadLine
                        CC.PairColour(j) = FileStream.ReadLine
                        For k = 1 To 2
                            CC.PairRider(k, j) = FileStream.ReadLine
                            CC.PairAge(k, j) = FileStream.ReadLine
                            CC.PairPony(k, j) = FileStream.ReadLine
                            CC.PairPhone(k, j) = FileStream.ReadLine
                            CC.PairEmail(k, j) = FileStream.ReadLine
                            CC.PairGuardianName(k, j) = FileStream.ReadLine
                            CC.PairGuardianPhone(k, j) = FileStream.ReadLine
                            CC.PairGuardianEmail(k, j) = FileStream.ReadLine
                        Next k
                        CC.PairAddInfo(j) = FileStream.ReadLine
                    Next j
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
                    ' A team entry takes 52 lines: name, colour, eight lines for each of six rider
                    ' slots, rider count, and info. All six slots are read even when TeamNumRiders
                    ' is smaller.
                    For j = 1 To CC.NumTPI
                        CC.TeamName(j) = FileStream.ReadLine
                        CC.TeamColour(j) = FileStream.ReadLine
                        For k = 1 To 6
                            CC.TeamRider(k, j) = FileStream.ReadLine
                            CC.TeamAge(k, j) = FileStream.ReadLine
                            CC.TeamPony(k, j) = FileStream.ReadLine
                            CC.TeamPhone(k, j) = FileStream.ReadLine
                            CC.TeamEmail(k, j) = FileStream.ReadLine
                            CC.TeamGuardianName(k, j) = FileStream.ReadLine
                            CC.TeamGuardianPhone(k, j) = FileStream.ReadLine
                            CC.TeamGuardianEmail(k, j) = FileStream.ReadLine
                        Next k
                        CC.TeamNumRiders(j) = CInt(FileStream.ReadLine)
                        CC.TeamAddInfo(j) = FileStream.ReadLine
                    Next j
            End Select
        End If

        If sp_FormIsSaved(4) = True Then
            ' Form 4 holds draw settings, then the heat counts, line counts and draw names.
            CC.MaxDefLines = CInt(FileStream.ReadLine)
            CC.MaxNumLines = CInt(FileStream.ReadLine)
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = CInt(FileStream.ReadLine)
            CC.DrawValidationType = CChar(FileStream.ReadLine)
            ' IMGADraw mode adds one line here and an extra line before every draw name below.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = CInt(FileStream.ReadLine)
            End If

            ' The array is sized to CC.LastFinal, but heat counts are read only for the session
            ' range spFirstSession..CC.LastSession.
            ReDim CC.NumHeats(CC.LastFinal)
            For i = spFirstSession To CC.LastSession
                CC.NumHeats(i) = CInt(FileStream.ReadLine)
                ' max_num_heats starts at 0 as an Integer default, so after the loop it holds the
                ' largest session heat count.
                If max_num_heats < CC.NumHeats(i) Then max_num_heats = CC.NumHeats(i)
            Next i
            ' The second bound is the largest heat count across the sessions.
            ReDim CC.NumLines(CC.LastFinal, max_num_heats)
            For i = spFirstSession To CC.LastSession
                For j = 1 To CC.NumHeats(i)
                    CC.NumLines(i, j) = CInt(FileStream.ReadLine)
                Next j
            Next i
            ' The third dimension is GP_MaxNumLines, so any NumLines value read above must not
            ' exceed it.
            ReDim CC.DrawNumber(CC.LastFinal, max_num_heats, GP_MaxNumLines)
            ReDim CC.DrawName(CC.LastFinal, max_num_heats, GP_MaxNumLines)
            For i = spFirstSession To CC.LastSession
                For j = 1 To CC.NumHeats(i)
                    For k = 1 To CC.NumLines(i, j)
                        ' In IMGADraw mode each draw position is two lines, number then name.
                        ' Otherwise it is the name alone.
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(i, j, k) = FileStream.ReadLine
                        End If
                        CC.DrawName(i, j, k) = FileStream.ReadLine
                    Next k
                Next j
            Next i

        End If

        ' Form 5 is split into sub-sections by divider lines. Each divider is read into loopstring
        ' and discarded, and its content is never checked.
        If sp_FormIsSaved(5) = True Then   '***************************************OSS DATAFILE*********************************************************
            max_oss_sessions = CC.LastFinal
            max_oss_num_heats = 0              'OSS DATA SECTION
            max_oss_num_races = 0
            max_oss_num_lines = 0
            ' One line before the status is also discarded.
            loopstring = FileStream.ReadLine
            CC.OssStatus = CInt(FileStream.ReadLine)
            loopstring = FileStream.ReadLine     'Reads over divider to make sure that we are reading file correctly
            ReDim CC.OssNumHeats(max_oss_sessions)
            ' Both max_numlines and max_oss_sessions equal CC.LastFinal here, so one heat count is
            ' read for every race group.
            For i = 1 To max_numlines
                CC.OssNumHeats(i) = CInt(FileStream.ReadLine)
            Next i
            ' The largest heat count across all groups becomes the second bound of every per-heat
            ' OSS array.
            For i = 1 To max_oss_sessions
                If max_oss_num_heats < CC.OssNumHeats(i) Then
                    max_oss_num_heats = CC.OssNumHeats(i)
                End If
            Next i

            loopstring = FileStream.ReadLine
            ReDim CC.OssNumRaces(max_oss_sessions)
            For i = 1 To max_numlines
                CC.OssNumRaces(i) = CInt(FileStream.ReadLine)
            Next i
            For i = 1 To max_oss_sessions
                If max_oss_num_races < CC.OssNumRaces(i) Then
                    max_oss_num_races = CC.OssNumRaces(i)
                End If
            Next i

            loopstring = FileStream.ReadLine
            ' For example, heat counts {2,3,1} give a bound of 3. Each group i then contributes
            ' OssNumHeats(i) line counts, 6 lines in total.
            ReDim CC.OssNumLines(max_oss_sessions, max_oss_num_heats)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumHeats(i)
                    CC.OssNumLines(i, j) = CInt(FileStream.ReadLine)
                Next j
            Next i
            For i = 1 To max_oss_sessions
                For j = 1 To CC.OssNumHeats(i)
                    If max_oss_num_lines < CC.OssNumLines(i, j) Then
                        max_oss_num_lines = CC.OssNumLines(i, j)
                    End If
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ReDim CC.OssHS(max_oss_sessions, max_oss_num_heats)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumHeats(i)
                    ' Each heat's stored text is converted by String2HS into its in-memory form.
                    CC.OssHS(i, j) = String2HS(FileStream.ReadLine)
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ReDim CC.OssRaces(max_oss_sessions, max_oss_num_races)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumRaces(i)
                    CC.OssRaces(i, j) = FileStream.ReadLine
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ' One entry count is read per group, but only OssNumTPI(1) later sizes the entry name
            ' lists.
            ReDim CC.OssNumTPI(max_oss_sessions)
            For i = 1 To max_numlines
                CC.OssNumTPI(i) = CInt(FileStream.ReadLine)
            Next i

            loopstring = FileStream.ReadLine
            ReDim CC.OssDraw(max_oss_sessions, max_oss_num_heats, max_oss_num_lines)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumHeats(i)
                    For k = 1 To CC.OssNumLines(i, j)
                        CC.OssDraw(i, j, k) = FileStream.ReadLine
                    Next k
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ' Each cell is two lines, RRE then RRS, with lines innermost, then races, then heats.
            ' For example, a group with 2 heats of 4 and 5 lines and 3 races consumes 3×4×2 +
            ' 3×5×2 = 54 lines.
            ReDim CC.OssRRE(max_oss_sessions, max_oss_num_heats, max_oss_num_races, max_oss_num_lines)
            ReDim CC.OssRRS(max_oss_sessions, max_oss_num_heats, max_oss_num_races, max_oss_num_lines)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumHeats(i)
                    For k = 1 To CC.OssNumRaces(i)
                        For m = 1 To CC.OssNumLines(i, j)
                            CC.OssRRE(i, j, k, m) = FileStream.ReadLine
                            CC.OssRRS(i, j, k, m) = FileStream.ReadLine
                        Next m
                    Next k
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ' Each heat has one boolean line, parsed with CBool.
            ReDim CC.OssUsePP(max_oss_sessions, max_oss_num_heats)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumHeats(i)
                    CC.OssUsePP(i, j) = CBool(FileStream.ReadLine)
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ReDim CC.OssPP(max_oss_sessions, max_oss_num_heats, max_oss_num_lines)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumHeats(i)
                    For k = 1 To CC.OssNumLines(i, j)
                        CC.OssPP(i, j, k) = FileStream.ReadLine
                    Next k
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ' Each draw position is four consecutive lines: total, CF, GT, then position.
            ReDim CC.OssTotal(max_oss_sessions, max_oss_num_heats, max_oss_num_lines)
            ReDim CC.OssCF(max_oss_sessions, max_oss_num_heats, max_oss_num_lines)
            ReDim CC.OssGT(max_oss_sessions, max_oss_num_heats, max_oss_num_lines)
            ReDim CC.OssPos(max_oss_sessions, max_oss_num_heats, max_oss_num_lines)
            For i = 1 To max_numlines
                For j = 1 To CC.OssNumHeats(i)
                    For k = 1 To CC.OssNumLines(i, j)
                        CC.OssTotal(i, j, k) = FileStream.ReadLine
                        CC.OssCF(i, j, k) = FileStream.ReadLine
                        CC.OssGT(i, j, k) = FileStream.ReadLine
                        CC.OssPos(i, j, k) = FileStream.ReadLine
                    Next k
                Next j
            Next i

            loopstring = FileStream.ReadLine
            ' The entry name arrays are sized by group 1's entry count. The rider and pony slots
            ' per entry are 6 for Team, 2 for Pair and 1 for Ind, matching the reads below.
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

            loopstring = FileStream.ReadLine     'reads over divider to ensure reading datafile correctly
            max_tb_groups = 0

            ' The TB1 block is optional. When its flag is false, only the flag line is consumed.
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine)
            If CC.TB1_Exists = True Then
                CC.TB1_Status = String2TBS(FileStream.ReadLine)
                ' A group count follows, then one size line per group, then a position, name and
                ' points triple for each member.
                CC.TB1_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For i = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(i) = CInt(FileStream.ReadLine)
                Next i
                For i = 1 To CC.TB1_NumGroups
                    ' max_tb_groups ends as the largest group size, not the number of groups. It
                    ' becomes the second bound of the TB1 arrays.
                    If max_tb_groups < CC.TB1_NumTPIinGroups(i) Then
                        max_tb_groups = CC.TB1_NumTPIinGroups(i)
                    End If
                Next i

                ReDim CC.TB1_Pos(CC.TB1_NumGroups, max_tb_groups)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, max_tb_groups)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, max_tb_groups)
                For i = 1 To CC.TB1_NumGroups
                    For j = 1 To CC.TB1_NumTPIinGroups(i)
                        CC.TB1_Pos(i, j) = FileStream.ReadLine
                        CC.TB1_Name(i, j) = FileStream.ReadLine
                        ' CDbl parses the points using the current culture's number format.
                        CC.TB1_Points(i, j) = CDbl(FileStream.ReadLine)
                    Next j
                Next i
            End If

            loopstring = FileStream.ReadLine
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine)
            ' The maximum is reset so TB1 group sizes do not inflate the TB2 arrays.
            max_tb_groups = 0
            If CC.TB2_Exists = True Then
                CC.TB2_Status = String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                ' Unlike TB1, TB2 interleaves four lines per group: size, description, start value
                ' and processed flag.
                For i = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(i) = CInt(FileStream.ReadLine)
                    CC.TB2_GroupDescription(i) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(i) = FileStream.ReadLine
                    CC.TB2_Processed(i) = CBool(FileStream.ReadLine)
                Next i
                For i = 1 To CC.TB2_NumGroups
                    If max_tb_groups < CC.TB2_NumTPIinGroups(i) Then max_tb_groups = CC.TB2_NumTPIinGroups(i)
                Next i

                ReDim CC.TB2_Pos(CC.TB2_NumGroups, max_tb_groups)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, max_tb_groups)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, max_tb_groups)

                ' TB2 members use the same position, name and points triple as TB1.
                For i = 1 To CC.TB2_NumGroups
                    For j = 1 To CC.TB2_NumTPIinGroups(i)
                        CC.TB2_Pos(i, j) = FileStream.ReadLine
                        CC.TB2_Name(i, j) = FileStream.ReadLine
                        CC.TB2_Points(i, j) = CDbl(FileStream.ReadLine)
                    Next j
                Next i
            End If

            loopstring = FileStream.ReadLine                       'Reads over divider for correctly reading of data file
            ' These arrays are sized by the largest heat and line counts across all groups. They
            ' are filled only for the group at index max_numlines, which is the last one.
            ReDim CC.TBeF(max_oss_num_heats)
            ReDim CC.TBeFPos(max_oss_num_heats, max_oss_num_lines)
            ReDim CC.TBeFGroup(max_oss_num_heats, max_oss_num_lines)
            For i = 1 To CC.OssNumHeats(max_numlines)
                ' Each heat of that group contributes one flag line, then a position and group
                ' pair for each of its lines.
                CC.TBeF(i) = CBool(FileStream.ReadLine)
                For j = 1 To CC.OssNumLines(max_numlines, i)
                    CC.TBeFPos(i, j) = FileStream.ReadLine
                    CC.TBeFGroup(i, j) = FileStream.ReadLine
                Next j
            Next i

            loopstring = FileStream.ReadLine    'Reads over divider to check that reading of data file is correct

            ' A block of setting lines follows. The SFPopMethod line is present in the file only
            ' when there is exactly one semi-final.
            CC.SesPreResCreated = CInt(FileStream.ReadLine)
            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)
            If CC.NumSemiFinals = 1 Then
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine)
            End If
            CC.OSSTPIIDType = CInt(FileStream.ReadLine)
            CC.OSSCountBack = Text2Boolean(FileStream.ReadLine)
            CC.CFtoFinals = Text2Boolean(FileStream.ReadLine)

            loopstring = FileStream.ReadLine  'Reads over divider to check that reading of data file is correct
            ' One hat colour is stored per line slot up to the largest OSS line count. Each slot
            ' is a name followed by three integer lines.
            ReDim CC.OSSTPIHatColName(max_oss_num_lines)
            ReDim CC.OSSTPIHatColor(max_oss_num_lines)
            For i = 1 To max_oss_num_lines
                CC.OSSTPIHatColName(i) = FileStream.ReadLine
                ' The three CInt calls run left to right, so the file order is red, green, blue.
                ' Each value must lie within 0–255, or Color.FromArgb throws.
                CC.OSSTPIHatColor(i) = Color.FromArgb(CInt(FileStream.ReadLine), CInt(FileStream.ReadLine), CInt(FileStream.ReadLine))
            Next i

            loopstring = FileStream.ReadLine   'Reads over divider to check that reading of data file is correct
            ' The custom ID array is allocated even when unused, but its values are read only when
            ' the flag line is true.
            ReDim CC.OSSTPICustomID(max_oss_num_lines)
            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed = True Then
                For i = 1 To max_oss_num_lines
                    CC.OSSTPICustomID(i) = FileStream.ReadLine
                Next i
            End If


            loopstring = FileStream.ReadLine
            ' The override count comes first, then four lines per override. These fill columns 1–4
            ' of the second dimension, and column 0 stays unused.
            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine)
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
