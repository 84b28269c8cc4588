''' <summary>
''' Confirmation dialog that explains, before a save, what will happen to the Draw and the Online
''' Score Sheets, and returns the user's choice to the caller. The constructor stores the action
''' type (1 to 5) and reads whether Online Score Sheets exist. The Load handler then uses both
''' values to build the explanatory text, label the buttons and decide whether "Save and Bring
''' Forward" is offered. The caller reads the result from DialogResult: Yes means save and bring
''' forward, OK means save (after an extra confirmation when the Draw is to be deleted), and Cancel
''' means do nothing.
''' </summary>
Public Class frm_SaveConfirm1b
    Dim wrk_SlotNum As Integer
    Dim wrk_FormToSave As Integer
    ''' <summary>
    ''' Expected to be 1 to 5. It is read twice: the Load handler picks the message text from it,
    ''' and the save button's click handler decides from it whether to ask for a second
    ''' confirmation.
    ''' </summary>
    Dim wrk_ActionType As Integer
    Dim wrk_OSSExists As Boolean

    ''' <summary>
    ''' The fields are set here, before Load can fire, because Load reads them as soon as the form
    ''' is shown.
    ''' </summary>
    Public Sub New(ByVal new_SlotNum As Integer, ByVal new_FormToSave As Integer, ByVal new_ActionType As Integer)

        InitializeComponent()

        wrk_SlotNum = new_SlotNum
        wrk_FormToSave = new_FormToSave
        wrk_ActionType = new_ActionType
        ' Read only once, at construction. The optional Online Score Sheets paragraph therefore
        ' reflects the state at the moment the dialog was created, not when it is displayed.
        wrk_OSSExists = M3b.Comp.FormIsSaved(5)
    End Sub

    Private Sub frm_SaveConfirm1b_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim wrk_Line1 As String
        Dim wrk_Line2 As String
        Dim wrk_Line3 As String
        Dim wrk_Line4 As String
        Dim wrk_Line5 As String


        MsgBox("Do Not Use")

        lbl_Heading.Location = New Point(50, 50)
        lbl_Heading.Font = New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Text = "Before saving please note..."

        ' The text box starts 25 pixels from the left and is 50 pixels narrower than the form,
        ' leaving 25 pixels on each side. For example, an 800-wide form gives a width of 750,
        ' ending at 775.
        rtbox_Info.Location = New Point(25, 100)
        rtbox_Info.Width = Width - 50
        btn_SaveBringForward.Width = 250
        btn_SaveBringForward.Height = 50
        btn_SaveDispose.Width = 250
        btn_SaveDispose.Height = 50
        btn_Cancel.Width = 250
        btn_Cancel.Height = 50

        btn_SaveBringForward.Text = "Save and Bring Forward"
        btn_Cancel.Text = "Cancel - Do nothing"

        ' The test box appears only in automated-test mode, so test runs can read the flag summary
        ' written in each case below.
        If M12.tpAutoTest = True Then
            tbox_TestInfo.Visible = True
        Else
            tbox_TestInfo.Visible = False
        End If

        ' Each case fills only some of the five lines. Any line left unassigned is Nothing, and
        ' Visual Basic treats Nothing as an empty string when concatenating. For example, action
        ' type 1 without score sheets shows Line1 through Line4 and no closing note.
        Select Case wrk_ActionType

            Case 1 ' ActionType 1:  We must dispose of the Draw and the OSS.  Possibly reconstruct the OSS.
                wrk_Line1 = "The data you are saving has been validated and are OK." & vbCrLf & vbCrLf
                wrk_Line2 = "These changes can be Brought Forward to the draw." & vbCrLf & vbCrLf
                wrk_Line3 = "If you choose NOT to Bring these changes Forward the draw will be deleted." & vbCrLf & vbCrLf
                wrk_Line4 = "If you cancel no changes will be saved and the Draw will be unchanged." & vbCrLf & vbCrLf
                If wrk_OSSExists = True Then
                    wrk_Line5 = "Please note. If you choose to bring forward the updates to the Draw then the Online Score Sheets must be discarded, but they can easily be rebuild from the new updated Draw."
                End If
                rtbox_Info.Text = wrk_Line1 + wrk_Line2 + wrk_Line3 + wrk_Line4 + wrk_Line5
                ' Action type 1 is the only case that shows the Bring Forward button. This makes
                ' it the only path on which the dialog can return Yes.
                btn_SaveBringForward.Visible = True
                btn_SaveDispose.Text = "Save and Delete Draw"
                If M12.tpAutoTest = True Then
                    ' The four flags summarise the outcome this action type implies. Each case
                    ' writes its own combination, which lets a test confirm the branch that was
                    ' taken.
                    tbox_TestInfo.Text = ("Action Type = " & wrk_ActionType & ", " & "DataOK = TRUE, BringChangesForwardToDraw = TRUE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = FALSE")
                End If

            Case 2 'ActionType 2:  There are no changes relevant to the TPI.  They will clash with data fromthe Draw or Online Scensheets.  We simply save the data ignoring all data from the draw or the Online Scoresheets
                wrk_Line1 = "The data you are saving has been validated and are OK." & vbCrLf & vbCrLf
                wrk_Line2 = "These changes are not relevant to the Draw or the Online Score Sheets." & vbCrLf & vbCrLf
                ' Line3 and Line5 are never assigned in this case, so the text is just Line1,
                ' Line2 and Line4.
                wrk_Line4 = "If you cancel no changes will be saved."
                rtbox_Info.Text = wrk_Line1 + wrk_Line2 + wrk_Line3 + wrk_Line4 + wrk_Line5
                ' With Bring Forward hidden, the user can only choose Save, which returns OK
                ' without a second prompt, or Cancel.
                btn_SaveBringForward.Visible = False
                btn_SaveDispose.Text = "Save"
                If M12.tpAutoTest = True Then
                    tbox_TestInfo.Text = ("Action Type = " & wrk_ActionType & ", " & "DataOK = TRUE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = TRUE, OnlyDisposeOSS = FALSE")
                End If

            Case 3 'ActionType 3:  The changes are irrelevant to the TPI, they don't affect it.  If there is an OSS we ask permission to delete it
                wrk_Line1 = "The data you are saving has been validated and are OK." & vbCrLf & vbCrLf
                wrk_Line2 = "These changes are not relevant to the Draw." & vbCrLf & vbCrLf
                wrk_Line4 = "If you cancel no changes will be saved." & vbCrLf & vbCrLf
                If wrk_OSSExists = True Then
                    wrk_Line5 = "Please note. If you choose to save the updates then the Online Score Sheets must be discarded, but they can easily be rebuild from the existing Draw."
                End If
                rtbox_Info.Text = wrk_Line1 + wrk_Line2 + wrk_Line3 + wrk_Line4 + wrk_Line5
                btn_SaveBringForward.Visible = False
                btn_SaveDispose.Text = "Save"
                If M12.tpAutoTest = True Then
                    tbox_TestInfo.Text = ("Action Type = " & wrk_ActionType & ", " & "DataOK = TRUE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = TRUE")
                End If

            Case 4 'ActionType 4:  A change is OK but it will invalidate the TPI.  If the Draw exists we ask the User if they are ok to drop it.
                'If there is an OSS but not a Draw then the OSS will be deleted as well
                wrk_Line1 = "The data you are saving has been validated and are OK, but they will invalidate the Draw." & vbCrLf & vbCrLf
                wrk_Line2 = "These changes can therefore NOT be Brought Forward to the draw." & vbCrLf & vbCrLf
                wrk_Line3 = "If you choose to Save these changes then the draw will be deleted." & vbCrLf & vbCrLf
                wrk_Line4 = "If you cancel no changes will be saved and the Draw will be unchanged." & vbCrLf & vbCrLf
                If wrk_OSSExists = True Then
                    wrk_Line5 = "Please note. If you choose to save the updates then the Online Score Sheets must also be discarded, but they can easily be rebuild from the new Draw."
                End If
                rtbox_Info.Text = wrk_Line1 + wrk_Line2 + wrk_Line3 + wrk_Line4 + wrk_Line5
                btn_SaveBringForward.Visible = False
                ' Action types 4 and 5 both lead to deleting the Draw. Because of this, the save
                ' button handler asks for confirmation before returning OK.
                btn_SaveDispose.Text = "Save and Delete Draw"
                If M12.tpAutoTest = True Then
                    tbox_TestInfo.Text = ("Action Type = " & wrk_ActionType & ", " & "DataOK = TRUE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = FALSE")
                End If

            Case 5 ' ActionType 5: The data we wish to save is either incomplete or not validated.  Delete draw if exists (perhaps and OSS will also exist)
                wrk_Line1 = "The data you are saving has been validated and are not OK." & vbCrLf & vbCrLf
                wrk_Line2 = "These changes can NOT be Brought Forward to the draw." & vbCrLf & vbCrLf
                wrk_Line3 = "If you choose to Save these changes then the draw will be deleted." & vbCrLf & vbCrLf
                wrk_Line4 = "If you cancel no changes will be saved and the Draw will be unchanged." & vbCrLf & vbCrLf
                If wrk_OSSExists = True Then
                    wrk_Line5 = "Please note. If you choose to save the updates then the Online Score Sheets will also be discarded along with the Draw."
                End If
                rtbox_Info.Text = wrk_Line1 + wrk_Line2 + wrk_Line3 + wrk_Line4 + wrk_Line5
                btn_SaveBringForward.Visible = False
                btn_SaveDispose.Text = "Save and Delete Draw"
                If M12.tpAutoTest = True Then
                    tbox_TestInfo.Text = ("Action Type = " & wrk_ActionType & ", " & "DataOK = FALSE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = FALSE")
                End If

            ' For an unexpected action type the buttons keep their designer text, and the message
            ' box is filled by none of the cases above.
            Case Else
                MsgBox("Internal Error")

        End Select

        ' The beep plays after the text is built, and it also plays in the Case Else path.
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)

    End Sub

    Private Sub ApplyLanguage()

        Dim wrk_Line1, wrk_Line2, wrk_Line3, wrk_Line4 As String
        Dim wrk_NewLine As String

        lbl_Heading.Text = "Before saving please note..."

        wrk_NewLine = vbCrLf & vbCrLf

        wrk_Line1 = M15.txtF72T141
        wrk_Line2 = M15.txtF72T142
        wrk_Line3 = M15.txtF72T143
        wrk_Line4 = M15.txtF72T144

        rtbox_Info.Text = wrk_Line1 & wrk_NewLine & wrk_Line2 & wrk_NewLine & wrk_Line3 & wrk_NewLine & wrk_Line4

    End Sub

    Private Sub btn_SaveBringForward_Click(sender As Object, e As EventArgs) Handles btn_SaveBringForward.Click

        ' When the form is shown with ShowDialog, setting DialogResult closes it. Yes tells the
        ' caller to save and bring the changes forward to the Draw.
        Me.DialogResult = Windows.Forms.DialogResult.Yes

    End Sub

    Private Sub btn_SaveDispose_Click(sender As Object, e As EventArgs) Handles btn_SaveDispose.Click

        Dim msg_OK As DialogResult

        ' This prompt is not shown for action types 2 and 3, where this button is
        ' labelled Save. Button2 is the default, so pressing Enter answers No.
        If wrk_ActionType = 2 Or wrk_ActionType = 3 Then
            msg_OK = Windows.Forms.DialogResult.Yes
        Else
            msg_OK = MessageBox.Show("Please confirm that you also intend to delete the current Draw.", "Delete the Draw", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End If

        ' If the user answers No, the form stays open with no result set, so they can pick another
        ' button.
        If msg_OK = Windows.Forms.DialogResult.Yes Then
            ' OK is kept separate from Yes so the caller can tell a plain save or a
            ' save-and-delete apart from a bring-forward.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click

        ' Cancel closes the modal form and tells the caller that nothing is to be saved.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub rtbox_Info_TextChanged(sender As Object, e As EventArgs) Handles rtbox_Info.TextChanged

    End Sub
End Class
