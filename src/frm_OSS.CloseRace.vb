Imports BralaRa.M14
Imports BralaRa.M3b.Comp
Imports Excel = Microsoft.Office.Interop.Excel

Partial Class frm_OSS
    Inherits System.Windows.Forms.Form

    Private xbtn_TestFill1Race() As Button
    Private xbtn_TestFillAllRaces() As Button
    Private xbtn_TestCloseHeat() As Button

    Private btn_CloseTotals As Button

    Private Sub Handler_btn_CloseRace_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim ImidiateClose As Boolean = True 'Do not change!!
        Dim SortName As String
        Dim teString() As String
        Dim PointsOrPositions As String

        Dim A As Integer
        Dim L As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim TestValue As Boolean
        Dim checkArray() As Double
        Dim HighestBP As Boolean
        Dim msgTitle As String
        Dim msgPart1 As String
        Dim msgPart2 As String
        Dim msgPart3 As String
        Dim msgPart4 As String
        Dim NewLine As Integer
        Dim result As DialogResult

        SortName = CType(Sender, Button).Name
        teString = SortName.Split(".")
        ' The race column number is the part of the button name before the first ".", so a name
        ' starting "3." closes race column 3. Option Strict Off converts the string to Integer
        ' here.
        A = teString(0)

        'Determine the largest number of lines for this race:
        i = CurrentlyDisplayedSession 'LastOpenedSession
        L = CurrentlyDisplayedHeat 'LastOpenedHeat
        j = 0
        ' For a session or semi-final, j becomes the largest line count of any heat in the
        ' session, so smaller heats are scored against the largest heat. For example, with heats
        ' of 6 and 4 lines, the 4-line heat expects 6, 5, 4, 3. In a final only the current heat's
        ' line count is used.
        If (isSession(i) Or isSemiFinal(i)) Then
            'A session/semi-final
            For k = 1 To OssNumHeats(i)
                If j < OssNumLines(i, k) Then
                    j = OssNumLines(i, k)
                End If
            Next
        ElseIf isFinal(i) Then
            'A final
            j = OssNumLines(i, L)
        Else
            MsgBox("Internal Error in  WhatSessionIsIt5")
        End If

        'verify that all entries are made (cannot use Funktion HeatHasAllPoints , since all is made in string format in OSS)
        If PosMode = False Then
            ' In points mode every box of this race column must be non-empty before anything else
            ' is checked. Focus goes to the first empty box.
            TestValue = True
            'Check all input boxes to see if one or more is left empty
            For k = 1 To OssNumLines(i, L)
                If tbox_RRE(A, k).Text = "" Then
                    TestValue = False
                End If
            Next
            If TestValue = False Then
                MessageBox.Show("Please fill in all points for this race before closing the race.", "Points are missing.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                For k = 1 To OssNumLines(i, L)
                    If tbox_RRE(A, k).Text = "" Then
                        tbox_RRE(A, k).Focus()
                        Exit Sub
                    End If
                Next
                Exit Sub 'Mandatory to prevent further code execution. No change!
            End If

            'Do not perform the below check of entered points if the OSS Test mode is On
            If OSSTestMode = False Then
                'Verify that the referee points really is a corrct points sequence:
                ReDim checkArray(OssNumLines(i, L))
                HighestBP = False
                ' The 9999 in slot 0 is larger than any expected point value, so after the
                ' descending sort it stays at index 0 and the entries occupy 1..n. For example,
                ' entries 3,1,2 give [9999,3,1,2], which sorts to [1,2,3,9999] and reverses to
                ' [9999,3,2,1].
                checkArray(0) = 9999
                For k = 1 To OssNumLines(i, L)
                    checkArray(k) = CType(OssRRE(i, L, A, k), Double)
                Next
                Array.Sort(checkArray)
                Array.Reverse(checkArray)
                For k = 1 To OssNumLines(i, L)
                    ' The k-th highest entry must equal j-k+1. With j=6 and 6 lines that is
                    ' 6,5,4,3,2,1 in any order. A mismatch only warns, and OK keeps the points as
                    ' entered.
                    If checkArray(k) <> (j - (k - 1)) Then
                        HighestBP = True
                    End If
                Next
                If HighestBP Then
                    'BillingPoints highest value is not consistent.
                    msgTitle = "Invalid points?"
                    msgPart1 = "Are all points properly filled in?" & ControlChars.CrLf & ControlChars.CrLf
                    msgPart2 = "Some or all of the points for this race does not correspond to the normal rules for how points should be given." & ControlChars.CrLf & ControlChars.CrLf
                    msgPart3 = "Points for this race should normally be: "
                    For k = 1 To OssNumLines(i, L)
                        msgPart3 = msgPart3 & CType((j - (k - 1)), String)
                        If k < OssNumLines(i, L) Then
                            msgPart3 = msgPart3 & ", "
                        End If
                    Next
                    msgPart3 = msgPart3 & " in a random sequence, but they are not." & ControlChars.CrLf & ControlChars.CrLf
                    msgPart4 = "Press OK to accept the points or CANCEL to revert and correct them."
                    result = MessageBox.Show(msgPart1 & msgPart2 & msgPart3 & msgPart4, msgTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                    If result = DialogResult.Cancel Then
                        Exit Sub 'Mandatory to prevent further code execution. No change!
                    End If
                End If
            End If

        ElseIf PosMode = True Then
            'Position mode:
            NewLine = 9999
            Dim CheckArray2(OssNumLines(i, L)) As Integer
            Dim PositionSeqFail As Boolean
            Dim Prev As Integer
            Dim LastEquivFound As Boolean
            Dim EquivPosDetected As Boolean
            Dim EmptyPosDetected As Boolean
            Dim msgPart5 As String
            Dim TestAns As Integer

            'Sort the array in assending order (but not necessarily starting with a '1')
            CheckArray2(0) = 0
            'Insert an unrealistic vaue for the empty positions in order to to disturb the sorting.
            'Then later test if all positions are unrealisticly high values!?
            For k = 1 To OssNumLines(i, L)
                If OssRRE(i, L, A, k) = "" Then
                    ' Empty positions become 9999, so they sort to the end and can be recognised
                    ' afterwards by that value.
                    CheckArray2(k) = NewLine
                Else
                    CheckArray2(k) = CType(OssRRE(i, L, A, k), Integer)
                End If
            Next
            Array.Sort(CheckArray2)

            'Test A: If all positions are the high unrealistic values, eg. all are empty:
            TestValue = True
            For k = 1 To OssNumLines(i, L)
                If CheckArray2(k) <> NewLine Then
                    TestValue = False
                End If
            Next
            If TestValue = True Then
                msgTitle = "All Positions Empty"
                msgPart1 = "All positions are empty." & ControlChars.CrLf & ControlChars.CrLf
                msgPart2 = "This is not legal and must be corrected before closing the race." & ControlChars.CrLf & ControlChars.CrLf
                msgPart3 = "If your intention is to enter 0 – zero points for all lines then you must disable the 'Position Mode' and then enter ‘0’ points for all the lines in that race before closing the race." & ControlChars.CrLf & ControlChars.CrLf
                msgPart4 = "After the race has been closed you may re-enable the 'Position Mode' again for the next race." & ControlChars.CrLf & ControlChars.CrLf
                msgPart5 = "Please refer to the documentation, (Main menu, Help – View Documentation), chapter. 'Position Mode' for further information."
                MessageBox.Show(msgPart1 & msgPart2 & msgPart3 & msgPart4 & msgPart5, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                tbox_RRE(A, 1).Focus() 'Just to put the focus somewhere in order to trigger the LostFocus event.
                Exit Sub
            End If

            'Test B1: Sequence starts from 1 and positions range continuesly from last line to first lines. (except for disqulifications resulting in empty positon values!?)
            PositionSeqFail = False
            EquivPosDetected = False
            EmptyPosDetected = False
            ' Walks the sorted positions, where index k should hold position k. One run of equal
            ' values, detected as value k-1, is let through here, and 9999 blanks are skipped. For
            ' example, 1,2,2,4 passes this test, while 1,2,2,3 fails at the 3.
            If CheckArray2(1) = 1 Then
                For k = 1 To OssNumLines(i, L)
                    If CheckArray2(k) = k Then
                        LastEquivFound = False
                        Prev = 0
                    ElseIf LastEquivFound = False And CheckArray2(k) = (k - 1) Then
                        LastEquivFound = True
                        Prev = k - 1
                    ElseIf CheckArray2(k) = Prev Then
                        TestAns = 0 'do nothing
                    ElseIf CheckArray2(k) = NewLine Then
                        TestAns = 0 'do nothing
                    Else
                        PositionSeqFail = True
                        Exit For
                    End If
                Next
            Else
                PositionSeqFail = True
            End If
            If PositionSeqFail = True Then
                msgTitle = "Invalid Positions"
                msgPart1 = "You have entered positions that are not consistent." & ControlChars.CrLf & ControlChars.CrLf
                msgPart2 = "This is not legal and must be corrected before closing the race." & ControlChars.CrLf & ControlChars.CrLf
                msgPart3 = "Positions must start from 1 and increase by 1. Disqualifications must be entered as blank/empty values." & ControlChars.CrLf & ControlChars.CrLf
                msgPart4 = "Please refer to the documentation, (Main menu, Help – View Documentation), chapter. 'Position Mode' for further information."
                MessageBox.Show(msgPart1 & msgPart2 & msgPart3 & msgPart4, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                tbox_RRE(A, 1).Focus()
                Exit Sub
            End If

            'Test C: Test for Equivalent Positions:
            For k = 2 To OssNumLines(i, L)
                If CheckArray2(k) = (k - 1) Then
                    EquivPosDetected = True
                    Exit For
                End If
            Next
            If EquivPosDetected = True Then
                msgTitle = "Equal Positions"
                msgPart1 = "You have entered two or more equal positions." & ControlChars.CrLf & ControlChars.CrLf
                msgPart2 = "This is not legal and must be corrected before closing the race." & ControlChars.CrLf & ControlChars.CrLf
                msgPart3 = "If your intention is to enter split points because two or more riders passed the finishing line simultaneously then you must disable the 'Position Mode' and then enter the actual points for all the lines in that race before closing the race." & ControlChars.CrLf & ControlChars.CrLf
                msgPart4 = "After the race has been closed you may re-enable the 'Position Mode' again for the next race."
                MessageBox.Show(msgPart1 & msgPart2 & msgPart3 & msgPart4, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                tbox_RRE(A, 1).Focus()
                Exit Sub
            End If

            'Test D: If empty positins are inserted:
            For k = 1 To OssNumLines(i, L)
                If CheckArray2(k) = NewLine Then
                    EmptyPosDetected = True
                    Exit For
                End If
            Next
            If EmptyPosDetected = True Then
                msgTitle = "Empty Positions"
                msgPart1 = "You have entered one or more empty positions." & ControlChars.CrLf & ControlChars.CrLf
                msgPart2 = "If you proceed, these empty positions will be interpreted as disqualifications and converted to 0 – zero points." & ControlChars.CrLf & ControlChars.CrLf
                msgPart4 = "Press OK to accept the empty positions as disqualifications, or CANCEL to revert and correct them."
                result = MessageBox.Show(msgPart1 & msgPart2 & msgPart4, msgTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If result = DialogResult.Cancel Then
                    tbox_RRE(A, 1).Focus()
                    Exit Sub 'Mandatory to prevent further code execution. No change!
                End If
            End If
        End If

        'Prepare part of message regarding reference to points or positions.
        PointsOrPositions = "points"
        If PosMode Then
            PointsOrPositions = "positions"
        End If
        ' Test mode skips the referee confirmation. Positions are converted to points only after
        ' this dialog, so Cancel leaves the entered positions untouched.
        If OSSTestMode = False Then
            result = MessageBox.Show("Are all " & PointsOrPositions & " approved by the referee?" & ControlChars.CrLf & ControlChars.CrLf & "You should not close any race unless the referee have approved it." & ControlChars.CrLf & ControlChars.CrLf & "If you need to make changes to this race after it has been closed, you need to do so using the button ’Score Sheet Corrections’." & ControlChars.CrLf & ControlChars.CrLf & "Press OK to close this race now or CANCEL to close it later.", "Closing the race", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If result = DialogResult.Cancel Then
                Exit Sub 'Mandatory to prevent further code execution. No change!
            End If
        End If

        If PosMode Then
            'Insert the correct billing point values to RRE string array.
            For k = 1 To OssNumLines(i, L)
                If tbox_RRE(A, k).Text <> "" Then
                    ' Position p becomes j-p+1 points, and the box text is overwritten with the
                    ' points. With j=6, position 1 gives 6 and position 4 gives 3. A blank becomes
                    ' "0".
                    OssRRE(i, L, A, k) = (j - CType(tbox_RRE(A, k).Text, Integer) + 1).ToString
                    tbox_RRE(A, k).Text = OssRRE(i, L, A, k)
                Else
                    tbox_RRE(A, k).Text = "0"
                    OssRRE(i, L, A, k) = "0"
                End If
            Next
        End If

        CloseRaceOrPP("Race", A)
        WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub Handler_btn_CloseTotals_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim ImidiateClose As Boolean = True 'Do not change!
        Dim i As Integer
        Dim L As Integer
        Dim j As Integer
        ' Here L holds the session and i the heat, the reverse of the other handlers. OssNumLines
        ' is still called as (session, heat).
        L = CurrentlyDisplayedSession
        i = CurrentlyDisplayedHeat
        'verify that all entries are made (cannot use Funktion HeatHasAllPoints , since all is made in string format in OSS)
        ImidiateClose = True
        For j = 1 To OssNumLines(L, i)
            If tbox_TRRE(j).Text = "" Then
                ImidiateClose = False
            End If
        Next
        If ImidiateClose = False Then
            MessageBox.Show("Please fill in all points for this Totals column before closing.", "Points are missing.", MessageBoxButtons.OK, MessageBoxIcon.Error)

            For j = 1 To OssNumLines(L, i)
                If tbox_TRRE(j).Text = "" Then
                    tbox_TRRE(j).Focus()
                    Exit Sub 'Mandatory to prevent further code execution. No change!
                End If
            Next
            Exit Sub 'Mandatory to prevent further code execution. No change!
        End If

        'Do not ask for confirmation if the OSS Test mode is On
        If OSSTestMode = False Then
            Dim msgTitle As String
            Dim msgPart1 As String
            Dim msgPart2 As String
            Dim msgPart3 As String
            Dim msgPart4 As String
            Dim result As DialogResult

            msgTitle = "Closing All Races"
            msgPart1 = "Are all points for 'All Races' approved by the referee?" & ControlChars.CrLf & ControlChars.CrLf
            msgPart2 = "You should not close 'All Races' unless the referee have approved it." & ControlChars.CrLf & ControlChars.CrLf
            msgPart3 = "If you need to make changes to this heat after it has been closed, you need to do so using the button ’Score Sheet Corrections’." & ControlChars.CrLf & ControlChars.CrLf
            msgPart4 = "Press OK to close 'All Races' now or CANCEL to close them later."
            result = MessageBox.Show(msgPart1 & msgPart2 & msgPart3 & msgPart4, msgTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If result = DialogResult.Cancel Then
                Exit Sub 'Mandatory to prevent further code execution. No change!
            End If
        End If

        ' Totals passes race 0. CloseRaceOrPP saves the comp file, so this handler does not call
        ' WriteCompFile itself.
        CloseRaceOrPP("Totals", 0)
    End Sub

    Private Sub CloseRaceOrPP(ByVal ColumnType As String, ByVal cR As Integer)

        Dim L As Integer
        Dim i As Integer
        Dim h As Integer

        Dim j As Integer
        Dim RetValue As Integer

        Dim FinalGroupHighest As String
        Dim FinalGroupNext As String
        Dim SortArray() As Integer
        Dim lastScroll As Integer


        ' An unknown column type only shows a message. Execution continues with the close.
        If ColumnType <> "Race" And ColumnType <> "PP" And ColumnType <> "Totals" Then
            MsgBox("Internal Error!")
        End If

        i = CurrentlyDisplayedSession
        L = CurrentlyDisplayedHeat

        'Save the current scroll coordinates for this form, before we close this race.
        'We do this in order for this form to nicely scroll to the left when the racecolumn is closed
        'and the form is kept updated with color schemes.
        Dim location As Point
        ' AutoScrollPosition reads back negative offsets but is set with positive ones, hence the
        ' Math.Abs when restoring it below.
        location = pnl_FormDataInfo.AutoScrollPosition()
        lastScroll = location.X

        'Carry out the billing point addition for all lines of this Race
        For j = 1 To OssNumLines(i, L)
            AddUpOneLine(i, L, j, "Both")
        Next

        FillInPositions(i, L)

        ' This runs before SetRaceColumnClose below marks the race closed. Moving it past that
        ' call changes which open race it reports.
        RetValue = OpenRaceNum2(i, L)
        'IF OPEN RACE = 1 THEN SEND UPDATED POINT-LIST TO WIDESCREEN(For all heats in this session).
        If RetValue = 1 AndAlso OSSAutoUploadMode Then
            AutoUpdateWideScreen(True)
        End If

        AutoUploadCurrentHeat(i, L)

        ' SetRaceColumnClose runs only for "Race". "Totals" closes every race through OssRS below
        ' instead.
        If ColumnType = "Race" Then SetRaceColumnClose(i, L, cR, True) 'need to set the race to closed if user is doing close during test-fill.

        If ColumnType = "Totals" Then
            ' Closing totals locks every totals box: read-only, out of the tab order and in the
            ' closed colour.
            For j = 1 To OssNumLines(i, L)
                tbox_TRRE(j).ReadOnly = True
                tbox_TRRE(j).TabStop = False
                tbox_TRRE(j).BackColor = ColorInputBoxClosed
            Next
        End If

        If ColumnType = "Totals" Then
            'When totals column is closed, we must set all races as closed.
            For h = 1 To OsxNumRaces(i, L)
                OssRS(i, L, h) = RaceStatus.Closed
            Next
        End If

        If ColumnType = "Race" Then
            ' The next race column is opened only if this was not the last race of the heat.
            If cR < OsxNumRaces(i, L) Then
                SetRaceColumnOpen(i, L, cR + 1)
            End If

        End If

        If ColumnType = "Totals" Then
            btn_CloseTotals.Visible = False
        End If

        ' The tie-break and button handling below runs once the last race is closed or the totals
        ' column is closed.
        If OssRS(i, L, OsxNumRaces(i, L)) = RaceStatus.Closed Or ColumnType = "Totals" Then

            If isLastOverallSession(i) Then
                'There is no need to check for a next race if it is the last race sicne the
                'Final does not need TBeF functions in order to select a next round.
                ReDim SortArray(OssNumLines(i, L))
                ' OpenRaceNum2 = 0 means no race is open and none is still not opened, i.e. all
                ' races are closed.
                If OpenRaceNum2(i, L) = 0 Or ColumnType = "Totals" Then
                    'IF THIS IS THE LAST RACE IN THE LAST OVERALL SESSION (SOFTE FINAL) JUST BEFORE CLOSING ALL RACES (CLOSING THE HEAT),
                    'CHECK THE HEAT IF A TOTALS TIE-BREAK IS OCCURRING.
                    CheckForTBeF(i, L, FinalGroupHighest, FinalGroupNext, SortArray)
                    'Set the TBeF state if total tie break is occuring during a final (tie break before final)
                    If StrDup(OssNumLines(i, L), "0") <> FinalGroupNext Then
                        TBeF(L) = True
                    Else
                        TBeF(L) = False
                    End If

                    If FinalGroupHighest <> FinalGroupNext Then
                        ' Earlier tie-break positions are cleared and the new groups copied in, so
                        ' TBeFPos must be re-resolved after every such close.
                        For j = 1 To OssNumLines(i, L)
                            TBeFPos(L, j) = ""
                            TBeFGroup(L, j) = SortArray(j)
                        Next
                        ' Count-back is applied automatically only when tpTB0 and OSSCountBack are
                        ' both set. Otherwise the operator is just told about the tie-break.
                        If tpTB0 And TBeF(L) And OSSCountBack Then
                            ExecuteCountBackTBeF(L)
                        ElseIf TBeF(L) Then
                            MessageBox.Show("A Tie-Break has occurred in this final.", "Tie-Break in Final", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Call LoadHeat(i, L) 'To update the view.
                    End If
                    If TBeF(L) = True Then
                        CheckTBeFColumns(i, L)
                    End If
                Else
                    TBeF(L) = False ' Set the TBeF mode to false if there is more races to run
                End If
            End If

            ' While a tie-break is pending the test close-heat buttons stay as they are. Test fill
            ' is disabled whenever this block runs. Index 1 and 2 address the two copies of each
            ' button.
            If TBeF(L) = False Then
                xbtn_TestCloseHeat(1).Enabled = True
                xbtn_TestCloseHeat(2).Enabled = True
            End If
            xbtn_TestFill1Race(1).Enabled = False
            xbtn_TestFill1Race(2).Enabled = False
            xbtn_TestFillAllRaces(1).Enabled = False
            xbtn_TestFillAllRaces(2).Enabled = False
        End If

        xbtn_ViewResults(1).Enabled = True
        xbtn_ViewResults(2).Enabled = True

        AutoSaveOSS()

        ' Only the horizontal position is restored, and the vertical scroll goes back to 0.
        pnl_FormDataInfo.AutoScrollPosition = New System.Drawing.Point(Math.Abs(lastScroll), 0)
        Me.Refresh()

        PosFirstFree()

        WriteCompFile(sp_CompFileName)
    End Sub

    Private Sub PrepareCheckForTBeF()
    End Sub

    ''' <summary>
    ''' Returns the first open race column. It returns 0 when no race is open and none is
    ''' NotOpenedYet. It returns -1, after showing a message, when none is open but some are still
    ''' NotOpenedYet. For example, Closed, NotOpenedYet, NotOpenedYet gives -1.
    ''' </summary>
    Private Function OpenRaceNum(ByVal cS As Integer, ByVal cH As Integer, ByVal tmpRaceStatus(,,) As RaceStatus) As Integer
        'this code goes through the RS and finds the appropriate race column that is open.
        Dim k As Integer
        OpenRaceNum = -1
        For k = 1 To OsxNumRaces(cS, cH)
            If tmpRaceStatus(cS, cH, k) = RaceStatus.Open Then
                OpenRaceNum = k
                Exit Function
            End If
        Next
        If OpenRaceNum = -1 Then
            OpenRaceNum = 0
            'Heat is closed and must check if a new heat is available.
            For k = 1 To OsxNumRaces(cS, cH)
                If tmpRaceStatus(cS, cH, k) = RaceStatus.NotOpenedYet Then
                    OpenRaceNum = -1
                    Exit Function
                End If
            Next
        End If

        If OpenRaceNum = -1 Then MsgBox("Internal Error, OpenRaceNum = -1!")
    End Function

    ''' <summary>
    ''' Same rules as OpenRaceNum but reads OssRS directly. A -1 result always shows the error box,
    ''' also to callers such as CloseRaceOrPP.
    ''' </summary>
    Private Function OpenRaceNum2(ByVal cS As Integer, ByVal cH As Integer) As Integer
        'this code goes through the RS and finds the appropriate race column that is open.
        Dim k As Integer
        OpenRaceNum2 = -1
        For k = 1 To OsxNumRaces(cS, cH)
            If OssRS(cS, cH, k) = RaceStatus.Open Then
                OpenRaceNum2 = k
                Exit Function
            End If
        Next
        If OpenRaceNum2 = -1 Then
            OpenRaceNum2 = 0
            'Heat is closed and must check if a new heat is available.
            For k = 1 To OsxNumRaces(cS, cH)
                If OssRS(cS, cH, k) = RaceStatus.NotOpenedYet Then
                    OpenRaceNum2 = -1
                    Exit Function
                End If
            Next
        End If

        If OpenRaceNum2 = -1 Then MsgBox("Internal Error, OpenRaceNum = -1!")
    End Function

    Private Sub btn_CloseHeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CloseHeat.Click

        Dim L As Integer
        Dim i As Integer
        Dim j As Integer
        i = CurrentlyDisplayedSession
        L = CurrentlyDisplayedHeat
        Dim tmp2 As String
        Dim s_Title As String
        Dim s_Line1 As String
        Dim s_Line2 As String
        Dim s_Line3 As String
        Dim sHeat As String

        ' sHeat stays Nothing for any other session type, and the messages then show an empty
        ' name.
        If isSession(i) Then
            sHeat = "Heat"
        ElseIf isSemiFinal(i) Then
            sHeat = "Semi-Final"
        ElseIf isFinal(i) Then
            sHeat = "Final"
        End If

        If isSession(i) Or isSemiFinal(i) Or isFinal(i) Then
            ' Only an Active heat is screened here, and the first matching case wins. Other
            ' statuses fall through to the status checks below.
            If OssHS(i, L) = HeatStatus.Active Then
                If HeatHasSomePoints(i, L) Then
                    s_Title = "Close not Possible (" & i & "," & L & ")"
                    s_Line1 = "Points have already been added to this " & sHeat & "." & ControlChars.CrLf & ControlChars.CrLf
                    s_Line2 = "Before this " & sHeat & " can be closed all points for all races must be added or deleted."
                    ' s_Line3 and tmp2 are still Nothing here, and & treats Nothing as an empty
                    ' string.
                    Call MsgBox(s_Line1 & s_Line2 & s_Line3 & tmp2, MsgBoxStyle.Information, s_Title)
                    Exit Sub
                ElseIf HeatHasNoPoints(i, L) Then
                    s_Title = sHeat & " will be Closed (" & i & "," & L & ")"
                    s_Line1 = "This " & sHeat & " will be reset to 'Not Opened Yet'." & ControlChars.CrLf & ControlChars.CrLf
                    s_Line2 = "You may have to manually open the " & sHeat & " you intend to run next."
                    Call MsgBox(s_Line1 & s_Line2 & s_Line3 & tmp2, MsgBoxStyle.Information, s_Title)
                    ' A heat with no points is not closed but reset to NotOpenedYet and saved at
                    ' once.
                    OssHS(i, L) = HeatStatus.NotOpenedYet
                    Call LoadHeat(i, L)
                    RegistrateUserInput() 'FOR FULL AUTO SAVE. Redundant but keep in code.
                    WriteCompFile(sp_CompFileName)
                    Exit Sub
                ElseIf AllRacesClosed(i, L) = False Then
                    s_Title = "Close not Possible (" & i & "," & L & ")"
                    s_Line1 = "Not all races are closed in this " & sHeat & "." & ControlChars.CrLf & ControlChars.CrLf
                    s_Line2 = "Before this " & sHeat & " can be closed all races must be closed."
                    Call MsgBox(s_Line1 & s_Line2 & s_Line3 & tmp2, MsgBoxStyle.Information, s_Title)
                    Exit Sub
                Else
                    'Do nothing, all races closed and the heat may be closed.
                End If
            End If
        Else
            MsgBox("Internal Error. Not a leagal session type.")
        End If

        If OssHS(i, L) = HeatStatus.Closed Or OssHS(i, L) = HeatStatus.ClosedSorted Then
            MsgBox("This Heat is already closed")
        ElseIf OssHS(i, L) = HeatStatus.NotOpenedYet Then
            MsgBox("This Heat can not be opened yet")
        Else
            ' In the last overall session every line with a tie-break group above 0 must have a
            ' TBeFPos before the final can close.
            If isLastOverallSession(i) AndAlso OssHS(i, L) = HeatStatus.Active AndAlso HeatHasAllPoints(i, L) AndAlso TBeF(L) Then
                For j = 1 To OssNumLines(i, L)
                    If GPC_StrToInt(TBeFGroup(L, j)) > 0 AndAlso TBeFPos(L, j) = "" Then
                        s_Title = "Close not Possible (TBeF) (" & i & "," & L & ")"
                        s_Line1 = "This Final has an unresolved Tie-Break." & ControlChars.CrLf & ControlChars.CrLf
                        s_Line2 = "Before this Final can be closed all the open Tie-Break positions must be resolved." & ControlChars.CrLf & ControlChars.CrLf
                        Call MsgBox(s_Line1 & s_Line2 & s_Line3 & tmp2, MsgBoxStyle.Information, s_Title)
                        Exit Sub
                    End If
                Next
            End If
            Dim AnswerText As String
            Dim result As Boolean = False
            'ASK IF THE USER REALLY WANT TO PERFORM THE CLOSE_HEAT.
            s_Title = "Closing this Heat"
            s_Line1 = "                 **** WARNING! ****" & ControlChars.CrLf & ControlChars.CrLf
            s_Line2 = "Be certain that ALL info entered for this heat are approved by the referee before closing." & ControlChars.CrLf & ControlChars.CrLf
            s_Line3 = "Once this Heat is closed you will not be able to do any changes to the Race Results or Penalty Points using the Online Score Sheet panel. Corrections may be done using the button named 'Score Sheet Corrections'." & ControlChars.CrLf & ControlChars.CrLf
            tmp2 = "Write 'CLOSE' and press OK to CLOSE this Heat."
            ' Test mode skips the typed confirmation. AnswerText then stays Nothing, and the
            ' OrElse below never reaches it.
            If OSSTestMode Then
                result = True 'Automatically says yes to the question
            Else
                AnswerText = InputBox(s_Line1 & s_Line2 & s_Line3 & tmp2, s_Title)
            End If
            ' The typed word is compared in lower case, so "CLOSE" and "Close" both confirm. An
            ' empty answer from InputBox does not match.
            If result OrElse AnswerText.ToLower = "close" Then
                'If auto upload mode is on then automatically update the widescreen.
                If OSSAutoUploadMode Then
                    AutoUpdateWideScreen(False)
                End If

                'Automatically send results files to server if this mode is active.
                If OSSAutoUploadMode Then
                    AutoUploadDetailedResults(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                End If

                CloseHeat()
                WriteCompFile(sp_CompFileName)
            End If
        End If

    End Sub
    Private Sub btn_CloseHeat_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Test close skips every status, point and tie-break check and the confirmation. It also does
    ''' not write the comp file.
    ''' </summary>
    Private Sub Handler_btn_TestCloseHeat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        If OSSAutoUploadMode Then
            AutoUpdateWideScreen(False)
        End If

        If OSSAutoUploadMode Then
            AutoUploadDetailedResults(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
        End If

        CloseHeat()
    End Sub

End Class
