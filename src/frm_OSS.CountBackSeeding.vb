' Breaks ties by count back in a session's summary list, in the seeding list or in a sorted heat:
' units on equal scores are compared on how often each one took each place in the races counted.
' ExecuteCountBackSessionSeedingHeat reads the ordered units and their scores for the chosen kind
' and splits them into runs of equal neighbouring scores. It then counts, for every unit in a run,
' the place it reached in each race of the sessions in range. Each run's table goes to
' ResolveTBWithCB0, and the order that comes back is written into SesPreResUnitID,
' SesSeedingUnitID or M3b.Comp.OssDraw. A heat is then re-added and re-positioned, and
' M3.WriteCompFile is called; in auto-test mode a CountBackInfo text file and message boxes can
' also be produced.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TB0Type picks the list to reorder: "Session", "Seeding" or "Heat". cH is read only for
    ''' "Heat". Silent suppresses the no-groups and outcome message boxes, but not the
    ''' internal-error boxes or the folder-creation error.
    ''' </summary>
    Private Sub ExecuteCountBackSessionSeedingHeat(ByVal TB0Type As String, ByVal cS As Integer, ByVal cH As Integer, ByVal UpdateHeat As Boolean, ByVal Silent As Boolean)
        Dim nG, nH, nP, nTB0, nTotal, NumTiePos, NumTPI, posL, posR As Integer
        Dim Tops() As Double
        Dim Tied() As Boolean
        Dim arrNames() As String
        Dim crV As Single
        Dim AllResolved, RaceFound, GroupFound, TestOK As Boolean
        Dim iLineNum, iRaceNum, LineNum, x, y As Integer
        Dim x1, x2 As Integer
        Dim EndSession, StartSession As Integer

        Dim isInGroup(,) As String
        Dim TB0Name(,) As String
        Dim NumPos(,) As Double
        Dim arrData(,) As Integer
        Dim TotalsUsed(,,) As Integer
        Dim TotalsUsedNames(,,) As String
        Dim TB0GroupSizes() As Integer
        Dim iTot As Integer
        Dim IsInGroupTemp() As String

        Dim MinNumLines As Integer

        Dim MaxPossible As Integer
        Dim TextString As String
        Dim psw As System.IO.StreamWriter
        Dim vString As String

        ' Nothing happens when the tpTB0 setting is off, for totals-only competitions, or for
        ' sessions where isEF is true.
        If Not M12.tpTB0 Then Exit Sub
        If TB0Type <> "Session" And TB0Type <> "Seeding" And TB0Type <> "Heat" Then MsgBox("Internal Error. Invalied TB0Type!") : Exit Sub

        If M3b.Comp.TotalsOnly Then Exit Sub

        If TB0Type = "Session" Then
            If M3b.Comp.isEF(cS) Then Exit Sub
        End If
        If TB0Type = "Seeding" Then
            If M3b.Comp.DrawMode <> "Seeding" Then Exit Sub
            If M3b.Comp.isEF(cS) Then Exit Sub
            If M3b.Comp.isSemiFinal(cS) Or M3b.Comp.isFinal(cS) Then Exit Sub
            ' Seeding only reorders when the next session is neither OpenStarted nor Closed. The
            ' last session qualifies only when CFtoFinals is set.
            If M3b.Comp.SessionStatus(cS + 1) = "OpenStarted" Or M3b.Comp.SessionStatus(cS + 1) = "Closed" Then Exit Sub
            If Not M3b.Comp.isLastSession(cS) Then
            Else
                If Not M3b.Comp.CFtoFinals Then Exit Sub
            End If
        End If
        If TB0Type = "Heat" Then
            ' A heat is handled only once its status is ClosedSorted, so its draw order already
            ' follows its scores.
            If M3b.Comp.OssHS(cS, cH) <> HeatStatus.ClosedSorted Then Exit Sub
            If M3b.Comp.isEF(cS) Then Exit Sub ' this is extra proteaction
        End If

        ' Index 0 of arrNames and Tops is left unused, and positions run from 1 to NumTPI. The
        ' score used for each unit is OssGTorTotal for the session.
        If TB0Type = "Session" Then
            NumTPI = M3b.Comp.OssNumTPI(cS)
            ReDim arrNames(NumTPI) ' Create array with correct dimension
            Tops = New Double(NumTPI) {} ' Create array with correct dimension
            For x = 1 To NumTPI
                arrNames(x) = SesPreResUnitID(cS, x)
                Tops(x) = CDbl(M3b.Comp.OssGTorTotal(SesPreResUnitID(cS, x), cS))
            Next
        End If
        If TB0Type = "Seeding" Then
            NumTPI = M3b.Comp.OssNumTPI(cS)
            ReDim arrNames(NumTPI)
            Tops = New Double(NumTPI) {}  'Create array with correct dimension
            For x = 1 To NumTPI
                arrNames(x) = SesSeedingUnitID(x)
                Tops(x) = CDbl(M3b.Comp.OssGTorTotal(SesSeedingUnitID(x), cS))
            Next
        End If
        If TB0Type = "Heat" Then
            NumTPI = M3b.Comp.OssNumLines(cS, cH)
            ReDim arrNames(NumTPI)
            Tops = New Double(NumTPI) {}  'Create array with correct dimension
            For x = 1 To NumTPI
                arrNames(x) = M3b.Comp.OssDraw(cS, cH, x)
                ' With CFtoFinals, session 1 uses OssTotal and later sessions use OssGT. Without
                ' it, only a second double final uses OssGT.
                If M3b.Comp.CFtoFinals Then
                    If cS = 1 Then
                        Tops(x) = CDbl(M3b.Comp.OssTotal(arrNames(x), cS))
                    Else
                        Tops(x) = CDbl(M3b.Comp.OssGT(arrNames(x), cS))
                    End If
                Else
                    If M3b.Comp.isSecondDblFinal(cS) Then
                        Tops(x) = CDbl(M3b.Comp.OssGT(arrNames(x), cS))
                    Else
                        Tops(x) = CDbl(M3b.Comp.OssTotal(arrNames(x), cS))
                    End If
                End If
            Next
        End If
        ' Each tie group holds at least two units, so there are at most NumTPI/2 groups. That is
        ' why the first dimension is Ceiling(NumTPI / 2).
        ReDim TB0GroupSizes(NumTPI)
        TB0Name = New String(CInt(Math.Ceiling(NumTPI / 2)), NumTPI) {}
        NumPos = New Double(CInt(Math.Ceiling(NumTPI / 2)), NumTPI) {}
        isInGroup = New String(CInt(Math.Ceiling(NumTPI / 2)), NumTPI) {}
        iTot = 0
        ' Only neighbouring positions with equal scores form a group. Example: Tops 10,8,8,8,5,5
        ' gives group 1 at positions 2–4 (size 3) and group 2 at positions 5–6 (size 2).
        For LineNum = 1 To NumTPI - 1
            If Tops(LineNum) = Tops(LineNum + 1) Then
                TestOK = True
                posL = LineNum
                Do While LineNum <= NumTPI - 1
                    If Tops(LineNum) <> Tops(LineNum + 1) Then
                        Exit Do
                    End If
                    LineNum = LineNum + 1
                Loop
                ' LineNum is moved forward inside the For loop to the end of the run, so the
                ' following Next starts after the group.
                posR = LineNum
                iTot = iTot + 1
                TB0GroupSizes(iTot) = posR - posL + 1
                For y = 1 To TB0GroupSizes(iTot)
                    TB0Name(iTot, y) = arrNames(posL - 1 + y)
                    NumPos(iTot, y) = Tops(posL - 1 + y)
                    isInGroup(iTot, y) = ""
                Next
            End If
        Next
        ' The early exit when no groups exist only happens in auto-test mode and when not silent.
        ' Otherwise the method continues with iTot = 0.
        If Not Silent Then
            If M12.tpAutoTest = True Then
                If iTot = 0 Then
                    Select Case TB0Type
                        Case "Session", "Seeding"
                            MsgBox("No TB0 groups found for " & TB0Type & " (S" & cS & ").", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No TB0 groups found for " & TB0Type & " (S" & cS & ")")
                        Case "Heat"
                            MsgBox("No TB0 groups found for " & TB0Type & " (S" & cS & ",H" & cH & ").", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "No TB0 groups found for a Sorted " & TB0Type & " (S" & cS & " H" & cH & ")")
                    End Select
                    Exit Sub
                End If
            End If
        End If
        ' Races are counted from session 1 to cS. MinNumLines becomes the line count of the
        ' smallest heat in cS.
        If TB0Type = "Session" Then
            StartSession = 1
            EndSession = cS
            MinNumLines = 9999
            For nH = 1 To M3b.Comp.OssNumHeats(cS) ' Computes Session(s) with the fewest number of Lines.
                If MinNumLines > M3b.Comp.OssNumLines(cS, nH) Then
                    MinNumLines = M3b.Comp.OssNumLines(cS, nH)
                End If
            Next

        End If
        If TB0Type = "Seeding" Then
            StartSession = 1
            EndSession = cS
            MinNumLines = 9999
            For nH = 1 To M3b.Comp.OssNumHeats(cS) ' Computes Session(s) with the fewest number of Lines.
                If MinNumLines > M3b.Comp.OssNumLines(cS, nH) Then
                    MinNumLines = M3b.Comp.OssNumLines(cS, nH)
                End If
            Next
        End If
        ' For a heat, earlier sessions count only when CFtoFinals is set. The comparison covers as
        ' many places as this heat has lines.
        If TB0Type = "Heat" Then
            If M3b.Comp.CFtoFinals Then
                StartSession = 1
            Else
                StartSession = cS
            End If
            EndSession = cS
            MinNumLines = M3b.Comp.OssNumLines(cS, cH)
        End If
        Dim nTotals As New System.Collections.ArrayList
        AllResolved = True
        ' TotalsUsed(group, member, place) counts the races in which that member finished in that
        ' place. Its size comes from MaxUsedLines, not from the heats in play.
        ReDim TotalsUsed(iTot, isInGroup.GetUpperBound(1), MaxUsedLines)
        ReDim TotalsUsedNames(iTot, isInGroup.GetUpperBound(1), MaxUsedLines)
        MaxPossible = 0
        ' For each tied unit, and for each session in range, the unit is located in the draw. posL
        ' is its heat and posR is its line. Then every race of that heat is scored.
        For nTB0 = 1 To iTot
            For x1 = 1 To TB0GroupSizes(nTB0)
                For x2 = StartSession To EndSession
                    RaceFound = False
                    For LineNum = 1 To M3b.Comp.OssNumHeats(x2)
                        For iLineNum = 1 To M3b.Comp.OssNumLines(x2, LineNum)
                            If TB0Name(nTB0, x1) = M3b.Comp.OssDraw(x2, LineNum, iLineNum) Then
                                posL = LineNum
                                posR = iLineNum
                                RaceFound = True
                            End If
                            If RaceFound Then Exit For
                        Next
                        If RaceFound Then Exit For
                    Next
                    ' MaxPossible counts races only while handling the first member of the first
                    ' group, so it equals the number of races the whole range covers.
                    For iRaceNum = 1 To M3b.Comp.OsxNumRaces(x2, posL)
                        If nTB0 = 1 And x1 = 1 Then
                            MaxPossible = MaxPossible + 1
                        End If
                        ' crV is this unit's result in the race. nTotals collects every line's
                        ' result for that same race.
                        crV = M4.GPC_StrToSng(M3b.Comp.OssRRE(x2, posL, iRaceNum, posR))
                        nTotals.Clear()
                        ' The 999 placeholder takes index 0 after the descending sort. This makes
                        ' the list index equal to the finishing place.
                        nTotals.Add(999.0F)
                        For i As Integer = 1 To M3b.Comp.OssNumLines(x2, posL)
                            nTotals.Add(M4.GPC_StrToSng(M3b.Comp.OssRRE(x2, posL, iRaceNum, i)))
                        Next
                        nTotals.Sort()            ' Sort the totals, lowest score first
                        nTotals.Reverse()         ' Sort the totals, highest score first. It also Totals=999 at the top
                        ' The first match gives the best place among equal results. Example:
                        ' results 3,5,5,1 sort to 999,5,5,3,1, so both 5s count as place 1 and the
                        ' 3 counts as place 3.
                        For NumTiePos = 1 To M3b.Comp.OssNumLines(x2, posL)
                            If crV = CSng(nTotals.Item(NumTiePos)) Then
                                TotalsUsed(nTB0, x1, NumTiePos) = TotalsUsed(nTB0, x1, NumTiePos) + 1
                                Exit For
                            End If
                        Next
                    Next

                Next
            Next
        Next

        LineNum = 1
        ' Only in auto-test with tp_PrintCountBackInfo set, a readable dump of the tallies is
        ' written to the print folder.
        If M12.tpAutoTest = True Then
            If M12.tp_PrintCountBackInfo = True Then
                Dim s1 As String
                Try
                    Using sr As New System.IO.StreamReader("D:\AutoTestTemp\OSSupdate.txt")
                        s1 = sr.ReadLine()
                    End Using
                Catch ex As Exception

                End Try
                Try
                    System.IO.Directory.CreateDirectory(M12.spFullPrintFolderName)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                Dim namefound As Boolean = False
                Dim x5 As Integer = 0

                ' The version number x5 is increased until it gives a file name that doesn't exist
                ' yet, so earlier dumps for the same session or heat are kept.
                Do Until namefound = True
                    x5 = x5 + 1
                    If TB0Type = "Session" Or TB0Type = "Seeding" Then
                        TextString = M12.spFullPrintFolderName & "CountBackInfo0_" & TB0Type & "_s" & cS & "_v" & x5 & ".txt"
                    ElseIf TB0Type = "Heat" Then
                        TextString = M12.spFullPrintFolderName & "CountBackInfo0_" & TB0Type & "_s" & cS & "_h" & cH & "_v" & x5 & ".txt"
                    End If
                    Dim Finfo As New System.IO.FileInfo(TextString)
                    If Not Finfo.Exists Then namefound = True
                Loop

                psw = System.IO.File.CreateText(TextString)
                If TB0Type = "Session" Or TB0Type = "Seeding" Then
                    psw.WriteLine("This is CountBackInfo (" & TB0Type & ") for Session " & cS & ".")
                End If
                If TB0Type = "Heat" Then
                    psw.WriteLine("This is CountBackInfo (" & TB0Type & ") for Session " & cS & ", Heat " & cH & ".")
                End If
                If iTot > 0 Then
                    psw.WriteLine(vbCrLf & "Start Session = " & CStr(StartSession) & ", EndSession = " & CStr(EndSession) & ".")
                    psw.WriteLine(vbCrLf & "Total number of Races used = " & CStr(MaxPossible) & ".")
                    psw.WriteLine(vbCrLf & "Number of Lines that will be used = " & CStr(MinNumLines))
                Else
                    psw.WriteLine(vbCrLf & "There was no TB0 info for this Session/Seeding/Heat.")
                End If
                ' Every place up to the upper bound of TotalsUsed is printed, including places
                ' beyond MinNumLines.
                nG = TotalsUsed.GetUpperBound(2)

                For nTB0 = 1 To iTot
                    psw.WriteLine("")
                    psw.WriteLine("")
                    psw.WriteLine("**********************************************************")
                    psw.WriteLine("TB0 group " & nTB0 & ":")
                    For nP = 1 To TB0GroupSizes(nTB0)
                        psw.WriteLine("")
                        psw.WriteLine("  " & M3b.Comp.UnitName(TB0Name(nTB0, nP)) & ":")
                        For NumTiePos = 1 To nG
                            psw.WriteLine("    Number of " & NumTiePos & ". positions = " & CStr(TotalsUsed(nTB0, nP, NumTiePos)))
                        Next
                    Next
                Next
                psw.Close()


            End If

        End If

        ' Only places 1 to MinNumLines are compared, so places that smaller heats cannot produce
        ' don't decide the order.
        y = MinNumLines
        For nTB0 = 1 To iTot
            ReDim IsInGroupTemp(TB0GroupSizes(nTB0)) ' Create array with correct dimension
            For LineNum = 1 To TB0GroupSizes(nTB0)
                IsInGroupTemp(LineNum) = TB0Name(nTB0, LineNum)
            Next
            ReDim Tied(TB0GroupSizes(nTB0))
            ' arrData is indexed as (place, member). Row x holds each member's count of place-x
            ' finishes.
            ReDim arrData(y, TB0GroupSizes(nTB0))
            For x = 1 To y
                For posL = 1 To TB0GroupSizes(nTB0)
                    arrData(x, posL) = TotalsUsed(nTB0, posL, x)
                Next
            Next
            ' ResolveTBWithCB0 works on IsInGroupTemp and Tied. The names are read back from
            ' IsInGroupTemp as the group's new order.
            ResolveTBWithCB0(1, TB0GroupSizes(nTB0), IsInGroupTemp, Tied, arrData)
            ' For a member whose Tied flag is set, isInGroup stores its index as text. For any
            ' other member it stores an empty string.
            For LineNum = 1 To TB0GroupSizes(nTB0)
                If Tied(LineNum) Then
                    isInGroup(nTB0, LineNum) = CStr(LineNum)
                Else
                    isInGroup(nTB0, LineNum) = ""
                End If
                TB0Name(nTB0, LineNum) = IsInGroupTemp(LineNum)
            Next

            ' Any member whose Tied flag is false clears AllResolved, and that selects the failure
            ' message shown later.
            For LineNum = 1 To TB0GroupSizes(nTB0)
                If Not Tied(LineNum) Then
                    AllResolved = False
                End If
            Next
        Next


        ' Update SesPreResUnitID() or M3b.Comp.OssDraw() according to the new order found in TB0Name()
        nTotal = 1

        ' Groups were found in order of position, so scanning positions from the top meets group
        ' nTotal before any later group. A match on any member marks the start of that group's
        ' block.
        For LineNum = 1 To NumTPI
            GroupFound = False
            For x = 1 To TB0GroupSizes(nTotal)
                Select Case TB0Type
                    Case "Session"
                        If TB0Name(nTotal, x) = SesPreResUnitID(cS, LineNum) Then GroupFound = True
                    Case "Seeding"
                        If TB0Name(nTotal, x) = SesSeedingUnitID(LineNum) Then GroupFound = True
                    Case "Heat"
                        If TB0Name(nTotal, x) = M3b.Comp.OssDraw(cS, cH, LineNum) Then GroupFound = True
                    Case Else
                        MsgBox("Internal Error!")
                End Select
            Next
            ' The group's new order overwrites the block of positions it already occupied. Units
            ' outside tie groups keep their places.
            If GroupFound Then
                y = 0
                For x = LineNum To TB0GroupSizes(nTotal) + LineNum - 1
                    y = y + 1
                    Select Case TB0Type
                        Case "Session"
                            TestOK = False
                            x1 = 0
                            Do Until TestOK
                                x1 = x1 + 1
                                If TB0Name(nTotal, y) = arrNames(x1) Then TestOK = True
                            Loop
                            ' For "Session" and "Heat", the new order is written straight into the
                            ' live unit list or draw of session cS.
                            SesPreResUnitID(cS, x) = TB0Name(nTotal, y)
                        Case "Seeding"
                            SesSeedingUnitID(x) = TB0Name(nTotal, y)
                        Case "Heat"
                            TestOK = False
                            x1 = 0
                            Do Until TestOK
                                x1 = x1 + 1
                                If TB0Name(nTotal, y) = arrNames(x1) Then TestOK = True
                            Loop
                            M3b.Comp.OssDraw(cS, cH, x) = TB0Name(nTotal, y)
                            For iRaceNum = 1 To M3b.Comp.OsxNumRaces(cS, cH)
                            Next
                        Case Else
                            MsgBox("Internal Error!")
                    End Select

                Next
                nTotal = nTotal + 1
                LineNum = y
            End If
        Next

        ' The heat's draw order changed, so each line is passed to AddUpOneLine with "Both", and
        ' then FillInPositions runs for the heat.
        If TB0Type = "Heat" Then
            For x = 1 To NumTPI
                AddUpOneLine(cS, cH, x, "Both")
            Next
            FillInPositions(cS, cH)
        End If
        ' The outcome messages appear only in auto-test mode, when not silent and when at least
        ' one tie group existed. A second box follows if AllResolved was cleared.
        If Not Silent Then
            If iTot > 0 Then
                If M12.tpAutoTest = True Then
                    If TB0Type = "Session" Then
                        TextString = "Automatic Count Back Resolving for Session (S" & CStr(cS) & ")"
                        vString = "The summary results for this session contained some participants that had the same points." & vbCrLf & vbCrLf
                        Dim vString3 As String = "This has been resolved using Count Back."
                        MsgBox(vString & vString3, MsgBoxStyle.OkOnly, TextString)
                        If Not AllResolved Then
                            TextString = "Automatic Count Back Failed for Session (S" & cS & ")"
                            vString = "The summary results for this session contained some participants that had the same points." & vbCrLf & vbCrLf
                            Dim vString2A As String = "Count Back was not able to resolve all issues." & vbCrLf & vbCrLf
                            Dim vString3B As String = "Failed issues was resolved using a random draw."
                            MsgBox(vString & vString2A & vString3B, MsgBoxStyle.OkOnly, TextString)
                        End If
                    End If
                    If TB0Type = "Seeding" Then
                        TextString = "Automatic Count Back Resolving for Seeding (S" & CStr(cS) & ")"
                        vString = "The sorted results for this session used for determining the sequence and population for the next session contained some participants that had the same points." & vbCrLf & vbCrLf
                        Dim vString3 As String = "This has been resolved using Count Back."
                        MsgBox(vString & vString3, MsgBoxStyle.OkOnly, TextString)
                        If Not AllResolved Then
                            TextString = "Automatic Count Back Failed for Seeding (S" & cS & ")"
                            vString = "The sorted results for this session contained some participants that had the same points." & vbCrLf & vbCrLf
                            Dim vString2A As String = "Count Back was not able to resolve all issues." & vbCrLf & vbCrLf
                            Dim vString3B As String = "Failed issues was resolved using a random draw."
                            MsgBox(vString & vString2A & vString3B, MsgBoxStyle.OkOnly, TextString)
                        End If
                    End If

                    If TB0Type = "Heat" Then
                        TextString = "Automatic Count Back Resolving for a Sorted Heat (S" & CStr(cS) & " H" & CStr(cH) & ")"
                        vString = "The sorted results for this heat contained some participants that had the same points." & vbCrLf & vbCrLf
                        Dim vString3 As String = "This has been resolved using Count Back."
                        MsgBox(vString & vString3, MsgBoxStyle.OkOnly, TextString)
                        If Not AllResolved Then
                            TextString = "Automatic Count Back Failed for a Sorted Heat (S" & CStr(cS) & " H" & CStr(cH) & ")"
                            vString = "The sorted results for this heat contained some participants that had the same points." & vbCrLf & vbCrLf
                            Dim vString2A As String = "Count Back was not able to resolve all issues." & vbCrLf & vbCrLf
                            Dim vString3B As String = "Failed issues was resolved using a random draw."
                            MsgBox(vString & vString2A & vString3B, MsgBoxStyle.OkOnly, TextString)
                        End If
                    End If
                End If
            End If
        End If

        ' This is reached on every path that passes the guards and the no-groups exit, so it runs
        ' even when no order changed.
        M3.WriteCompFile(M12.sp_CompFileName)

    End Sub

End Class
