' Restores a competition from a plain-text save file into a CompetitionData record, one value per
' line, read strictly in order from the given StreamReader. The first two lines give a read-only
' flag and a string of per-form digit flags. Up to five form sections then follow in fixed order,
' each present only when its flag is set, so an unsaved form contributes no lines at all. Later
' sections depend on values from earlier ones: the session totals and competition type from form
' 1, the final and session bounds taken after CreateFirstLast, and the heat, race and line maxima
' computed while reading. Every array sized here is filled from index 1, leaving index 0 empty.
Imports BralaRa.M1
Imports BralaRa.M2
Imports BralaRa.M4
Imports BralaRa.M5
Imports BralaRa.M6
Imports BralaRa.M8
Imports BralaRa.M9
Imports BralaRa.M10
Imports BralaRa.M11
Imports BralaRa.M12
Imports BralaRa.M13
Imports BralaRa.M14
Imports BralaRa.M15
Imports Excel = Microsoft.Office.Interop.Excel
Imports BralaRa.M17
Imports PdfSharp
Imports System.IO
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Windows.Forms
Imports BralaRa.M21

Partial Public Module M3

#Region "Comp Files : ReadCompFile - NEW VERSION : May 2023"

    ''' <summary>
    ''' Reads one save file in the exact order written below, so a single extra or missing line
    ''' shifts every later value into the wrong field. The CInt, CBool and CDbl conversions raise an
    ''' exception when a line does not hold text of the expected kind.
    ''' </summary>
    Private Sub xReadCompFile40(ByVal FileStream As StreamReader, ByRef CC As CompetitionData)

        Dim CompSaveInfoString As String
        ' Receives the marker lines that separate the blocks of form 5; their text is read only to
        ' step past them and is never inspected.
        Dim iii As String

        ' Tms first holds the total of sessions, semi-finals and finals for form 2. It is later
        ' reused as the group counter in the tie-break blocks, once that total is no longer
        ' needed.
        Dim ri, ti, Tms As Integer
        Dim ii, iri, j, tti As Integer
        Dim iForm, iTPI As Integer
        Dim iFinal, iHeat, iLine, iRace, iRider As Integer
        Dim iLastFinal As Integer
        Dim iMaxHeatNum As Integer
        Dim iMaxNumLines As Integer
        Dim iMaxNumRaces As Integer

        CC.Read_Only = CBool(FileStream.ReadLine())

        '--- Line 2: (CompSavedInfoString) : which forms are saved:

        CompSaveInfoString = FileStream.ReadLine()
        ' Character ii of the flag string belongs to form ii, counting from 1, and any digit other
        ' than 0 marks the form as saved. The string must be at least sp_TotNumFormsInSlot
        ' characters long, because Mid past the end yields an empty string, which CInt cannot
        ' convert. With five flags, "11010" marks forms 1, 2 and 4 as saved.
        For ii = 1 To sp_TotNumFormsInSlot

            If CInt(Mid(CompSaveInfoString, ii, 1)) = 0 Then
                sp_FormIsSaved(ii) = False
            Else
                sp_FormIsSaved(ii) = True
            End If

        Next

        '---------------------
        'FORM 1 - COMP INFO:
        '---------------------

        If sp_FormIsSaved(1) Then

            ' The twelve comp-info lines are read in this fixed order. The counts of sessions,
            ' semi-finals and finals also drive the sizing in later forms.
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

            ' Example: 3 sessions, 1 semi-final and 1 final give Tms = 5, so form 2 expects five
            ' race counts. If form 1 was not saved, Tms stays 0 and the per-session loops of form
            ' 2 read nothing.
            Tms = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals

        End If

        ' CreateFirstLast runs whether or not form 1 was saved, using whatever counts CC holds at
        ' this point. ti is taken from CC.LastFinal only after the call and later bounds the
        ' per-final read loops of form 5.
        CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ti = CC.LastFinal

        '-----------------------------
        'FORM 2 - RACES PER SESSION:
        '-----------------------------

        If sp_FormIsSaved(2) Then
            ' Form 2 does not resize NumRaces or Races, so their existing bounds must already
            ' cover Tms sessions and the largest race count read here.
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine())

            For ri = 1 To Tms
                CC.NumRaces(ri) = CInt(FileStream.ReadLine())
            Next

            CC.MaxNumRaces = CInt(FileStream.ReadLine())
            CC.RaceType = FileStream.ReadLine()

            ' Race names follow all the counts, session by session: counts of 4 and 2 give six
            ' name lines, with the four for session 1 first.
            For ri = 1 To Tms
                For iri = 1 To CC.NumRaces(ri)
                    CC.Races(ri, iri) = FileStream.ReadLine()
                Next
            Next

            ' TB_Race is rebuilt with upper bound 1, and only element 1 is filled from the file.
            ReDim CC.TB_Race(1)
            CC.TB_Race(1) = FileStream.ReadLine()
        End If

        '---------------------------------
        'FORM 3 - TEAMS/PAIRS/INDIVIDS:
        '---------------------------------

        If sp_FormIsSaved(3) Then
            ' NumTPI is read even when CompType matches none of the cases below; in that case no
            ' further form-3 lines are consumed.
            CC.NumTPI = CInt(FileStream.ReadLine())

            Select Case CC.CompType

                Case "Team"

                    ' ReDim without Preserve discards any earlier team data, so the arrays hold
                    ' only what this file supplies. Every team record has six rider slots
                    ' regardless of TeamNumRiders: name, colour, 6 × 5 rider lines, rider count
                    ' and extra info make 34 lines per team.
                    ReDim CC.TeamName(CC.NumTPI), CC.TeamColour(CC.NumTPI), CC.TeamRider(6, CC.NumTPI),
                          CC.TeamAge(6, CC.NumTPI), CC.TeamPony(6, CC.NumTPI), CC.TeamPhone(6, CC.NumTPI),
                          CC.TeamEmail(6, CC.NumTPI), CC.TeamNumRiders(CC.NumTPI), CC.TeamAddInfo(CC.NumTPI)

                    For j = 1 To CC.NumTPI
                        CC.TeamName(j) = FileStream.ReadLine()
                        CC.TeamColour(j) = FileStream.ReadLine()

                        For iRider = 1 To 6
                            CC.TeamRider(iRider, j) = FileStream.ReadLine()
                            CC.TeamAge(iRider, j) = FileStream.ReadLine()
                            CC.TeamPony(iRider, j) = FileStream.ReadLine()
                            CC.TeamPhone(iRider, j) = FileStream.ReadLine()
                            CC.TeamEmail(iRider, j) = FileStream.ReadLine()
                        Next

                        CC.TeamNumRiders(j) = CInt(FileStream.ReadLine())
                        CC.TeamAddInfo(j) = FileStream.ReadLine()                                               '---- NEW

                    Next

                Case "Pair"

                    ' A pair record takes name, colour, 2 × 5 rider lines and extra info, 13 lines
                    ' in all.
                    ReDim CC.PairName(CC.NumTPI), CC.PairColour(CC.NumTPI), CC.PairRider(2, CC.NumTPI),
                          CC.PairAge(2, CC.NumTPI), CC.PairPony(2, CC.NumTPI), CC.PairPhone(2, CC.NumTPI),
                          CC.PairEmail(2, CC.NumTPI), CC.PairAddInfo(CC.NumTPI)

                    For j = 1 To CC.NumTPI
                        CC.PairName(j) = FileStream.ReadLine()
                        CC.PairColour(j) = FileStream.ReadLine()

                        For iRider = 1 To 2
                            CC.PairRider(iRider, j) = FileStream.ReadLine()
                            CC.PairAge(iRider, j) = FileStream.ReadLine()
                            CC.PairPony(iRider, j) = FileStream.ReadLine()
                            CC.PairPhone(iRider, j) = FileStream.ReadLine()
                            CC.PairEmail(iRider, j) = FileStream.ReadLine()
                        Next

                        CC.PairAddInfo(j) = FileStream.ReadLine()                                           '--- NEW

                    Next

                Case "Ind"

                    ' An individual record has no name line of its own; its seven lines start with
                    ' the colour.
                    ReDim CC.IndColour(CC.NumTPI), CC.IndRider(CC.NumTPI), CC.IndAge(CC.NumTPI),
                          CC.IndPony(CC.NumTPI), CC.IndPhone(CC.NumTPI), CC.IndEmail(CC.NumTPI),
                          CC.IndAddInfo(CC.NumTPI)

                    For j = 1 To CC.NumTPI
                        CC.IndColour(j) = FileStream.ReadLine()
                        CC.IndRider(j) = FileStream.ReadLine()
                        CC.IndAge(j) = FileStream.ReadLine()
                        CC.IndPony(j) = FileStream.ReadLine()
                        CC.IndPhone(j) = FileStream.ReadLine()
                        CC.IndEmail(j) = FileStream.ReadLine()
                        CC.IndAddInfo(j) = FileStream.ReadLine()

                    Next

            End Select

        End If

        '----------------------------------
        'FORM 4 -  DRAW INFORMATION:
        '----------------------------------

        If sp_FormIsSaved(4) Then
            ' These five draw settings come before any per-session data. DrawValidationType keeps
            ' only the first character of its line.
            CC.MaxDefLines = CInt(FileStream.ReadLine())
            CC.MaxNumLines = CInt(FileStream.ReadLine())
            CC.DrawMode = FileStream.ReadLine()
            CC.DrawQuality = CInt(FileStream.ReadLine())
            CC.DrawValidationType = CChar(FileStream.ReadLine())    'NEW Jun 20

            ' NumHeats is sized to the last final but filled only for sessions spFirstSession to
            ' CC.LastSession; other entries stay 0 after ReDim.
            ReDim CC.NumHeats(CC.LastFinal)

            For iForm = spFirstSession To CC.LastSession
                CC.NumHeats(iForm) = CInt(FileStream.ReadLine())
                ' iMaxHeatNum starts at 0, so heat counts of 2, 3 and 1 leave it at 3.
                If iMaxHeatNum < CC.NumHeats(iForm) Then iMaxHeatNum = CC.NumHeats(iForm)
            Next

            ' The heat dimension is taken from the largest heat count over all sessions.
            ReDim CC.NumLines(CC.LastFinal, iMaxHeatNum)

            For iForm = spFirstSession To CC.LastSession
                For iHeat = 1 To CC.NumHeats(iForm)
                    CC.NumLines(iForm, iHeat) = CInt(FileStream.ReadLine())
                Next
            Next

            ' The line dimension uses GP_MaxNumLines rather than the MaxNumLines just read, so
            ' every line count read above must not exceed GP_MaxNumLines.
            ReDim CC.DrawName(CC.LastFinal, iMaxHeatNum, GP_MaxNumLines)

            For iForm = spFirstSession To CC.LastSession
                For iHeat = 1 To CC.NumHeats(iForm)
                    For iLine = 1 To CC.NumLines(iForm, iHeat)
                        CC.DrawName(iForm, iHeat, iLine) = FileStream.ReadLine()
                    Next
                Next
            Next

        End If

        '-------------------------------------------------------------------
        'FORM 5 - OSS, TEAM or QUAD BRONZE AND EXPEDITED FINALS:
        '-------------------------------------------------------------------


        '--- For the old 4 array situation [FininalFileDim, HeatFileDim, RaceFileDim and TPIFileDim],
        ' the 4th dimension is number of Lines. It is based on the maximun number of lines over the
        ' whole comp.

        If sp_FormIsSaved(5) Then
            ' Form 5 recomputes its own maxima, so the value of iMaxHeatNum left over from form 4
            ' is cleared first. iLastFinal sizes the arrays, while ti bounds the loops that read
            ' from the file.
            iLastFinal = CC.LastFinal
            iMaxHeatNum = 0
            iMaxNumRaces = 0
            iMaxNumLines = 0

            iii = FileStream.ReadLine()

            CC.OssStatus = CInt(FileStream.ReadLine())

            iii = FileStream.ReadLine()

            ReDim CC.OssNumHeats(iLastFinal)

            ' Heat counts are read only for finals 1 to ti. Any other entries stay 0 after ReDim,
            ' so the maximum scan below over all finals up to iLastFinal is not raised by them.
            For iFinal = 1 To ti
                CC.OssNumHeats(iFinal) = CInt(FileStream.ReadLine())
            Next

            For iFinal = 1 To iLastFinal
                If iMaxHeatNum < CC.OssNumHeats(iFinal) Then
                    iMaxHeatNum = CC.OssNumHeats(iFinal)
                End If
            Next

            iii = FileStream.ReadLine()

            ReDim CC.OssNumRaces(iLastFinal)

            ' Race counts are read per final rather than per heat, so every heat of a final shares
            ' the same number of races.
            For iFinal = 1 To ti                    '--- Only one final since OSS,BRZ
                CC.OssNumRaces(iFinal) = CInt(FileStream.ReadLine())
            Next

            For iFinal = 1 To iLastFinal
                If iMaxNumRaces < CC.OssNumRaces(iFinal) Then
                    iMaxNumRaces = CC.OssNumRaces(iFinal)
                End If
            Next

            iii = FileStream.ReadLine()

            ' Example: heat counts of 2 and 3 for finals 1 and 2 give OssNumLines(2, 3), with the
            ' third heat of final 1 left 0.
            ReDim CC.OssNumLines(iLastFinal, iMaxHeatNum)

            For iFinal = 1 To ti
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    CC.OssNumLines(iFinal, iHeat) = CInt(FileStream.ReadLine())
                Next
            Next

            ' iMaxNumLines becomes the line dimension for every later per-line array in this form.
            ' It also fixes how many custom IDs are read near the end.
            For iFinal = 1 To iLastFinal
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    If iMaxNumLines < CC.OssNumLines(iFinal, iHeat) Then
                        iMaxNumLines = CC.OssNumLines(iFinal, iHeat)
                    End If
                Next
            Next

            '--- ARRAYS REDIMMED : Finals ; HeatNums , Races , Breeds , Draws ; TPINums 16 May 2023 ------------

            iii = FileStream.ReadLine()

            ReDim CC.OssHS(iLastFinal, iMaxHeatNum)

            For iFinal = 1 To ti
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    ' Each heat of each final supplies one line, converted by String2HS before it
                    ' is stored.
                    CC.OssHS(iFinal, iHeat) = String2HS(FileStream.ReadLine())
                Next
            Next

            iii = FileStream.ReadLine()


            ' The race dimension is the largest race count over all finals, so finals with fewer
            ' races leave their trailing entries empty.
            ReDim CC.OssRaces(iLastFinal, iMaxNumRaces)

            For iFinal = 1 To ti
                For iRace = 1 To CC.OssNumRaces(iFinal)
                    CC.OssRaces(iFinal, iRace) = FileStream.ReadLine()
                Next
            Next

            iii = FileStream.ReadLine()

            ReDim CC.OssNumTPI(iLastFinal)
            ' One TPI count is stored per final, but only the count for final 1 is used later to
            ' size and read the TPI list.
            For iFinal = 1 To ti
                CC.OssNumTPI(iFinal) = CInt(FileStream.ReadLine())
            Next

            iii = FileStream.ReadLine()

            ReDim CC.OssDraw(iLastFinal, iMaxHeatNum, iMaxNumLines)
            ' Draw entries are one line per draw line, nested final, heat, line, matching the
            ' counts read above.
            For iFinal = 1 To ti
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    For iLine = 1 To CC.OssNumLines(iFinal, iHeat)
                        CC.OssDraw(iFinal, iHeat, iLine) = FileStream.ReadLine()
                    Next
                Next
            Next

            iii = FileStream.ReadLine()

            ' RRE and RRS values are interleaved, RRE first, for each line of each race of each
            ' heat. One final with 2 heats, 3 races and 4 lines per heat reads 2 × 3 × 4 × 2 = 48
            ' lines.
            ReDim CC.OssRRE(iLastFinal, iMaxHeatNum, iMaxNumRaces, iMaxNumLines)
            ReDim CC.OssRRS(iLastFinal, iMaxHeatNum, iMaxNumRaces, iMaxNumLines)
            For iFinal = 1 To ti
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    For iRace = 1 To CC.OssNumRaces(iFinal)
                        For iLine = 1 To CC.OssNumLines(iFinal, iHeat)
                            CC.OssRRE(iFinal, iHeat, iRace, iLine) = FileStream.ReadLine()
                            CC.OssRRS(iFinal, iHeat, iRace, iLine) = FileStream.ReadLine()
                        Next
                    Next
                Next
            Next

            iii = FileStream.ReadLine()

            ReDim CC.OssUsePP(iLastFinal, iMaxHeatNum)
            ' A single flag per heat precedes the per-line PP values read in the next block.
            For iFinal = 1 To ti
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    CC.OssUsePP(iFinal, iHeat) = CBool(FileStream.ReadLine())
                Next
            Next

            iii = FileStream.ReadLine()

            ReDim CC.OssPP(iLastFinal, iMaxHeatNum, iMaxNumLines)
            For iFinal = 1 To ti
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    For iLine = 1 To CC.OssNumLines(iFinal, iHeat)
                        CC.OssPP(iFinal, iHeat, iLine) = FileStream.ReadLine()
                    Next
                Next
            Next

            iii = FileStream.ReadLine()

            ' Four result values follow one another per draw line in the order Total, CF, GT, Pos,
            ' so a heat of 4 lines takes 16 lines.
            ReDim CC.OssTotal(iLastFinal, iMaxHeatNum, iMaxNumLines)
            ReDim CC.OssCF(iLastFinal, iMaxHeatNum, iMaxNumLines)
            ReDim CC.OssGT(iLastFinal, iMaxHeatNum, iMaxNumLines)
            ReDim CC.OssPos(iLastFinal, iMaxHeatNum, iMaxNumLines)

            For iFinal = 1 To ti
                For iHeat = 1 To CC.OssNumHeats(iFinal)
                    For iLine = 1 To CC.OssNumLines(iFinal, iHeat)
                        CC.OssTotal(iFinal, iHeat, iLine) = FileStream.ReadLine()
                        CC.OssCF(iFinal, iHeat, iLine) = FileStream.ReadLine()
                        CC.OssGT(iFinal, iHeat, iLine) = FileStream.ReadLine()
                        CC.OssPos(iFinal, iHeat, iLine) = FileStream.ReadLine()
                    Next
                Next
            Next

            iii = FileStream.ReadLine()

            ' The TPI list is sized and read using only OssNumTPI(1), the count for the first
            ' final.
            ReDim CC.OssTPIName(CC.OssNumTPI(1))
            ReDim CC.OssTPIColour(CC.OssNumTPI(1))

            Select Case CC.CompType

                Case "Team"
                    ' The rider dimension is fixed by comp type: 6 slots for teams, 2 for pairs
                    ' and 1 for individuals.
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 6)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 6)
                Case "Pair"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 2)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 2)
                Case "Ind"
                    ReDim CC.OssTPIRiderName(CC.OssNumTPI(1), 1)
                    ReDim CC.OssTPIPonyName(CC.OssNumTPI(1), 1)
            End Select

            ' Each TPI gives a name and a colour, then a rider line and a pony line per slot. That
            ' makes 14 lines for a team, 6 for a pair and 4 for an individual.
            For iTPI = 1 To CC.OssNumTPI(1)
                CC.OssTPIName(iTPI) = FileStream.ReadLine()
                CC.OssTPIColour(iTPI) = FileStream.ReadLine()

                Select Case CC.CompType
                    Case "Team"
                        For iRider = 1 To 6
                            CC.OssTPIRiderName(iTPI, iRider) = FileStream.ReadLine()
                            CC.OssTPIPonyName(iTPI, iRider) = FileStream.ReadLine()
                        Next
                    Case "Pair"
                        For iRider = 1 To 2
                            CC.OssTPIRiderName(iTPI, iRider) = FileStream.ReadLine()
                            CC.OssTPIPonyName(iTPI, iRider) = FileStream.ReadLine()
                        Next
                    Case "Ind"
                        CC.OssTPIRiderName(iTPI, 1) = FileStream.ReadLine()
                        CC.OssTPIPonyName(iTPI, 1) = FileStream.ReadLine()
                End Select
            Next

            iii = FileStream.ReadLine()

            ' tti is reset because it collects the largest group size for this tie-break block
            ' alone and is reused for the next.
            tti = 0

            ' When this flag line converts to false, none of the other TB1 lines are present in
            ' the file and the reader moves on to the next marker.
            CC.TB1_Exists = Text2Boolean(FileStream.ReadLine())

            If CC.TB1_Exists Then

                CC.TB1_Status = String2TBS(FileStream.ReadLine())

                CC.TB1_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)

                ' All group sizes are read before any entries, so the arrays can be sized by the
                ' largest group: sizes 3, 5 and 4 give a second dimension of 5.
                For Tms = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(Tms) = CInt(FileStream.ReadLine())
                Next

                For Tms = 1 To CC.TB1_NumGroups
                    If tti < CC.TB1_NumTPIinGroups(Tms) Then
                        tti = CC.TB1_NumTPIinGroups(Tms)
                    End If
                Next

                ReDim CC.TB1_Pos(CC.TB1_NumGroups, tti)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, tti)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, tti)

                ' Each entry takes three lines (position, name and points), with points parsed by
                ' CDbl.
                For Tms = 1 To CC.TB1_NumGroups
                    For iTPI = 1 To CC.TB1_NumTPIinGroups(Tms)
                        CC.TB1_Pos(Tms, iTPI) = FileStream.ReadLine()
                        CC.TB1_Name(Tms, iTPI) = FileStream.ReadLine()
                        CC.TB1_Points(Tms, iTPI) = CDbl(FileStream.ReadLine())
                    Next
                Next

            End If

            iii = FileStream.ReadLine()

            tti = 0

            ' TB2 follows the TB1 layout, except that each group header carries four lines
            ' interleaved per group: size, description, start-lowest-final value and a processed
            ' flag.
            CC.TB2_Exists = Text2Boolean(FileStream.ReadLine())

            If CC.TB2_Exists Then

                CC.TB2_Status = String2TBS(FileStream.ReadLine())

                CC.TB2_NumGroups = CInt(FileStream.ReadLine())
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)

                For Tms = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(Tms) = CInt(FileStream.ReadLine())
                    CC.TB2_GroupDescription(Tms) = FileStream.ReadLine()
                    CC.TB2_StartLowestFinal(Tms) = FileStream.ReadLine()
                    CC.TB2_Processed(Tms) = CBool(FileStream.ReadLine())
                Next

                ' As in TB1, the second dimension is the largest group size, so smaller groups
                ' leave their trailing entries empty.
                For Tms = 1 To CC.TB2_NumGroups
                    If tti < CC.TB2_NumTPIinGroups(Tms) Then
                        tti = CC.TB2_NumTPIinGroups(Tms)
                    End If
                Next

                ReDim CC.TB2_Pos(CC.TB2_NumGroups, tti)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, tti)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, tti)

                For Tms = 1 To CC.TB2_NumGroups
                    For iTPI = 1 To CC.TB2_NumTPIinGroups(Tms)
                        CC.TB2_Pos(Tms, iTPI) = FileStream.ReadLine()
                        CC.TB2_Name(Tms, iTPI) = FileStream.ReadLine()
                        CC.TB2_Points(Tms, iTPI) = CDbl(FileStream.ReadLine())
                    Next
                Next

            End If

            iii = FileStream.ReadLine()                     '-------------

            '--- The Completed Bronze Final

            ReDim CC.TBeF(iMaxHeatNum)
            ReDim CC.TBeFPos(iMaxHeatNum, iMaxNumLines)   'not as the pos in the bronze but the pos in the draw
            ReDim CC.TBeFGroup(iMaxHeatNum, iMaxNumLines)   'not as the pos in the bronze but the pos in the draw

            ' Bronze data is read only for final ti, using its own heat and line counts, while the
            ' arrays are sized by the maxima over all finals. Each heat gives a completed flag
            ' followed by a position line and a group line per draw line.
            For iHeat = 1 To CC.OssNumHeats(ti)
                CC.TBeF(iHeat) = CBool(FileStream.ReadLine())
                For iLine = 1 To CC.OssNumLines(ti, iHeat)
                    CC.TBeFPos(iHeat, iLine) = FileStream.ReadLine()
                    CC.TBeFGroup(iHeat, iLine) = FileStream.ReadLine()
                Next
            Next

            iii = FileStream.ReadLine()                     '------------- NEW Oct 2020

            '--- The Created Sessions

            CC.SesPreResCreated = CInt(FileStream.ReadLine())


            '--- OSSTestMode

            CC.OSSTestMode = Text2Boolean(FileStream.ReadLine())

            ' The session, test-mode and upload-mode values follow one another with no marker line
            ' between them.
            CC.OSSAutoUploadMode = Text2Boolean(FileStream.ReadLine())

            '--- TPI IDs : NUMBERS or CUSTOM ?

            ReDim CC.OSSTPICustomID(iMaxNumLines)                                             'NEW Due to new requirment that users can print a none drawn result sheet to do their own draw

            ' OSSTPICustomID has already been resized to iMaxNumLines, so it exists even when no
            ' custom IDs are stored.
            CC.OSSTPIIDType = CInt(FileStream.ReadLine())

            CC.OSSTPICustomIDUsed = Text2Boolean(FileStream.ReadLine())

            If CC.OSSTPICustomIDUsed Then

                ' The file holds no count for the custom IDs, so exactly iMaxNumLines lines are
                ' expected, one per draw position. A largest heat of 8 lines means 8 ID lines.
                For iTPI = 1 To iMaxNumLines
                    CC.OSSTPICustomID(iTPI) = FileStream.ReadLine()
                Next

            End If

            ' Each override takes four consecutive lines, stored in columns 1 to 4 of its row. A
            ' count of 0 reads nothing further and leaves only row 0 in the array.
            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine())

            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)

            For iri = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(iri, 1) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(iri, 2) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(iri, 3) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(iri, 4) = FileStream.ReadLine()
            Next



        End If


    End Sub

#End Region


End Module
