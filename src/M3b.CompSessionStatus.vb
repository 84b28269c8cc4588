' Answers questions about the competition's sessions, which are numbered so that the regular
' sessions come first (1 to NumSessions), then the semi-final at NumSessions + 1, then the final
' or finals, up to TotNumSessions. The classifying functions (isSessionType, hasCF, hasGT,
' SessionDesc, HeatDesc) place an index in that sequence and pick labels and rules for it. The
' status functions read the shared per-session tables OssHS, OssRS, OssRRE, OssTRRE, OssDraw and
' the heat, race and line counts. They report whether a session, heat or race is open, started,
' populated or closed. UnitToReCalculate combines several of these status checks to choose which
' result must be recalculated.
Option Explicit On
Option Strict On

Partial Public Module M3b

    Partial Public NotInheritable Class Comp

        Public Shared Function hasCF(ByVal s As Integer) As Boolean

            ' Range checking only runs under tpAutoTest, and it only shows a message, so an
            ' out-of-range s still goes on to the checks below.
            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions) Then MsgBox("Internal Error in hasCF! s = " & CType(s, String))
            ' Worked example with NumSessions = 3: s = 1 gives False, s = 2 or 3 gives True, and s
            ' = 4 (the semi-final) gives True only through CFtoFinals or the double-final test.
            ' Session 1 never qualifies by itself.
            If CFtoFinals And s > 1 Then Return True
            If s > 1 And s <= NumSessions Then Return True
            ' The non-short-circuit And evaluates both hasDoubleFinal() and isSecondDblFinal(s),
            ' even when there is no double final.
            If hasDoubleFinal() And isSecondDblFinal(s) Then Return True
            Return False

        End Function

        Public Shared Function hasGT(ByVal s As Integer) As Boolean

            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions) Then MsgBox("Internal Error in hasGT! s = " & CType(s, String))
            ' Uses the same three conditions as hasCF, so for any s the two functions give the
            ' same answer.
            If CFtoFinals And s > 1 Then Return True
            If s > 1 And s <= NumSessions Then Return True
            If hasDoubleFinal() And isSecondDblFinal(s) Then Return True
            Return False

        End Function

        Public Shared Function hasCFGT(ByVal s As Integer) As Boolean

            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions) Then MsgBox("Internal Error in hasCFGT! s = " & CType(s, String))
            ' True when either hasCF or hasGT is true. Each of them repeats its own tpAutoTest
            ' range check.
            If hasCF(s) Or hasGT(s) Then Return True
            Return False

        End Function

        Public Shared Function isSessionType(ByVal s As Integer) As M14.SessionType

            If tpAutoTest AndAlso (s < 1 Or s > TotNumSessions) Then MsgBox("Internal Error in SessionType! s = " & CType(s, String))
            ' Regular sessions split into the first session (S1) and all later ones (S234). A
            ' final is FS when it stands alone, otherwise F1 or F2 depending on which part of the
            ' double final s is.
            If isSession(s) Then
                If isFirstSession(s) Then
                    Return M14.SessionType.S1
                Else
                    Return M14.SessionType.S234
                End If
            ElseIf isSemiFinal(s) Then
                Return M14.SessionType.SF
            ElseIf isFinal(s) Then
                If hasDoubleFinal() = False Then
                    Return M14.SessionType.FS
                Else
                    If isFirstDblFinal(s) Then Return M14.SessionType.F1
                    Return M14.SessionType.F2
                End If
            Else
                ' An index that is neither a session, a semi-final nor a final only shows this
                ' message and falls out of the function without an explicit Return.
                MsgBox("Error in SessionType")
            End If

        End Function

        Public Shared Function SessionDesc(ByVal cS As Integer, Optional ByVal mergeDoubleFinals As Boolean = False, Optional ByVal useDeterminer As Boolean = False) As String

            ' The chosen text is assigned to the function name for regular sessions and returned
            ' directly in every other branch.
            Dim cT As String = "ERROR"

            If isSession(cS) Then
                ' A competition with exactly one regular session uses the general session text
                ' txtComT200 instead of a numbered one.
                If isFirstSession(cS) And isLastSession(cS) Then
                    SessionDesc = txtComT200
                Else
                    ' Numbered texts exist only for sessions 1 to 4. A session index outside that
                    ' range matches no case.
                    Select Case cS
                        Case 1
                            SessionDesc = txtComT201
                        Case 2
                            SessionDesc = txtComT202
                        Case 3
                            SessionDesc = txtComT203
                        Case 4
                            SessionDesc = txtComT204
                    End Select
                End If
            ElseIf isSemiFinal(cS) Then
                ' useDeterminer chooses a second set of texts (txtComT210 to txtComT214) in place
                ' of the plain ones (txtComT205 to txtComT209).
                If useDeterminer Then
                    Return txtComT214
                Else
                    Return txtComT205
                End If
            ElseIf isFinal(cS) Then
                If hasDoubleFinal() Then
                    ' mergeDoubleFinals gives both parts of a double final one shared label
                    ' (txtComT209 or txtComT211). Without it, each part gets its own label.
                    If mergeDoubleFinals Then
                        If useDeterminer Then
                            Return txtComT211
                        Else
                            Return txtComT209
                        End If
                    ElseIf isFirstDblFinal(cS) Then
                        If useDeterminer Then
                            Return txtComT212
                        Else
                            Return txtComT207
                        End If
                    ElseIf isSecondDblFinal(cS) Then
                        If useDeterminer Then
                            Return txtComT213
                        Else
                            Return txtComT208
                        End If
                    End If
                Else
                    If useDeterminer Then
                        Return txtComT210
                    Else
                        Return txtComT206
                    End If
                End If
            Else
                If tpAutoTest Then MsgBox("Internal Error. Session is not Session, SF or Final!")
                Return "Error"
            End If

        End Function

        Public Shared Function HeatDesc(ByVal s As Integer, ByVal h As Integer, ByVal totNumHeats As Integer, ByVal foreward As Boolean, ByVal standaloneSession As Boolean, ByVal standaloneDblFin As Boolean, ByVal useDeterminer As Boolean) As String
            Dim returnString As String = Nothing
            returnString = "ERROR!"
            Dim cT As String

            If isSession(s) Then
                ' Only a standalone heat label carries its session number. For example, session 2,
                ' heat 3 gives txtComT200 & " 2, " & txtComT112 & " 3", while the non-standalone
                ' form is just txtComT112 & " 3".
                If standaloneSession Then
                    Return txtComT200 & " " & CType(s, String) & ", " & txtComT112 & " " & CType(h, String)
                Else
                    Return txtComT112 & " " & CType(h, String)
                End If
            ElseIf isSemiFinal(s) Then
                ' Semi-final heats always get the plain label with the heat number. The standalone
                ' and determiner flags are not used for them.
                Return txtComT205 & " " & CType(h, String)
            ElseIf isFinal(s) Then
                ' Final heats are named by a character instead of a number. FinalCharSequence
                ' builds a sequence from foreward and totNumHeats, and Mid takes the h-th
                ' character (1-based). If the sequence were "ABC", heat 2 would give "B-" &
                ' txtComT206.
                cT = FinalCharSequence(foreward, totNumHeats)
                returnString = Mid(cT, h, 1) & "-" & txtComT206
                If hasDoubleFinal() Then
                    If isFirstDblFinal(s) Then
                        ' The "1st. " and "2nd. " prefixes are added only when standaloneDblFin is
                        ' set and the competition has a double final. Otherwise both parts share
                        ' the same label.
                        If standaloneDblFin Then returnString = "1st. " & returnString
                    Else
                        If standaloneDblFin Then returnString = "2nd. " & returnString
                    End If
                End If
                ' "the " is prefixed only for final heats. The session and semi-final branches
                ' return before this point.
                If useDeterminer Then
                    Return "the " & returnString
                Else
                    Return returnString
                End If
            Else
                If tpAutoTest Then MsgBox("Internal Error. Session is not Session, SF or Final!")
                Return "Error"
            End If

        End Function

        Public Shared Function DisplayTypeSingel(Optional ByVal allLowerCase As Boolean = False) As String

            Dim myReturn As String = Nothing
            ' Maps the competition Type code to the singular noun. Any Type other than "Ind",
            ' "Pair" or "Team" leaves myReturn as Nothing.
            Select Case Type
                Case Is = "Ind"
                    myReturn = "Rider"
                Case Is = "Pair"
                    myReturn = "Pair"
                Case Is = "Team"
                    myReturn = "Team"
                Case Else
                    If tpAutoTest Then MsgBox("Internal Error in Comp.DisplayTypeSingel, Invalid CompType = " & Type)
            End Select
            If allLowerCase Then Return myReturn.ToLower
            Return myReturn

        End Function

        Public Shared Function DisplayTypePlural(Optional ByVal allLowerCase As Boolean = False) As String

            Dim myReturn As String = Nothing
            ' Same mapping as DisplayTypeSingel, but to plural nouns, with the same handling of
            ' unknown Type codes.
            Select Case Type
                Case Is = "Ind"
                    myReturn = "Riders"
                Case Is = "Pair"
                    myReturn = "Pairs"
                Case Is = "Team"
                    myReturn = "Teams"
                Case Else
                    If tpAutoTest Then MsgBox("Internal Error in Comp.DisplayTypePlural, Invalid CompType = " & Type)
            End Select
            If allLowerCase Then Return myReturn.ToLower
            Return myReturn

        End Function

        Public Shared Function DisplayTypeAsText(Optional ByVal allLowerCase As Boolean = False) As String

            Dim myReturn As String = Nothing
            ' Same mapping again, except that "Ind" becomes "Individual", giving an adjective-like
            ' form instead of a noun.
            Select Case Type
                Case Is = "Ind"
                    myReturn = "Individual"
                Case Is = "Pair"
                    myReturn = "Pair"
                Case Is = "Team"
                    myReturn = "Team"
                Case Else
                    If tpAutoTest Then MsgBox("Internal Error in Comp.DisplayTypeAsText, Invalid CompType = " & Type)
            End Select
            If allLowerCase Then Return myReturn.ToLower
            Return myReturn

        End Function

        Public Shared Sub ClearDict(ByVal myDict As String)

            ' Clears one of the shared dictionaries, chosen by a name string that must match one
            ' of these case labels exactly. An unknown name clears nothing and is reported only
            ' under tpAutoTest.
            Select Case myDict
                Case "Nationality" : _nationality.Clear()
                Case "UnitName" : _unitName.Clear()
                Case "NumHeats" : _numHeats.Clear()
                Case "NumLines" : _numLines.Clear()
                Case "Draw" : _draw.Clear()
                Case "DrawNumber" : _drawNumber.Clear()
                Case "AssistantRefereesType" : _assistantRefereesType.Clear()
                Case "ArenaPartyType" : _arenaPartyType.Clear()
                Case "OssNumHeats" : _ossNumHeats.Clear()
                Case "OsxNumRaces" : _osxNumRaces.Clear()
                Case "OssNumLines" : _ossNumLines.Clear()
                Case "OssHS" : _ossHS.Clear()
                Case "OssRS" : _ossRS.Clear()
                Case "OsxAdvancedRacesMode" : _osxAdvancedRacesMode.Clear()
                Case "OsxRaces" : _osxRaces.Clear()
                Case "OssDraw" : _ossDraw.Clear()
                Case "OssRRE" : _ossRRE.Clear()
                Case "OssTRRE" : _ossTRRE.Clear()
                Case "OssUsePP" : _ossUsePP.Clear()
                Case "OssPP" : _ossPP.Clear()
                Case "OssTotal" : _ossTotal.Clear()
                Case "OssCF" : _ossCF.Clear()
                Case "OssGT" : _ossGT.Clear()
                Case "OssPos" : _ossPos.Clear()
                Case "OssTPIName" : _ossTPIName.Clear()
                Case "TB1_NumTPIinGroups" : _tb1_NumTPIinGroups.Clear()
                Case "TB1_GroupDescription" : _tb1_GroupDescription.Clear()
                Case "TB1_StartLowestFinal" : _tb1_StartLowestFinal.Clear()
                Case "TB1_Processed" : _tb1_Processed.Clear()
                Case "TB1_Pos" : _tb1_Pos.Clear()
                Case "TB1_UnitID" : _tb1_UnitID.Clear()
                Case "TB2_NumTPIinGroups" : _tb2_NumTPIinGroups.Clear()
                Case "TB2_GroupDescription" : _tb2_GroupDescription.Clear()
                Case "TB2_StartLowestFinal" : _tb2_StartLowestFinal.Clear()
                Case "TB2_Processed" : _tb2_Processed.Clear()
                Case "TB2_Pos" : _tb2_Pos.Clear()
                Case "TB2_UnitID" : _tb2_UnitID.Clear()
                Case "TBeF" : _tbeF.Clear()
                Case "TBeFPos" : _tbeFPos.Clear()
                Case "TBeFGroup" : _tbeFGroup.Clear()
                Case "OSSTPIHatColName" : _ossTPIHatColName.Clear()
                Case "OSSTPIHatColShortCode" : _ossTPIHatColShortCode.Clear()
                Case "OSSTPIHatColor" : _ossTPIHatColor.Clear()
                Case "OSSTPICustomID" : _ossTPICustomID.Clear()
                Case "HeatStartWeekday" : _heatStartWeekday.Clear()
                Case "HeatStartTime" : _heatStartTime.Clear()
                Case "HeatArena" : _heatArena.Clear()
                Case "AP" : _ap.Clear()
                Case "ApNumHeats" : _apNumHeats.Clear()
                Case "ApNumLines" : _apNumLines.Clear()
                Case "AR" : _ar.Clear()
                Case "ArNumHeats" : _arNumHeats.Clear()
                Case "ArNumLines" : _arNumLines.Clear()
                Case Else : If tpAutoTest Then MsgBox("Sub Comp.ClearDict can't Clear " & myDict)
            End Select

        End Sub

        Public Shared Function AllRacesClosed(ByVal cS As Integer, ByVal cH As Integer) As Boolean

            ' Returns True only if every race of the heat has status Closed. A heat with zero
            ' races counts as all closed.
            For cR As Integer = 1 To OsxNumRaces(cS, cH)
                If OssRS(cS, cH, cR) <> M14.RaceStatus.Closed Then Return False
            Next

            Return True

        End Function

        Public Shared Function UnitToReCalculate() As Integer

            ' Builds the answer for the lower-finals case as a digit string, so that more than one
            ' unit can be reported at once.
            Dim returnString As String = ""

            ' describes which result (Session, SF or Final) must be recalculated or 0 for none
            If NumSemiFinals = 0 Then
                ' Without semi-finals the latest stage that has started wins: a started final
                ' gives 3, otherwise a started session gives 1, otherwise 0.
                If FinalsStarted() Then : Return 3 ' Final
                ElseIf SessionsStarted() Then : Return 1 ' Session
                Else : Return 0
                End If

            ElseIf NumSemiFinals = 1 Then ' there is just 1 SF
                ' With one semi-final and no lower finals, the order of checks is final, then
                ' semi-final, then sessions. The first stage found started decides the result.
                If Not LowerFinals Then
                    If FinalsStarted() Then : Return 3
                    ElseIf SemiFinalsStarted() Then : Return 2
                    ElseIf SessionsStarted() Then : Return 1
                    Else : Return 0
                    End If

                ElseIf LowerFinals Then
                    ' With lower finals, 1 is returned only when sessions have started and neither
                    ' the semi-finals nor the finals have.
                    If SessionsStarted() And Not (SemiFinalsStarted() Or FinalsStarted()) Then Return 1
                    ' FinalStarted() returns a collection indexed by final, and element 1 is
                    ' checked here. Worked example: semi-final started, element 1 False, finals
                    ' started gives "2" & "3", which converts to 23. If element 1 were True, the
                    ' result would be just 3.
                    If SemiFinalsStarted() And Not FinalStarted()(1) Then returnString = "2"
                    If FinalsStarted() Then returnString = returnString & "3"
                    If returnString = "" Then returnString = "0"
                    Return CType(returnString, Integer)
                End If

            End If

        End Function

        Public Shared Function SessionStatus(ByVal cS As Integer) As String

            'SessionStatus can take on 4 results:
            	'NotOpenedYet
            	'OpenNotStarted
            	'OpenStarted
            	'Closed

            Dim cR As Integer
            Dim cH As Integer
            Dim cL As Integer
            Dim OpenHeat As Boolean = False
            Dim NotOpenedYetHeat As Boolean = False
            Dim ClosedHeat As Boolean = False

            ' Suche nach Active, dann nach NotYetOpen, zuletzt nach Closed
            For cH = 1 To OssNumHeats(cS)
                ' Flags which heat statuses occur anywhere in the session. Closed and ClosedSorted
                ' both count as closed.
                If OssHS(cS, cH) = M14.HeatStatus.Active Then OpenHeat = True
                If OssHS(cS, cH) = M14.HeatStatus.NotOpenedYet Then NotOpenedYetHeat = True
                If OssHS(cS, cH) = M14.HeatStatus.Closed Or OssHS(cS, cH) = M14.HeatStatus.ClosedSorted Then ClosedHeat = True
            Next

            ' Examples: heats {Closed, NotOpenedYet} give Open; heats that are all Closed give
            ' Closed; heats that are all NotOpenedYet, or no heats at all, give NotOpenedYet.
            If OpenHeat Then
                SessionStatus = "Open"
            ElseIf NotOpenedYetHeat AndAlso (OpenHeat Or ClosedHeat) Then
                SessionStatus = "Open"
            ElseIf ClosedHeat AndAlso Not (OpenHeat Or NotOpenedYetHeat) Then
                SessionStatus = "Closed"
            Else
                SessionStatus = "NotOpenedYet"
            End If

            ' The intermediate "Open" is always refined here into OpenNotStarted or OpenStarted,
            ' so callers only ever see the four values listed above.
            If SessionStatus = "Open" Then
                SessionStatus = "OpenNotStarted"
                ' In totals-only mode, results are held per line in OssTRRE. Otherwise they are
                ' held per race and line in OssRRE. A single non-empty entry is enough to mark the
                ' session as started.
                If TotalsOnly Then
                    For cH = 1 To OssNumHeats(cS)
                        For cL = 1 To OssNumLines(cS, cH)
                            If OssTRRE(cS, cH, cL) <> "" Then SessionStatus = "OpenStarted"
                        Next
                    Next
                Else
                    For cH = 1 To OssNumHeats(cS)
                        For cR = 1 To OsxNumRaces(cS, cH)
                            For cL = 1 To OssNumLines(cS, cH)
                                If OssRRE(cS, cH, cR, cL) <> "" Then SessionStatus = "OpenStarted"
                            Next
                        Next
                    Next
                End If
            End If

            If SessionStatus = "Closed" And SessionStatus = "OpenNotStarted" And SessionStatus = "OpenStarted" And SessionStatus = "NotOpenedYet" Then MsgBox("Internal Error!")

        End Function

        'Returns true if at least one line has a value in Score or Time
        Public Shared Function SessionStarted(ByVal cS As Integer) As Boolean

            Dim cH As Integer
            Dim cR As Integer
            Dim cL As Integer

            ' Scans every heat, race and line of session cS and returns on the first non-empty
            ' result entry. A session with no heats, races or lines reports False.
            For cH = 1 To OssNumHeats(cS)
                For cR = 1 To OsxNumRaces(cS, cH)
                    For cL = 1 To OssNumLines(cS, cH)
                        If OssRRE(cS, cH, cR, cL) <> "" Then Return True
                    Next
                Next
            Next

            Return False

        End Function

        'Returns true if at least one line has a value in Score or Time
        Public Shared Function SessionsStarted() As Boolean

            Dim cH As Integer
            Dim cR As Integer
            Dim cL As Integer
            Dim found As Boolean = False

            ' Looks only at session 1, the first regular session. The found flag together with the
            ' chained Exit For statements leaves all three loops after the first non-empty entry.
            For cH = 1 To OssNumHeats(1)
                For cR = 1 To OsxNumRaces(1, cH)
                    For cL = 1 To OssNumLines(1, cH)
                        If OssRRE(1, cH, cR, cL) <> "" Then found = True : Exit For
                    Next
                    If found Then Exit For
                Next
                If found Then Exit For
            Next

            Return found

        End Function

        Public Shared Function SessionPopulated(ByVal cS As Integer) As Boolean

            Dim cH As Integer
            Dim cL As Integer

            ' For an index that is not a regular session, this shows a message and reports the
            ' session as not populated.
            If Not isSession(cS) Then MsgBox("This is not a session") : Return False

            For cH = 1 To OssNumHeats(cS)
                For cL = 1 To OssNumLines(cS, cH)
                    ' The session counts as populated only when every line of every heat has a
                    ' draw entry. A session with no heats counts as populated.
                    If OssDraw(cS, cH, cL) = "" Then Return False
                Next
            Next

            Return True

        End Function

        Public Shared Function SessionClosed(ByVal cS As Integer) As Boolean

            Dim cH As Integer
            Dim myReturn As Boolean = True

            For cH = 1 To OssNumHeats(cS)
                ' Every heat must be Closed or ClosedSorted. The loop keeps going after a
                ' mismatch, but the result can no longer become True. Zero heats give True.
                If OssHS(cS, cH) <> M14.HeatStatus.Closed And OssHS(cS, cH) <> M14.HeatStatus.ClosedSorted Then myReturn = False
            Next

            Return myReturn

        End Function

        Public Shared Function AllSessionsClosed() As Boolean

            Dim cH As Integer
            Dim cS As Integer

            ' Checks only the last regular session, NumSessions. A heat counts as open only when
            ' it is NotOpenedYet or Active, so any other status passes the check.
            cS = NumSessions
            For cH = 1 To OssNumHeats(cS)
                If OssHS(cS, cH) = M14.HeatStatus.NotOpenedYet Or OssHS(cS, cH) = M14.HeatStatus.Active Then Return False
            Next

            Return True

        End Function

        Public Shared Function AllSessionRacesClosed() As Boolean

            ' RaceStatusVerified is called before the race statuses of the last regular session
            ' are read.
            RaceStatusVerified()
            Dim cH As Integer
            Dim cR As Integer
            Dim cS As Integer

            cS = NumSessions
            For cH = 1 To OssNumHeats(cS)
                For cR = 1 To OsxNumRaces(cS, cH)
                    If OssRS(cS, cH, cR) <> M14.RaceStatus.Closed Then Return False
                Next
            Next

            Return True

        End Function

        Public Shared Function SemiFinalsStarted() As Boolean

            Dim cH As Integer
            Dim cR As Integer
            Dim cL As Integer
            Dim cS As Integer

            If NumSemiFinals = 0 Then Return False
            ' The semi-final is the session directly after the regular ones, at index NumSessions
            ' + 1. Without semi-finals the function answers False before looking at any table.
            cS = NumSessions + 1
            For cH = 1 To OssNumHeats(cS)
                For cR = 1 To OsxNumRaces(cS, cH)
                    For cL = 1 To OssNumLines(cS, cH)
                        If OssRRE(cS, cH, cR, cL) <> "" Then Return True
                    Next
                Next
            Next

            Return False

        End Function

        Public Shared Function SemiFinalClosed() As Boolean

            Dim cH As Integer
            Dim cS As Integer

            ' The index is computed before the NumSemiFinals test, but it is only used after that
            ' test has passed.
            cS = NumSessions + 1
            If NumSemiFinals = 0 Then Return False
            For cH = 1 To OssNumHeats(cS)
                ' As in AllSessionsClosed, only NotOpenedYet and Active heats keep the semi-final
                ' from counting as closed.
                If OssHS(cS, cH) = M14.HeatStatus.NotOpenedYet Or OssHS(cS, cH) = M14.HeatStatus.Active Then Return False
            Next

            Return True

        End Function

        Public Shared Function HeatHasNoPoints(ByVal cS As Integer, ByVal cH As Integer) As Boolean

            Dim cR As Integer
            Dim cL As Integer

            ' True when no race-and-line result of the heat has been entered. A heat with zero
            ' races or lines also gives True.
            For cR = 1 To OsxNumRaces(cS, cH)
                For cL = 1 To OssNumLines(cS, cH)
                    If OssRRE(cS, cH, cR, cL) <> "" Then Return False
                Next
            Next

            Return True

        End Function

        Public Shared Function HeatHasSomePoints(ByVal cS As Integer, ByVal cH As Integer) As Boolean

            Dim cR As Integer
            Dim cL As Integer
            Dim foundEmptyScore As Boolean = False
            Dim foundScore As Boolean = False

            For cR = 1 To OsxNumRaces(cS, cH)
                For cL = 1 To OssNumLines(cS, cH)
                    ' Records whether both empty and filled entries occur. The result is True only
                    ' for a partly scored heat, so a heat with no entries or with every entry
                    ' filled gives False.
                    If OssRRE(cS, cH, cR, cL) = "" Then foundEmptyScore = True
                    If OssRRE(cS, cH, cR, cL) <> "" Then foundScore = True
                Next
            Next

            If foundEmptyScore And foundScore Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Shared Function HeatHasAllPoints(ByVal cS As Integer, ByVal cH As Integer) As Boolean

            Dim cR As Integer
            Dim cL As Integer

            ' True when every race-and-line result of the heat is filled. Together with
            ' HeatHasNoPoints and HeatHasSomePoints, this sorts a non-empty heat into exactly one
            ' of the three states.
            For cR = 1 To OsxNumRaces(cS, cH)
                For cL = 1 To OssNumLines(cS, cH)
                    If OssRRE(cS, cH, cR, cL) = "" Then Return False
                Next
            Next

            Return True

        End Function

    End Class

End Module
