Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form
    '----------------------------------------------------------------------------------------------------------------
    '   The Worker Form will be used for the Arena Party and Assistant Referees data capture.  It will have three
    '   variants depending on the value in FormType.
    '       AR = Assistant Referees
    '       AP = Arena Party
    '       NOCS = Headquarters
    '
    '   This forms scroll bars are not controlled in the same fashsion as the other forms.  The scroll bars are always
    '   present in the panel.
    '
    '----------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------
    '   Dimensions need to be added to the following variables on the Designer
    '-------------------------------------------------------------------------------------------------
    '                                                                 Maximum number.

    Private Sub DisplayWorkerBoxes()
        'Declarations
        Dim bPopQF, bPopSF, bPopFin As Boolean                          'Used to verify pairings were active before trying to populate
        Dim hdrTop As Integer
        Dim hdrLeft As Integer
        Dim hdrWidth As Integer
        Dim hdrHeight As Integer
        Dim hdrGap As Integer
        Dim HeatTop As Integer
        Dim hdrHeatGap As Integer
        Dim vWidth As Integer
        Dim vHeight As Integer
        Dim cbWidth As Integer
        Dim cbHeight As Integer
        Dim sesIndex As Integer
        Dim heatIndex As Integer
        Dim lineIndex As Integer
        Dim LineOffset As Integer
        Dim lineNum As Integer
        Dim heatNum As Integer

        'Onscreen control visible properties
        hdrTop = 20                                         'Header info (Team, Pool, etc) top coordinate
        hdrLeft = 50                                       'Header info (Team, Pool, etc) left coordinate
        hdrWidth = TextBoxWidth
        hdrHeight = 20                                     'Header info (Team, Pool, etc) height
        hdrGap = 15
        HeatTop = 100
        hdrHeatGap = 15                                     'Vertical gap between header and first heat line
        vWidth = 25                                         'Comp massage line width
        vHeight = 20                                        'Comp massage line height
        cbWidth = 30                                        'Checkbox width
        cbHeight = TextBoxHeight                                 'Checkbox height

        'Block checks to see if control can be visible.
        If rbtn_NormalSes.Checked Then
            If cbox_1stPopulateSes.SelectedIndex = 0 Then bPopQF = False Else bPopQF = True
            If cbox_1stPopulateSF.SelectedIndex = 0 Then bPopSF = False Else bPopSF = True
            If cbox_1stPopulateFin.SelectedIndex = 0 Then bPopFin = False Else bPopFin = True
        End If

        'Eliminate scrollbar jumping to top of screen with each textbox creation.  Allows user to continue to populate
        pnl_FormData.AutoScrollPosition = New Point(0, 0)
        ' Layout is suspended while many controls are moved and shown. It is resumed once after
        ' all three groups are placed.
        pnl_FormData.SuspendLayout()

        'Hide all the labels and text boxes at current maximum session and maximum heats
        For sesIndex = 1 To Comp.TotNumSessions
            '---------------------------------------------------------------------------------------------------------            
            'Individual Session
            '---------------------------------------------------------------------------------------------------------            
            'Hide the Session Labels and Heat Labels
            lbl_Session(sesIndex).Visible = False
            ' The hide pass covers every session and every possible heat. Errors from labels or
            ' boxes that do not exist are ignored so the pass goes on.
            For heatIndex = 1 To MaxNumHeats
                Try
                    lbl_Heat(sesIndex, heatIndex).Visible = False
                Catch ex As Exception

                End Try
                For lineIndex = 1 To wwNumCreatedTextBoxLines
                    Try
                        tbox_Team(sesIndex, heatIndex, lineIndex).Visible = False
                    Catch ex As Exception

                    End Try
                Next
            Next
        Next

        For sesIndex = 1 To Comp.NumSessions
            '---------------------------------------------------------------------------------------------------------            
            'Individual Session
            '---------------------------------------------------------------------------------------------------------            
            'Display the Session Labels and Heat Labels
            lbl_Session(sesIndex).Visible = True
            ' Column x = 50 + (session-1)*(TextBoxWidth+15). For example, session 3 starts at 50 +
            ' 2*(TextBoxWidth+15).
            lbl_Session(sesIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), hdrTop)
            ' Every column takes its first-row offset from session 1's label height. This keeps
            ' rows aligned across columns.
            LineOffset = hdrTop + lbl_Session(1).Height + hdrGap            'Top of first text box in heat (used below)

            'Set the number of used lines and column header boxes to true
            lineNum = 0                                 'Count of number of used lines
            For heatIndex = 1 To wwNumHeats(sesIndex)
                'Display the Heat labels
                lbl_Heat(sesIndex, heatIndex).Visible = True
                ' Label top = LineOffset + (heat-1)*35 + lineNum*35 + (heat-1)*15. Here lineNum
                ' counts the rows of the earlier heats in this column. With 3 rows in heat 1, the
                ' heat 2 label sits at LineOffset+35+105+15 = LineOffset+155, which is 30 above
                ' its first box.
                lbl_Heat(sesIndex, heatIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), _
                    LineOffset + (heatIndex - 1) * (hdrHeight + hdrHeatGap) + lineNum * (vHeight + hdrHeatGap) + (heatIndex - 1) * hdrHeatGap)

                'Set the number of used lines with textboxes
                For lineIndex = 1 To LastLine("Ses", True, sesIndex, heatIndex)
                    ' Rows are requested in increasing order, so each missing row is created
                    ' before its box is positioned.
                    If lineIndex > wwNumCreatedTextBoxLines Then
                        CreateOneMoreLine(lineIndex, hdrWidth, cbHeight)             '9/10/2016 Added per global change
                    End If

                    lineNum = lineNum + 1
                    tbox_Team(sesIndex, heatIndex, lineIndex).Visible = True
                    ' Box top = LineOffset + heat*15 + lineNum*35 + (heat-1)*15. lineNum has
                    ' already been incremented and is not reset between heats. For example, heat 1
                    ' row 1 sits at LineOffset+50. With 3 rows in heat 1, heat 2 row 1 (lineNum 4)
                    ' sits at LineOffset+30+140+15 = LineOffset+185.
                    tbox_Team(sesIndex, heatIndex, lineIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), _
                        LineOffset + (heatIndex * hdrHeatGap) + lineNum * (vHeight + hdrHeatGap) + (heatIndex - 1) * hdrHeatGap)
                Next

                ' When a VB For loop finishes, its counter is one past the limit, so lineIndex - 1
                ' equals the count LastLine returned. If LastLine returns 0 or less, the loop body
                ' never runs, lineIndex stays 1 and the stored count is 0.
                wwNumUsedTextBoxLines(sesIndex, heatIndex) = lineIndex - 1
                If FormType = "AP" Then Comp.ApNumLines(sesIndex, heatIndex) = wwNumUsedTextBoxLines(sesIndex, heatIndex)
                If FormType = "AR" Then Comp.ArNumLines(sesIndex, heatIndex) = wwNumUsedTextBoxLines(sesIndex, heatIndex)
            Next
        Next

        'SemiFinal Sessions, if applicable
        If Comp.hasSemiFinal Then
            For sesIndex = Comp.FirstSemiFinal To Comp.LastSemiFinal
                '-----------------------------------------------------------------------------------------------------      
                'Individual Session
                '-----------------------------------------------------------------------------------------------------      
                'Display the Session Labels and Heat Labels
                lbl_Session(sesIndex).Visible = True
                lbl_Session(sesIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), hdrTop)
                LineOffset = hdrTop + lbl_Session(1).Height + hdrGap            'Top of first text box in heat (used below)

                'Set the number of used lines and column header tboxes to true
                lineNum = 0                                 'Count of number of used lines
                For heatIndex = 1 To wwNumHeats(sesIndex)
                    'Display the Heat labels
                    lbl_Heat(sesIndex, heatIndex).Visible = True
                    lbl_Heat(sesIndex, heatIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), _
                        LineOffset + (heatIndex - 1) * (hdrHeight + hdrHeatGap) + lineNum * (vHeight + hdrHeatGap) + (heatIndex - 1) * hdrHeatGap)

                    'Set the number of used lines with textboxes and column headers
                    For lineIndex = 1 To LastLine("SF", True, sesIndex, heatIndex)
                        If lineIndex > wwNumCreatedTextBoxLines Then
                            CreateOneMoreLine(lineIndex, hdrWidth, cbHeight)             '9/10/2016 Added per global change
                        End If

                        lineNum = lineNum + 1
                        tbox_Team(sesIndex, heatIndex, lineIndex).Visible = True
                        tbox_Team(sesIndex, heatIndex, lineIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), _
                            LineOffset + (heatIndex * hdrHeatGap) + lineNum * (vHeight + hdrHeatGap) + (heatIndex - 1) * hdrHeatGap)
                    Next

                    wwNumUsedTextBoxLines(sesIndex, heatIndex) = lineIndex - 1
                    If FormType = "AP" Then Comp.ApNumLines(sesIndex, heatIndex) = wwNumUsedTextBoxLines(sesIndex, heatIndex)
                    If FormType = "AR" Then Comp.ArNumLines(sesIndex, heatIndex) = wwNumUsedTextBoxLines(sesIndex, heatIndex)
                Next
            Next
        End If

        'Finals, if applicable
        If Comp.hasFinal Then
            For sesIndex = Comp.FirstFinal To Comp.LastFinal
                '-----------------------------------------------------------------------------------------------------      
                'Individual Session
                '-----------------------------------------------------------------------------------------------------      
                'Display the Session Labels and Heat Labels
                lbl_Session(sesIndex).Visible = True
                lbl_Session(sesIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), hdrTop)
                LineOffset = hdrTop + lbl_Session(1).Height + hdrGap            'Top of first text box in heat (used below)

                'Set the number of used lines and column header Labels to true
                lineNum = 0                                     'Count of number of used lines
                heatNum = 0
                ' heatNum always equals heatIndex here, because it starts at 0 and is incremented
                ' once per heat.
                For heatIndex = 1 To wwNumHeats(sesIndex)
                    heatNum = heatNum + 1
                    'Display the Heat labels
                    lbl_Heat(sesIndex, heatIndex).Visible = True
                    lbl_Heat(sesIndex, heatIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), _
                        LineOffset + (heatNum - 1) * (hdrHeight + hdrHeatGap) + lineNum * (vHeight + hdrHeatGap) + (heatNum - 1) * hdrHeatGap)

                    'Set the number of used lines with textboxes and column headers
                    For lineIndex = 1 To LastLine("Fin", True, sesIndex, heatIndex)
                        If lineIndex > wwNumCreatedTextBoxLines Then
                            CreateOneMoreLine(lineIndex, hdrWidth, cbHeight)             '9/10/2016 Added per global change
                        End If

                        lineNum = lineNum + 1
                        tbox_Team(sesIndex, heatIndex, lineIndex).Visible = True
                        tbox_Team(sesIndex, heatIndex, lineIndex).Location = New Point(hdrLeft + (sesIndex - 1) * (hdrWidth + hdrGap), _
                            LineOffset + (heatNum * hdrHeatGap) + lineNum * (vHeight + hdrHeatGap) + (heatNum - 1) * hdrHeatGap)
                    Next
                    wwNumUsedTextBoxLines(sesIndex, heatIndex) = lineIndex - 1
                    If FormType = "AP" Then Comp.ApNumLines(sesIndex, heatIndex) = wwNumUsedTextBoxLines(sesIndex, heatIndex)
                    If FormType = "AR" Then Comp.ArNumLines(sesIndex, heatIndex) = wwNumUsedTextBoxLines(sesIndex, heatIndex)
                Next
            Next
        End If                                                              'If Comp.hasFinal Then

        'Keep track of maximum number of heats
        If FormType = "AP" Then Comp.ApMaxNumHeats = MaxNumHeats
        ' These are recorded after all three groups are laid out, so they include any rows created
        ' on demand above.
        If FormType = "AP" Then Comp.ApMaxGenLines = wwNumCreatedTextBoxLines
        If FormType = "AR" Then Comp.ArMaxNumHeats = MaxNumHeats
        If FormType = "AR" Then Comp.ArMaxGenLines = wwNumCreatedTextBoxLines

        'Resume Scroll bars, etc.
        pnl_FormData.ResumeLayout()

        '------------------------------------------------------------------------------------------
        'Debug statement
        '------------------------------------------------------------------------------------------
        DumpControlCoordinates()                        'GPC508-I-15
    End Sub

    ''' <summary>
    ''' Returns how many rows a heat shows in a group. With extraLine True it returns the capacity:
    ''' MaxNumLines in Normal mode and twice that in Double mode. With neither option checked, the
    ''' count is read from the group's line-count box.
    ''' </summary>
    Private Function LastLine(ByVal sessionType As String, ByVal extraLine As Boolean, ByVal s As Integer, ByVal h As Integer) As Integer
        'This function is used by the WorkerBoxes.  Since there is not a corresponding data structure that is parallel to the
        'worker form information, we need to go to the form and find the information.
        'Inputs:
        '   SessionType         String      Ses, SF, Fin.  Which of the three groups of input boxes
        '   extraLine           Boolean     Does display require adding an addition line for Ses or SF?
        '   s                   Integer     Session number.  Only used if extraLine false and OSS pairings
        '   h                   Integer     Heat number.  Only used if extraLine false and OSS pairings
        'Outputs:
        '   LastLine            Integer     The last line needed to display the information
        '
        'Code below may change if a session of Finals has less heats than the other Finals sessions.
        'Assumes continuous fill of textboxes meaning never a blank line between names.

        'Verify that only three session types are being used.
        If sessionType <> "Ses" And sessionType <> "SF" And sessionType <> "Fin" Then
            ' An unknown type only shows this message. The function then ends without a Return and
            ' yields 0, so the heat shows no rows.
            MsgBox("Error in Function LastLine")
        End If

        If sessionType = "Ses" Then
            If rbtn_NormalSes.Checked Then
                'Normal population
                If extraLine Then
                    Return MaxNumLinesSes                           'Number of lines needed for an additional population type
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    Return wwNumUsedTextBoxLines(s, h)                  'Normal population
                End If
            ElseIf rbtn_DoubleSes.Checked Then
                'Double population
                If extraLine Then
                    Return 2 * MaxNumLinesSes                       'Number of lines needed for an additional population type
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    Return 2 * wwNumUsedTextBoxLines(s, h)              'Double population
                End If
            Else
                ' Individual mode takes the typed or selected count as is. It is not limited to
                ' MaxNumLinesSes.
                Return GPC_StrToInt(cbox_NumLinesSes.Text)              'Individual
            End If
        ElseIf sessionType = "SF" Then
            If rbtn_NormalSF.Checked Then
                'Normal population
                If extraLine Then
                    Return MaxNumLinesSF                            'Number of lines needed for an additional population type
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    Return wwNumUsedTextBoxLines(s, h)              'Normal population
                End If
            ElseIf rbtn_DoubleSF.Checked Then
                'Double population
                If extraLine Then
                    Return 2 * MaxNumLinesSF                        'Number of lines needed for an additional population type
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    Return 2 * wwNumUsedTextBoxLines(s, h)          'Double population
                End If
            Else
                Return GPC_StrToInt(cbox_NumLinesSF.Text)               'Individual
            End If
        ElseIf sessionType = "Fin" Then
            If rbtn_NormalFin.Checked Then
                'Normal population
                If extraLine Then
                    Return MaxNumLinesFin                            'Number of lines needed for an additional population type
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    Return wwNumUsedTextBoxLines(s, h)              'Normal population
                End If
            ElseIf rbtn_DoubleFin.Checked Then
                'Double population
                If extraLine Then
                    Return 2 * MaxNumLinesFin                        'Number of lines needed for an additional population type
                Else
                    If tpAutoTest Then MsgBox("Not Used!")
                    Return 2 * wwNumUsedTextBoxLines(s, h)          'Double population
                End If
            Else
                Return GPC_StrToInt(cbox_NumLinesFin.Text)               'Individual
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True as soon as any box in rows startRow to endRow of any heat in the group holds
    ''' text. If startRow is greater than endRow, nothing is scanned and the result is False.
    ''' </summary>
    Private Function InfoWillBeOverwritten(ByVal sessionType As String, ByVal startRow As Integer, ByVal endRow As Integer) As Boolean
        'This function determines whether there is any information in a region that is about to be changed.  If there
        'is information in the active session then Return True so the user is forced to find another way to input information.
        'Inputs:
        '   SessionType     String      Ses, SF, Fin.  Which of the three groups of input boxes
        '   startRow        Integer     Top row used in comparison
        '   endRow          Integer     Bottom row used in comparison
        'Outputs:
        '   Boolean         Byte        True:   There is information in the region changed that will be over written
        '                               False:  Region is empty and it is okay to read in new data


        Dim StartSesIndex As Integer                'Beginning session
        Dim EndSesIndex As Integer                  'Last session
        Dim sesIndex As Integer                     'Session Index
        Dim heatIndex As Integer                    'Heat Index
        Dim lineIndex As Integer                    'Line Index

        'Verify that only three session types are being used.
        If sessionType <> "Ses" And sessionType <> "SF" And sessionType <> "Fin" Then
            MsgBox("Error in Function InfoWillBeOverwritten")
        End If

        If sessionType = "Ses" Then
            ' The Ses group runs from spFirstSession to Comp.LastSession, while DisplayWorkerBoxes
            ' shows sessions 1 to Comp.NumSessions.
            StartSesIndex = spFirstSession
            EndSesIndex = Comp.LastSession
        ElseIf sessionType = "SF" Then
            StartSesIndex = Comp.FirstSemiFinal
            EndSesIndex = Comp.LastSemiFinal
        ElseIf sessionType = "Fin" Then
            StartSesIndex = Comp.FirstFinal
            EndSesIndex = Comp.LastFinal
        End If


        For sesIndex = StartSesIndex To EndSesIndex
            For heatIndex = 1 To wwNumHeats(sesIndex)
                ' There is no Try here, unlike the display code, so every row in the range needs
                ' an existing box in each heat scanned.
                For lineIndex = startRow To endRow
                    If Not String.IsNullOrEmpty(tbox_Team(sesIndex, heatIndex, lineIndex).Text) Then Return True
                Next
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Fills the Ses columns with names from Comp.OssDraw, starting each heat at the draw heat
    ''' shifted by heatIndex. It then copies every created row into Comp.AP or Comp.AR according to
    ''' FormType.
    ''' </summary>
    Private Sub FillInNamesSes(ByVal populationType As String, ByVal heatIndex As Integer)
        'This subroutine automatically fills in the team and pool information for the
        'Arena Party page based on the two population types and 1st population heat index.
        'Inputs:
        '   PopulationType  String      Normal or Double population?
        '   heatIndex       Integer     Which heat is the first heat of all the pools?
        'Outputs:
        '
        'This code only handles pure VP Saturdays, pure QF Saturdays, and pure Final Sunday.
        BulkAdd = True                              'Do not call change routine when doing bulk load

        Dim sesIndex As Integer                     'Session index as int it is read across columns
        Dim heatIndex_2 As Integer                  'Heat index as it is read down heats
        Dim lineIndex As Integer                    'Index of lines of information
        Dim drawHeatIndex As Integer                'Heat of the draw shown in the current heat
        Dim lineOffset As Integer                   'Used in double populations to have all the information start in the correct
        '                                           'column

        For sesIndex = spFirstSession To Comp.NumSessions
            ' Every session uses its own heat count for its loop and for the wrap below.
            For heatIndex_2 = spFirstHeat To wwNumHeats(sesIndex)
                'Determine which is the first pool to display, keep in bounds.  heatIndex used to ensure that teams play
                'at most one game in a session.  Other scheduling considerations may also be solved using heatIndex.
                drawHeatIndex = heatIndex_2 + heatIndex
                ' The wrap subtracts the heat count only once, so the result stays in range only
                ' while heatIndex is between 0 and that count. For example, with 4 heats and
                ' heatIndex 2, heats 1 to 4 show draw heats 3, 4, 1 and 2. A heatIndex of 0 shows
                ' each heat's own draw.
                If drawHeatIndex > wwNumHeats(sesIndex) Then drawHeatIndex = drawHeatIndex - wwNumHeats(sesIndex)         '4/15/2012

                'Find the information and display it in the text boxes.
                If populationType = "Normal" Then
                    lineOffset = 0
                ElseIf populationType = "Double" Then
                    ' In a Double fill the second set of names starts just below the Normal rows.
                    ' LastLine shows 2 * MaxNumLinesSes rows in that mode to make room. For
                    ' example, with MaxNumLinesSes = 4, the names go into rows 5 to 8.
                    lineOffset = MaxNumLinesSes
                End If
                For lineIndex = 1 To wwNumUsedTextBoxLines(sesIndex, heatIndex_2)
                    Try
                        ' Any failure while looking up a name or a box is swallowed. The row keeps
                        ' its previous text and the fill goes on.
                        tbox_Team(sesIndex, heatIndex_2, lineIndex + lineOffset).Text = Comp.UnitName(Comp.OssDraw(sesIndex, drawHeatIndex, lineIndex))
                    Catch ex As Exception
                    End Try
                Next

                'Save the Arena Party information if target page is related to the same page variable
                For lineIndex = 1 To wwNumCreatedTextBoxLines                           '9/10/2016 Added per global change
                    If FormType = "AP" Then Comp.AP(sesIndex, heatIndex_2, lineIndex) = tbox_Team(sesIndex, heatIndex_2, lineIndex).Text
                    If FormType = "AR" Then Comp.AR(sesIndex, heatIndex_2, lineIndex) = tbox_Team(sesIndex, heatIndex_2, lineIndex).Text
                Next

                If rbtn_NormalSes.Checked = True Then
                    'Record that information that is going into the cInfo array is a VP type population.
                    If populationType = "Normal" Then
                        ' The stored value is the starting heat offset as text. Index 1 is Ses, 2
                        ' is SF and 3 is Fin. ResetType overwrites it with "-1" for individual
                        ' entry. This is rewritten for every heat with the same value.
                        If FormType = "AP" Then Comp.ArenaPartyType(1) = CStr(heatIndex)
                        If FormType = "AR" Then Comp.AssistantRefereesType(1) = CStr(heatIndex)
                        ' This arms the one-time warning in ResetType. It is only set by a Normal
                        ' fill while the Normal option is checked.
                        TypeMsg = True
                    End If
                End If
            Next
        Next

        BulkAdd = False                             'Return to calling value
    End Sub

    ''' <summary>
    ''' Same fill as FillInNamesSes for the semi-final sessions. It does nothing when there are no
    ''' semi-finals.
    ''' </summary>
    Private Sub FillInNamesSF(ByVal populationType As String, ByVal heatIndex As Integer)
        'This subroutine automatically fills in the team and pool information for the
        'Arena Party page based on the two population types and 1st population heat index.
        'Inputs:
        '   PopulationType  String      Normal or Double population?
        '   heatIndex       Integer     Which heat is the first heat of all the pools?
        'Outputs:
        '
        'This code only handles pure VP Saturdays, pure QF Saturdays, and pure Final Sunday.
        If Comp.NumSemiFinals = 0 Then Exit Sub     '8/14/2008
        ' The early exit above runs before BulkAdd is set, so it cannot leave the flag on. Every
        ' later path must clear it again at the end.
        BulkAdd = True                              'Do not call change routine when doing bulk load

        Dim sesIndex As Integer                     'Session index as int it is read across columns
        Dim heatIndex_2 As Integer                  'Heat index as it is read down heats
        Dim lineIndex As Integer                    'Index of lines of information
        Dim drawHeatIndex As Integer                'Heat of the draw shown in the current heat
        Dim lineOffset As Integer                   'Used in double populations to have all the information start in the correct column

        For sesIndex = Comp.FirstSemiFinal To Comp.LastSemiFinal
            For heatIndex_2 = spFirstHeat To wwNumHeats(sesIndex)
                'Determine which is the first pool to display, keep in bounds.  heatIndex used to ensure that teams play
                'at most one game in a session.  Other scheduling considerations may also be solved using heatIndex.
                drawHeatIndex = heatIndex_2 + heatIndex
                ' The heat loop above uses each semi-final's own count, but the wrap always uses
                ' the first semi-final's count.
                If drawHeatIndex > wwNumHeats(Comp.FirstSemiFinal) Then drawHeatIndex = drawHeatIndex - wwNumHeats(Comp.FirstSemiFinal)         '8/11/2008

                'Find the information and display it in the text boxes.
                If populationType = "Normal" Then
                    lineOffset = 0
                ElseIf populationType = "Double" Then
                    lineOffset = MaxNumLinesSF
                End If
                For lineIndex = 1 To wwNumUsedTextBoxLines(sesIndex, heatIndex_2)
                    Try     '8/11/2008 Added for handling missing teams
                        tbox_Team(sesIndex, heatIndex_2, lineIndex + lineOffset).Text = Comp.UnitName(Comp.OssDraw(sesIndex, drawHeatIndex, lineIndex))
                    Catch ex As Exception
                    End Try
                Next

                'Save the Arena Party information if target page is related to the same page variable
                For lineIndex = 1 To wwNumCreatedTextBoxLines                           '9/10/2016 Added per global change
                    If FormType = "AP" Then Comp.AP(sesIndex, heatIndex_2, lineIndex) = tbox_Team(sesIndex, heatIndex_2, lineIndex).Text
                    If FormType = "AR" Then Comp.AR(sesIndex, heatIndex_2, lineIndex) = tbox_Team(sesIndex, heatIndex_2, lineIndex).Text
                Next

                If rbtn_NormalSF.Checked = True Then
                    'Record that information that is going into the cInfo array is a VP type population.
                    If populationType = "Normal" Then
                        If FormType = "AP" Then Comp.ArenaPartyType(2) = CStr(heatIndex)
                        If FormType = "AR" Then Comp.AssistantRefereesType(2) = CStr(heatIndex)
                        TypeMsg = True
                    End If
                End If
            Next
        Next

        BulkAdd = False                                                 'Return to calling value
    End Sub

    ''' <summary>
    ''' Same fill as FillInNamesSes for the final sessions. It does nothing when there are no
    ''' finals.
    ''' </summary>
    Private Sub FillInNamesFin(ByVal populationType As String, ByVal heatIndex As Integer)
        'This subroutine automatically fills in the team and pool information for the
        'Arena Party page based on the two population types and 1st population heat index.
        'Inputs:
        '   PopulationType  String      Normal or Double population?
        '   heatIndex       Integer     Which heat is the first heat of all the pools?
        'Outputs:
        '
        'This code only handles pure VP Saturdays, pure QF Saturdays, and pure Final Sunday.
        If Comp.NumFinals = 0 Then Exit Sub     '8/14/2008
        BulkAdd = True                          'Do not call change routine when doing bulk load

        Dim sesIndex As Integer                 'Session Index as int session column across worksheet
        Dim heatIndex_2 As Integer              'Heat index as it goes down in the group.
        Dim lineIndex As Integer                'Index of lines of information for each heat
        Dim drawHeatIndex As Integer            'Heat of the draw shown in the current heat
        Dim lineOffset As Integer               'Used in double populations to have all the information start in the correct column
        lineOffset = 0


        'Worksheet with pairings.
        For sesIndex = Comp.FirstFinal To Comp.LastFinal
            ' Unlike the Ses and SF fills, this loop starts at heat 1 rather than spFirstHeat, and
            ' every final uses the first final's heat count.
            For heatIndex_2 = 1 To wwNumHeats(Comp.FirstFinal)
                'Determine which is the first pool to display, keep in bounds.  heatIndex used to ensure that teams play
                'at most one game in a session.  Other scheduling considerations may also be solved using heatIndex.
                drawHeatIndex = heatIndex_2 + heatIndex
                If drawHeatIndex > wwNumHeats(Comp.FirstFinal) Then drawHeatIndex = drawHeatIndex - wwNumHeats(Comp.FirstFinal)            '8/17/2008

                'Find the information and display it in the text boxes.
                If populationType = "Normal" Then
                    lineOffset = 0
                ElseIf populationType = "Double" Then
                    lineOffset = MaxNumLinesFin
                End If
                For lineIndex = 1 To wwNumUsedTextBoxLines(sesIndex, heatIndex_2)
                    Try     '8/11/2008 Added for handling missing teams
                        tbox_Team(sesIndex, heatIndex_2, lineIndex + lineOffset).Text = Comp.UnitName(Comp.OssDraw(sesIndex, drawHeatIndex, lineIndex))
                    Catch ex As Exception
                    End Try
                Next

                'Save the Arena Party information if target page is related to the same page variable
                For lineIndex = 1 To wwNumCreatedTextBoxLines                           '9/10/2016 Added per global change
                    If FormType = "AP" Then Comp.AP(sesIndex, heatIndex_2, lineIndex) = tbox_Team(sesIndex, heatIndex_2, lineIndex).Text
                    If FormType = "AR" Then Comp.AR(sesIndex, heatIndex_2, lineIndex) = tbox_Team(sesIndex, heatIndex_2, lineIndex).Text
                Next

                If rbtn_NormalFin.Checked = True Then
                    'Record that information that is going into the cInfo array is a VP type population.
                    If populationType = "Normal" Then
                        If FormType = "AP" Then Comp.ArenaPartyType(3) = CStr(heatIndex)
                        If FormType = "AR" Then Comp.AssistantRefereesType(3) = CStr(heatIndex)
                        TypeMsg = True
                    End If
                End If
            Next
        Next

        BulkAdd = False                                             'Return to calling value
    End Sub

    ''' <summary>
    ''' Marks the group as individually entered with "-1". If a Normal fill had armed TypeMsg, it
    ''' warns once and disarms it. Any FormType other than AP or AR changes nothing.
    ''' </summary>
    Private Sub ResetType(ByVal UserAction As String, ByVal sesType As String)
        'Inputs:
        '   FormType:   AP  Arena Party
        '               AR  Assistant Referee
        '   UserAction: Change when performing a change due to user action
        '   SesType:    Session Type
        '               Ses:    Saturday Session
        '               SF:     Semi-Final
        '               Fin:    Final

        If FormType = "AP" Then
            If sesType = "Ses" Then
                Comp.ArenaPartyType(1) = "-1"                       'Individual
            ElseIf sesType = "SF" Then
                Comp.ArenaPartyType(2) = "-1"
            ElseIf sesType = "Fin" Then
                Comp.ArenaPartyType(3) = "-1"
            End If

            'Give the user the opportunity to reenter the information with the correct notice.
            If TypeMsg Then
                ' TypeMsg is cleared after showing, so further resets do not repeat the warning
                ' until another Normal fill.
                MsgBox("Arena Party information will not be printed on the Paper Score Sheets.")
                TypeMsg = False
            End If
        End If

        If FormType = "AR" Then
            If sesType = "Ses" Then
                Comp.AssistantRefereesType(1) = "-1"
            ElseIf sesType = "SF" Then
                Comp.AssistantRefereesType(2) = "-1"
            ElseIf sesType = "Fin" Then
                Comp.AssistantRefereesType(3) = "-1"
            End If

            If TypeMsg Then
                MsgBox("Assistant Referees information will not be printed on the Paper Score Sheets.")
                TypeMsg = False
            End If
        End If
    End Sub
End Class
