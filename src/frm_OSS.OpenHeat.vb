' Handles the form's button that opens the displayed heat, semi-final or final, along with a
' forced save, a modal notice about opening finals manually, and message boxes that show internal
' values. Opening reads CurrentlyDisplayedSession and CurrentlyDisplayedHeat and classifies the
' session through Comp. It refuses Closed, ClosedSorted and Active heats, then applies the rules
' for that session kind. When the rules pass, the heat becomes Active and its first race Open.
' UpdateCF then runs if the session has CF, followed by LoadHeat and WriteCompFile with
' sp_CompFileName. Competition state is read and written through the shared Comp object; the form
' adds only the OLNO_Mode flag and small nested argument classes.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In the final branch of btn_OpenHeat_Click, True skips the check for other Active heats in
    ''' the same final session, so several may be open together; the double-final checks still
    ''' apply.
    ''' </summary>
    Private OLNO_Mode As Boolean

#Region "Code for Opening a Heat of the Final"

    ''' <summary>
    ''' Every refusal shows a message box and returns before any status change or save. Semi-finals
    ''' and finals collect every failing reason into one box, while plain sessions stop at the first
    ''' failed check.
    ''' </summary>
    Private Sub btn_OpenHeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OpenHeat.Click
        Dim sp_sNum As Integer
        Dim iH As Integer
        Dim iL As Integer

        Dim sp_sSessionName As String
        Dim bCanHeatBeOpened As Boolean
        Dim bSessionsFinished As Boolean          'True if all sessions are closed
        Dim bAlreadyOpen As Boolean               'True if this heat is already open
        Dim bAnotherHeatOpen As Boolean           'True if another heat is open
        Dim bNoResults As Boolean                 'True if no races have a result
        Dim bRacesStillToEnter As Boolean         'True if all races do not have a result
        Dim bResultsBeingCalculated As Boolean    'True if results are being calculated             
        Dim bMoreInfoRequired As Boolean          'True if more info is required             
        Dim bUnpopulatedHeat As Boolean           'True if one or more lines is empty
        Dim bAllHeatsFinished As Boolean          'True if all Heats are closed
        Dim bNotYetOpened As Boolean              'Flags that a Final has not been opened yet
        Dim bSemiFinalUnfinished As Boolean       'True if the semi-finals are not closed

        ' The button acts on whatever session and heat the form is displaying, not on a parameter.
        sp_sNum = Me.CurrentlyDisplayedSession
        iH = Me.CurrentlyDisplayedHeat

        ' The name only feeds message text. If the session matches none of the three kinds it
        ' stays Nothing, and the final Else below reports an internal error.
        If Comp.isSession(sp_sNum) Then
            sp_sSessionName = "Heat"
        ElseIf Comp.isSemiFinal(sp_sNum) Then
            sp_sSessionName = "Semi-Final"
        ElseIf Comp.isFinal(sp_sNum) Then
            sp_sSessionName = "Final"
        End If

        ' This runs before the kind-specific rules, so a Closed, ClosedSorted or Active heat gets
        ' its own message whatever the session kind; closed heats are only changed through Score
        ' Sheet Corrections.
        If Comp.OssHS(sp_sNum, iH) = HeatStatus.Closed Or Comp.OssHS(sp_sNum, iH) = HeatStatus.ClosedSorted Then
            'Can not reopen a Heat which has already been closed
            Dim strMsgboxPrompt As String
            Dim strMsgboxTitle As String
            strMsgboxTitle = "Opening of a " & sp_sSessionName & " Failed (" & sp_sNum & "," & iH & ")"
            strMsgboxPrompt = "This " & sp_sSessionName & " is already closed with all points." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            strMsgboxPrompt = strMsgboxPrompt & "If you need to make changes to this Heat/Semi-Final/Final" & _
            " please use the 'Score Sheet Corrections' button." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgBox(strMsgboxPrompt, MsgBoxStyle.Information, strMsgboxTitle)
            Exit Sub
        ElseIf Comp.OssHS(sp_sNum, iH) = HeatStatus.Active Then
            'Can not reopen a Heat which is already open
            Dim strMsgboxPrompt As String
            Dim strMsgboxTitle As String
            strMsgboxTitle = "Opening of a " & sp_sSessionName & " Failed (" & sp_sNum & "," & iH & ")"
            strMsgboxPrompt = "This " & sp_sSessionName & " is already open." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            MsgBox(strMsgboxPrompt, MsgBoxStyle.Information, strMsgboxTitle)
            Exit Sub
        End If


        'If it is a Session, cycle through all other sessions, no other HEAT may be open or NotOpenedyet
        If Comp.isSession(sp_sNum) Then
            ' Starts True and is cleared by any earlier-session heat that is Active or
            ' NotOpenedYet. Example: opening session 3 heat 2 scans every heat of sessions 1 and
            ' 2, and one NotOpenedYet heat in session 1 refuses the open. For session 1 the loop
            ' is empty, so this check passes. Other heats of the same session are not inspected.
            bSessionsFinished = True
            For iPrevSessions = 1 To sp_sNum - 1
                ' Here iL indexes the heats of an earlier session, not draw lines.
                For iL = 1 To Comp.OssNumHeats(iPrevSessions)
                    If Comp.OssHS(iPrevSessions, iL) = HeatStatus.Active Or _
                                Comp.OssHS(iPrevSessions, iL) = HeatStatus.NotOpenedYet Then
                        bSessionsFinished = False
                    End If
                Next
            Next
            If Not bSessionsFinished Then
                Dim strMsgboxPrompt As String
                Dim strMsgboxTitle As String
                strMsgboxTitle = "Opening of a Heat Failed (" & sp_sNum & "," & iH & ")"
                strMsgboxPrompt = "One or more heats in the previsous session(s) are not closed."
                MsgBox(strMsgboxPrompt, MsgBoxStyle.Information, strMsgboxTitle)
                Exit Sub
            Else
                'Alert the user that the race is opened
                Dim strMsgboxPrompt As String
                Dim strMsgboxTitle As String
                Dim styleMsgbox As Long
                Dim returnMsgbox As Long
                styleMsgbox = MsgBoxStyle.OkOnly + MsgBoxStyle.Information
                strMsgboxTitle = "A Heat is Opened (" & sp_sNum & "," & iH & ")"
                strMsgboxPrompt = "This Heat will now be set to Open"
                ' The box only notifies; with OkOnly the return value carries no choice, and the
                ' heat is opened once it is dismissed.
                returnMsgbox = MsgBox(strMsgboxPrompt, styleMsgbox, strMsgboxTitle)
                ' Only race 1 of the heat is set to Open; the other races keep their status.
                Comp.OssHS(sp_sNum, iH) = HeatStatus.Active
                Comp.OssRS(sp_sNum, iH, 1) = RaceStatus.Open
                ' UpdateCF runs before LoadHeat, so the heat is loaded after any CF update for
                ' this session.
                If Comp.hasCF(sp_sNum) Then
                    Call UpdateCF(sp_sNum, iH)
                End If
                Call LoadHeat(sp_sNum, iH)            'Add the labels/textboxes that are required
                ' Only the session branch calls RegistrateUserInput before saving; the semi-final
                ' and final branches go straight from LoadHeat to WriteCompFile.
                Call RegistrateUserInput()
                ' Saving after the status change makes the Active status part of what is written
                ' to sp_CompFileName.
                Call WriteCompFile(sp_CompFileName)
            End If
        ElseIf Comp.isSemiFinal(sp_sNum) Then
            ' All flags are reset here. In this branch a True flag means a blocking reason, and
            ' each True flag adds one line to the refusal message.
            bSessionsFinished = False
            bAlreadyOpen = False
            bAnotherHeatOpen = False
            bNoResults = False
            bRacesStillToEnter = False
            bResultsBeingCalculated = False
            bMoreInfoRequired = False
            bUnpopulatedHeat = False
            bAllHeatsFinished = False
            'If it is a Semi-Final, Open if
            'All Sessions are finished
            If Not Comp.AllSessionsClosed Then bSessionsFinished = True
            'It is not already open
            If Comp.OssHS(sp_sNum, iH) = HeatStatus.Active Then bAlreadyOpen = True
            For iL = 1 To Comp.OssNumLines(sp_sNum, iH)
                If Comp.OssDraw(sp_sNum, iH, iL) = "" Or Comp.OssDraw(sp_sNum, iH, iL) = "uTB" Then bUnpopulatedHeat = True
            Next
            'It is not already open and has previoudly been closed
            If Comp.OssHS(sp_sNum, iH) <> HeatStatus.NotOpenedYet Then bAllHeatsFinished = True
            ' All reasons are evaluated first and then reported together, so the user sees every
            ' failing condition in one box.
            If bSessionsFinished Or bAlreadyOpen Or bAnotherHeatOpen Or bUnpopulatedHeat Or bAllHeatsFinished Or bNoResults Then
                Dim strMsgboxPrompt As String
                Dim strMsgboxTitle As String
                strMsgboxTitle = "Opening of a Semi-Final Failed (" & sp_sNum & "," & iH & ")"
                strMsgboxPrompt = "This Semi-Final can not be opened for the following reason(s):" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bSessionsFinished Then strMsgboxPrompt = strMsgboxPrompt & "- The sessions have not finished." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bAlreadyOpen Then strMsgboxPrompt = strMsgboxPrompt & "- This Semi-Final is already open." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bAnotherHeatOpen Then strMsgboxPrompt = strMsgboxPrompt & "" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bUnpopulatedHeat Then strMsgboxPrompt = strMsgboxPrompt & "- One or more lines in this final is not populated. Please verify TBs." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bAllHeatsFinished Then strMsgboxPrompt = strMsgboxPrompt & "- A Semi-Final can only be opend if its current status is 'Not Yet Opened'" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bNoResults Then strMsgboxPrompt = strMsgboxPrompt & "" & Chr(13) & Chr(10)
                MsgBox(strMsgboxPrompt, MsgBoxStyle.Information, strMsgboxTitle)
            Else

                'Alert the user that the race is opened
                Dim strMsgboxPrompt As String
                Dim strMsgboxTitle As String
                Dim styleMsgbox As Long
                Dim returnMsgbox As Long
                styleMsgbox = MsgBoxStyle.OkOnly + MsgBoxStyle.Information
                strMsgboxTitle = "A Semi-Final is Opened (" & sp_sNum & "," & iH & ")"
                strMsgboxPrompt = "This Semi Final will now be set to Open"
                returnMsgbox = MsgBox(strMsgboxPrompt, styleMsgbox, strMsgboxTitle)
                Comp.OssHS(sp_sNum, iH) = HeatStatus.Active
                Comp.OssRS(sp_sNum, iH, 1) = RaceStatus.Open
                If Comp.hasCF(sp_sNum) Then
                    Call UpdateCF(sp_sNum, iH)
                End If
                Call LoadHeat(sp_sNum, iH)            'Add the labels/textboxes that are required
                Call WriteCompFile(sp_CompFileName)
            End If

        ElseIf Comp.isFinal(sp_sNum) Then
            ' Flags are reset before evaluation. As for semi-finals, True means a blocking reason;
            ' bNotYetOpened is True when a heat of the first final of a double final is not yet
            ' closed.
            bSessionsFinished = False
            bSemiFinalUnfinished = False
            bAlreadyOpen = False
            bAnotherHeatOpen = False
            If OLNO_Mode Then bAnotherHeatOpen = False 'Can have more than one final open -- if event is OLNO
            bNoResults = False
            bRacesStillToEnter = False
            bResultsBeingCalculated = False
            bMoreInfoRequired = False
            bUnpopulatedHeat = False
            bAllHeatsFinished = False
            bNotYetOpened = False
            'If it is a Final, Open if
            'All Sessions are finished
            If Not Comp.AllSessionsClosed Then
                bSessionsFinished = True
            ElseIf Comp.NumSemiFinals > 0 And Not Comp.SemiFinalClosed Then
                bSemiFinalUnfinished = True
            End If

            'It is not already open
            If Comp.OssHS(sp_sNum, iH) = HeatStatus.Active Then bAlreadyOpen = True
            'No other heat is open
            For iH2 = 1 To Comp.OssNumHeats(sp_sNum)
                ' Example: in a final session with three heats, opening heat 2 while heat 3 is
                ' Active is refused with 'Another final is already open', unless OLNO_Mode is
                ' True.
                If iH2 <> iH And Not OLNO_Mode Then
                    If Comp.OssHS(sp_sNum, iH2) = HeatStatus.Active Then bAnotherHeatOpen = True
                End If
            Next

            'Can only open a second final once its original has been closed
            If Comp.hasDoubleFinal() Then
                ' For the second of a double final, session sp_sNum - 1 is taken as its first
                ' final, so the two must be numbered consecutively. An Active heat there also
                ' counts as another open final, even in OLNO_Mode.
                If Comp.isSecondDblFinal(sp_sNum) Then
                    For iH2 = 1 To Comp.OssNumHeats(sp_sNum - 1)
                        If Comp.OssHS(sp_sNum - 1, iH2) = HeatStatus.Active Then bAnotherHeatOpen = True
                    Next
                End If
            End If
            ' This uses the same rule as semi-finals: an empty or "uTB" draw entry on any line
            ' blocks opening.
            For iL = 1 To Comp.OssNumLines(sp_sNum, iH)
                If Comp.OssDraw(sp_sNum, iH, iL) = "" Or Comp.OssDraw(sp_sNum, iH, iL) = "uTB" Then bUnpopulatedHeat = True
            Next

            'It is not already open and has previoudly been closed
            If Comp.OssHS(sp_sNum, iH) <> HeatStatus.NotOpenedYet Then bAllHeatsFinished = True
            If Comp.hasDoubleFinal() Then
                If Comp.isSecondDblFinal(sp_sNum) Then
                    ' Any heat of the first final that is not Closed or ClosedSorted, including
                    ' one still NotOpenedYet, sets bNotYetOpened. Example: if first final session
                    ' 6 has heat 1 Closed and heat 2 NotOpenedYet, no heat of session 7 can be
                    ' opened.
                    For iH2 = 1 To Comp.OssNumHeats(sp_sNum - 1)
                        If Comp.OssHS(sp_sNum - 1, iH2) <> HeatStatus.Closed And Comp.OssHS(sp_sNum - 1, iH2) <> HeatStatus.ClosedSorted Then
                            bNotYetOpened = True
                        End If
                    Next
                End If
            End If
            ' Unlike the session and semi-final branches, a final that passes is opened without an
            ' information box.
            If bSessionsFinished Or bSemiFinalUnfinished Or bAlreadyOpen Or bAnotherHeatOpen Or bUnpopulatedHeat Or bAllHeatsFinished Or bNotYetOpened Then
                Dim strMsgboxPrompt As String
                Dim strMsgboxTitle As String
                strMsgboxTitle = "Opening of a Final Failed (" & sp_sNum & "," & iH & ")"
                strMsgboxPrompt = "This final can not be opened for the following reason(s):" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bSessionsFinished Then strMsgboxPrompt = strMsgboxPrompt & "- The sessions have not finished." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bSemiFinalUnfinished Then strMsgboxPrompt = strMsgboxPrompt & "- The semi-finals have not finished." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bAlreadyOpen Then strMsgboxPrompt = strMsgboxPrompt & "- This final is already open." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bAnotherHeatOpen Then strMsgboxPrompt = strMsgboxPrompt & "- Another final is already open. Only one final can be open at any time." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bUnpopulatedHeat Then strMsgboxPrompt = strMsgboxPrompt & "- One or more lines in this final is not populated. Please verify TBs." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bAllHeatsFinished Then strMsgboxPrompt = strMsgboxPrompt & "- A final can only be opend if its current status is 'Not Yet Opened'" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                If bNotYetOpened Then strMsgboxPrompt = strMsgboxPrompt & "- All the first finals must be run and closed before any of the second finals can be opened."

                MsgBox(strMsgboxPrompt, MsgBoxStyle.Information, strMsgboxTitle)
            Else
                ' Statuses are set before UpdateCF, LoadHeat and WriteCompFile, so each of them
                ' runs with the heat already Active and the saved file records it.
                Comp.OssHS(sp_sNum, iH) = HeatStatus.Active
                Comp.OssRS(sp_sNum, iH, 1) = RaceStatus.Open
                If Comp.hasCF(sp_sNum) Then
                    Call UpdateCF(sp_sNum, iH)
                End If
                Call LoadHeat(sp_sNum, iH)            'Add the labels/textboxes that are required
                Call WriteCompFile(sp_CompFileName)
            End If
        Else
            ' Reached only when Comp classifies the displayed session as neither a session, a
            ' semi-final nor a final.
            MsgBox("Internal Error in btn_OpenHeat_Click")
        End If
        Exit Sub
    End Sub
    Private Sub btn_OpenHeat_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Exit Sub

    End Sub
    Private Function OnlyOneOpenHeat() As Boolean
        Dim bOnlyOneOpenHeat As Boolean 'True if only one open heat exists

    End Function
