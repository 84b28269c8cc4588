' Holds ChOss's per-unit competition data in shared keyed stores and provides bulk loading (the
' Initiate subs), bulk reading (the All functions), clearing by name, and summary queries over
' that data. Each Initiate sub empties its store and then copies every entry from the caller, and
' each All function hands the stored dictionary back, so saving and reloading means reading with
' All and then loading a separate copy with Initiate. The summary functions walk sessions from 1
' to Comp.TotNumSessions and heats from 1 to NumHeats. With those loops they find the largest line
' and TPI counts and check whether the heats of the last one or two sessions have Draw or RRE
' entries. Unit IDs are strings of "u" followed by a number, and NextFreeUnitID chooses one past
' the highest number found among the unit name keys.
Partial Public Module M3b
    Partial Public Class ChOss

        ''' <summary>
        ''' Returns the largest NumLines value over every heat of every session, so that anything
        ''' sized by it fits the widest heat.
        ''' </summary>
        Public Shared Function MaxUsedLines() As Integer

            Dim effectiveMax As Integer = 0
            ' Sessions and heats count from 1, so when Comp.TotNumSessions is 0 both loops are
            ' skipped and 0 is returned.
            For [iS] As Integer = 1 To Comp.TotNumSessions
                For iH As Integer = 1 To NumHeats([iS])
                    If effectiveMax < NumLines([iS], iH) Then
                        effectiveMax = NumLines([iS], iH)

                    End If
                Next
            Next
            MaxUsedLines = effectiveMax
        End Function

        ''' <summary>
        ''' Returns the largest per-session NumTPIs total. For example, sessions totalling 11, 16
        ''' and 9 return 16, and with no sessions the result is 0.
        ''' </summary>
        Public Shared Function MaxUsedTPIs() As Integer

            Dim effectiveMax As Integer = 0
            For [iS] As Integer = 1 To Comp.TotNumSessions
                If effectiveMax < NumTPIs([iS]) Then
                    effectiveMax = NumTPIs([iS])

                End If
            Next
            MaxUsedTPIs = effectiveMax
        End Function

        ''' <summary>
        ''' Counts the stored unit IDs directly rather than summing NumTPIs over the sessions.
        ''' </summary>
        Public Shared Function TotNumTPIs() As Integer

            Return _unitID.Count
        End Function

        ''' <summary>
        ''' Builds the next unit ID from the highest numeric suffix among the unit name keys, not
        ''' from the _unitID list.
        ''' </summary>
        Public Shared Function NextFreeUnitID() As String
            Dim iR As Integer
            Dim iC As Integer
            ' When there are no unit names, numbering starts at "u1".
            If _unitName.Count = 0 Then
                Return "u1"
            Else
                iC = 0
                For iR = 0 To _unitName.Count - 1
                    ' Substring(1) drops the leading "u" before CInt parses the rest, so a key
                    ' whose remainder is not numeric makes CInt throw. Keys "u1", "u3" and "u2"
                    ' leave iC at 3.
                    If iC < CInt(_unitName.Keys(iR).Substring(1)) Then iC = CInt(_unitName.Keys(iR).Substring(1))
                Next iR
                ' The + binds tighter than &, so iC = 3 gives "u4" rather than "u31".
                Return "u" & iC + 1
            End If
        End Function
        ''' <summary>
        ''' Adds newID only if it is not already in _unitID. It returns True when added, and False
        ''' with a message box when the ID is already present.
        ''' </summary>
        Public Shared Function AddNewUniqueUnitID(ByVal newID As String) As Boolean
            ' Under tpAutoTest a purely numeric ID is reported, but it is still added by the check
            ' below.
            If tpAutoTest AndAlso IsNumeric(newID) Then
                MsgBox("AddNewUniqueUnitID: UnitID is NOT prefixed with a 'u'")
            End If
            If Not _unitID.Contains(newID) Then
                _unitID.Add(newID)
                Return True
            Else
                MsgBox("AddNewUniqueUnitID(): unitID " & newID & " already exists!")
                Return False
            End If
        End Function
        ''' <summary>
        ''' Replaces the whole unit ID list in the caller's order. Unlike AddNewUniqueUnitID, it
        ''' does not check for duplicates.
        ''' </summary>
        Public Shared Sub InitiateUnitIDs(ByVal newUnitIDs As List(Of String))
            Dim sTmp As String

            _unitID.Clear()
            For Each sTmp In newUnitIDs
                _unitID.Add(sTmp)
            Next
        End Sub

        ''' <summary>
        ''' Replaces the unit name store with the caller's entries. Every Initiate sub below follows
        ''' the same clear-then-copy pattern for its own store.
        ''' </summary>
        Public Shared Sub InitiateUnitNames(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            ' The store is emptied before the copy. Passing the dictionary that AllUnitNames
            ' returned, which is this same object, therefore leaves it empty, and a Nothing
            ' argument also leaves it empty before the For Each throws.
            _unitName.Clear()
            For Each KeyVal In newValues
                _unitName.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub
        Public Shared Sub InitiateNumHeats(ByVal newValues As Dictionary(Of String, Integer))
            Dim KeyVal As KeyValuePair(Of String, Integer)

            _numHeats.Clear()
            For Each KeyVal In newValues
                _numHeats.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateNumRaces(ByVal newValues As Dictionary(Of String, Integer))
            Dim KeyVal As KeyValuePair(Of String, Integer)

            _numRaces.Clear()
            For Each KeyVal In newValues
                _numRaces.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateNumLines(ByVal newValues As Dictionary(Of String, Integer))
            Dim KeyVal As KeyValuePair(Of String, Integer)

            _numLines.Clear()
            For Each KeyVal In newValues
                _numLines.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateDraw(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _draw.Clear()
            For Each KeyVal In newValues
                _draw.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub
        Public Shared Sub InitiateRaces(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _races.Clear()
            For Each KeyVal In newValues
                _races.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateRRE(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _rre.Clear()
            For Each KeyVal In newValues
                _rre.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub


        Public Shared Sub InitiateRRS(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _rrs.Clear()
            For Each KeyVal In newValues
                _rrs.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiatePP(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _pp.Clear()
            For Each KeyVal In newValues
                _pp.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateTotal(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _total.Clear()
            For Each KeyVal In newValues
                _total.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateCF(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _cf.Clear()
            For Each KeyVal In newValues
                _cf.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateGT(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _gt.Clear()
            For Each KeyVal In newValues
                _gt.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiatePos(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _pos.Clear()
            For Each KeyVal In newValues
                _pos.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateAdvancedRacesMode(ByVal newValues As Dictionary(Of String, Boolean))
            Dim KeyVal As KeyValuePair(Of String, Boolean)

            _advancedRacesMode.Clear()
            For Each KeyVal In newValues
                _advancedRacesMode.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub
        ''' <summary>
        ''' Heat status values are M14.HeatStatus entries and are stored exactly as given, with no
        ''' check against NumHeats.
        ''' </summary>
        Public Shared Sub InitiateHS(ByVal newValues As Dictionary(Of String, M14.HeatStatus))
            Dim KeyVal As KeyValuePair(Of String, M14.HeatStatus)

            _hs.Clear()
            For Each KeyVal In newValues
                _hs.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateRS(ByVal newValues As Dictionary(Of String, M14.RaceStatus))
            Dim KeyVal As KeyValuePair(Of String, M14.RaceStatus)

            _rs.Clear()
            For Each KeyVal In newValues
                _rs.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateTBeF(ByVal newValues As Dictionary(Of String, Boolean))
            Dim KeyVal As KeyValuePair(Of String, Boolean)

            _tbeF.Clear()
            For Each KeyVal In newValues
                _tbeF.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub
        Public Shared Sub InitiateTBeFPos(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _tbeFPos.Clear()
            For Each KeyVal In newValues
                _tbeFPos.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub

        Public Shared Sub InitiateTBeFGroup(ByVal newValues As Dictionary(Of String, String))
            Dim KeyVal As KeyValuePair(Of String, String)

            _tbeFGroup.Clear()
            For Each KeyVal In newValues
                _tbeFGroup.Add(KeyVal.Key, KeyVal.Value)
            Next
        End Sub
        ''' <summary>
        ''' ToList creates a new list, so the caller's changes do not touch _unitID. This differs
        ''' from the dictionary-returning All functions below.
        ''' </summary>
        Public Shared Function AllUnitIDs() As List(Of String)
            AllUnitIDs = _unitID.ToList()
        End Function
        ''' <summary>
        ''' Returns the stored dictionary object itself, so the caller's edits change ChOss state
        ''' directly. Copy it before passing it back to an Initiate sub.
        ''' </summary>
        Public Shared Function AllUnitNames() As Dictionary(Of String, String)
            AllUnitNames = _unitName
        End Function
        Public Shared Function AllNumHeats() As Dictionary(Of String, Integer)
            AllNumHeats = _numHeats
        End Function
        Public Shared Function AllNumRaces() As Dictionary(Of String, Integer)
            AllNumRaces = _numRaces
        End Function
        Public Shared Function AllNumLines() As Dictionary(Of String, Integer)
            AllNumLines = _numLines
        End Function


        Public Shared Function AllDraw() As Dictionary(Of String, String)
            AllDraw = _draw
        End Function
        Public Shared Function AllRaces() As Dictionary(Of String, String)
            AllRaces = _races
        End Function

        Public Shared Function AllRRE() As Dictionary(Of String, String)
            AllRRE = _rre
        End Function
        Public Shared Function AllRRS() As Dictionary(Of String, String)
            AllRRS = _rrs
        End Function

        Public Shared Function AllPP() As Dictionary(Of String, String)
            AllPP = _pp
        End Function
        Public Shared Function AllTotal() As Dictionary(Of String, String)
            AllTotal = _total
        End Function
        Public Shared Function AllCF() As Dictionary(Of String, String)
            AllCF = _cf
        End Function
        Public Shared Function AllGT() As Dictionary(Of String, String)
            AllGT = _gt
        End Function
        Public Shared Function AllPos() As Dictionary(Of String, String)
            AllPos = _pos
        End Function
        Public Shared Function AllAdvancedRacesMode() As Dictionary(Of String, Boolean)
            AllAdvancedRacesMode = _advancedRacesMode

        End Function
        Public Shared Function AllHS() As Dictionary(Of String, M14.HeatStatus)
            AllHS = _hs
        End Function
        Public Shared Function AllRS() As Dictionary(Of String, M14.RaceStatus)
            AllRS = _rs

        End Function
        Public Shared Function AllTBeF() As Dictionary(Of String, Boolean)
            AllTBeF = _tbeF
        End Function

        Public Shared Function AllTBeFPos() As Dictionary(Of String, String)
            AllTBeFPos = _tbeFPos
        End Function
        Public Shared Function AllTBeFGroup() As Dictionary(Of String, String)
            AllTBeFGroup = _tbeFGroup
        End Function
        ''' <summary>
        ''' Sums NumLines over every heat of session s. Heats with 4, 4 and 3 lines give 11, and a
        ''' session with no heats gives 0.
        ''' </summary>
        Public Shared Function NumTPIs(ByVal s As Integer) As Integer

            NumTPIs = 0
            For gH As Integer = 1 To NumHeats(s)
                NumTPIs = NumTPIs + NumLines(s, gH)
            Next
        End Function
        ''' <summary>
        ''' Reports whether heat cH of the final has at least one line with a Draw entry. It returns
        ''' False when there are no finals or no line has been drawn.
        ''' </summary>
        Public Shared Function FinalPopulated(ByVal cH As Integer) As Boolean

            ' The final is taken to be the last session, Comp.TotNumSessions.
            Dim l As Integer = Comp.TotNumSessions
            If Comp.NumFinals > 0 Then
                For iL As Integer = 1 To NumLines(l, cH)
                    ' Returns as soon as the first drawn line is found.
                    If Draw(l, cH, iL) <> "" Then Return True
                Next
            Else
                Return False
            End If
            Return False
        End Function
        ''' <summary>
        ''' Returns one flag per heat of the first final, where a flag is True once any result has
        ''' been entered for that heat.
        ''' </summary>
        Public Shared Function FinalStarted() As Boolean()

            Dim iR, iL, iH As Integer
            Dim myFinalStarted() As Boolean
            Dim lastSession As Integer

            If Comp.NumFinals = 0 Then

                ' With no finals, an all-False array sized by the heat count of session
                ' Comp.NumSessions is returned, so callers can still index it by heat.
                ReDim myFinalStarted(0 To NumHeats(Comp.NumSessions))
                Return myFinalStarted

            Else
                ' The first final follows the ordinary and semi-final sessions. For example, 3
                ' sessions and 1 semi-final put it at session 5.
                lastSession = Comp.NumSessions + Comp.NumSemiFinals + 1
                ' ReDim n gives indexes 0 to n. Heats index from 1, so slot 0 stays False.
                ReDim myFinalStarted(NumHeats(lastSession))
                If Not Comp.TotalsOnly Then


                    For iH = 1 To NumHeats(lastSession)
                        For iR = 1 To NumRaces(lastSession, iH)
                            For iL = 1 To NumLines(lastSession, iH)
                                ' A non-empty RRE entry in any race and line of a heat marks that
                                ' heat as started. Later matches just set True again.
                                If RRE(lastSession, iH, iR, iL) <> "" Then
                                    myFinalStarted(iH) = True
                                End If
                            Next iL
                        Next iR
                    Next iH

                ElseIf Comp.TotalsOnly Then
                    ' Under tpAutoTest this message shows that the branch was reached, and
                    ' execution then continues normally.
                    If tpAutoTest Then
                        MsgBox("Not Here!")
                    End If

                    'Where iH is Oss Race Number, iL is Oss Posn
                    'iR not used

                    For iH = 1 To Comp.OssNumHeats(lastSession)
                        ' In totals-only mode the Comp.Oss structures are read instead of NumRaces
                        ' and RRE, so only heats and lines are walked.
                        For iL = 1 To Comp.OssNumLines(lastSession, iH)
                            'these "goes thru' , "Fixture Heats-based" Comp.OssTPI Objs only
                            If Comp.OssTRRE(lastSession, iH, iL) <> "" Then
                                myFinalStarted(iH) = True
                            End If
                        Next iL
                    Next iH

                End If '/If Not Comp.TotalsOnly Then

            End If '/If Comp.NumFinals = 0 Then

            FinalStarted = myFinalStarted
        End Function

        ''' <summary>
        ''' Same check as FinalStarted for the second final. It returns Nothing when Comp.NumFinals
        ''' is neither 0 nor at least 2, so callers must test for Nothing before indexing.
        ''' </summary>
        Public Shared Function FinalStarted2nd() As Boolean()

            Dim iR, iL, iH As Integer
            Dim myFinalStarted() As Boolean
            Dim lastSession As Integer

            If Comp.NumFinals = 0 Then

                ReDim myFinalStarted(0 To NumHeats(Comp.NumSessions))
                Return myFinalStarted

            End If
            If Comp.NumFinals >= 2 Then
                ' The second final sits one session after the first. For example, 3 sessions and 1
                ' semi-final give session 6.
                lastSession = Comp.NumSessions + Comp.NumSemiFinals + 2
                ' This Oss-based size is the one used in totals-only mode. The other branch
                ' re-sizes the array from NumHeats.
                ReDim myFinalStarted(Comp.OssNumHeats(lastSession))
                If Not Comp.TotalsOnly Then
                    ReDim myFinalStarted(NumHeats(lastSession))


                    For iH = 1 To NumHeats(lastSession)
                        For iR = 1 To NumRaces(lastSession, iH)
                            For iL = 1 To NumLines(lastSession, iH)
                                ' As in FinalStarted, any non-empty RRE entry marks the heat as
                                ' started.
                                If RRE(lastSession, iH, iR, iL) <> "" Then
                                    myFinalStarted(iH) = True
                                End If
                            Next iL
                        Next iR
                    Next iH

                ElseIf Comp.TotalsOnly Then
                    If tpAutoTest Then
                        MsgBox("Not Here!")
                    End If

                    'Where iH is Oss Race Number, iL is Oss Posn
                    'iR not used

                    For iH = 1 To Comp.OssNumHeats(lastSession)
                        For iL = 1 To Comp.OssNumLines(lastSession, iH)
                            'these "goes thru' , "Fixture Heats-based" Comp.OssTPI Objs only
                            If Comp.OssTRRE(lastSession, iH, iL) <> "" Then
                                myFinalStarted(iH) = True
                            End If
                        Next iL
                    Next iH

                End If '/If Not Comp.TotalsOnly Then

            Else : Return Nothing '/If Comp.NumFinals >= 2 Then

            End If


            ' Reached only when at least two finals exist. Each slot is True for a started heat,
            ' and slot 0 is unused.
            FinalStarted2nd = myFinalStarted
        End Function

        ''' <summary>
        ''' Empties the single store named by myDict. Names not matched by any case change nothing
        ''' and raise a message only under tpAutoTest.
        ''' </summary>
        Public Shared Sub ClearDict(ByVal myDict As String)

            Select Case myDict
                Case "UnitID"
                    _unitID.Clear()
                Case "NumHeats"
                    _numHeats.Clear()
                Case "NumRaces"
                    _numRaces.Clear()
                Case "NumLines"
                    _numLines.Clear()
                Case "HS"
                    _hs.Clear()
                Case "RS"
                    _rs.Clear()
                Case "AdvancedRacesMode"
                    _advancedRacesMode.Clear()
                Case "HS"
                    _hs.Clear()
                Case "RS"
                    _rs.Clear()
                Case "Races"
                    _races.Clear()

                Case "Draw"
                    _draw.Clear()
                Case "RRE"
                    _rre.Clear()
                Case "PP"
                    _pp.Clear()

                ' The FinalStarted function builds its result fresh on each call and does not read
                ' this store.
                Case "FinalStarted"
                    _finalStarted.Clear()

                Case "FinalStarted2nd"
                    _finalStarted2nd.Clear()

                Case "SavedUpdatesInUnit"
                    _savedUpdatesInUnit.Clear()
                Case "SavedUpdatesInFinal"
                    _savedUpdatesInFinal.Clear()
                Case "RecalcFinal"
                    _recalcFinal.Clear()
                ' Unrecognised names fall through to this case, which leaves every store
                ' unchanged.
                Case Else
                    If tpAutoTest Then
                        MsgBox("Sub ChOss.ClearDict can't Clear " & myDict)
                    End If

            End Select
        End Sub

    End Class
End Module
