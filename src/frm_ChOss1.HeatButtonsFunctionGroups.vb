' Adds and deletes heats in the active session, and builds the per-action enable tables that
' decide whether those and other actions are allowed. Each click handler first asks ControlEnabled
' with the group code from GroupID, then asks for confirmation unless the user has turned it off,
' and then edits the shared ChOss arrays in place. When the session is a first double final, every
' edit is repeated on session cS + 1 so that both sessions keep the same heat layout. After an
' edit, each handler resizes the final flag arrays, calls RePosSHBP, records the input with
' RegisterUserInput and sets tmpReSeed. The InitDisabledFunctionsGroupN routines fill the
' EnabledFunctionGroupN tables: defaults come first, and then each rule only turns entries False.
Partial Public Class frm_ChOss1
  Inherits Form

#Region "Private Data"

#End Region

#Region "Heat Buttons"
  ''' <summary>
  ''' Appends one empty heat to the end of the active session. The heat that is selected has no
  ''' effect on where the new heat goes.
  ''' </summary>
  Private Sub btn_AddHeat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddHeat.Click
    Dim cS, h, l, o As Integer
    ' cS is read once, so every edit below targets this session, and also cS + 1 when it is a
    ' first double final.
    cS = ActiveSession

    ' Exit if Button is disabled
    ' Check if control is diabled
    If ControlEnabled(GroupID("AddHeat"), ActiveSession, ActiveHeat) = False Then
      ' A disabled action only shows this dialog and changes nothing.
      Dim Msg As New frm_ChOssMsg(1, newSpecificText, 1)
      Msg.ShowDialog()
      Msg.Dispose()
      Exit Sub
    End If

    ' Only a second double final that is also the last session is rejected. A second double final
    ' anywhere else passes on.
    If Comp.isSecondDblFinal(cS) Then
      If cS = Comp.TotNumSessions() Then
        MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
        Exit Sub
      End If
    End If

    ' spDisSaveMsg2 is shared with the delete handler, so ticking the box in either confirmation
    ' skips both confirmations from then on.
    If spDisSaveMsg2 = False Then
      ReDim MsgLine(3)
      MsgLine(0) = "Confirmation - Adding a new Heat"
      MsgLine(1) = "You have chosen to add an empty heat." & vbCrLf & vbCrLf
      MsgLine(2) = "This extra heat will only be added to " & Comp.SessionDesc(cS, True, True) & "." & vbCrLf & vbCrLf

      ' The flag is cleared before the dialog opens, so only a tick in this dialog can set
      ' spDisSaveMsg2.
      tmpDisFutureSaveMsgs(0) = False
      Dim Msg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
      UserResponce = Msg.ShowDialog
      Msg.Dispose()
      If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
    Else : UserResponce = DialogResult.Yes
    End If

    If UserResponce = DialogResult.Yes Then
      ' In a final, this records whether any heat is Active. If one is, the Active status moves to
      ' the new last heat.
      Dim IsH_fA As Boolean = False
      If Comp.isFinal(cS) Then
        For h = 1 To ChOss.NumHeats(cS)
          If ChOss.HS(cS, h) = HeatStatus.Active Then IsH_fA = True
        Next h
      End If

      ' The count goes up first, so every NumHeats(cS) index below refers to the new heat and
      ' NumHeats(cS) - 1 refers to the old last heat.
      ChOss.NumHeats(cS) += 1
      If Comp.isFirstDblFinal(cS) Then ChOss.NumHeats(cS + 1) += 1

      ' The flag arrays are sized from the heat count of the last session, and Preserve keeps the
      ' flags already set.
      ReDim Preserve PendingUpdatesInFinal(ChOss.NumHeats(Comp.TotNumSessions()))
      ReDim Preserve RecalcFinal(ChOss.NumHeats(Comp.TotNumSessions()))

      If IsH_fA Then
        ' Example: a final has 2 heats and heat 2 is Active. After the add, heat 2 becomes
        ' NotOpenedYet, heat 3 becomes Active, and race 1 of heat 3 becomes Open.
        ChOss.HS(cS, ChOss.NumHeats(cS) - 1) = HeatStatus.NotOpenedYet
        ChOss.HS(cS, ChOss.NumHeats(cS)) = HeatStatus.Active

        ChOss.RS(cS, ChOss.NumHeats(cS) - 1, 1) = RaceStatus.NotOpenedYet
        ChOss.RS(cS, ChOss.NumHeats(cS), 1) = RaceStatus.Open
      End If

      ' The new heat starts with no lineups, which also keeps it deletable by the delete handler.
      ChOss.NumLines(cS, ChOss.NumHeats(cS)) = 0
      If Comp.isFirstDblFinal(cS) Then ChOss.NumLines(cS + 1, ChOss.NumHeats(cS + 1)) = 0

      ' The new heat takes its race count and race list from the heat before it. Example: if heat
      ' 3 has 2 races, the new heat 4 gets the same 2 entries in Races.
      ChOss.NumRaces(cS, ChOss.NumHeats(cS)) = ChOss.NumRaces(cS, ChOss.NumHeats(cS) - 1)
      If Comp.isFirstDblFinal(cS) Then _
          ChOss.NumRaces(cS + 1, ChOss.NumHeats(cS + 1)) = ChOss.NumRaces(cS + 1, ChOss.NumHeats(cS + 1) - 1)

      For o = 1 To ChOss.NumRaces(cS, ChOss.NumHeats(cS))
        ChOss.Races(cS, ChOss.NumHeats(cS), o) = ChOss.Races(cS, ChOss.NumHeats(cS) - 1, o)
      Next o
      If Comp.isFirstDblFinal(cS) Then
        For o = 1 To ChOss.NumRaces(cS + 1, ChOss.NumHeats(cS + 1))
          ChOss.Races(cS + 1, ChOss.NumHeats(cS + 1), o) = ChOss.Races(cS + 1, ChOss.NumHeats(cS + 1) - 1, o)
        Next o
      End If

      ' RRE, RRS and PP are blanked for every line up to MaxUsedLines, so the new heat slot holds
      ' nothing from earlier use. The paired session's clears use cS's race count as the loop
      ' bound.
      For l = 1 To ChOss.MaxUsedLines
        For o = 1 To ChOss.NumRaces(cS, ChOss.NumHeats(cS))
          ChOss.RRE(cS, ChOss.NumHeats(cS), o, l) = ""
          ChOss.RRS(cS, ChOss.NumHeats(cS), o, l) = ""

          If Comp.isFirstDblFinal(cS) Then ChOss.RRE(cS + 1, ChOss.NumHeats(cS + 1), o, l) = ""
          If Comp.isFirstDblFinal(cS) Then ChOss.RRS(cS + 1, ChOss.NumHeats(cS + 1), o, l) = ""
        Next o

        ChOss.PP(cS, ChOss.NumHeats(cS), l) = ""
        If Comp.isFirstDblFinal(cS) Then ChOss.PP(cS + 1, ChOss.NumHeats(cS + 1), l) = ""
      Next l

      ' A button is created only when the largest heat count now exceeds the number of heat
      ' buttons already built. MaxUsedHeatControls then follows that count.
      If MaxUsedHeatControls < ChOss.MaxUsedHeats Then
        MaxUsedHeatControls = ChOss.MaxUsedHeats()
        CreateOneMoreHeatButton(ChOss.NumHeats(cS))
      End If

      RePosSHBP()

      'Save to Archive
      RegisterUserInput(ActiveHeat, False)
      tmpReSeed = True
    End If
  End Sub

  ''' <summary>
  ''' Deletes the active heat, but only when it has no lineups. The removal works by moving every
  ''' empty heat to the end of the session and then lowering the heat count by one.
  ''' </summary>
  Private Sub btn_DelHeat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_DelHeat.Click
    Dim cS, h As Integer
    cS = ActiveSession
    ' h is the heat being deleted. It is used for the description, the not-last warning and the
    ' final update range.
    h = ActiveHeat

    ' Exit if Heat contains Lineups
    If ChOss.NumLines(cS, h) > 0 Then Exit Sub

    ' Exit if Button is disabled
    ' Check if control is diabled
    If ControlEnabled(GroupID("DelHeat"), ActiveSession, ActiveHeat) = False Then
      Dim Msg As New frm_ChOssMsg(1, newSpecificText, 1)
      Msg.ShowDialog()
      Msg.Dispose()
      Exit Sub
    End If

    Dim h_Type As String = "", l, o As Integer
    Dim IsH_A As Boolean
    Dim r As Integer

    If Comp.isSecondDblFinal(cS) Then
      If cS = Comp.TotNumSessions() Then
        MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
        Exit Sub
      End If
    End If

    ' A session must always keep at least one heat.
    If ChOss.NumHeats(cS) = 1 Then
      MsgBox("You cant remove all heats from a Session!")
      Exit Sub
    End If

    ' h_Type is used only in the message text. If no case matches, it stays an empty string.
    If Comp.isSession(cS) Then
      h_Type = "heat"
    ElseIf Comp.isSemiFinal(cS) Then
      h_Type = "semi-final"
    ElseIf Comp.isFinal(cS) Then
      h_Type = "individual final"
    End If

    ' Deleting a heat other than the last needs an extra acknowledgement. Only Cancel stops here;
    ' any other result goes on to the normal confirmation.
    If h < ChOss.NumHeats(cS) Then
      ReDim MsgLine(5)
      MsgLine(0) = "This heat is not the last one"
      MsgLine(1) = "The " & h_Type & " you intend to delete is not the last one in its session." & vbCrLf & vbCrLf
      MsgLine(2) = "Please note this action is not a common thing to do and is in no way recomended." & vbCrLf & vbCrLf
      MsgLine(3) = "All " & h_Type & "s belove the " & h_Type & " that is deleted will" & _
                    " be renamed to maintain the correct sequence of " & h_Type & "s." & vbCrLf & vbCrLf
      MsgLine(4) = "Please Select the CheckBox below and pres the OK button to acnowledge that it is your intention to delete this " & _
                    h_Type & "." & vbCrLf & vbCrLf
      MsgLine(5) = "Press the Cancel button to abort the action." & vbCrLf & vbCrLf

      Dim Msg As New frm_ChOssMsg2(MsgLine)
      UserResponce = Msg.ShowDialog()
      Msg.Dispose()
      If UserResponce = DialogResult.Cancel Then Exit Sub
    End If

    Dim IsFinalHeat As Boolean = False
    If (Comp.isFinal(cS) And ChOss.FinalsStarted) Then IsFinalHeat = True

    If spDisSaveMsg2 = False Then
      ReDim MsgLine(3)
      MsgLine(0) = "Confirmation - Delete an empty Heat"
      MsgLine(1) = "You have chosen to delete an empty Heat." & vbCrLf & vbCrLf
      ' The description is built before the count is lowered, so it uses the current heat count.
      MsgLine(2) = "The empty heat that will be deleted is " & _
                  Comp.HeatDesc(cS, h, ChOss.NumHeats(cS), True, True, False, True) & "." & vbCrLf & vbCrLf

      tmpDisFutureSaveMsgs(0) = False
      Dim Msg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
      UserResponce = Msg.ShowDialog
      Msg.Dispose()
      If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
    Else : UserResponce = DialogResult.Yes
    End If

    If UserResponce = DialogResult.Yes Then
      IsH_A = False
      If Comp.isFinal(cS) Then
        For o = 1 To ChOss.NumHeats(cS)
          If ChOss.HS(cS, o) = HeatStatus.Active Then IsH_A = True
        Next o
      End If

      ' Each empty heat takes the content of the next heat, and that next heat is then marked
      ' empty, so the gap moves down one step per pass. Example: heats 1, 2 and 3, where heat 1 is
      ' empty. Pass 1 copies 2 into 1, pass 2 copies 3 into 2, and heat 3 is left empty for the
      ' decrement.
      For o = 1 To ChOss.NumHeats(cS) - 1
        If ChOss.NumLines(cS, o) = 0 Then
          For l = 1 To ChOss.NumLines(cS, o + 1)
            ChOss.Draw(cS, o, l) = ChOss.Draw(cS, o + 1, l)
            ChOss.Draw(cS, o + 1, l) = ""
            If Comp.isFirstDblFinal(cS) Then ChOss.Draw(cS + 1, o, l) = ChOss.Draw(cS + 1, o + 1, l)
            If Comp.isFirstDblFinal(cS) Then ChOss.Draw(cS + 1, o + 1, l) = ""
          Next l
          For l = 1 To ChOss.NumRaces(cS, o + 1)
            ChOss.RS(cS, o, l) = ChOss.RS(cS, o + 1, l)
            ChOss.RS(cS, o + 1, l) = RaceStatus.NotOpenedYet
            If Comp.isFirstDblFinal(cS) Then ChOss.RS(cS + 1, o, l) = ChOss.RS(cS + 1, o + 1, l)
            If Comp.isFirstDblFinal(cS) Then ChOss.RS(cS + 1, o + 1, l) = RaceStatus.NotOpenedYet
          Next l

          ' Results and places are kept per unit, so they follow the lineup; race lists are per heat.
          ChOss.NumRaces(cS, o) = ChOss.NumRaces(cS, o + 1)
          ' Race lists are copied but not cleared at o + 1. Only the heat count that follows
          ' decides which slots are in use.
          For r = 1 To ChOss.NumRaces(cS, o)
            ChOss.Races(cS, o, r) = ChOss.Races(cS, o + 1, r)
          Next r
          If Comp.isFirstDblFinal(cS) Then
            ChOss.NumRaces(cS + 1, o) = ChOss.NumRaces(cS + 1, o + 1)
            For r = 1 To ChOss.NumRaces(cS + 1, o)
              ChOss.Races(cS + 1, o, r) = ChOss.Races(cS + 1, o + 1, r)
            Next r
          End If

          ' Heat status moves with the content, and the vacated slot becomes NotOpenedYet.
          ChOss.HS(cS, o) = ChOss.HS(cS, o + 1)
          ChOss.HS(cS, o + 1) = HeatStatus.NotOpenedYet
          If Comp.isFirstDblFinal(cS) Then ChOss.HS(cS + 1, o) = ChOss.HS(cS + 1, o + 1)
          If Comp.isFirstDblFinal(cS) Then ChOss.HS(cS + 1, o + 1) = HeatStatus.NotOpenedYet

          ' Setting NumLines of o + 1 to 0 is what makes the next pass treat that slot as empty
          ' and continue the shift.
          ChOss.NumLines(cS, o) = ChOss.NumLines(cS, o + 1)
          ChOss.NumLines(cS, o + 1) = 0
          If Comp.isFirstDblFinal(cS) Then ChOss.NumLines(cS + 1, o) = ChOss.NumLines(cS + 1, o + 1)
          If Comp.isFirstDblFinal(cS) Then ChOss.NumLines(cS + 1, o + 1) = 0

          ' TBeF is indexed by heat only, not by session.
          ChOss.TBeF(o) = ChOss.TBeF(o + 1)
          If Comp.isFirstDblFinal(cS) Then ChOss.TBeF(o) = ChOss.TBeF(o + 1)
        End If
      Next o

      ' After the shift, the last heat is empty, so lowering the count removes it.
      ChOss.NumHeats(cS) -= 1
      If Comp.isFirstDblFinal(cS) Then ChOss.NumHeats(cS + 1) -= 1
      ' As in the add handler, the Active status goes to the last remaining heat and its first
      ' race is Open.
      If IsH_A Then
        ChOss.HS(cS, ChOss.NumHeats(cS)) = HeatStatus.Active
        ChOss.RS(cS, ChOss.NumHeats(cS), 1) = RaceStatus.Open
      End If

      ReDim Preserve PendingUpdatesInFinal(ChOss.NumHeats(Comp.TotNumSessions()))
      ReDim Preserve RecalcFinal(ChOss.NumHeats(Comp.TotNumSessions()))

      ' Every heat from the deleted position to the new end is flagged. Example: deleting heat 2
      ' of 4 in a final flags heats 2 and 3.
      If Comp.isFinal(cS) Then
        For o = h To ChOss.NumHeats(cS)
          PendingUpdatesInFinal(o) = True
        Next o
      End If

      ' The session button click reloads the lineup page so that it shows the renumbered heats.
      RePosSHBP()

      'Reload the static Lineup page from scratch.
      btn_Session(cS).PerformClick()

      'Save to Archive
      RegisterUserInput(ActiveHeat, False)
      tmpReSeed = True
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Maps an action name to the group code G1 to G10 that the handlers pass to ControlEnabled. An
  ''' unknown name only shows an internal-error message and assigns no code.
  ''' </summary>
  Private Function GroupID(ByVal ControlName As String) As String
    Select Case ControlName
      Case "AddNewTPI" : GroupID = "G1"
      Case "AddPrevTPI" : GroupID = "G2"
      Case "DelTPI" : GroupID = "G3"
      Case "RenameTPI" : GroupID = "G4"
      Case "MoveTPILine" : GroupID = "G5"
      Case "MoveTPIHeat" : GroupID = "G6"
      Case "AddLine" : GroupID = "G7"
      Case "DelLine" : GroupID = "G8"
      Case "AddHeat" : GroupID = "G9"
      Case "DelHeat" : GroupID = "G10"
      Case Else : MsgBox("Internal ERROR, - ControlName (" & ControlName & ") is unknown.")
    End Select
  End Function

  ''' <summary>
  ''' Builds all ten tables. Each table is sized from TotNumSessions and MaxUsedHeats, so the counts
  ''' must be settled before this runs.
  ''' </summary>
  Private Sub InitDisabledFunctionsGroups()
    InitDisabledFunctionsGroup1()
    InitDisabledFunctionsGroup2()
    InitDisabledFunctionsGroup3()
    InitDisabledFunctionsGroup4()
    InitDisabledFunctionsGroup5()
    InitDisabledFunctionsGroup6()
    InitDisabledFunctionsGroup7()
    InitDisabledFunctionsGroup8()
    InitDisabledFunctionsGroup9()
    InitDisabledFunctionsGroup10()
  End Sub

  ''' <summary>
  ''' This table is one-dimensional, by session. After the defaults, only session 1 can remain True,
  ''' and session 1 is also turned off once sessions have started. Example: with 4 sessions not yet
  ''' started, only entry 1 is True.
  ''' </summary>
  Private Sub InitDisabledFunctionsGroup1()
    ReDim EnabledFunctionGroup1(Comp.TotNumSessions())
    InitDisabledFunctionsDefault1(EnabledFunctionGroup1)
    'If Sessions Started - Section 5.2.
    If ChOss.SessionsStarted Then EnabledFunctionGroup1(1) = False
    For s = 2 To Comp.TotNumSessions()
      EnabledFunctionGroup1(s) = False
    Next s
  End Sub

  Private Sub InitDisabledFunctionsGroup2()
    ' The table is indexed by session and heat. Since the rules after the defaults only set
    ' entries False, the order of the rules does not matter.
    ReDim EnabledFunctionGroup2(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup2)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup2)
    'If Sesion Empty - Section 5.31.5
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionPopulated(s) = False Then EnabledFunctionGroup2(s, h) = False
      Next h
    Next s
    'If Sessions has Point- Section 5.31.6
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionHavePoints(s) = True Then EnabledFunctionGroup2(s, h) = False
      Next h
    Next s

    'If Final has lineups - 5.31.7
    For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
      ' The final loops stop at NumHeats(s), so heats beyond the final's own count keep their
      ' default. FinalPopulated is indexed by heat only.
      For h = 1 To ChOss.NumHeats(s)
        ' Here the entry is disabled only when the final is not populated and the heat has
        ' lineups. Groups 3, 5 and 6 drop the lineup condition.
        If ChOss.FinalPopulated(h) = False And ChOss.NumLines(s, h) <> 0 Then EnabledFunctionGroup2(s, h) = False
      Next h
    Next s
  End Sub

  Private Sub InitDisabledFunctionsGroup3()
    ReDim EnabledFunctionGroup3(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup3)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup3)
    'If Sesion Empty - Section 5.4.5
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionPopulated(s) = False Then EnabledFunctionGroup3(s, h) = False
      Next h
    Next s
    'If Sessions has Point- Section 5.4.6
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionHavePoints(s) = True Then EnabledFunctionGroup3(s, h) = False
      Next h
    Next s
    'If Final has lineups - 5.4.7
    For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
      For h = 1 To ChOss.NumHeats(s)
        If ChOss.FinalPopulated(h) = False Then EnabledFunctionGroup3(s, h) = False
      Next h
    Next s
  End Sub

  ''' <summary>
  ''' Renaming has no rules beyond the per-session default.
  ''' </summary>
  Private Sub InitDisabledFunctionsGroup4()
    ReDim EnabledFunctionGroup4(Comp.TotNumSessions())
    InitDisabledFunctionsDefault1(EnabledFunctionGroup4)
  End Sub

  ''' <summary>
  ''' Unlike groups 2, 3 and 6, this group has no points rule.
  ''' </summary>
  Private Sub InitDisabledFunctionsGroup5()
    ReDim EnabledFunctionGroup5(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup5)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup5)
    'If Empty Session - Section 5.5.5
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionPopulated(s) = False Then EnabledFunctionGroup5(s, h) = False
      Next h
    Next s
    'If Final has lineups and Only One Final - 5.5.7
    For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
      For h = 1 To ChOss.NumHeats(s)
        If ChOss.FinalPopulated(h) = False Then EnabledFunctionGroup5(s, h) = False
      Next h
    Next s
  End Sub

  Private Sub InitDisabledFunctionsGroup6()
    ReDim EnabledFunctionGroup6(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup6)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup6)
    'If Empty Session - 5.6.5
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionPopulated(s) = False Then EnabledFunctionGroup6(s, h) = False
      Next h
    Next s
    'If Sessions has Point- Section 5.6.6
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionHavePoints(s) = True Then EnabledFunctionGroup6(s, h) = False
      Next h
    Next s
    'If Final has lineups - 5.6.7
    For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
      For h = 1 To ChOss.NumHeats(s)
        If ChOss.FinalPopulated(h) = False Then EnabledFunctionGroup6(s, h) = False
      Next h
    Next s
  End Sub

  ''' <summary>
  ''' For sessions and semi-finals, this disables every heat of a populated session. For finals, it
  ''' disables heats whose FinalPopulated is True. Group 8 uses the same rules.
  ''' </summary>
  Private Sub InitDisabledFunctionsGroup7()
    ReDim EnabledFunctionGroup7(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup7)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup7)
    'If Empty Session - 5.7.5
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      If SessionPopulated(s) = True Then
        For h = 1 To ChOss.MaxUsedHeats()
          EnabledFunctionGroup7(s, h) = False
        Next h
      End If
    Next s
    'If Not Final that is populated - 5.31.7
    For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
      For h = 1 To ChOss.NumHeats(s)
        If ChOss.FinalPopulated(h) = True Then EnabledFunctionGroup7(s, h) = False
      Next h
    Next s
  End Sub

  Private Sub InitDisabledFunctionsGroup8()
    ReDim EnabledFunctionGroup8(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup8)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup8)
    'If Empty Session - 5.8.5
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      If SessionPopulated(s) = True Then
        For h = 1 To ChOss.MaxUsedHeats()
          EnabledFunctionGroup8(s, h) = False
        Next h
      End If
    Next s
    'If Not Final that is populated - 5.8.7
    For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
      For h = 1 To ChOss.NumHeats(s)
        If ChOss.FinalPopulated(h) = True Then EnabledFunctionGroup8(s, h) = False
      Next h
    Next s
  End Sub

  ''' <summary>
  ''' Only the points rule applies, so finals keep their defaults.
  ''' </summary>
  Private Sub InitDisabledFunctionsGroup9()
    ReDim EnabledFunctionGroup9(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup9)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup9)
    'If Session Has Point Durring Final Heat - Section 5.9.3
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionHavePoints(s) = True Then EnabledFunctionGroup9(s, h) = False
      Next h
    Next s
  End Sub

  ''' <summary>
  ''' Besides the points rule, any heat with lineups is disabled in every session, finals included.
  ''' This matches the silent lineup check in the delete handler.
  ''' </summary>
  Private Sub InitDisabledFunctionsGroup10()
    ReDim EnabledFunctionGroup10(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
    InitDisabledFunctionsDefault1b(EnabledFunctionGroup10)
    InitDisabledFunctionsDefault2b(EnabledFunctionGroup10)
    'If Sessions has Point- Section 5.10.4
    For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
      For h = 1 To ChOss.MaxUsedHeats()
        If SessionHavePoints(s) = True Then EnabledFunctionGroup10(s, h) = False
      Next h
    Next s
    'If Lineups - Secvtion 5.10.6
    For s = 1 To Comp.TotNumSessions()
      For h = 1 To ChOss.MaxUsedHeats()
        If ChOss.NumLines(s, h) > 0 Then EnabledFunctionGroup10(s, h) = False
      Next h
    Next s
  End Sub

  ''' <summary>
  ''' Only indexes 1 to TotNumSessions are set True. Entry 0, created by ReDim, stays False.
  ''' </summary>
  Private Sub InitDisabledFunctionsDefault1(ByRef EnabledFunctionGroup() As Boolean)
    For s = 1 To Comp.TotNumSessions()
      EnabledFunctionGroup(s) = True
    Next s
  End Sub
End Class