#End Region

    ''' <summary>
    ''' Runs the same RegistrateUserInput then WriteCompFile sequence as opening a session heat,
    ''' without changing any status, then confirms with a message.
    ''' </summary>
    Private Sub btn_ForceSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ForceSave.Click
        Call RegistrateUserInput()
        Call WriteCompFile(sp_CompFileName)
        MsgBox("Saved......", MsgBoxStyle.Information, "Force Save Successfull")
    End Sub

    ''' <summary>
    ''' Shows a fixed notice about opening finals manually in a modal frm_GenMsg.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An upper bound of 4 gives five elements, indexes 0 to 4, and all of them are filled
        ' below.
        Dim lpMessage(4) As String
        lpMessage(0) = "Please Note: Finals must be opened manually."
        lpMessage(1) = "From this version of SyveVel, finals can be run in any sequence."
        lpMessage(2) = "As a consequence of this the finals must be opened manually in the sequence you intend to run them."
        lpMessage(3) = "Use the button labelled 'Open this Final' to open a final."
        lpMessage(4) = "Only one final can be opened at any time."

        'Create a new dialog form that can display long text file and wait for a date click
        Dim lpMyDialog As New frm_GenMsg(lpMessage)

        'Display the form
        Dim lpResult As DialogResult = lpMyDialog.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly once the dialog returns.
        lpMyDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on every scroll event of the panel, so the control coordinates are dumped after each
    ''' scroll step.
    ''' </summary>
    Private Sub pnl_FormDataInfo_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pnl_FormDataInfo.Scroll
        DumpOssControlsCoordinatesHeat()
    End Sub

    Private Sub lbl_CompName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompName.Click
        ' These label handlers do nothing unless tpAutoTest is True; this click shows the vertical
        ' location of pnl_FormData.
        If Not tpAutoTest Then Exit Sub

        MsgBox("pnl_FormData.Location.Y = " & pnl_FormData.Location.Y)

        Exit Sub
    End Sub

    Private Sub lbl_CompName_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompName.MouseDoubleClick
        ' The double-click shows sp_CompID under the same tpAutoTest gate.
        If Not tpAutoTest Then Exit Sub
        MsgBox(sp_CompID)
    End Sub

    Private Sub lbl_CompPlaceDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompPlaceDate.Click
        If Not tpAutoTest Then Exit Sub

        MsgBox(spFormPanelsResetCounter(5))
    End Sub

    ''' <summary>
    ''' Shows the TBeFGroup value of every line of heat H in Comp.LastFinal, headed by the Where
    ''' text. It returns at once unless tpAutoTest is True and H is 2.
    ''' </summary>
    Private Sub DisplayOldTBeFGroups(ByVal H As Integer, ByVal Where As String)
        If Not tpAutoTest Then Exit Sub
        If H <> 2 Then Exit Sub

        Dim iL As Integer
        Dim sHeader As String

        sHeader = "This is the Old signature" & Chr(13) & Chr(10)
        sHeader = sHeader & Where & Chr(13) & Chr(10) & Chr(13) & Chr(10)

        ' The line count comes from heat H of LastFinal, while TBeFGroup is indexed by heat and
        ' line only.
        For iL = 1 To Comp.OssNumLines(Comp.LastFinal, H)
            sHeader = sHeader & "Line " & iL & " = " & Comp.TBeFGroup(H, iL) & Chr(13) & Chr(10)
        Next
        MsgBox(sHeader)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Uses the same gating as DisplayOldTBeFGroups, but shows the caller's newSignature string as
    ''' given instead of reading values from Comp.
    ''' </summary>
    Private Sub DisplayNewTBeFGroups(ByVal H As Integer, ByVal newSignature As String, ByVal Where As String)
        If Not tpAutoTest Then Exit Sub
        If H <> 2 Then Exit Sub

        Dim iL As Integer
        Dim sHeader As String

        sHeader = "This is the New signature" & Chr(13) & Chr(10)
        sHeader = sHeader & Where & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        sHeader = sHeader & "TBeF groups = " & newSignature
        MsgBox(sHeader)
        Exit Sub
    End Sub


    ''' <summary>
    ''' Builds a text table of heat cH in session cS, one row per draw line, and shows it. It does
    ''' nothing for any session other than 2 and is not gated by tpAutoTest.
    ''' </summary>
    Private Sub DisplayHeat(ByVal cS As Integer, ByVal cH As Integer)
        If cS <> 2 Then Exit Sub
        Dim sp As String

        ' Starting from Nothing works because the & operator treats Nothing as an empty string.
        sp = Nothing
        For iL = 1 To Comp.OssNumLines(cS, cH)
            'Load the Box divisions for the unit name fields       
            sp = sp & Strings.Left(Comp.UnitName(Comp.OssDraw(cS, cH, iL)) & StrDup(20, " "), 20)
            ' Each column value has 20 spaces appended before Strings.Left cuts it. For the unit
            ' name above, a cut at 20 turns a three-letter name into that name plus 17 spaces.
            sp = sp & Strings.Left(Comp.OssTotal(cS, cH, iL) & StrDup(20, " "), 30)
            sp = sp & Strings.Left(Comp.OssCF(cS, cH, iL) & StrDup(20, " "), 40)
            sp = sp & Strings.Left(Comp.OssGT(cS, cH, iL) & StrDup(20, " "), 50)
            sp = sp & Strings.Left(Comp.OssPos(cS, cH, iL) & StrDup(20, " "), 60)
            For r = 1 To Comp.OsxNumRaces(cS, cH)
            Next r

            ' CR LF ends each row, so every draw line appears on its own line in the box.
            sp = sp & Chr(13) & Chr(10)
        Next

        MsgBox(sp, MsgBoxStyle.Information, "Tittel")

        Exit Sub
    End Sub

    ''' <summary>
    ''' Calls PaintLaptopBottomLine with the paint arguments on every repaint of the form.
    ''' </summary>
    Private Sub frm_OSS_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintLaptopBottomLine(e)
    End Sub

    ''' <summary>
    ''' Holds two public Integer fields, _S and _H, with the same layout as ArgumentType and no
    ''' logic.
    ''' </summary>
    Public Class ArgsLiveStream1
        Public _S As Integer
        Public _H As Integer
    End Class

    ''' <summary>
    ''' Holds a single public Integer, HeatInProgress, with no logic.
    ''' </summary>
    Private Class WSArguments
        Public HeatInProgress As Integer
    End Class

    ''' <summary>
    ''' Holds a session and heat number pair as public fields, with no logic.
    ''' </summary>
    Private Class DetailedResultsArgs
        Public ThisSession As Integer
        Public ThisHeat As Integer
    End Class

    Public Class ArgumentType
        Public _S As Integer 'sNum of Heat to be run
        Public _H As Integer 'hNum of the Heat to be run
    End Class

End Class
