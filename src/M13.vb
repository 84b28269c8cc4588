Partial Public Module M13

    ''' <summary>
    ''' One competition as read from a competition file (xReadCompFile). A Structure: CC(1) exists
    ''' as soon as CC is ReDimmed, and its arrays are ReDimmed by the readers.
    ''' </summary>
    Public Structure CompetitionData
        ''' <summary>
        ''' Assigning one CompetitionData to another copies the plain fields, but each array field
        ''' still refers to the same array. Element writes therefore show through both copies, while
        ''' a ReDim replaces the array in one copy only.
        ''' </summary>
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
        ''' <summary>
        ''' This is indexed by session, like the first dimension of Races and AfinalOnly.
        ''' </summary>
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
        ''' <summary>
        ''' Extra info is kept once per pair rather than per member, unlike the Pair fields above,
        ''' which have a member dimension.
        ''' </summary>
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
        ''' <summary>
        ''' NumHeats and NumLines give the counts behind the (session, heat, line) layout of
        ''' DrawNumber, DrawName and DrawFlag.
        ''' </summary>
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
        ''' <summary>
        ''' The Osx arrays carry a heat dimension that OssNumRaces and OssRaces lack, so the races
        ''' can differ from heat to heat within one final. Both forms are kept in the structure.
        ''' </summary>
        Public OsxNumRaces(,) As Integer                '(final, heat)
        Public OssNumLines(,) As Integer                '(final, heat)
        Public OssHS(,) As HeatStatus
        Public OssRS(,,) As RaceStatus                  '(final, heat, race)
        Public OsxAdvancedRacesMode() As Boolean
        Public OssRaces(,) As String                    '(final, race), before 44
        Public OsxRaces(,,) As String                   '(final, heat, race)
        Public OssNumTPI() As Integer
        Public OssDraw(,,) As String                    '(final, heat, line)
        ''' <summary>
        ''' Per-line results use four dimensions, so a ReDim must give all four bounds, and ReDim
        ''' Preserve can change only the last one, the line.
        ''' </summary>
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
        ''' <summary>
        ''' These hold the hat colour per line in the same three forms as the spPreDefHatColSeq
        ''' arrays: name, short code and Color.
        ''' </summary>
        Public OSSTPIHatColName() As String             '(line)
        Public OSSTPIHatColShortCode() As String
        Public OSSTPIHatColor() As Color
        Public OSSTPICustomIDUsed As Boolean
        Public OSSTPICustomID() As String
        ''' <summary>
        ''' The default weekday, start time and arena are single values at index 0, while
        ''' HeatStartWeekday, HeatStartTime and HeatArena hold one value per final and heat.
        ''' </summary>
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

    ''' <summary>
    ''' StartUp runs ReDim LUCs(0) just before ReadyLastUsedComps, so index 0 exists before the last
    ''' used competitions are read in.
    ''' </summary>
    Public LUCs() As CompetitionData                    'last used competitions (LUCs.dat)
    Public BD() As xBestDraw
    Public SD As SavedDraw


    Public Structure RaceTable
        Public Domestic() As String
        Public International() As String
        Public Custom() As String
        Public PonyClub() As String
        Public PrintLanguage(,) As String
    End Structure

    Public RT As RaceTable                              'race tables per race type and print language (frm_Race.ReloadRaceBoxes ReLoadRaceEquipmentTables)

    ' Start-up parameter, colour, race list, language and INI structures, and their globals.

    Public Structure xGlobalParameters
        Public PrintFolder As String
        Public BackupFolder As String
        Public DrawQuality As Integer
        Public DrawValidationType As Char
        Public CompLength As String
        Public CompType As String
        Public NumSes As Integer
        Public NumFinales As Integer
        Public NumPreferedLines As Integer
        Public MaxNumLines As Integer
        Public NumRacesSes As Integer
        Public NumRacesFin As Integer
        Public RaceType As String
        Public LanguageChoise As Integer
        Public DefaultLanguageFile As String
        Public PaperType As String
        Public spFtpPublicPath As String
        Public spFtpSite As String
        Public spFtpPwdVisible As String
        Public spFtpEnableSsl As Boolean
        Public spFtpUsePassive As Boolean
        Public spFtpUseBinary As Boolean
        Public spFtpKeepAlive As Boolean
        Public spFtpTimeout As Integer
        Public Country As String
    End Structure

    ''' <summary>
    ''' One race list: SessionsFinals holds one digit per count (sessions, semi-finals, finals),
    ''' NumRaces(1..) the races in each, Races(1..) all races in turn and then the tie-break race.
    ''' </summary>
    Public Class xRaceListStore
        Public SessionsFinals As String
        Public NumRaces(9) As Integer
        Public Races(9 * 14 + 1) As String
    End Class

    Public Structure xOriginalRaces
        Public Race() As String
    End Structure

    Public Structure xOriginalEquipment
        Public Equipment(,) As String
    End Structure

    ''' <summary>
    ''' Draw holds integers here, unlike the string draw arrays of CompetitionData.
    ''' </summary>
    Public Structure SavedDraw
        Public NumTeams As Integer
        Public NumSessions As Integer
        Public NumHeats As Integer
        Public NumLines() As Integer
        Public Draw(,,) As Integer
    End Structure

    ''' <summary>
    ''' Screen texts. A new instance holds the default (English) texts.
    ''' </summary>
    Public Class Language
        Public CV_btn_Save_Text As String = "Save"
        Public CV_btn_Close_Text As String = "Close"
        Public F1_lbl_Heading_Text As String = "Competition"
        Public F1_lbl_CompName_Text As String = "Name"
        Public F1_lbl_CompPlace_Text As String = "Location"
        Public F1_lbl_CompDate_Text As String = "Date / Weekend"
        Public F1_lbl_StartDate_Text As String = "Start date:"
        Public F1_lbl_EndDate_Text As String = "End date:"
        Public F1_btn_DeleteCompetition_Text As String = "Delete Competition"
        Public F1_btn_EraseAll_Text As String = "Erase All"
        Public F1_btn_1Day_Text As String = "One day Competition"
        Public F1_btn_23Day_Text As String = "Two/Three day Competition"
        Public F1_gbox_CompKeyInfo_Text As String = "Competition"
        Public F1_chbox_UseMultiLanguagePrints_Text As String = "Use Multilanguage Printouts"
        Public F1_gbox_TypeOfCompetition_Text As String = "Type of Competition"
        Public F1_rbtn_Team_Text As String = "Team"
        Public F1_rbtn_Pair_Text As String = "Pair"
        Public F1_rbtn_Individual_Text As String = "Individual"
        Public F1_gbox_NumSessions_Text As String = "No of Sessions"
        Public F1_rbtn_1sessions_Text As String = "1 session"
        Public F1_rbtn_2sessions_Text As String = "2 sessions"
        Public F1_rbtn_3sessions_Text As String = "3 sessions"
        Public F1_rbtn_4sessions_Text As String = "4 sessions"
        Public F1_gbox_NumFinals_Text As String = "Type of Finals"
        Public F1_rbtn_0finals_Text As String = "None"
        Public F1_rbtn_1finals_Text As String = "One"
        Public F1_rbtn_2finals_Text As String = "Double"
        Public CV_Month01_Long As String = "January"
        Public CV_Month02_Long As String = "February"
        Public CV_Month03_Long As String = "March"
        Public CV_Month04_Long As String = "April"
        Public CV_Month05_Long As String = "May"
        Public CV_Month06_Long As String = "June"
        Public CV_Month07_Long As String = "July"
        Public CV_Month08_Long As String = "August"
        Public CV_Month09_Long As String = "September"
        Public CV_Month10_Long As String = "October"
        Public CV_Month11_Long As String = "November"
        Public CV_Month12_Long As String = "December"
        Public CV_Month01_Short As String = "Jan"
        Public CV_Month02_Short As String = "Feb"
        Public CV_Month03_Short As String = "Mar"
        Public CV_Month04_Short As String = "Apr"
        Public CV_Month05_Short As String = "May"
        Public CV_Month06_Short As String = "Jun"
        Public CV_Month07_Short As String = "Jul"
        Public CV_Month08_Short As String = "Aug"
        Public CV_Month09_Short As String = "Sep"
        Public CV_Month10_Short As String = "Oct"
        Public CV_Month11_Short As String = "Nov"
        Public CV_Month12_Short As String = "Dec"
    End Class

    Public Class INI
        Public Version As Integer
        Public Release As Integer
        Public Fix As Integer
        Public BetaLevel As Integer
        Public FirstTimeV4Use As Boolean
        Public LastSaveOfIniFile As String
    End Class

    ''' <summary>
    ''' One entry of PL per print language file, holding the language name and seven RL_ texts.
    ''' </summary>
    Public Structure PrintLanguage
        Public LanguageName As String
        Public RL_RaceList As String
        Public RL_Session As String
        Public RL_SemiFinal As String
        Public RL_Final As String
        Public RL_1Final As String
        Public RL_2Final As String
        Public RL_TieBreak As String
    End Structure

    Public Structure EquipmentList
        Public Arena(,) As String
    End Structure

    ''' <summary>
    ''' A fresh Language, so the screens show the English defaults until StartUp reads a language
    ''' file.
    ''' </summary>
    Public CurrentLanguage As New Language
    Public xGP As xGlobalParameters
    ''' <summary>
    ''' This starts with the single element 0. After xReadColorFile, ReadPreDefHatColSeq copies only
    ''' entries 1 upwards, so entry 0 never reaches the hat colour arrays.
    ''' </summary>
    Public xGPColors(0) As ColorFiles.xColors
    ''' <summary>
    ''' The bound is taken from spNumPrintLanguages while it is still 0, so only PL(0) exists at
    ''' first. ReadPrintLanguages grows it to one entry per print language file and fills entries
    ''' 1..n.
    ''' </summary>
    Public PL(spNumPrintLanguages) As PrintLanguage     'print languages (M3.LanguageRacesEquipmentFiles, frm_MLP, frm_Race.ReloadRaceBoxes/.PrintRaces), index 0 = default
    Public EL As EquipmentList                          'equipment list (M3.LanguageRacesEquipmentFiles ReadAllEquipment, frm_Race.ReloadRaceBoxes)


    ' Used by frm_OSS (frm_OSS.ConfirmAndSwitches OSS, frm_OSS.HeatStatus TranOss / ClearTranOssArray): one copy of the OSS data,
    ' indexed like the Oss* arrays of CompetitionData.
    Public Structure OnlineScoreSheet
        Public Status As Integer
        Public NumHeats() As Integer                    '(final)
        Public xNumRaces(,) As Integer                  '(final, heat)
        Public NumLines(,) As Integer                   '(final, heat)
        Public HS(,) As HeatStatus
        Public RS(,,) As RaceStatus                     '(final, heat, race)
        Public xRaces(,,) As String                     '(final, heat, race)
        Public NumTPI() As Integer
        Public Draw(,,) As String                       '(final, heat, line)
        Public RRE(,,,) As String                       '(final, heat, race, line)
        Public TRRE(,,) As String
        Public RRS(,,,) As String
        Public UsePP(,) As Boolean
        Public PP(,,) As String
        Public Total(,,) As String
        Public CF(,,) As String
        Public GT(,,) As String
        Public Pos(,,) As String
        Public NewUnitID() As String
        Public NewUnitName() As String
        Public TBeF() As Boolean                        '(heat) of the last final
        Public TBeFPos(,) As String                     '(heat, line)
        Public TBeFGroup(,) As String
    End Structure

End Module

' xColors lives outside the root namespace: as a module type it would hide PdfSharp's XColors
' (XColors.Transparent etc.) in every file that imports PdfSharp.Drawing.
Namespace Global.ColorFiles
    ''' <summary>
    ''' ReadPreDefHatColSeq passes CompR, CompG and CompB straight to Color.FromArgb, which throws
    ''' ArgumentException for any value outside 0..255.
    ''' </summary>
    Public Structure xColors
        Public ColorName As String
        Public ColorShortCode As String
        Public CompR As Integer
        Public CompG As Integer
        Public CompB As Integer
    End Structure
End Namespace
