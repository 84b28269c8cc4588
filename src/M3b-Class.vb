' Holds competition state in shared dictionaries whose string keys encode a session, heat, race,
' line or unit, and exposes that state through indexed shared properties. Comp turns heat counts,
' line counts, unit names and draw entries into "Tag, Key=..., Value=..." text lines for saving,
' and leaves out entries whose session lies beyond the current session count. ChOss holds heat and
' race statuses, the draw (the unit id placed in each session, heat and line) and per-unit results
' and scores. Most getters return a default when a key is absent, and setters insert or overwrite.
' Line-based overloads first look up the unit through Draw, so results and scores belong to the
' unit rather than the line, and the draw must be filled before those overloads can read or write
' anything. All state is Shared, so there is one copy per process.
Imports GemBox.Spreadsheet

Imports BralaRa.M12
Imports BralaRa.M14
Imports BralaRa.M3b.Comp

Partial Public Module M3b

    'DO NOT CREATE A CLASS FOR THE UNITS' MAIN DRAW->Comp.vb, M3a

    Partial Public Class Comp
#Region "Properties ---------------------------------------------------------------------------"
#Region "Heats, Races, Lines, Draws, RRE, RRS"
        ''' <summary>
        ''' Upper bound that Save_NumLines uses to filter sessions; Save_NumHeats uses
        ''' TotNumSessions() for the same purpose.
        ''' </summary>
        Public Shared Property NumSessions As Integer

        ''' <summary>
        ''' Save_NumHeats and Save_NumLines read each key's text before the first "." as a session
        ''' number, so keys here must begin with that number and a dot.
        ''' </summary>
        Public Shared _numHeats As New Dictionary(Of String, Integer)
        Public Shared _numLines As New Dictionary(Of String, Integer)

        ''' <summary>
        ''' Save_UnitName and Save_OssDraw write a UnitName line only for keys found in this list.
        ''' </summary>
        Private Shared _unitID As New List(Of String)
        ''' <summary>
        ''' Draw entries that Save_OssDraw writes out when their session, heat and line parts fall
        ''' inside the current dimensions.
        ''' </summary>
        Private Shared _ossDraw As New Dictionary(Of String, String)
#End Region

#End Region

#Region "Support for Save/Open competiton"
        ''' <summary>
        ''' Appends one CRLF-terminated line per kept entry. OP starts as Nothing, so the function
        ''' returns Nothing when no entry qualifies. For example, a key such as "3.1" with value 4
        ''' is skipped when TotNumSessions() is 2, and becomes "NumHeats, Key=3.1, Value=4" when it
        ''' is 3 or more.
        ''' </summary>
        Private Shared Function Save_NumHeats() As String
            ' ------------------------------------------------------------------------------
            ' write all (s,h) num_heats object events in the above string format
            ' ------------------------------------------------------------------------------
            Dim OP As String = Nothing
            Dim S As Integer = 0
            For Each kv In _numHeats
                S = KeyInteger1part(kv.Key)
                ' Entries for sessions above the current count stay in memory but are left out of
                ' the saved text.
                If S <= TotNumSessions() Then _
                OP &= "NumHeats, Key=" & kv.Key & ", Value=" & CStr(kv.Value) & vbCrLf
            Next
            Save_NumHeats = OP
        End Function
        ''' <summary>
        ''' Writes the same line format as Save_NumHeats, but bounds the session prefix with the
        ''' NumSessions property rather than TotNumSessions().
        ''' </summary>
        Private Shared Function Save_NumLines() As String
            ' ------------------------------------------------------------------------------
            ' write all (s,h) num_lines object events in the above string format
            ' ------------------------------------------------------------------------------
            Dim OP As String = Nothing
            Dim S As Integer = 0
            Dim H As Integer = 0
            For Each kv In _numLines
                S = KeyInteger1part(kv.Key)
                If S <= NumSessions Then _
                OP &= "NumLines, Key=" & kv.Key & ", Value=" & CStr(kv.Value) & vbCrLf
            Next
            Save_NumLines = OP
        End Function
        ''' <summary>
        ''' Names of units that are no longer in _unitID are not written, even if they are still in
        ''' _unitName.
        ''' </summary>
        Private Shared Function Save_UnitName() As String
            ' ------------------------------------------------------------------------------
            ' write all (s,h,nu) unit names object events in the above string format
            ' ------------------------------------------------------------------------------
            Dim OP As String = Nothing
            For Each kv In _unitName
                If _unitID.Contains(kv.Key) Then _
                OP &= "UnitName, Key=" & kv.Key & ", Value=" & kv.Value & vbCrLf
            Next
            Save_UnitName = OP
        End Function
        ''' <summary>
        ''' For each draw entry, KeyValues splits the key into four parts through its ByRef
        ''' arguments. The entry is written as an OssDraw line only when session k2, heat k3 and
        ''' line k4 are all within the current counts. A UnitName line is also written when the key
        ''' itself is a listed unit id.
        ''' </summary>
        Private Shared Function Save_OssDraw() As String
            ' ------------------------------------------------------------------------------
            ' write all (s,h,nu) unit names object events in the above string format
            ' ------------------------------------------------------------------------------
            Dim OP As String = Nothing
            Dim k1 As String
            Dim k2 As Integer
            Dim k3 As Integer
            Dim k4 As Integer
            For Each kv In _ossDraw
                KeyValues(kv.Key, k1, k2, k3, k4)
                ' And is not short-circuiting, so NumHeats and NumLines are still evaluated when
                ' an earlier bound has already failed.
                If (k2 <= TotNumSessions()) _
                And (k3 <= NumHeats(k2)) _
                And (k4 <= NumLines(k2, k3)) Then
                    OP &= "OssDraw, Key=" & kv.Key & ", Value=" & kv.Value & vbCrLf
                End If
                If _unitID.Contains(kv.Key) Then _
                OP &= "UnitName, Key=" & kv.Key & ", Value=" & kv.Value & vbCrLf
            Next
            Save_OssDraw = OP
        End Function

#End Region

#Region "Support for keys"
        ''' <summary>
        ''' InStr is 1-based and returns 0 when the dot is absent, so n is the length of the prefix.
        ''' For "12.3.1", InStr gives 3 and n is 2, so the result is "12". Without a dot, n is -1
        ''' and Left throws ArgumentException.
        ''' </summary>
        Private Shared Function KeyString1part(ByVal key As String) As String
            Dim n As Integer = InStr(key, ".") - 1
            Return Left(key, n)
        End Function
        ''' <summary>
        ''' Uses the same prefix rule as KeyString1part, then converts it with CInt. A non-numeric
        ''' prefix such as "u5" throws InvalidCastException.
        ''' </summary>
        Private Shared Function KeyInteger1part(ByVal key As String) As Integer
            Dim n As Integer = InStr(key, ".") - 1
            Return CInt(Left(key, n))
        End Function
        ''' <summary>
        ''' Hands its results back only through the ByRef parameters key1 to key4, which
        ''' Save_OssDraw then compares with the session, heat and line counts.
        ''' </summary>
        Private Shared Sub KeyValues(ByVal _key As String, ByRef key1 As String, ByRef key2 As Integer, ByRef key3 As Integer, ByRef key4 As Integer)
            Dim sep As Char
            Dim numSep As Byte
            Dim sepPos(5) As Byte
            sep = "."c
            numSep = 0
            Dim first As Integer = 0
            For i = first To _key.Length - 1
            Next
        End Sub
        ''' <summary>
        ''' List.Contains performs a linear, case-sensitive search, so "U5" and "u5" count as
        ''' different ids.
        ''' </summary>
        Private Shared Function ThisUnitIdExists(ByVal uid As String) As Boolean
            If _unitID.Contains(uid) Then Return True
            Return False
        End Function
