Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports BralaRa.General_Functions
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Form level variables"
    Dim TMPCallNum As Integer
    Dim xHScrollPos As Integer
    Dim xVScrollPos As Integer
    Dim cbox_TBeF() As System.Windows.Forms.ComboBox
    Dim lbl_TBeF() As System.Windows.Forms.Label
    Dim cbox_TBeF_ExecuteCode As Boolean
    Dim X7 As Integer
    Dim X8 As Integer
#End Region

    'Original
    Private Sub ResolveTBWithCB0(GroupStart As Integer, GroupSize As Integer, ByRef orgTeamName() As String, ByRef Done() As Boolean, orgNumXPos(,) As Integer)
        Dim i As Integer
        Dim k As Integer
        Dim NumXPos() As Integer
        Dim TeamName() As String
        Dim l As String
        Dim y As Integer
        Dim tmpTeamName() As String
        Dim tmpSeed As Integer
        Dim tmpTBF(,) As Integer
        Dim tmpDone() As Boolean
        Dim f As Integer
        Dim g As Integer

        TMPCallNum += 1

        l = "Call Number = " & CStr(TMPCallNum) & vbCrLf
        l = l & "Group Start = " & CStr(GroupStart) & vbCrLf
        l = l & "Group Size = " & CStr(GroupSize) & vbCrLf
        For i = 1 To GroupSize
            l = l & "Input TPI name (" & CStr(i) & ") = " & orgTeamName(i) & vbCrLf
            l = l & "Input Num " & CStr(TMPCallNum) & " Positions (" & CStr(i) & ") = " & CStr(orgNumXPos(1, i)) & vbCrLf & vbCrLf
        Next i

        y = 0
        k = GroupStart

        Dim CCount As Integer = orgNumXPos.GetUpperBound(0) 'The firs "upperbound" holds the numcolums - 1
        ReDim NumXPos(GroupSize)
        ReDim TeamName(GroupSize)
        ' The checks below read index GroupSize - 1, so at least two entries are needed; the
        ' message does not stop the run.
        If GroupSize < 2 Then MsgBox("Internal Error")
        For i = 1 To GroupSize
            TeamName(i) = orgTeamName(i)
            NumXPos(i) = orgNumXPos(1, i)
        Next i
        ' The checks below rely on CountBackSort leaving values in non-increasing order; a smaller
        ' value before a larger one reaches the error branch.
        CountBackSort(GroupSize, NumXPos, TeamName)
        'See if top two teams are complete
        For i = 1 To GroupSize - 1
            ' An entry is marked done only when it differs from both neighbours.
            If NumXPos(i) > NumXPos(i + 1) Then
                'Sort was straight
                If (i) = 1 Then
                    Done(i) = True
                Else
                    If NumXPos(i) < NumXPos(i - 1) Then
                        Done(i) = True
                    End If
                End If
            ElseIf NumXPos(i) = NumXPos(i + 1) Then
                If CCount > 1 Then
                    'Tied teams, see if they sort by next criteria
                    g = i
                    tmpSeed = 0

                    'Defines the amount of teams involved in TB
                    While i <= (GroupSize - 1) AndAlso NumXPos(i) = NumXPos(i + 1)
                        tmpSeed = tmpSeed + 1
                        ReDim Preserve tmpTeamName(tmpSeed)
                        tmpTeamName(tmpSeed) = TeamName(i)
                        'Increases "i" until the loop finishes
                        i = i + 1
                    End While
                    tmpSeed = tmpSeed + 1
                    ReDim Preserve tmpTeamName(tmpSeed)
                    tmpTeamName(tmpSeed) = TeamName(i)
                    ReDim tmpDone(tmpSeed)
                    ' Row 1 of the nested array holds the next criterion, so each recursion level
                    ' drops one criterion and recursion ends at CCount 1. For example, three
                    ' criterion rows give CCount 3, then 2, then 1.
                    ReDim tmpTBF(CCount - 1, tmpSeed)

                    'Defines NumXPos for next TB Level
                    For f = 1 To CCount - 1
                        For s As Integer = 1 To tmpSeed
                            ' FindLevelPos reads criterion f + 1 of each tied team from the
                            ' incoming arrays.
                            tmpTBF(f, s) = FindLevelPos(f + 1, tmpTeamName(s), orgTeamName, orgNumXPos)
                        Next s
                    Next f

                    ' The nested call reorders tmpTeamName in place and fills tmpDone for the tied
                    ' run.
                    ResolveTBWithCB0(g, tmpSeed, tmpTeamName, tmpDone, tmpTBF)

                    'Updates teamname and done with the TB sequence
                    k = 0
                    ' Writes the reordered tied run back over slots g onward at this level.
                    For m As Integer = g To g + tmpSeed - 1
                        k = k + 1
                        TeamName(m) = tmpTeamName(k)
                        Done(m) = tmpDone(k)
                    Next m
                Else
                    ' With no further criteria, the tie stays unresolved: neither entry is marked
                    ' done and the partner is skipped.
                    i = i + 1
                End If
            Else
                MsgBox("Count Back Internal ERROR 2", MsgBoxStyle.Critical, "Count Back Internal ERROR")
            End If
        Next i
        ' The loop stops before the last entry, so it is checked against its predecessor here.
        If NumXPos(GroupSize) < NumXPos(GroupSize - 1) Then
            Done(GroupSize) = True
        End If
        For i = 1 To GroupSize
            orgTeamName(i) = TeamName(i)
        Next i

    End Sub

    'Finds all teams with Same Score
    Private Sub CheckForTBeF(S As Integer, H As Integer,
                             ByRef OldSig As String, ByRef NewSig As String, ByRef tmpTBeFGroup() As Integer)
        If tp_FormsTestOSS Then Call LogActiveSubOSS(True, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, S, H)

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim tmpCount As Integer
        Dim tmpDone As Boolean = False
        Dim GroupNum As Integer

        Dim tmpTBeF() As Boolean = New Boolean(Comp.OssNumLines(S, H)) {}
        Dim tmpGroupSize As Integer = X7 + X8
        Dim tmpTBeFpos(Comp.OssNumLines(S, H)) As Integer
        Dim tmpTotal(Comp.OssNumLines(S, H)) As Double
        Dim tmpPosition(Comp.OssNumLines(S, H)) As Integer

        If Not Comp.isLastOverallSession(S) Then MsgBox("Invalid call to 'CheckForTBeF'! This is NOT an ending Final!")
        OldSig = ""
        ' OldSig and NewSig concatenate the group number of each line, so the caller can compare
        ' grouping before and after.
        For i = 1 To Comp.OssNumLines(S, H)
            OldSig = OldSig & GPC_StrToInt(Comp.TBeFGroup(H, i))
        Next i
        'Finds what tmpTeamName have the same total
        'Finds Total
        For j = 1 To Comp.OssNumLines(S, H)
            ' With a grand total, ties are judged on it instead of the session total.
            If Comp.hasGT(S) = False Then
                tmpTotal(j) = GPC_StrToDbl(Comp.OssTotal(S, H, j))
            Else
                tmpTotal(j) = GPC_StrToDbl(Comp.OssGT(S, H, j))
            End If
        Next j

        GroupNum = 0
        For i = 1 To Comp.OssNumLines(S, H)
            tmpTBeFGroup(i) = 0
        Next i

        'Compares TPI in order ie. tmpTeamName(k)'s Total to tmpTeamName(i)'s Total
        'Finds the amount of TPIs with similar score and also groups them
        For k = 1 To Comp.OssNumLines(S, H)
            tmpCount = 0
            If tmpTBeFGroup(k) = 0 Then
                For i = 1 To Comp.OssNumLines(S, H)
                    If tmpTotal(k) = tmpTotal(i) Then
                        'Counts how many teams were established as the same as tmpTeamName(k)
                        tmpCount = tmpCount + 1
                        Select Case tmpCount
                            Case 2
                                'Keeps Track of how many Groups have "counted" to 2 or more
                                GroupNum = GroupNum + 1
                                tmpTBeFGroup(k) = GroupNum
                                tmpTBeFGroup(i) = GroupNum
                            Case Is > 2
                                'Groups all other people who have the same score into the same group
                                tmpTBeFGroup(i) = GroupNum
                        End Select
                    End If
                Next i
            End If
        Next k

        NewSig = ""
        For i = 1 To Comp.OssNumLines(S, H)
            NewSig = NewSig & tmpTBeFGroup(i)
        Next i

        If tp_FormsTestOSS Then Call LogActiveSubOSS(False, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, S, H)
    End Sub

    Private Sub Handler_cbox_TBeF_SelectedIndexChanged(Sender As Object, e As EventArgs)
        ' The flag is set on Enter and cleared on Leave and here. So only one change per entry
        ' is handled, and the reverting assignment below does not re-enter this handler.
        If Not cbox_TBeF_ExecuteCode Then Exit Sub
        cbox_TBeF_ExecuteCode = False

        ' The combo box's Name holds its line index.
        Dim i As Integer = CInt(DirectCast(Sender, ComboBox).Name)
        Dim j As Integer
        Dim S As Integer = CurrentlyDisplayedSession
        Dim H As Integer = CurrentlyDisplayedHeat

        If (cbox_TBeF(i).Text <> "") Then
            Dim tmpPos As Integer = GPC_StrToInt(lbl_TBeF(i).Text)
            Dim tmpVal As Integer = GPC_StrToInt(cbox_TBeF(i).Text)
            For j = 1 To Comp.OssNumLines(S, H)
                ' Two lines clash only when their labels hold the same number and the same
                ' position is chosen. An empty choice skips the check, so clearing is always
                ' accepted.
                If i <> j And tmpPos = GPC_StrToInt(lbl_TBeF(j).Text) And tmpVal = GPC_StrToInt(cbox_TBeF(j).Text) Then
                    ' Restores the stored value and leaves without storing or saving.
                    cbox_TBeF(i).Text = Comp.TBeFPos(H, i)
                    MsgBox("The position " & tmpVal & " is already in use!")
                    Exit Sub
                End If
            Next j
        End If

        pnl_FormData.SuspendLayout()
        xHScrollPos = pnl_FormDataInfo.AutoScrollPosition.X
        xVScrollPos = pnl_FormDataInfo.AutoScrollPosition.Y

        Comp.TBeFPos(H, i) = cbox_TBeF(i).Text
        RegistrateTBeFUserInput()
        CheckTBeFColumns(S, H)
        ' AutoScrollPosition reads back negative offsets but is set with positive ones, hence
        ' Math.Abs.
        pnl_FormDataInfo.AutoScrollPosition = New System.Drawing.Point(Math.Abs(xHScrollPos), Math.Abs(xVScrollPos))
        pnl_FormData.ResumeLayout()
        WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub GetTBeFInfo(cS As Integer, cH As Integer, ByRef NonTBeFPopulated As Boolean, ByRef SomeTBeFPopulated As Boolean, ByRef AllTBeFPopulated As Boolean)
        Dim y As Integer

        If tpAutoTest Then
            If Not Comp.isLastOverallSession(cS) Then
                MsgBox("GetTBeFInfo is called. but this is not an Ending Final!", MsgBoxStyle.Critical, "Internal Error in GetTBeFInfo")
                If Not Comp.TBeF(cH) Then
                    MsgBox("GetTBeFInfo is called. but this Ending Final's heat has no TBeF!", MsgBoxStyle.Critical, "Internal Error in GetTBeFInfo")
                End If
            End If
        End If

        NonTBeFPopulated = True
        AllTBeFPopulated = True
        SomeTBeFPopulated = True
        For y = 1 To Comp.OssNumLines(cS, cH)
            If (GPC_StrToInt(Comp.TBeFGroup(cH, y)) > 0) Then
                If (Comp.TBeFPos(cH, y) <> "") Then NonTBeFPopulated = False
                If (Comp.TBeFPos(cH, y) = "") Then AllTBeFPopulated = False
            End If
        Next y
        ' SomeTBeFPopulated is True only when the grouped lines hold both filled and empty
        ' positions. With no grouped lines, Non and All both stay True.
        If (NonTBeFPopulated Or AllTBeFPopulated) Then SomeTBeFPopulated = False
    End Sub

    Private Sub CheckTBeFColumns(cS As Integer, cH As Integer)
        'It has a very limited function:
        '   If you add, delete, or rename a person AFTER you have resolved it with TBeF
        '       CheckTBeFColumnns will do all the easy stuff for you to fix the error.
        '       The rest you have to do yourself.

        Dim TBeFCount As Integer
        Dim i As Integer
        Dim j As Integer
        Dim TBeFGroupConnectToPosition() As Boolean 'Not TBeFGroup Group a, b c
        Dim TBeFGroupIsComplete() As Boolean 'All positions filled and no extra in
        Dim TBeFGroupEmpty() As Boolean 'No positions filled a, b c
        Dim TBeFPos(Comp.OssNumLines(cS, cH)) As String
        Dim TBeFGroup(Comp.OssNumLines(cS, cH)) As String
        Dim OSSPos(Comp.OssNumLines(cS, cH)) As String
        Dim TBeFGroupToFill As Integer
        Dim FillThisLine As Integer
        Dim ConnectToNumPos As Integer
        Dim m As Integer
        Dim n As Integer

        Dim NewOSSPos As Integer

        Dim NonTBeFPopulated As Boolean
        Dim SomeTBeFPopulated As Boolean
        Dim AllTBeFPopulated As Boolean

        If tpAutoTest Then
            If Not Comp.isLastOverallSession(cS) Then
                MsgBox("CheckTBeFColumns is called. but this is not an Ending Final!", MsgBoxStyle.Critical, "Internal Error in CheckTBeFColumns")
                If Not Comp.TBeF(cH) Then
                    MsgBox("CheckTBeFColumns is called. but this Ending Final's heat has no TBeF!", MsgBoxStyle.Critical, "Internal Error in CheckTBeFColumns")
                End If
            End If
        End If

        If (cS = CurrentlyDisplayedSession) And (cH = CurrentlyDisplayedHeat) Then Call GetTBeFInfo(cS, cH, SomeTBeFPopulated, AllTBeFPopulated, NonTBeFPopulated)
        Call FillInPositions(cS, cH)

        'TBeFGroupConnectToPosition(1)=True if all positions of Group "a" are filled in.
        'TBeFGroupEmpty(2)=True if positions filled in for Group "b" are empty
        TBeFCount = 0
        For n = 1 To Comp.OssNumLines(cS, cH)
            If GPC_StrToInt(Comp.TBeFGroup(cH, n)) > 0 Then
                If TBeFCount < GPC_StrToInt(Comp.TBeFGroup(cH, n)) Then TBeFCount = GPC_StrToInt(Comp.TBeFGroup(cH, n))
            End If
        Next n
        ReDim TBeFGroupConnectToPosition(TBeFCount)
        ReDim TBeFGroupEmpty(TBeFCount)
        ReDim TBeFGroupIsComplete(TBeFCount)

        For TBeFGroupToFill = 1 To TBeFCount
            TBeFGroupConnectToPosition(TBeFGroupToFill) = True
            TBeFGroupEmpty(TBeFGroupToFill) = True
            TBeFGroupIsComplete(TBeFGroupToFill) = True 'Actually not "known". Test done to disprove
            For m = 1 To Comp.OssNumLines(cS, cH)
                If GPC_StrToInt(Comp.TBeFGroup(cH, m)) = TBeFGroupToFill Then
                    For FillThisLine = 1 To Comp.OssNumLines(cS, cH)
                        If GPC_StrToInt(Comp.TBeFGroup(cH, FillThisLine)) = TBeFGroupToFill And Comp.TBeFPos(cH, FillThisLine) = "" Then
                            TBeFGroupConnectToPosition(TBeFGroupToFill) = False
                        End If
                        If GPC_StrToInt(Comp.TBeFGroup(cH, FillThisLine)) = TBeFGroupToFill And Not Comp.TBeFPos(cH, FillThisLine) = "" Then
                            TBeFGroupEmpty(TBeFGroupToFill) = False
                        End If
                    Next FillThisLine
                    ' IsComplete ends True only for a partly filled group, which the loop below
                    ' leaves alone.
                    If (TBeFGroupConnectToPosition(TBeFGroupToFill) Or TBeFGroupEmpty(TBeFGroupToFill)) Then TBeFGroupIsComplete(TBeFGroupToFill) = False
                End If
            Next m
        Next TBeFGroupToFill

        ' Later lookups read these copies, not Comp, so positions written below cannot feed back
        ' into the same run. The copies hold one index per line of the heat.
        For m = 1 To Comp.OssNumLines(cS, cH)
            TBeFPos(m) = Comp.TBeFPos(cH, m)
            TBeFGroup(m) = Comp.TBeFGroup(cH, m)
            OSSPos(m) = Comp.OssPos(cS, cH, m)
        Next m

        For TBeFGroupToFill = 1 To TBeFCount
            ' Only groups whose tie-break positions are all empty or all filled are changed;
            ' partly filled groups keep their current positions.
            If (Not TBeFGroupIsComplete(TBeFGroupToFill)) Then
                If (TBeFGroupEmpty(TBeFGroupToFill)) Then
                    'if the ending final positions that require TBeF to resolve are all empty:
                    '   Then ALL positions generated by that TBeF are also empty
                    For FillThisLine = 1 To Comp.OssNumLines(cS, cH)
                        ' Only lines with a numeric group entry are cleared.
                        If IsNumeric(Comp.TBeFGroup(cH, FillThisLine)) Then
                            If GPC_StrToInt(Comp.TBeFGroup(cH, FillThisLine)) = TBeFGroupToFill Then
                                Comp.OssPos(cS, cH, FillThisLine) = ""
                            End If
                        End If
                    Next FillThisLine
                Else
                    If (TBeFGroupConnectToPosition(TBeFGroupToFill)) Then
                        'if the ending final positions that require TBeF to resolve are all filled in:
                        '   the positions are given in TBeF order, starting from the line's position
                        For FillThisLine = 1 To Comp.OssNumLines(cS, cH)
                            ' Each member of the group hands out consecutive positions in
                            ' tie-break order, starting from that member's position in the
                            ' snapshot. For example, start 4 with tie-break entries 2, 1, 3 gives
                            ' 5, 4, 6. The pass repeats for every member, so the last member's
                            ' start decides the stored values.
                            If (CStr(TBeFGroupToFill) = TBeFGroup(FillThisLine)) Then
                                ConnectToNumPos = 1
                                ' CInt throws unless the snapshot position holds a number.
                                NewOSSPos = CInt(OSSPos(FillThisLine))
                                ' Each outer pass assigns at most one position, and numbering
                                ' stops at the first missing tie-break number. With entries 1 and
                                ' 3, only the line holding 1 gets a new position.
                                For i = 1 To Comp.OssNumLines(cS, cH)
                                    For j = 1 To Comp.OssNumLines(cS, cH)
                                        If (TBeFGroup(j) = CStr(TBeFGroupToFill)) And (TBeFPos(j) = CStr(ConnectToNumPos)) Then
                                            Comp.OssPos(cS, cH, j) = CStr(NewOSSPos)
                                            ConnectToNumPos = ConnectToNumPos + 1
                                            NewOSSPos = NewOSSPos + 1
                                            Exit For
                                        End If
                                    Next j
                                Next i
                            End If
                        Next FillThisLine
                    End If
                End If
            End If
        Next TBeFGroupToFill

        WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub Handler_cbox_TBF_GotFocus(Sender As Object, e As EventArgs)
        cbox_TBeF_ExecuteCode = True
    End Sub

    Private Sub Handler_cbox_TBF_LostFocus(Sender As Object, e As EventArgs)
        cbox_TBeF_ExecuteCode = False
    End Sub

End Class
