' Keeps the composition's shared, session-scoped results in string-keyed dictionaries. Each
' dictionary is wrapped by indexed properties that build a key with Key, return a default when the
' key is missing, and on write insert or overwrite. Per-unit results (PP, Total, CF, GT, Pos) can
' be addressed by unit and session, or by session, heat and lane. The lane form first resolves the
' unit through OssDraw, so both forms read and write the same entry, and the draw must be in place
' before lane-based writes. Reset subs replace a dictionary's whole contents and All functions
' return the live dictionaries, so a document's state can be saved and reloaded. Session maxima
' are found by scanning sessions from 1 to TotNumSessions, and two parallel tie-break sets plus
' the TBeF entries track tie-break work against LastFinal.
Imports BralaRa.M14
Partial Public Module M3b
    Partial Public Class Comp

#Region "**** Composition Elements collections ****"

#Region "**** Consolidated Composition Elements ****"

#Region "**** OssRRS() ****"
        'Heat Placements Elements by Rank of Race (OssRRS)
        Private Shared _ossRRS As New Dictionary(Of String, String)
#End Region

#Region "**** OssUsePP() ****"
        'Flag to Force Use of PPs even if PPs have been previously calculated
        Private Shared _ossUsePP As New Dictionary(Of String, Boolean)
        ''' <summary>
        ''' Keyed by session and heat rather than by unit, so one flag covers a whole heat; a heat
        ''' that was never set reads as False, which means PPs are forced only after a caller stores
        ''' True.
        ''' </summary>
        Public Shared Property OssUsePP(s As Integer, h As Integer) As Boolean
            Get
                Dim k As String
                k = Key(s, h)
                ' The ContainsKey test means a read never throws for an unknown session or heat;
                ' it just yields the default, and every getter in this file follows the same
                ' pattern.
                If _ossUsePP.ContainsKey(k) Then Return _ossUsePP(k) Else Return False
            End Get
            Set(value As Boolean)
                Dim k As String
                k = Key(s, h)
                ' Insert-or-overwrite: Add is used only for a new key, because Dictionary.Add
                ' throws on a duplicate key; writing the same key twice therefore replaces the
                ' value. Every setter here relies on this idiom.
                If Not _ossUsePP.ContainsKey(k) Then _ossUsePP.Add(k, value) Else _ossUsePP(k) = value
            End Set
        End Property
#End Region

#Region "**** OssPP() ****"
        'Prelim Points by Lane (OssPP)
        Private Shared _ossPP As New Dictionary(Of String, String)
        ''' <summary>
        ''' Unit-addressed form: u is the unit's id and s the session, and a missing entry reads as
        ''' an empty string. Callers must treat "" as "no value", since all values are stored as
        ''' text.
        ''' </summary>
        Public Shared Property OssPP(u As String, s As Integer) As String
            Get
                Dim k As String
                k = Key(u, s)
                If _ossPP.ContainsKey(k) Then Return _ossPP(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(u, s)
                If Not _ossPP.ContainsKey(k) Then _ossPP.Add(k, value) Else _ossPP(k) = value
            End Set
        End Property

        ''' <summary>
        ''' Lane-addressed form of OssPP, sharing _ossPP with the unit form because both end up
        ''' keying on a unit id and a session.
        ''' </summary>
        Shared Property OssPP(s As Integer, h As Integer, l As Integer) As String
            Get
                Dim hLn As String, k As String
                ' Turns heat and lane into the unit drawn there in session s; if OssDraw(s, h, l)
                ' names unit u, then OssPP(s, h, l) and OssPP(u, s) read the same entry.
                hLn = OssDraw(s, h, l)
                ' An empty lane gives "" before any lookup. In VB, comparing a String to Nothing
                ' with = treats Nothing as an empty string, so the two tests match the same
                ' values.
                If hLn = Nothing Or hLn = "" Then Return ""
                k = Key(hLn, s)
                If _ossPP.ContainsKey(k) Then Return _ossPP(k) Else Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                ' The value is filed under whichever unit the draw names for s, h, l, so the draw
                ' for that lane has to be set before this write is meaningful.
                hLn = OssDraw(s, h, l)
                k = Key(hLn, s)
                If Not _ossPP.ContainsKey(k) Then _ossPP.Add(k, value) Else _ossPP(k) = value
            End Set
        End Property
#End Region

#Region "**** OssTotal() ****"
        'Points/Time by Lane (OssTotal)
        Private Shared _ossTotal As New Dictionary(Of String, String)
        ''' <summary>
        ''' Same unit/session keying as OssPP, storing points or time as text; callers convert to
        ''' numbers themselves, and "" means not yet recorded.
        ''' </summary>
        Public Shared Property OssTotal(u As String, s As Integer) As String
            Get
                Dim k As String
                k = Key(u, s)
                If _ossTotal.ContainsKey(k) Then Return _ossTotal(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(u, s)
                If Not _ossTotal.ContainsKey(k) Then _ossTotal.Add(k, value) Else _ossTotal(k) = value
            End Set
        End Property

        Shared Property OssTotal(s As Integer, h As Integer, l As Integer) As String
            Get
                Dim hLn As String, k As String
                ' Resolves the lane to its unit through the draw of session s, so this overload
                ' and OssTotal(u, s) share entries.
                hLn = OssDraw(s, h, l)
                If hLn = Nothing Or hLn = "" Then Return ""
                k = Key(hLn, s)
                If _ossTotal.ContainsKey(k) Then Return _ossTotal(k) Else Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                hLn = OssDraw(s, h, l)
                k = Key(hLn, s)
                If Not _ossTotal.ContainsKey(k) Then _ossTotal.Add(k, value) Else _ossTotal(k) = value
            End Set
        End Property
#End Region

#Region "**** OssCF() ****"
        'Passing etc (OssCF)
        Private Shared _ossCF As New Dictionary(Of String, String)
        ''' <summary>
        ''' Unit/session form over _ossCF, with the same default of "" and the same
        ''' insert-or-overwrite write.
        ''' </summary>
        Public Shared Property OssCF(u As String, s As Integer) As String
            Get
                Dim k As String
                k = Key(u, s)
                If _ossCF.ContainsKey(k) Then Return _ossCF(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(u, s)
                If Not _ossCF.ContainsKey(k) Then _ossCF.Add(k, value) Else _ossCF(k) = value
            End Set
        End Property

        Shared Property OssCF(s As Integer, h As Integer, l As Integer) As String
            Get
                Dim hLn As String, k As String
                ' The lane is mapped to a unit through OssDraw, so a change of draw makes this
                ' overload point at a different unit's CF entry.
                hLn = OssDraw(s, h, l)
                If hLn = Nothing Or hLn = "" Then Return ""
                k = Key(hLn, s)
                If _ossCF.ContainsKey(k) Then Return _ossCF(k) Else Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                hLn = OssDraw(s, h, l)
                k = Key(hLn, s)
                If Not _ossCF.ContainsKey(k) Then _ossCF.Add(k, value) Else _ossCF(k) = value
            End Set
        End Property
#End Region

#Region "**** OssGT() ****"
        'Group Total by Lane (OssGT)
        Private Shared _ossGT As New Dictionary(Of String, String)
        ''' <summary>
        ''' Group totals per unit and session; OssGTorTotal reads these instead of _ossTotal
        ''' whenever hasGT(s) is true for the session.
        ''' </summary>
        Public Shared Property OssGT(u As String, s As Integer) As String
            Get
                Dim k As String
                k = Key(u, s)
                If _ossGT.ContainsKey(k) Then Return _ossGT(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(u, s)
                If Not _ossGT.ContainsKey(k) Then _ossGT.Add(k, value) Else _ossGT(k) = value
            End Set
        End Property

        Shared Property OssGT(s As Integer, h As Integer, l As Integer) As String
            Get
                Dim hLn As String, k As String
                ' Lane form of the GT lookup; an empty lane returns "" without touching the
                ' dictionary.
                hLn = OssDraw(s, h, l)
                If hLn = Nothing Or hLn = "" Then Return ""
                k = Key(hLn, s)
                If _ossGT.ContainsKey(k) Then Return _ossGT(k) Else Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                hLn = OssDraw(s, h, l)
                k = Key(hLn, s)
                If Not _ossGT.ContainsKey(k) Then _ossGT.Add(k, value) Else _ossGT(k) = value
            End Set
        End Property
#End Region

#Region "**** OssPos() ****"
        'Plcsements between Heats by Rank of Finishers (OssPos)
        Private Shared _ossPos As New Dictionary(Of String, String)
        ''' <summary>
        ''' Position entries per unit and session, stored as text with "" as the missing value, and
        ''' keyed exactly like the other per-unit results.
        ''' </summary>
        Public Shared Property OssPos(u As String, s As Integer) As String
            Get
                Dim k As String
                k = Key(u, s)
                If _ossPos.ContainsKey(k) Then Return _ossPos(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(u, s)
                If Not _ossPos.ContainsKey(k) Then _ossPos.Add(k, value) Else _ossPos(k) = value
            End Set
        End Property

        Shared Property OssPos(s As Integer, h As Integer, l As Integer) As String
            Get
                Dim hLn As String, k As String
                ' Resolves heat and lane to a unit first, so this shares _ossPos entries with
                ' OssPos(u, s).
                hLn = OssDraw(s, h, l)
                If hLn = Nothing Or hLn = "" Then Return ""
                k = Key(hLn, s)
                If _ossPos.ContainsKey(k) Then Return _ossPos(k) Else Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                hLn = OssDraw(s, h, l)
                k = Key(hLn, s)
                If Not _ossPos.ContainsKey(k) Then _ossPos.Add(k, value) Else _ossPos(k) = value
            End Set
        End Property
#End Region

#Region "**** OssNumTPI(s As Integer) ****"
        'total number of Final Lines in session s, derived
        'Though StorN does store the number of lines for an heat, a function is required
        'because a doc created in pre 4.5.0 will not have values in StorN for Final sessions
        Public Shared Function OssNumTPI(s As Integer) As Integer

            ' Sums the line counts of every heat, so the result is the total number of lanes in
            ' use across the session.
            Dim cnt As Integer = 0
            ' Heats are numbered from 1. With zero heats the loop does not run and the result is
            ' 0; for example, three heats of 8, 8 and 6 lines give 22.
            For i = 1 To OssNumHeats(s)
                cnt += OssNumLines(s, i)
            Next
            Return cnt

        End Function

#End Region

#Region "**** OssGTorTotal() ****"
        'Get running total for the unit based on whether GT exists
        Shared Function OssGTorTotal(u As String, s As Integer) As String

            ' Uses the same Key(u, s) as the per-unit properties, so the value it returns is the
            ' one OssGT or OssTotal would return for that unit.
            Dim k As String
            k = Key(u, s)
            ' Chooses the source per session through hasGT. When GTs exist but this unit has no GT
            ' entry, it returns "" rather than falling back to the total.
            If hasGT(s) Then    'GTs exist
                If _ossGT.ContainsKey(k) Then Return _ossGT(k) Else Return "" 'return GT 
            Else
                If _ossTotal.ContainsKey(k) Then Return _ossTotal(k) Else Return ""
            End If

        End Function

        'Get running total for the unit based on draw, heat, lane and whether GT exists
        Shared Function OssGTorTotal(s As Integer, h As Integer, l As Integer) As String

            Dim hLn As String, k As String

            ' The lane form resolves the unit through the draw of session s first, and an empty
            ' lane returns "" before either dictionary is consulted.
            hLn = OssDraw(s, h, l)
            If hLn = Nothing Or hLn = "" Then Return ""
            k = Key(hLn, s)
            If hasGT(s) Then    'GTs exist
                If _ossGT.ContainsKey(k) Then Return _ossGT(k) Else Return "" 'return GT 
            Else
                If _ossTotal.ContainsKey(k) Then Return _ossTotal(k) Else Return ""
            End If

        End Function
#End Region
        'Ossified elements when a doc is read from xml
        Shared Sub ResetOssNumHeats(newValues As Dictionary(Of String, Integer))

            ' Clears and then copies each pair, so the stored dictionary remains its own instance
            ' and not newValues. Any key absent from newValues is dropped, and later changes to
            ' the caller's dictionary do not reach the stored state.
            _ossNumHeats.Clear()
            For Each kvp As KeyValuePair(Of String, Integer) In newValues
                _ossNumHeats.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Same clear-then-copy replacement; the stored race counts become exactly the entries in
        ''' newValues.
        ''' </summary>
        Shared Sub ResetOsxNumRaces(newValues As Dictionary(Of String, Integer))

            _osxNumRaces.Clear()
            For Each kvp As KeyValuePair(Of String, Integer) In newValues
                _osxNumRaces.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Replaces the stored line counts, which OssNumTPI sums through OssNumLines; a session
        ''' missing from newValues no longer contributes its lines.
        ''' </summary>
        Shared Sub ResetOssNumLines(newValues As Dictionary(Of String, Integer))

            _ossNumLines.Clear()
            For Each kvp As KeyValuePair(Of String, Integer) In newValues
                _ossNumLines.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Replacing the draw changes which unit every lane-based accessor in this file resolves
        ''' to. It should be restored before any lane-addressed reads of PP, Total, CF, GT or Pos.
        ''' </summary>
        Shared Sub ResetOssDraw(newValues As Dictionary(Of String, String))

            _ossDraw.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossDraw.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        Shared Sub ResetOsxRaces(newValues As Dictionary(Of String, String))

            _osxRaces.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _osxRaces.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Same clear-then-copy replacement for _ossRRE.
        ''' </summary>
        Shared Sub ResetOssRRE(newValues As Dictionary(Of String, String))

            _ossRRE.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossRRE.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Replaces _ossRRS, declared above, with the given entries; no accessor in this file reads
        ''' it.
        ''' </summary>
        Shared Sub ResetOssRRS(newValues As Dictionary(Of String, String))

            _ossRRS.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossRRS.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' After this, both OssPP overloads read the loaded entries, since they share this one
        ''' dictionary.
        ''' </summary>
        Shared Sub ResetOssPP(newValues As Dictionary(Of String, String))

            _ossPP.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossPP.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Replaces the totals read by OssTotal and by OssGTorTotal when a session has no GTs.
        ''' </summary>
        Shared Sub ResetOssTotal(newValues As Dictionary(Of String, String))

            _ossTotal.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossTotal.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Same clear-then-copy replacement for the CF values.
        ''' </summary>
        Shared Sub ResetOssCF(newValues As Dictionary(Of String, String))

            _ossCF.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossCF.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Replaces the GT values read by OssGT and by OssGTorTotal when hasGT is true.
        ''' </summary>
        Shared Sub ResetOssGT(newValues As Dictionary(Of String, String))

            _ossGT.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossGT.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Same clear-then-copy replacement for the position values.
        ''' </summary>
        Shared Sub ResetOssPos(newValues As Dictionary(Of String, String))

            _ossPos.Clear()
            For Each kvp As KeyValuePair(Of String, String) In newValues
                _ossPos.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Boolean flags keyed by string, replaced wholesale like the other stores.
        ''' </summary>
        Shared Sub ResetOsxAdvancedRacesMode(newValues As Dictionary(Of String, Boolean))

            _osxAdvancedRacesMode.Clear()
            For Each kvp As KeyValuePair(Of String, Boolean) In newValues
                _osxAdvancedRacesMode.Add(kvp.Key, kvp.Value)
            Next
        End Sub


        ''' <summary>
        ''' Heat status values are copied as-is into the cleared store.
        ''' </summary>
        Shared Sub ResetOssHS(newValues As Dictionary(Of String, HeatStatus))

            _ossHS.Clear()
            For Each kvp As KeyValuePair(Of String, HeatStatus) In newValues
                _ossHS.Add(kvp.Key, kvp.Value)
            Next
        End Sub

        ''' <summary>
        ''' Race status values are copied as-is into the cleared store.
        ''' </summary>
        Shared Sub ResetOssRS(newValues As Dictionary(Of String, RaceStatus))

            _ossRS.Clear()
            For Each kvp As KeyValuePair(Of String, RaceStatus) In newValues
                _ossRS.Add(kvp.Key, kvp.Value)
            Next
        End Sub


        'Access elements by Session or Session-Key
        Shared Function AllOssNumHeats() As Dictionary(Of String, Integer)
            ' Returns the live dictionary, not a copy, so a caller that edits the result changes
            ' composition state directly. Together with the Reset subs this gives a full save and
            ' load of each store.
            Return _ossNumHeats
        End Function

        Shared Function AllOsxNumRaces() As Dictionary(Of String, Integer)
            Return _osxNumRaces
        End Function

        Shared Function AllOssNumLines() As Dictionary(Of String, Integer)
            Return _ossNumLines
        End Function

        Shared Function AllOssDraw() As Dictionary(Of String, String)
            ' Exposes the draw that every lane-based accessor depends on; edits made through this
            ' reference take effect immediately.
            Return _ossDraw
        End Function

        Shared Function AllOsxRaces() As Dictionary(Of String, String)
            Return _osxRaces
        End Function

        Shared Function AllOssRRE() As Dictionary(Of String, String)
            Return _ossRRE
        End Function

        Shared Function AllOssRRS() As Dictionary(Of String, String)
            Return _ossRRS
        End Function

        Shared Function AllOssPP() As Dictionary(Of String, String)
            ' The live _ossPP dictionary, holding entries for both OssPP overloads.
            Return _ossPP
        End Function

        Shared Function AllOssTotal() As Dictionary(Of String, String)
            Return _ossTotal
        End Function

        Shared Function AllOssCF() As Dictionary(Of String, String)
            Return _ossCF
        End Function

        Shared Function AllOssGT() As Dictionary(Of String, String)
            ' The live _ossGT dictionary.
            Return _ossGT
        End Function

        Shared Function AllOssPos() As Dictionary(Of String, String)
            Return _ossPos
        End Function


        Shared Function AllOsxAdvancedRacesMode() As Dictionary(Of String, Boolean)
            Return _osxAdvancedRacesMode
        End Function

        Shared Function AllOssHS() As Dictionary(Of String, HeatStatus)
            ' The live heat status store.
            Return _ossHS
        End Function

        Shared Function AllOssRS() As Dictionary(Of String, RaceStatus)
            Return _ossRS
        End Function


#End Region

#Region "**** Tab DS is Session-Based ****"

#Region "Max TPIs used for Heats and Finals"
        'Calculates the max TPIs used for a given sesssion (Heat or Final)
        Public Shared Function MaxUsedTPIs() As Integer

            ' Starts at 0, so it returns 0 when there are no sessions. OssNumTPI is recomputed on
            ' each comparison, and a strict < keeps the first maximum found; for example, sessions
            ' with 22, 30 and 30 lines return 30.
            Dim maxTPIs As Integer = 0
            For s = 1 To TotNumSessions()
                If maxTPIs < OssNumTPI(s) Then maxTPIs = OssNumTPI(s)
            Next

            Return maxTPIs

        End Function
#End Region

#Region "MaxUsedHeats()"
        Public Shared Function MaxUsedHeats() As Integer

            ' Starts at 0 and keeps the largest heat count over all sessions; with no sessions the
            ' result is 0.
            Dim maxHeats As Integer = 0
            For s = 1 To TotNumSessions()
                If maxHeats < OssNumHeats(s) Then maxHeats = OssNumHeats(s)
            Next

            Return maxHeats

        End Function

#End Region

#Region "SessionWithMaxUsedHeats"
        '(used to calc ALL places when not running GTs)
        Public Shared Function SessionWithMaxUsedHeats() As Integer

            ' Returns the session index, not the heat count. The strict < means the first session
            ' wins a tie: heat counts of 4, 6 and 6 give session 2. It returns 0 when there are no
            ' sessions or every session has zero heats.
            Dim cnt As Integer = 0, maxHeats As Integer = 0
            For s = 1 To TotNumSessions()
                If maxHeats < OssNumHeats(s) Then
                    maxHeats = OssNumHeats(s)
                    cnt = s
                End If
            Next

            Return cnt

        End Function

#End Region

#End Region


#Region "**** TPIName by TPI ****"
        'the name to use for Champ ( or Final) for a given Session
        Private Shared _ossTPIName As New Dictionary(Of String, String)
        ''' <summary>
        ''' Keyed by a single integer through Key(x); an unset name reads as "", and writing again
        ''' replaces the earlier name.
        ''' </summary>
        Public Shared Property OssTPIName(x As Integer) As String
            Get
                Dim k As String
                k = Key(x)
                If _ossTPIName.ContainsKey(k) Then Return _ossTPIName(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(x)
                If Not _ossTPIName.ContainsKey(k) Then _ossTPIName.Add(k, value) Else _ossTPIName(k) = value
            End Set
        End Property
#End Region

#End Region

#Region "**** Tie Break by Tie Break Group ****"

        ''' <summary>
        ''' Plain shared fields and not dictionaries, so there is one value per composition; nothing
        ''' in this file resets them.
        ''' </summary>
        Private Shared _tb1_Exists As Boolean
        Public Shared Property TB1_Exists As Boolean
            Get
                Return _tb1_Exists
            End Get
            Set(value As Boolean)
                _tb1_Exists = value
            End Set
        End Property

        'Tie Break Status
        Private Shared _tb1_Status As TBStatus
        ''' <summary>
        ''' Current status of the first tie-break set, holding whatever TBStatus value was last
        ''' assigned.
        ''' </summary>
        Public Shared Property TB1_Status As TBStatus
            Get
                Return _tb1_Status
            End Get
            Set(value As TBStatus)
                _tb1_Status = value
            End Set
        End Property

        'Number of Tie Break Groups
        Private Shared _tb1_NumGroups As Integer
        ''' <summary>
        ''' Count of groups in the first set; the group-indexed properties below take a group number
        ''' tbg and do not check it against this count.
        ''' </summary>
        Public Shared Property TB1_NumGroups As Integer
            Get
                Return _tb1_NumGroups
            End Get
            Set(value As Integer)
                _tb1_NumGroups = value
            End Set
        End Property


        'Number of TPIs in a TB Group
        Private Shared _tb1_NumTPIinGroups As New Dictionary(Of String, Integer)
        ''' <summary>
        ''' Keyed by group number; a group never set reads as 0, so a missing group looks like an
        ''' empty one.
        ''' </summary>
        Public Shared Property TB1_NumTPIinGroups(tbg As Integer) As Integer
            Get
                Dim k As String
                k = Key(tbg)
                If _tb1_NumTPIinGroups.ContainsKey(k) Then Return _tb1_NumTPIinGroups(k) Else Return 0
            End Get
            Set(value As Integer)
                Dim k As String
                k = Key(tbg)
                If Not _tb1_NumTPIinGroups.ContainsKey(k) Then
                    _tb1_NumTPIinGroups.Add(k, value)
                Else
                    _tb1_NumTPIinGroups(k) = value
                End If
            End Set
        End Property


        'Description of TB Group
        Private Shared _tb1_GroupDescription As New Dictionary(Of String, String)
        ''' <summary>
        ''' Text description per group, with "" when unset.
        ''' </summary>
        Public Shared Property TB1_GroupDescription(tbg As Integer) As String
            Get
                Dim k As String
                k = Key(tbg)
                If _tb1_GroupDescription.ContainsKey(k) Then Return _tb1_GroupDescription(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg)
                If Not _tb1_GroupDescription.ContainsKey(k) Then
                    _tb1_GroupDescription.Add(k, value)
                Else
                    _tb1_GroupDescription(k) = value
                End If
            End Set
        End Property

        'Startlowest Final or GT
        Private Shared _tb1_StartLowestFinal As New Dictionary(Of String, String)
        ''' <summary>
        ''' Per-group value stored as text; "" when the group has no entry.
        ''' </summary>
        Public Shared Property TB1_StartLowestFinal(tbg As Integer) As String
            Get
                Dim k As String
                k = Key(tbg)
                If _tb1_StartLowestFinal.ContainsKey(k) Then Return _tb1_StartLowestFinal(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg)
                If Not _tb1_StartLowestFinal.ContainsKey(k) Then
                    _tb1_StartLowestFinal.Add(k, value)
                Else
                    _tb1_StartLowestFinal(k) = value
                End If
            End Set
        End Property


        'Flag that a TB Unit has been processed (not failed or not resolvable)
        Private Shared _tb1_Processed As New Dictionary(Of String, Boolean)
        ''' <summary>
        ''' Defaults to False, so a group counts as processed only after a caller stores True for
        ''' it.
        ''' </summary>
        Public Shared Property TB1_Processed(tbg As Integer) As Boolean
            Get
                Dim k As String
                k = Key(tbg)
                If _tb1_Processed.ContainsKey(k) Then Return _tb1_Processed(k) Else Return False
            End Get
            Set(value As Boolean)
                Dim k As String
                k = Key(tbg)
                If Not _tb1_Processed.ContainsKey(k) Then
                    _tb1_Processed.Add(k, value)
                Else
                    _tb1_Processed(k) = value
                End If
            End Set
        End Property


        'Pos of Tied Units by TPI and TBG
        Private Shared _tb1_Pos As New Dictionary(Of String, String)
        ''' <summary>
        ''' Keyed by the pair (tbg, tb), the same key that TB1_UnitID uses, so one tbg/tb pair gives
        ''' both the position and the id of a tied unit.
        ''' </summary>
        Public Shared Property TB1_Pos(tbg As Integer, tb As Integer) As String
            Get
                Dim k As String
                k = Key(tbg, tb)
                If _tb1_Pos.ContainsKey(k) Then Return _tb1_Pos(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg, tb)
                If Not _tb1_Pos.ContainsKey(k) Then
                    _tb1_Pos.Add(k, value)
                Else
                    _tb1_Pos(k) = value
                End If
            End Set
        End Property


        'UnitID of Tied Units by TPI and TBG
        Private Shared _tb1_UnitID As New Dictionary(Of String, String)
        ''' <summary>
        ''' Pairs with TB1_Pos: writing one without the other leaves that slot with the default ""
        ''' on the other side.
        ''' </summary>
        Public Shared Property TB1_UnitID(tbg As Integer, tb As Integer) As String
            Get
                Dim k As String
                k = Key(tbg, tb)
                If _tb1_UnitID.ContainsKey(k) Then Return _tb1_UnitID(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg, tb)
                If Not _tb1_UnitID.ContainsKey(k) Then
                    _tb1_UnitID.Add(k, value)
                Else
                    _tb1_UnitID(k) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The second tie-break set mirrors the first with separate storage; nothing in this file
        ''' copies or links values between TB1 and TB2.
        ''' </summary>
        Private Shared _tb2_Exists As Boolean
        Public Shared Property TB2_Exists As Boolean
            Get
                Return _tb2_Exists
            End Get
            Set(value As Boolean)
                _tb2_Exists = value
            End Set
        End Property

        'Tie Break Status
        Private Shared _tb2_Status As TBStatus
        Public Shared Property TB2_Status As TBStatus
            Get
                Return _tb2_Status
            End Get
            Set(value As TBStatus)
                _tb2_Status = value
            End Set
        End Property

        'Number of Tie Break Groups
        Private Shared _tb2_NumGroups As Integer
        ''' <summary>
        ''' Number of groups for the second set, kept apart from TB1_NumGroups.
        ''' </summary>
        Public Shared Property TB2_NumGroups As Integer
            Get
                Return _tb2_NumGroups
            End Get
            Set(value As Integer)
                _tb2_NumGroups = value
            End Set
        End Property


        'Number of TPIs in a TB Group
        Private Shared _tb2_NumTPIinGroups As New Dictionary(Of String, Integer)
        ''' <summary>
        ''' Per-group count for the second set, with 0 as the default.
        ''' </summary>
        Public Shared Property TB2_NumTPIinGroups(tbg As Integer) As Integer
            Get
                Dim k As String
                k = Key(tbg)
                If _tb2_NumTPIinGroups.ContainsKey(k) Then Return _tb2_NumTPIinGroups(k) Else Return 0
            End Get
            Set(value As Integer)
                Dim k As String
                k = Key(tbg)
                If Not _tb2_NumTPIinGroups.ContainsKey(k) Then
                    _tb2_NumTPIinGroups.Add(k, value)
                Else
                    _tb2_NumTPIinGroups(k) = value
                End If
            End Set
        End Property


        'Description of TB Group
        Private Shared _tb2_GroupDescription As New Dictionary(Of String, String)
        Public Shared Property TB2_GroupDescription(tbg As Integer) As String
            Get
                Dim k As String
                k = Key(tbg)
                If _tb2_GroupDescription.ContainsKey(k) Then Return _tb2_GroupDescription(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg)
                If Not _tb2_GroupDescription.ContainsKey(k) Then
                    _tb2_GroupDescription.Add(k, value)
                Else
                    _tb2_GroupDescription(k) = value
                End If
            End Set
        End Property

        'Startlowest Final or GT
        Private Shared _tb2_StartLowestFinal As New Dictionary(Of String, String)
        Public Shared Property TB2_StartLowestFinal(tbg As Integer) As String
            Get
                Dim k As String
                k = Key(tbg)
                If _tb2_StartLowestFinal.ContainsKey(k) Then Return _tb2_StartLowestFinal(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg)
                If Not _tb2_StartLowestFinal.ContainsKey(k) Then
                    _tb2_StartLowestFinal.Add(k, value)
                Else
                    _tb2_StartLowestFinal(k) = value
                End If
            End Set
        End Property


        'Flag that a TB Unit has been processed (not failed or not resolvable)
        Private Shared _tb2_Processed As New Dictionary(Of String, Boolean)
        ''' <summary>
        ''' Processed flag per group for the second set, False until set.
        ''' </summary>
        Public Shared Property TB2_Processed(tbg As Integer) As Boolean
            Get
                Dim k As String
                k = Key(tbg)
                If _tb2_Processed.ContainsKey(k) Then Return _tb2_Processed(k) Else Return False
            End Get
            Set(value As Boolean)
                Dim k As String
                k = Key(tbg)
                If Not _tb2_Processed.ContainsKey(k) Then
                    _tb2_Processed.Add(k, value)
                Else
                    _tb2_Processed(k) = value
                End If
            End Set
        End Property


        'Pos of Tied Units by TPI and TBG
        Private Shared _tb2_Pos As New Dictionary(Of String, String)
        ''' <summary>
        ''' Shares the key (tbg, tb) with TB2_UnitID, in the same way the TB1 pair does.
        ''' </summary>
        Public Shared Property TB2_Pos(tbg As Integer, tb As Integer) As String
            Get
                Dim k As String
                k = Key(tbg, tb)
                If _tb2_Pos.ContainsKey(k) Then Return _tb2_Pos(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg, tb)
                If Not _tb2_Pos.ContainsKey(k) Then
                    _tb2_Pos.Add(k, value)
                Else
                    _tb2_Pos(k) = value
                End If
            End Set
        End Property


        'UnitID of Tied Units by TPI and TBG
        Private Shared _tb2_UnitID As New Dictionary(Of String, String)
        ''' <summary>
        ''' Unit id for a tied slot in the second set, with "" when unset.
        ''' </summary>
        Public Shared Property TB2_UnitID(tbg As Integer, tb As Integer) As String
            Get
                Dim k As String
                k = Key(tbg, tb)
                If _tb2_UnitID.ContainsKey(k) Then Return _tb2_UnitID(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(tbg, tb)
                If Not _tb2_UnitID.ContainsKey(k) Then
                    _tb2_UnitID.Add(k, value)
                Else
                    _tb2_UnitID(k) = value
                End If
            End Set
        End Property

#End Region

#Region "TBeF..."
        ''' <summary>
        ''' Boolean flag keyed by a single integer h, reading False until it is set.
        ''' </summary>
        Private Shared _tbeF As New Dictionary(Of String, Boolean)
        Public Shared Property TBeF(h As Integer) As Boolean
            Get
                Dim k As String
                k = Key(h)
                If _tbeF.ContainsKey(k) Then Return _tbeF(k) Else Return False
            End Get
            Set(value As Boolean)
                Dim k As String
                k = Key(h)
                If Not _tbeF.ContainsKey(k) Then
                    _tbeF.Add(k, value)
                Else
                    _tbeF(k) = value
                End If
            End Set
        End Property


        'TBeFPos() is used in Final Tie Breaks when the Step is TBeF
        'It saves the position element of a Unit, used by frmTBeF
        Private Shared _tbeFPos As New Dictionary(Of String, String)
        ''' <summary>
        ''' Keyed by unit id alone, with no session in the key, so a unit has a single position
        ''' entry across the whole composition.
        ''' </summary>
        Public Shared Property TBeFPos(u As String) As String
            Get
                Dim k As String
                k = Key(u)
                If _tbeFPos.ContainsKey(k) Then Return _tbeFPos(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(u)
                If Not _tbeFPos.ContainsKey(k) Then
                    _tbeFPos.Add(k, value)
                Else
                    _tbeFPos(k) = value
                End If
            End Set
        End Property

        'used in Final Tie Break processing when TBeF used same the LastFinal
        Shared Property TBeFPos(h As Integer, l As Integer) As String
            Get
                Dim hLn As String, k As String
                ' Resolves heat and lane through the draw of LastFinal, so this shares entries
                ' with TBeFPos(u) for the unit drawn in that lane; an empty lane reads as "".
                hLn = OssDraw(LastFinal, h, l)
                If hLn = Nothing Or hLn = "" Then Return ""
                k = Key(hLn)
                If _tbeFPos.ContainsKey(k) Then Return _tbeFPos(k) Else Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                ' The value is filed under the unit the LastFinal draw names for h and l, so that
                ' draw must already be in place.
                hLn = OssDraw(LastFinal, h, l)
                k = Key(hLn)
                If Not _tbeFPos.ContainsKey(k) Then
                    _tbeFPos.Add(k, value)
                Else
                    _tbeFPos(k) = value
                End If
            End Set
        End Property



        'TBeFGroup() is used in Final Tie Breaks when the Step is TBeF
        '(Tie Break Expressed as Finals)
        'It saves the Tie Break Group to group Units that can use the frmTBeF
        Private Shared _tbeFGroup As New Dictionary(Of String, String)
        ''' <summary>
        ''' Group entry per unit id, again with no session in the key and "" when unset.
        ''' </summary>
        Public Shared Property TBeFGroup(u As String) As String
            Get
                Dim k As String
                k = Key(u)
                If _tbeFGroup.ContainsKey(k) Then Return _tbeFGroup(k) Else Return ""
            End Get
            Set(value As String)
                Dim k As String
                k = Key(u)
                If Not _tbeFGroup.ContainsKey(k) Then
                    _tbeFGroup.Add(k, value)
                Else
                    _tbeFGroup(k) = value
                End If
            End Set
        End Property

        'used in Final Tie Break processing when TBeF is used to split TPI in multiple lanes
        Shared Property TBeFGroup(h As Integer, l As Integer) As String
            Get
                Dim hLn As String, k As String
                ' Same LastFinal resolution as TBeFPos(h, l), so the lane form and TBeFGroup(u)
                ' read and write the same entry.
                hLn = OssDraw(LastFinal, h, l)
                If hLn = Nothing Or hLn = "" Then Return ""
                k = Key(hLn)
                If _tbeFGroup.ContainsKey(k) Then Return _tbeFGroup(k) Else Return ""
            End Get
            Set(value As String)
                Dim hLn As String, k As String
                hLn = OssDraw(LastFinal, h, l)
                k = Key(hLn)
                If Not _tbeFGroup.ContainsKey(k) Then
                    _tbeFGroup.Add(k, value)
                Else
                    _tbeFGroup(k) = value
                End If
            End Set
        End Property


#End Region

    End Class

End Module
