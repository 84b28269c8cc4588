Partial Module M3b
#Region "COMP"

    Partial Public Class Comp

        ' Converts a competition from old the table "Comp" to the class "Comp"
        Public Shared Sub ConvertToNewClass()
            ' Each form block runs only when that form was saved. A skipped block leaves the
            ' values that ClearComp460x set.
            Dim s As Integer
            Dim st As String
            Dim j As Integer
            Dim i As Integer
            Dim k As Integer
            Dim x As Integer

            ' Delete all values
            ClearComp460x()

            ' Copy Form 1 Data
            ' ----------------
            FormIsSaved(1) = sp_FormIsSaved(1)
            If FormIsSaved(1) Then
                FormHasMandentoryData(1, 1) = sp_FormHasMandentoryData(1, 1)
                ' row 0 = company headline information
                ID = CC(1).CompID
                Name = CC(1).CompName
                Location = CC(1).CompPlace
                Duration = CC(1).CompDate
                OneDayComp = CC(1).OneDayComp
                StartDate = CC(1).CompStartDate    ' exapmle: 1.1.10
                EndDate = CC(1).CompEndDate
                ' row 1 = information on format and races
                Type = CC(1).CompType ' possible values: Ind / Pair / Team
                NumSessions = CC(1).NumSessions ' sessions only
                NumSemiFinals = CC(1).NumSemiFinals ' not incl. sessions
                NumFinals = CC(1).NumFinals ' not incl. EmFins
                UseMultiLguPrints = CC(1).UseMultiLguPrints
                ' row 2 = Logos for Fin Raceboard
                ' The graphic must be either:
                ' 1. present in "Program.Path.AppData" (recommended)
                ' 2. present in "Program.Path.UserData"
                ' 3. entered as full path and name
                UpperLeftLogo = CC(1).UpperLeftLogo ' upper left, max 20
                UpperRightLogo = CC(1).UpperRightLogo
            End If

            ' Copy Form 2 Data
            ' ----------------
            FormIsSaved(2) = sp_FormIsSaved(2)
            If FormIsSaved(2) Then
                FormHasMandentoryData(1, 2) = sp_FormHasMandentoryData(1, 2)
                SpecifyRacesIndividualy = CC(1).SpecifyRacesIndividualy
                MaxNumRaces = CC(1).MaxNumRaces ' used for printing the headline
                RaceType = CC(1).RaceType ' possible values: Trot / Canter / Gallop
                ' Specifies the race names in each session and for both semi-finals
                For i = 1 To LastFinal()
                    NumRaces(i) = CC(1).NumRaces(i)
                Next
                For i = 1 To LastFinal()
                    ' NumRaces must already be filled by the loop above, because it bounds this
                    ' loop.
                    For j = 1 To NumRaces(i)
                        RaceName(i, j) = CC(1).Races(i, j)
                    Next
                Next
                ' AfinalOnly: In case a specifc race has the same entries as
                ' the A-final, then only the A-final is shown which makes life
                ' easier when the race is printed
                For i = 1 To LastFinal()
                    For j = 1 To NumRaces(i)
                        AfinalOnly(i, j) = CC(1).AfinalOnly(i, j)
                    Next
                Next
                ' TB Races
                NumTBRaces = CC(1).NumTBRaces
                For i = 1 To NumTBRaces
                    TB_Race(i) = CC(1).TB_Race(i)
                Next
                UseSwapRacesInEvenHeats = CC(1).UseSwapRacesInEvenHeats
                ' Determines for each session whether each even heat shall swap
                ' the order of the races
                For i = 1 To LastFinal()
                    SwapRacesInThisSession(i) = CC(1).SwapRacesInThisSession(i)
                Next
            End If

            ' Copy Form 3 Data
            ' ----------------
            FormIsSaved(3) = sp_FormIsSaved(3)
            If FormIsSaved(3) Then
                FormHasMandentoryData(1, 3) = sp_FormHasMandentoryData(1, 3)
                UseNationalFlags = CC(1).UseNationalFlags
                ' Offers two options:
                ' A "NumRiders" is unique for all units:
                ' >> NumRiders not in use for Form3
                ' B "NumRiders" is unique for a specific unit:
                ' >> NumRiders for Form3 only used temporarily. Cannot be used
                '    when calculating anything, as "NumRiders" can change when
                '    adding a new unit without knowing which unit.
                st = Nothing
                For i = 1 To CC(1).NumTPI
                    ' Create new, unique UnitID
                    st = NextFreeUnitID()
                    AddNewUniqueUnitID(st)
                    ' Type comes from the Form 1 block. Any value other than Ind, Pair or Team
                    ' registers the unit ID but copies none of the unit's data.
                    Select Case Type ' Ind or Pair or Team
                        Case "Ind"
                            ' For individuals the rider's name is stored as the unit name, and
                            ' RiderName is not set.
                            UnitName(st) = CC(1).IndRider(i)
                            ' row 3 = riding color
                            RidingColor(st) = CC(1).IndColour(i)
                            ' row 4 = Rider 1 Info
                            RiderAge(st, 1) = CC(1).IndAge(i)
                            PonyName(st, 1) = CC(1).IndPony(i)
                            RiderPhone(st, 1) = CC(1).IndPhone(i)
                            RiderEmail(st, 1) = CC(1).IndEmail(i)
                            GuardianName(st, 1) = CC(1).IndGuardianName(i)
                            GuardianPhone(st, 1) = CC(1).IndGuardianPhone(i)
                            GuardianEmail(st, 1) = CC(1).IndGuardianEmail(i)
                            ' row 11 = Additional Information (optional)
                            AddInfo(st) = CC(1).IndAddInfo(i)
                        Case "Pair"
                            UnitName(st) = CC(1).PairName(i)
                            ' row 3 = riding color
                            RidingColor(st) = CC(1).PairColour(i)
                            ' row 4-7 = Rider 1 and 2 Info
                            For j = 1 To 2
                                RiderName(st, j) = CC(1).PairRider(i, j)
                                RiderAge(st, j) = CC(1).PairAge(i, j)
                                PonyName(st, j) = CC(1).PairPony(i, j)
                                RiderPhone(st, j) = CC(1).PairPhone(i, j)
                                RiderEmail(st, j) = CC(1).PairEmail(i, j)
                                GuardianName(st, j) = CC(1).PairGuardianName(i, j)
                                GuardianPhone(st, j) = CC(1).PairGuardianPhone(i, j)
                                GuardianEmail(st, j) = CC(1).PairGuardianEmail(i, j)
                            Next
                            ' row 11 = Additional Information (optional)
                            AddInfo(st) = CC(1).PairAddInfo(i)
                        Case "Team"
                            UnitName(st) = CC(1).TeamName(i)
                            ' row 3 = riding color
                            RidingColor(st) = CC(1).TeamColour(i)
                            ' row 4-7 = Trainer Info
                            TrainerName(st) = CC(1).TeamRider(i, 1)
                            TrainerAge(st) = CC(1).TeamAge(i, 1)
                            TrainerPhone(st) = CC(1).TeamPhone(i, 1)
                            TrainerEmail(st) = CC(1).TeamEmail(i, 1)
                            ' row 8-13 = Rider 1-6 Info
                            For j = 2 To 6
                                ' Stored riders 2 to 6 shift down by one, so TeamRider(i, 3)
                                ' becomes RiderName(st, 2). A team holds at most five riders here.
                                RiderName(st, j - 1) = CC(1).TeamRider(i, j)
                                RiderAge(st, j - 1) = CC(1).TeamAge(i, j)
                                PonyName(st, j - 1) = CC(1).TeamPony(i, j)
                                RiderPhone(st, j - 1) = CC(1).TeamPhone(i, j)
                                RiderEmail(st, j - 1) = CC(1).TeamEmail(i, j)
                                GuardianName(st, j - 1) = CC(1).TeamGuardianName(i, j)
                                GuardianPhone(st, j - 1) = CC(1).TeamGuardianPhone(i, j)
                                GuardianEmail(st, j - 1) = CC(1).TeamGuardianEmail(i, j)
                            Next
                            ' row 11 = Additional Information (optional)
                            AddInfo(st) = CC(1).TeamAddInfo(i)
                    End Select
                Next
            End If

            ' Copy Form 4 Data
            ' ----------------
            FormIsSaved(4) = sp_FormIsSaved(4)
            If FormIsSaved(4) Then
                FormHasMandentoryData(1, 4) = sp_FormHasMandentoryData(1, 4)
                ' Number of heats "NumHeats" is specified per session
                For i = 1 To LastFinal()
                    NumHeats(i) = CC(1).NumHeats(i) ' specified per session
                    ' Number of lines "NumLines" is specified per heat
                    For j = 1 To NumHeats(i)
                        NumLines(i, j) = CC(1).NumLines(i, j)
                    Next
                Next
                MaxNumLines = CC(1).MaxNumLines  ' used for printing the headline
                DrawMode = CC(1).DrawMode ' mode of getting draw from IMGA file
                IMGADrawPartsDone = CC(1).IMGADrawPartsDone ' flag critical procedures when getting draw from IMGA file
                ' Specifies the draw for each heat and each line
                For i = 1 To LastFinal()
                    For j = 1 To NumHeats(i)
                        For k = 1 To NumLines(i, j)
                            ' Change the draw number
                            If DrawMode = "IMGADraw" Then
                                DrawNumber(i, j, k) = CInt(CC(1).DrawNumber(i, j, k))
                            End If
                            ' Draw names are resolved to the UnitIDs created in the Form 3 block,
                            ' so this block must stay after it.
                            Draw(i, j, k) = UnitIdFromUnitName(CC(1).DrawName(i, j, k))
                        Next
                    Next
                Next
                ' The range 1 to 3 is fixed and does not depend on the number of sessions.
                For i = 1 To 3  ' included casting line, etc
                    ArenaPartyType(i) = CC(1).ArenaPartyType(i)
                    AssistantRefereesType(i) = CC(1).AssistantRefereesType(i)
                Next
            End If

            ' Copy Form 5 Data
            ' ----------------
            FormIsSaved(5) = sp_FormIsSaved(5)
            ' This block also copies the Form 6 and Form 7 values, so none of them are copied when
            ' Form 5 was not saved.
            If FormIsSaved(5) Then
                FormHasMandentoryData(1, 5) = sp_FormHasMandentoryData(1, 5)
                ' Indicates the type of OSS which shall be created
                OssStatus = CC(1).OssStatus
                ' For each session the OssAdvancedRacesMode is specified
                ' This value shows how the OSS results are recalculated
                ' when advancing to the next final
                For i = 1 To LastFinal()
                    OssNumHeats(i) = CC(1).OssNumHeats(i) ' specified per session
                    ' Each OSS at pre result stage has a different format of
                    ' results and draw and cannot be used for recalculation.
                    OsxAdvancedRacesMode(i) = CC(1).OsxAdvancedRacesMode(i)
                Next
                ' Specifies the number of races specific to each heat and
                ' each session. In "OssAdvancedRaces" (SF->SS) the number
                ' of races from the semi-final (SF) overrides the original
                ' number of races.
                For i = 1 To LastFinal()
                    For j = 1 To OssNumHeats(i)
                        OsxNumRaces(i, j) = CC(1).OsxNumRaces(i, j)
                        OssNumLines(i, j) = CC(1).OssNumLines(i, j)
                        OssHS(i, j) = CC(1).OssHS(i, j)
                        OssUsePP(i, j) = CC(1).OssUsePP(i, j)
                    Next
                Next
                ' List of races for each session
                For i = 1 To LastFinal()
                    OssNumRaces(i) = CC(1).OssNumRaces(i)
                    For j = 1 To OssNumRaces(i)
                        OssRaces(i, j) = CC(1).OssRaces(i, j)
                    Next
                Next
                ' List of races for each heat
                For i = 1 To LastFinal()
                    For j = 1 To OssNumHeats(i)
                        For k = 1 To OsxNumRaces(i, j)
                            OsxRaces(i, j, k) = CC(1).OsxRaces(i, j, k)
                            OssRS(i, j, k) = CC(1).OssRS(i, j, k)
                        Next
                    Next
                Next
                ' The columns "OssDraw", "OssPP", "OssTRRE", "OssTotal", "OssCF", "OssGT" and "OssPos"
                ' are specified for each session and heat for each line
                For i = 1 To LastFinal()
                    For j = 1 To OssNumHeats(i)
                        For k = 1 To OssNumLines(i, j)
                            ' Change the draw number
                            OssDraw(i, j, k) = UnitIdFromUnitName(CC(1).OssDraw(i, j, k))
                            OssPP(i, j, k) = CC(1).OssPP(i, j, k)
                            OssTRRE(i, j, k) = CC(1).OssTRRE(i, j, k)
                            OssTotal(i, j, k) = CC(1).OssTotal(i, j, k)
                            OssCF(i, j, k) = CC(1).OssCF(i, j, k)
                            OssGT(i, j, k) = CC(1).OssGT(i, j, k)
                            OssPos(i, j, k) = CC(1).OssPos(i, j, k)
                        Next
                    Next
                Next
                For i = 1 To LastFinal()
                    For j = 1 To OssNumHeats(i)
                        For k = 1 To OsxNumRaces(i, j)
                            For s = 1 To OssNumLines(i, j)
                                OssRRE(i, j, k, s) = CC(1).OssRRE(i, j, k, s)
                                OssRRS(i, j, k, s) = CC(1).OssRRS(i, j, k, s)
                            Next
                        Next
                    Next
                Next
                For i = 1 To TotNumTPIs()
                    OssTPIName(i) = CC(1).OssTPIName(i)
                    For j = 1 To NumRidersInUnit()
                    Next
                Next
                ' Tie Breakers
                TB1_Exists = CC(1).TB1_Exists
                TB1_Status = CC(1).TB1_Status
                TB1_NumGroups = CC(1).TB1_NumGroups
                For i = 1 To TB1_NumGroups
                    TB1_NumTPIinGroups(i) = CC(1).TB1_NumTPIinGroups(i)
                    TB1_GroupDescription(i) = CC(1).TB1_GroupDescription(i)
                    TB1_StartLowestFinal(i) = CC(1).TB1_StartLowestFinal(i)
                    TB1_Processed(i) = CC(1).TB1_Processed(i)
                Next
                ' The group and member counts copied above bound these loops, so they must be
                ' copied first.
                For i = 1 To TB1_NumGroups
                    For j = 1 To TB1_NumTPIinGroups(i)
                        TB1_Pos(i, j) = CC(1).TB1_Pos(i, j)
                        TB1_UnitID(i, j) = UnitIdFromUnitName(CC(1).TB1_Name(i, j))
                    Next
                Next
                TB2_Exists = CC(1).TB2_Exists
                TB2_Status = CC(1).TB2_Status
                TB2_NumGroups = CC(1).TB2_NumGroups
                For i = 1 To TB2_NumGroups
                    TB2_NumTPIinGroups(i) = CC(1).TB2_NumTPIinGroups(i)
                    TB2_GroupDescription(i) = CC(1).TB2_GroupDescription(i)
                    TB2_StartLowestFinal(i) = CC(1).TB2_StartLowestFinal(i)
                    TB2_Processed(i) = CC(1).TB2_Processed(i)
                Next
                For i = 1 To TB2_NumGroups
                    For j = 1 To TB2_NumTPIinGroups(i)
                        TB2_Pos(i, j) = CC(1).TB2_Pos(i, j)
                        TB2_UnitID(i, j) = UnitIdFromUnitName(CC(1).TB2_Name(i, j))
                    Next
                Next
                ' Indicates whether an eliminaiton shall be run in the session
                ' (ab) or semi-final (sf) or after the respective final
                For i = 1 To NumHeats(LastFinal())
                    TBeF(i) = CC(1).TBeF(i)
                    For k = 1 To OssNumLines(LastFinal(), i)
                        TBeFPos(i, k) = CC(1).TBeFPos(i, k)
                        TBeFGroup(i, k) = CC(1).TBeFGroup(i, k)
                    Next
                Next
                ' In case some pre results need to be created only the first time the
                ' program is used
                SesPreResCreated = CC(1).SesPreResCreated

                ' Copy Form 6 Data
                ' ----------------
                OSSTestMode = CC(1).OSSTestMode
                OSSAutoUploadMode = CC(1).OSSAutoUploadMode
                AssistLiveStream = CC(1).AssistLiveStream
                SFPopMethod = CC(1).SFPopMethod
                OSSCountBack = CC(1).OSSCountBack
                CFtoFinals = CC(1).CFtoFinals
                PosMode = CC(1).PosMode
                TotalsOnly = CC(1).TotalsOnly
                LowerFinals = CC(1).LowerFinals
                NumUpperFinals = CC(1).NumUpperFinals
                NumLowerFinals = CC(1).NumLowerFinals
                B_FinalNum = CC(1).B_FinalNum
                x = 0
                For j = 1 To LastFinal()
                    For i = 1 To OssNumHeats(j)
                        If x < OssNumLines(j, i) Then x = OssNumLines(j, i)
                    Next
                Next
                OSSTPIIDType = CC(1).OSSTPIIDType
                ' MaxNumLines is set in the Form 4 block. There is one hat colour entry per line.
                For i = 1 To MaxNumLines
                    OSSTPIHatColName(i) = CC(1).OSSTPIHatColName(i)
                    OSSTPIHatColShortCode(i) = CC(1).OSSTPIHatColShortCode(i)
                    OSSTPIHatColor(i) = CC(1).OSSTPIHatColor(i)
                    OSSTPICustomID(i) = CC(1).OSSTPICustomID(i)
                Next
                ' The defaults come from index 0 of the stored per-heat arrays. The heats
                ' themselves use indices starting at 1.
                DefaultStartWeekday = CC(1).DefaultStartWeekday(0)
                DefaultStartTime = CC(1).DefaultStartTime(0)
                DefaultArena = CC(1).DefaultArena(0)
                For i = 1 To LastFinal()
                    For j = 1 To NumHeats(i)
                        HeatStartWeekday(i, j) = CC(1).HeatStartWeekday(i, j)
                        HeatStartTime(i, j) = CC(1).HeatStartTime(i, j)
                        HeatArena(i, j) = CC(1).HeatArena(i, j)
                    Next
                Next

                ' Copy Form 7 Data
                ' ----------------
                NumRaceNameOverrides = CC(1).NumRaceNameOverrides
                For i = 1 To NumRaceNameOverrides
                Next
            End If

            ' END sp_Comp conversion code
        End Sub
        ''' <summary>
        ''' Clears the saved flags and the values of Form 1 to Form 8, so a conversion starts from
        ''' defaults rather than from the previous competition.
        ''' </summary>
        Public Shared Sub ClearComp460x()
            ' Delete all values

            ' New tables SpFormIsSaved and SpFormHasMandentoryData
            _formIsSaved.Clear()
            _formHasMandentoryData.Clear()

            ClearComp460_Form1()
            ClearComp460_Form2()
            ClearComp460_Form3()
            ClearComp460_Form4()
            ClearComp460_Form5()
            ClearComp460_Form6()
            ClearComp460_Form7()
            ClearComp460_Form8()
        End Sub
        ''' <summary>
        ''' Sets fixed defaults. The trainer panel is shown only for teams, matching the trainer
        ''' fields that are filled only for Team entries on import.
        ''' </summary>
        Public Shared Sub AdditionalConfiguration_460()
            ' Attention: In the next code there is no "Else" in order to be able
            ' to override existing settings with those in the UserSettings
            Layout3 = LayoutForm3.Default
            If Type = "Team" Then UseF3TrainerPanel = True Else UseF3TrainerPanel = False
            UseF3ParentPanel = True

            UseGroom = False
            UseArenaParty = False
            UseAssRef = False

            UseAddInfo = True
            UseNationalFlags = False

        End Sub
        ''' <summary>
        ''' Decides whether the empty race-only report and the empty draw-only report are offered.
        ''' </summary>
        Public Shared Sub AdditionalConfiguration_461()
            Dim SomeRaceNameMissing As Boolean
            Dim NoDrawAtAll As Boolean
            Dim s As Integer
            Dim h As Integer
            Dim l As Integer

            ' Determine if "Races Only (Empty) " report makes sense
            ' ============================
            If FormIsSaved(2) Then
                ' The flag starts True and is cleared when any session up to LastFinal has no
                ' races or has an empty race name. It stays True only when every race of every
                ' session is named.
                SomeRaceNameMissing = True
                For s = 1 To LastFinal()
                    If NumRaces(s) = 0 Then
                        SomeRaceNameMissing = False
                        Exit For
                    End If
                    For h = 1 To NumRaces(s)
                        If String.IsNullOrEmpty(RaceName(s, h)) Then
                            SomeRaceNameMissing = False
                            ' This exits the race loop only; the check below then exits the
                            ' session loop.
                            Exit For
                        End If
                    Next
                    If Not SomeRaceNameMissing Then Exit For
                Next
            Else
                ' When Form 2 was not saved, the empty race-only report is never offered.
                SomeRaceNameMissing = False
            End If
            If SomeRaceNameMissing Then
                RaceOnlyPrintEmptySS = True
            Else
                RaceOnlyPrintEmptySS = False
            End If

            ' Begin 20.10.13
            ' iss2. enabled empty draw report
            ' ==============================
            If FormIsSaved(4) Then
                ' The flag starts True and turns False at the first empty draw name. The empty
                ' draw report is offered when Form 4 was saved and at least one draw line is
                ' blank.
                NoDrawAtAll = True
                ' Only sessions are checked here, not the semi-final or the finals.
                For s = 1 To LastSession()
                    For h = 1 To NumHeats(s)
                        For l = 1 To NumLines(s, h)
                            If DrawName(s, h, l) = "" Then
                                NoDrawAtAll = False
                            End If
                            If Not NoDrawAtAll Then Exit For
                        Next
                        If Not NoDrawAtAll Then Exit For
                    Next
                    If Not NoDrawAtAll Then Exit For
                Next
            Else
                NoDrawAtAll = False
            End If
            If FormIsSaved(4) AndAlso Not NoDrawAtAll Then
                DrawOnlyPrintEmptySS = True
            Else
                DrawOnlyPrintEmptySS = False
            End If
            ' End 20.10.13

        End Sub
        ''' <summary>
        ''' This is the count of sessions, semi-final and finals, which equals LastFinal for valid
        ''' counts.
        ''' </summary>
        Public Shared Function TotNumSessions() As Integer
            Return _numSessions + _numSemiFinals + _numFinals
        End Function
        ''' <summary>
        ''' Outside 1 to 4 sessions the message is shown and the function returns 0, the Integer
        ''' default. The other First and Last functions behave the same way on invalid counts.
        ''' </summary>
        Public Shared Function FirstSession() As Integer
            If _numSessions >= 1 And _numSessions <= 4 Then
                Return 1
            Else
                MsgBox("Invalid number of Sessions <" & _numSessions & "> when calculating FirstSession!")
            End If
        End Function
        Public Shared Function LastSession() As Integer
            If _numSessions >= 1 And _numSessions <= 4 Then
                Return _numSessions
            Else
                MsgBox("Invalid number of Sessions <" & _numSessions & "> when calculating LastSession!")
            End If
        End Function
        ''' <summary>
        ''' Numbering runs sessions first, then the semi-final, then the finals. With 3 sessions, 1
        ''' semi-final and 2 finals, the semi-final is 4 and the finals are 5 and 6. With no
        ''' semi-final this returns 9, while LastSemiFinal returns at most 4, so a loop from first
        ''' to last semi-final runs no times.
        ''' </summary>
        Public Shared Function FirstSemiFinal() As Integer
            If _numSemiFinals = 0 Then
                Return 9
            ElseIf _numSemiFinals = 1 Then
                Return 1 + _numSessions
            Else
                MsgBox("Invalid number of SemiFinals <" & _numSemiFinals & "> when calculating FirstSemiFinal!")
            End If
        End Function
        Public Shared Function LastSemiFinal() As Integer
            If _numSemiFinals = 0 Then
                Return _numSessions + _numSemiFinals
            ElseIf _numSemiFinals = 1 Then
                Return _numSessions + _numSemiFinals
            Else
                MsgBox("Invalid number of SemiFinals <" & _numSemiFinals & "> when calculating LastSemiFinal!")
            End If
        End Function
        ''' <summary>
        ''' With no finals this returns 9, while LastFinal is then at most 5, so a loop from
        ''' FirstFinal to LastFinal is skipped. With one final, FirstFinal equals LastFinal; with
        ''' two, LastFinal is one higher.
        ''' </summary>
        Public Shared Function FirstFinal() As Integer
            If _numFinals = 0 Then
                Return 9
            ElseIf _numFinals = 1 Then
                Return 1 + _numSessions + _numSemiFinals
            ElseIf _numFinals = 2 Then
                Return 1 + _numSessions + _numSemiFinals
            Else
                MsgBox("Invalid number of Finals <" & _numFinals & "> when calculating FirstFinal!")
            End If
        End Function
        ''' <summary>
        ''' All three valid branches return the same sum, so with no finals this is the index of the
        ''' last session or semi-final. Valid counts are 1 to 4 sessions, 0 or 1 semi-final and 0 to
        ''' 2 finals, so the result is at most 7.
        ''' </summary>
        Public Shared Function LastFinal() As Integer
            If _numFinals = 0 Then
                Return _numSessions + _numSemiFinals + _numFinals
            ElseIf _numFinals = 1 Then
                Return _numSessions + _numSemiFinals + _numFinals
            ElseIf _numFinals = 2 Then
                Return _numSessions + _numSemiFinals + _numFinals
            Else
                MsgBox("Invalid number of Finals <" & _numFinals & "> when calculating LastFinal!")
            End If
        End Function
        Public Shared Function hasSemiFinal() As Boolean
            If NumSemiFinals = 1 Then Return True Else Return False
        End Function
        Public Shared Function hasFinal() As Boolean
            If NumFinals > 0 Then Return True Else Return False
        End Function
        ''' <summary>
        ''' This is True only with two finals. With one final FirstFinal equals LastFinal, and with
        ''' none FirstFinal is 9.
        ''' </summary>
        Public Shared Function hasDoubleFinal() As Boolean
            If FirstFinal() < LastFinal() Then Return True Else Return False
        End Function
        ''' <summary>
        ''' The tpAutoTest check only shows a warning and execution continues. Any s up to
        ''' NumSessions returns True, including 0 or a negative value.
        ''' </summary>
        Public Shared Function isSession(ByVal s As Integer) As Boolean
            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions()) Then MsgBox("Internal Error in isSession! s = " & s)
            If s <= NumSessions Then Return True Else Return False
        End Function
        ''' <summary>
        ''' Session 1 is always the first; NumSessions is not checked.
        ''' </summary>
        Public Shared Function isFirstSession(ByVal s As Integer) As Boolean
            If s = 1 Then Return True Else Return False
        End Function
        Public Shared Function isLastSession(ByVal s As Integer) As Boolean
            If s = LastSession() Then Return True Else Return False
        End Function
        Public Shared Function isSemiFinal(ByVal s As Integer) As Boolean
            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions()) Then MsgBox("Internal Error in isSemiFinal! s = " & s)
            If NumSemiFinals = 1 Then
                If s = FirstSemiFinal() Then Return True Else Return False
            End If
            Return False
        End Function
        Public Shared Function isFinal(ByVal s As Integer) As Boolean
            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions()) Then MsgBox("Internal Error in isFinal! s = " & s)
            If NumFinals > 0 AndAlso (s = FirstFinal() Or s = LastFinal()) Then Return True Else Return False
        End Function
        Public Shared Function isFirstDblFinal(ByVal s As Integer) As Boolean
            If hasDoubleFinal() AndAlso s = FirstFinal() Then Return True Else Return False
        End Function
        Public Shared Function isSecondDblFinal(ByVal s As Integer) As Boolean
            If hasDoubleFinal() AndAlso s = LastFinal() Then Return True Else Return False
        End Function
        ''' <summary>
        ''' This is True only for the last index. Every other index returns the Boolean default
        ''' False. With no finals, the last session or semi-final counts as the last index.
        ''' </summary>
        Public Shared Function isEF(ByVal s As Integer) As Boolean
            If s = LastFinal() Then Return True
        End Function
        Public Shared Function isLastOverallSession(ByVal s As Integer) As Boolean
            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions()) Then MsgBox("Internal Error in isLastOverallSession! s = " & s)
            If s = NumSessions + NumSemiFinals + NumFinals Then Return True Else Return False
        End Function
    End Class
#End Region

End Module
