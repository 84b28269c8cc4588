Option Explicit On

Imports System.Drawing.Printing
Imports GemBox.Spreadsheet

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

#Region " CLASS LEVEL DATA "

    '*** USER INPUT RELATED DECLARATIONS ***
    'Draw Form
    '
    '***DECLARE iFORM-LEVEL CHANGE (CONTROL) EVENT INDICATORS BASED ON WINDOWS MESSAGES (FOCUS or MOUSEDOWN EVENTS)
    'RadioButtons --------------------------------------------------------------------------------------------------------------------------------------------
    Private rbtn_NumHeats_ExecuteCode2 As Boolean
    ''' <summary>
    ''' Each flag is armed on its combo's MouseDown and cleared in its SelectedIndexChanged handler.
    ''' </summary>
    Private rbtn_NumLines_ExecuteCode2 As Boolean
    'Textboxes

#End Region

#Region "LIMITED FORM USER INTERFACE - USER INPUT"


#Region " MODULE LEVEL USER INTERFACE EVENT HANDLERS FOR USER INPUT "

#Region " DRAW FORM EVENTS "

    ''' <summary>
    ''' Applies a new draw mode chosen with the radio buttons. It asks for confirmation when a draw
    ''' exists, wipes the draw, and saves the component file.
    ''' </summary>
    Private Sub ProcessUserInputDrawMode(ByVal cX As String)
        If cX <> "N" And cX <> "S" And cX <> "I" Then
            MsgBox("Internal Error! Invalid Session Type = " & cX)
            Exit Sub
        End If

        Dim col1, col2, col3, col4 As Boolean
        Dim col5 As Boolean = False
        Dim col6 As Boolean = False
        Dim chkRefresh As Boolean = False    'setting this to true will force a ReDisplay of the affected tXX Form
        Dim chkRefreshPrev As Boolean = False    'setting this to true will force a ReDisplay of the Prev tXX Form

        Dim DRH As DialogResult = DialogResult.None
        Dim DRH4 As Boolean = False

        Dim SRN As Boolean = False
        Dim SR1, SR2, SR3, SR4, SR5, SR6 As Boolean
        SR1 = False : SR2 = False : SR3 = False : SR4 = False : SR5 = False : SR6 = False
        Dim SRX() As String = New String(5) {}


        Dim msgtxt, msgtitle1, msgtitle2 As String

        '*** Leaving Control Event Check ***
        msgtitle1 = "Updating the Draw Mode"

        '*** Form Deletion Request Check ***
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            DRH = DialogResult.Cancel
        End If

        '*** Handle Request to Cancel Data Entry For This Session ***
        If DRH <> DialogResult.Cancel Then

        End If

        '*** Issue Warning Message if the current Draw is Not Empty *** 
        If DRH <> DialogResult.Cancel AndAlso Comp.DrawIsNotEmpty Then
            msgtitle2 = "Critical Action"
            msgtxt = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
            msgtxt = msgtxt & "The current Draw (if any) will be deleted and must be recreated from scratch."
            ' OK or Cancel replaces DRH, and only Cancel stops the mode change.
            DRH = MessageBox.Show(msgtxt, msgtitle2, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If

        '*** Check for any unsaved forms since the touch points need to be verified and a new save called for after execution of the code by this sub ***
        ' Handle Saving all non-official Pre Forms (if any) that need to be saved before proceeding
        If DRH <> DialogResult.Cancel Then
            If Comp.FormIsSaved(5) Then
                col4 = True
                SR4 = True
                SRX(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            'Display the SaveRequest Form and Handle all the possible butten return values
            If SR1 Or SR2 Or SR3 Or SR4 Then
                Dim f As New frm_SaveConfirm1a(Me.Name, SR1, SR2, SR3, SR4, SRX)
                ' The dialog's result replaces DRH, so Cancel here also aborts the mode change.
                DRH = f.ShowDialog
                f.Dispose()
            End If
        End If

        '*** Handle Request to Cancel Data Entry For This Session ***
        If DRH = DialogResult.Cancel Then
            ' On cancel, the radio buttons are set back to the stored mode so the screen matches
            ' the component file.
            If Comp.DrawMode = "NormalDraw" Then
                Me.rbtn_DrawModeNormalDraw.Checked = True
            ElseIf Comp.DrawMode = "Seeding" Then
                Me.rbtn_DrawModeSeeding.Checked = True
            ElseIf Comp.DrawMode = "IMGADraw" Then
                Me.rbtn_DrawModeIMGADraw.Checked = True
            End If
        End If

        '*** PROCESS THE USER INPUT ***
        If DRH <> DialogResult.Cancel Then

            ' Any accepted mode change wipes both draw dictionaries before the new mode is set.
            ' This matches the "cannot be reverted" warning above.
            Comp.ClearDict("Draw")
            Comp.ClearDict("DrawNumber")

            If Me.rbtn_DrawModeNormalDraw.Checked = True Then
                Comp.DrawMode = "NormalDraw"
            ElseIf Me.rbtn_DrawModeSeeding.Checked = True Then
                Comp.DrawMode = "Seeding"
            ElseIf Me.rbtn_DrawModeIMGADraw.Checked = True Then
                Comp.DrawMode = "IMGADraw"
            Else
                MsgBox("Internal Error")
            End If
            ConfigureCreateDrawButtonText()
            ReDisplayDraw()

            '*** Enabling and Disabling Controls ***
            EnableDisableControls2()

        End If

        '*** Release all Pre Forms - Collateral Effects if violations occure - force cancel if any forms are open ***
        If DRH <> DialogResult.Cancel AndAlso (col1 Or col2 Or col3 Or col4) Then
            ReleaseOpenForms1(Me.Name, 1, col1, col2, col3, col4, col5, col6)
            ReleaseOpenForms2(Me.Name, 1, SR1, SR2, SR3, SR4, SR5, SR6)
        End If

        '*** Bringing forward Changes to the Online Score Sheets ***
        If DRH <> DialogResult.Cancel Then
            If SR6 Then
                BringForewardChangesToOSS()
            End If
        End If

        '*** Generic Code for An Official and Associated Non-Official Form ***
        If DRH <> DialogResult.Cancel Then

            '*** VERIFY THE USER INPUT DATA IN THE FORM AND CALC AREAS ***
            VerifyData()

            '*** Enabling and Disabling Controls ***
            EnableDisableControls2()

            '*** Update the Main Form Enable/Disable Menu Controls ***
            F0.UpdateMainMenuItems9()

            '*** Write Component File and Create Backup ***
            WriteCompFile(sp_CompFileName)

            DumpControlCoordinates()

            'DUMP THE NEW FORM AND CONTROL INFO
            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        ' Focus goes back to the panel whether the change was applied or cancelled.
        pnl_FormData.Focus()

    End Sub

    Private Sub ProcessUserInputDrawModeOLD(ByVal cX As String)

    End Sub

    Public Sub CommonHandler_tbox_DrawNumber_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If PreFormsClosed(1) Then PreFormsClosedMsg() : Exit Sub
        ' Handler for every draw number textbox. The control Name must be "session.heat.line" as
        ' three integers, because the tokens index the 3D flag array directly. A name such as
        ' "1.2.3" arms the flag at (1, 2, 3).
        Dim tokens() As String = DirectCast(sender, System.Windows.Forms.TextBox).Name.Split(New Char() {"."c})
        Dim cS As Integer = CInt(tokens(0))
        Dim cH As Integer = CInt(tokens(1))
        Dim cL As Integer = CInt(tokens(2))
        Me.tbox_DrawNumber_ExecuteCode2(cS, cH, cL) = True
    End Sub

    Private Sub CommonHandler_tbox_DrawNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' When the forms are closed, the key is suppressed and nothing is armed.
        If PreFormsClosed(1) Then PreFormsClosedMsg() : e.KeyChar = Chr(0) : Exit Sub
        Dim tokens() As String = DirectCast(sender, System.Windows.Forms.TextBox).Name.Split(New Char() {"."c})
        Dim cS As Integer = CInt(tokens(0))
        Dim cH As Integer = CInt(tokens(1))
        Dim cL As Integer = CInt(tokens(2))
        ' Only digits and characters up to Chr(8), which includes backspace, get through. Any
        ' other key is swallowed by setting KeyChar to Chr(0) before the message is shown.
        If (e.KeyChar < Chr(48) Or e.KeyChar > Chr(57)) And e.KeyChar > Chr(8) Then
            e.KeyChar = CChar(Chr(0))
            Dim msgcap, msg1, msg2, msg3, msg4, msg5 As String
            msgcap = "Only Numbers Allowed"
            msg1 = "Only Numbers are valied for the IMGA Draw Numbers." & vbCrLf & vbCrLf
            msg2 = "The value you entered in" & vbCrLf & vbCrLf
            msg3 = "Session " & cS & ", Heat " & cH & ", Line " & cL & "." & vbCrLf & vbCrLf
            msg4 = "is not a number." & vbCrLf & vbCrLf
            msg5 = "The value will be reset to it’s initial value."
            MsgBox(msg1 & msg2 & msg3 & msg4 & msg5, MsgBoxStyle.Information, msgcap)
        Else
            ' The flag is armed only for accepted keys, so a rejected keystroke on its own does
            ' not make Leave process the box.
            Me.tbox_DrawNumber_ExecuteCode2(cS, cH, cL) = True
        End If
    End Sub

    Public Sub CommonHandler_tbox_DrawNumber_Leave(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tokens() As String = DirectCast(Sender, System.Windows.Forms.TextBox).Name.Split(New Char() {"."c})
        Dim cS As Integer = CInt(tokens(0))
        Dim cH As Integer = CInt(tokens(1))
        Dim cL As Integer = CInt(tokens(2))
        ' Leave does work only when MouseDown or an accepted KeyPress armed the flag. Text set by
        ' code, such as the revert on cancel, is never processed as user input.
        If Not Me.tbox_DrawNumber_ExecuteCode2(cS, cH, cL) Then Exit Sub 'Only Execute the Code below if there was a MouseDown Event
        ' The flag is cleared before processing, so a Leave raised while dialogs or Focus calls
        ' run during processing exits at the check above.
        Me.tbox_DrawNumber_ExecuteCode2(cS, cH, cL) = False
        ' The comparison is numeric, so text like "05" against a stored 5 counts as no change.
        If IsNumeric(Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Text) AndAlso (CDbl(Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Text)) = Comp.DrawNumber(cS, cH, cL) Then Exit Sub 'quit if no change is detected
        ProcessUserInputDrawNumberName("Number", cS, cH, cL)
    End Sub

    Private Sub ProcessUserInputDrawNumber(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)
        'Code replaced with ProcessUserInputDrawNumberName
    End Sub

    Public Sub CommonHandler_tbox_DrawName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If PreFormsClosed(1) Then PreFormsClosedMsg() : Exit Sub
        Dim tokens() As String = DirectCast(sender, System.Windows.Forms.TextBox).Name.Split(New Char() {"."c})
        Dim cS As Integer = CInt(tokens(0))
        Dim cH As Integer = CInt(tokens(1))
        Dim cL As Integer = CInt(tokens(2))
        Me.tbox_DrawName_ExecuteCode2(cS, cH, cL) = True
    End Sub

    Private Sub CommonHandler_tbox_DrawName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If PreFormsClosed(1) Then PreFormsClosedMsg() : e.KeyChar = Chr(0) : Exit Sub
        Dim tokens() As String = DirectCast(sender, System.Windows.Forms.TextBox).Name.Split(New Char() {"."c})
        Dim cS As Integer = CInt(tokens(0))
        Dim cH As Integer = CInt(tokens(1))
        Dim cL As Integer = CInt(tokens(2))
        ' Any key arms the name flag, because names are not filtered per keystroke. Validation
        ' happens on Leave.
        Me.tbox_DrawName_ExecuteCode2(cS, cH, cL) = True
    End Sub

    Public Sub CommonHandler_tbox_DrawName_Leave(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tokens() As String = DirectCast(Sender, System.Windows.Forms.TextBox).Name.Split(New Char() {"."c})
        Dim cS As Integer = CInt(tokens(0))
        Dim cH As Integer = CInt(tokens(1))
        Dim cL As Integer = CInt(tokens(2))
        If Not Me.tbox_DrawName_ExecuteCode2(cS, cH, cL) Then Exit Sub 'Only Execute the Code below if there was a MouseDown Event
        Me.tbox_DrawName_ExecuteCode2(cS, cH, cL) = False
        ' Names are compared as exact strings, so a change of letter case counts as a change and
        ' goes through validation.
        If (Me.tbox2_DrawName(cKey(cS, cH, cL)).Text) = Comp.DrawName(cS, cH, cL) Then Exit Sub 'quit if no change is detected
        ProcessUserInputDrawNumberName("Name", cS, cH, cL)
    End Sub

    Private Sub ProcessUserInputDrawName_OLD(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)
        'Code replaced with ProcessUserInputDrawNumberName
    End Sub

    ''' <summary>
    ''' Shared validation and commit for a draw number or name at session cS, heat cH, line cL.
    ''' InfoType must be "Number" or "Name". Any cancel reverts the textbox to the stored value and
    ''' refocuses it. An accepted change is verified, then written to the component file.
    ''' </summary>
    Private Sub ProcessUserInputDrawNumberName(ByVal InfoType As String, ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)
        Dim p As Int32

        Dim col1, col2, col3, col4 As Boolean
        Dim col5 As Boolean = False
        Dim col6 As Boolean = False
        Dim chkRefresh As Boolean = False    'setting this to true will force a ReDisplay of the affected tXX Form
        Dim chkRefreshPrev As Boolean = False    'setting this to true will force a ReDisplay of the Prev tXX Form

        Dim DRH As DialogResult = DialogResult.None
        Dim DRH4 As Boolean = False

        Dim SRN As Boolean = False
        Dim SR1, SR2, SR3, SR4, SR5, SR6 As Boolean
        SR1 = False : SR2 = False : SR3 = False : SR4 = False : SR5 = False : SR6 = False
        Dim SRX() As String = New String(5) {}

        Dim NewValue As String = Nothing
        Dim msgtitle1 As String = Nothing

