' Checks how far a competition has progressed and writes its whole state to a line-based text
' file. Progress is judged from the OssRRE result entries, where an empty value means no result
' yet, walked by session, heat, race and line with 1-based indices bounded by OssNumHeats,
' OsxNumRaces and OssNumLines. The race-level check compares those entries with each race's
' status; the heat and final queries build on the same scan. FinalsStarted uses the per-heat flags
' of FinalStarted, and FinalFinished runs the race status check before scanning. Saving writes a
' version line and then Name, Key=..., Value=... records built by the SaveVariable, SaveList and
' SaveDictionary helpers, grouped per form and gated by the FormIsSaved flags.
Option Explicit On
Option Strict On

Imports BralaRa.M14

Partial Public Module M3b

    Partial Public NotInheritable Class Comp

        ''' <summary>
        ''' Cross-checks each race's status in OssRS against its result entries in OssRRE and
        ''' returns True only when no Closed race has an empty result and no NotOpenedYet race has a
        ''' filled one.
        ''' </summary>
        Public Shared Function RaceStatusVerified() As Boolean
            'purpose of sub is to ensure that race status codes are in sync (in synce)
            'i.e. check that OssRS is in sync with OsxRS
            Dim Err_Code As Integer = 0

            ' Walks every session in order: regular sessions, then semi-finals, then finals. For
            ' example, 3 sessions, 1 semi-final and 2 finals give sessions 1 to 6.
            For session As Integer = 1 To NumSessions + NumSemiFinals + NumFinals
                For heat As Integer = 1 To OssNumHeats(session)
                    ' The race count is looked up per session and heat, so heats of the same
                    ' session may have different numbers of races.
                    For race As Integer = 1 To OsxNumRaces(session, heat)
                        ' Status is kept per race, so one heat can mix Closed, Open and
                        ' NotOpenedYet races, and each race is checked on its own.
                        Select Case OssRS(session, heat, race)
                            Case RaceStatus.Closed
                                '   heat has been closed, so all Results MUST exist
                                For line As Integer = 1 To OssNumLines(session, heat)
                                    If OssRRE(session, heat, race, line) = "" Then
                                        ' if the heat is closed, no result is allowed to be missing:
                                        Err_Code = 1
                                    End If
                                Next line

                            Case RaceStatus.NotOpenedYet
                                '   heat has not yet been opened, so no Results can exist
                                For line As Integer = 1 To OssNumLines(session, heat)
                                    ' One filled line in a race not yet opened is enough to flag
                                    ' code 2; the remaining lines are still scanned but cannot
                                    ' change the outcome for this race.
                                    If OssRRE(session, heat, race, line) <> "" Then
                                        Err_Code = 2
                                    End If
                                Next line
                            ' Open races may hold any mix of empty and filled results, so they are
                            ' not checked. Any other status value shows an internal-error message
                            ' for that race but leaves Err_Code unchanged, so it does not affect
                            ' the returned value.
                            Case RaceStatus.Open
                                ' mostly, nothing to do now..
                            Case Else
                                'Internal Error
                                MsgBox("Internal Error in RaceStatusVerified.")
                        End Select
                    Next race
                Next heat
            Next session

            ' The out-of-sync message is shown only when tpAutoTest is set; otherwise the caller
            ' learns of a mismatch only through the returned value.
            If tpAutoTest Then
                If Err_Code > 0 Then
                    MsgBox("Race Status (comp.OssRS) is out of sync. (Error Code = " & Err_Code & " ).", MsgBoxStyle.Critical, "RaceStatus is corrupt")
                End If
            End If

            ' Zero means every Closed and NotOpenedYet race was consistent with its results.
            If Err_Code = 0 Then
                RaceStatusVerified = True
            Else
                RaceStatusVerified = False
            End If

        End Function

        ''' <summary>
        ''' Reports whether heat cH of session cS has begun. For an Active heat it returns
        ''' OpenStarted as soon as any race line holds a result, and OpenNotStarted when every entry
        ''' is empty. Any other heat status gives N/A without looking at the results.
        ''' </summary>
        Public Shared Function HeatOpenStatus(cS As Integer, cH As Integer) As String
            If OssHS(cS, cH) = HeatStatus.Active Then
                ' Every race of the heat is scanned across all of its lines. A heat with zero
                ' races or zero lines falls through to OpenNotStarted.
                For cR As Integer = 1 To OsxNumRaces(cS, cH)
                    For cRE As Integer = 1 To OssNumLines(cS, cH)
                        ' Returns on the first non-empty entry, so the rest of the heat is not
                        ' scanned and a single result already counts as started.
                        If OssRRE(cS, cH, cR, cRE) <> "" Then Return "OpenStarted"
                    Next
                Next
                Return "OpenNotStarted"
            Else
                Return "N/A"
            End If
        End Function

        ''' <summary>
        ''' Returns one flag per heat of the first final session, True where any race line of that
        ''' heat holds a result.
        ''' </summary>
        Public Shared Function FinalStarted() As Boolean()
            Dim tfFinalStarted() As Boolean
            Dim tFinalSession As Integer
            'redim array to final session
            If NumFinals = 0 Then
                ' ReDim takes an upper bound, so the array has OssNumHeats + 1 elements; index 0
                ' stays unused and heats map to indices 1 to N. With no finals, the array is sized
                ' from the last regular session and every flag stays False.
                ReDim tfFinalStarted(OssNumHeats(NumSessions))
                FinalStarted = tfFinalStarted
                Exit Function
            End If
            ' The first final session follows all regular and semi-final sessions; for example, 3
            ' sessions and 1 semi-final put it at session 5.
            tFinalSession = NumSessions + NumSemiFinals + 1
            ReDim tfFinalStarted(OssNumHeats(tFinalSession))
            ' Flags start False from ReDim and are only ever set to True, so one result anywhere
            ' in a heat marks that heat started.
            For heat As Integer = 1 To OssNumHeats(tFinalSession)
                For race As Integer = 1 To OsxNumRaces(tFinalSession, heat)
                    For line As Integer = 1 To OssNumLines(tFinalSession, heat)
                        If OssRRE(tFinalSession, heat, race, line) <> "" Then
                            ' if there is any Result in the Finals, its started.
                            tfFinalStarted(heat) = True
                        End If
                    Next line
                Next race
            Next heat
            FinalStarted = tfFinalStarted
        End Function

        ''' <summary>
        ''' Answers whether the finals as a whole have begun, using the per-heat flags from
        ''' FinalStarted.
        ''' </summary>
        Public Shared Function FinalsStarted() As Boolean
            If NumFinals = 0 Then
                ' With no finals, the answer comes from frm_OSS.vOpenSession(): a return of 0
                ' counts as started, and any other value counts as not started.
                If frm_OSS.vOpenSession() = 0 Then
                    FinalsStarted = True
                Else
                    FinalsStarted = False
                End If
                Exit Function
            End If
            Dim tFinalSession As Integer
            Dim tfFinalStarted() As Boolean
            ' This is the same first final session that FinalStarted scans, so the loop below
            ' indexes exactly the heats its array covers.
            tFinalSession = NumSessions + NumSemiFinals + 1
            FinalsStarted = False
            tfFinalStarted = FinalStarted()
            For heat As Integer = 1 To OssNumHeats(tFinalSession)
                '18.07.03; if lower finals is started and FOARHLF is finished, but the Upper final is not.
                If tfFinalStarted(heat) And (Not (LowerFinals And (heat = B_FinalNum))) Then
                    FinalsStarted = True
                    ' One qualifying heat is enough, so the loop stops at the first one found.
                    Exit For
                End If
            Next heat
        End Function

        ''' <summary>
        ''' Returns one flag per heat of the last final session, True only where every line of every
        ''' race in that heat holds a result.
        ''' </summary>
        Public Shared Function FinalFinished() As Boolean()
            Dim tfFinalFinished() As Boolean
            Dim tFinalSession As Integer
            'redim array to final session
            If NumFinals = 0 Then
                ' Sized as in FinalStarted, with index 0 unused. With no finals, the flags come
                ' from the last regular session and are all False.
                ReDim tfFinalFinished(OssNumHeats(NumSessions))
                FinalFinished = tfFinalFinished
                Exit Function
            End If
            ' The returned Boolean is not used here; the call matters only for its out-of-sync
            ' message when tpAutoTest is set.
            RaceStatusVerified()
            ' Unlike FinalStarted, this uses the last final session. With 3 sessions, 1 semi-final
            ' and 2 finals, FinalStarted looks at session 5 and FinalFinished at session 6; with a
            ' single final both look at the same session.
            tFinalSession = NumSessions + NumSemiFinals + NumFinals
            ReDim tfFinalFinished(OssNumHeats(tFinalSession))
            For heat As Integer = 1 To OssNumHeats(tFinalSession)
                ' Every heat starts as finished and is cleared by any empty result below, so a
                ' heat with no races or no lines stays True.
                tfFinalFinished(heat) = True
            Next
            For heat As Integer = 1 To OssNumHeats(tFinalSession)
                For race As Integer = 1 To OsxNumRaces(tFinalSession, heat)
                    For line As Integer = 1 To OssNumLines(tFinalSession, heat)
                        If OssRRE(tFinalSession, heat, race, line) = "" Then
                            ' if any result in the final is missing => final is not finished
                            tfFinalFinished(heat) = False
                        End If
                    Next line
                Next race
            Next heat
            FinalFinished = tfFinalFinished
        End Function


        ''' <summary>
        ''' Only a stub: calling it shows a warning message and does nothing else.
        ''' </summary>
        Public Shared Sub CreateFirstLast()
            ' Removed this function when porting from 3.2 to 4.0 (compiler error)
            ' should not be used if either Wy160 or tpAutoTEst is defined...
            MsgBox("Do Not Use Comp.CreateFirstLast()!")
        End Sub


        ''' <summary>
        ''' Returns True when every regular session has the same number of races as session 1 and,
        ''' when there are exactly two finals, both finals have equal race counts.
        ''' </summary>
        Public Shared Function EvenRaces() As Boolean
            EvenRaces = True
            Dim se As Integer = _numRaces("1")
            ' Session 1 is the reference, so the comparison starts at 2. Keys are session numbers
            ' as strings, so a session number with no entry raises KeyNotFoundException from the
            ' Dictionary. With a single session the loop does not run.
            For se = 2 To _numSessions
                If _numRaces("1") <> _numRaces(CStr(se)) Then EvenRaces = False
            Next se
            If _numFinals = 2 Then
                ' The two finals are looked up under keys _numSessions + 1 and _numSessions + 2,
                ' for example keys 4 and 5 for 3 sessions. With any other number of finals, their
                ' race counts are not compared.
                If _numRaces(CStr(_numSessions + 1)) <> _numRaces(CStr(_numSessions + 2)) Then EvenRaces = False
            End If
        End Function

        ''' <summary>
        ''' Writes the competition to fileToSaveTo as plain text. The file holds a version line, the
        ''' FormIsSaved and FormHasMandentoryData dictionaries, and then one block per form from 1
        ''' to 8, each written only when that form's saved flag is set.
        ''' </summary>
        Public Shared Function SaveComp460x(ByVal fileToSaveTo As String) As Boolean
            Dim sw As Stopwatch = Stopwatch.StartNew()

            ' A StreamWriter created from a path alone creates or overwrites the file using UTF-8.
            ' The Using block flushes and closes it even when a write throws.
            Using streamWriter As New IO.StreamWriter(fileToSaveTo)
                ' do we really need to save our release in the file. Could be used to alert user to old file format
                streamWriter.WriteLine(sp_thisGP_Version & sp_thisGP_Release & sp_thisGP_Fix)
                ' Both flag dictionaries are written before any form block, whatever their values,
                ' so they always lead the file after the version line.
                streamWriter.Write(SaveDictionary("FormIsSaved", _formIsSaved))
                ' FormHasMandentoryData is stored but does not decide which blocks are written;
                ' only FormIsSaved does.
                streamWriter.Write(SaveDictionary("FormHasMandentoryData", _formHasMandentoryData))

                '********************************** Form 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 **********
                If FormIsSaved(1) Then
                    ' Each block begins with a Dummy record whose value is a separator banner and
                    ' carries no competition data.
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 **********"))
                    streamWriter.Write(SaveVariable("Id", _id))
                    streamWriter.Write(SaveVariable("Name", _name))
                    streamWriter.Write(SaveVariable("Location", _location))
                    streamWriter.Write(SaveVariable("Duration", _duration))
                    streamWriter.Write(SaveVariable("OneDayComp", _oneDayComp))
                    streamWriter.Write(SaveVariable("Type", _type))
                    streamWriter.Write(SaveVariable("NumSessions", _numSessions))
                    streamWriter.Write(SaveVariable("NumSemiFinals", _numSemiFinals))
                    streamWriter.Write(SaveVariable("NumFinals", _numFinals))
                    'Comp460LT
                    streamWriter.Write(SaveVariable("UseMultiLguPrints", _useMultiLguPrints))
                    ' Dates go through the Date overload, so their text follows the current
                    ' culture's format.
                    streamWriter.Write(SaveVariable("StartDate", _startDate))
                    streamWriter.Write(SaveVariable("EndDate", _endDate))
                    streamWriter.Write(SaveVariable("UpperLeftLogo", _upperLeftLogo))
                    streamWriter.Write(SaveVariable("UpperRightLogo", _upperRightLogo))
                    streamWriter.Write(SaveVariable("HostName", _hostName))
                    'Comp460F - obsolete
                    streamWriter.Write(SaveVariable("EventLevel", _eventLevel))
                    streamWriter.Write(SaveVariable("ClassLevel", _classLevel))
                    streamWriter.Write(SaveVariable("AgeGroup", _ageGroup))

                End If

                '********************************** Form 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 **********
                If FormIsSaved(2) Then
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 2 **********"))
                    streamWriter.Write(SaveVariable("SpecifyRacesIndividualy", _specifyRacesIndividualy))
                    streamWriter.Write(SaveVariable("MaxNumRaces", _maxNumRaces))
                    streamWriter.Write(SaveVariable("RaceType", _raceType))
                    ' Dictionary settings become one record per entry, carrying the dictionary
                    ' key; an empty dictionary adds no lines.
                    streamWriter.Write(SaveDictionary("NumRaces", _numRaces))
                    streamWriter.Write(SaveDictionary("RaceName", _raceName))
                    streamWriter.Write(SaveDictionary("AfinalOnly", _afinalOnly))
                    streamWriter.Write(SaveVariable("NumTBRaces", _numTBRaces))
                    streamWriter.Write(SaveDictionary("TB_Race", _tB_Race))
                    ' Variables for R Pairings
                    streamWriter.Write(SaveVariable("UseSwapRacesInEvenHeats", _useSwapRacesInEvenHeats))
                    streamWriter.Write(SaveDictionary("SwapRacesInThisSession", _swapRacesInThisSession))
                    streamWriter.Write(SaveVariable("RaceOnlyPrintEmptySS", _raceOnlyPrintEmptySS))
                End If

                '********************************** Form 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 **********
                If FormIsSaved(3) Then
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 3 **********"))
                    streamWriter.Write(SaveVariable("LastAddedUnitID", _lastAddedUnitID))
                    streamWriter.Write(SaveVariable("LastAddedRiderStartNumber", _lastAddedRiderStartNumber))
                    ' UnitID is a list, so every entry is written with Key=N/A and only line order
                    ' tells the entries apart.
                    streamWriter.Write(SaveList("UnitID", _unitID))
                    ' _layout3 is turned into text at the call, so the String overload of
                    ' SaveVariable is used here.
                    streamWriter.Write(SaveVariable("Layout", _layout3.ToString()))
                    streamWriter.Write(SaveVariable("UseF3TrainerPanel", _useF3TrainerPanel))
                    ' Record names do not always match field names: UseF3Guardian holds
                    ' _useF3ParentPanel, UnitColor holds _ridingColor, PonyGender holds _ponySex
                    ' and AssRefGrade holds _assRefLevel. The file carries the record names
                    ' written here.
                    streamWriter.Write(SaveVariable("UseF3Guardian", _useF3ParentPanel))
                    streamWriter.Write(SaveVariable("UseF3Groom", _useGroom))
                    streamWriter.Write(SaveVariable("UseF3ArenaParty", _useArenaParty))
                    streamWriter.Write(SaveVariable("UseF3AssRef", _useAssRef))
                    streamWriter.Write(SaveVariable("UseF3NationalFlags", _useNationalFlags))
                    streamWriter.Write(SaveVariable("UseF3AddInfo", _useAddInfo))
                    streamWriter.Write(SaveVariable("UseRiderStartNumbers", _useRiderStartNumbers))
                    streamWriter.Write(SaveDictionary("UnitName", _unitName))
                    streamWriter.Write(SaveDictionary("UnitColor", _ridingColor))
                    streamWriter.Write(SaveDictionary("UnitClub", _unitClub))
                    streamWriter.Write(SaveDictionary("UnitPhone", _unitPhone))
                    streamWriter.Write(SaveDictionary("UnitEmail", _unitEmail))
                    streamWriter.Write(SaveDictionary("TrainerName", _trainerName))
                    streamWriter.Write(SaveDictionary("TrainerClub", _trainerClub))
                    streamWriter.Write(SaveDictionary("TrainerLicence", _trainerLicence))
                    streamWriter.Write(SaveDictionary("TrainerAge", _trainerAge))
                    streamWriter.Write(SaveDictionary("TrainerPhone", _trainerPhone))
                    streamWriter.Write(SaveDictionary("TrainerEmail", _trainerEmail))
                    streamWriter.Write(SaveDictionary("RiderStartNumber", _riderStartNumber))
                    streamWriter.Write(SaveDictionary("RiderName", _riderName))
                    streamWriter.Write(SaveDictionary("RiderClub", _riderClub))
                    streamWriter.Write(SaveDictionary("RiderLicence", _riderLicence))
                    streamWriter.Write(SaveDictionary("RiderAge", _riderAge))
                    streamWriter.Write(SaveDictionary("RiderPhone", _riderPhone))
                    streamWriter.Write(SaveDictionary("RiderEmail", _riderEmail))
                    streamWriter.Write(SaveDictionary("RiderHeight", _riderHeight))
                    streamWriter.Write(SaveDictionary("RiderWeight", _riderWeight))
                    streamWriter.Write(SaveDictionary("PonyName", _ponyName))
                    streamWriter.Write(SaveDictionary("PonyLicence", _ponyLicence))
                    streamWriter.Write(SaveDictionary("PonyAge", _ponyAge))
                    streamWriter.Write(SaveDictionary("PonyHeight", _ponyHeight))
                    streamWriter.Write(SaveDictionary("PonyGender", _ponySex))
                    streamWriter.Write(SaveDictionary("PonyOwner", _ponyOwner))
                    streamWriter.Write(SaveDictionary("GuardianName", _guardianName))
                    streamWriter.Write(SaveDictionary("GuardianPhone", _guardianPhone))
                    streamWriter.Write(SaveDictionary("GuardianEmail", _guardianEmail))
                    streamWriter.Write(SaveDictionary("GroomName", _groomName))
                    streamWriter.Write(SaveDictionary("GroomPhone", _groomPhone))
                    streamWriter.Write(SaveDictionary("GroomEmail", _groomEmail))
                    streamWriter.Write(SaveDictionary("ArenaPartyName", _arenaPartyName))
                    streamWriter.Write(SaveDictionary("ArenaPartyClub", _arenaPartyClub))
                    streamWriter.Write(SaveDictionary("AssRefName", _assRefName))
                    streamWriter.Write(SaveDictionary("AssRefClub", _assRefClub))
                    streamWriter.Write(SaveDictionary("AssRefGrade", _assRefLevel))
                    streamWriter.Write(SaveDictionary("AssRefAge", _assRefAge))
                    ' AddInfo goes through SaveDictionaryCRLF, which writes the same Name, Key,
                    ' Value line per entry as SaveDictionary.
                    streamWriter.Write(SaveDictionaryCRLF("AddInfo", _addInfo))
                    streamWriter.Write(SaveDictionary("Nationality", _nationality))
                    streamWriter.Write(SaveDictionary("F3BulkReadConfig", _f3BulkReadConfig))
                End If

                '********************************** Form 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 **********
                If FormIsSaved(4) Then
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 4 **********"))
                    streamWriter.Write(SaveDictionary("NumHeats", _numHeats))
                    streamWriter.Write(SaveDictionary("NumLines", _numLines))
                    streamWriter.Write(SaveDictionary("DrawNumber", _drawNumber))
                    streamWriter.Write(SaveDictionary("Draw", _draw))
                    streamWriter.Write(SaveVariable("MaxNumLines", _maxNumLines))
                    streamWriter.Write(SaveVariable("DrawMode", _drawMode))
                    streamWriter.Write(SaveVariable("ImgaDrawPartsDone", _imgaDrawPartsDone))
                    streamWriter.Write(SaveDictionary("AssistantRefereesType", _assistantRefereesType))
                    streamWriter.Write(SaveDictionary("ArenaPartyType", _arenaPartyType))
                    streamWriter.Write(SaveVariable("DrawOnlyPrintEmptySS", _drawOnlyPrintEmptySS))
                End If

                '********************************** Form 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 **********
                If FormIsSaved(5) Then
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 5 **********"))
                    ' Form 5 carries the running state of the competition: statuses, draws, result
                    ' entries, totals, positions, tiebreaker groups and final settings.
                    streamWriter.Write(SaveVariable("OssStatus", _ossStatus))
                    ' new variables for advanced number of races per competition
                    ' _osxNumRaces is used in the set..
                    ' formly: oss.OssNumRaces = 2
                    ' now: oss.OssNumRaces(3, 3) = 2
                    ' done for simplicity
                    ' new setup for number or races: oss.OssNumRaces(1, 1) = 2
                    streamWriter.Write(SaveDictionary("OssNumHeats", _ossNumHeats))
                    streamWriter.Write(SaveDictionary("OssNumRaces", _ossNumRaces))
                    streamWriter.Write(SaveDictionary("OsxNumRaces", _osxNumRaces))
                    streamWriter.Write(SaveDictionary("OssNumLines", _ossNumLines))
                    streamWriter.Write(SaveDictionary("OssHS", _ossHS))
                    streamWriter.Write(SaveDictionary("OssRS", _ossRS))
                    streamWriter.Write(SaveDictionary("OssRaces", _ossRaces))
                    streamWriter.Write(SaveDictionary("OsxAdvancedRacesMode", _osxAdvancedRacesMode))
                    streamWriter.Write(SaveDictionary("OsxRaces", _osxRaces))
                    streamWriter.Write(SaveDictionary("OssDraw", _ossDraw))
                    ' These are the result entries that the status checks in this file inspect,
                    ' where an empty value means no result has been entered.
                    streamWriter.Write(SaveDictionary("OssRRE", _ossRRE))
                    streamWriter.Write(SaveDictionary("OssTRRE", _ossTRRE))
                    streamWriter.Write(SaveDictionary("OssRRS", _ossRRS))
                    streamWriter.Write(SaveDictionary("OssUsePP", _ossUsePP))
                    streamWriter.Write(SaveDictionary("OssPP", _ossPP))
                    streamWriter.Write(SaveDictionary("OssTotal", _ossTotal))
                    streamWriter.Write(SaveDictionary("OssCF", _ossCF))
                    streamWriter.Write(SaveDictionary("OssGT", _ossGT))
                    streamWriter.Write(SaveDictionary("OssPos", _ossPos))
                    'TPIs
                    streamWriter.Write(SaveVariable("TotNumTPIs", _totNumTPIs))
                    streamWriter.Write(SaveDictionary("OssTPIName", _ossTPIName))
                    'TiebreakerScreen SesFin
                    streamWriter.Write(SaveVariable("TB1_Exists", _tb1_Exists))
                    streamWriter.Write(SaveVariable("TB1_Status", _tb1_Status))
                    streamWriter.Write(SaveVariable("TB1_NumGroups", _tb1_NumGroups))
                    streamWriter.Write(SaveDictionary("TB1_NumTPIinGroups", _tb1_NumTPIinGroups))
                    streamWriter.Write(SaveDictionary("TB1_GroupDescription", _tb1_GroupDescription))
                    streamWriter.Write(SaveDictionary("TB1_StartLowestFinal", _tb1_StartLowestFinal))
                    'Features added in 3.5
                    streamWriter.Write(SaveDictionary("TB1_Processed", _tb1_Processed))
                    streamWriter.Write(SaveDictionary("TB1_Pos", _tb1_Pos))
                    streamWriter.Write(SaveDictionary("TB1_UnitID", _tb1_UnitID))
                    'TiebreakerScreen SesSF
                    streamWriter.Write(SaveVariable("TB2_Exists", _tb2_Exists))
                    streamWriter.Write(SaveVariable("TB2_Status", _tb2_Status))
                    streamWriter.Write(SaveVariable("TB2_NumGroups", _tb2_NumGroups))
                    streamWriter.Write(SaveDictionary("TB2_NumTPIinGroups", _tb2_NumTPIinGroups))
                    streamWriter.Write(SaveDictionary("TB2_GroupDescription", _tb2_GroupDescription))
                    streamWriter.Write(SaveDictionary("TB2_StartLowestFinal", _tb2_StartLowestFinal))
                    'Features added in 3.5
                    streamWriter.Write(SaveDictionary("TB2_Processed", _tb2_Processed))
                    streamWriter.Write(SaveDictionary("TB2_Pos", _tb2_Pos))
                    streamWriter.Write(SaveDictionary("TB2_UnitID", _tb2_UnitID))
                    'Lower Finals TB
                    streamWriter.Write(SaveDictionary("TBeF", _tbeF))
                    streamWriter.Write(SaveDictionary("TBeFPos", _tbeFPos))
                    streamWriter.Write(SaveDictionary("TBeFGroup", _tbeFGroup))
                    'Created in 3.6LT
                    streamWriter.Write(SaveVariable("SesPreResCreated", _sesPreResCreated))
                    streamWriter.Write(SaveVariable("OssTestMode", _ossTestMode))
                    streamWriter.Write(SaveVariable("OssAutoUploadMode", _ossAutoUploadMode))
                    'added in v 3.5
                    streamWriter.Write(SaveVariable("AssistLiveStream", _assistLiveStream))
                    ' _sfPopMethod is converted with CInt so that it is stored as a number through
                    ' the Integer overload.
                    streamWriter.Write(SaveVariable("SfPopMethod", CInt(_sfPopMethod)))
                    streamWriter.Write(SaveVariable("OssCountBack", _ossCountBack))
                    streamWriter.Write(SaveVariable("CftoFinals", _cftoFinals))
                    'Modification performed 02.02.03, v 3.2_01.01
                    streamWriter.Write(SaveVariable("PosMode", _posMode))
                    streamWriter.Write(SaveVariable("TotalsOnly", _totalsOnly))
                    ' 18.07.03; in 3.4
                    streamWriter.Write(SaveVariable("LowerFinals", _lowerFinals))
                    ' 08.08.03; in 3.4
                    streamWriter.Write(SaveVariable("NumUpperFinals", _numUpperFinals))
                    streamWriter.Write(SaveVariable("NumLowerFinals", _numLowerFinals))
                    streamWriter.Write(SaveVariable("B_FinalNum", _b_FinalNum))
                    ' 18.07.03; These were relocated at this time. 3.4 März 2004
                    streamWriter.Write(SaveVariable("OssTPIIDType", _ossTPIIDType))
                    streamWriter.Write(SaveDictionary("OssTPIHatColName", _ossTPIHatColName))
                    streamWriter.Write(SaveDictionary("OssTPIHatColShortCode", _ossTPIHatColShortCode))
                    streamWriter.Write(SaveDictionary("OssTPIHatColor", _ossTPIHatColor))
                    streamWriter.Write(SaveVariable("OssTPICustomIDUsed", _ossTPICustomIDUsed))
                    streamWriter.Write(SaveDictionary("OssTPICustomID", _ossTPICustomID))
                    ' April 2018. Moved from run.ini file.
                    streamWriter.Write(SaveVariable("DefaultStartWeekday", _defaultStartWeekday))
                    streamWriter.Write(SaveVariable("DefaultStartTime", _defaultStartTime))
                    streamWriter.Write(SaveVariable("DefaultArena", _defaultArena))
                    streamWriter.Write(SaveDictionary("HeatStartWeekday", _heatStartWeekday))
                    streamWriter.Write(SaveDictionary("HeatStartTime", _heatStartTime))
                    streamWriter.Write(SaveDictionary("HeatArena", _heatArena))
                    streamWriter.Write(SaveVariable("NumRaceNameOverrides", _numRaceNameOverrides))
                End If

                '********************************** Form 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 **********
                If FormIsSaved(6) Then
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 6 **********"))
                    streamWriter.Write(SaveVariable("F6PrintType", _f6PrintType))
                    streamWriter.Write(SaveVariable("F6Heading", _f6Heading))
                    streamWriter.Write(SaveVariable("F6HeadingStd", _f6HeadingStd))
                    streamWriter.Write(SaveVariable("F6HeadingCust", _f6HeadingCust))
                    streamWriter.Write(SaveVariable("F6Header", _f6Header))
                    streamWriter.Write(SaveVariable("F6Footer", _f6Footer))
                    ' Last two fields added in 3.4
                    streamWriter.Write(SaveVariable("F6AddText1", _f6AddText1))
                    streamWriter.Write(SaveVariable("F6AddText2", _f6AddText2)) ' 4.01
                    'Group Pass
                    streamWriter.Write(SaveVariable("F6GroupName", _f6GroupName))
                    streamWriter.Write(SaveVariable("F6TrainerName", _f6TrainerName))
                    streamWriter.Write(SaveVariable("F6TrainerPhone", _f6TrainerPhone))
                    streamWriter.Write(SaveVariable("F6RiderName", _f6RiderName))
                    streamWriter.Write(SaveVariable("F6RiderPhone", _f6RiderPhone))
                    streamWriter.Write(SaveVariable("F6PonyName", _f6PonyName))
                    streamWriter.Write(SaveVariable("F6CustHeadingText", _f6CustHeadingText))
                    'Define HeadingText in new Form 6
                    streamWriter.Write(SaveVariable("F6AddInfoText1", _f6AddInfoText1))
                    streamWriter.Write(SaveVariable("F6AddInfoText2", _f6AddInfoText2)) '4.01

                End If

                '********************************** Form 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 **********
                If FormIsSaved(7) Then
                    ' Forms 7 and 8 write parallel record sets under the Ap and Ar prefixes, each
                    ' ending with the matching Ap or Ar dictionary.
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 7 **********"))
                    streamWriter.Write(SaveVariable("ApWarnUserAboutTpiUpdates", _apWarnUserAboutTpiUpdates))
                    streamWriter.Write(SaveVariable("ApLinesSes", _apLinesSes))
                    streamWriter.Write(SaveVariable("ApLinesSF", _apLinesSF))
                    streamWriter.Write(SaveVariable("ApLinesFin", _apLinesFin))
                    streamWriter.Write(SaveVariable("ApDistSesNormal", _apDistSesNormal))
                    streamWriter.Write(SaveVariable("ApDistSfNormal", _apDistSfNormal))
                    streamWriter.Write(SaveVariable("ApDistFinNormal", _apDistFinNormal))
                    streamWriter.Write(SaveVariable("ApDistSesDouble", _apDistSesDouble))
                    streamWriter.Write(SaveVariable("ApDistSfDouble", _apDistSfDouble))
                    streamWriter.Write(SaveVariable("ApDistFinDouble", _apDistFinDouble))
                    streamWriter.Write(SaveDictionary("ApNumHeats", _apNumHeats))
                    streamWriter.Write(SaveDictionary("ApNumLines", _apNumLines))
                    streamWriter.Write(SaveVariable("ApMaxNumHeats", _apMaxNumHeats))
                    streamWriter.Write(SaveVariable("ApMaxGenLines", _apMaxGenLines))
                    streamWriter.Write(SaveVariable("ApMaxNumLines", _apMaxNumLines))
                    streamWriter.Write(SaveVariable("ApMaxNumLinesSes", _apMaxNumLinesSes))
                    streamWriter.Write(SaveVariable("ApMaxNumLinesSF", _apMaxNumLinesSF))
                    streamWriter.Write(SaveVariable("ApMaxNumLinesFin", _apMaxNumLinesFin))
                    streamWriter.Write(SaveDictionary("Ap", _ap))
                End If

                '********************************** Form 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 **********
                If FormIsSaved(8) Then
                    streamWriter.Write(SaveVariable("Dummy", "********************************** Form 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 8 **********"))
                    streamWriter.Write(SaveVariable("ArWarnUserAboutTpiUpdates", _arWarnUserAboutTpiUpdates))
                    streamWriter.Write(SaveVariable("ArLinesSes", _arLinesSes))
                    streamWriter.Write(SaveVariable("ArLinesSF", _arLinesSF))
                    streamWriter.Write(SaveVariable("ArLinesFin", _arLinesFin))
                    streamWriter.Write(SaveVariable("ArDistSesNormal", _arDistSesNormal))
                    streamWriter.Write(SaveVariable("ArDistSfNormal", _arDistSfNormal))
                    streamWriter.Write(SaveVariable("ArDistFinNormal", _arDistFinNormal))
                    streamWriter.Write(SaveVariable("ArDistSesDouble", _arDistSesDouble))
                    streamWriter.Write(SaveVariable("ArDistSfDouble", _arDistSfDouble))
                    streamWriter.Write(SaveVariable("ArDistFinDouble", _arDistFinDouble))
                    streamWriter.Write(SaveDictionary("ArNumHeats", _arNumHeats))
                    streamWriter.Write(SaveDictionary("ArNumLines", _arNumLines))
                    streamWriter.Write(SaveVariable("ArMaxNumHeats", _arMaxNumHeats))
                    streamWriter.Write(SaveVariable("ArMaxGenLines", _arMaxGenLines))
                    streamWriter.Write(SaveVariable("ArMaxNumLines", _arMaxNumLines))
                    streamWriter.Write(SaveVariable("ArMaxNumLinesSes", _arMaxNumLinesSes))
                    streamWriter.Write(SaveVariable("ArMaxNumLinesSF", _arMaxNumLinesSF))
                    streamWriter.Write(SaveVariable("ArMaxNumLinesFin", _arMaxNumLinesFin))
                    streamWriter.Write(SaveDictionary("Ar", _ar))
                End If

            End Using
            sw.Stop()

        End Function

        ''' <summary>
        ''' Formats one scalar record as Name, Key=N/A, Value=value followed by CRLF. The value is
        ''' inserted as it is, with no quoting.
        ''' </summary>
        Public Shared Function SaveVariable(myVarName As String, myVar As String) As String
            Return myVarName & ", Key=N/A, Value=" & myVar & vbCrLf
        End Function

        ''' <summary>
        ''' Concatenation turns the Integer into plain decimal digits; for example, 12 under
        ''' NumSessions gives NumSessions, Key=N/A, Value=3 only when the value is 3, and Value=12
        ''' here.
        ''' </summary>
        Public Shared Function SaveVariable(myVarName As String, myVar As Integer) As String
            Return myVarName & ", Key=N/A, Value=" & myVar & vbCrLf
        End Function

        ''' <summary>
        ''' Concatenation writes Booleans as True or False.
        ''' </summary>
        Public Shared Function SaveVariable(myVarName As String, myVar As Boolean) As String
            Return myVarName & ", Key=N/A, Value=" & myVar & vbCrLf
        End Function

        ''' <summary>
        ''' Date.ToString() uses the current culture's general date and time format, so the saved
        ''' text depends on the machine's regional settings.
        ''' </summary>
        Public Shared Function SaveVariable(myVarName As String, myVar As Date) As String
            Return myVarName & ", Key=N/A, Value=" & myVar.ToString & vbCrLf
        End Function

        ''' <summary>
        ''' A TBStatus value is written as the text that TBS2String returns for it.
        ''' </summary>
        Public Shared Function SaveVariable(myVarName As String, myVar As TBStatus) As String
            Return myVarName & ", Key=N/A, Value=" & TBS2String(myVar) & vbCrLf
        End Function

        ''' <summary>
        ''' Writes whatever ToString() returns for the LayoutForm3 value.
        ''' </summary>
        Public Shared Function SaveVariable(myVarName As String, myVar As LayoutForm3) As String
            Return myVarName & ", Key=N/A, Value=" & myVar.ToString() & vbCrLf
        End Function

        ''' <summary>
        ''' Writes one record per list item, each with Key=N/A, in list order.
        ''' </summary>
        Public Shared Function SaveList(myVarName As String, myList As List(Of String)) As String
            ' The text starts as Nothing, which &= treats as empty. An empty list therefore
            ' returns Nothing, and StreamWriter.Write of a null string writes nothing.
            Dim myReturnString As String = Nothing
            For Each keyValuePair In myList
                myReturnString &= myVarName & ", Key=N/A, Value=" & keyValuePair & vbCrLf
            Next
            Return myReturnString
        End Function

        ''' <summary>
        ''' Writes one record per entry as Name, Key=key, Value=value plus CRLF, in the dictionary's
        ''' enumeration order. For example, entry "2" -&gt; "Blue" under UnitColor gives UnitColor,
        ''' Key=2, Value=Blue. An empty dictionary returns Nothing.
        ''' </summary>
        Public Shared Function SaveDictionary(myVarName As String, myDictionary As Dictionary(Of String, String)) As String
            Dim myReturnString As String = Nothing
            For Each keyValuePair In myDictionary
                myReturnString &= myVarName & ", Key=" & keyValuePair.Key & ", Value=" & keyValuePair.Value & vbCrLf
            Next
            Return myReturnString
        End Function

        ''' <summary>
        ''' Produces the same lines as the String overload of SaveDictionary, with values written
        ''' unchanged.
        ''' </summary>
        Public Shared Function SaveDictionaryCRLF(myVarName As String, myDictionary As Dictionary(Of String, String)) As String
            Dim myReturnString As String = Nothing
            For Each keyValuePair In myDictionary
                myReturnString &= myVarName & ", Key=" & keyValuePair.Key & ", Value=" & keyValuePair.Value & vbCrLf
            Next
            Return myReturnString
        End Function

        ''' <summary>
        ''' Integer values go through CStr; for example, key "1" with value 2 under NumHeats gives
        ''' NumHeats, Key=1, Value=2.
        ''' </summary>
        Public Shared Function SaveDictionary(myVarName As String, myDictionary As Dictionary(Of String, Integer)) As String
            Dim myReturnString As String = Nothing
            For Each keyValuePair In myDictionary
                myReturnString &= myVarName & ", Key=" & keyValuePair.Key & ", Value=" & CStr(keyValuePair.Value) & vbCrLf
            Next
            Return myReturnString
        End Function

        ''' <summary>
        ''' CStr writes each Boolean as True or False, so an entry "3" -&gt; True under AfinalOnly
        ''' gives AfinalOnly, Key=3, Value=True.
        ''' </summary>
        Public Shared Function SaveDictionary(myVarName As String, myDictionary As Dictionary(Of String, Boolean)) As String
            Dim myReturnString As String = Nothing

            For Each keyValuePair In myDictionary
                myReturnString &= myVarName & ", Key=" & keyValuePair.Key & ", Value=" & CStr(keyValuePair.Value) & vbCrLf
            Next
            Return myReturnString
        End Function

    End Class

End Module