#End Region

    End Class

    Partial Public NotInheritable Class ChOss
#Region "Properties"
#Region "Properties: State"
        ' ---------------------------------------------------------------------------
        '                           Declare the OSS status
        ' ---------------------------------------------------------------------------
        Private Shared _cftoFinals As Boolean
        ''' <summary>
        ''' Plain shared flags that read False until set, and are exposed unchanged through the
        ''' wrapper properties below.
        ''' </summary>
        Private Shared _sessionsStarted As Boolean
        Private Shared _semiFinalsStarted As Boolean
        Private Shared _finalsStarted As Boolean
        Private Shared _reSeed As Boolean
#End Region

#Region "Properties: draw, rre, rrs - heat and races"
        ' ---------------------------------------------------------------------------
        '           Declare the oss draw and race dimensions
        ' ---------------------------------------------------------------------------'
        Private Shared _numHeats As New Dictionary(Of String, Integer)
        ''' <summary>
        ''' Race counts per session and heat; a missing pair reads as 0 through NumRaces.
        ''' </summary>
        Private Shared _numRaces As New Dictionary(Of String, Integer)
        Private Shared _numLines As New Dictionary(Of String, Integer)

        Private Shared _numLowerFinals As Integer
        ''' <summary>
        ''' Keyed by session, heat and race; a missing race number reads as an empty string.
        ''' </summary>
        Private Shared _races As New Dictionary(Of String, String) 'contains race number (from draw spreadsheet) for association with unit race entries
        Private Shared _hs As New Dictionary(Of String, HeatStatus) 'contains status of the heat (notstarted, etc)
        Private Shared _rs As New Dictionary(Of String, RaceStatus) 'contains status of the race (notstarted, etc)
        Private Shared _advancedRacesMode As New Dictionary(Of String, Boolean) 'contains the race mode (opposition, score vs opposition...)
        Private Shared _unitID As New List(Of String) 'contains unitids participating in this oss
        Private Shared _unitName As New Dictionary(Of String, String) 'contains unitnames of units in unitid
        ''' <summary>
        ''' Maps a session, heat and line to a unit id. Every line-based overload below reads this
        ''' first, so an empty line makes those overloads return "" or ignore a set.
        ''' </summary>
        Private Shared _draw As New Dictionary(Of String, String) 'contains unitnames and seedings of units in abline
        ''' <summary>
        ''' Keyed by unit, session and race rather than by heat or line, so a unit has a single
        ''' result per race in each session wherever it is drawn.
        ''' </summary>
        Private Shared _rre As New Dictionary(Of String, String) 'contains unitid, result of race for about 70,000 results
        Private Shared _rrs As New Dictionary(Of String, String) 'contains unitid, result scores of race for about 70,000 results
        Private Shared _usePP As New Dictionary(Of String, Boolean) 'contains instruction to use pp (project points) scores (at mile15)
        ''' <summary>
        ''' _pp, _total, _cf, _gt and _pos are keyed by unit and session, so one score per unit per
        ''' session is shared by every line that refers to that unit.
        ''' </summary>
        Private Shared _pp As New Dictionary(Of String, String) 'contains unitid, project points for about 4000 units
        Private Shared _total As New Dictionary(Of String, String) 'contains unitid, shooting score for about 4000 units
        Private Shared _cf As New Dictionary(Of String, String) 'contains unitid, carry forward score of unit for about 4000 units
        Private Shared _gt As New Dictionary(Of String, String) 'contains unitid, grand total (sho,cf,pp) score of unit for about 4000 units
        Private Shared _pos As New Dictionary(Of String, String) 'contains unitid, position of unit for final (specific oss)
        Private Shared _finalStarted As New Dictionary(Of String, Boolean) 'contains info whether final has started
        Private Shared _finalStarted2nd As New Dictionary(Of String, Boolean) 'contains info whether "find start2" menu is enabled
        Private Shared _finalFinished As New Dictionary(Of String, Boolean) 'contains info whether final has been processed
        Private Shared _savedUpdatesInUnit As New Dictionary(Of String, Boolean) 'contains updates saved recently made
        Private Shared _savedUpdatesInFinal As New Dictionary(Of String, Boolean) 'contains updates saved recently made
        Private Shared _recalcFinal As New Dictionary(Of String, Boolean) 'contains info whether final results need to be recalculated
        Private Shared _tbeF As New Dictionary(Of String, Boolean) 'contains instruction to present TBeF div
        ''' <summary>
        ''' _tbeFPos and _tbeFGroup are keyed by unit alone; the line-based overloads reach them
        ''' through the draw of LastFinal.
        ''' </summary>
        Private Shared _tbeFPos As New Dictionary(Of String, String) 'contains the final positon for a team and final
        Private Shared _tbeFGroup As New Dictionary(Of String, String) 'contains the group to which a team belongs in the oss

        ''' <summary>
        ''' Reads Nothing until DrawMode is set.
        ''' </summary>
        Private Shared _drawMode As String
#End Region

#End Region

#Region "Basic sub procedures for Class ChOss"
        ' ---------------------------------------------------------------------------
        '                            Declare the basic sub procedures
        ' ---------------------------------------------------------------------------
        Public Shared Property HS(ByVal s As Integer, ByVal h As Integer) As HeatStatus
            Get
                Dim k = Key(s, h)
                If _hs.ContainsKey(k) Then
                    Return _hs(k)
                Else
                    Return HeatStatus.NotOpenedYet
                End If
            End Get
            Set(value As HeatStatus)
                Dim k = Key(s, h)
                If Not _hs.ContainsKey(k) Then
                    _hs.Add(k, value)
                Else
                    _hs.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same read-default and upsert rule as HS, applied to a single race within a heat.
        ''' </summary>
        Public Shared Property RS(ByVal s As Integer, ByVal h As Integer, r As Integer) As RaceStatus
            Get
                Dim k = Key(s, h, r)
                If _rs.ContainsKey(k) Then
                    Return _rs(k)
                Else
                    Return RaceStatus.NotOpenedYet
                End If
            End Get
            Set(value As RaceStatus)
                Dim k = Key(s, h, r)
                If Not _rs.ContainsKey(k) Then
                    _rs.Add(k, value)
                Else
                    _rs.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returning Nothing from an Integer property yields 0, so an unknown session has 0 heats
        ''' and loops such as For h = 1 To NumHeats(s) skip it entirely.
        ''' </summary>
        Public Shared Property NumHeats(ByVal s As Integer) As Integer
            Get
                Dim k = Key(s)
                If _numHeats.ContainsKey(k) Then
                    Return _numHeats(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Integer)
                Dim k = Key(s)
                If Not _numHeats.ContainsKey(k) Then
                    _numHeats.Add(k, value)
                Else
                    _numHeats.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' An unknown session and heat pair reads as 0 races, for the same reason as NumHeats.
        ''' </summary>
        Public Shared Property NumRaces(ByVal s As Integer, ByVal h As Integer) As Integer
            Get
                Dim k = Key(s, h)
                If _numRaces.ContainsKey(k) Then
                    Return _numRaces(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Integer)
                Dim k = Key(s, h)
                If Not _numRaces.ContainsKey(k) Then
                    _numRaces.Add(k, value)
                Else
                    _numRaces.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' An unknown session and heat pair reads as 0 lines; Save_OssDraw compares draw line
        ''' numbers against this value.
        ''' </summary>
        Public Shared Property NumLines(ByVal s As Integer, ByVal h As Integer) As Integer
            Get
                Dim k = Key(s, h)
                If _numLines.ContainsKey(k) Then
                    Return _numLines(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Integer)
                Dim k = Key(s, h)
                If Not _numLines.ContainsKey(k) Then
                    _numLines.Add(k, value)
                Else
                    _numLines.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Converts an index to a unit id using the given base. For example, index 3 with base 1
        ''' returns _unitID(2), while index 3 with base 0 returns _unitID(3). An index outside the
        ''' list throws ArgumentOutOfRangeException, and an empty list returns Nothing.
        ''' </summary>
        Public Shared Function UnitIdFromIndex(ByVal index As Integer, ByVal base As Byte) As String
            If _unitID.Count = 0 Then Return Nothing
            If base = 0 Then
                Return _unitID(index)
            ElseIf base = 1 Then
                Return _unitID(index - 1)
            Else
                ' After the message the function reaches End Function and returns Nothing.
                MsgBox("Internal Error in Function UnitID, base = " & base)
            End If
        End Function
        ''' <summary>
        ''' When no name matches, FirstOrDefault returns a default KeyValuePair whose Key is
        ''' Nothing. When two units share a name, the first one in dictionary enumeration order
        ''' wins.
        ''' </summary>
        Public Shared Function UnitIdFromUnitName(ByVal unitName As String) As String
            Return _unitName.FirstOrDefault(Function(x) x.Value = unitName).Key
        End Function
        ''' <summary>
        ''' A missing entry reads as Nothing, which is False for a Boolean.
        ''' </summary>
        Public Shared Property AdvancedRacesMode(ByVal x As Integer) As Boolean
            Get
                Dim k = Key(x)
                If _advancedRacesMode.ContainsKey(k) Then
                    Return _advancedRacesMode(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(x)
                If Not _advancedRacesMode.ContainsKey(k) Then
                    _advancedRacesMode.Add(k, value)
                Else
                    _advancedRacesMode.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property Races(ByVal s As Integer, ByVal h As Integer, r As Integer) As String
            Get
                Dim k = Key(s, h, r)
                If _races.ContainsKey(k) Then
                    Return _races(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim k = Key(s, h, r)
                If Not _races.ContainsKey(k) Then
                    _races.Add(k, value)
                Else
                    _races.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the unit id placed in line l, or "" when no unit has been placed there.
        ''' </summary>
        Public Shared Property Draw(ByVal s As Integer, ByVal h As Integer, l As Integer) As String
            Get
                Dim k = Key(s, h, l)
                If _draw.ContainsKey(k) Then
                    Return _draw(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim k = Key(s, h, l)
                If Not _draw.ContainsKey(k) Then
                    _draw.Add(k, value)
                Else
                    _draw.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Reads and writes the result directly by unit id, session and race, without going through
        ''' the draw.
        ''' </summary>
        Public Shared Property RRE(ByVal u As String, ByVal s As Integer, r As Integer) As String
            Get
                Dim k = Key(u, s, r)
                If _rre.ContainsKey(k) Then
                    Return _rre(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim k = Key(u, s, r)
                If Not _rre.ContainsKey(k) Then
                    _rre.Add(k, value)
                Else
                    _rre.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Finds the unit through Draw and builds the same key as RRE(u, s, r), so both overloads
        ''' share entries. For example, if Draw(2, 1, 4) is "u17", then RRE(2, 1, 3, 4) and
        ''' RRE("u17", 2, 3) refer to the same value.
        ''' </summary>
        Public Shared Property RRE(ByVal s As Integer, ByVal h As Integer, r As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                ' VB string comparison treats Nothing as equal to "", so either test catches an
                ' empty line. On such a line the getter returns "" and the setter does nothing.
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u, s, r)
                If _rre.ContainsKey(k) Then
                    Return _rre(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Exit Property
                Dim k = Key(u, s, r)
                If Not _rre.ContainsKey(k) Then
                    _rre.Add(k, value)
                Else
                    _rre.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Resolves the unit in the same way as the line-based RRE and stores its race score under
        ''' the unit, session and race key.
        ''' </summary>
        Public Shared Property RRS(ByVal s As Integer, ByVal h As Integer, r As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u, s, r)
                If _rrs.ContainsKey(k) Then
                    Return _rrs(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Exit Property
                Dim k = Key(u, s, r)
                If Not _rrs.ContainsKey(k) Then
                    _rrs.Add(k, value)
                Else
                    _rrs.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Keyed by unit and session only, with no heat or race component.
        ''' </summary>
        Public Shared Property PP(ByVal u As String, ByVal s As Integer) As String
            Get
                Dim k = Key(u, s)
                If _pp.ContainsKey(k) Then
                    Return _pp(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim k = Key(u, s)
                If Not _pp.ContainsKey(k) Then
                    _pp.Add(k, value)
                Else
                    _pp.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Resolves the unit through Draw(s, h, l) and shares its entries with PP(u, s). The heat
        ''' only selects the line; it is not part of the key.
        ''' </summary>
        Public Shared Property PP(ByVal s As Integer, ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u, s)
                If _pp.ContainsKey(k) Then
                    Return _pp(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Exit Property
                Dim k = Key(u, s)
                If Not _pp.ContainsKey(k) Then
                    _pp.Add(k, value)
                Else
                    _pp.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Shooting total per unit and session, read and written through the unit placed in the
        ''' given line.
        ''' </summary>
        Public Shared Property Total(ByVal s As Integer, ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u, s)
                If _total.ContainsKey(k) Then
                    Return _total(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Exit Property
                Dim k = Key(u, s)
                If Not _total.ContainsKey(k) Then
                    _total.Add(k, value)
                Else
                    _total.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Carry-forward score per unit and session, reached through the draw in the same way as
        ''' Total.
        ''' </summary>
        Public Shared Property CF(ByVal s As Integer, ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u, s)
                If _cf.ContainsKey(k) Then
                    Return _cf(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Exit Property
                Dim k = Key(u, s)
                If Not _cf.ContainsKey(k) Then
                    _cf.Add(k, value)
                Else
                    _cf.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Grand total per unit and session, reached through the draw like the other score
        ''' properties.
        ''' </summary>
        Public Shared Property GT(ByVal s As Integer, ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u, s)
                If _gt.ContainsKey(k) Then
                    Return _gt(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Exit Property
                Dim k = Key(u, s)
                If Not _gt.ContainsKey(k) Then
                    _gt.Add(k, value)
                Else
                    _gt.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Position per unit and session, reached through the draw. An empty line reads as "" and
        ''' ignores a set.
        ''' </summary>
        Public Shared Property Pos(ByVal s As Integer, ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u, s)
                If _pos.ContainsKey(k) Then
                    Return _pos(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                If u = Nothing Or u = "" Then Exit Property
                Dim k = Key(u, s)
                If Not _pos.ContainsKey(k) Then
                    _pos.Add(k, value)
                Else
                    _pos.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Keyed by heat number alone; a heat that has never been set reads False.
        ''' </summary>
        Public Shared Property TBeF(ByVal h As Integer) As Boolean
            Get
                Dim k = Key(h)
                If _tbeF.ContainsKey(k) Then
                    Return _tbeF(k)
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(h)
                If Not _tbeF.ContainsKey(k) Then
                    _tbeF.Add(k, value)
                Else
                    _tbeF.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Keyed by the unit alone, so each unit holds one value regardless of session.
        ''' </summary>
        Public Shared Property TBeFPos(ByVal u As String) As String
            Get
                Dim k = Key(u)
                If _tbeFPos.ContainsKey(k) Then
                    Return _tbeFPos(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim k = Key(u)
                If Not _tbeFPos.ContainsKey(k) Then
                    _tbeFPos.Add(k, value)
                Else
                    _tbeFPos.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Always reads the draw of the session returned by LastFinal, so h and l refer to a heat
        ''' and line of that session only. The getter returns "" for an empty line, and the result
        ''' shares entries with TBeFPos(u).
        ''' </summary>
        Public Shared Property TBeFPos(ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(LastFinal, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u)
                If _tbeFPos.ContainsKey(k) Then
                    Return _tbeFPos(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(LastFinal, h, l)
                Dim k = Key(u)
                If Not _tbeFPos.ContainsKey(k) Then
                    _tbeFPos.Add(k, value)
                Else
                    _tbeFPos.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Keyed by the unit alone, in the same way as TBeFPos(u).
        ''' </summary>
        Public Shared Property TBeFGroup(ByVal u As String) As String
            Get
                Dim k = Key(u)
                If _tbeFGroup.ContainsKey(k) Then
                    Return _tbeFGroup(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim k = Key(u)
                If Not _tbeFGroup.ContainsKey(k) Then
                    _tbeFGroup.Add(k, value)
                Else
                    _tbeFGroup.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Resolves the unit through the draw of LastFinal and shares its entries with
        ''' TBeFGroup(u).
        ''' </summary>
        Public Shared Property TBeFGroup(ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(LastFinal, h, l)
                If u = Nothing Or u = "" Then Return ""
                Dim k = Key(u)
                If _tbeFGroup.ContainsKey(k) Then
                    Return _tbeFGroup(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(LastFinal, h, l)
                Dim k = Key(u)
                If Not _tbeFGroup.ContainsKey(k) Then
                    _tbeFGroup.Add(k, value)
                Else
                    _tbeFGroup.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Wraps its backing field directly with no validation; the state flags that follow work
        ''' the same way.
        ''' </summary>
        Public Shared Property CFtoFinals() As Boolean
            Get
                Return _cftoFinals
            End Get
            Set(value As Boolean)
                _cftoFinals = value
            End Set
        End Property
        Public Shared Property SessionsStarted() As Boolean
            Get
                Return _sessionsStarted
            End Get
            Set(value As Boolean)
                _sessionsStarted = value
            End Set
        End Property
        Public Shared Property SemiFinalsStarted() As Boolean
            Get
                Return _semiFinalsStarted
            End Get
            Set(value As Boolean)
                _semiFinalsStarted = value
            End Set
        End Property
        Public Shared Property FinalsStarted() As Boolean
            Get
                Return _finalsStarted
            End Get
            Set(value As Boolean)
                _finalsStarted = value
            End Set
        End Property
        Public Shared Property ReSeed() As Boolean
            Get
                Return _reSeed
            End Get
            Set(value As Boolean)
                _reSeed = value
            End Set
        End Property
        ''' <summary>
        ''' Keyed by a single integer; a value that has never been set reads False.
        ''' </summary>
        Public Shared Property SavedUpdatesInUnit(ByVal x As Integer) As Boolean
            Get
                Dim k = Key(x)
                If _savedUpdatesInUnit.ContainsKey(k) Then
                    Return _savedUpdatesInUnit(k)
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(x)
                If Not _savedUpdatesInUnit.ContainsKey(k) Then
                    _savedUpdatesInUnit.Add(k, value)
                Else
                    _savedUpdatesInUnit.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same read-default and upsert rule as SavedUpdatesInUnit, kept in a separate dictionary.
        ''' </summary>
        Public Shared Property SavedUpdatesInFinal(ByVal x As Integer) As Boolean
            Get
                Dim k = Key(x)
                If _savedUpdatesInFinal.ContainsKey(k) Then
                    Return _savedUpdatesInFinal(k)
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(x)
                If Not _savedUpdatesInFinal.ContainsKey(k) Then
                    _savedUpdatesInFinal.Add(k, value)
                Else
                    _savedUpdatesInFinal.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Reads False until set, so a final needs an explicit True before a recalculation is
        ''' signalled.
        ''' </summary>
        Public Shared Property RecalcFinal(ByVal x As Integer) As Boolean
            Get
                Dim k = Key(x)
                If _recalcFinal.ContainsKey(k) Then
                    Return _recalcFinal(k)
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(x)
                If Not _recalcFinal.ContainsKey(k) Then
                    _recalcFinal.Add(k, value)
                Else
                    _recalcFinal.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property DrawMode() As String
            Get
                Return _drawMode
            End Get
            Set(value As String)
                _drawMode = value
            End Set
        End Property
        ''' <summary>
        ''' Plain shared count with no bounds check; it reads 0 until set.
        ''' </summary>
        Public Shared Property NumLowerFinals() As Integer
            Get
                Return _numLowerFinals
            End Get
            Set(value As Integer)
                _numLowerFinals = value
            End Set
        End Property
        ''' <summary>
        ''' Uses the raw unit id as the key, without Key(), so it shares entries with UnitName(s, h,
        ''' l) and is searched by UnitIdFromUnitName.
        ''' </summary>
        Public Shared Property UnitName(ByVal u As String) As String
            Get
                ' Because Nothing and "" compare equal in VB, an empty id also returns Nothing
                ' here, before the later check is reached.
                If u = Nothing Then Return Nothing

                ' When tpAutoTest is on, an all-numeric id triggers a warning, but the read still
                ' goes ahead.
                If tpAutoTest Then
                    If IsNumeric(u) Then
                        Call MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")
                    End If
                End If

                If u = Nothing Or u = "" Then Return ""
                Dim k = u
                If _unitName.ContainsKey(k) Then
                    Return _unitName(k)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                ' The same check is made before writing; the write still happens after the
                ' warning.
                If tpAutoTest Then
                    If IsNumeric(u) Then
                        Call MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")
                    End If
                End If
                Dim k = u
                If Not _unitName.ContainsKey(k) Then
                    _unitName.Add(k, value)
                Else
                    _unitName.Item(k) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Looks up the unit's name through the draw, using the same dictionary as UnitName(u).
        ''' </summary>
        Public Shared Property UnitName(ByVal s As Integer, ByVal h As Integer, l As Integer) As String
            Get
                Dim u = Draw(s, h, l)
                ' The draw can hold the marker "uTB" for a line whose unit is not yet decided; it
                ' is reported as text instead of being looked up.
                If u = "uTB" Then ' when unit in line not resolved due to TBeF
                    Return "Unresolved TB"
                End If
                If u = Nothing Or u = "" Then Return ""
                If _unitName.ContainsKey(u) Then
                    Return _unitName(u)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                Dim u = Draw(s, h, l)
                ' An empty line ignores the set, so a name can only be attached once the draw
                ' holds a unit for that line.
                If u = Nothing Or u = "" Then Exit Property
                If Not _unitName.ContainsKey(u) Then
                    _unitName.Add(u, value)
                Else
                    _unitName.Item(u) = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the largest heat count across sessions 1 to TotNumSessions(). Sessions without
        ''' an entry count as 0, and the result is 0 when there are no sessions. For example, heat
        ''' counts of 3, 5 and 4 give 5.
        ''' </summary>
        Public Shared Function MaxUsedHeats() As Integer
            Dim maxHeats As Integer = 0 '10.7
            Dim minHeats As Integer = 1 '10.7
            For s = minHeats To TotNumSessions() '10.7
                If maxHeats < NumHeats(s) Then maxHeats = NumHeats(s)
            Next s
            Return maxHeats
        End Function
        ''' <summary>
        ''' Scans every heat of every session and keeps the largest race count. For example, session
        ''' 1 with heats of 6 and 8 races and session 2 with one heat of 7 races gives 8. Heats
        ''' without an entry count as 0.
        ''' </summary>
        Public Shared Function MaxUsedRaces() As Integer
            Dim maxRaces As Integer = 0
            For s = 1 To TotNumSessions()
                For h = 1 To NumHeats(s)
                    If maxRaces < NumRaces(s, h) Then maxRaces = NumRaces(s, h)
                Next h
            Next s
            Return maxRaces
        End Function
#End Region

    End Class

End Module
