' Upgrades a competition record loaded from an older file layout and reads and writes the list of
' last used competitions. Each xReadCompFileNewIn step checks M12.sp_FormIsSaved flags and touches
' only the data areas marked as saved. Within those areas it sizes arrays added by a later layout
' and fills them with default values. Most steps take their array bounds from the largest
' OssNumHeats, OssNumRaces and OssNumLines across the finals, so those counts must already hold
' loaded values. The last used list is a text file with a version line, a count line, then four
' lines per competition, which ReadyLastUsedCompsFile30 reads back in the same order that
' WriteLastUsedCompFile writes them.
Imports System.IO

Partial Public Module M3

   ''' <summary>
   ''' Gives DrawMode its default only when form slot 4 is marked saved; otherwise the record is
   ''' left as it was.
   ''' </summary>
   Private Sub xReadCompFileNewIn41(ByRef CC As M13.CompetitionData)
      '41: New property: DrawMode (SavedData[4])
      If M12.sp_FormIsSaved(4) Then
         CC.DrawMode = "NormalDraw"   'Default
      End If
   End Sub
   ''' <summary>
   ''' Adds guardian arrays for the competition type and OSS hat colour arrays. ReDim without
   ''' Preserve clears anything those arrays already held. Pair and team guardian arrays are created
   ''' as (member, TPI), matching the layout that the step for 45 later transposes.
   ''' </summary>
   Private Sub xReadCompFileNewIn42(ByRef CC As M13.CompetitionData)
      '42: New property: GPDirectUsed (But, no global support yet)
      '42: New property: GuardianName, -Phone, and -EMail are not added to property list. But, some property / structure changes are AGAIN done here.
      Dim tPI As Integer
      '****TPI GuardianName, Phone, EMail
      If M12.sp_FormIsSaved(3) Then
         With CC
            ' A CompType other than "Ind", "Pair" or "Team" allocates no guardian arrays.
            Select Case .CompType
               Case "Ind"
                  ReDim .IndGuardianName(.NumTPI)
                  ReDim .IndGuardianPhone(.NumTPI)
                  ReDim .IndGuardianEmail(.NumTPI)
               Case "Pair"
                  ' Bounds run 0..2 by 0..NumTPI, so members are addressed 1 and 2 with index 0
                  ' unused.
                  ReDim .PairGuardianName(2, .NumTPI)
                  ReDim .PairGuardianPhone(2, .NumTPI)
                  ReDim .PairGuardianEmail(2, .NumTPI)
               Case "Team"
                  ReDim .TeamGuardianName(6, .NumTPI)
                  ReDim .TeamGuardianPhone(6, .NumTPI)
                  ReDim .TeamGuardianEmail(6, .NumTPI)
            End Select
         End With
      End If  'If SavedData(3)
      '****OSSeeded 
      If M12.sp_FormIsSaved(5) Then
         Dim tTotHats As Integer, tf As Integer, th As Integer
         ' The range covers sessions, semifinals and finals together; for example 2 sessions, 1
         ' semifinal and 1 final give tf = 1..4.
         tTotHats = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
         For tf = 1 To tTotHats
            For th = 1 To CC.OssNumHeats(tf)
               ' tPI starts at the Integer default 0 and ends as the largest line count in any
               ' heat; heats with 4, 6 and 5 lines leave tPI = 6.
               If tPI < CC.OssNumLines(tf, th) Then
                  tPI = CC.OssNumLines(tf, th)
               End If
            Next th
         Next tf
         ' With no heats at all tPI stays 0, so each array has the single element 0.
         ReDim CC.OSSTPIHatColName(tPI)
         ReDim CC.OSSTPIHatColor(tPI)
         CC.OSSCountBack = False
      End If
   End Sub
   ''' <summary>
   ''' Bounds in this step run over 1..CC.LastFinal. The step derives an open or closed status for
   ''' each race from the result entries already loaded.
   ''' </summary>
   Private Sub xReadCompFileNewIn43(ByRef CC As M13.CompetitionData)
      '43: New property: General_TextWidth (General_TextWidthSaved = 0)
      '43: New property: VCount[]
      Dim th As Integer
      Dim tf As Integer
      Dim tHeat As Integer
      Dim LastFinal, MaxNumHeats, MaxNumRaces, MaxNumLines As Integer
      LastFinal = CC.LastFinal
      MaxNumHeats = 0
      MaxNumRaces = 0
      MaxNumLines = 0
      Dim tRace As Integer
      Dim tOpen As Boolean
      If M12.sp_FormIsSaved(5) Then
         For tf = 1 To LastFinal
            If MaxNumHeats < CC.OssNumHeats(tf) Then
               MaxNumHeats = CC.OssNumHeats(tf)
            End If
         Next tf
         For tf = 1 To LastFinal
            If MaxNumRaces < CC.OssNumRaces(tf) Then
               MaxNumRaces = CC.OssNumRaces(tf)
            End If
         Next tf
         For tf = 1 To LastFinal
            For tHeat = 1 To CC.OssNumHeats(tf)
               If MaxNumLines < CC.OssNumLines(tf, tHeat) Then
                  MaxNumLines = CC.OssNumLines(tf, tHeat)
               End If
            Next tHeat
         Next tf
      End If
      ' Runs whether or not slot 5 is saved: row 1 of the mandatory-data flags copies the saved
      ' flag of every form slot.
      For th = 1 To M12.sp_TotNumFormsInSlot
         M12.sp_FormHasMandentoryData(1, th) = M12.sp_FormIsSaved(th)
      Next th
      If M12.sp_FormIsSaved(5) Then
         CC.PosMode = False
         ' The total TPI count is taken from the first entry of OssNumTPI only.
         CC.TotNumTPIs = CC.OssNumTPI(1)
         ReDim CC.OSSTPIHatColShortCode(MaxNumLines)
         For th = 1 To MaxNumLines
            CC.OSSTPIHatColShortCode(th) = ""
         Next th
         ' OssRS is sized from the maxima so that every (final, heat, race) triple in use fits in
         ' it.
         ReDim CC.OssRS(LastFinal, MaxNumHeats, MaxNumRaces)
         tOpen = False
         ' A race is Closed when every line has a non-empty OssRRE entry and Open otherwise. For
         ' example, three lines holding "A", "" and "C" give Open. A heat with zero lines keeps
         ' tInUse True, so its races are Closed.
         For tf = 1 To LastFinal
            For th = 1 To CC.OssNumHeats(tf)
               For tRace = 1 To CC.OssNumRaces(tf)
                  Dim tInUse As Boolean
                  tInUse = True
                  For tLine As Integer = 1 To CC.OssNumLines(tf, th)
                     If CC.OssRRE(tf, th, tRace, tLine) = "" Then
                        tInUse = False
                     End If
                  Next tLine
                  If tInUse = True Then
                     CC.OssRS(tf, th, tRace) = M14.RaceStatus.Closed
                  Else
                     CC.OssRS(tf, th, tRace) = M14.RaceStatus.Open
                     tOpen = True
                  End If
                  ' Scanning stops at the first Open race. Races after it keep the value the fresh
                  ' ReDim gave them, not a computed status.
                  If tOpen = True Then
                     Exit For
                  End If
               Next tRace
               ' Exit For leaves only the innermost loop, so the tOpen flag is checked again at
               ' each outer level to stop all three loops.
               If tOpen = True Then
                  Exit For
               End If
            Next th
            If tOpen = True Then
               Exit For
            End If
         Next tf
      End If
   End Sub
   ''' <summary>
   ''' Adds per-heat race counts and race lists for OSS, and defaults for fields that OSS does not
   ''' use. The maxima are taken over 1..LastFinal in the same way as the step for 43.
   ''' </summary>
   Private Sub xReadCompFileNewIn44(ByRef CC As M13.CompetitionData)
      '44: New property: OsxNumRaces[]
      '44: New property: OsxAdvancedRacesMode[]
      '44: New property: O_sxRaces[]
      '44: New property: TemplateVersion
      Dim tf As Integer            'Index  Variabler
      Dim LastFinal As Integer
      Dim tHeat As Integer
      Dim MaxNumRaces As Integer
      Dim MaxNumHeats As Integer
      Dim MaxNumLines As Integer
      Dim tRace As Integer
      LastFinal = CC.LastFinal
      MaxNumRaces = 0
      MaxNumHeats = 0
      MaxNumLines = 0
      Dim tTBHat As Integer
      If M12.sp_FormIsSaved(5) Then
         For tf = 1 To LastFinal
            If MaxNumRaces < CC.OssNumRaces(tf) Then
               MaxNumRaces = CC.OssNumRaces(tf)
            End If
         Next tf
         For tf = 1 To LastFinal
            If MaxNumHeats < CC.OssNumHeats(tf) Then
               MaxNumHeats = CC.OssNumHeats(tf)
            End If
         Next tf
         For tf = 1 To LastFinal
            For tHeat = 1 To CC.OssNumHeats(tf)
               If MaxNumLines < CC.OssNumLines(tf, tHeat) Then
                  MaxNumLines = CC.OssNumLines(tf, tHeat)
               End If
            Next tHeat
         Next tf
      End If
      If M12.sp_FormIsSaved(2) Then
         CC.NumTBRaces = 1
         ' tTBHat is the index of the first final. For example, 2 sessions and 1 semifinal put the
         ' finals at 4 and above.
         tTBHat = CC.NumSessions + CC.NumSemiFinals + 1
         For tf = tTBHat To CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
            ' Only column 0 of AfinalOnly is cleared, for each final index.
            CC.AfinalOnly(tf, 0) = False     'Not used here
         Next tf
         CC.UseSwapRacesInEvenHeats = 0      'Not used here
      End If
      If M12.sp_FormIsSaved(5) Then
         ReDim CC.OsxNumRaces(LastFinal, MaxNumHeats)
         For tf = 1 To CC.LastFinal
            For tHeat = 1 To CC.OssNumHeats(tf)
               ' Every heat of a final starts with that final's race count.
               CC.OsxNumRaces(tf, tHeat) = CC.OssNumRaces(tf)
            Next tHeat
         Next tf
         ReDim CC.OsxAdvancedRacesMode(LastFinal)
         For tf = 1 To CC.LastFinal
            CC.OsxAdvancedRacesMode(tf) = False
         Next tf
         ReDim CC.OsxRaces(LastFinal, MaxNumHeats, MaxNumRaces)
         For tf = 1 To CC.LastFinal
            For tHeat = 1 To CC.OssNumHeats(tf)
               For tRace = 1 To CC.OsxNumRaces(tf, tHeat)
                  ' Each heat gets a copy of its final's race list, so all heats of a final start
                  ' with the same races.
                  CC.OsxRaces(tf, tHeat, tRace) = CC.OssRaces(tf, tRace)
               Next tRace
            Next tHeat
         Next tf
         CC.TotalsOnly = False 'Not Used in OSS
         CC.LowerFinals = False  'Not Used in OSS
         ' OssTRRE is created empty at the full (final, heat, line) size.
         ReDim CC.OssTRRE(LastFinal, MaxNumHeats, MaxNumLines)
      End If
   End Sub
   ''' <summary>
   ''' Converts the pair and team member arrays from (member, TPI) to (TPI, member); individual
   ''' competitions need no change. Each array is first copied into a local array in the old layout.
   ''' ReDim then clears and resizes it, and the values are written back transposed. The copy must
   ''' come before the ReDim, because ReDim without Preserve discards the old contents. For example,
   ''' old PairRider(2, 5) becomes PairRider(5, 2). Only indices from 1 are copied, so row and
   ''' column 0 start empty.
   ''' </summary>
   Private Sub xReadCompFileNewIn45(ByRef CC As M13.CompetitionData)
      '45: Pair and Team data is stored as (TPI, Member)
      '45: New properties: AssistantRefereesType(), ArenaPartyType()
      '45: New properties: DefaultStartWeekday(), DefaultStartTime(), DefaultArena()
      '45: New properties: HeatStartWeekday(), HeatStartTime(), HeatArena()
      '45: New property: AssistLiveStream
      Dim tf As Integer
      Dim tHeat As Integer
      Dim tIdx As Integer
      Dim LastFinal As Integer
      Dim MaxNumRaces As Integer
      Dim MaxNumHeats As Integer
      Dim MaxNumLines As Integer
      LastFinal = CC.LastFinal
      MaxNumRaces = 0
      MaxNumHeats = 0
      MaxNumLines = 0
      If M12.sp_FormIsSaved(3) Then
         Dim tMember As Integer
         Select Case CC.CompType
            Case "Pair"
               ' The local array has the same bounds as the old layout: 0..2 members by 0..NumTPI
               ' entries.
               Dim tRider(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tRider(tMember, tIdx) = CC.PairRider(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairRider(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairRider(tIdx, tMember) = tRider(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tAge(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tAge(tMember, tIdx) = CC.PairAge(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairAge(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairAge(tIdx, tMember) = tAge(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tPony(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tPony(tMember, tIdx) = CC.PairPony(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairPony(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairPony(tIdx, tMember) = tPony(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tPhone(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tPhone(tMember, tIdx) = CC.PairPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairPhone(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairPhone(tIdx, tMember) = tPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tEmail(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tEmail(tMember, tIdx) = CC.PairEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairEmail(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairEmail(tIdx, tMember) = tEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tGuardianName(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tGuardianName(tMember, tIdx) = CC.PairGuardianName(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairGuardianName(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairGuardianName(tIdx, tMember) = tGuardianName(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tGuardianPhone(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tGuardianPhone(tMember, tIdx) = CC.PairGuardianPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairGuardianPhone(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairGuardianPhone(tIdx, tMember) = tGuardianPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tGuardianEmail(2, CC.NumTPI) As String
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     tGuardianEmail(tMember, tIdx) = CC.PairGuardianEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.PairGuardianEmail(CC.NumTPI, 2)
               For tMember = 1 To 2
                  For tIdx = 1 To CC.NumTPI
                     CC.PairGuardianEmail(tIdx, tMember) = tGuardianEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
            Case "Team"
               ' The team branch repeats the pair conversion with members 1..6.
               Dim tRider(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tRider(tMember, tIdx) = CC.TeamRider(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamRider(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamRider(tIdx, tMember) = tRider(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tAge(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tAge(tMember, tIdx) = CC.TeamAge(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamAge(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamAge(tIdx, tMember) = tAge(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tPony(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tPony(tMember, tIdx) = CC.TeamPony(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamPony(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamPony(tIdx, tMember) = tPony(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tPhone(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tPhone(tMember, tIdx) = CC.TeamPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamPhone(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamPhone(tIdx, tMember) = tPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tEmail(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tEmail(tMember, tIdx) = CC.TeamEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamEmail(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamEmail(tIdx, tMember) = tEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tGuardianName(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tGuardianName(tMember, tIdx) = CC.TeamGuardianName(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamGuardianName(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamGuardianName(tIdx, tMember) = tGuardianName(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tGuardianPhone(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tGuardianPhone(tMember, tIdx) = CC.TeamGuardianPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamGuardianPhone(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamGuardianPhone(tIdx, tMember) = tGuardianPhone(tMember, tIdx)
                  Next tIdx
               Next tMember
               Dim tGuardianEmail(6, CC.NumTPI) As String
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     tGuardianEmail(tMember, tIdx) = CC.TeamGuardianEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
               ReDim CC.TeamGuardianEmail(CC.NumTPI, 6)
               For tMember = 1 To 6
                  For tIdx = 1 To CC.NumTPI
                     CC.TeamGuardianEmail(tIdx, tMember) = tGuardianEmail(tMember, tIdx)
                  Next tIdx
               Next tMember
         End Select
      End If
      ' Three referee-type and arena-party entries are set to "-1"; index 0 is left empty.
      If M12.sp_FormIsSaved(4) Then
         ReDim CC.AssistantRefereesType(3)
         ReDim CC.ArenaPartyType(3)
         For tIdx = 1 To 3
            CC.AssistantRefereesType(tIdx) = "-1"
            CC.ArenaPartyType(tIdx) = "-1"
         Next tIdx
      End If
      If M12.sp_FormIsSaved(5) Then
         ' MaxNumHeats is recomputed here; the other maxima are not used in this step.
         MaxNumHeats = 0
         For tf = 1 To LastFinal
            If MaxNumHeats < CC.OssNumHeats(tf) Then
               MaxNumHeats = CC.OssNumHeats(tf)
            End If
         Next tf
         ' The default start weekday, time and arena each hold a single element at index 0.
         ReDim CC.DefaultStartWeekday(0)
         ReDim CC.DefaultStartTime(0)
         ReDim CC.DefaultArena(0)
         CC.DefaultStartWeekday(0) = ""
         ' The start time is set to the current time minus 100 years, and the same value is used
         ' for every heat below.
         CC.DefaultStartTime(0) = DateTime.Now.AddYears(-100)
         CC.DefaultArena(0) = ""
         ' The heat schedule arrays are sized by (LastFinal, MaxNumHeats), while the fill loop
         ' below runs over sessions, semifinals and finals.
         ReDim CC.HeatStartWeekday(LastFinal, MaxNumHeats)
         ReDim CC.HeatStartTime(LastFinal, MaxNumHeats)
         ReDim CC.HeatArena(LastFinal, MaxNumHeats)
         For tf = 1 To CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
            For tHeat = 1 To CC.OssNumHeats(tf)
               CC.HeatStartWeekday(tf, tHeat) = ""
               CC.HeatStartTime(tf, tHeat) = DateTime.Now.AddYears(-100)
               CC.HeatArena(tf, tHeat) = ""
            Next tHeat
         Next tf
      End If
      If M12.sp_FormIsSaved(5) Then
         CC.AssistLiveStream = False
      End If
   End Sub
   ''' <summary>
   ''' Sizes the TB1 group arrays to the larger of TB1_NumGroups and TB2_NumGroups. Nationality
   ''' arrays are created for the competition type, and both logos are cleared. For example,
   ''' TB1_NumGroups = 3 and TB2_NumGroups = 5 give indices 0..5.
   ''' </summary>
   Private Sub xReadCompFileNewIn451(ByRef CC As M13.CompetitionData)
      '45: New properties: TB1_NumGrous, TB1_GroupDescription(), TB1_StartLowestFinal(), TB1PROCESSED()
      '45: New properties: IndNationality(), PairNationality(), TeamNationality()
      '45: New properties: UpperLeftLogo, UpperRightLogo  'Objects (Can only be read/write through XML serialization/deserialization)
      Dim LastFinal As Integer
      Dim MaxNumRaces As Integer
      Dim MaxNumHeats As Integer
      Dim MaxNumLines As Integer
      LastFinal = CC.LastFinal
      MaxNumRaces = 0
      MaxNumHeats = 0
      MaxNumLines = 0

      If M12.sp_FormIsSaved(5) Then

         Dim MaxTB1NumGroups As Integer = 0
         If MaxTB1NumGroups < CC.TB1_NumGroups Then
            MaxTB1NumGroups = CC.TB1_NumGroups
         End If
         If MaxTB1NumGroups < CC.TB2_NumGroups Then
            MaxTB1NumGroups = CC.TB2_NumGroups
         End If

         ' Preserve keeps earlier contents, but the loop below blanks indices 1..Max again, so
         ' only index 0 keeps an old value.
         ReDim Preserve CC.TB1_GroupDescription(MaxTB1NumGroups)
         ReDim Preserve CC.TB1_StartLowestFinal(MaxTB1NumGroups)
         ReDim Preserve CC.TB1_Processed(MaxTB1NumGroups)

         For i As Integer = 1 To MaxTB1NumGroups
            CC.TB1_GroupDescription(i) = ""
            CC.TB1_StartLowestFinal(i) = ""
            CC.TB1_Processed(i) = False
         Next

      End If
      If M12.sp_FormIsSaved(3) Then
         Select Case CC.CompType
            Case "Ind"
               ReDim CC.IndNationality(CC.NumTPI)
            Case "Pair"
               ' Pair nationality already uses the (TPI, member) layout that the step for 45
               ' produces. Individual and team nationality have one entry per TPI.
               ReDim CC.PairNationality(CC.NumTPI, 2)
            Case "Team"
               ReDim CC.TeamNationality(CC.NumTPI)
         End Select
      End If
      ' Both logos are cleared even when no form slot is saved.
      CC.UpperLeftLogo = Nothing
      CC.UpperRightLogo = Nothing
   End Sub
   ''' <summary>
   ''' Creates DrawFlag sized to the total number of sessions, semifinals and finals and to the
   ''' largest heat and line counts. Every used (final, heat, line) entry is set to an empty string.
   ''' </summary>
   Private Sub AdditionalConfiguration_451_to_460(ByRef CC As M13.CompetitionData)
      '45: CC.AdditionalConfiguration used to add "zero" values to the file.		
      Dim tf As Integer
      Dim tHeat As Integer
      Dim tLine As Integer
      Dim Maxth As Integer
      Dim MaxtHeat As Integer
      Dim MaxtLine As Integer
      If M12.sp_FormIsSaved(5) Then
         With CC
            ' The maximum line count is taken across all heats of all finals, not only from the
            ' heat with the most heats.
            Maxth = CC.NumSessions + CC.NumSemiFinals + CC.NumFinals   'Calculating the max value of the different dimentions
            MaxtHeat = 0
            MaxtLine = 0
            For tf = 1 To Maxth
               If MaxtHeat < CC.OssNumHeats(tf) Then
                  MaxtHeat = CC.OssNumHeats(tf)
               End If
               For tHeat = 1 To CC.OssNumHeats(tf)
                  If MaxtLine < CC.OssNumLines(tf, tHeat) Then
                     MaxtLine = CC.OssNumLines(tf, tHeat)
                  End If
               Next tHeat
            Next tf
            ReDim CC.DrawFlag(Maxth, MaxtHeat, MaxtLine)
            For tf = 1 To CC.NumSessions + CC.NumSemiFinals + CC.NumFinals
               For tHeat = 1 To CC.OssNumHeats(tf)
                  For tLine = 1 To CC.OssNumLines(tf, tHeat)
                     CC.DrawFlag(tf, tHeat, tLine) = ""
                  Next tLine
               Next tHeat
            Next tf
         End With  'CC
      End If
   End Sub
   Public Sub WriteCompFile(ByVal FileName As String)
      ' The folder and file name are joined by plain string concatenation, so no separator is
      ' added between them.
      M3b.Comp.SaveComp460x(M12.spCompFolder & FileName)
   End Sub
   ''' <summary>
   ''' Reads LUCs.dat from the system folder. If the file cannot be opened, the method skips
   ''' silently and LUCs is left untouched.
   ''' </summary>
   Public Sub ReadyLastUsedComps()
      Dim fName As String = "LUCs.dat"
      Dim SR As StreamReader
      Dim FileOK As Boolean = False
      Try
         SR = File.OpenText(M12.spSystemFolder & fName)
         FileOK = True
      Catch e As Exception
         FileOK = False
      End Try
      Dim Version As Integer
      If FileOK Then
         Try
            ' The first line is converted implicitly to Integer. Text that is not numeric raises
            ' an error, which the Catch reports. A missing line converts to 0 and gets the invalid
            ' version message.
            Version = SR.ReadLine()   'Läser rad 1
            Select Case Version
               Case Is >= 30
                  ReadyLastUsedCompsFile30(SR)     'file contains one line for each competition
               Case Else
                  MsgBox("Invalid version read from file! (Last Used Competition File)")   'File Data ERROR
            End Select
         Catch
            MsgBox("There were errors reading data from the Last Used Competition File.")
         End Try
         ' The close has its own Try, so it is still attempted after a read error.
         Try
            SR.Close()
         Catch
            MsgBox("Not able to close the Last Used Competition File.")
         End Try
      End If
   End Sub
   ''' <summary>
   ''' The caller has already read the version line. The second line, read into Version, is the
   ''' number of entries. Index 0 of LUCs stays unused, and a count of 0 leaves a one-element array
   ''' with nothing filled. The four lines are read in the same order as WriteLastUsedCompFile
   ''' writes them.
   ''' </summary>
   Public Sub ReadyLastUsedCompsFile30(ByVal FileStream As StreamReader)
      Dim Version As Integer
      Version = FileStream.ReadLine
      ReDim M13.LUCs(Version)
      For i As Integer = 1 To Version
         M13.LUCs(i).CompID = FileStream.ReadLine()
         M13.LUCs(i).CompName = FileStream.ReadLine
         M13.LUCs(i).CompPlace = FileStream.ReadLine
         M13.LUCs(i).CompDate = FileStream.ReadLine
      Next
   End Sub
   ''' <summary>
   ''' Recreates LUCs.dat and overwrites any earlier file. The first line is
   ''' sp_thisGP_VersionRelease, which ReadyLastUsedComps converts to an integer and accepts only
   ''' when it is at least 30.
   ''' </summary>
   Public Sub WriteLastUsedCompFile()
      Dim FileSW As StreamWriter
      Dim fName As String = "LUCs.dat"
      Dim OK As Boolean
      Dim CompLength As Integer
      Dim Version As Integer = 0
      OK = False
      Try
         FileSW = File.CreateText(M12.spSystemFolder & fName)
         OK = True
      Catch e As Exception
         MsgBox("Not able to Create LUC File!")
         OK = False
      End Try
      If OK Then
         ' Index 0 is unused, so an array declared LUCs(3) has Length 4 and writes 3 entries.
         CompLength = M13.LUCs.Length - 1
         Try
            FileSW.WriteLine(M12.sp_thisGP_VersionRelease)
            FileSW.WriteLine(CompLength)
            ' The field order ID, name, place, date must match ReadyLastUsedCompsFile30, which
            ' reads four lines per entry by position.
            For i As Integer = 1 To CompLength
               FileSW.WriteLine(M13.LUCs(i).CompID)        'Only written to file for reading in same version/order for comparison
               FileSW.WriteLine(M13.LUCs(i).CompName)
               FileSW.WriteLine(M13.LUCs(i).CompPlace)
               FileSW.WriteLine(M13.LUCs(i).CompDate)
            Next
         Catch
            MsgBox("There were errors writing data to the LUC File.")
         End Try
         Try
            ' The close is attempted even after a write error, because it has its own Try.
            FileSW.Close()
         Catch
            MsgBox("Not able to close the LUC File.")
         End Try
      End If
   End Sub
End Module