#Region " DEFINE THE NEWVALUE FOR THE INPUT CHANGE REQUEST "
        If InfoType = "Number" Then
            NewValue = Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Text
            msgtitle1 = "Updating a Partisipant Number in the Draw"
        ElseIf InfoType = "Name" Then
            NewValue = Me.tbox2_DrawName(cKey(cS, cH, cL)).Text
            msgtitle1 = "Updating a Partisipant Name in the Draw"
        End If
#End Region

        '*** Form Deletion Request Check ***
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            DRH = DialogResult.Cancel
        End If

#Region " VERIFY USER INPUT "
        '*** VERIFY INPUT - ON TOP, SO WE MUST ALSO REVERT CONTROLS BACK TO THE OLD VALUE(S) ***
        If DRH <> DialogResult.Cancel Then

            ' In an IMGA draw, names cannot be typed. The cancel reverts the textbox to the stored
            ' name below.
            If InfoType = "Name" AndAlso Comp.DrawMode = "IMGADraw" Then
                Dim msgcap, msg1, msg2 As String
                msgcap = "IMGA Draw - Special Requirements"
                msg1 = "This is an IMGA Draw! Names can only be added using the 'Allocate Names' button." & vbCrLf & vbCrLf
                msg2 = "If the numbers have not yet been generated, then please do so before allocating names to the numbers."
                MsgBox(msg1 & msg2, MsgBoxStyle.Information, msgcap)
                DRH = DialogResult.Cancel
            End If

            If DRH <> DialogResult.Cancel Then

                Dim msg1, msg2, msg2b, msg3, msg4, msg5, TpiType, ValueType As String
                Dim Flag1, Flag2 As Boolean
                Dim HN, LN As Int32
                Dim DupHN, DupLN As Int32
                Dim InValue As String

                Flag1 = True
                If InfoType = "Number" Then
                    ' A number is valid only from 1 to TotNumTPIs inclusive. With 12 participants,
                    ' 1 to 12 pass and 13 is rejected.
                    If IsNumeric(NewValue) AndAlso CInt(NewValue) >= 1 AndAlso CInt(NewValue) <= Comp.TotNumTPIs Then
                        Flag1 = False
                    End If
                ElseIf InfoType = "Name" Then
                    ' A name is valid only if it exactly matches the unit name of one of the
                    ' TotNumTPIs participants. The lookup is the same for Ind, Pair and Team.
                    For p = 1 To Comp.TotNumTPIs
                        Select Case Comp.Type
                            Case Is = "Ind" : InValue = Comp.UnitName(Comp.UnitIdFromIndex(p, 1))
                            Case Is = "Pair" : InValue = Comp.UnitName(Comp.UnitIdFromIndex(p, 1))
                            Case Is = "Team" : InValue = Comp.UnitName(Comp.UnitIdFromIndex(p, 1))
                        End Select
                        If NewValue = InValue Then
                            Flag1 = False
                            Exit For
                        End If
                    Next
                End If

                ' The duplicate scan covers only session cS, across every heat and line it has. It
                ' stops at the first match and keeps that heat and line for the message.
                Flag2 = False      'the new value is NOT a duplicate
                For HN = 1 To Comp.NumHeats(cS)
                    For LN = 1 To Comp.NumLines(cS, HN)
                        ' Only the cell being edited is skipped, meaning the one where both heat
                        ' and line match.
                        If cH <> HN Or cL <> LN Then        'exclude the current session heat line values from the duplicate check
                            If InfoType = "Number" Then
                                InValue = Comp.DrawNumber(cS, HN, LN)
                            ElseIf InfoType = "Name" Then
                                InValue = Comp.DrawName(cS, HN, LN)
                            End If
                            If NewValue = InValue Then
                                Flag2 = True
                                DupHN = HN : DupLN = LN           'set the values for the msg
                                Exit For
                            End If
                        End If
                    Next
                    If Flag2 Then Exit For
                Next

                TpiType = ""
                Select Case Comp.Type
                    Case Is = "Ind" : TpiType = "Rider"
                    Case Is = "Pair" : TpiType = "Pair"
                    Case Is = "Team" : TpiType = "Team"
                End Select

                ValueType = InfoType.ToLower
                msgtitle1 = "Invalid " & TpiType & " " & ValueType & " entered in the Draw"
                msg2 = "The " & TpiType & " " & ValueType & " you entered in" & vbCrLf & vbCrLf
                msg3 = "Session " & cS & ", Heat " & cH & ", Line " & cL & "." & vbCrLf & vbCrLf
                msg4 = "The value will be reset to it’s initial value." & vbCrLf
                msg5 = "Please verify and correct if neccessary."
                ' An out-of-range or unknown value is reported in preference to a duplicate, so
                ' only one message is shown.
                If Flag1 Then
                    msg1 = ""
                    If InfoType = "Number" Then
                        msg1 = "is higher (or lower) than the number of " & TpiType & "s found on the " & TpiType & "s form." & vbCrLf & vbCrLf
                    ElseIf InfoType = "Name" Then
                        msg1 = "is not listed among the " & ValueType & "s on the " & TpiType & "s form." & vbCrLf & vbCrLf
                    End If
                    MessageBox.Show(msg2 & msg3 & msg1 & msg4 & msg5, msgtitle1, MessageBoxButtons.OK, MessageBoxIcon.Error)  'OK - INVALID VALUE TYPED AS THE NEW CONTROL VALUE
                ElseIf Flag2 Then
                    msg1 = "is a duplicate of the " & TpiType & " " & ValueType & " in" & vbCrLf & vbCrLf
                    msg2b = "Session " & cS & ", Heat " & DupHN & ", Line " & DupLN & "." & vbCrLf & vbCrLf
                    MessageBox.Show(msg2 & msg3 & msg1 & msg2b & msg4 & msg5, msgtitle1, MessageBoxButtons.OK, MessageBoxIcon.Error)  'OK - INVALID VALUE TYPED AS THE NEW CONTROL VALUE
                End If

                If Flag1 Or Flag2 Then
                    If InfoType = "Number" Then
                        Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Focus()
                    ElseIf InfoType = "Name" Then
                        Me.tbox2_DrawName(cKey(cS, cH, cL)).Focus()
                    End If
                    DRH = DialogResult.Cancel       'INVALID DATA ENTERED - so cancel
                End If
            End If
        End If
