' Loads a saved competition from a line-per-value text stream into a CompetitionData, block by
' block. A digit string near the top says which form blocks were saved, and only those blocks are
' read. The reads must follow exactly the order in which the file was written, because each
' ReadLine consumes one line and a skipped or extra read shifts every later field. Counts read
' early (sessions, heats, races, lines, entries) size the arrays through ReDim and bound the later
' loops. Module-level state such as sp_FormIsSaved, spFirstSession, GP_MaxNumLines and tpAutoTest
' is both read and written here.
Imports Microsoft.Win32
Imports MSExcel = Microsoft.Office.Interop.Excel 'add a reference to Microsoft Excel 14.0 Object Library on the COM tab
Imports System.IO
Imports GemBox
Imports GemBox.Spreadsheet
Imports System.Drawing.Printing
Imports System.Drawing.Text ' for Private objPrivateFonts As New PrivateFontCollection
Imports System.Runtime.InteropServices ' for Private cc, mem and fonts
Imports OfficeOpenXml ' for EPPlus
Imports OfficeOpenXml.Style ' for EPPlus
Imports OfficeOpenXml.Drawing.Chart ' for EPPlus


Partial Public Module M3

    ''' <summary>
    ''' CC is filled in place, and the stream is left at the line after the last value read; it is
    ''' not closed here. Any conversion failure (CInt, CBool, DateTime.Parse) throws out of the
    ''' routine with CC partly filled.
    ''' </summary>
    Private Sub xReadCompFile45(FileStream As StreamReader, ByRef CC As CompetitionData)
        Dim x As String
        Dim e As Integer
        Dim h As Integer
        Dim l As Integer
        Dim q As Integer
        Dim r As Integer
        Dim s As Integer
        Dim t As Integer
        Dim v As Integer
        Dim w As Integer
        ' LF, MH, MNRP, MNL, MNF and ML hold the largest index seen for a dimension, so a ReDim
        ' with them can hold every jagged row read later.
        Dim LF As Integer
        Dim MH As Integer
        Dim MNRP As Integer
        Dim MNL As Integer
        Dim MNF As Integer
        Dim ML As Integer
        Dim ac As Integer

        ' The first line is the read-only flag. CBool throws on text it cannot convert.
        CC.Read_Only = CBool(FileStream.ReadLine)
        x = FileStream.ReadLine
        ' x has one character per form slot, and Mid is 1-based, so character e belongs to form e.
        ' For example, "10110" marks forms 1, 3 and 4 as saved. Any non-zero digit counts as
        ' saved. A string shorter than sp_TotNumFormsInSlot gives "" from Mid, which CInt rejects.
        For e = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(x, e, 1)) = 0 Then
                sp_FormIsSaved(e) = False
            Else
                sp_FormIsSaved(e) = True
            End If
        Next
        x = FileStream.ReadLine
        ' The second digit string fills only row 1 of sp_FormHasMandentoryData. Unlike the saved
        ' flags, it does not decide which blocks are read below.
        For e = 1 To sp_TotNumFormsInSlot
            If CInt(Mid(x, e, 1)) = 0 Then
                sp_FormHasMandentoryData(1, e) = False
            Else
                sp_FormHasMandentoryData(1, e) = True
            End If
        Next

        ' The form 1 block is twelve lines in fixed order. If it is absent, CC keeps whatever
        ' values it already held for these fields.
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

            ' MNF is the total number of sessions, semi-finals and finals. For example, 3 + 1 + 1
            ' = 5. It stays 0 when form 1 was not saved, so every loop bounded by MNF then reads
            ' nothing.
            MNF = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
        End If

        ' get the basic Comp Details
        Call CreateFirstLast(1, CC.NumSessions, CC.NumSemiFinals, CC.NumFinals)
        ' LF is copied from CC.LastFinal after the CreateFirstLast call. It bounds most
        ' per-session loops in the draw and results blocks.
        LF = CC.LastFinal

        '#2
        If sp_FormIsSaved(2) = True Then
            ' One race count is read per session index 1..MNF, and these counts bound the
            ' race-name reads below.
            CC.SpecifyRacesIndividualy = CBool(FileStream.ReadLine)
            For r = 1 To MNF
                CC.NumRaces(r) = CInt(FileStream.ReadLine)
            Next

            CC.MaxNumRaces = CInt(FileStream.ReadLine)
            CC.RaceType = FileStream.ReadLine
            ' Race names are stored flattened, session after session. With NumRaces = 4, 4, 3 this
            ' loop consumes 11 lines.
            For r = 1 To MNF
                For q = 1 To CC.NumRaces(r)
                    CC.Races(r, q) = FileStream.ReadLine
                Next
            Next

            ' Only the final indexes are visited, starting after the sessions and semi-finals.
            ' With 3 sessions and 1 semi-final, r starts at 5. Each final has one flag, and only a
            ' True flag is followed by one flag per race.
            For r = CC.NumSessions + CC.NumSemiFinals + 1 To MNF
                CC.AfinalOnly(r, 0) = CBool(FileStream.ReadLine)
                If CC.AfinalOnly(r, 0) = True Then
                    For q = 1 To CC.NumRaces(r)
                        CC.AfinalOnly(r, q) = CBool(FileStream.ReadLine)
                    Next q
                End If
            Next r

            CC.NumTBRaces = CInt(FileStream.ReadLine)
            ' ReDim gives indexes 0..NumTBRaces, and only 1 upward is filled. A count of 0 reads
            ' no names.
            ReDim CC.TB_Race(CC.NumTBRaces)
            For v = 1 To CC.NumTBRaces
                CC.TB_Race(v) = FileStream.ReadLine
            Next

            ' The value is read as a number. Any positive value means one per-session flag follows
            ' for each index up to MNF. Zero or a negative value means none follows.
            CC.UseSwapRacesInEvenHeats = CInt(FileStream.ReadLine)
            If CC.UseSwapRacesInEvenHeats > 0 Then
                For r = 1 To MNF
                    CC.SwapRacesInThisSession(r) = CBool(FileStream.ReadLine)
                Next
            End If

        End If

        '#3
        If sp_FormIsSaved(3) = True Then
            ' NumTPI is the entry count, and CompType picks the record layout. A CompType that
            ' matches no Case reads no entry lines at all.
            CC.NumTPI = CInt(FileStream.ReadLine)
            Select Case CC.CompType
                Case "Ind" ' Individual Comp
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

                    ' Each individual entry is exactly ten lines, in the order assigned below.
                    For v = 1 To CC.NumTPI
                        CC.IndColour(v) = FileStream.ReadLine
                        CC.IndRider(v) = FileStream.ReadLine
                        CC.IndAge(v) = FileStream.ReadLine
                        CC.IndPony(v) = FileStream.ReadLine
                        CC.IndPhone(v) = FileStream.ReadLine
                        CC.IndEmail(v) = FileStream.ReadLine
                        CC.IndGuardianName(v) = FileStream.ReadLine
                        CC.IndGuardianPhone(v) = FileStream.ReadLine
                        CC.IndGuardianEmail(v) = FileStream.ReadLine
                        CC.IndAddInfo(v) = FileStream.ReadLine
                    Next v

                Case "Pair" ' Pairs Comp
                    ReDim CC.PairName(CC.NumTPI)
                    ReDim CC.PairColour(CC.NumTPI)
                    ReDim CC.PairRider(CC.NumTPI, 2)
                    ReDim CC.PairAge(CC.NumTPI, 2)
                    ReDim CC.PairPony(CC.NumTPI, 2)
                    ReDim CC.PairPhone(CC.NumTPI, 2)
                    ReDim CC.PairEmail(CC.NumTPI, 2)
                    ReDim CC.PairGuardianName(CC.NumTPI, 2)
                    ReDim CC.PairGuardianPhone(CC.NumTPI, 2)
                    ReDim CC.PairGuardianEmail(CC.NumTPI, 2)
                    ReDim CC.PairAddInfo(CC.NumTPI)

                    ' Each pair record is a name and a colour, then eight lines for each of the
                    ' two riders, then the additional info: 19 lines in total.
                    For v = 1 To CC.NumTPI
                        CC.PairName(v) = FileStream.ReadLine
                        CC.PairColour(v) = FileStream.ReadLine
                        For w = 1 To 2
                            CC.PairRider(v, w) = FileStream.ReadLine
                            CC.PairAge(v, w) = FileStream.ReadLine
                            CC.PairPony(v, w) = FileStream.ReadLine
                            CC.PairPhone(v, w) = FileStream.ReadLine
                            CC.PairEmail(v, w) = FileStream.ReadLine
                            CC.PairGuardianName(v, w) = FileStream.ReadLine
                            CC.PairGuardianPhone(v, w) = FileStream.ReadLine
                            CC.PairGuardianEmail(v, w) = FileStream.ReadLine
                        Next
                        CC.PairAddInfo(v) = FileStream.ReadLine
                    Next v

                Case "Team" ' Team Comp
                    ReDim CC.TeamName(CC.NumTPI)
                    ReDim CC.TeamColour(CC.NumTPI)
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

                    ' Each team record always reads six rider blocks of eight lines whatever
                    ' TeamNumRiders says: 2 + 48 + 2 = 52 lines. The rider count itself comes
                    ' after the rider blocks.
                    For v = 1 To CC.NumTPI
                        CC.TeamName(v) = FileStream.ReadLine
                        CC.TeamColour(v) = FileStream.ReadLine
                        For w = 1 To 6
                            CC.TeamRider(v, w) = FileStream.ReadLine
                            CC.TeamAge(v, w) = FileStream.ReadLine
                            CC.TeamPony(v, w) = FileStream.ReadLine
                            CC.TeamPhone(v, w) = FileStream.ReadLine
                            CC.TeamEmail(v, w) = FileStream.ReadLine
                            CC.TeamGuardianName(v, w) = FileStream.ReadLine
                            CC.TeamGuardianPhone(v, w) = FileStream.ReadLine
                            CC.TeamGuardianEmail(v, w) = FileStream.ReadLine
                        Next
                        CC.TeamNumRiders(v) = FileStream.ReadLine
                        CC.TeamAddInfo(v) = FileStream.ReadLine
                    Next v
            End Select
        End If

        '#4
        If sp_FormIsSaved(4) = True Then
            ' The form 4 block holds the draw settings, the per-session heat and line counts, and
            ' the draw itself.
            CC.MaxDefLines = CInt(FileStream.ReadLine)
            CC.MaxNumLines = CInt(FileStream.ReadLine)
            CC.DrawMode = FileStream.ReadLine
            CC.DrawQuality = FileStream.ReadLine
            CC.DrawValidationType = CChar(FileStream.ReadLine)
            ' In IMGADraw mode the file has an extra parts-done line here. It also has a draw
            ' number before each draw name further down.
            If CC.DrawMode = "IMGADraw" Then
                CC.IMGADrawPartsDone = CInt(FileStream.ReadLine)
            End If
            ' Heat counts cover only spFirstSession..CC.LastSession, in an array sized to LF. MH
            ' keeps the largest count, and it starts at 0 because it is not set before this loop.
            ReDim CC.NumHeats(LF)
            For r = spFirstSession To CC.LastSession
                CC.NumHeats(r) = FileStream.ReadLine
                If MH < CC.NumHeats(r) Then MH = CC.NumHeats(r)
            Next
            ' The heat dimension is the largest heat count over the sessions.
            ReDim CC.NumLines(LF, MH)
            ' One line count is read per heat of each session, in session-then-heat order.
            For r = spFirstSession To CC.LastSession
                For h = 1 To CC.NumHeats(r)
                    CC.NumLines(r, h) = FileStream.ReadLine
                Next
            Next
            ' The draw arrays are sized by CC.NumSessions, MH and GP_MaxNumLines. They do not use
            ' LF or the line counts just read.
            ReDim CC.DrawNumber(CC.NumSessions, MH, GP_MaxNumLines)
            ReDim CC.DrawName(CC.NumSessions, MH, GP_MaxNumLines)
            For r = spFirstSession To CC.LastSession
                For h = 1 To CC.NumHeats(r)
                    For l = 1 To CC.NumLines(r, h)
                        ' Per draw line, the order is number then name in IMGADraw mode, and name
                        ' only otherwise.
                        If CC.DrawMode = "IMGADraw" Then
                            CC.DrawNumber(r, h, l) = FileStream.ReadLine
                        End If
                        CC.DrawName(r, h, l) = FileStream.ReadLine
                    Next
                Next
            Next

            ReDim CC.AssistantRefereesType(3)
            ReDim CC.ArenaPartyType(3)
            ' Assistant referee and arena party types are interleaved, one of each for v = 1 to 3.
            For v = 1 To 3
                CC.AssistantRefereesType(v) = FileStream.ReadLine
                CC.ArenaPartyType(v) = FileStream.ReadLine
            Next
        End If

        '#5
        If sp_FormIsSaved(5) = True Then
            ' MH, MNRP and MNL are reset because MH still holds the draw block's maximum. The
            ' results block computes its own maxima.
            ML = CC.LastFinal ' Mayority Final (largest number)
            MH = 0
            MNRP = 0
            MNL = 0

            ' Lines read into x are section marker lines that are consumed and discarded; only the
            ' one before the line counts is ever inspected.
            x = FileStream.ReadLine
            CC.OssStatus = FileStream.ReadLine

            x = FileStream.ReadLine
            ReDim CC.OssNumHeats(ML)
            ' Heat counts are read for sessions 1..LF. MH then becomes the largest heat count
            ' across all of them.
            For r = 1 To LF ' must have possible max.
                CC.OssNumHeats(r) = FileStream.ReadLine
            Next
            For r = 1 To ML
                If MH < CC.OssNumHeats(r) Then MH = CC.OssNumHeats(r)
            Next

            x = FileStream.ReadLine
            ReDim CC.OsxNumRaces(ML, MH) ' First make sure everything is the same size
            ' Race counts per heat are read for sessions 1..MNF, while the other per-heat loops in
            ' this block run to LF.
            For r = 1 To MNF
                For h = 1 To CC.OssNumHeats(r)
                    CC.OsxNumRaces(r, h) = FileStream.ReadLine
                Next h
            Next r
            'next re-read but this time find the largest
            MNRP = 0
            ' This second pass finds MNRP, the largest race count in any heat, which sizes the
            ' race dimension of OssRS, OsxRaces and the result arrays.
            For r = 1 To ML
                For h = 1 To CC.OssNumHeats(r)
                    If MNRP < CC.OsxNumRaces(r, h) Then MNRP = CC.OsxNumRaces(r, h)
                Next h
            Next r

            x = FileStream.ReadLine
            ' The marker is checked only when tpAutoTest is set. A mismatch shows a message box
            ' but reading carries on.
            If tpAutoTest = True Then
                If Left(x, 9) = "Num Lines" Then
                    'ok - good sign!
                Else
                    MsgBox("Out Of Sync at Num Lines.")
                End If
            End If

            ' One line count is read per heat, and MNL becomes the largest of them. MNL sizes
            ' every per-line array from here on, including the hat colour and custom ID tables.
            ReDim CC.OssNumLines(ML, MH)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    CC.OssNumLines(r, h) = FileStream.ReadLine
                Next h
            Next r

            For r = 1 To ML
                For h = 1 To CC.OssNumHeats(r)
                    If MNL < CC.OssNumLines(r, h) Then MNL = CC.OssNumLines(r, h)
                Next h
            Next r

            '====
            x = FileStream.ReadLine

            ' Each heat status line is converted by M4.String2HS.
            ReDim CC.OssHS(ML, MH)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    CC.OssHS(r, h) = M4.String2HS(FileStream.ReadLine)
                Next h
            Next r

            x = FileStream.ReadLine
            ' One race status line per race per heat is converted by M4.String2RS.
            ReDim CC.OssRS(ML, MH, MNRP)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For q = 1 To CC.OsxNumRaces(r, h)
                        CC.OssRS(r, h, q) = M4.String2RS(FileStream.ReadLine)
                    Next q
                Next h
            Next r

            x = FileStream.ReadLine
            ' The advanced races flag is read for sessions 1..MNF, but the next loop checks it for
            ' every session up to LF.
            ReDim CC.OsxAdvancedRacesMode(ML)
            For r = 1 To MNF
                CC.OsxAdvancedRacesMode(r) = FileStream.ReadLine
            Next

            x = FileStream.ReadLine()
            ReDim CC.OsxRaces(ML, MH, MNRP)
            For r = 1 To LF
                ' Without advanced mode, only heat 1's race names are read, and each later heat
                ' copies them by position. If heat 1 has A, B, C, heat 2 gets A, B, C with no
                ' lines read. A later heat with more races than heat 1 copies slots that were
                ' never filled.
                If CC.OsxAdvancedRacesMode(r) = False Then
                    For q = 1 To CC.OsxNumRaces(r, 1)
                        CC.OsxRaces(r, 1, q) = FileStream.ReadLine
                    Next q
                    For h = 2 To CC.OssNumHeats(r)
                        For q = 1 To CC.OsxNumRaces(r, h)
                            CC.OsxRaces(r, h, q) = CC.OsxRaces(r, 1, q)
                        Next q
                    Next h
                Else ' OsxAdvancedRacesMode = True
                    ' In advanced mode every heat carries its own race list in the file.
                    For h = 1 To CC.OssNumHeats(r)
                        For q = 1 To CC.OsxNumRaces(r, h)
                            CC.OsxRaces(r, h, q) = FileStream.ReadLine
                        Next q
                    Next h
                End If
            Next r

            x = FileStream.ReadLine
            ' One entry count is read per session.
            ReDim CC.OssNumTPI(ML)
            For r = 1 To LF
                CC.OssNumTPI(r) = FileStream.ReadLine
            Next

            '===================================================================
            x = FileStream.ReadLine
            ' One draw line is read per line of each heat.
            ReDim CC.OssDraw(ML, MH, MNL)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For l = 1 To CC.OssNumLines(r, h)
                        CC.OssDraw(r, h, l) = FileStream.ReadLine
                    Next l
                Next h
            Next r

            '===================================================================
            x = FileStream.ReadLine

            ' Race results come in pairs of lines (OssRRE, then OssRRS) per line, per race, per
            ' heat. For example, a heat with 3 races and 4 lines consumes 24 lines.
            ReDim CC.OssRRE(ML, MH, MNRP, MNL)
            ReDim CC.OssRRS(ML, MH, MNRP, MNL)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For q = 1 To CC.OsxNumRaces(r, h)
                        For l = 1 To CC.OssNumLines(r, h)
                            CC.OssRRE(r, h, q, l) = FileStream.ReadLine
                            CC.OssRRS(r, h, q, l) = FileStream.ReadLine
                        Next l
                    Next q
                Next h
            Next r

            '===================================================================
            x = FileStream.ReadLine
            ' OssTRRE is allocated either way, but it is filled only when TotalsOnly is true.
            CC.TotalsOnly = M4.Text2Boolean(FileStream.ReadLine)
            ReDim CC.OssTRRE(ML, MH, MNL)
            If CC.TotalsOnly Then
                For r = 1 To LF
                    For h = 1 To CC.OssNumHeats(r)
                        For l = 1 To CC.OssNumLines(r, h)
                            CC.OssTRRE(r, h, l) = FileStream.ReadLine
                        Next l
                    Next h
                Next r
            End If

            '===================================================================
            x = FileStream.ReadLine
            ' One OssUsePP value is read per heat, followed after a marker by one OssPP value per
            ' line.
            ReDim CC.OssUsePP(ML, MH)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    CC.OssUsePP(r, h) = FileStream.ReadLine
                Next h
            Next r

            x = FileStream.ReadLine
            ReDim CC.OssPP(ML, MH, MNL)
            For r = 1 To LF
                For h = 1 To CC.OssNumHeats(r)
                    For l = 1 To CC.OssNumLines(r, h)
                        CC.OssPP(r, h, l) = FileStream.ReadLine
                    Next l
                Next h
            Next r

            x = FileStream.ReadLine
            ' Each line stores four interleaved values: total, OssCF, OssGT, position.
            ReDim CC.OssTotal(ML, MH, MNL)
            ReDim CC.OssCF(ML, MH, MNL)
            ReDim CC.OssGT(ML, MH, MNL)
            ReDim CC.OssPos(ML, MH, MNL)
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
            x = FileStream.ReadLine
            '#####################
            CC.TotNumTPIs = FileStream.ReadLine
            ' The name and colour arrays are sized by TotNumTPIs. The rider and pony columns
            ' depend on the type: 6 for Team, 2 for Pair, 1 for Ind. Any other type leaves them
            ' unallocated.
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

            ' Each entry is a name and a colour followed by rider/pony line pairs, one pair per
            ' rider slot of its type.
            For v = 1 To CC.TotNumTPIs
                CC.OssTPIName(v) = FileStream.ReadLine
                CC.OssTPIColour(v) = FileStream.ReadLine
                Select Case CC.CompType
                    Case "Team"
                        ' Team riders
                        For w = 1 To 6
                            CC.OssTPIRiderName(v, w) = FileStream.ReadLine
                            CC.OssTPIPonyName(v, w) = FileStream.ReadLine
                        Next
                    Case "Pair"
                        ' Pair riders
                        For w = 1 To 2
                            CC.OssTPIRiderName(v, w) = FileStream.ReadLine
                            CC.OssTPIPonyName(v, w) = FileStream.ReadLine
                        Next
                    Case "Ind"
                        ' Individual rider
                        CC.OssTPIRiderName(v, 1) = FileStream.ReadLine
                        CC.OssTPIPonyName(v, 1) = FileStream.ReadLine
                End Select

            Next v

            '#####################
            x = FileStream.ReadLine
            'get the numbers for arrays from below
            ac = 0
            ' Tie-break 1 is read only when its flag is true. The layout is status, group count,
            ' size per group, then position, name and points per member. ac is the largest group,
            ' so groups of 3 and 5 give ac = 5 and 24 member lines.
            CC.TB1_Exists = M4.Text2Boolean(FileStream.ReadLine)
            If CC.TB1_Exists = True Then
                CC.TB1_Status = M4.String2TBS(FileStream.ReadLine)
                CC.TB1_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB1_NumTPIinGroups(CC.TB1_NumGroups)
                For t = 1 To CC.TB1_NumGroups
                    CC.TB1_NumTPIinGroups(t) = CInt(FileStream.ReadLine)
                Next

                For t = 1 To CC.TB1_NumGroups
                    If ac < CC.TB1_NumTPIinGroups(t) Then ac = CC.TB1_NumTPIinGroups(t)
                Next
                ReDim CC.TB1_Pos(CC.TB1_NumGroups, ac)
                ReDim CC.TB1_Name(CC.TB1_NumGroups, ac)
                ReDim CC.TB1_Points(CC.TB1_NumGroups, ac)
                For t = 1 To CC.TB1_NumGroups
                    For s = 1 To CC.TB1_NumTPIinGroups(t)
                        CC.TB1_Pos(t, s) = FileStream.ReadLine
                        CC.TB1_Name(t, s) = FileStream.ReadLine
                        CC.TB1_Points(t, s) = FileStream.ReadLine
                    Next
                Next

            End If

            '#####################
            x = FileStream.ReadLine
            'get the numbers for arrays below
            ac = 0
            ' Tie-break 2 follows the same pattern. Its group header is four interleaved lines:
            ' size, description, lowest start final, processed flag.
            CC.TB2_Exists = M4.Text2Boolean(FileStream.ReadLine)
            If CC.TB2_Exists = True Then
                CC.TB2_Status = M4.String2TBS(FileStream.ReadLine)
                CC.TB2_NumGroups = CInt(FileStream.ReadLine)
                ReDim CC.TB2_NumTPIinGroups(CC.TB2_NumGroups)
                ReDim CC.TB2_GroupDescription(CC.TB2_NumGroups)
                ReDim CC.TB2_StartLowestFinal(CC.TB2_NumGroups)
                ReDim CC.TB2_Processed(CC.TB2_NumGroups)
                For t = 1 To CC.TB2_NumGroups
                    CC.TB2_NumTPIinGroups(t) = CInt(FileStream.ReadLine)
                    CC.TB2_GroupDescription(t) = FileStream.ReadLine
                    CC.TB2_StartLowestFinal(t) = FileStream.ReadLine
                    CC.TB2_Processed(t) = CBool(FileStream.ReadLine)
                Next

                For t = 1 To CC.TB2_NumGroups
                    If ac < CC.TB2_NumTPIinGroups(t) Then ac = CC.TB2_NumTPIinGroups(t)
                Next
                ReDim CC.TB2_Pos(CC.TB2_NumGroups, ac)
                ReDim CC.TB2_Name(CC.TB2_NumGroups, ac)
                ReDim CC.TB2_Points(CC.TB2_NumGroups, ac)
                For t = 1 To CC.TB2_NumGroups
                    For s = 1 To CC.TB2_NumTPIinGroups(t)
                        CC.TB2_Pos(t, s) = FileStream.ReadLine
                        CC.TB2_Name(t, s) = FileStream.ReadLine
                        CC.TB2_Points(t, s) = FileStream.ReadLine
                    Next
                Next
            End If

            '#####################
            x = FileStream.ReadLine
            ' This block uses only the last final, LF. Each of its heats has one flag, then a
            ' position and a group line per line.
            ReDim CC.TBeF(MH)
            ReDim CC.TBeFPos(MH, MNL)
            ReDim CC.TBeFGroup(MH, MNL)
            For h = 1 To CC.OssNumHeats(LF)
                CC.TBeF(h) = CBool(FileStream.ReadLine)
                For l = 1 To CC.OssNumLines(LF, h)
                    CC.TBeFPos(h, l) = FileStream.ReadLine
                    CC.TBeFGroup(h, l) = FileStream.ReadLine
                Next
            Next

            '#####################
            x = FileStream.ReadLine
            ' These run-wide settings come in a fixed order. Several are converted by
            ' M4.Text2Boolean rather than CBool.
            CC.SesPreresCreated = FileStream.ReadLine
            CC.OSSTestMode = M4.Text2Boolean(FileStream.ReadLine)
            CC.OSSAutoUploadMode = M4.Text2Boolean(FileStream.ReadLine)
            ' The semi-final population line exists only when there is exactly one semi-final, and
            ' it goes through GPC_SFPopMode.
            If CC.NumSemiFinals = 1 Then
                CC.SFPopMethod = GPC_SFPopMode(FileStream.ReadLine)
            End If

            CC.OSSTPIIDType = FileStream.ReadLine
            CC.OSSCountBack = M4.Text2Boolean(FileStream.ReadLine)
            CC.CFtoFinals = M4.Text2Boolean(FileStream.ReadLine)
            CC.PosMode = M4.Text2Boolean(FileStream.ReadLine)
            CC.AssistLiveStream = M4.Text2Boolean(FileStream.ReadLine)
            CC.LowerFinals = M4.Text2Boolean(FileStream.ReadLine)
            ' Three counts follow only when LowerFinals is true.
            If CC.LowerFinals = True Then
                CC.NumUpperFinals = CInt(FileStream.ReadLine)
                CC.NumLowerFinals = CInt(FileStream.ReadLine)
                CC.B_FinalNum = CInt(FileStream.ReadLine)
            End If

            x = FileStream.ReadLine
            ReDim CC.OSSTPIHatColName(MNL)
            ReDim CC.OSSTPIHatColShortCode(MNL)
            ReDim CC.OSSTPIHatColor(MNL)
            ' Each hat colour is a name, a short code, then three integer lines. Arguments are
            ' evaluated left to right, so they map to red, green and blue. A value outside 0..255
            ' makes Color.FromArgb throw.
            For l = 1 To MNL
                CC.OSSTPIHatColName(l) = FileStream.ReadLine
                CC.OSSTPIHatColShortCode(l) = FileStream.ReadLine
                CC.OSSTPIHatColor(l) = Color.FromArgb(CInt(FileStream.ReadLine), CInt(FileStream.ReadLine), CInt(FileStream.ReadLine))
            Next

            x = FileStream.ReadLine
            ' The custom ID array is allocated even when unused, and it is filled only when the
            ' flag is true.
            ReDim CC.OSSTPICustomID(MNL)
            CC.OSSTPICustomIDUsed = M4.Text2Boolean(FileStream.ReadLine)
            If CC.OSSTPICustomIDUsed Then
                For l = 1 To MNL
                    CC.OSSTPICustomID(l) = FileStream.ReadLine
                Next
            End If

            x = FileStream.ReadLine
            ' The defaults are stored at index 0 of one-element arrays. DateTime.Parse uses the
            ' current culture and throws on text it cannot parse.
            ReDim CC.DefaultStartWeekday(0)
            ReDim CC.DefaultStartTime(0)
            ReDim CC.DefaultArena(0)
            CC.DefaultStartWeekday(0) = FileStream.ReadLine
            CC.DefaultStartTime(0) = DateTime.Parse(FileStream.ReadLine)
            CC.DefaultArena(0) = FileStream.ReadLine

            ' The per-heat weekday, start time and arena are written as three separate passes: all
            ' weekdays first, then all times, then all arenas.
            ReDim CC.HeatStartWeekday(ML, MH)
            For r = 1 To LF
                For h = 1 To CC.OssNumheats(r)
                    CC.HeatStartWeekday(r, h) = FileStream.ReadLine
                Next
            Next
            ReDim CC.HeatStartTime(ML, MH)
            For r = 1 To LF
                For h = 1 To CC.OssNumheats(r)
                    CC.HeatStartTime(r, h) = DateTime.Parse(FileStream.ReadLine)
                Next
            Next
            ReDim CC.HeatArena(ML, MH)
            For r = 1 To LF
                For h = 1 To CC.OssNumheats(r)
                    CC.HeatArena(r, h) = FileStream.ReadLine
                Next
            Next
            '#####################################

            x = FileStream.ReadLine()
            ' Each race name override is four lines stored in columns 1..4. Row 0 and column 0 are
            ' left unused.
            CC.NumRaceNameOverrides = CInt(FileStream.ReadLine())
            ReDim CC.RaceNameOverrideInfo(CC.NumRaceNameOverrides, 4)
            For v = 1 To CC.NumRaceNameOverrides
                CC.RaceNameOverrideInfo(v, 1) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(v, 2) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(v, 3) = FileStream.ReadLine()
                CC.RaceNameOverrideInfo(v, 4) = FileStream.ReadLine()
            Next
        End If
    End Sub


End Module
