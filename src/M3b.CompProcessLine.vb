Partial Public Module M3b

    Partial Public Class Comp

        ''' <summary>
        ''' Reads one "Name, Key=k, Value=v" line written by SaveComp460x back into the field it was
        ''' written from. Value is everything after the first ", Value=", so it may hold ", ".
        ''' </summary>
        Private Shared Sub ProcessLine(ByVal LineX As String)
            ' The first ", Key=" marks where the name ends, so a name may not itself contain that
            ' text. A line with no ", Key=" gives -1 here, and the IndexOf call on the next line
            ' then throws ArgumentOutOfRangeException because of the negative start index.
            ' Malformed lines fail before any field is touched.
            Dim PosKey As Integer = LineX.IndexOf(", Key=")
            Dim PosValue As Integer = LineX.IndexOf(", Value=", PosKey)
            ' Example: for "NumRaces, Key=3, Value=12", PosKey is 8, so VarName is "NumRaces".
            Dim VarName As String = LineX.Substring(0, PosKey)
            ' 6 is the length of ", Key=". Continuing the example, the key starts at 14 and
            ' PosValue is 15, so the length is 15-8-6 = 1 and Key is "3". For "Id, Key=, Value=X"
            ' the length is 0 and Key is empty. Scalar fields get lines like that.
            Dim Key As String = LineX.Substring(PosKey + 6, PosValue - PosKey - 6)
            ' 8 is the length of ", Value=". In the example the value starts at 23 and is "12".
            ' The value is not trimmed, so spaces at the end of the line become part of the stored
            ' text.
            Dim Value As String = LineX.Substring(PosValue + 8)

            ' The case labels are the names exactly as they appear in saved lines, and several
            ' differ from the field they fill. Renaming a label would send old files to Case Else.
            ' Cases that index a field by Key hold per-item data. The others ignore Key entirely.
            Select Case VarName
                ' Key and Value are read but deliberately discarded for this name.
                Case "Dummy"
                    ' marks the start of a form's section only
                Case "FormIsSaved"
                    ' CBool on a string accepts "True" or "False" in any letter case, or numeric
                    ' text. Any other value throws InvalidCastException, and that aborts the load
                    ' at this line.
                    _formIsSaved(Key) = CBool(Value)
                Case "FormHasMandentoryData"
                    _formHasMandentoryData(Key) = CBool(Value)
                ' Id, Name, Location and Duration are kept as raw text with no conversion, so any
                ' value, including an empty one, is accepted.
                Case "Id"
                    _id = Value
                Case "Name"
                    _name = Value
                Case "Location"
                    _location = Value
                Case "Duration"
                    _duration = Value
                Case "OneDayComp"
                    _oneDayComp = CBool(Value)
                Case "Type"
                    _type = Value
                Case "NumSessions"
                    ' CInt on text rounds to the nearest integer with ties going to even, so "2.5"
                    ' gives 2 and "3.5" gives 4. Non-numeric text or a number outside Int32 range
                    ' throws.
                    _numSessions = CInt(Value)
                Case "NumSemiFinals"
                    _numSemiFinals = CInt(Value)
                Case "NumFinals"
                    _numFinals = CInt(Value)
                Case "UseMultiLguPrints"
                    _useMultiLguPrints = CBool(Value)
                ' Both dates stay as the saved text here. This differs from DefaultStartTime and
                ' HeatStartTime, which are converted with CDate.
                Case "StartDate"
                    _startDate = Value
                Case "EndDate"
                    _endDate = Value
                Case "UpperLeftLogo"
                    _upperLeftLogo = Value
                Case "UpperRightLogo"
                    _upperRightLogo = Value
                Case "HostName"
                    _hostName = Value
                Case "EventLevel"
                    _eventLevel = Value
                Case "ClassLevel"
                    _classLevel = Value
                Case "AgeGroup"
                    _ageGroup = Value
                Case "SpecifyRacesIndividualy"
                    _specifyRacesIndividualy = CBool(Value)
                Case "MaxNumRaces"
                    _maxNumRaces = CInt(Value)
                Case "RaceType"
                    _raceType = Value
                Case "NumRaces"
                    ' This is the first of the per-item cases. The same name can appear on many
                    ' lines, one per Key, and each line fills one slot of the keyed field.
                    _numRaces(Key) = CInt(Value)
                Case "RaceName"
                    _raceName(Key) = Value
                Case "AfinalOnly"
                    _afinalOnly(Key) = CBool(Value)
                Case "NumTBRaces"
                    _numTBRaces = CInt(Value)
                Case "TB_Race"
                    _tB_Race(Key) = Value
                Case "UseSwapRacesInEvenHeats"
                    ' Despite the flag-like name, this value goes through CInt, so the saved text
                    ' must be numeric.
                    _useSwapRacesInEvenHeats = CInt(Value)
                Case "SwapRacesInThisSession"
                    _swapRacesInThisSession(Key) = CBool(Value)
                Case "RaceOnlyPrintEmptySS"
                    _raceOnlyPrintEmptySS = CBool(Value)
                Case "LastAddedUnitID"
                    _lastAddedUnitID = CInt(Value)
                Case "LastAddedRiderStartNumber"
                    _lastAddedRiderStartNumber = CInt(Value)
                Case "UnitID"
                    ' Key is ignored, and each UnitID line appends its value. The entries
                    ' therefore follow the order in which the lines arrive.
                    _unitID.Add(Value)
                Case "Layout"
                    ' Enum.Parse matches a LayoutForm3 member name with case-sensitive comparison.
                    ' It also accepts numeric text, even a number with no defined member. An
                    ' unknown name throws ArgumentException.
                    _layout3 = CType([Enum].Parse(GetType(LayoutForm3), Value), LayoutForm3)
                Case "UseF3TrainerPanel"
                    _useF3TrainerPanel = CBool(Value)
                Case "UseF3Guardian"
                    ' The saved name "UseF3Guardian" fills _useF3ParentPanel. The same kind of
                    ' name mismatch occurs for UseF3Groom, UnitColor, PonyGender and AssRefGrade,
                    ' so match on the label, not the field, when tracing a value.
                    _useF3ParentPanel = CBool(Value)
                Case "UseF3Groom"
                    _useGroom = CBool(Value)
                Case "UseF3ArenaParty"
                    _useArenaParty = CBool(Value)
                Case "UseF3AssRef"
                    _useAssRef = CBool(Value)
                Case "UseF3NationalFlags"
                    _useNationalFlags = CBool(Value)
                Case "UseF3AddInfo"
                    _useAddInfo = CBool(Value)
                Case "UseRiderStartNumbers"
                    _useRiderStartNumbers = CBool(Value)
                Case "UnitName"
                    _unitName(Key) = Value
                Case "UnitColor"
                    ' Lines named "UnitColor" fill _ridingColor, keyed the same way as the other
                    ' Unit fields.
                    _ridingColor(Key) = Value
                Case "UnitClub"
                    _unitClub(Key) = Value
                Case "UnitPhone"
                    _unitPhone(Key) = Value
                Case "UnitEmail"
                    _unitEmail(Key) = Value
                Case "TrainerName"
                    _trainerName(Key) = Value
                Case "TrainerClub"
                    _trainerClub(Key) = Value
                Case "TrainerLicence"
                    _trainerLicence(Key) = Value
                Case "TrainerAge"
                    _trainerAge(Key) = Value
                Case "TrainerPhone"
                    _trainerPhone(Key) = Value
                Case "TrainerEmail"
                    _trainerEmail(Key) = Value
                Case "RiderStartNumber"
                    _riderStartNumber(Key) = Value
                Case "RiderName"
                    _riderName(Key) = Value
                Case "RiderClub"
                    _riderClub(Key) = Value
                Case "RiderLicence"
                    _riderLicence(Key) = Value
                Case "RiderAge"
                    _riderAge(Key) = Value
                Case "RiderPhone"
                    _riderPhone(Key) = Value
                Case "RiderEmail"
                    _riderEmail(Key) = Value
                Case "RiderHeight"
                    _riderHeight(Key) = Value
                Case "RiderWeight"
                    _riderWeight(Key) = Value
                Case "PonyName"
                    _ponyName(Key) = Value
                Case "PonyLicence"
                    _ponyLicence(Key) = Value
                Case "PonyAge"
                    _ponyAge(Key) = Value
                Case "PonyHeight"
                    _ponyHeight(Key) = Value
                Case "PonyGender"
                    ' Lines named "PonyGender" fill _ponySex.
                    _ponySex(Key) = Value
                Case "PonyOwner"
                    _ponyOwner(Key) = Value
                Case "GuardianName"
                    _guardianName(Key) = Value
                Case "GuardianPhone"
                    _guardianPhone(Key) = Value
                Case "GuardianEmail"
                    _guardianEmail(Key) = Value
                Case "GroomName"
                    _groomName(Key) = Value
                Case "GroomPhone"
                    _groomPhone(Key) = Value
                Case "GroomEmail"
                    _groomEmail(Key) = Value
                Case "ArenaPartyName"
                    _arenaPartyName(Key) = Value
                Case "ArenaPartyClub"
                    _arenaPartyClub(Key) = Value
                Case "AssRefName"
                    _assRefName(Key) = Value
                Case "AssRefClub"
                    _assRefClub(Key) = Value
                Case "AssRefGrade"
                    ' Lines named "AssRefGrade" fill _assRefLevel.
                    _assRefLevel(Key) = Value
                Case "AssRefAge"
                    _assRefAge(Key) = Value
                Case "AddInfo"
                    _addInfo(Key) = Value
                Case "Nationality"
                    _nationality(Key) = Value
                Case "F3BulkReadConfig"
                    _f3BulkReadConfig(Key) = Value
                Case "NumHeats"
                    _numHeats(Key) = CInt(Value)
                Case "NumLines"
                    _numLines(Key) = CInt(Value)
                Case "DrawNumber"
                    _drawNumber(Key) = CInt(Value)
                Case "Draw"
                    _draw(Key) = Value
                Case "MaxNumLines"
                    _maxNumLines = CInt(Value)
                Case "DrawMode"
                    _drawMode = Value
                Case "ImgaDrawPartsDone"
                    _imgaDrawPartsDone = CInt(Value)
                Case "AssistantRefereesType"
                    _assistantRefereesType(Key) = Value
                Case "ArenaPartyType"
                    _arenaPartyType(Key) = Value
                Case "DrawOnlyPrintEmptySS"
                    _drawOnlyPrintEmptySS = CBool(Value)
                Case "OssStatus"
                    _ossStatus = CInt(Value)
                Case "OssNumHeats"
                    _ossNumHeats(Key) = CInt(Value)
                Case "OssNumRaces"
                    _ossNumRaces(Key) = CInt(Value)
                Case "OsxNumRaces"
                    _osxNumRaces(Key) = CInt(Value)
                Case "OssNumLines"
                    _ossNumLines(Key) = CInt(Value)
                Case "OssHS"
                    ' Unlike the neighbouring text fields, this value and the next one are
                    ' converted by String2HS and String2RS. Their parsing decides which texts load
                    ' successfully.
                    _ossHS(Key) = String2HS(Value)
                Case "OssRS"
                    _ossRS(Key) = String2RS(Value)
                Case "OssRaces"
                    _ossRaces(Key) = Value
                Case "OsxAdvancedRacesMode"
                    _osxAdvancedRacesMode(Key) = CBool(Value)
                Case "OsxRaces"
                    _osxRaces(Key) = Value
                Case "OssDraw"
                    _ossDraw(Key) = Value
                Case "OssRRE"
                    _ossRRE(Key) = Value
                Case "OssTRRE"
                    _ossTRRE(Key) = Value
                Case "OssRRS"
                    _ossRRS(Key) = Value
                Case "OssUsePP"
                    _ossUsePP(Key) = CBool(Value)
                Case "OssPP"
                    _ossPP(Key) = Value
                Case "OssTotal"
                    _ossTotal(Key) = Value
                Case "OssCF"
                    _ossCF(Key) = Value
                Case "OssGT"
                    _ossGT(Key) = Value
                Case "OssPos"
                    _ossPos(Key) = Value
                Case "TotNumTPIs"
                    _totNumTPIs = CInt(Value)
                Case "OssTPIName"
                    _ossTPIName(Key) = Value
                Case "TB1_Exists"
                    _tb1_Exists = CBool(Value)
                Case "TB1_Status"
                    ' The status text goes through String2TBS. The TB2 block below repeats the TB1
                    ' names and conversions one for one, so a change to one block normally needs
                    ' the matching change in the other.
                    _tb1_Status = String2TBS(Value)
                Case "TB1_NumGroups"
                    _tb1_NumGroups = CInt(Value)
                Case "TB1_NumTPIinGroups"
                    _tb1_NumTPIinGroups(Key) = CInt(Value)
                Case "TB1_GroupDescription"
                    _tb1_GroupDescription(Key) = Value
                Case "TB1_StartLowestFinal"
                    _tb1_StartLowestFinal(Key) = Value
                Case "TB1_Processed"
                    _tb1_Processed(Key) = CBool(Value)
                Case "TB1_Pos"
                    _tb1_Pos(Key) = Value
                Case "TB1_UnitID"
                    _tb1_UnitID(Key) = Value
                Case "TB2_Exists"
                    _tb2_Exists = CBool(Value)
                Case "TB2_Status"
                    _tb2_Status = String2TBS(Value)
                Case "TB2_NumGroups"
                    _tb2_NumGroups = CInt(Value)
                Case "TB2_NumTPIinGroups"
                    _tb2_NumTPIinGroups(Key) = CInt(Value)
                Case "TB2_GroupDescription"
                    _tb2_GroupDescription(Key) = Value
                Case "TB2_StartLowestFinal"
                    _tb2_StartLowestFinal(Key) = Value
                Case "TB2_Processed"
                    _tb2_Processed(Key) = CBool(Value)
                Case "TB2_Pos"
                    _tb2_Pos(Key) = Value
                Case "TB2_UnitID"
                    _tb2_UnitID(Key) = Value
                Case "TBeF"
                    ' The three TBeF names share keys in the same way, with one Boolean and two
                    ' text values per key.
                    _tbeF(Key) = CBool(Value)
                Case "TBeFPos"
                    _tbeFPos(Key) = Value
                Case "TBeFGroup"
                    _tbeFGroup(Key) = Value
                Case "SesPreResCreated"
                    _sesPreResCreated = CInt(Value)
                Case "OssTestMode"
                    _ossTestMode = CBool(Value)
                Case "OssAutoUploadMode"
                    _ossAutoUploadMode = CBool(Value)
                Case "AssistLiveStream"
                    _assistLiveStream = CBool(Value)
                Case "SfPopMethod"
                    ' The integer is cast straight to SFPopulationMethod. A cast like this does
                    ' not check for a defined member, so any integer text that CInt accepts is
                    ' stored.
                    _sfPopMethod = CType(CInt(Value), SFPopulationMethod)
                Case "OssCountBack"
                    _ossCountBack = CBool(Value)
                Case "CftoFinals"
                    _cftoFinals = CBool(Value)
                Case "PosMode"
                    _posMode = CBool(Value)
                Case "TotalsOnly"
                    _totalsOnly = CBool(Value)
                Case "LowerFinals"
                    _lowerFinals = CBool(Value)
                Case "NumUpperFinals"
                    _numUpperFinals = CInt(Value)
                Case "NumLowerFinals"
                    _numLowerFinals = CInt(Value)
                Case "B_FinalNum"
                    _b_FinalNum = CInt(Value)
                Case "OssTPIIDType"
                    _ossTPIIDType = CInt(Value)
                Case "OssTPIHatColName"
                    _ossTPIHatColName(Key) = Value
                Case "OssTPIHatColShortCode"
                    _ossTPIHatColShortCode(Key) = Value
                Case "OssTPIHatColor"
                    ' The saved integer is a packed ARGB value. For example, -16777216 gives
                    ' opaque black, because an alpha of 255 sets the sign bit, so saved values are
                    ' often negative.
                    _ossTPIHatColor(Key) = Color.FromArgb(CInt(Value))
                Case "OssTPICustomIDUsed"
                    _ossTPICustomIDUsed = CBool(Value)
                Case "OssTPICustomID"
                    _ossTPICustomID(Key) = Value
                Case "DefaultStartWeekday"
                    _defaultStartWeekday = Value
                Case "DefaultStartTime"
                    ' CDate parses with the current culture. A time saved as text in one culture's
                    ' format may fail to parse, or parse differently, under another culture.
                    _defaultStartTime = CDate(Value)
                Case "DefaultArena"
                    _defaultArena = Value
                Case "HeatStartWeekday"
                    _heatStartWeekday(Key) = Value
                Case "HeatStartTime"
                    ' Each heat's start time is converted with the same culture-dependent CDate as
                    ' DefaultStartTime.
                    _heatStartTime(Key) = CDate(Value)
                Case "HeatArena"
                    _heatArena(Key) = Value
                Case "NumRaceNameOverrides"
                    _numRaceNameOverrides = CInt(Value)
                Case "F6PrintType"
                    ' F6PrintType and the three F6 text fields are raw text. Every other F6 name
                    ' is a Boolean switch read with CBool.
                    _f6PrintType = Value
                Case "F6Heading"
                    _f6Heading = CBool(Value)
                Case "F6HeadingStd"
                    _f6HeadingStd = CBool(Value)
                Case "F6HeadingCust"
                    _f6HeadingCust = CBool(Value)
                Case "F6Header"
                    _f6Header = CBool(Value)
                Case "F6Footer"
                    _f6Footer = CBool(Value)
                Case "F6AddText1"
                    _f6AddText1 = CBool(Value)
                Case "F6AddText2"
                    _f6AddText2 = CBool(Value)
                Case "F6GroupName"
                    _f6GroupName = CBool(Value)
                Case "F6TrainerName"
                    _f6TrainerName = CBool(Value)
                Case "F6TrainerPhone"
                    _f6TrainerPhone = CBool(Value)
                Case "F6RiderName"
                    _f6RiderName = CBool(Value)
                Case "F6RiderPhone"
                    _f6RiderPhone = CBool(Value)
                Case "F6PonyName"
                    _f6PonyName = CBool(Value)
                Case "F6CustHeadingText"
                    _f6CustHeadingText = Value
                Case "F6AddInfoText1"
                    _f6AddInfoText1 = Value
                Case "F6AddInfoText2"
                    _f6AddInfoText2 = Value
                Case "ApWarnUserAboutTpiUpdates"
                    _apWarnUserAboutTpiUpdates = CBool(Value)
                Case "ApLinesSes"
                    ' The Ap lines texts for sessions, semi-finals and finals stay as raw text.
                    ' The Dist and Max values below go through CInt.
                    _apLinesSes = Value
                Case "ApLinesSF"
                    _apLinesSF = Value
                Case "ApLinesFin"
                    _apLinesFin = Value
                Case "ApDistSesNormal"
                    _apDistSesNormal = CInt(Value)
                Case "ApDistSfNormal"
                    _apDistSfNormal = CInt(Value)
                Case "ApDistFinNormal"
                    _apDistFinNormal = CInt(Value)
                Case "ApDistSesDouble"
                    _apDistSesDouble = CInt(Value)
                Case "ApDistSfDouble"
                    _apDistSfDouble = CInt(Value)
                Case "ApDistFinDouble"
                    _apDistFinDouble = CInt(Value)
                Case "ApNumHeats"
                    _apNumHeats(Key) = CInt(Value)
                Case "ApNumLines"
                    _apNumLines(Key) = CInt(Value)
                Case "ApMaxNumHeats"
                    _apMaxNumHeats = CInt(Value)
                Case "ApMaxGenLines"
                    _apMaxGenLines = CInt(Value)
                Case "ApMaxNumLines"
                    _apMaxNumLines = CInt(Value)
                Case "ApMaxNumLinesSes"
                    _apMaxNumLinesSes = CInt(Value)
                Case "ApMaxNumLinesSF"
                    _apMaxNumLinesSF = CInt(Value)
                Case "ApMaxNumLinesFin"
                    _apMaxNumLinesFin = CInt(Value)
                Case "Ap"
                    ' The keyed "Ap" entries close the Ap group. Every Ap name has an Ar
                    ' counterpart below with the same conversion and keyed or scalar form.
                    _ap(Key) = Value
                Case "ArWarnUserAboutTpiUpdates"
                    _arWarnUserAboutTpiUpdates = CBool(Value)
                Case "ArLinesSes"
                    _arLinesSes = Value
                Case "ArLinesSF"
                    _arLinesSF = Value
                Case "ArLinesFin"
                    _arLinesFin = Value
                Case "ArDistSesNormal"
                    _arDistSesNormal = CInt(Value)
                Case "ArDistSfNormal"
                    _arDistSfNormal = CInt(Value)
                Case "ArDistFinNormal"
                    _arDistFinNormal = CInt(Value)
                Case "ArDistSesDouble"
                    _arDistSesDouble = CInt(Value)
                Case "ArDistSfDouble"
                    _arDistSfDouble = CInt(Value)
                Case "ArDistFinDouble"
                    _arDistFinDouble = CInt(Value)
                Case "ArNumHeats"
                    _arNumHeats(Key) = CInt(Value)
                Case "ArNumLines"
                    _arNumLines(Key) = CInt(Value)
                Case "ArMaxNumHeats"
                    _arMaxNumHeats = CInt(Value)
                Case "ArMaxGenLines"
                    _arMaxGenLines = CInt(Value)
                Case "ArMaxNumLines"
                    _arMaxNumLines = CInt(Value)
                Case "ArMaxNumLinesSes"
                    _arMaxNumLinesSes = CInt(Value)
                Case "ArMaxNumLinesSF"
                    _arMaxNumLinesSF = CInt(Value)
                Case "ArMaxNumLinesFin"
                    _arMaxNumLinesFin = CInt(Value)
                Case "Ar"
                    ' The keyed "Ar" entries close the Ar group that mirrors the Ap group.
                    _ar(Key) = Value
                Case Else
                    ' Any name without a case stops the whole load with ArgumentException. A field
                    ' newly written to the saved lines therefore needs a matching case here before
                    ' files containing it can be read back.
                    Throw New ArgumentException("Unknown name <" & VarName & ">")
            End Select

        End Sub

    End Class

End Module
