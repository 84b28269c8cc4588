' Part of the frm_TPI form that shows a chosen entry, clears the per-field ExecuteCode2 flags,
' carries added or deleted units into the Comp draw arrays, and checks the entered data. Clicking
' a numbered list button highlights it and loads its unit into the controls through
' PopulateIndPairTeam. BringForewardChangesToDraw edits Comp.Draw, Comp.DrawNumber and
' Comp.NumLines per session and heat, and its steps depend on Comp.DrawMode. VerifyData sets the
' mandatory-data flag for form 3 and enables buttons and panels when at least one entry exists.
' VerifyUnitNamesIntegrity warns about units with empty or repeated names.
Imports System.IO
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True while a selected entry is being loaded into the controls, and reset to False
    ''' once loading ends, whether it succeeds or fails.
    ''' </summary>
    Private LoadingNewUnitInProgres As Boolean


    Private Sub ProcessUserInputSubData_OLD1(ByVal cName As String, ByVal cX As Integer, ByVal SubDataType As Byte)
        'obsolete

    End Sub

    ''' <summary>
    ''' Runs when a numbered list button gets focus. It turns every button white, marks the chosen
    ''' one aqua and loads its unit into the form. Nothing happens while form 3 is still loading.
    ''' </summary>
    Private Sub Handler_btn_TpiNum_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim xn As Integer
        Dim x2 As Integer

        Try
            If tpAutoTest Then
                ' Under auto-test, each call appends a trace line to a fixed log file. The True
                ' argument opens the file for appending, so earlier lines are kept.
                Using writer As StreamWriter = New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                    writer.WriteLine("Executing: Handler_btn_TpiNum_GotFocus")
                End Using
            End If
            If sp_FormIsLoading(3) Then
                Exit Sub
            End If

            ' Each list button's Name holds its entry index as digits. A non-numeric Name throws
            ' here and the Catch below reports it.
            xn = CType(CType(Sender, System.Windows.Forms.Button).Name, System.Int32)
            LoadingNewUnitInProgres = True
            lcCurrentlyDisplayedTPI = xn
            'Display TPI
            For x2 = 1 To Comp.TotNumTPIs
                btn_TpiNum(x2).BackColor = Color.White
            Next
            btn_TpiNum(lcCurrentlyDisplayedTPI).BackColor = Color.Aqua
            ' Index 1 is passed as the second argument to UnitIdFromIndex along with the displayed
            ' index.
            PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
            LoadingNewUnitInProgres = False
            DumpSnapShotFormInfo("DisplayNew")

        Catch ex As Exception
            ' The flag is cleared here as well, so a failed load does not leave it stuck at True.
            LoadingNewUnitInProgres = False
            MsgBox("Error displaying entry: " & ex.Message)
        End Try
    End Sub

    Private Sub Handler_btn_TpiNum_Click(ByVal Sender As Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Sets every ExecuteCode2 flag to False. The number of per-participant slots depends on
    ''' Comp.Type: Ind gives 1, Pair gives 2 and Team gives 5. Any other type gives 0, so the
    ''' participant loops do not run.
    ''' </summary>
    Private Sub ResetAllExecuteCode2()
        Dim xMaxParticipants As Integer = 0
        Dim xn As Integer
        Dim xt As Integer
        Dim xr As Integer
        Dim xp As Integer
        Dim xo As Integer
        Dim xs As Integer

        If Comp.Type = "Ind" Then
            xMaxParticipants = 1
        ElseIf Comp.Type = "Pair" Then
            xMaxParticipants = 2
        ElseIf Comp.Type = "Team" Then
            xMaxParticipants = 5
        End If
        tbox2_UnitName_ExecuteCode2 = False
        tbox2_UnitClub_ExecuteCode2 = False
        tbox2_UnitColor_ExecuteCode2 = False
        tbox2_UnitPhone_ExecuteCode2 = False
        tbox2_UnitEmail_ExecuteCode2 = False
        tbox2_TrainerName_ExecuteCode2 = False
        tbox2_TrainerClub_ExecuteCode2 = False
        tbox2_TrainerLicence_ExecuteCode2 = False
        tbox2_TrainerAge_ExecuteCode2 = False
        tbox2_TrainerPhone_ExecuteCode2 = False
        tbox2_TrainerEmail_ExecuteCode2 = False

        For xt = 1 To xMaxParticipants
            tbox2_RiderName_ExecuteCode2(xt) = False
            tbox2_RiderClub_ExecuteCode2(xt) = False
            tbox2_RiderLicence_ExecuteCode2(xt) = False
            tbox2_RiderAge_ExecuteCode2(xt) = False
            tbox2_RiderPhone_ExecuteCode2(xt) = False
            tbox2_RiderEmail_ExecuteCode2(xt) = False
            tbox2_RiderHeight_ExecuteCode2(xt) = False
            tbox2_RiderWeight_ExecuteCode2(xt) = False
        Next

        For xr = 1 To xMaxParticipants
            tbox2_PonyName_ExecuteCode2(xr) = False
            tbox2_PonyLicence_ExecuteCode2(xr) = False
            tbox2_PonyAge_ExecuteCode2(xr) = False
            tbox2_PonyHeight_ExecuteCode2(xr) = False
            tbox2_PonySex_ExecuteCode2(xr) = False
            tbox2_PonyOwner_ExecuteCode2(xr) = False
        Next

        For xp = 1 To xMaxParticipants
            tbox2_ParentName_ExecuteCode2(xp) = False
            tbox2_ParentPhone_ExecuteCode2(xp) = False
            tbox2_ParentEmail_ExecuteCode2(xp) = False
        Next

        For xo = 1 To xMaxParticipants
            tbox2_GroomName_ExecuteCode2(xo) = False
            tbox2_GroomPhone_ExecuteCode2(xo) = False
            tbox2_GroomEmail_ExecuteCode2(xo) = False
        Next

        ' Arena party and assistant referee flags always have two slots, whatever the competition
        ' type.
        For xs = 1 To 2
            tbox2_ArenaPartyName_ExecuteCode2(xs) = False
            tbox2_ArenaPartyClub_ExecuteCode2(xs) = False
        Next
        For xs = 1 To 2
            tbox2_AssRefName_ExecuteCode2(xs) = False
            tbox2_AssRefClub_ExecuteCode2(xs) = False
            tbox2_AssRefLevel_ExecuteCode2(xs) = False
            tbox2_AssRefAge_ExecuteCode2(xs) = False
        Next

        tbox2_AddInfo_ExecuteCode2 = False

    End Sub

    ''' <summary>
    ''' Applies an added or deleted unit to the draw. Rename and AddFlags change nothing. For
    ''' Delete, UnitIdToProcess names the unit to remove. For Add in NormalDraw or Seeding, it is
    ''' the id written into the new line. NewName is not read.
    ''' </summary>
    Private Sub BringForewardChangesToDraw(ByVal ChangeType As String, ByVal UnitIdToProcess As String, ByVal NewName As String)
        Dim xn As Integer
        Dim xl As Integer
        Dim xt As Integer
        Dim xk As Integer
        Dim xs As Integer
        Dim xLastSession As Integer
        Dim xDeleted As Boolean
        Dim xUnitDeleteLine As Integer
        Dim xUnitDeleteSession As Integer
        Dim xUnitDrawNumber As Integer
        Dim xMaxDrawNumber As Integer
        Dim xMaxNumLines As Integer
        Dim xMinNumLines As Integer

        ' An unknown ChangeType only shows a message and execution continues. It then falls
        ' through to the final Else, which reports again only under auto-test.
        If ChangeType <> "Delete" And ChangeType <> "Add" And ChangeType <> "Rename" And ChangeType <> "AddFlags" Then
            MsgBox("Internal Error, Invalied ChangeType = " & ChangeType)
        End If

        xLastSession = Comp.NumSessions
        ' In Seeding mode only session 1 holds unit ids, so deletion searches only that session.
        If Comp.DrawMode = "Seeding" Then
            xLastSession = 1
        End If

        If ChangeType = "Delete" Then
            If Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding" Then
                For xs = 1 To xLastSession
                    xDeleted = False
                    For xt = 1 To Comp.NumHeats(xs)
                        For xn = 1 To Comp.NumLines(xs, xt)
                            ' Only the first matching line in each session is removed. Later lines
                            ' move up one place and the heat's line count drops by one. Example:
                            ' lines A,B,C with B deleted become A,C, and NumLines goes from 3 to
                            ' 2.
                            If UnitIdToProcess = Comp.Draw(xs, xt, xn) Then
                                xUnitDeleteLine = xn
                                xDeleted = True
                                For xl = xn To Comp.NumLines(xs, xt) - 1
                                    Comp.Draw(xs, xt, xl) = Comp.Draw(xs, xt, xl + 1)
                                Next xl
                                Comp.NumLines(xs, xt) = Comp.NumLines(xs, xt) - 1
                            End If
                            If xDeleted Then Exit For
                        Next xn
                        If xDeleted Then Exit For
                    Next xt
                Next xs
                'check delete free lines
                If Comp.DrawMode = "Seeding" Then
                    ' For sessions after the first, the heats are scanned from last to first. The
                    ' first heat whose line count equals heat 1's count loses one line. Example:
                    ' counts 4,4,3 become 4,3,3. Heat 1 always matches if no later heat does.
                    For xs = 2 To Comp.NumSessions
                        For xt = Comp.NumHeats(xs) To 1 Step -1
                            If Comp.NumLines(xs, xt) = Comp.NumLines(xs, 1) Then
                                Comp.NumLines(xs, xt) = Comp.NumLines(xs, xt) - 1
                                Exit For
                            End If
                        Next xt
                    Next xs
                End If
            ElseIf Comp.DrawMode = "IMGADraw" Then
                ' IMGADraw lines are matched by draw number, not by unit id. The unit's number is
                ' read from session 1. If the unit is not found there, the largest draw number in
                ' session 1 is used, so the last-numbered line is removed.
                xUnitDrawNumber = 0
                xDeleted = False
                For xt = 1 To Comp.NumHeats(1)
                    For xn = 1 To Comp.NumLines(1, xt)
                        If UnitIdToProcess = Comp.Draw(1, xt, xn) Then
                            xUnitDrawNumber = Comp.DrawNumber(1, xt, xn)
                        End If
                    Next xn
                Next xt
                If xUnitDrawNumber = 0 Then
                    'find the draw number
                    xUnitDrawNumber = 0
                    For xt = 1 To Comp.NumHeats(1)
                        For xn = 1 To Comp.NumLines(1, xt)
                            If xUnitDrawNumber < Comp.DrawNumber(1, xt, xn) Then
                                xUnitDrawNumber = Comp.DrawNumber(1, xt, xn)
                            End If
                        Next xn
                    Next xt
                End If
                For xs = 1 To xLastSession
                    xDeleted = False
                    For xt = 1 To Comp.NumHeats(xs)
                        For xn = 1 To Comp.NumLines(xs, xt)
                            If xUnitDrawNumber = Comp.DrawNumber(xs, xt, xn) Then
                                xUnitDeleteLine = xn
                                xDeleted = True
                                ' Draw and DrawNumber are shifted together so that each unit id
                                ' stays paired with its draw number.
                                For xl = xn To Comp.NumLines(xs, xt) - 1
                                    Comp.DrawNumber(xs, xt, xl) = Comp.DrawNumber(xs, xt, xl + 1)
                                    Comp.Draw(xs, xt, xl) = Comp.Draw(xs, xt, xl + 1)
                                Next xl
                                Comp.NumLines(xs, xt) = Comp.NumLines(xs, xt) - 1
                            End If
                            If xDeleted Then Exit For
                        Next xn
                        If xDeleted Then Exit For
                    Next xt
                Next xs
            End If
            '*** ADDING TPI ********
        ElseIf ChangeType = "Add" Then
            ' For each session, this finds the heat with the fewest lines. Because the comparison
            ' is strict, the first such heat wins a tie. Example: counts 5,4,4 choose heat 2.
            Dim xMinNumLinesSession() As Integer
            ReDim xMinNumLinesSession(Comp.NumSessions)
            For xs = 1 To Comp.NumSessions
                xMinNumLines = 9999
                For xt = 1 To Comp.NumHeats(xs)
                    If xMinNumLines > Comp.NumLines(xs, xt) Then
                        xMinNumLines = Comp.NumLines(xs, xt)
                        xMinNumLinesSession(xs) = xt
                    End If
                Next xt
            Next xs
            ' The chosen heat in every session gains one line in all draw modes, even where no id
            ' is written into it afterwards.
            For xs = 1 To Comp.NumSessions
                Comp.NumLines(xs, xMinNumLinesSession(xs)) = Comp.NumLines(xs, xMinNumLinesSession(xs)) + 1
            Next
            ' MaxNumLines is recalculated over all sessions and heats after the increment.
            xMaxNumLines = 0
            For xs = 1 To Comp.NumSessions
                For xt = 1 To Comp.NumHeats(xs)
                    If xMaxNumLines < Comp.NumLines(xs, xt) Then
                        xMaxNumLines = Comp.NumLines(xs, xt)
                    End If
                Next xt
            Next xs
            Comp.MaxNumLines = xMaxNumLines
            If Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding" Then
                For xs = 1 To Comp.NumSessions
                    '*** changed so that for seeding, only first session is populated
                    If Comp.DrawMode <> "Seeding" Then
                        Comp.Draw(xs, xMinNumLinesSession(xs), Comp.NumLines(xs, xMinNumLinesSession(xs))) = UnitIdToProcess
                    ElseIf Comp.DrawMode = "Seeding" AndAlso xs = 1 Then
                        Comp.Draw(xs, xMinNumLinesSession(xs), Comp.NumLines(xs, xMinNumLinesSession(xs))) = UnitIdToProcess
                    End If
                Next
            ElseIf Comp.DrawMode = "IMGADraw" Then
                ' The new IMGADraw number is one more than the highest number in session 1. For
                ' example, a highest number of 12 gives 13. That number goes into the new line of
                ' every session with an empty unit id.
                xUnitDrawNumber = 0
                For xt = 1 To Comp.NumHeats(1)
                    For xn = 1 To Comp.NumLines(1, xt)
                        If xUnitDrawNumber < Comp.DrawNumber(1, xt, xn) Then
                            xUnitDrawNumber = Comp.DrawNumber(1, xt, xn)
                        End If
                    Next xn
                Next xt
                xUnitDrawNumber = xUnitDrawNumber + 1
                For xs = 1 To Comp.NumSessions
                    Comp.DrawNumber(xs, xMinNumLinesSession(xs), Comp.NumLines(xs, xMinNumLinesSession(xs))) = xUnitDrawNumber
                    Comp.Draw(xs, xMinNumLinesSession(xs), Comp.NumLines(xs, xMinNumLinesSession(xs))) = ""
                Next xs
            End If
        ElseIf ChangeType = "Rename" Then
            'do nothing 
        ElseIf ChangeType = "AddFlags" Then
            'do nothing
        Else
            If tpAutoTest Then
                MsgBox("Internal Error in BringForewardChangesToDraw")
            End If
        End If

    End Sub

    Private Sub BringForewardChangesToOSS()

    End Sub

    ''' <summary>
    ''' Writes the whole competition file to sp_CompFileName and then marks form 3 as saved. The
    ''' flag is set only after WriteCompFile returns.
    ''' </summary>
    Private Sub SaveDefaultMandentoryValues()
        'automatically save anything which has mandantory default values defined

        WriteCompFile(sp_CompFileName)

        Comp.FormIsSaved(3) = True

    End Sub

    ''' <summary>
    ''' Data counts as present when at least one entry exists. That single test sets
    ''' FormHasMandentoryData(1, 3), the enabled state of the entry buttons and the visibility of
    ''' both data panels.
    ''' </summary>
    Private Sub VerifyData()
        Dim xData1OK As Boolean

        xData1OK = False
        If Comp.TotNumTPIs > 0 Then
            xData1OK = True
        End If

        If xData1OK Then
            Comp.FormHasMandentoryData(1, 3) = True
        Else
            Comp.FormHasMandentoryData(1, 3) = False
        End If


        If xData1OK Then
            btn_DeleteDisplayedTPI.Enabled = True
            btn_DeleteAll.Enabled = True
            btn_Sort.Enabled = True
            btn_PrintShort.Enabled = True
            btn_PrintPDFLong.Enabled = True
            btn_PrtParents.Enabled = True
            btn_PrtAddInfo.Enabled = True
            btn_PrintStartList.Enabled = True
            btn_PrintMasterList.Enabled = True
            ' The manual flag button is enabled or disabled only when national flags are in use.
            ' Otherwise its state is left unchanged.
            If Comp.UseNationalFlags Then
                btn_AttachFlagManually.Enabled = True
            End If
        Else
            btn_DeleteDisplayedTPI.Enabled = False
            btn_DeleteAll.Enabled = False
            btn_Sort.Enabled = False
            btn_PrintShort.Enabled = False
            btn_PrintPDFLong.Enabled = False
            btn_PrtParents.Enabled = False
            btn_PrtAddInfo.Enabled = False
            btn_PrintStartList.Enabled = False
            btn_PrintMasterList.Enabled = False
            If Comp.UseNationalFlags Then
                btn_AttachFlagManually.Enabled = False
            End If
        End If

        If xData1OK Then
            pnl_FormDataButtons.Visible = True
            pnl_FormDataInfo.Visible = True
        Else
            pnl_FormDataButtons.Visible = False
            pnl_FormDataInfo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Warns first about units whose names are null or empty, and then about names shared by more
    ''' than one unit. Both checks only show messages and change no data.
    ''' </summary>
    Private Sub VerifyUnitNamesIntegrity()
        Dim xNumUnitNamesMissing As Integer = 0

        For Each xUnitId As String In Comp.AllUnitIDs
            If String.IsNullOrEmpty(Comp.UnitName(xUnitId)) Then
                xNumUnitNamesMissing = xNumUnitNamesMissing + 1
            End If
        Next

        If xNumUnitNamesMissing > 0 Then
            Dim xTitle = "Empty UnitNames"
            Dim xText As String = "There are " & xNumUnitNamesMissing _
            & " " & Comp.DisplayTypePlural(False) & " that does not have names." & vbNewLine & vbNewLine
            xText = xText & "It is important that these " & Comp.DisplayTypePlural(False) & " are given an unique name before proceeding to the Draw and the Online Score Sheets."
            MessageBox.Show(xText, xTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Dim xDuplicateName As New List(Of String)
        ' Every ordered pair of different ids is compared, so each duplicate name is added at
        ' least twice, once from each side. Distinct below removes the repeats. Units with empty
        ' names compare equal to each other, so they also appear in the duplicate list as a blank
        ' line.
        For Each xUnitId1 As String In Comp.AllUnitIDs
            For Each xUnitId2 As String In Comp.AllUnitIDs
                If xUnitId1 <> xUnitId2 _
                AndAlso Comp.UnitName(xUnitId1) = Comp.UnitName(xUnitId2) Then
                    xDuplicateName.Add(Comp.UnitName(xUnitId1))
                End If
            Next
        Next

        If xDuplicateName.Count > 0 Then
            Dim xList = xDuplicateName.Distinct().ToList
            ' Starts as Nothing. Concatenation treats Nothing as an empty string, so the first
            ' name is appended without a leading separator.
            Dim xDuplicateNameList As String = Nothing
            For xcc = 0 To xList.Count - 1
                xDuplicateNameList = xDuplicateNameList & xList(xcc) & vbNewLine
            Next
            xDuplicateNameList = xDuplicateNameList & vbNewLine
            Dim xTitle = "Duplicate UnitNames"
            Dim xText As String = "The following " & Comp.DisplayTypePlural(False) & " have one or more duplicate names." & vbNewLine & vbNewLine
            Dim xText2 As String = "It is important that these duplicates are deleted or renamed before proceeding to the Draw and the Online Score Sheets."
            MessageBox.Show(xText & xDuplicateNameList & xText2, xTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

    End Sub

End Class