#End Region

        '** Issue Warning Message if the current session is saved to the best of one's knowledge ***
        If DRH <> DialogResult.Cancel Then
            'no msgbox check here as the above verifications will suffice and will catch the reselectiton of the excact same entry
        End If

        '*** Check for any unsaved forms since the touch points need to be verified and a new save called for after execution of the code by this sub ***
        ' Handle Saving all non-official Pre Forms (if any) that need to be saved before proceeding
        If DRH <> DialogResult.Cancel Then
            ' When form 5 is saved, the save confirmation dialog is shown. Its result replaces
            ' DRH, so Cancel there aborts the change and reverts the box.
            If Comp.FormIsSaved(5) Then
                col4 = True
                SR4 = True
                SRX(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            'Display the SaveRequest Form and Handle all the possible butten return values
            If SR1 Or SR2 Or SR3 Or SR4 Then
                Dim f As New frm_SaveConfirm1a(Me.Name, SR1, SR2, SR3, SR4, SRX)
                ' From here on, the dialog's result decides whether the change is applied.
                DRH = f.ShowDialog
                f.Dispose()
            End If
        End If

        '*** Handle Request to Cancel Data Entry For This Session ***
        If DRH = DialogResult.Cancel Then
            If InfoType = "Number" Then
                Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Text = Comp.DrawNumber(cS, cH, cL)
                ' A stored number of 0 means an empty line, so it is shown as a blank box.
                If Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Text = "0" Then Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Text = ""              'revert to a blank value
                Me.tbox2_DrawNumber(cKey(cS, cH, cL)).Focus()
            ElseIf InfoType = "Name" Then
                Me.tbox2_DrawName(cKey(cS, cH, cL)).Text = Comp.DrawName(cS, cH, cL)
                Me.tbox2_DrawName(cKey(cS, cH, cL)).Focus()
            End If
        End If

        '*** PROCESS THE USER INPUT ***
        If DRH <> DialogResult.Cancel Then
            If InfoType = "Number" Then
                ' The number is stored as the text entered.
                Comp.DrawNumber(cS, cH, cL) = NewValue
            ElseIf InfoType = "Name" Then
                ' For names, the unit id looked up from the name is stored, not the name text
                ' itself.
                Comp.Draw(cS, cH, cL) = Comp.UnitIdFromUnitName(NewValue)            'Make the assignment to the component file
            End If
        End If

        '*** Release all Pre Forms - Collateral Effects if violations occure - force cancel if any forms are open ***
        If DRH <> DialogResult.Cancel AndAlso (col1 Or col2 Or col3 Or col4) Then
            ReleaseOpenForms1(Me.Name, 1, col1, col2, col3, col4, col5, col6)
            ReleaseOpenForms2(Me.Name, 1, SR1, SR2, SR3, SR4, SR5, SR6)
        End If

        '*** Bringing forward Changes to the Online Score Sheets ***
        If DRH <> DialogResult.Cancel Then
            If SR6 Then
                BringForewardChangesToOSS()
            End If
        End If

        '*** DO THIS IF THIS FORM IS ASSOCIATED WITH OTHER ACTIVE FORMS ***
        If DRH <> DialogResult.Cancel Then

            '*** VERIFY THE USER INPUT DATA IN THE FORM AND CALC AREAS ***
            VerifyData()

            '*** Enabling and Disabling Controls ***
            EnableDisableControls2()

            '*** Update the Main Form Enable/Disable Menu Controls ***
            F0.UpdateMainMenuItems9()

            '*** Write Component File and Create Backup ***
            WriteCompFile(sp_CompFileName)

            'DUMP THE NEW FORM AND CONTROL INFO
            DumpSnapShotFormInfo("UpdateTPI")
            DumpNewUserInputControlInfoDraw("AFTER")

        End If
    End Sub

    Private Sub ProcessUserInputDrawNumberName_OLD(ByVal InfoType As String, ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)

    End Sub

    Private Sub cbox_ChooseSavedDraw_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbox_SavedDraws.MouseDown

    End Sub

    ''' <summary>
    ''' Clicking a combo box resets all other pending flags and arms only this one.
    ''' SelectedIndexChanged then acts only for a user pick.
    ''' </summary>
    Private Sub cbox_NumHeats_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumHeats.MouseDown
        ResetAllExecute2()
        Me.rbtn_NumHeats_ExecuteCode2 = True
    End Sub

    Private Sub cbox_Numlines_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumLines.MouseDown
        ResetAllExecute2()
        Me.rbtn_NumLines_ExecuteCode2 = True
    End Sub

    Private Sub cbox_NumHeats_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumHeats.GotFocus
        'no code required
    End Sub

    Private Sub cbox_NumHeats_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumHeats.SelectedIndexChanged
        If Me.rbtn_NumHeats_ExecuteCode2 = True Then
            Me.rbtn_NumHeats_ExecuteCode2 = False
            ' Only session 1 is compared, because an accepted change gives every session the same
            ' heat count.
            If Me.cbox_NumHeats.Text = CStr(Comp.NumHeats(1)) Then Exit Sub                     'quit if no change is detected
            ProcessUserInputNumHeats(Me.cbox_NumHeats.Text)
            Me.pnl_FormData.Focus()
        End If
    End Sub

    Private Sub cbox_NumLines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_NumLines.SelectedIndexChanged
        If Me.rbtn_NumLines_ExecuteCode2 = True Then
            Me.rbtn_NumLines_ExecuteCode2 = False
            ' Only session 1, heat 1 is compared, since it stands for the line count shown in the
            ' combo.
            If Me.cbox_NumLines.Text = CStr(Comp.NumLines(1, 1)) Then Exit Sub                        'quit if no change is detected
            ProcessUserInputNumLines(Me.cbox_NumLines.Text)
            Me.pnl_FormData.Focus()
        End If
    End Sub

#End Region


#Region " SUB PROCESS USER INPUT - CALLED BY EVENT HANDLERS COMMON FOR MONO-LINGUAL AND MULTI-LINGUAL MODES OF OPERATION "

    'ProcessUserInputDrawMode (matches the standard naming convention used for sub names)
    'ProcessUserInputDrawNumberName (matches the standard naming convention used for sub names)
    'ProcessUserInputNumHeats (matches the standard naming convention used for sub names)


    Private Sub ProcessUserInputNumHeats(ByVal newValue As String)
        ' Applies a new heat count to all sessions. It derives the lines per heat from the
        ' participant count, confirms wiping an existing draw, then saves the component file.
        Dim p As Int32

        Dim col1, col2, col3, col4 As Boolean
        Dim col5 As Boolean = False
        Dim col6 As Boolean = False
        Dim chkRefresh As Boolean = False    'setting this to true will force a ReDisplay of the affected tXX Form
        Dim chkRefreshPrev As Boolean = False    'setting this to true will force a ReDisplay of the Prev tXX Form

        Dim DRH As DialogResult = DialogResult.None
        Dim DRH4 As Boolean = False

        Dim SRN As Boolean = False
        Dim SR1, SR2, SR3, SR4, SR5, SR6 As Boolean
        SR1 = False : SR2 = False : SR3 = False : SR4 = False : SR5 = False : SR6 = False
        Dim SRX() As String = New String(5) {}

        Dim NewNumLines As Int32
        Dim msgtitle1 As String = "Updating the Number of Heats"

        '*** Form Deletion Request Check ***
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            DRH = DialogResult.Cancel
        End If

        '*** Determine the number of lines for the given value of heats and set the combobox control text property (Needs to be done before the Handler is called due to dependency in Setter Code ***
        If DRH <> DialogResult.Cancel Then
            ' Lines per heat is the participant count divided by the heat count, rounded up. For
            ' example, 23 participants in 4 heats gives 5.75, rounded up to 6 lines.
            NewNumLines = CInt(Math.Ceiling(Comp.TotNumTPIs / CInt(newValue)))
            ' The line count derived from the heats must not exceed GP_MaxNumLines. If it does,
            ' the request is cancelled and both combo boxes are restored from session 1 below.
            If NewNumLines > GP_MaxNumLines Then
                Dim msgtxt, msgcap As String
                msgcap = "Maximum number of Lines exeeded."
                msgtxt = "The number of Heats choosen exceeds the maximum number of Lines allowed." & vbCrLf & vbCrLf
                msgtxt = msgtxt & "Please increase the number of Heats or increase the maximum number of Lines allowed on the Startup Parameter screen."
                MessageBox.Show(msgtxt, msgcap, MessageBoxButtons.OK, MessageBoxIcon.Information)  'OK
                DRH = DialogResult.Cancel   'INVALID DATA ENTERED - so cancel
            Else
                ' This Text assignment is not processed as user input, because the lines flag is
                ' armed only by a MouseDown on that combo.
                Me.cbox_NumLines.Text = NewNumLines
            End If
        End If

        '*** Issue Warning Message if the current session (if any) is Not Empty ***
        If DRH <> DialogResult.Cancel AndAlso Comp.DrawIsNotEmpty Then
            Dim msgtitle2, msgtxt As String
            msgtitle2 = "Critical Action"
            msgtxt = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
            msgtxt = msgtxt & "The current Draw (if any) will be deleted and must be recreated from scratch."
            DRH = MessageBox.Show(msgtxt, msgtitle2, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If

        'Check for any unsaved forms since the touch points need to be verified and a new save called for after execution of the code by this sub
        If DRH <> DialogResult.Cancel Then
            If Comp.FormIsSaved(5) Then
                SR4 = True
                SRX(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            If SR4 Then col4 = True
            If SR1 Or SR2 Or SR3 Or SR4 Then
                Dim f As New frm_SaveConfirm1a(Me.Name, SR1, SR2, SR3, SR4, SRX)
                DRH = f.ShowDialog
                ' The dialog's result replaces DRH, and Cancel here restores both combo boxes.
                f.Dispose()
            End If
        End If

        '*** Handle Request to Cancel Data Entry For This Session ***
        If DRH = DialogResult.Cancel Then
            ' Cancel restores both combos from session 1. This also undoes the line count set
            ' above.
            Me.cbox_NumHeats.Text = Comp.NumHeats(1)
            Me.cbox_NumLines.Text = Comp.NumLines(1, 1)
        End If

        '*** Process the User Input ***
        If DRH <> DialogResult.Cancel Then
            ' Session 1 is set first, then the draw is cleared. The loop below sets every session
            ' to the same heat count.
            Comp.NumHeats(1) = Me.cbox_NumHeats.Text                            'set first session heats to new value in the component file
            Comp.ClearDict("Draw")
            Comp.ClearDict("DrawNumber")

            'UPDATE THE NUMBER OF HEATS FOR ALL THE SESSIONS IN THE EVENT THAT A CHECK OPTION HAS BEEN SET IN THE FUTURE
            'THE NUMBER OF LINES ARE UPDATED BELOW, OUTSIDE OF THIS LOOP
            For p = 1 To Comp.NumSessions
                Comp.NumHeats(p) = CInt(Me.cbox_NumHeats.Text)
            Next
            ' This runs only after every session has its new heat count.
            ResetNumLines()
            ReDisplayDraw()                         'Redisplay the ActiveSession (to include all updates - program dependent)

            'Enabling and Disabling Controls
            EnableDisableControls2()

            ConfigureCreateDrawButtonText()
        End If

        '*** Release all Pre Forms - Collateral Effects if violations occure - force cancel if any forms are open ***
        If DRH <> DialogResult.Cancel AndAlso (col1 Or col2 Or col3 Or col4) Then
            ReleaseOpenForms1(Me.Name, 1, col1, col2, col3, col4, col5, col6)
            ReleaseOpenForms2(Me.Name, 1, SR1, SR2, SR3, SR4, SR5, SR6)
        End If

        '*** Bringing forward Changes to the Online Score Sheets ***
        If DRH <> DialogResult.Cancel Then
            If SR6 Then
                BringForewardChangesToOSS()
            End If
        End If

        '*** DO THIS IF THIS FORM IS ASSOCIATED WITH OTHER ACTIVE FORMS ***
        If DRH <> DialogResult.Cancel Then
            '*** Verify the User Input Data in the Form and Calc Areas ***
            VerifyData()

            '*** Enabling and Disabling Controls ***
            EnableDisableControls2()

            '*** Update the Main Form Enable/Disable Menu Controls ***
            F0.UpdateMainMenuItems9()

            '*** Write Component File and Create Backup ***
            WriteCompFile(sp_CompFileName)

            DumpControlCoordinates()
            ApplyLanguage2()
        End If

        Me.pnl_FormData.Focus()
    End Sub


#End Region

#End Region

#End Region

End Class
