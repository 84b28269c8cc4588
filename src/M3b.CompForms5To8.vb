Imports GP = BralaRa.M14
Imports System.Reflection
Imports GemBox.Spreadsheet

Partial Public Module M3b
    Partial Public NotInheritable Class Comp

        ''' <summary>
        ''' Every scalar field from here to _numRaceNameOverrides backs the shared property of the
        ''' same name, and ClearComp460_Form5 sets it back to its cleared value. Being Shared, there
        ''' is one copy for the whole program, so a value set from any form is what every other
        ''' caller reads until it is set again or cleared.
        ''' </summary>
        Private Shared _sesPreResCreated As Integer
        Private Shared _ossTestMode As Boolean
        Private Shared _ossAutoUploadMode As Boolean
        Private Shared _assistLiveStream As Boolean
        ''' <summary>
        ''' Before ClearComp460_Form5 first runs, this holds the enumeration's zero value. The clear
        ''' does not rely on that and sets Seeding explicitly.
        ''' </summary>
        Private Shared _sfPopMethod As M14.SFPopulationMethod
        Private Shared _ossCountBack As Boolean
        Private Shared _cftoFinals As Boolean
        Private Shared _posMode As Boolean
        Private Shared _totalsOnly As Boolean
        Private Shared _lowerFinals As Boolean
        ''' <summary>
        ''' Before the first clear, these three counts read as 0. ClearComp460_Form5 sets them to 1,
        ''' 0 and 2, so code that runs before any clear sees different numbers from code that runs
        ''' after one.
        ''' </summary>
        Private Shared _numUpperFinals As Integer
        Private Shared _numLowerFinals As Integer
        Private Shared _b_FinalNum As Integer
        ''' <summary>
        ''' Holds one of the identifier-type codes listed where ClearComp460_Form5 resets it. The
        ''' property stores any Integer it is given, so a value outside that list is kept as is.
        ''' </summary>
        Private Shared _ossTPIIDType As Integer
        Private Shared _ossTPIHatColName As New Dictionary(Of String, String)
        Private Shared _ossTPIHatColShortCode As New Dictionary(Of String, String)
        Private Shared _ossTPIHatColor As New Dictionary(Of String, Color)
        ''' <summary>
        ''' This flag is kept apart from the _ossTPICustomID entries. Changing it neither adds nor
        ''' removes any stored custom ID.
        ''' </summary>
        Private Shared _ossTPICustomIDUsed As Boolean
        Private Shared _ossTPICustomID As New Dictionary(Of String, String)
        ''' <summary>
        ''' These three defaults apply to the whole competition, while the dictionaries that follow
        ''' hold per-heat values. No accessor here falls back from a missing heat value to the
        ''' default, so a caller who wants that must read both and choose.
        ''' </summary>
        Private Shared _defaultStartWeekday As String
        Private Shared _defaultStartTime As DateTime
        Private Shared _defaultArena As String
        ''' <summary>
        ''' The per-heat start dictionaries are keyed by Key(s, h), giving "session.heat" text. A
        ''' heat is only present once its setter has been called for it.
        ''' </summary>
        Private Shared _heatStartWeekday As New Dictionary(Of String, String)
        Private Shared _heatStartTime As New Dictionary(Of String, DateTime)
        Private Shared _heatArena As New Dictionary(Of String, String)
        ''' <summary>
        ''' This count is a stored value only. Nothing in these accessors derives it from other
        ''' data, and ClearComp460_Form5 returns it to 0.
        ''' </summary>
        Private Shared _numRaceNameOverrides As Integer
        ''' <summary>
        ''' The Form6 print options start here. Each Boolean is an independent switch, and each
        ''' String holds a text or the print type. ClearComp460_Form6 sets every one of them back to
        ''' False or Nothing.
        ''' </summary>
        Private Shared _f6PrintType As String
        Private Shared _f6Heading As Boolean
        Private Shared _f6HeadingStd As Boolean
        Private Shared _f6HeadingCust As Boolean
        Private Shared _f6Header As Boolean
        Private Shared _f6Footer As Boolean
        Private Shared _f6AddText1 As Boolean
        Private Shared _f6AddText2 As Boolean
        Private Shared _f6GroupName As Boolean
        Private Shared _f6TrainerName As Boolean
        Private Shared _f6TrainerPhone As Boolean
        Private Shared _f6RiderName As Boolean
        Private Shared _f6RiderPhone As Boolean
        Private Shared _f6PonyName As Boolean
        Private Shared _f6CustHeadingText As String
        Private Shared _f6AddInfoText1 As String
        Private Shared _f6AddInfoText2 As String
        ''' <summary>
        ''' The ap fields from here and the ar fields from _arWarnUserAboutTpiUpdates onward are two
        ''' parallel sets with the same shape, one set per form. Each set is reset only by its own
        ''' clear routine, so clearing Form7 leaves the Form8 values untouched.
        ''' </summary>
        Private Shared _apWarnUserAboutTpiUpdates As Boolean
        Private Shared _apLinesSes As String
        Private Shared _apLinesSF As String
        Private Shared _apLinesFin As String
        Private Shared _apDistSesNormal As Integer
        Private Shared _apDistSfNormal As Integer
        Private Shared _apDistFinNormal As Integer
        Private Shared _apDistSesDouble As Integer
        Private Shared _apDistSfDouble As Integer
        Private Shared _apDistFinDouble As Integer
        ''' <summary>
        ''' The per-session heat counts are keyed by the session number's text, e.g. session 3 is
        ''' stored under "3". A session that has no entry reads as 0.
        ''' </summary>
        Private Shared _apNumHeats As New Dictionary(Of String, Integer)
        Private Shared _apNumLines As New Dictionary(Of String, Integer)
        ''' <summary>
        ''' These maxima are kept as separate values. Nothing here recomputes them from the
        ''' per-session counts or from the line grid, so they change only when their setters are
        ''' called.
        ''' </summary>
        Private Shared _apMaxNumHeats As Integer
        Private Shared _apMaxGenLines As Integer
        Private Shared _apMaxNumLines As Integer
        Private Shared _apMaxNumLinesSes As Integer
        Private Shared _apMaxNumLinesSF As Integer
        Private Shared _apMaxNumLinesFin As Integer
        Private Shared _ap As New Dictionary(Of String, String)
        Private Shared _arWarnUserAboutTpiUpdates As Boolean
        Private Shared _arLinesSes As String
        Private Shared _arLinesSF As String
        Private Shared _arLinesFin As String
        Private Shared _arDistSesNormal As Integer
        Private Shared _arDistSfNormal As Integer
        Private Shared _arDistFinNormal As Integer
        Private Shared _arDistSesDouble As Integer
        Private Shared _arDistSfDouble As Integer
        Private Shared _arDistFinDouble As Integer
        ''' <summary>
        ''' This holds Form8's per-session heat counts, keyed by session text exactly like
        ''' _apNumHeats but in a separate dictionary. The two forms therefore never share counts.
        ''' </summary>
        Private Shared _arNumHeats As New Dictionary(Of String, Integer)
        Private Shared _arNumLines As New Dictionary(Of String, Integer)
        Private Shared _arMaxNumHeats As Integer
        Private Shared _arMaxGenLines As Integer
        Private Shared _arMaxNumLines As Integer
        Private Shared _arMaxNumLinesSes As Integer
        Private Shared _arMaxNumLinesSF As Integer
        Private Shared _arMaxNumLinesFin As Integer
        ''' <summary>
        ''' Form8's line grid uses the same "session.heat.line" keys as _ap, in its own dictionary.
        ''' </summary>
        Private Shared _ar As New Dictionary(Of String, String)
        ''' <summary>
        ''' ClearComp460_Form5 resets this total to 0 in the same step that empties _ossTPIName, so
        ''' after a clear both start from nothing.
        ''' </summary>
        Private Shared _totNumTPIs As Integer

        '===COMP-460--Start-Display-Form5-(-Module-)==============================================

        ''' <summary>
        ''' The old entries are cleared before the new ones are copied. So newValues must not be the
        ''' dictionary returned by AllTBeF(): it would be emptied by the Clear and nothing would be
        ''' copied back. If newValues is Nothing, the loop throws after the Clear has already
        ''' emptied the store.
        ''' </summary>
        Public Shared Sub ResetTBeF(newValues As Dictionary(Of String, Boolean))
            ' Clear runs before the loop, so any key that is absent from newValues is gone
            ' afterwards. The store ends up holding exactly the keys of newValues, not a merge of
            ' old and new.
            _tbeF.Clear()
            For Each pair As KeyValuePair(Of String, Boolean) In newValues
                ' The target was just emptied and a Dictionary holds each key once. Add therefore
                ' cannot hit a duplicate-key error inside this loop.
                _tbeF.Add(pair.Key, pair.Value)
            Next
        End Sub

        ''' <summary>
        ''' Same clear-then-copy rule as ResetTBeF. Never pass the dictionary from AllTBeFPos() back
        ''' in here.
        ''' </summary>
        Public Shared Sub ResetTBeFPos(newValues As Dictionary(Of String, String))
            ' After this call the position store mirrors newValues key for key. Entries that were
            ' stored before and are missing from newValues are dropped, not kept.
            _tbeFPos.Clear()
            For Each pair As KeyValuePair(Of String, String) In newValues
                _tbeFPos.Add(pair.Key, pair.Value)
            Next
        End Sub

        ''' <summary>
        ''' Same clear-then-copy rule as ResetTBeF. Never pass the dictionary from AllTBeFGroup()
        ''' back in here.
        ''' </summary>
        Public Shared Sub ResetTBeFGroup(newValues As Dictionary(Of String, String))
            _tbeFGroup.Clear()
            For Each pair As KeyValuePair(Of String, String) In newValues
                ' As in ResetTBeF, Add cannot meet a duplicate here, because the source
                ' dictionary's keys are unique and the target starts empty.
                _tbeFGroup.Add(pair.Key, pair.Value)
            Next
        End Sub

        ''' <summary>
        ''' This returns the stored dictionary itself, not a copy. Changes made by the caller change
        ''' the stored state directly.
        ''' </summary>
        Public Shared Function AllTBeF() As Dictionary(Of String, Boolean)
            Return _tbeF
        End Function

        ''' <summary>
        ''' This returns the stored dictionary itself. Callers that edit it edit the stored
        ''' positions.
        ''' </summary>
        Public Shared Function AllTBeFPos() As Dictionary(Of String, String)
            ' Because the stored object itself is returned, a reference taken here stays live. It
            ' later shows the emptied store after ClearComp460_Form5 and the refilled store after
            ' ResetTBeFPos.
            Return _tbeFPos
        End Function

        ''' <summary>
        ''' This returns the stored dictionary itself.
        ''' </summary>
        Public Shared Function AllTBeFGroup() As Dictionary(Of String, String)
            Return _tbeFGroup
        End Function

        ''' <summary>
        ''' The plain properties from here on read and write their backing field directly. There is
        ''' no validation and no change notification, so any value, including a negative count, is
        ''' stored exactly as given.
        ''' </summary>
        Public Shared Property SesPreResCreated As Integer
            Get
                Return _sesPreResCreated
            End Get
            Set(value As Integer)
                _sesPreResCreated = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this does not change OSSAutoUploadMode or any other flag. Each mode switch is
        ''' stored on its own and read back unchanged.
        ''' </summary>
        Public Shared Property OSSTestMode As Boolean
            Get
                Return _ossTestMode
            End Get
            Set(value As Boolean)
                _ossTestMode = value
            End Set
        End Property

        Public Shared Property OSSAutoUploadMode As Boolean
            Get
                Return _ossAutoUploadMode
            End Get
            Set(value As Boolean)
                _ossAutoUploadMode = value
            End Set
        End Property

        Public Shared Property AssistLiveStream As Boolean
            Get
                Return _assistLiveStream
            End Get
            Set(value As Boolean)
                _assistLiveStream = value
            End Set
        End Property

        Public Shared Property SFPopMethod As M14.SFPopulationMethod
            Get
                Return _sfPopMethod
            End Get
            Set(value As M14.SFPopulationMethod)
                _sfPopMethod = value
            End Set
        End Property

        Public Shared Property OSSCountBack As Boolean
            Get
                Return _ossCountBack
            End Get
            Set(value As Boolean)
                _ossCountBack = value
            End Set
        End Property

        ''' <summary>
        ''' This is an independent flag. Setting it neither moves nor recalculates any stored
        ''' totals; it only records the choice for whoever reads it.
        ''' </summary>
        Public Shared Property CFtoFinals As Boolean
            Get
                Return _cftoFinals
            End Get
            Set(value As Boolean)
                _cftoFinals = value
            End Set
        End Property

        Public Shared Property PosMode As Boolean
            Get
                Return _posMode
            End Get
            Set(value As Boolean)
                _posMode = value
            End Set
        End Property

        Public Shared Property TotalsOnly As Boolean
            Get
                Return _totalsOnly
            End Get
            Set(value As Boolean)
                _totalsOnly = value
            End Set
        End Property

        ''' <summary>
        ''' Setting LowerFinals does not change NumLowerFinals, and setting the counts does not
        ''' change this flag. After ClearComp460_Form5 the three are consistent; after that, keeping
        ''' them in step is up to the callers.
        ''' </summary>
        Public Shared Property LowerFinals As Boolean
            Get
                Return _lowerFinals
            End Get
            Set(value As Boolean)
                _lowerFinals = value
            End Set
        End Property

        Public Shared Property NumUpperFinals As Integer
            Get
                Return _numUpperFinals
            End Get
            Set(value As Integer)
                _numUpperFinals = value
            End Set
        End Property

        Public Shared Property NumLowerFinals As Integer
            Get
                Return _numLowerFinals
            End Get
            Set(value As Integer)
                _numLowerFinals = value
            End Set
        End Property

        ''' <summary>
        ''' This number is stored independently of NumUpperFinals. After a clear it is 2, while
        ''' NumUpperFinals is 1.
        ''' </summary>
        Public Shared Property B_FinalNum As Integer
            Get
                Return _b_FinalNum
            End Get
            Set(value As Integer)
                _b_FinalNum = value
            End Set
        End Property

        Public Shared Property OSSTPIIDType As Integer
            Get
                Return _ossTPIIDType
            End Get
            Set(value As Integer)
                _ossTPIIDType = value
            End Set
        End Property

        Public Shared Property OSSTPIHatColName(l As Integer) As String
            Get
                ' The getters never add an entry. A line that was never set reads as "" on every
                ' call, until the setter stores a value.
                Dim dictKey As String = Key(l)
                ' ContainsKey is checked first because reading a missing key through the
                ' Dictionary indexer would throw KeyNotFoundException.
                If _ossTPIHatColName.ContainsKey(dictKey) Then
                    Return _ossTPIHatColName(dictKey)
                End If
                Return ""
            End Get
            Set(value As String)
                Dim dictKey As String = Key(l)
                ' Writing the same line again overwrites the earlier value, so each line holds at
                ' most one name.
                If Not _ossTPIHatColName.ContainsKey(dictKey) Then
                    ' Add is reached only when the key is absent, and the indexer assignment only
                    ' when it is present. Either branch leaves exactly one entry under the key.
                    _ossTPIHatColName.Add(dictKey, value)
                Else
                    _ossTPIHatColName(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property OSSTPIHatColShortCode(l As Integer) As String
            Get
                ' This uses the same lookup-or-empty pattern as OSSTPIHatColName on its own
                ' dictionary. A single line can hold a name, a short code, a color and a custom ID
                ' all at once.
                Dim dictKey As String = Key(l)
                If _ossTPIHatColShortCode.ContainsKey(dictKey) Then
                    Return _ossTPIHatColShortCode(dictKey)
                End If
                Return ""
            End Get
            Set(value As String)
                Dim dictKey As String = Key(l)
                If Not _ossTPIHatColShortCode.ContainsKey(dictKey) Then
                    _ossTPIHatColShortCode.Add(dictKey, value)
                Else
                    _ossTPIHatColShortCode(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property OSSTPIHatColor(l As Integer) As Color
            Get
                Dim dictKey As String = Key(l)
                If _ossTPIHatColor.ContainsKey(dictKey) Then
                    Return _ossTPIHatColor(dictKey)
                End If
                ' Nothing for a Color structure yields the default Color value. A missing line
                ' therefore cannot be told apart from one stored with that default.
                Return Nothing
            End Get
            Set(value As Color)
                Dim dictKey As String = Key(l)
                If Not _ossTPIHatColor.ContainsKey(dictKey) Then
                    ' A Color is a value type, so the dictionary keeps its own copy. Changing a
                    ' local Color variable after the set has no effect on the stored entry.
                    _ossTPIHatColor.Add(dictKey, value)
                Else
                    _ossTPIHatColor(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property OSSTPICustomIDUsed As Boolean
            Get
                ' Clearing or lowering this flag leaves every OSSTPICustomID entry in place, and
                ' those entries can still be read.
                Return _ossTPICustomIDUsed
            End Get
            Set(value As Boolean)
                _ossTPICustomIDUsed = value
            End Set
        End Property

        Public Shared Property OSSTPICustomID(l As Integer) As String
            Get
                ' A line with no custom ID reads as "", the same result as a line whose custom ID
                ' was set to "", so the two cases cannot be told apart here.
                Dim dictKey As String = Key(l)
                If _ossTPICustomID.ContainsKey(dictKey) Then
                    Return _ossTPICustomID(dictKey)
                End If
                Return ""
            End Get
            Set(value As String)
                Dim dictKey As String = Key(l)
                If Not _ossTPICustomID.ContainsKey(dictKey) Then
                    _ossTPICustomID.Add(dictKey, value)
                Else
                    _ossTPICustomID(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property DefaultStartWeekday As String
            Get
                ' The day is kept as free text. Nothing here checks that it names a real weekday
                ' or that it matches DefaultStartTime.
                Return _defaultStartWeekday
            End Get
            Set(value As String)
                _defaultStartWeekday = value
            End Set
        End Property

        Public Shared Property DefaultStartTime As DateTime
            Get
                ' Until it is set, this reads as DateTime.MinValue, which is also the value
                ' HeatStartTime returns for a heat with no stored time.
                Return _defaultStartTime
            End Get
            Set(value As DateTime)
                _defaultStartTime = value
            End Set
        End Property

        Public Shared Property DefaultArena As String
            Get
                ' After ClearComp460_Form5 this reads as Nothing, not "". A caller that compares
                ' it with "" using the VB = operator still gets True, because VB treats Nothing as
                ' equal to "" in string comparison.
                Return _defaultArena
            End Get
            Set(value As String)
                _defaultArena = value
            End Set
        End Property

        Public Shared Property HeatStartWeekday(s As Integer, h As Integer) As String
            Get
                ' The key is "session.heat", e.g. session 2, heat 4 gives "2.4".
                Dim dictKey As String = Key(s, h)
                If _heatStartWeekday.ContainsKey(dictKey) Then
                    Return _heatStartWeekday(dictKey)
                End If
                Return ""
            End Get
            Set(value As String)
                ' Keys are built from both numbers, so session 2 heat 4 ("2.4") and session 4 heat
                ' 2 ("4.2") are separate entries.
                Dim dictKey As String = Key(s, h)
                If Not _heatStartWeekday.ContainsKey(dictKey) Then
                    _heatStartWeekday.Add(dictKey, value)
                Else
                    _heatStartWeekday(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property HeatStartTime(s As Integer, h As Integer) As DateTime
            Get
                ' This uses the same "session.heat" key as HeatStartWeekday and HeatArena, so all
                ' three describe one heat when called with the same s and h.
                Dim dictKey As String = Key(s, h)
                If _heatStartTime.ContainsKey(dictKey) Then
                    Return _heatStartTime(dictKey)
                End If
                ' DateTime.MinValue marks a heat with no stored time. ClearComp460_Form5 leaves
                ' DefaultStartTime at this same value, because Nothing for a DateTime is
                ' DateTime.MinValue.
                Return DateTime.MinValue
            End Get
            Set(value As DateTime)
                Dim dictKey As String = Key(s, h)
                If Not _heatStartTime.ContainsKey(dictKey) Then
                    ' Each heat keeps only its latest time. Setting a heat again replaces the time
                    ' rather than keeping a history.
                    _heatStartTime.Add(dictKey, value)
                Else
                    _heatStartTime(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property HeatArena(s As Integer, h As Integer) As String
            Get
                ' A heat with no stored arena gives "". It does not fall back to DefaultArena.
                Dim dictKey As String = Key(s, h)
                If _heatArena.ContainsKey(dictKey) Then
                    Return _heatArena(dictKey)
                End If
                Return ""
            End Get
            Set(value As String)
                Dim dictKey As String = Key(s, h)
                If Not _heatArena.ContainsKey(dictKey) Then
                    _heatArena.Add(dictKey, value)
                Else
                    _heatArena(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property NumRaceNameOverrides As Integer
            Get
                ' This counter is stored as given. Nothing here relates it to any list of override
                ' entries.
                Return _numRaceNameOverrides
            End Get
            Set(value As Integer)
                _numRaceNameOverrides = value
            End Set
        End Property

        ''' <summary>
        ''' This resets every Form5 value: sheet structure, draw, results, both tie-break sets, the
        ''' TBeF stores, team identifiers and start details. Afterwards each indexed getter falls
        ''' back to its empty result.
        ''' </summary>
        Public Shared Sub ClearComp460_Form5()
            _ossStatus = 0
            ' Every collection in this routine is emptied in place with Clear rather than
            ' replaced. Any reference a caller already holds, such as the one from AllTBeF,
            ' therefore sees the empty state at once.
            _ossNumHeats.Clear()
            _ossNumRaces.Clear()
            _osxNumRaces.Clear()
            _ossNumLines.Clear()
            _ossHS.Clear()
            _ossRS.Clear()
            _ossRaces.Clear()
            _osxAdvancedRacesMode.Clear()
            _osxRaces.Clear()
            _ossDraw.Clear()
            _ossRRE.Clear()
            _ossTRRE.Clear()
            _ossRRS.Clear()
            _ossUsePP.Clear()
            _ossPP.Clear()
            _ossTotal.Clear()
            _ossCF.Clear()
            _ossGT.Clear()
            _ossPos.Clear()
            ' The TPI total and the TPI name list are reset together, so after a clear both start
            ' from nothing.
            _totNumTPIs = 0
            _ossTPIName.Clear()
            ' The first tie-break set is marked as not opened and has no groups. The second set
            ' below is reset with the same values.
            _tb1_Exists = False
            _tb1_Status = M14.TBStatus.NotOpenedYet
            _tb1_NumGroups = 0
            ' Clearing these per-group collections together with setting _tb1_NumGroups to 0 keeps
            ' the group count and the group data in agreement after a clear.
            _tb1_NumTPIinGroups.Clear()
            _tb1_GroupDescription.Clear()
            _tb1_StartLowestFinal.Clear()
            _tb1_Processed.Clear()
            _tb1_Pos.Clear()
            _tb1_UnitID.Clear()
            _tb2_Exists = False
            _tb2_Status = M14.TBStatus.NotOpenedYet
            _tb2_NumGroups = 0
            ' This set mirrors the first tie-break set, in the same order and with the same
            ' values.
            _tb2_NumTPIinGroups.Clear()
            _tb2_GroupDescription.Clear()
            _tb2_StartLowestFinal.Clear()
            _tb2_Processed.Clear()
            _tb2_Pos.Clear()
            _tb2_UnitID.Clear()

            ' These are the stores that ResetTBeF, ResetTBeFPos and ResetTBeFGroup refill.
            _tbeF.Clear()
            _tbeFPos.Clear()
            _tbeFGroup.Clear()

            ' Most flags and counters here go back to zero or False. Three do not: the seeding
            ' method, one upper final and a B-final number of 2.
            _sesPreResCreated = 0
            _ossTestMode = False
            _ossAutoUploadMode = False
            _assistLiveStream = False
            _sfPopMethod = M14.SFPopulationMethod.Seeding
            _ossCountBack = False
            _cftoFinals = False
            _posMode = False
            _totalsOnly = False
            _lowerFinals = False
            ' After a clear there is one upper final and no lower finals. _lowerFinals is False to
            ' match.
            _numUpperFinals = 1
            _numLowerFinals = 0
            _b_FinalNum = 2
            _ossTPIIDType = 0 '0:None; 1:Name; 2:Short Code; 3:Color; 4:Custom

            ' Once these per-line stores are empty, OSSTPIHatColName, OSSTPIHatColShortCode and
            ' OSSTPICustomID read "" for every line, and OSSTPIHatColor returns the default Color.
            _ossTPIHatColName.Clear()
            _ossTPIHatColShortCode.Clear()
            _ossTPIHatColor.Clear()
            ' This flag is reset together with its entries, so after a clear the custom ID flag
            ' and the custom ID store are both empty.
            _ossTPICustomIDUsed = False
            _ossTPICustomID.Clear()

            ' The string defaults become Nothing, not "". Callers may see Nothing here, whereas
            ' the heat-level getters return "" for a missing entry.
            _defaultStartWeekday = Nothing
            ' Assigning Nothing to a DateTime stores its default, DateTime.MinValue. The property
            ' then reads back that value, not a null.
            _defaultStartTime = Nothing
            _defaultArena = Nothing
            ' Emptying the per-heat stores makes HeatStartWeekday and HeatArena return "" and
            ' HeatStartTime return DateTime.MinValue for every heat.
            _heatStartWeekday.Clear()
            _heatStartTime.Clear()
            _heatArena.Clear()

            ' This is the last step of the reset. No other Form5 value is changed after it.
            _numRaceNameOverrides = 0

        End Sub

        '====COMP-460--End-Display-Form5-( Module-)==============================================

        '===COMP-460--Start-Display-Form6-( Module )==============================================
        Public Shared Property F6PrintType As String
            Get
                ' The print type is free text. Nothing here limits it to a known set of values,
                ' and it reads as Nothing before the first set and after ClearComp460_Form6.
                Return _f6PrintType
            End Get
            Set(value As String)
                _f6PrintType = value
            End Set
        End Property

        Public Shared Property F6Heading As Boolean
            Get
                Return _f6Heading
            End Get
            Set(value As Boolean)
                _f6Heading = value
            End Set
        End Property

        Public Shared Property F6HeadingStd As Boolean
            Get
                ' F6HeadingStd and F6HeadingCust are separate Booleans. Nothing here prevents
                ' both, or neither, from being True, or ties either of them to F6Heading.
                Return _f6HeadingStd
            End Get
            Set(value As Boolean)
                _f6HeadingStd = value
            End Set
        End Property

        Public Shared Property F6HeadingCust As Boolean
            Get
                Return _f6HeadingCust
            End Get
            Set(value As Boolean)
                _f6HeadingCust = value
            End Set
        End Property

        Public Shared Property F6Header As Boolean
            Get
                Return _f6Header
            End Get
            Set(value As Boolean)
                _f6Header = value
            End Set
        End Property

        Public Shared Property F6Footer As Boolean
            Get
                Return _f6Footer
            End Get
            Set(value As Boolean)
                _f6Footer = value
            End Set
        End Property

        Public Shared Property F6AddText1 As Boolean
            Get
                ' The switch F6AddText1 and the text F6AddInfoText1 are stored separately. Turning
                ' the switch off keeps the text, and setting the text does not turn the switch on.
                Return _f6AddText1
            End Get
            Set(value As Boolean)
                _f6AddText1 = value
            End Set
        End Property

        Public Shared Property F6AddText2 As Boolean
            Get
                Return _f6AddText2
            End Get
            Set(value As Boolean)
                _f6AddText2 = value
            End Set
        End Property

        Public Shared Property F6GroupName As Boolean
            Get
                Return _f6GroupName
            End Get
            Set(value As Boolean)
                _f6GroupName = value
            End Set
        End Property

        Public Shared Property F6TrainerName As Boolean
            Get
                Return _f6TrainerName
            End Get
            Set(value As Boolean)
                _f6TrainerName = value
            End Set
        End Property

        Public Shared Property F6TrainerPhone As Boolean
            Get
                Return _f6TrainerPhone
            End Get
            Set(value As Boolean)
                _f6TrainerPhone = value
            End Set
        End Property

        Public Shared Property F6RiderName As Boolean
            Get
                Return _f6RiderName
            End Get
            Set(value As Boolean)
                _f6RiderName = value
            End Set
        End Property

        Public Shared Property F6RiderPhone As Boolean
            Get
                Return _f6RiderPhone
            End Get
            Set(value As Boolean)
                _f6RiderPhone = value
            End Set
        End Property

        Public Shared Property F6PonyName As Boolean
            Get
                Return _f6PonyName
            End Get
            Set(value As Boolean)
                _f6PonyName = value
            End Set
        End Property

        Public Shared Property F6CustHeadingText As String
            Get
                ' This heading text is independent of F6HeadingCust. The text stays stored
                ' whatever that switch says.
                Return _f6CustHeadingText
            End Get
            Set(value As String)
                _f6CustHeadingText = value
            End Set
        End Property

        Public Shared Property F6AddInfoText1 As String
            Get
                ' This holds the text that goes with the F6AddText1 switch. After
                ' ClearComp460_Form6 it is Nothing until it is set again.
                Return _f6AddInfoText1
            End Get
            Set(value As String)
                _f6AddInfoText1 = value
            End Set
        End Property

        Public Shared Property F6AddInfoText2 As String
            Get
                Return _f6AddInfoText2
            End Get
            Set(value As String)
                _f6AddInfoText2 = value
            End Set
        End Property

        ''' <summary>
        ''' This resets every Form6 print option. All switches become False, and the print type and
        ''' all texts become Nothing.
        ''' </summary>
        Public Shared Sub ClearComp460_Form6()
            ' Form6 has no indexed stores, so this clear only assigns fields. It has no
            ' dictionaries to empty.
            _f6PrintType = Nothing
            _f6Heading = False
            _f6HeadingStd = False
            _f6HeadingCust = False
            _f6Header = False
            _f6Footer = False
            _f6AddText1 = False
            _f6AddText2 = False
            _f6GroupName = False
            _f6TrainerName = False
            _f6TrainerPhone = False
            _f6RiderName = False
            _f6RiderPhone = False
            _f6PonyName = False
            ' After a clear the custom heading and extra texts read back as Nothing, not as empty
            ' strings.
            _f6CustHeadingText = Nothing
            _f6AddInfoText1 = Nothing
            _f6AddInfoText2 = Nothing
        End Sub

        '===COMP-460--Start-Display-Form7-(-( Module )-)==============================================
        Public Shared Property ApWarnUserAboutTpiUpdates As Boolean
            Get
                ' This warning flag belongs to Form7 only. Form8 keeps its own copy in
                ' ArWarnUserAboutTpiUpdates.
                Return _apWarnUserAboutTpiUpdates
            End Get
            Set(value As Boolean)
                _apWarnUserAboutTpiUpdates = value
            End Set
        End Property

        Public Shared Property ApLinesSes As String
            Get
                ' The session, semi-final and final line settings are kept as free strings.
                ' Nothing here parses or checks them.
                Return _apLinesSes
            End Get
            Set(value As String)
                _apLinesSes = value
            End Set
        End Property

        Public Shared Property ApLinesSF As String
            Get
                Return _apLinesSF
            End Get
            Set(value As String)
                _apLinesSF = value
            End Set
        End Property

        Public Shared Property ApLinesFin As String
            Get
                Return _apLinesFin
            End Get
            Set(value As String)
                _apLinesFin = value
            End Set
        End Property

        Public Shared Property ApDistSesNormal As Integer
            Get
                ' There is one distance for normal mode and one for double mode in each round
                ' type, six values in all. Each is stored independently, and none is derived from
                ' another.
                Return _apDistSesNormal
            End Get
            Set(value As Integer)
                _apDistSesNormal = value
            End Set
        End Property

        Public Shared Property ApDistSFNormal As Integer
            Get
                Return _apDistSfNormal
            End Get
            Set(value As Integer)
                _apDistSfNormal = value
            End Set
        End Property

        Public Shared Property ApDistFinNormal As Integer
            Get
                Return _apDistFinNormal
            End Get
            Set(value As Integer)
                _apDistFinNormal = value
            End Set
        End Property

        Public Shared Property ApDistSesDouble As Integer
            Get
                Return _apDistSesDouble
            End Get
            Set(value As Integer)
                _apDistSesDouble = value
            End Set
        End Property

        Public Shared Property ApDistSFDouble As Integer
            Get
                Return _apDistSfDouble
            End Get
            Set(value As Integer)
                _apDistSfDouble = value
            End Set
        End Property

        Public Shared Property ApDistFinDouble As Integer
            Get
                Return _apDistFinDouble
            End Get
            Set(value As Integer)
                _apDistFinDouble = value
            End Set
        End Property

        Public Shared Property ApNumHeats(s As Integer) As Integer
            Get
                ' CStr(s) gives the same text as Key(s), so this entry can also be reached through
                ' Key(s).
                Dim dictKey As String = CStr(s)
                If _apNumHeats.ContainsKey(dictKey) Then
                    Return _apNumHeats(dictKey)
                End If
                Return 0
            End Get
            Set(value As Integer)
                ' This setter builds the same key text as the getter, so a value written for
                ' session s is read back for that same s.
                Dim dictKey As String = CStr(s)
                If Not _apNumHeats.ContainsKey(dictKey) Then
                    _apNumHeats.Add(dictKey, value)
                Else
                    _apNumHeats(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property ApNumLines(s As Integer, h As Integer) As Integer
            Get
                Dim dictKey As String = CStr(s)
                If _apNumLines.ContainsKey(dictKey) Then
                    Return _apNumLines(dictKey)
                End If
                ' A session that has no stored entry reads as 0. No entry is added by reading.
                Return 0
            End Get
            Set(value As Integer)
                Dim dictKey As String = CStr(s)
                If Not _apNumLines.ContainsKey(dictKey) Then
                    _apNumLines.Add(dictKey, value)
                Else
                    _apNumLines(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property ApMaxNumHeats As Integer
            Get
                ' This value is not updated when ApNumHeats changes. It changes only through this
                ' setter or ClearComp460_Form7.
                Return _apMaxNumHeats
            End Get
            Set(value As Integer)
                _apMaxNumHeats = value
            End Set
        End Property

        Public Shared Property ApMaxGenLines As Integer
            Get
                Return _apMaxGenLines
            End Get
            Set(value As Integer)
                _apMaxGenLines = value
            End Set
        End Property

        Public Shared Property ApMaxNumLines As Integer
            Get
                Return _apMaxNumLines
            End Get
            Set(value As Integer)
                _apMaxNumLines = value
            End Set
        End Property

        Public Shared Property ApMaxNumLinesSes As Integer
            Get
                ' The three per-round maxima are stored separately from ApMaxNumLines. Nothing
                ' here checks that they stay at or below it.
                Return _apMaxNumLinesSes
            End Get
            Set(value As Integer)
                _apMaxNumLinesSes = value
            End Set
        End Property

        Public Shared Property ApMaxNumLinesSF As Integer
            Get
                Return _apMaxNumLinesSF
            End Get
            Set(value As Integer)
                _apMaxNumLinesSF = value
            End Set
        End Property

        Public Shared Property ApMaxNumLinesFin As Integer
            Get
                Return _apMaxNumLinesFin
            End Get
            Set(value As Integer)
                _apMaxNumLinesFin = value
            End Set
        End Property

        Public Shared Property AP(s As Integer, h As Integer, l As Integer) As String
            Get
                ' The key has three parts, so each session, heat and line addresses its own cell.
                ' For example, AP(1, 2, 3) reads entry "1.2.3".
                Dim dictKey As String = Key(s, h, l)
                If _ap.ContainsKey(dictKey) Then
                    Return _ap(dictKey)
                End If
                Return ""
            End Get
            Set(value As String)
                Dim dictKey As String = Key(s, h, l)
                ' Either branch leaves exactly one value per cell, so writing the same cell twice
                ' keeps only the second value.
                If Not _ap.ContainsKey(dictKey) Then
                    _ap.Add(dictKey, value)
                Else
                    _ap(dictKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' This resets all Form7 line and distance settings and their maxima to zero or Nothing. It
        ''' also empties the per-session and per-line allocation stores.
        ''' </summary>
        Public Shared Sub ClearComp460_Form7()

            ' Only Form7 values are reset here. The Form8 ar fields and the other forms' values
            ' keep whatever they held.
            _apWarnUserAboutTpiUpdates = False

            ' The line settings become Nothing, not "". After the clear the getters return
            ' Nothing.
            _apLinesSes = Nothing
            _apLinesSF = Nothing

            _apLinesFin = Nothing

            _apDistSesNormal = 0
            _apDistSfNormal = 0
            _apDistFinNormal = 0
            _apDistSesDouble = 0
            _apDistSfDouble = 0
            _apDistFinDouble = 0

            ' These stores are cleared by passing their names as strings. The compiler does not
            ' check the strings against the members they refer to, so a rename of a property or
            ' dictionary must update them as well.
            ClearDict("ApNumHeats")
            ClearDict("ApNumLines")
            ' The maxima are reset to 0 together with the per-session stores, so after a clear the
            ' counts and their maxima agree.
            _apMaxNumHeats = 0
            _apMaxGenLines = 0
            _apMaxNumLines = 0
            _apMaxNumLinesSes = 0
            _apMaxNumLinesSF = 0

            _apMaxNumLinesFin = 0

            ' The line grid is reset last. After this runs, AP returns "" for every cell until new
            ' values are written.
            ClearDict("AP")

        End Sub

        '===COMP-460--Start-Display-Form8-(-( Module )-)==============================================
        Public Shared Property ArWarnUserAboutTpiUpdates As Boolean
            Get
                ' This is Form8's own copy of the warning flag. Setting it leaves
                ' ApWarnUserAboutTpiUpdates unchanged.
                Return _arWarnUserAboutTpiUpdates
            End Get
            Set(value As Boolean)
                _arWarnUserAboutTpiUpdates = value
            End Set
        End Property

        Public Shared Property ArLinesSes As String
            Get
                ' The Form8 line settings are free strings and are stored separately from the
                ' ApLines values.
                Return _arLinesSes
            End Get
            Set(value As String)
                _arLinesSes = value
            End Set
        End Property

        Public Shared Property ArLinesSF As String
            Get
                Return _arLinesSF
            End Get
            Set(value As String)
                _arLinesSF = value
            End Set
        End Property

        Public Shared Property ArLinesFin As String
            Get
                Return _arLinesFin
            End Get
            Set(value As String)
                _arLinesFin = value
            End Set
        End Property

        Public Shared Property ArDistSesNormal As Integer
            Get
                ' These six Form8 distances mirror the Form7 distances. Each is stored on its own
                ' and not derived from any other value.
                Return _arDistSesNormal
            End Get
            Set(value As Integer)
                _arDistSesNormal = value
            End Set
        End Property

        Public Shared Property ArDistSFNormal As Integer
            Get
                Return _arDistSfNormal
            End Get
            Set(value As Integer)
                _arDistSfNormal = value
            End Set
        End Property

        Public Shared Property ArDistFinNormal As Integer
            Get
                Return _arDistFinNormal
            End Get
            Set(value As Integer)
                _arDistFinNormal = value
            End Set
        End Property

        Public Shared Property ArDistSesDouble As Integer
            Get
                Return _arDistSesDouble
            End Get
            Set(value As Integer)
                _arDistSesDouble = value
            End Set
        End Property

        Public Shared Property ArDistSFDouble As Integer
            Get
                Return _arDistSfDouble
            End Get
            Set(value As Integer)
                _arDistSfDouble = value
            End Set
        End Property

        Public Shared Property ArDistFinDouble As Integer
            Get
                Return _arDistFinDouble
            End Get
            Set(value As Integer)
                _arDistFinDouble = value
            End Set
        End Property

        Public Shared Property ArNumHeats(s As Integer) As Integer
            Get
                ' CStr(s) matches Key(s), so each session owns a single entry. A session that was
                ' never set reads as 0 heats.
                Dim dictKey As String = CStr(s)
                If _arNumHeats.ContainsKey(dictKey) Then
                    Return _arNumHeats(dictKey)
                End If
                Return 0
            End Get
            Set(value As Integer)
                ' The setter uses the same session text as the getter, so ArNumHeats(3) always
                ' reads and writes entry "3".
                Dim dictKey As String = CStr(s)
                If Not _arNumHeats.ContainsKey(dictKey) Then
                    _arNumHeats.Add(dictKey, value)
                Else
                    _arNumHeats(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property ArNumLines(s As Integer, h As Integer) As Integer
            Get
                Dim dictKey As String = CStr(s)
                If _arNumLines.ContainsKey(dictKey) Then
                    Return _arNumLines(dictKey)
                End If
                ' A session that has no stored entry reads as 0, and reading adds no entry.
                Return 0
            End Get
            Set(value As Integer)
                Dim dictKey As String = CStr(s)
                If Not _arNumLines.ContainsKey(dictKey) Then
                    _arNumLines.Add(dictKey, value)
                Else
                    _arNumLines(dictKey) = value
                End If
            End Set
        End Property

        Public Shared Property ArMaxNumHeats As Integer
            Get
                ' This maximum changes only through its setter or ClearComp460_Form8. It is not
                ' derived from ArNumHeats.
                Return _arMaxNumHeats
            End Get
            Set(value As Integer)
                _arMaxNumHeats = value
            End Set
        End Property

        Public Shared Property ArMaxGenLines As Integer
            Get
                Return _arMaxGenLines
            End Get
            Set(value As Integer)
                _arMaxGenLines = value
            End Set
        End Property

        Public Shared Property ArMaxNumLines As Integer
            Get
                Return _arMaxNumLines
            End Get
            Set(value As Integer)
                _arMaxNumLines = value
            End Set
        End Property

        Public Shared Property ArMaxNumLinesSes As Integer
            Get
                ' The Form8 per-round maxima are stored separately from ArMaxNumLines. Nothing
                ' here checks the relation between them.
                Return _arMaxNumLinesSes
            End Get
            Set(value As Integer)
                _arMaxNumLinesSes = value
            End Set
        End Property

        Public Shared Property ArMaxNumLinesSF As Integer
            Get
                Return _arMaxNumLinesSF
            End Get
            Set(value As Integer)
                _arMaxNumLinesSF = value
            End Set
        End Property

        Public Shared Property ArMaxNumLinesFin As Integer
            Get
                Return _arMaxNumLinesFin
            End Get
            Set(value As Integer)
                _arMaxNumLinesFin = value
            End Set
        End Property

        ''' <summary>
        ''' The key is "session.heat.line", the same layout as AP. A cell that was never set reads
        ''' as "".
        ''' </summary>
        Public Shared Property AR(s As Integer, h As Integer, l As Integer) As String
            Get
                Dim dictKey As String = Key(s, h, l)
                If _ar.ContainsKey(dictKey) Then
                    Return _ar(dictKey)
                End If
                Return ""
            End Get
            Set(value As String)
                Dim dictKey As String = Key(s, h, l)
                ' Either branch leaves one value per cell. Form8's grid is separate from Form7's,
                ' so AR(1, 2, 3) and AP(1, 2, 3) can hold different text.
                If Not _ar.ContainsKey(dictKey) Then
                    _ar.Add(dictKey, value)
                Else
                    _ar(dictKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' This resets the Form8 settings in the same order and to the same values that
        ''' ClearComp460_Form7 uses for Form7.
        ''' </summary>
        Public Shared Sub ClearComp460_Form8()

            ' Only Form8 values are reset here. The Form7 ap values are left exactly as they were.
            _arWarnUserAboutTpiUpdates = False

            _arLinesSes = Nothing
            _arLinesSF = Nothing

            _arLinesFin = Nothing

            _arDistSesNormal = 0
            _arDistSfNormal = 0
            _arDistFinNormal = 0
            _arDistSesDouble = 0
            _arDistSfDouble = 0
            _arDistFinDouble = 0

            ' These names are strings, as in ClearComp460_Form7. They are not checked at compile
            ' time and must follow any rename.
            ClearDict("ArNumHeats")
            ClearDict("ArNumLines")
            ' The Form8 maxima are reset to 0 together with the per-session stores.
            _arMaxNumHeats = 0
            _arMaxGenLines = 0
            _arMaxNumLines = 0
            _arMaxNumLinesSes = 0
            _arMaxNumLinesSF = 0

            _arMaxNumLinesFin = 0

            ' After this runs, AR returns "" for every cell until new values are written.
            ClearDict("AR")

        End Sub

        ''' <summary>
        ''' This gives the same text as Key(CStr(x1)), so Key(3) and Key("3") address the same
        ''' entry.
        ''' </summary>
        Public Shared Function Key(x1 As Integer) As String
            ' CStr on an Integer gives plain decimal digits with a leading minus sign for negative
            ' numbers, so Key(-1) is "-1" and Key(0) is "0".
            Return CStr(x1)
        End Function

        ''' <summary>
        ''' The text is returned unchanged. This lets a draw entry or other ready-made string serve
        ''' directly as a dictionary key.
        ''' </summary>
        Public Shared Function Key(x1 As String) As String
            ' A Nothing argument comes back as Nothing. When it is then joined with & in the other
            ' overloads, VB treats it as "", so Key(Nothing, 2) gives ".2".
            Return x1
        End Function

        Public Shared Function Key(x1 As Integer, x2 As Integer) As String
            ' For example, Key(2, 4) gives "2.4". This is the "session.heat" key used by the
            ' per-heat start stores.
            Return CStr(x1) & "." & CStr(x2)
        End Function

        Public Shared Function Key(x1 As String, x2 As Integer) As String
            ' For example, Key("A", 3) gives "A.3". The string part is used exactly as passed.
            Return x1 & "." & CStr(x2)
        End Function

        ''' <summary>
        ''' The parts are joined with "." in argument order, so Key(2, 3, 5) = "2.3.5" and Key(5, 3,
        ''' 2) = "5.3.2". The separator keeps Key(12, 3) = "12.3" apart from Key(1, 23) = "1.23".
        ''' </summary>
        Public Shared Function Key(x1 As Integer, x2 As Integer, x3 As Integer) As String
            Return CStr(x1) & "." & CStr(x2) & "." & CStr(x3)
        End Function

        ''' <summary>
        ''' A string part may itself contain dots, so Key("1.2", 3) and Key(1, 2, 3) both give
        ''' "1.2.3". Mixing string-led and integer-only keys in one dictionary can therefore make
        ''' two different positions share one entry.
        ''' </summary>
        Public Shared Function Key(x1 As String, x2 As Integer, x3 As Integer) As String
            Return x1 & "." & CStr(x2) & "." & CStr(x3)
        End Function

        Public Shared Function Key(x1 As Integer, x2 As Integer, x3 As Integer, x4 As Integer) As String
            Return CStr(x1) & "." & CStr(x2) & "." & CStr(x3) & "." & CStr(x4)
        End Function

        Private Shared Function InvalidUnitID(u As String) As Boolean
            If u = Nothing Or u = "" Then
                ' MsgBox shows a modal dialog, so the caller waits until the user dismisses it
                ' before the return value is produced.
                MsgBox("Internal Error!" & vbCrLf & "UnitID not found when calling Comp.OssRRE.Set!", MsgBoxStyle.OkOnly)
                Return False
            End If
            Return True
        End Function

    End Class
End Module
