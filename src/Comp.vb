' Holds the data of one competition in shared fields of Comp: general settings, race setup, units
' with their riders, ponies and helpers, the draw, and the OSS heat and race results. Most indexed
' values live in dictionaries keyed by a string that Key builds from session, heat, line, race or
' unit arguments. Setters add or replace, and getters return a default for a missing key ("",
' False, 0, Nothing or NotOpenedYet) instead of throwing. Unit IDs are "u" plus a number, kept in
' order in _unitID, and per-unit data is keyed by that ID. The draw getters (DrawName, DrawFlag,
' OssUnitName and the four-argument OssRRE/OssRRS) first find the unit drawn in a slot and then
' read unit-keyed data, so a unit must be registered before a draw points at it.
Imports BralaRa.M12
Imports BralaRa.M14
Imports GemBox.Spreadsheet

Partial Module M3b

    Partial Public NotInheritable Class Comp

        '********* following are items in Form1 and Form2 ******************************************************

        Private Shared _formIsSaved As New Dictionary(Of String, Boolean)
        ''' <summary>
        ''' Both form flag dictionaries are read through FormIsSaved and FormHasMandentoryData,
        ''' which report False for a key that was never set, so "unknown" and "not saved" look the
        ''' same to callers.
        ''' </summary>
        Private Shared _formHasMandentoryData As New Dictionary(Of String, Boolean)

        ''' <summary>
        ''' ClearComp460_Form1 resets most of these scalar competition fields, but it does not touch
        ''' _name, _numSemiFinals, _numFinals or _useMultiLguPrints.
        ''' </summary>
        Private Shared _id As String
        Private Shared _name As String
        Private Shared _location As String
        Private Shared _duration As String
        Private Shared _oneDayComp As Boolean
        ''' <summary>
        ''' Plain counts of semi-finals and finals with no per-session breakdown; ClearComp460_Form1
        ''' leaves both unchanged.
        ''' </summary>
        Private Shared _numSemiFinals As Integer
        Private Shared _numFinals As Integer
        Private Shared _useMultiLguPrints As Boolean
        Private Shared _startDate As String
        Private Shared _endDate As String
        Private Shared _upperLeftLogo As String
        Private Shared _upperRightLogo As String
        Private Shared _hostName As String
        Private Shared _eventLevel As String
        Private Shared _classLevel As String
        Private Shared _ageGroup As String

        ''' <summary>
        ''' Race setup fields, all reset by ClearComp460_Form2; the per-session dictionaries
        ''' (_numRaces, _swapRacesInThisSession) use Key(s) and the per-race ones (_raceName,
        ''' _afinalOnly) use Key(s, r).
        ''' </summary>
        Private Shared _specifyRacesIndividualy As Boolean
        Private Shared _maxNumRaces As Integer
        Private Shared _raceType As String
        Private Shared _numRaces As New Dictionary(Of String, Integer)
        Private Shared _raceName As New Dictionary(Of String, String)
        Private Shared _afinalOnly As New Dictionary(Of String, Boolean)
        ''' <summary>
        ''' _numTBRaces is a separate count kept beside _tB_Race, which is keyed by Key(i); the
        ''' setter of one does not change the other.
        ''' </summary>
        Private Shared _numTBRaces As Integer
        Private Shared _tB_Race As New Dictionary(Of String, String)
        Private Shared _useSwapRacesInEvenHeats As Integer
        Private Shared _swapRacesInThisSession As New Dictionary(Of String, Boolean)
        Private Shared _raceOnlyPrintEmptySS As Boolean

        ''' <summary>
        ''' _lastAddedUnitID holds the numeric part of the last added unit ID (or the highest one
        ''' passed to the list overload of ResetUnitIDs), and NextFreeUnitID searches upward from
        ''' it.
        ''' </summary>
        Private Shared _lastAddedUnitID As Integer
        ''' <summary>
        ''' The last start number handed out; NextFreeRiderStartNumber increments it before
        ''' returning, and RiderStartNumberStart seeds it one below the wanted first number.
        ''' </summary>
        Private Shared _lastAddedRiderStartNumber As Integer
        Private Shared _layout3 As LayoutForm3
        Private Shared _useF3TrainerPanel As Boolean
        Private Shared _useF3ParentPanel As Boolean
        Private Shared _useGroom As Boolean
        Private Shared _useArenaParty As Boolean
        Private Shared _useAssRef As Boolean
        Private Shared _useAddInfo As Boolean
        Private Shared _useNationalFlags As Boolean
        Private Shared _useRiderStartNumbers As Boolean
        ''' <summary>
        ''' Its setter never stores an empty string: assigning "" or Nothing removes the key, so a
        ''' missing key and an empty value mean the same.
        ''' </summary>
        Private Shared _f3BulkReadConfig As New Dictionary(Of String, String)

        ''' <summary>
        ''' Draw data keyed by Key(s, h, l) for session, heat and line; _draw holds the unit ID
        ''' drawn into a slot and _drawNumber a number for that slot. Both are cleared by
        ''' ClearComp460_Form4.
        ''' </summary>
        Private Shared _drawNumber As New Dictionary(Of String, Integer)
        Private Shared _draw As New Dictionary(Of String, String)
        Private Shared _maxNumLines As Integer
        Private Shared _drawMode As String
        Private Shared _imgaDrawPartsDone As Integer
        ''' <summary>
        ''' Keyed by the session type number converted straight to a string, not through Key; the
        ''' getters show an internal-error message when a type is missing.
        ''' </summary>
        Private Shared _assistantRefereesType As New Dictionary(Of String, String)
        Private Shared _arenaPartyType As New Dictionary(Of String, String)
        Private Shared _drawOnlyPrintEmptySS As Boolean

        ''' <summary>
        ''' OSS state. The status getters default to NotOpenedYet and the string getters to "", so
        ''' an empty entry means "not started" rather than an error.
        ''' </summary>
        Private Shared _ossStatus As Integer
        Private Shared _ossNumHeats As New Dictionary(Of String, Integer)
        Private Shared _ossNumRaces As New Dictionary(Of String, Integer)
        ''' <summary>
        ''' _osxNumRaces is per session and heat (Key(s, h)), while _ossNumRaces is per session only
        ''' (Key(s)).
        ''' </summary>
        Private Shared _osxNumRaces As New Dictionary(Of String, Integer)
        Private Shared _ossNumLines As New Dictionary(Of String, Integer)
        Private Shared _ossHS As New Dictionary(Of String, HeatStatus)
        Private Shared _ossRS As New Dictionary(Of String, RaceStatus)
        Private Shared _ossRaces As New Dictionary(Of String, String)
        Private Shared _osxAdvancedRacesMode As New Dictionary(Of String, Boolean)
        Private Shared _osxRaces As New Dictionary(Of String, String)
        ''' <summary>
        ''' _ossRRE (and the OssRRS store) are keyed by unit, session and race, so a value follows
        ''' the unit; _ossTRRE is keyed by session, heat and line, so it stays with the slot.
        ''' </summary>
        Private Shared _ossRRE As New Dictionary(Of String, String)
        Private Shared _ossTRRE As New Dictionary(Of String, String)

        ''' <summary>
        ''' Add-or-replace setter. The getter checks ContainsKey first so that an unset form number
        ''' yields False instead of a KeyNotFoundException.
        ''' </summary>
        Public Shared Property FormIsSaved(f As Integer) As Boolean
            Get
                Dim k As String = Key(f)
                If _formIsSaved.ContainsKey(k) Then Return _formIsSaved(k)
                Return False
            End Get
            Set(ByVal value As Boolean)
                Dim k As String = Key(f)
                If _formIsSaved.ContainsKey(k) = False Then
                    _formIsSaved.Add(k, value)
                Else
                    _formIsSaved(k) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as FormIsSaved, but keyed by the pair (x, f) through the two-argument Key.
        ''' </summary>
        Public Shared Property FormHasMandentoryData(x As Integer, f As Integer) As Boolean
            Get
                Dim k As String = Key(x, f)
                If _formHasMandentoryData.ContainsKey(k) Then Return _formHasMandentoryData(k)
                Return False
            End Get
            Set(ByVal value As Boolean)
                Dim k As String = Key(x, f)
                If _formHasMandentoryData.ContainsKey(k) = False Then
                    _formHasMandentoryData.Add(k, value)
                Else
                    _formHasMandentoryData(k) = value
                End If
            End Set
        End Property

        Public Shared Property ID() As String
            Get
                Return _id
            End Get
            Set(ByVal value As String)
                _id = value
            End Set
        End Property

        Public Shared Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Shared Property Location() As String
            Get
                Return _location
            End Get
            Set(ByVal value As String)
                _location = value
            End Set
        End Property

        Public Shared Property Duration() As String
            Get
                Return _duration
            End Get
            Set(ByVal value As String)
                _duration = value
            End Set
        End Property

        Public Shared Property OneDayComp() As Boolean
            Get
                Return _oneDayComp
            End Get
            Set(ByVal value As Boolean)
                _oneDayComp = value
            End Set
        End Property

        Public Shared Property StartDate() As String
            Get
                Return _startDate
            End Get
            Set(ByVal value As String)
                _startDate = value
            End Set
        End Property

        Public Shared Property EndDate() As String
            Get
                Return _endDate
            End Get
            Set(ByVal value As String)
                _endDate = value
            End Set
        End Property

        ' possible values: Ind / Pair / Team
        Public Shared Property Type() As String
            Get
                ' NumRidersInUnit compares this same value with "Ind", "Pair" and "Team", so
                ' changing it also changes how many rider keys DeleteUnitID removes.
                Return _type
            End Get
            Set(ByVal value As String)
                _type = value
            End Set
        End Property

        Public Shared Property NumSemiFinals() As Integer
            Get
                Return _numSemiFinals
            End Get
            Set(ByVal value As Integer)
                _numSemiFinals = value
            End Set
        End Property

        Public Shared Property NumFinals() As Integer
            Get
                Return _numFinals
            End Get
            Set(ByVal value As Integer)
                _numFinals = value
            End Set
        End Property

        Public Shared Property UseMultiLguPrints() As Boolean
            Get
                Return _useMultiLguPrints
            End Get
            Set(ByVal value As Boolean)
                _useMultiLguPrints = value
            End Set
        End Property

        Public Shared Property UpperLeftLogo() As String
            Get
                Return _upperLeftLogo
            End Get
            Set(ByVal value As String)
                _upperLeftLogo = value
            End Set
        End Property

        Public Shared Property UpperRightLogo() As String
            Get
                Return _upperRightLogo
            End Get
            Set(ByVal value As String)
                _upperRightLogo = value
            End Set
        End Property

        Public Shared Property HostName() As String
            Get
                Return _hostName
            End Get
            Set(ByVal value As String)
                _hostName = value
            End Set
        End Property

        Public Shared Property EventLevel() As String
            Get
                Return _eventLevel
            End Get
            Set(ByVal value As String)
                _eventLevel = value
            End Set
        End Property

        Public Shared Property ClassLevel() As String
            Get
                Return _classLevel
            End Get
            Set(ByVal value As String)
                _classLevel = value
            End Set
        End Property

        Public Shared Property SpecifyRacesIndividualy() As Boolean
            Get
                Return _specifyRacesIndividualy
            End Get
            Set(ByVal value As Boolean)
                _specifyRacesIndividualy = value
            End Set
        End Property

        Public Shared Property MaxNumRaces() As Integer
            Get
                Return _maxNumRaces
            End Get
            Set(ByVal value As Integer)
                _maxNumRaces = value
            End Set
        End Property

        ' possible values: Trot / Canter / Gallop
        Public Shared Property RaceType() As String
            Get
                Return _raceType
            End Get
            Set(ByVal value As String)
                _raceType = value
            End Set
        End Property

        ''' <summary>
        ''' For a session with no entry the getter returns Nothing, which as an Integer is 0, so
        ''' callers cannot tell "no races" apart from "not set".
        ''' </summary>
        Public Shared Property NumRaces(s As Integer) As Integer
            Get
                Dim k As String = Key(s)
                If _numRaces.ContainsKey(k) Then Return _numRaces(k)
                Return Nothing
            End Get
            Set(ByVal value As Integer)
                Dim k As String = Key(s)
                If _numRaces.ContainsKey(k) = False Then
                    _numRaces.Add(k, value)
                Else
                    _numRaces(k) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' An unset race name reads as "" rather than Nothing, so it can be joined into text
        ''' without a null check.
        ''' </summary>
        Public Shared Property RaceName(s As Integer, r As Integer) As String
            Get
                Dim k As String = Key(s, r)
                If _raceName.ContainsKey(k) Then Return _raceName(k)
                Return ""
            End Get
            Set(ByVal value As String)
                Dim k As String = Key(s, r)
                If _raceName.ContainsKey(k) = False Then
                    _raceName.Add(k, value)
                Else
                    _raceName(k) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Keyed per session and race; a race that was never flagged reads as False.
        ''' </summary>
        Public Shared Property AfinalOnly(s As Integer, r As Integer) As Boolean
            Get
                Dim k As String = Key(s, r)
                If _afinalOnly.ContainsKey(k) Then Return _afinalOnly(k)
                Return False
            End Get
            Set(ByVal value As Boolean)
                Dim k As String = Key(s, r)
                If _afinalOnly.ContainsKey(k) = False Then
                    _afinalOnly.Add(k, value)
                Else
                    _afinalOnly(k) = value
                End If
            End Set
        End Property

        Public Shared Property NumTBRaces() As Integer
            Get
                Return _numTBRaces
            End Get
            Set(ByVal value As Integer)
                _numTBRaces = value
            End Set
        End Property

        ''' <summary>
        ''' Tie-break race entries are keyed by Key(i) alone, so they are not tied to a session; an
        ''' unset index reads as "".
        ''' </summary>
        Public Shared Property TB_Race(i As Integer) As String
            Get
                Dim k As String = Key(i)
                If _tB_Race.ContainsKey(k) Then Return _tB_Race(k)
                Return ""
            End Get
            Set(ByVal value As String)
                Dim k As String = Key(i)
                If _tB_Race.ContainsKey(k) = False Then
                    _tB_Race.Add(k, value)
                Else
                    _tB_Race(k) = value
                End If
            End Set
        End Property

        Public Shared Property UseSwapRacesInEvenHeats() As Integer
            Get
                Return _useSwapRacesInEvenHeats
            End Get
            Set(ByVal value As Integer)
                _useSwapRacesInEvenHeats = value
            End Set
        End Property

        ''' <summary>
        ''' Per-session flag; a session that was never set reads as False. ClearComp460_Form2 clears
        ''' every entry.
        ''' </summary>
        Public Shared Property SwapRacesInThisSession(s As Integer) As Boolean
            Get
                Dim k As String = Key(s)
                If _swapRacesInThisSession.ContainsKey(k) Then Return _swapRacesInThisSession(k)
                Return False
            End Get
            Set(ByVal value As Boolean)
                Dim k As String = Key(s)
                If _swapRacesInThisSession.ContainsKey(k) = False Then
                    _swapRacesInThisSession.Add(k, value)
                Else
                    _swapRacesInThisSession(k) = value
                End If
            End Set
        End Property

        Public Shared Property RaceOnlyPrintEmptySS() As Boolean
            Get
                Return _raceOnlyPrintEmptySS
            End Get
            Set(ByVal value As Boolean)
                _raceOnlyPrintEmptySS = value
            End Set
        End Property

        ''' <summary>
        ''' ClearComp460_Form3 resets this to LayoutForm3.Default, not to Nothing.
        ''' </summary>
        Public Shared Property Layout3() As LayoutForm3
            Get
                Return _layout3
            End Get
            Set(ByVal value As LayoutForm3)
                _layout3 = value
            End Set
        End Property

        Public Shared Property UseF3TrainerPanel() As Boolean
            Get
                Return _useF3TrainerPanel
            End Get
            Set(ByVal value As Boolean)
                _useF3TrainerPanel = value
            End Set
        End Property

        Public Shared Property UseF3ParentPanel() As Boolean
            Get
                Return _useF3ParentPanel
            End Get
            Set(ByVal value As Boolean)
                _useF3ParentPanel = value
            End Set
        End Property

        Public Shared Property UseGroom() As Boolean
            Get
                Return _useGroom
            End Get
            Set(ByVal value As Boolean)
                _useGroom = value
            End Set
        End Property

        Public Shared Property UseArenaParty() As Boolean
            Get
                Return _useArenaParty
            End Get
            Set(ByVal value As Boolean)
                _useArenaParty = value
            End Set
        End Property

        Public Shared Property UseAssRef() As Boolean
            Get
                Return _useAssRef
            End Get
            Set(ByVal value As Boolean)
                _useAssRef = value
            End Set
        End Property

        Public Shared Property UseAddInfo() As Boolean
            Get
                Return _useAddInfo
            End Get
            Set(ByVal value As Boolean)
                _useAddInfo = value
            End Set
        End Property

        Public Shared Property UseNationalFlags() As Boolean
            Get
                Return _useNationalFlags
            End Get
            Set(ByVal value As Boolean)
                _useNationalFlags = value
            End Set
        End Property

        Public Shared Property UseRiderStartNumbers() As Boolean
            Get
                Return _useRiderStartNumbers
            End Get
            Set(ByVal value As Boolean)
                _useRiderStartNumbers = value
            End Set
        End Property

        ''' <summary>
        ''' This sub also leaves the _formIsSaved and _formHasMandentoryData dictionaries untouched.
        ''' </summary>
        Public Shared Sub ClearComp460_Form1()
            ' Name, type, sessions, semi-finals, finals and UseMultiLguPrints are kept: a new
            ' competition sets them (PrepareNewComp) before ClearComp460x runs.
            _id = Nothing
            _location = Nothing
            _duration = Nothing
            _oneDayComp = False
            _startDate = Nothing
            _endDate = Nothing
            _upperLeftLogo = Nothing
            _upperRightLogo = Nothing
            _hostName = Nothing
            _eventLevel = Nothing
            _classLevel = Nothing
            _ageGroup = Nothing
        End Sub

        ''' <summary>
        ''' Resets every race-setup field, so a later NumRaces read gives 0 and a RaceName read
        ''' gives "" for every session.
        ''' </summary>
        Public Shared Sub ClearComp460_Form2()
            _specifyRacesIndividualy = False
            _maxNumRaces = 0
            _raceType = Nothing
            _numRaces.Clear()
            _raceName.Clear()
            _afinalOnly.Clear()
            _numTBRaces = 0
            _tB_Race.Clear()
            _useSwapRacesInEvenHeats = 0
            _swapRacesInThisSession.Clear()
            _raceOnlyPrintEmptySS = False
        End Sub

        '********* following are items in Form3 ****************************************************************

        ' returns the index of unitID 'u' in the list of unitIDs
        '   'base' denotes the base of the returned index: 0=0-based, 1=1-based
        Public Shared Function IndexFromUnitId(u As String, base As Byte) As Integer
            ' Runs only in auto-test mode: a purely numeric ID such as "12" shows a warning that
            ' the "u" prefix is missing, and the lookup still goes ahead.
            If tpAutoTest AndAlso IsNumeric(u) Then
                MsgBox("IndexFromUnitID: UnitID is NOT prefixed with a 'u'")
            End If

            ' List.IndexOf returns -1 for an ID not in the list, so a missing ID yields -1 with
            ' base 0 and 0 with base 1. For example, the third entry gives 2 or 3; any other base
            ' only shows a message box.
            If base = 0 Then
                Return _unitID.IndexOf(u)
            ElseIf base = 1 Then
                Return _unitID.IndexOf(u) + 1
            Else
                MsgBox("Internal Error in Function UnitID, base = " & base)
            End If
        End Function

        ' the method removes the element at position 'index' 
        ' a) from the unit lists
        ' b) the unitID itself from the list of unitIDs and
        ' c) updateds the unitList
        '   'base' denotes a) the base of the index in 'unitList and b) the base of index into the list 
        ' The method returns True
        Public Shared Function DeleteUnitID(index As Integer, base As Byte) As Boolean

            ' The ID is read from the list before RemoveAt, because the dictionaries below are
            ' keyed by the ID and not by its position.
            Dim unitId As String

            If base = 0 Then

                unitId = _unitID(index)
                _unitID.RemoveAt(index)

            ElseIf base = 1 Then
                unitId = _unitID(index - 1)
                _unitID.RemoveAt(index - 1)
            Else
                MsgBox("Internal Error in Function UnitID, base = " & base)
            End If

            ' Dictionary.Remove on a missing key just returns False, so a unit with only some
            ' fields filled in can still be deleted without errors.
            _ridingColor.Remove(unitId)
            _unitName.Remove(unitId)
            _ridingColor.Remove(unitId)
            _unitClub.Remove(unitId)
            _unitPhone.Remove(unitId)
            _unitEmail.Remove(unitId)
            _trainerName.Remove(unitId)
            _trainerClub.Remove(unitId)
            _trainerLicence.Remove(unitId)
            _trainerAge.Remove(unitId)
            _trainerPhone.Remove(unitId)
            _trainerEmail.Remove(unitId)
            _addInfo.Remove(unitId)

            '  remove all values with Key being the couple (unitId,riderN):
            For rn As Integer = 1 To NumRidersInUnit()
                ' Rider, pony, guardian and groom keys are unitId & "." & rider number for riders
                ' 1 to NumRidersInUnit(). For example, deleting u4 in a Pair competition removes
                ' u4.1 and u4.2; the count comes from the type that is current at deletion time.
                _riderStartNumber.Remove(unitId & "." & rn)
                _riderName.Remove(unitId & "." & rn)
                _riderClub.Remove(unitId & "." & rn)
                _riderLicence.Remove(unitId & "." & rn)
                _riderAge.Remove(unitId & "." & rn)
                _riderPhone.Remove(unitId & "." & rn)
                _riderEmail.Remove(unitId & "." & rn)
                _riderHeight.Remove(unitId & "." & rn)
                _riderWeight.Remove(unitId & "." & rn)

                _ponyName.Remove(unitId & "." & rn)
                _ponyLicence.Remove(unitId & "." & rn)
                _ponyAge.Remove(unitId & "." & rn)
                _ponyHeight.Remove(unitId & "." & rn)
                _ponySex.Remove(unitId & "." & rn)
                _ponyOwner.Remove(unitId & "." & rn)

                _guardianName.Remove(unitId & "." & rn)
                _guardianPhone.Remove(unitId & "." & rn)
                _guardianEmail.Remove(unitId & "." & rn)

                _groomName.Remove(unitId & "." & rn)
                _groomPhone.Remove(unitId & "." & rn)
                _groomEmail.Remove(unitId & "." & rn)
            Next

            For unitLine As Integer = 1 To 2
                _arenaPartyName.Remove(unitId & "." & unitLine)
                _arenaPartyClub.Remove(unitId & "." & unitLine)

                _assRefName.Remove(unitId & "." & unitLine)
                _assRefClub.Remove(unitId & "." & unitLine)
                _assRefLevel.Remove(unitId & "." & unitLine)
                _assRefAge.Remove(unitId & "." & unitLine)

                _nationality.Remove(unitId & "." & unitLine)
            Next

            Return True
        End Function

        ' the method removes the last added unitID from the list of unitIDs
        Public Shared Function DeleteLastAddedUnitID() As Boolean

            ' Removes the final element of the list. That element is the most recently added ID
            ' only if nothing has reordered or replaced the list since (MoveUnitId, ResetUnitIDs).
            ' On an empty list the index is -1 and RemoveAt throws ArgumentOutOfRangeException.
            Dim index As Integer = _unitID.Count - 1
            ' Neither the per-unit dictionaries nor _lastAddedUnitID are changed here. For
            ' example, after adding and then deleting u5, NextFreeUnitID still proposes u6.
            _unitID.RemoveAt(index)

        End Function

        ' returns the next free unitId, given that numbers have a increment 1 per unitId
        Public Shared Function NextFreeUnitID() As String
            ' Starts one past the last added number and skips IDs already in use. For example,
            ' with _lastAddedUnitID = 3 and u4 and u5 present, it returns "u6". The ID is not
            ' reserved, so two calls without AddNewUniqueUnitID in between return the same value.
            Dim n As Integer = _lastAddedUnitID + 1
            While _unitID.Contains("u" & CStr(n))
                n += 1
            End While
            Return "u" & CStr(n)
        End Function

        ' the method
        ' a) checks the newID and cancels the addition, if it is not unique
        ' b) adds newID to the unique list of unitIDs and sets _lastAddedUnitID if yes
        Public Shared Function AddNewUniqueUnitID(newID As String) As Boolean
            ' newID must be "u" followed by digits: on success the text after the first character
            ' is converted implicitly to the Integer counter. For example, "u12" sets
            ' _lastAddedUnitID to 12, and adding "u2" after "u9" lowers it to 2, after which
            ' NextFreeUnitID walks up from u3 past every ID already in use.
            If tpAutoTest AndAlso IsNumeric(newID) Then
                MsgBox("AddNewUniqueUnitID: UnitID is NOT prefixed with a 'u'")
            End If

            ' check whether this ID is new/unique or
            ' --- not new/unique and answer the user that his proposed ID is alreay used ---
            If _unitID.Contains(newID) = False Then
                ' it is unique.

                ' add to the list of unitIDs 
                _unitID.Add(newID)

                ' and save its numerical part. That will be used to build the next auto-generated UnitID
                _lastAddedUnitID = newID.Substring(1)

                ' return success
                Return True

            Else
                ' newID is not unique 
                ' inform the user and
                ' return failure
                MsgBox("AddNewUniqueUnitID(): unitID " & newID & " already exists!")

                ' On a duplicate, both _unitID and _lastAddedUnitID keep their previous values;
                ' the caller gets False after the message box.
                Return False
            End If

        End Function

        Private Shared Sub VerifyUnitID(uid As String)
            ' --- autoTest ---
            If tpAutoTest = False Then Exit Sub

            ' This check runs only in auto-test mode. "uTB" is accepted although it is never in
            ' the list, because it stands for an unresolved tie-break (see OssUnitName). An
            ' unknown ID shows a message and then stops the whole application with End.
            If _unitID.IndexOf(uid) < 0 AndAlso uid <> "uTB" Then
                MsgBox("The UnitID <" & uid & "> is not in use!")
                End
            End If
            ' --- end autoTest ---
        End Sub

        Public Shared WriteOnly Property RiderStartNumberStart() As Integer
            Set(ByVal value As Integer)
                ' Stores value - 1 so that the next NextFreeRiderStartNumber call returns value
                ' itself. For example, assigning 100 stores 99, and the first call returns "100".
                _lastAddedRiderStartNumber = value - 1
            End Set
        End Property

        ' resets _lastAddedRiderstartNumber and returns the next free ridestasrt number
        Public Shared Function NextFreeRiderStartNumber() As String
            ' The counter is raised before the return, so every call uses up a number even if the
            ' caller discards it; the result is the counter as text.
            _lastAddedRiderStartNumber += 1
            Return _lastAddedRiderStartNumber.ToString
        End Function

        Public Shared Sub ClearAllRiderStartNumbers()
            ' Only the stored start numbers are cleared; _lastAddedRiderStartNumber is kept, so
            ' numbering continues from where it was unless RiderStartNumberStart is set again.
            _riderStartNumber.Clear()
        End Sub

        ' resets _UnitIDList
        Public Shared Sub ResetUnitIDs(newUnitIDs() As String)
            ' Clear empties the old list object and then _unitID is pointed at a new list built
            ' from the array. Any caller still holding the old list from AllUnitIDs therefore sees
            ' it empty. Unlike the List overload, this one does not update _lastAddedUnitID.
            _unitID.Clear()
            _unitID = newUnitIDs.ToList()
        End Sub
        Public Shared Sub ResetUnitIDs(newUnitIDs As List(Of String))
            ' This overload refills the existing list object, so references obtained from
            ' AllUnitIDs stay valid and show the new content.
            _unitID.Clear()
            ' CInt on the text after the first character throws for an ID that is not "u" plus
            ' digits. For example, a counter of 5 with input u3, u10 ends at 10, so the next
            ' proposed ID is u11.
            For Each a As String In newUnitIDs
                _unitID.Add(a)
                ' a unit added in Score Sheet Corrections raises the number NextFreeUnitID builds on
                _lastAddedUnitID = Math.Max(_lastAddedUnitID, CInt(a.Substring(1)))
            Next
        End Sub

        ' resets _UnitnameDic
        Public Shared Sub ResetUnitNames(newValues As Dictionary(Of String, String))
            ' Copies the entries into the existing dictionary object; the source is a dictionary,
            ' so its keys are already unique and Add cannot hit a duplicate.
            _unitName.Clear()
            For Each c As KeyValuePair(Of String, String) In newValues
                _unitName.Add(c.Key, c.Value)
            Next
        End Sub

        Public Shared Function AllUnitIDs() As List(Of String)
            ' Returns the shared list itself, not a copy, so callers that change it change the
            ' competition's unit order directly.
            Return _unitID
        End Function

        Public Shared Function AllUnitNames() As Dictionary(Of String, String)
            ' Returns the live dictionary; edits through it change the names that DrawName and
            ' OssUnitName read.
            Return _unitName
        End Function

        ' base is for unitPos:    1=1-based
        Public Shared Function MoveUnitId(fromPos As Integer, toPos As Integer, base As Byte) As Boolean

            ' In auto-test mode, a move from a position to itself is flagged. Without auto-test,
            ' the two branches below simply do nothing when the positions are equal.
            If tpAutoTest Then
                ' --- autoTest ---
                If fromPos = toPos Then
                    MsgBox("Internal Error: fromPos = toPos in Function MoveUnitId()!")
                End If
            End If

            If base = 1 Then

                ' change 1-based to 0-based
                fromPos -= 1
                ' Both positions are turned into 0-based list indexes before the list is indexed;
                ' positions outside 1..Count then throw ArgumentOutOfRangeException.
                toPos -= 1

                ' The moved ID is saved first, because the shifting loops overwrite its slot.
                Dim swappie As String = _unitID(fromPos)

                ' Moving forward shifts the IDs in between one place toward the front. For
                ' example, u1,u2,u3,u4 with fromPos 1 and toPos 3 (1-based) becomes u2,u3,u1,u4.
                If fromPos < toPos Then
                    ' move all elements between fromPos and toPos 
                    ' UP one place
                    For i As Integer = fromPos To toPos - 1
                        _unitID(i) = _unitID(i + 1)
                    Next
                    ' ans finally insert swappie at toPos
                    _unitID(toPos) = swappie
                End If

                ' Moving backward shifts the IDs in between one place toward the end. For example,
                ' u1,u2,u3,u4 with fromPos 4 and toPos 2 (1-based) becomes u1,u4,u2,u3.
                If fromPos > toPos Then
                    ' move all elements between fromPos and toPos 
                    ' DOWN one place
                    For i As Integer = fromPos To toPos + 1 Step -1
                        _unitID(i) = _unitID(i - 1)
                    Next
                    ' insert swappie at toPos
                    _unitID(toPos) = swappie
                End If
            Else
                ' Only 1-based positions are supported; with any other base the list is left
                ' unchanged, and a message appears only in auto-test mode.
                If tpAutoTest Then
                    ' --- autoTest ---
                    MsgBox("Internal Error: base is not 1 in Function MoveUnitId()!")
                End If
            End If

        End Function

        Public Shared Function TotNumTPIs() As Integer
            ' The count of registered unit IDs.
            Return _unitID.Count
        End Function

        ' returns the number of riders in a team
        Public Shared Function NumRidersInUnit() As Integer
            ' Riders per unit by competition type: "Ind" gives 1, "Pair" gives 2 and "Team" gives
            ' 5. The comparisons are exact and case-sensitive, and DeleteUnitID uses this count to
            ' decide which rider keys to remove.
            If _type = "Ind" Then Return 1
            If _type = "Pair" Then Return 2
            If _type = "Team" Then Return 5

        End Function

#Region " Properties "

        ' method to access values with a key built from x
        Public Shared Property F3BulkReadConfig(ByVal x As String) As String
            Get
                ' A missing key reads as Nothing; the setter never stores empty values.
                Dim k As String = Key(x)
                If _f3BulkReadConfig.ContainsKey(k) Then Return _f3BulkReadConfig(k)

                Return Nothing

            End Get
            Set(ByVal value As String)
                Dim k As String = Key(x)
                ' In VB a Nothing string compares equal to "", so assigning either Nothing or ""
                ' removes the key instead of storing an empty value.
                If value <> "" Then
                    If _f3BulkReadConfig.ContainsKey(k) = False Then
                        _f3BulkReadConfig.Add(k, value)
                    Else
                        _f3BulkReadConfig(k) = value
                    End If
                Else
                    ' delete this key
                    _f3BulkReadConfig.Remove(k)
                End If
            End Set
        End Property

        Public Shared Sub ClearComp460_Form3()
            ' The counters return to 0, so NextFreeUnitID starts again at u1 and
            ' NextFreeRiderStartNumber at "1". Draw and OSS entries that name old unit IDs are not
            ' cleared here; ClearComp460_Form4 handles the draw.
            _lastAddedUnitID = 0
            _lastAddedRiderStartNumber = 0
            _unitID.Clear()
            _layout3 = LayoutForm3.Default
            _useF3TrainerPanel = False
            _useF3ParentPanel = False
            _useGroom = False
            _useArenaParty = False
            _useAssRef = False
            _useAddInfo = False
            _useNationalFlags = False
            _useRiderStartNumbers = False
            _unitName.Clear()
            _ridingColor.Clear()
            _unitClub.Clear()
            _unitPhone.Clear()
            _unitEmail.Clear()
            _trainerName.Clear()
            _trainerClub.Clear()
            _trainerLicence.Clear()
            _trainerAge.Clear()
            _trainerPhone.Clear()
            _trainerEmail.Clear()

            _riderStartNumber.Clear()
            _riderName.Clear()
            _riderClub.Clear()
            _riderLicence.Clear()
            _riderAge.Clear()
            _riderPhone.Clear()
            _riderEmail.Clear()
            _riderHeight.Clear()
            _riderWeight.Clear()
            _ponyName.Clear()
            _ponyLicence.Clear()
            _ponyAge.Clear()
            _ponyHeight.Clear()
            _ponySex.Clear()
            _ponyOwner.Clear()
            _guardianName.Clear()
            _guardianPhone.Clear()
            _guardianEmail.Clear()

            _groomName.Clear()
            _groomPhone.Clear()
            _groomEmail.Clear()

            _arenaPartyName.Clear()
            _arenaPartyClub.Clear()
            _assRefName.Clear()
            _assRefClub.Clear()
            _assRefLevel.Clear()
            _assRefAge.Clear()

            _addInfo.Clear()
            _nationality.Clear()
            ' The bulk-read settings are cleared together with the unit data, so they do not carry
            ' over to the next competition.
            _f3BulkReadConfig.Clear()

        End Sub

        Public Shared Function NextFreeUnitID_OLD() As Integer

        End Function


        Public Shared Property NumHeats(s As Integer) As Integer
            Get
                ' The key is the session number converted straight to a string, not Key(s), so it
                ' differs from the key form OssNumHeats uses.
                Dim k As String = s
                If _numHeats.ContainsKey(k) Then Return _numHeats(k)

                ' --- autoTest ---
                If tpAutoTest Then
                    ' Only auto-test mode reports a missing session. Otherwise the getter returns
                    ' 0, which makes loops such as DrawIsNotEmpty skip that session.
                    MsgBox("Internal Error in Public Shared Property NumHeats!" & vbCrLf & _
                           "Number of Heats is not set for Session Number = " & s)
                End If
                ' -- end autoTest ---
                Return Nothing
            End Get
            Set(ByVal value As Integer)
                Dim k As String = s

                If Not _numHeats.ContainsKey(k) Then
                    _numHeats.Add(k, value)
                Else
                    _numHeats(k) = value
                End If
            End Set
        End Property


        Public Shared Property NumLines(s As Integer, h As Integer) As Integer
            Get
                ' Keyed by Key(s, h) for session and heat.
                Dim k As String = Key(s, h)

                If _numLines.ContainsKey(k) Then Return _numLines(k)

                ' Unlike NumHeats, this message appears outside auto-test too, so DrawIsNotEmpty
                ' shows it for every heat whose line count was never set, and that heat then
                ' counts as 0 lines.
                MsgBox("Internal Error! Number of Lines is not set for Session " & s & ", Heat " & h)

                Return Nothing
            End Get
            Set(ByVal value As Integer)
                Dim k As String = Key(s, h)

                If Not _numLines.ContainsKey(k) Then
                    _numLines.Add(k, value)
                Else
                    _numLines(k) = value
                End If
            End Set
        End Property

        Public Shared Property AssistantRefereesType(st As Integer) As String
            Get
                ' Keyed by the session type converted directly to a string.
                Dim k As String = st

                If _assistantRefereesType.ContainsKey(k) Then
                    Return _assistantRefereesType(k)
                Else
                    ' A missing session type shows an internal-error message and returns Nothing,
                    ' so callers that read it must handle Nothing.
                    MsgBox("Internal Error! AssistantRefereesType is not set for Session Type = " & st)
                    Return Nothing
                End If

            End Get
            Set(ByVal value As String)
                Dim k As String = st
                If Not _assistantRefereesType.ContainsKey(k) Then
                    _assistantRefereesType.Add(k, value)
                Else
                    _assistantRefereesType(k) = value
                End If
            End Set
        End Property

        Public Shared Property ArenaPartyType(st As Integer) As String
            Get
                ' Same direct string key and missing-key message as AssistantRefereesType.
                Dim k As String = st
                If _arenaPartyType.ContainsKey(k) Then
                    Return _arenaPartyType(k)
                Else
                    MsgBox("Internal Error! ArenaPartyType is not set for Session Type = " & st)
                    Return Nothing
                End If
            End Get

            Set(ByVal value As String)
                Dim k As String = st

                If _arenaPartyType.ContainsKey(k) = False Then
                    _arenaPartyType.Add(k, value)
                Else
                    _arenaPartyType(k) = value
                End If
            End Set
        End Property

        Public Shared Property DrawMode() As String
            Get
                Return _drawMode
            End Get
            Set(ByVal value As String)
                _drawMode = value
            End Set
        End Property


        Public Shared Property IMGADrawPartsDone() As Integer
            Get
                Return _imgaDrawPartsDone
            End Get
            Set(ByVal value As Integer)
                _imgaDrawPartsDone = value
            End Set
        End Property


        Public Shared Property MaxNumLines() As Integer
            Get
                Return _maxNumLines
            End Get
            Set(ByVal value As Integer)
                _maxNumLines = value
            End Set
        End Property

        Public Shared Property DrawOnlyPrintEmptySS() As Boolean
            Get
                Return _drawOnlyPrintEmptySS
            End Get
            Set(ByVal value As Boolean)
                _drawOnlyPrintEmptySS = value
            End Set
        End Property

#End Region

        Public Shared Sub ClearComp460_Form4()
            ' Clears the draw setup only; the OSS dictionaries and the Form3 unit data are kept.
            _numHeats.Clear()
            _numLines.Clear()
            _drawNumber.Clear()
            _draw.Clear()
            ' Assigning Nothing to an Integer field stores 0, and to a String field stores
            ' Nothing.
            _maxNumLines = Nothing
            _drawMode = Nothing
            _imgaDrawPartsDone = Nothing
            _assistantRefereesType.Clear()
            _arenaPartyType.Clear()
            _drawOnlyPrintEmptySS = False
        End Sub

#Region " Shared propertyes "

        Public Shared Property DrawNumber(s As Integer, h As Integer, l As Integer) As Integer
            Get
                ' A slot with no number reads as 0, the same value DrawIsNotEmpty treats as empty.
                Dim k As String = Key(s, h, l)
                If _drawNumber.ContainsKey(k) Then Return _drawNumber(k)

                Return 0

            End Get
            Set(ByVal value As Integer)
                Dim k As String = Key(s, h, l)
                If _drawNumber.ContainsKey(k) = False Then
                    _drawNumber.Add(k, value)
                Else
                    _drawNumber(k) = value
                End If
            End Set
        End Property

        Public Shared Property Draw(s As Integer, h As Integer, l As Integer) As String
            Get
                ' Returns Nothing for an undrawn slot; callers that compare with "" still match,
                ' because VB treats Nothing as equal to "".
                Dim k As String = Key(s, h, l)
                If _draw.ContainsKey(k) Then Return _draw(k)

                Return Nothing
            End Get
            Set(ByVal value As String)

                Dim k As String = Key(s, h, l)
                ' Assigning Nothing or "" removes the slot's entry instead of storing it, so _draw
                ' only holds slots that actually have a unit.
                If value = Nothing Then
                    If _draw.ContainsKey(k) Then _draw.Remove(k)
                Else
                    If _draw.ContainsKey(k) Then
                        _draw(k) = value
                    Else
                        _draw.Add(k, value)
                    End If
                End If
            End Set
        End Property

#End Region

        Public Shared Function DrawIsNotEmpty() As Boolean
            For s As Integer = 1 To NumSessions
                For h As Integer = 1 To NumHeats(s)
                    For l As Integer = 1 To NumLines(s, h)
                        If DrawNumber(s, h, l) <> Nothing Then Return True
                        If Draw(s, h, l) <> "" Then Return True
                    Next
                Next
            Next
            Return False
        End Function

        Public Shared Function DrawName(s As Integer, h As Integer, l As Integer) As String

            ' Two-step lookup: slot to unit ID through _draw, then unit ID to name through
            ' _unitName.
            Dim k As String = Key(s, h, l)
            If _draw.ContainsKey(k) Then
                Dim u As String = _draw(k)
                ' An empty slot and a unit without a name both give "", so the caller cannot tell
                ' them apart.
                If _unitName.ContainsKey(u) Then Return _unitName(u)
                Return ""
            End If
            Return ""
        End Function

        Public Shared Function DrawFlag(s As Integer, h As Integer, l As Integer) As String

            Dim k As String = Key(s, h, l)
            If _draw.ContainsKey(k) Then
                Dim u As String = _draw(k)
                If _nationality.ContainsKey(u & ".1") Then Return _nationality(u & ".1")
                If _nationality.ContainsKey(u & ".2") Then Return _nationality(u & ".2")
                Return ""

            Else
                MsgBox("Internal Error! _draw does not have a key = " & k)
            End If

        End Function


        Public Shared Property OssStatus() As Integer
            Get
                Return _ossStatus
            End Get
            Set(ByVal value As Integer)
                _ossStatus = value
            End Set
        End Property

        ' if it is still a SecChekcer, the number of heats may be redefined
        Public Shared Property OssNumHeats(s As Integer) As Integer
            Get
                ' Unset sessions read as 0. Unlike NumHeats, this uses Key(s).
                Dim k As String = Key(s)
                If _ossNumHeats.ContainsKey(k) Then Return _ossNumHeats(k)
                Return Nothing
            End Get
            Set(ByVal value As Integer)
                Dim k As String = Key(s)

                If _ossNumHeats.ContainsKey(k) = False Then
                    _ossNumHeats.Add(k, value)
                Else
                    _ossNumHeats(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssNumRaces(s As Integer) As Integer
            Get
                Dim k As String = Key(s)
                ' The race count per session in OSS order; an unset session reads as 0.
                If _ossNumRaces.ContainsKey(k) Then Return _ossNumRaces(k)
                Return Nothing
            End Get
            Set(ByVal value As Integer)
                Dim k As String = Key(s)

                If _ossNumRaces.ContainsKey(k) = False Then
                    _ossNumRaces.Add(k, value)
                Else
                    _ossNumRaces(k) = value
                End If
            End Set
        End Property

        Public Shared Property OsxNumRaces(s As Integer, h As Integer) As Integer
            Get
                ' The race count per session and heat, read as 0 when unset; it is independent of
                ' OssNumRaces.
                Dim k As String = Key(s, h)
                If _osxNumRaces.ContainsKey(k) Then Return _osxNumRaces(k)
                Return Nothing
            End Get
            Set(ByVal value As Integer)
                Dim k As String = Key(s, h)

                If _osxNumRaces.ContainsKey(k) = False Then
                    _osxNumRaces.Add(k, value)
                Else
                    _osxNumRaces(k) = value
                End If
            End Set
        End Property


        ' if it is still a SecChekcer, the number of lines may be redefined
        Public Shared Property OssNumLines(s As Integer, h As Integer) As Integer
            Get
                ' The line count per session and heat in OSS order; an unset pair reads as 0, with
                ' no message, unlike NumLines.
                Dim k As String = Key(s, h)
                If _ossNumLines.ContainsKey(k) Then Return _ossNumLines(k)
                Return Nothing
            End Get
            Set(ByVal value As Integer)
                Dim k As String = Key(s, h)
                If _ossNumLines.ContainsKey(k) = False Then
                    _ossNumLines.Add(k, value)
                Else
                    _ossNumLines(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssHS(s As Integer, h As Integer) As HeatStatus
            Get
                Dim k As String = Key(s, h)
                ' A heat with no stored status reads as NotOpenedYet, so an entry is only needed
                ' once a heat has been opened.
                If _ossHS.ContainsKey(k) Then Return _ossHS(k)

                Return HeatStatus.NotOpenedYet
            End Get
            Set(ByVal value As HeatStatus)
                Dim k As String = Key(s, h)

                If _ossHS.ContainsKey(k) = False Then
                    _ossHS.Add(k, value)
                Else
                    _ossHS(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssRS(s As Integer, h As Integer, r As Integer) As RaceStatus
            Get
                Dim k As String = Key(s, h, r)
                ' Race status keyed by session, heat and race; a missing entry reads as
                ' RaceStatus.NotOpenedYet.
                If _ossRS.ContainsKey(k) Then Return _ossRS(k)

                Return RaceStatus.NotOpenedYet
            End Get
            Set(ByVal value As RaceStatus)
                Dim k As String = Key(s, h, r)

                If _ossRS.ContainsKey(k) = False Then
                    _ossRS.Add(k, value)
                Else
                    _ossRS(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssRaces(s As Integer, r As Integer) As String
            Get
                Dim k As String = Key(s, r)
                ' Keyed by Key(s, r), so it holds one value per race in a session, shared by every
                ' heat.
                If _ossRaces.ContainsKey(k) Then Return _ossRaces(k)

                Return Nothing
            End Get
            Set(ByVal value As String)
                Dim k As String = Key(s, r)
                If _ossRaces.ContainsKey(k) = False Then
                    _ossRaces.Add(k, value)
                Else
                    _ossRaces(k) = value
                End If
            End Set
        End Property

        Public Shared Property OsxAdvancedRacesMode(x As Integer) As Boolean
            Get
                Dim k As String = Key(x)
                ' AndAlso evaluates the lookup only when the key exists, so a missing key gives
                ' False without a KeyNotFoundException.
                Return _osxAdvancedRacesMode.ContainsKey(k) AndAlso _osxAdvancedRacesMode(k)
            End Get
            Set(ByVal value As Boolean)
                Dim k As String = Key(x)

                If _osxAdvancedRacesMode.ContainsKey(k) = False Then
                    _osxAdvancedRacesMode.Add(k, value)
                Else
                    _osxAdvancedRacesMode(k) = value
                End If
            End Set

        End Property

        Public Shared Property OsxRaces(s As Integer, h As Integer, r As Integer) As String
            Get
                Dim k As String = Key(s, h, r)

                ' Keyed per session, heat and race; "" marks a race that has not started.
                If _osxRaces.ContainsKey(k) Then Return _osxRaces(k)

                ' if it is still a SecChecker, nothing has been entered for OSS-order, apart of the number of heats
                ' signal that race is not started
                Return ""
            End Get
            Set(ByVal value As String)

                Dim k As String = Key(s, h, r)

                If _osxRaces.ContainsKey(k) = False Then
                    _osxRaces.Add(k, value)
                Else
                    _osxRaces(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssDraw(s As Integer, h As Integer, l As Integer) As String
            Get
                Dim k As String = Key(s, h, l)
                ' An undrawn OSS slot reads as "". The unit-resolving getters below test for both
                ' Nothing and "" before using the result as a unit key.
                If _ossDraw.ContainsKey(k) Then Return _ossDraw(k)

                ' if it is still a SecChecker, nothing has been entered for OSS-order, apart of the number of heats
                ' signal that race is not started
                Return ""
            End Get
            Set(ByVal value As String)
                Dim k As String = Key(s, h, l)

                If _ossDraw.ContainsKey(k) = False Then
                    _ossDraw.Add(k, value)
                Else
                    _ossDraw(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssUnitName(s As Integer, h As Integer, l As Integer) As String
            Get
                ' The unit is taken from the OSS draw, not from _draw, so the name follows the OSS
                ' order.
                Dim u As String = OssDraw(s, h, l)
                ' "uTB" is a slot held for an unresolved tie-break; it is shown as text rather
                ' than looked up, since no unit is registered under it.
                If u = "uTB" Then Return "Unresolved TB"
                If u = Nothing Or u = "" Then Return ""

                If _unitName.ContainsKey(u) Then Return _unitName(u)

                Return ""
            End Get
            Set(ByVal value As String)
                ' The setter writes into the shared _unitName under the drawn unit's ID. Renaming
                ' through one slot therefore renames that unit everywhere, including in DrawName
                ' and AllUnitNames.
                Dim u = OssDraw(s, h, l)
                If _unitName.ContainsKey(u) = False Then
                    _unitName.Add(u, value)
                Else
                    _unitName(u) = value
                End If
            End Set
        End Property

        Public Shared Property OssRRE(u As String, s As Integer, r As Integer) As String
            Get
                ' Keyed by unit, session and race, with no heat or line, so the value stays with
                ' the unit if it is redrawn into another slot.
                Dim k = Key(u, s, r)
                If _ossRRE.ContainsKey(k) Then Return _ossRRE(k)

                ' if the primary key is still a SecChekcer, nothing has been entered for OSS-order
                ' signal that race is not started
                Return ""
            End Get

            Set(ByVal value As String)
                ' if it is still a SecChekcer, nothing has been entered for OSS-order

                Dim k = Key(u, s, r)
                If _ossRRE.ContainsKey(k) = False Then
                    _ossRRE.Add(k, value)
                Else
                    _ossRRE(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssRRE(s As Integer, h As Integer, r As Integer, l As Integer) As String
            Get
                ' Heat and line only locate the unit through OssDraw. For example, if OssDraw(1,
                ' 2, 3) is "u7", then OssRRE(1, 2, 5, 3) reads the same entry as OssRRE("u7", 1,
                ' 5).
                Dim u As String = OssDraw(s, h, l)
                ' An undrawn slot returns "" before any key is built, so it never reads another
                ' unit's value.
                If u = Nothing Or u = "" Then Return ""

                Dim k As String = Key(u, s, r)

                If _ossRRE.ContainsKey(k) Then Return _ossRRE(k)

                ' if it is still a SecChekcer, nothing has been entered for OSS-order, apart of the number of heats
                ' signal that race is not started
                Return ""
            End Get
            Set(ByVal value As String)
                ' if it is still a SecChekcer, nothing has been entered for OSS-order
                Dim u As String = OssDraw(s, h, l)
                ' The setter has no empty-slot check, so the key is built from whatever OssDraw
                ' returns for that slot.
                Dim k As String = Key(u, s, r)
                If _ossRRE.ContainsKey(k) = False Then
                    _ossRRE.Add(k, value)
                Else
                    _ossRRE(k) = value
                End If
            End Set
        End Property


        Public Shared Property OssTRRE(s As Integer, h As Integer, l As Integer) As String
            Get
                ' Keyed by slot (session, heat, line) rather than by unit, so after a redraw the
                ' stored value stays with the line, not with the unit.
                Dim k As String = Key(s, h, l)

                If _ossTRRE.ContainsKey(k) Then Return _ossTRRE(k)

                ' if it is still a SecChekcer, nothing has been entered for OSS-order, apart of the number of heats
                ' signal that race is not started
                Return ""
            End Get
            Set(ByVal value As String)
                Dim k As String = Key(s, h, l)

                If _ossTRRE.ContainsKey(k) = False Then
                    _ossTRRE.Add(k, value)
                Else
                    _ossTRRE(k) = value
                End If
            End Set
        End Property

        Public Shared Property OssRRS(u As String, s As Integer, r As Integer) As String
            Get
                ' Same key shape as OssRRE(u, s, r), but a separate store, so the two values for
                ' one unit and race are independent.
                Dim k = Key(u, s, r)
                If _ossRRS.ContainsKey(k) Then Return _ossRRS(k)

                ' if the primary key is still a SecChekcer, nothing has been entered for OSS-order
                ' signal that race is not started
                Return ""
            End Get

            Set(ByVal value As String)
                ' if it is still a SecChekcer, nothing has been entered for OSS-order

                Dim k = Key(u, s, r)
                If _ossRRS.ContainsKey(k) = False Then
                    _ossRRS.Add(k, value)
                Else
                    _ossRRS(k) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same key as OssRRS(u, s, r), so the value follows the unit drawn in this slot.
        ''' If units are redrawn, the stored value follows the unit to its new lane.
        ''' </summary>
        Public Shared Property OssRRS(s As Integer, h As Integer, r As Integer, l As Integer) As String
            Get
                ' The unit comes from OssDraw, so this reads the unit-keyed entry of whichever
                ' unit now holds the slot.
                Dim u As String = OssDraw(s, h, l)
                ' An empty slot returns "" before a key is built, matching the four-argument
                ' OssRRE getter.
                If u = Nothing Or u = "" Then Return ""

                Dim k As String = Key(u, s, r)

                If _ossRRS.ContainsKey(k) Then Return _ossRRS(k)

                ' if it is still a SecChekcer, nothing has been entered for OSS-order, apart of the number of heats
                ' signal that race is not started
                Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                ' Despite its name, hLn holds the unit ID drawn into the slot, and it becomes the
                ' first part of the key.
                hLn = OssDraw(s, h, l)
                k = Key(hLn, s, r)
                ' Single-line add-or-replace, with the same effect as the block form used in the
                ' other setters.
                If Not _ossRRS.ContainsKey(k) Then _ossRRS.Add(k, value) Else _ossRRS(k) = value
            End Set
        End Property


    End Class
End Module
