Option Explicit On

Imports System.IO

Partial Public Module M3

#Region "ReadCompFile451"
''' <summary>
''' Loads a saved competition from a text stream into CC, one value per line, in a fixed order that
''' must match the writer exactly. The first lines hold a read-only flag and two digit strings of
''' per-form flags, and M12.sp_FormIsSaved then decides which of five form sections follow. Counts
''' read early drive later loops: Form 1's session, semi-final and final counts give the level
''' total, Form 4's heat and line counts size the draw, and Form 5 sizes each results array from
''' maxima it works out while reading. Form 5's sections are mostly preceded by separator lines read
''' into KevsFSeparator and otherwise ignored, apart from one test-mode check. A wrong count or a
''' missing line shifts every later value, and CInt, CBool or Date.Parse throw on a line they cannot
''' convert.
''' </summary>
Private Sub xReadCompFile451(ByVal FileStream As System.IO.StreamReader, ByRef CC As M13.CompetitionData)
    'Determines what is available for reading
    CC.Read_Only = CBool(FileStream.ReadLine)

    'Sheet 1
    Dim C As String = FileStream.ReadLine
    ' Each character of the line is one form's saved flag, read by position, so the line needs at
    ' least sp_TotNumFormsInSlot digits; for example "11010" marks forms 1, 2 and 4 as saved and
    ' forms 3 and 5 as not.
    For FormNum As Integer = 1 To M12.sp_TotNumFormsInSlot
        If CInt(Mid$(C, FormNum, 1)) = 0 Then
            M12.sp_FormIsSaved(FormNum) = False
        Else
            M12.sp_FormIsSaved(FormNum) = True
        End If
    Next FormNum
    ' The second digit string has the same one-character-per-form layout and fills only row 1 of
    ' sp_FormHasMandentoryData.
    C = FileStream.ReadLine
    For FormNum As Integer = 1 To M12.sp_TotNumFormsInSlot
        ' Any non-zero digit counts as True; only "0" gives False, and a non-digit character makes
        ' CInt throw.
        If CInt(Mid$(C, FormNum, 1)) = 0 Then
            M12.sp_FormHasMandentoryData(1, FormNum) = False
        Else
            M12.sp_FormHasMandentoryData(1, FormNum) = True
        End If      'Form1 is always true if data has been entered/saved!
    Next FormNum

    ' NumLvls stays 0 when Form 1 is absent, which turns the loops bounded by it into no-ops; Lvl
    ' and LastLvl both come from CC.LastFinal, with Lvl sizing the Form 5 arrays and LastLvl
    ' bounding most of their loops.
    Dim NumLvls As Integer, Lvl As Integer, LastLvl As Integer
    Dim H As Integer, L As Integer
    Dim S As Integer, F As Integer, R As Integer, I As Integer, K As Integer

    ' These maxima are worked out while Form 5 is read and become the array bounds:
    ' MaxNumTPInColms is the most heats in any level, DS the largest tie-break group.
    Dim MaxNumTPInColms As Integer, DS As Integer
    ' MaxNumTPInRows is the most races in any single heat, the third bound of the race-indexed
    ' arrays.
    Dim MaxNumTPInRows As Integer   'Used to dimension array
    ' MaxNumLogLines is the most lines in any heat, the last bound of the line-indexed arrays and
    ' the count of hat colour and custom ID slots.
    Dim MaxNumLogLines As Integer


    ' Receives each section label line so the stream stays aligned; its text is examined only
    ' once, under TPAutoTest.
    Dim KevsFSeparator As String

    ' When Form 1 was not saved, none of these fields are read, CC keeps whatever it already held,
    ' and NumLvls remains 0.
    If M12.sp_FormIsSaved(1) Then   'Always Read Form 1 in Version Compatibility
        With CC     'Create Short name for CC so code is easier to read
            .CompID = FileStream.ReadLine
            .CompName = FileStream.ReadLine
            .CompPlace = FileStream.ReadLine
            .CompDate = FileStream.ReadLine
            .OneDayComp = FileStream.ReadLine
            .CompType = FileStream.ReadLine

            ' The three level counts are read as integers, so a blank or non-numeric line here
            ' throws.
            .NumSessions = CInt(FileStream.ReadLine)
            .NumSemiFinals = CInt(FileStream.ReadLine)
            .NumFinals = CInt(FileStream.ReadLine)
            .UseMultiLguPrints = CBool(FileStream.ReadLine)

            .CompStartDate = FileStream.ReadLine
            .CompEndDate = FileStream.ReadLine

            ' The level total used by Forms 2 and 5; for example 3 sessions, 1 semi-final and 2
            ' finals give NumLvls = 6.
            NumLvls = .NumSessions + .NumSemiFinals + .NumFinals
        End With    'CC
    End If

    ' Called whether or not Form 1 was read, so it gets either the counts just read or those CC
    ' already held.
    M4.CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals) 'Constants for Generaly applicable Sessions
    ' LastLvl is captured once, right after the call, and stays fixed for the rest of the read.
    LastLvl = CC.LastFinal


    ' NumRaces, Races, AfinalOnly and SwapRacesInThisSession are not redimensioned here, so they
    ' must already be large enough for NumLvls levels and their race counts.
    If M12.sp_FormIsSaved(2) Then   'This FORM was in fact saved and Data can be read directly. Use KevsFSeparator
        With CC     'Create Short name for CC so code is easier to read
            .SpecifyRacesIndividualy = CBool(FileStream.ReadLine())
            For R = 1 To NumLvls
                .NumRaces(R) = CInt(FileStream.ReadLine())
            Next R
            .MaxNumRaces = CInt(FileStream.ReadLine())
            .RaceType = FileStream.ReadLine

            ' Races are stored level by level; with NumRaces of 3 and 2 for two levels, five lines
            ' are read: three for level 1, then two for level 2.
            For R = 1 To NumLvls
                For S = 1 To .NumRaces(R)
                    .Races(R, S) = FileStream.ReadLine
                Next S
            Next R

            ' Only the final levels are visited; with 3 sessions, 1 semi-final and 2 finals, R
            ' runs from 5 to 6.
            For R = (.NumSessions + .NumSemiFinals + 1) To NumLvls
                ' The flag line is stored as text and tested through implicit conversion; per-race
                ' lines follow only when it is true, otherwise that level contributes just this
                ' one line.
                .AfinalOnly(R, 0) = FileStream.ReadLine
                If .AfinalOnly(R, 0) Then   'Did if change to TRUE meaning ALL remaining are Finals
                    For S = 1 To .NumRaces(R)
                        .AfinalOnly(R, S) = FileStream.ReadLine
                    Next S
                End If
            Next R

            ' NumTBRaces may be smaller than the race count; a value of 0 redimensions TB_Race to
            ' one unused slot and reads no race lines.
            .NumTBRaces = CInt(FileStream.ReadLine())   'May limit Race tie breaking to less than numraces
            ReDim .TB_Race(.NumTBRaces)
            For I = 1 To .NumTBRaces
                .TB_Race(I) = FileStream.ReadLine
            Next I

            ' The per-level swap lines that follow exist in the file only when this value is
            ' greater than 0.
            .UseSwapRacesInEvenHeats = CInt(FileStream.ReadLine())
            If .UseSwapRacesInEvenHeats > 0 Then ' = 0 for No Swap; Otherwise it contains the template : 1 for RoomAl(56) , 2 for RoomAl(57)
                For R = 1 To NumLvls
                    .SwapRacesInThisSession(R) = FileStream.ReadLine()
                Next R
            End If

        End With    'CC
    End If


    ' Entry details are laid out per CompType, so CompType from Form 1, or the value CC already
    ' held, must be correct before this section is read.
    If M12.sp_FormIsSaved(3) Then   'This FORM was in fact saved and Data can be read directly. Use Separator for Printing (Last Comma Always Ommitted)
        With CC     'Create Short name for CC so code is easier to read
            ' NumTPI sizes every entry array; index 0 stays unused because every loop starts at 1.
            .NumTPI = CInt(FileStream.ReadLine())

            ' The match is against the exact strings "Ind", "Pair" and "Team"; any other value
            ' reads no entry lines at all.
            Select Case .CompType
                Case Is = "Ind"
                    ReDim .IndColour(.NumTPI)
                    ReDim .IndRider(.NumTPI)
                    ReDim .IndAge(.NumTPI)
                    ReDim .IndPony(.NumTPI)
                    ReDim .IndPhone(.NumTPI)
                    ReDim .IndEmail(.NumTPI)
                    ReDim .IndGuardianName(.NumTPI)
                    ReDim .IndGuardianPhone(.NumTPI)
                    ReDim .IndGuardianEmail(.NumTPI)
                    ReDim .IndAddInfo(.NumTPI)

                    ' Each individual entry takes 10 lines in this fixed order, so 4 entries
                    ' consume 40 lines.
                    For F = 1 To .NumTPI
                        .IndColour(F) = FileStream.ReadLine()
                        .IndRider(F) = FileStream.ReadLine()
                        .IndAge(F) = FileStream.ReadLine()
                        .IndPony(F) = FileStream.ReadLine()
                        .IndPhone(F) = FileStream.ReadLine()
                        .IndEmail(F) = FileStream.ReadLine()
                        .IndGuardianName(F) = FileStream.ReadLine()
                        .IndGuardianPhone(F) = FileStream.ReadLine()
                        .IndGuardianEmail(F) = FileStream.ReadLine()

                        .IndAddInfo(F) = FileStream.ReadLine()
                    Next F

                Case Is = "Pair"
                    ReDim .PairName(.NumTPI)
                    ReDim .PairColour(.NumTPI)
                    ReDim .PairRider(.NumTPI, 2)
                    ReDim .PairAge(.NumTPI, 2)
                    ReDim .PairPony(.NumTPI, 2)
                    ReDim .PairPhone(.NumTPI, 2)
                    ReDim .PairEmail(.NumTPI, 2)
                    ReDim .PairGuardianName(.NumTPI, 2)
                    ReDim .PairGuardianPhone(.NumTPI, 2)
                    ReDim .PairGuardianEmail(.NumTPI, 2)
                    ReDim .PairAddInfo(.NumTPI)

                    ' Each pair takes 19 lines: name, colour, then 8 lines for each of the two
                    ' riders, then one info line.
                    For F = 1 To .NumTPI
                        .PairName(F) = FileStream.ReadLine()
                        .PairColour(F) = FileStream.ReadLine()
                        For R = 1 To 2
                            .PairRider(F, R) = FileStream.ReadLine()
                            .PairAge(F, R) = FileStream.ReadLine()
                            .PairPony(F, R) = FileStream.ReadLine()
                            .PairPhone(F, R) = FileStream.ReadLine()
                            .PairEmail(F, R) = FileStream.ReadLine()
                            .PairGuardianName(F, R) = FileStream.ReadLine()
                            .PairGuardianPhone(F, R) = FileStream.ReadLine()
                            .PairGuardianEmail(F, R) = FileStream.ReadLine()
                        Next
                        .PairAddInfo(F) = FileStream.ReadLine()
                    Next F

                Case Is = "Team"
                    ReDim .TeamName(.NumTPI)
                    ReDim .TeamColour(.NumTPI)
                    ReDim .TeamRider(.NumTPI, 6)
                    ReDim .TeamAge(.NumTPI, 6)

                    ReDim .TeamPony(.NumTPI, 6)
                    ReDim .TeamPhone(.NumTPI, 6)
                    ReDim .TeamEmail(.NumTPI, 6)

                    ReDim .TeamNumRiders(.NumTPI)
                    ReDim .TeamGuardianName(.NumTPI, 6)
                    ReDim .TeamGuardianPhone(.NumTPI, 6)
                    ReDim .TeamGuardianEmail(.NumTPI, 6)
                    ReDim .TeamAddInfo(.NumTPI)

                    ' Each team takes 52 lines: name, colour, 8 lines for each of the six rider
                    ' slots, then the rider count and info. All six slots are read whatever
                    ' TeamNumRiders says.
                    For F = 1 To .NumTPI
                        .TeamName(F) = FileStream.ReadLine()
                        .TeamColour(F) = FileStream.ReadLine()
                        For R = 1 To 6
                            .TeamRider(F, R) = FileStream.ReadLine()
                            .TeamAge(F, R) = FileStream.ReadLine()
                            .TeamPony(F, R) = FileStream.ReadLine()
                            .TeamPhone(F, R) = FileStream.ReadLine()
                            .TeamEmail(F, R) = FileStream.ReadLine()
                            .TeamGuardianName(F, R) = FileStream.ReadLine()
                            .TeamGuardianPhone(F, R) = FileStream.ReadLine()
                            .TeamGuardianEmail(F, R) = FileStream.ReadLine()
                        Next
                        ' The rider count comes after all six rider blocks, so it cannot be used
                        ' to shorten the loop above.
                        .TeamNumRiders(F) = CInt(FileStream.ReadLine())
                        .TeamAddInfo(F) = FileStream.ReadLine()
                    Next F
            End Select  'CompType
        End With    'CC
    End If

    ' Form 4 holds the draw, and it only covers the session levels from spFirstSession to
    ' LastSession.
    If M12.sp_FormIsSaved(4) Then   'This FORM was in fact saved and Data can be read directly. Use Separator for Printing (Last Comma Ommitted)
        With CC     'Create Short name for CC so code is easier to read

            .MaxDefLines = CInt(FileStream.ReadLine())
            .MaxNumLines = CInt(FileStream.ReadLine())
            .DrawMode = FileStream.ReadLine()
            .DrawQuality = CInt(FileStream.ReadLine())
            .DrawValidationType = FileStream.ReadLine()
            ' The parts-done line is present only in IMGADraw mode, and the same mode test decides
            ' below whether each draw line has a number line.
            If .DrawMode = "IMGADraw" Then  'Number of Parts already Completed
                .IMGADrawPartsDone = CInt(FileStream.ReadLine())
            End If

            ' NumHeats is sized to LastFinal but filled only for session levels; semi-final and
            ' final entries stay 0.
            ReDim .NumHeats(.LastFinal)
            Dim MaxNumHeats As Integer = 0
            ' MaxNumHeats keeps the largest session heat count to size NumLines; heat counts of 4,
            ' 6 and 5 give 6.
            For R = M12.spFirstSession To .LastSession
                .NumHeats(R) = CInt(FileStream.ReadLine())
                If MaxNumHeats < .NumHeats(R) Then MaxNumHeats = .NumHeats(R)
            Next R
            ReDim .NumLines(.LastFinal, MaxNumHeats)

            For R = M12.spFirstSession To .LastSession
                For H = 1 To .NumHeats(R)
                    .NumLines(R, H) = CInt(FileStream.ReadLine())
                Next H
            Next R

            ' These arrays are sized by NumSessions and GP_MaxNumLines, not by the counts just
            ' read, so a session index above NumSessions or a line count above GP_MaxNumLines
            ' would fall outside them.
            ReDim .DrawNumber(.NumSessions, MaxNumHeats, GP_MaxNumLines)
            ReDim .DrawName(.NumSessions, MaxNumHeats, GP_MaxNumLines)
            For R = M12.spFirstSession To .LastSession
                For H = 1 To .NumHeats(R)
                    For I = 1 To .NumLines(R, H)
                        ' In IMGADraw mode each draw line uses two file lines, a number then a
                        ' name; in any other mode just the name.
                        If .DrawMode = "IMGADraw" Then
                            .DrawNumber(R, H, I) = FileStream.ReadLine()
                        End If
                        .DrawName(R, H, I) = FileStream.ReadLine()
                    Next I
                Next H
            Next R

            ' There are three referee and arena-party slots, read interleaved, so six lines in
            ' all.
            ReDim .AssistantRefereesType(3)
            ReDim .ArenaPartyType(3)
            For I = 1 To 3
                .AssistantRefereesType(I) = FileStream.ReadLine()
                .ArenaPartyType(I) = FileStream.ReadLine()
            Next I

        End With    'CC
    End If


    ' Form 5 holds the results, and every array here is redimensioned afresh, which discards
    ' anything CC held before.
    If M12.sp_FormIsSaved(5) Then   'This FORM was in fact saved and Data can be read directly. Use Separator for Printing (Last Comma Ommitted)
        With CC     'Create Short name for CC so code is easier to read

            ' The maxima start at 0 so that each is computed only from this file's counts.
            Lvl = .LastFinal
            MaxNumTPInColms = 0
            MaxNumTPInRows = 0
            MaxNumLogLines = 0

            KevsFSeparator = FileStream.ReadLine()
            .OssStatus = CInt(FileStream.ReadLine())

            KevsFSeparator = FileStream.ReadLine()
            ' Sized to Lvl but read only up to LastLvl; both come from LastFinal.
            ReDim .OssNumHeats(Lvl)
            For R = 1 To LastLvl
                .OssNumHeats(R) = CInt(FileStream.ReadLine())
            Next R
            ' MaxNumTPInColms becomes the most heats in any level; heat counts 4, 4, 2, 1 give 4.
            For R = 1 To Lvl
                If MaxNumTPInColms < .OssNumHeats(R) Then MaxNumTPInColms = .OssNumHeats(R)
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OsxNumRaces(Lvl, MaxNumTPInColms)
            ' This loop and the advanced-mode loop are bounded by NumLvls from Form 1, while the
            ' neighbouring sections use LastLvl.
            For R = 1 To NumLvls
                For H = 1 To .OssNumHeats(R)
                    .OsxNumRaces(R, H) = CInt(FileStream.ReadLine())
                Next H
            Next R
            ' The largest race count of any heat; heats with 3, 5 and 4 races give 5.
            MaxNumTPInRows = 0
            For R = 1 To Lvl
                For H = 1 To .OssNumHeats(R)
                    If MaxNumTPInRows < .OsxNumRaces(R, H) Then MaxNumTPInRows = .OsxNumRaces(R, H)
                Next H
            Next R

            ' Under TPAutoTest the label must begin with "Num Lines", otherwise a message box
            ' reports loss of sync, and reading carries on either way.
            KevsFSeparator = FileStream.ReadLine()
            If TPAutoTest Then
                If Not Left(KevsFSeparator, 9) = "Num Lines" Then
                    MsgBox("Out Of Sync at Num Lines.")
                End If
            End If
            ReDim .OssNumLines(Lvl, MaxNumTPInColms)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    .OssNumLines(R, H) = CInt(FileStream.ReadLine())
                Next H
            Next R
            ' MaxNumLogLines becomes the most lines in any heat across all levels.
            For R = 1 To Lvl
                For H = 1 To .OssNumHeats(R)
                    If MaxNumLogLines < .OssNumLines(R, H) Then MaxNumLogLines = .OssNumLines(R, H)
                Next H
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OssHS(Lvl, MaxNumTPInColms)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    ' Each heat's whole line is handed to String2HS and the result stored per
                    ' level and heat.
                    .OssHS(R, H) = String2HS(FileStream.ReadLine())
                Next H
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OssRS(Lvl, MaxNumTPInColms, MaxNumTPInRows)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    For S = 1 To .OsxNumRaces(R, H)
                        ' One line per race, passed to String2RS, for every heat of every level.
                        .OssRS(R, H, S) = String2RS(FileStream.ReadLine())
                    Next S
                Next H
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OsxAdvancedRacesMode(Lvl)
            For R = 1 To NumLvls
                .OsxAdvancedRacesMode(R) = FileStream.ReadLine()
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OsxRaces(Lvl, MaxNumTPInColms, MaxNumTPInRows)
            For R = 1 To LastLvl
                ' In non-advanced mode the file holds heat 1's race list only, and it is copied
                ' index by index into the later heats; 3 heats of 4 races read 4 lines and fill 12
                ' entries.
                If Not .OsxAdvancedRacesMode(R) Then
                    For S = 1 To .OsxNumRaces(R, 1)
                        .OsxRaces(R, 1, S) = FileStream.ReadLine()
                    Next S
                    For H = 2 To .OssNumHeats(R)
                        For S = 1 To .OsxNumRaces(R, H)
                            .OsxRaces(R, H, S) = .OsxRaces(R, 1, S)
                        Next S
                    Next H
                Else    'In Advanced Race mode so itterate for each Heat in following like OtherFiles !!!!!!!!!
                    ' In advanced mode every heat carries its own race list, so each heat's races
                    ' are read in full.
                    For H = 1 To .OssNumHeats(R)
                        For S = 1 To .OsxNumRaces(R, H)
                            .OsxRaces(R, H, S) = FileStream.ReadLine()
                        Next S
                    Next H
                End If
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OssNumTPI(Lvl)
            For R = 1 To LastLvl
                .OssNumTPI(R) = CInt(FileStream.ReadLine())
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ' One draw line per line of each heat; a heat with 0 lines reads nothing.
            ReDim .OssDraw(Lvl, MaxNumTPInColms, MaxNumLogLines)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    For I = 1 To .OssNumLines(R, H)
                        .OssDraw(R, H, I) = FileStream.ReadLine()
                    Next I
                Next H
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ' Each race and line has an RRE line then an RRS line; one level with 2 heats, 3 races
            ' and 8 lines per heat reads 96 lines.
            ReDim .OssRRE(Lvl, MaxNumTPInColms, MaxNumTPInRows, MaxNumLogLines)
            ReDim .OssRRS(Lvl, MaxNumTPInColms, MaxNumTPInRows, MaxNumLogLines)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    For S = 1 To .OsxNumRaces(R, H)
                        For I = 1 To .OssNumLines(R, H)
                            .OssRRE(R, H, S, I) = FileStream.ReadLine()
                            .OssRRS(R, H, S, I) = FileStream.ReadLine()
                        Next I ' line
                    Next S 'Race
                Next H 'Heat
            Next R


            KevsFSeparator = FileStream.ReadLine()
            ' OssTRRE is redimensioned either way, so its old values are cleared, but it is filled
            ' from the file only when TotalsOnly is true.
            .TotalsOnly = Text2Boolean(FileStream.ReadLine())
            ReDim .OssTRRE(Lvl, MaxNumTPInColms, MaxNumLogLines)
            If .TotalsOnly Then
                For R = 1 To LastLvl
                    For H = 1 To .OssNumHeats(R)
                        For I = 1 To .OssNumLines(R, H)
                            .OssTRRE(R, H, I) = FileStream.ReadLine()
                        Next I ' line
                    Next H 'Heat
                Next R
            End If

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OssUsePP(Lvl, MaxNumTPInColms)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    ' One flag per heat, converted with CBool, so the text must be one that CBool
                    ' accepts.
                    .OssUsePP(R, H) = CBool(FileStream.ReadLine())
                Next H
            Next R

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OssPP(Lvl, MaxNumTPInColms, MaxNumLogLines)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    For I = 1 To .OssNumLines(R, H)
                        .OssPP(R, H, I) = FileStream.ReadLine()
                    Next I
                Next H
            Next R

            ' The next four values for each line are interleaved: total, CF, GT, then position.
            KevsFSeparator = FileStream.ReadLine()
            ReDim .OssTotal(Lvl, MaxNumTPInColms, MaxNumLogLines)
            ReDim .OssCF(Lvl, MaxNumTPInColms, MaxNumLogLines)
            ReDim .OssGT(Lvl, MaxNumTPInColms, MaxNumLogLines)
            ReDim .OssPos(Lvl, MaxNumTPInColms, MaxNumLogLines)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    For I = 1 To .OssNumLines(R, H)
                        .OssTotal(R, H, I) = FileStream.ReadLine()
                        .OssCF(R, H, I) = FileStream.ReadLine()
                        .OssGT(R, H, I) = FileStream.ReadLine()
                        .OssPos(R, H, I) = FileStream.ReadLine()
                    Next I  'Lines within heat
                Next H      'Heats
            Next R          'Lvls

            '*********************************************
            '  S E C T I O N   T P I S
            ' This section used to create summary list posting totals for each TPI
            KevsFSeparator = FileStream.ReadLine
            ' TotNumTPIs is read independently of NumTPI from Form 3, and it alone sizes this
            ' summary list.
            .TotNumTPIs = CInt(FileStream.ReadLine())
            ReDim .OssTPIName(.TotNumTPIs)
            ReDim .OssTPIColour(.TotNumTPIs)

            ' The rider and pony column count depends on CompType: 6 for teams, 2 for pairs, 1 for
            ' individuals, with column 0 unused.
            Select Case .CompType
                Case Is = "Team"
                    ReDim .OssTPIRiderName(.TotNumTPIs, 6)
                    ReDim .OssTPIPonyName(.TotNumTPIs, 6)
                Case Is = "Pair"
                    ReDim .OssTPIRiderName(.TotNumTPIs, 2)
                    ReDim .OssTPIPonyName(.TotNumTPIs, 2)
                Case Is = "Ind"
                    ReDim .OssTPIRiderName(.TotNumTPIs, 1)
                    ReDim .OssTPIPonyName(.TotNumTPIs, 1)
            End Select
            ' Each entry gives name and colour, then one rider and pony pair per column; for any
            ' other CompType only the name and colour lines are read.
            For F = 1 To .TotNumTPIs
                .OssTPIName(F) = FileStream.ReadLine()
                .OssTPIColour(F) = FileStream.ReadLine()
                Select Case .CompType
                    Case Is = "Team"
                        For R = 1 To 6
                            .OssTPIRiderName(F, R) = FileStream.ReadLine()
                            .OssTPIPonyName(F, R) = FileStream.ReadLine()
                        Next R
                    Case Is = "Pair"
                        For R = 1 To 2
                            .OssTPIRiderName(F, R) = FileStream.ReadLine()
                            .OssTPIPonyName(F, R) = FileStream.ReadLine()
                        Next R
                    Case Is = "Ind"
                        .OssTPIRiderName(F, 1) = FileStream.ReadLine()
                        .OssTPIPonyName(F, 1) = FileStream.ReadLine()
                End Select  'CompType   (Only used for Ind comps
            Next F


            '**********************************************
            '  S E C T I O N   T I E   B R E A K S

            KevsFSeparator = FileStream.ReadLine()
            .TB1_Exists = Text2Boolean(FileStream.ReadLine)
            ' DS is reset so the group size is measured per tie-break block; when the block is
            ' absent, DS stays 0 and none of its arrays are redimensioned.
            DS = 0                  'Dimension statement
            If .TB1_Exists Then
                .TB1_Status = String2TBS(FileStream.ReadLine())
                ' The group count is taken from the text line through implicit conversion and then
                ' sizes the four per-group arrays.
                .TB1_NumGroups = FileStream.ReadLine
                ReDim .TB1_NumTPIinGroups(.TB1_NumGroups)
                ReDim .TB1_GroupDescription(.TB1_NumGroups)
                ReDim .TB1_StartLowestFinal(.TB1_NumGroups)
                ReDim .TB1_Processed(.TB1_NumGroups)
                ' Each group takes four lines: TPI count, description, start-lowest-final value
                ' and processed flag.
                For K = 1 To .TB1_NumGroups
                    .TB1_NumTPIinGroups(K) = FileStream.ReadLine
                    .TB1_GroupDescription(K) = FileStream.ReadLine
                    .TB1_StartLowestFinal(K) = FileStream.ReadLine
                    .TB1_Processed(K) = FileStream.ReadLine
                Next K

                ' DS becomes the largest group size; groups of 3 and 5 give DS = 5 for the
                ' position, name and points arrays.
                For K = 1 To .TB1_NumGroups
                    If DS < .TB1_NumTPIinGroups(K) Then DS = .TB1_NumTPIinGroups(K)
                Next K
                ReDim .TB1_Pos(.TB1_NumGroups, DS)
                ReDim .TB1_Name(.TB1_NumGroups, DS)
                ReDim .TB1_Points(.TB1_NumGroups, DS)
                ' Each TPI in a group takes three lines: position, name, points.
                For K = 1 To .TB1_NumGroups
                    For L = 1 To .TB1_NumTPIinGroups(K)
                        .TB1_Pos(K, L) = FileStream.ReadLine
                        .TB1_Name(K, L) = FileStream.ReadLine
                        .TB1_Points(K, L) = FileStream.ReadLine
                    Next L 'TPI in Group
                Next K

            End If  'TB1

            KevsFSeparator = FileStream.ReadLine()
            ' The second tie-break block has exactly the same layout as the first.
            .TB2_Exists = Text2Boolean(FileStream.ReadLine)
            DS = 0                  'Dimension statement
            If .TB2_Exists Then
                .TB2_Status = String2TBS(FileStream.ReadLine())
                .TB2_NumGroups = FileStream.ReadLine
                ReDim .TB2_NumTPIinGroups(.TB2_NumGroups)
                ReDim .TB2_GroupDescription(.TB2_NumGroups)
                ReDim .TB2_StartLowestFinal(.TB2_NumGroups)
                ReDim .TB2_Processed(.TB2_NumGroups)
                For K = 1 To .TB2_NumGroups
                    .TB2_NumTPIinGroups(K) = FileStream.ReadLine
                    .TB2_GroupDescription(K) = FileStream.ReadLine
                    .TB2_StartLowestFinal(K) = FileStream.ReadLine
                    .TB2_Processed(K) = FileStream.ReadLine
                Next K

                For K = 1 To .TB2_NumGroups
                    If DS < .TB2_NumTPIinGroups(K) Then DS = .TB2_NumTPIinGroups(K)
                Next K
                ReDim .TB2_Pos(.TB2_NumGroups, DS)
                ReDim .TB2_Name(.TB2_NumGroups, DS)
                ReDim .TB2_Points(.TB2_NumGroups, DS)
                For K = 1 To .TB2_NumGroups
                    For L = 1 To .TB2_NumTPIinGroups(K)
                        .TB2_Pos(K, L) = FileStream.ReadLine
                        .TB2_Name(K, L) = FileStream.ReadLine
                        .TB2_Points(K, L) = FileStream.ReadLine
                    Next L 'TPI in Group
                Next K

            End If  'TB2

            KevsFSeparator = FileStream.ReadLine()
            ' These arrays are sized by the largest heat and line counts over all levels, but only
            ' the final level's heats are read into them.
            ReDim .TBeF(MaxNumTPInColms)
            ReDim .TBeFPos(MaxNumTPInColms, MaxNumLogLines)
            ReDim .TBeFGroup(MaxNumTPInColms, MaxNumLogLines)
            ' Bound by the heats of LastLvl, so a final level with 0 heats reads only the label
            ' line here.
            For H = 1 To .OssNumHeats(LastLvl)
                .TBeF(H) = FileStream.ReadLine
                For L = 1 To .OssNumLines(LastLvl, H)
                    .TBeFPos(H, L) = FileStream.ReadLine
                    .TBeFGroup(H, L) = FileStream.ReadLine
                Next L 'TPI in Group
            Next H

            'Create Previous Results (Line of data to add to Results for each session
            'This is a summary list of all Final Sessions so far.
            KevsFSeparator = FileStream.ReadLine()
            ' From SesPreResCreated onward, the settings lines follow without separator labels
            ' until the hat colour section.
            .SesPreResCreated = CInt(FileStream.ReadLine())


            'ADDED subsequent to 463
            'ADDED subsequent to 463
            .OSSTestMode = Text2Boolean(FileStream.ReadLine)
            ' Each flag line is converted with Text2Boolean rather than CBool.
            .OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine)

            ' The semi-final population method line is present only when there is exactly one
            ' semi-final.
            If .NumSemiFinals = 1 Then
                .SFPopMethod = GPC_SFPopMode(FileStream.ReadLine())
            End If

            .OSSTPIIDType = CInt(FileStream.ReadLine)

            .OSSCountBack = Text2Boolean(FileStream.ReadLine)

            .CFtoFinals = Text2Boolean(FileStream.ReadLine)

            .PosMode = Text2Boolean(FileStream.ReadLine)

            .AssistLiveStream = Text2Boolean(FileStream.ReadLine)

            .LowerFinals = Text2Boolean(FileStream.ReadLine)
            ' The upper, lower and B-final counts follow only when LowerFinals is true, otherwise
            ' nothing is read for them.
            If .LowerFinals Then
                .NumUpperFinals = CInt(FileStream.ReadLine)
                .NumLowerFinals = CInt(FileStream.ReadLine)
                .B_FinalNum = CInt(FileStream.ReadLine)
            End If


            KevsFSeparator = FileStream.ReadLine()
            ReDim .OSSTPIHatColName(MaxNumLogLines)
            ReDim .OSSTPIHatColShortCode(MaxNumLogLines)
            ReDim .OSSTPIHatColor(MaxNumLogLines)
            ' Each slot takes five lines: name, short code, then red, green and blue, which VB
            ' evaluates left to right; each component must be 0 to 255, or FromArgb throws.
            For I = 1 To MaxNumLogLines
                .OSSTPIHatColName(I) = FileStream.ReadLine
                .OSSTPIHatColShortCode(I) = FileStream.ReadLine

                .OSSTPIHatColor(I) = System.Drawing.Color.FromArgb(CInt(FileStream.ReadLine), CInt(FileStream.ReadLine), CInt(FileStream.ReadLine))
            Next I

            KevsFSeparator = FileStream.ReadLine()
            ReDim .OSSTPICustomID(MaxNumLogLines)
            ' OSSTPICustomID is always resized to MaxNumLogLines slots but filled from the file
            ' only when the flag is true.
            .OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine)
            If .OSSTPICustomIDUsed Then
                For I = 1 To MaxNumLogLines
                    .OSSTPICustomID(I) = FileStream.ReadLine
                Next I
            End If

            KevsFSeparator = FileStream.ReadLine()
            ' The defaults are held in single-element arrays that use index 0, unlike the 1-based
            ' arrays elsewhere.
            ReDim .DefaultStartWeekday(0)
            ReDim .DefaultStartTime(0)
            ReDim .DefaultArena(0)
            .DefaultStartWeekday(0) = FileStream.ReadLine
            ' Date.Parse uses the current culture, so a time written under a different culture may
            ' fail to parse or may parse wrongly.
            .DefaultStartTime(0) = Date.Parse(FileStream.ReadLine)
            .DefaultArena(0) = FileStream.ReadLine

            ' Weekday, time and arena are each read as a separate full pass over all levels and
            ' heats, not interleaved per heat.
            ReDim .HeatStartWeekday(Lvl, MaxNumTPInColms)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    .HeatStartWeekday(R, H) = FileStream.ReadLine
                Next H
            Next R
            ReDim .HeatStartTime(Lvl, MaxNumTPInColms)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    .HeatStartTime(R, H) = Date.Parse(FileStream.ReadLine)
                Next H
            Next R
            ReDim .HeatArena(Lvl, MaxNumTPInColms)
            For R = 1 To LastLvl
                For H = 1 To .OssNumHeats(R)
                    .HeatArena(R, H) = FileStream.ReadLine
                Next H
            Next R

            KevsFSeparator = FileStream.ReadLine()
            .NumRaceNameOverrides = CInt(FileStream.ReadLine)
            ' Each override has four lines stored in columns 1 to 4; a count of 0 reads nothing
            ' past the count line.
            ReDim .RaceNameOverrideInfo(.NumRaceNameOverrides, 4)
            For R = 1 To .NumRaceNameOverrides
                .RaceNameOverrideInfo(R, 1) = FileStream.ReadLine
                .RaceNameOverrideInfo(R, 2) = FileStream.ReadLine
                .RaceNameOverrideInfo(R, 3) = FileStream.ReadLine
                .RaceNameOverrideInfo(R, 4) = FileStream.ReadLine
            Next R

        End With    'CC
    End If  'Form5

End Sub
#End Region


End Module
