Partial Public Module M13

    ''' <summary>
    ''' One competition as read from a competition file (xReadCompFile). A Structure: CC(1) exists
    ''' as soon as CC is ReDimmed, and its arrays are ReDimmed by the readers.
    ''' </summary>
    Public Structure CompetitionData
        Public Read_Only As Boolean

        'Form 1 - Comp Info
        Public CompID As String
        Public CompName As String
        Public CompPlace As String
        Public CompDate As String
        Public OneDayComp As Boolean
        Public CompType As String                       'Ind / Pair / Team
        Public NumSessions As Integer
        Public NumSemiFinals As Integer
        Public NumFinals As Integer
        Public UseMultiLguPrints As Boolean
        Public CompStartDate As String
        Public CompEndDate As String
        Public UpperLeftLogo As String
        Public UpperRightLogo As String

        'Set by CreateFirstLast
        Public LastSession As Integer
        Public FirstSemiFinal As Integer
        Public LastSemiFinal As Integer
        Public FirstFinal As Integer
        Public LastFinal As Integer

        'Form 2 - Races
        Public SpecifyRacesIndividualy As Boolean
        Public NumRaces() As Integer                    '(session)
        Public MaxNumRaces As Integer
        Public RaceType As String
        Public Races(,) As String                       '(session, race)
        Public AfinalOnly(,) As Boolean                 '(session, race); race 0 = any set
        Public NumTBRaces As Integer
        Public TB_Race() As String
        Public UseSwapRacesInEvenHeats As Integer
        Public SwapRacesInThisSession() As Boolean

        'Form 3 - Teams/Pairs/Individuals
        Public NumTPI As Integer
        Public UseNationalFlags As Boolean
        Public IndColour() As String
        Public IndRider() As String
        Public IndNationality() As String
        Public IndAge() As String
        Public IndPony() As String
        Public IndPhone() As String
        Public IndEmail() As String
        Public IndGuardianName() As String
        Public IndGuardianPhone() As String
        Public IndGuardianEmail() As String
        Public IndAddInfo() As String
        Public PairName() As String
        Public PairColour() As String
        Public PairNationality(,) As String             '(TPI, member); before 45 (member, TPI)
        Public PairRider(,) As String
        Public PairAge(,) As String
        Public PairPony(,) As String
        Public PairPhone(,) As String
        Public PairEmail(,) As String
        Public PairGuardianName(,) As String
        Public PairGuardianPhone(,) As String
        Public PairGuardianEmail(,) As String
        Public PairAddInfo() As String
        Public TeamName() As String
        Public TeamColour() As String
        Public TeamNationality() As String
        Public TeamRider(,) As String                   '(TPI, member); before 45 (member, TPI)
        Public TeamAge(,) As String
        Public TeamPony(,) As String
        Public TeamPhone(,) As String
        Public TeamEmail(,) As String
        Public TeamGuardianName(,) As String
        Public TeamGuardianPhone(,) As String
        Public TeamGuardianEmail(,) As String
        Public TeamNumRiders() As Integer
        Public TeamAddInfo() As String

        'Form 4 - Draw
        Public MaxDefLines As Integer
        Public MaxNumLines As Integer
        Public DrawMode As String                       'NormalDraw / IMGADraw
        Public DrawQuality As Integer
        Public DrawValidationType As Char
        Public IMGADrawPartsDone As Integer
        Public NumHeats() As Integer                    '(session)
        Public NumLines(,) As Integer                   '(session, heat)
        Public DrawNumber(,,) As String                 '(session, heat, line)
        Public DrawName(,,) As String
        Public DrawFlag(,,) As String
        Public AssistantRefereesType() As String
        Public ArenaPartyType() As String

        'Form 5 - OSS
        Public OssStatus As Integer
        Public OssNumHeats() As Integer                 '(final)
        Public OssNumRaces() As Integer                 '(final), before 44
        Public OsxNumRaces(,) As Integer                '(final, heat)
        Public OssNumLines(,) As Integer                '(final, heat)
        Public OssHS(,) As HeatStatus
        Public OssRS(,,) As RaceStatus                  '(final, heat, race)
        Public OsxAdvancedRacesMode() As Boolean
        Public OssRaces(,) As String                    '(final, race), before 44
        Public OsxRaces(,,) As String                   '(final, heat, race)
        Public OssNumTPI() As Integer
        Public OssDraw(,,) As String                    '(final, heat, line)
        Public OssRRE(,,,) As String                    '(final, heat, race, line)
        Public OssRRS(,,,) As String
        Public TotalsOnly As Boolean
        Public OssTRRE(,,) As String
        Public OssUsePP(,) As Boolean
        Public OssPP(,,) As String
        Public OssTotal(,,) As String
        Public OssCF(,,) As String
        Public OssGT(,,) As String
        Public OssPos(,,) As String
        Public TotNumTPIs As Integer
        Public OssTPIName() As String
        Public OssTPIColour() As String
        Public OssTPIRiderName(,) As String             '(TPI, rider)
        Public OssTPIPonyName(,) As String

        'Tie-breaks
        Public TB1_Exists As Boolean
        Public TB1_Status As TBStatus
        Public TB1_NumGroups As Integer
        Public TB1_NumTPIinGroups() As Integer
        Public TB1_GroupDescription() As String
        Public TB1_StartLowestFinal() As String
        Public TB1_Processed() As Boolean
        Public TB1_Pos(,) As String                     '(group, TPI)
        Public TB1_Name(,) As String
        Public TB1_Points(,) As Double
        Public TB2_Exists As Boolean
        Public TB2_Status As TBStatus
        Public TB2_NumGroups As Integer
        Public TB2_NumTPIinGroups() As Integer
        Public TB2_GroupDescription() As String
        Public TB2_StartLowestFinal() As String
        Public TB2_Processed() As Boolean
        Public TB2_Pos(,) As String
        Public TB2_Name(,) As String
        Public TB2_Points(,) As Double
        Public TBeF() As Boolean                        '(heat) of the last final
        Public TBeFPos(,) As String                     '(heat, line)
        Public TBeFGroup(,) As String

        Public SesPreResCreated As Integer
        Public OSSTestMode As Boolean
        Public OSSAutoUploadMode As Boolean
        Public SFPopMethod As SFPopulationMethod
        Public OSSTPIIDType As Integer
        Public OSSCountBack As Boolean
        Public CFtoFinals As Boolean
        Public PosMode As Boolean
        Public AssistLiveStream As Boolean
        Public LowerFinals As Boolean
        Public NumUpperFinals As Integer
        Public NumLowerFinals As Integer
        Public B_FinalNum As Integer
        Public OSSTPIHatColName() As String             '(line)
        Public OSSTPIHatColShortCode() As String
        Public OSSTPIHatColor() As Color
        Public OSSTPICustomIDUsed As Boolean
        Public OSSTPICustomID() As String
        Public DefaultStartWeekday() As String          'only index 0
        Public DefaultStartTime() As DateTime
        Public DefaultArena() As String
        Public HeatStartWeekday(,) As String            '(final, heat)
        Public HeatStartTime(,) As DateTime
        Public HeatArena(,) As String
        Public NumRaceNameOverrides As Integer
        Public RaceNameOverrideInfo(,) As String        '(override, 1..4)

        'Form 6 - Print
        Public f6PrintType As String
        Public f6Heading As Boolean
        Public f6HeadingStd As Boolean
        Public f6HeadingCust As Boolean
        Public f6Header As Boolean
        Public f6Footer As Boolean
        Public f6AddText1 As Boolean
        Public f6AddText2 As Boolean
        Public f6GroupName As Boolean
        Public f6TrainerName As Boolean
        Public f6TrainerPhone As Boolean
        Public f6RiderName As Boolean
        Public f6RiderPhone As Boolean
        Public f6PonyName As Boolean
        Public f6CustHeadingText As String
        Public f6AddInfoText1 As String
        Public f6AddInfoText2 As String

        'Form 7 - Arena Party
        Public ApWarnUserAboutTpiUpdates As Boolean
        Public ApLinesSes As String
        Public ApLinesSF As String
        Public ApLinesFin As String
        Public ApDistSesNormal As Integer
        Public ApDistSfNormal As Integer
        Public ApDistFinNormal As Integer
        Public ApDistSesDouble As Integer
        Public ApDistSfDouble As Integer
        Public ApDistFinDouble As Integer
        Public ApMaxNumHeats As Integer
        Public ApMaxNumLines As Integer
        Public ApNumHeats() As Integer                  '(session)
        Public ApNumLines(,) As Integer                 '(session, heat)
        Public AP(,,) As String                         '(session, heat, line)

        'Form 8 - Assistant Referees
        Public ArWarnUserAboutTpiUpdates As Boolean
        Public ArLinesSes As String
        Public ArLinesSF As String
        Public ArLinesFin As String
        Public ArDistSesNormal As Integer
        Public ArDistSfNormal As Integer
        Public ArDistFinNormal As Integer
        Public ArDistSesDouble As Integer
        Public ArDistSfDouble As Integer
        Public ArDistFinDouble As Integer
        Public ArMaxNumHeats As Integer
        Public ArMaxNumLines As Integer
        Public ArNumHeats() As Integer
        Public ArNumLines(,) As Integer
        Public AR(,,) As String
    End Structure

    ''' <summary>
    ''' Best draw numbers per draw (BackgroundDrawClass.LoadBestDrawNumbers).
    ''' </summary>
    Public Structure xBestDraw
        Public Lines() As Short
        Public R1Num As Short
        Public R2Num As Short
    End Structure

    Public LUCs() As CompetitionData                    'last used competitions (LUCs.dat)
    Public BD() As xBestDraw
    Public SD As SavedDraw

End Module
