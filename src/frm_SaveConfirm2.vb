''' <summary>
''' Shows a modal save confirmation with a caller-supplied message. It returns the user's choice
''' through DialogResult, and returns a "disable future confirmations" choice through element 0 of a
''' Boolean array the caller passes in. The constructor stores the inputs, and the Load handler lays
''' out the controls top to bottom from them. The read-more link enlarges the form to reveal
''' explanatory text. Because the form writes into the caller's own array, the caller can read that
''' element after the dialog closes to decide whether to show it again.
''' </summary>
Public Class frm_SaveConfirm2
    'In
    Private wrkCallerName As String
    Private wrkMsgType As String
    Private wrkMsg As String

    'Out
    Private wrkDisFutureSaveMsgs(0) As Boolean

    Sub New(ByVal newCallerName As String, ByVal newMsgType As String, ByVal newMsg As String, ByRef newDisFutureSaveMsgs() As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        wrkCallerName = newCallerName
        wrkMsg = newMsg
        ' Arrays are reference types, so this shares the caller's array rather than copying it,
        ' and later writes to index 0 are seen by the caller. A caller array with no elements
        ' would make those writes fail.
        wrkDisFutureSaveMsgs = newDisFutureSaveMsgs

    End Sub

    Private Sub frm_SaveConfirm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ConfigureFormLayout()
    End Sub

    Private Sub ComfigurePopUpWindow()
        ' Sizes and centres the form against F0's client area. With a client width of 1000 the
        ' form becomes 900 wide, and its left edge sits at 500 minus half its own client width.
        Width = F0.ClientRectangle.Width - 100
        Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(ClientRectangle.Width / 2), _
                             CInt(F0.ClientRectangle.Height / 2) - CInt(ClientRectangle.Height / 2))
        AutoScroll = True
        AutoScrollMargin = New Size(20, 20)
        MinimizeBox = False
        MaximizeBox = False
    End Sub

    ''' <summary>
    ''' Each control below is placed relative to the bottom of the one above it, so changing one
    ''' control's text, font or size shifts every later control. For example, lbl_InfoLine1 at Y 25
    ''' with height 46 puts lbl_InfoLine2 at 25 + 46 + 20 = 91.
    ''' </summary>
    Private Sub ConfigureFormLayout()
        Text = "Confirm Update"
        ' A caller suffix is added only when tpAutoTest is set and the caller name matches
        ' exactly; any other name leaves the title as "Confirm Update".
        If tpAutoTest Then
            If wrkCallerName = "frm_Comp" Then Text = Text & " (Competition)"
            If wrkCallerName = "frm_Race" Then Text = Text & " (Race List)"
            If wrkCallerName = "frm_TPI" Then Text = Text & " (TPI)"
            If wrkCallerName = "frm_Draw" Then Text = Text & " (Draw)"
            If wrkCallerName = "frm_OSS" Then Text = Text & " (OSS)"
            If wrkCallerName = "frm_Label" Then Text = Text & " (Signs)"
            If wrkCallerName = "frm_WorkerAP" Then Text = Text & " (Party)"
            If wrkCallerName = "frm_WorkerAR" Then Text = Text & " (AssRef)"
        End If

        lbl_InfoLine1.Text = "Please confirm this update."
        lbl_InfoLine1.Font = New Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_InfoLine1.Location = New Point(25, 25)

        lbl_InfoLine2.Text = wrkMsg
        lbl_InfoLine2.Font = New Font("Arial", 12, FontStyle.Regular)
        lbl_InfoLine2.Location = New Point(25, lbl_InfoLine1.Location.Y + lbl_InfoLine1.Height + 20)

        lbl_InfoLine3.Text = "Please see more info about how SyveVel process and save the data that is entered by using the <Read more...> link below."
        lbl_InfoLine3.Location = New Point(25, lbl_InfoLine2.Location.Y + lbl_InfoLine2.Height + 20)

        btn_OK.Text = "Yes - Save"
        btn_OK.Font = New Font("Arial", 14, FontStyle.Bold)
        btn_OK.Location = New Point(50, lbl_InfoLine3.Location.Y + lbl_InfoLine3.Height + 50)
        btn_OK.Size = New Size(200, 50)

        btn_Cancel.Text = "No - Cancel"
        btn_Cancel.Font = New Font("Arial", 16, FontStyle.Bold)
        btn_Cancel.Location = New Point(350, lbl_InfoLine3.Location.Y + lbl_InfoLine3.Height + 50)
        btn_Cancel.Size = New Size(200, 50)

        chbox_DisFutureSaveMsgs.Text = "Disable these Save Confirm messages for the rest of this session of SyveVel"
        chbox_DisFutureSaveMsgs.Location = New Point(25, btn_OK.Location.Y + btn_OK.Height + 50)

        lbl_LinkReadMore.Text = "Read more..."
        lbl_LinkReadMore.Location = New Point(25, chbox_DisFutureSaveMsgs.Location.Y + chbox_DisFutureSaveMsgs.Height + 20)

        tbox_ReadMore.Text = "The data structure in a Mounted Games competition is quite complex. As a consequence of this, SyveVel requires that all changes are saved as they are entered." & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "This pop-up confirmation window is meant to remaind you of this. It can however be disabled by checking the checkbox above." & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "If you are revisiting a screen your updates may be in conflict with existing data entered on other screens. The general rules that apply for this are as follows:" & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updating data on the Races screen will invalidate the Online Score Sheets." & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updating data on the Participant screen may invalidate the Draw and Online Score Sheets." & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updates on the Participant screen may in some cases be brought forward to the Draw." & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updating data on the Draw screen will invalidate the Online Score Sheets." & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "If any of the above applies for an update you do, you will always be prompted to select the correct action."
        tbox_ReadMore.Multiline = True
        tbox_ReadMore.TabStop = False
        tbox_ReadMore.ReadOnly = True
        tbox_ReadMore.BackColor = Me.BackColor
        tbox_ReadMore.BorderStyle = BorderStyle.None
        tbox_ReadMore.Location = New Point(25, lbl_LinkReadMore.Location.Y + lbl_LinkReadMore.Height + 20)
        ' Starts hidden, and the Height set below stops short of it until the link is clicked.
        tbox_ReadMore.Visible = False

        ' Runs after the controls are positioned; its vertical centring uses the client height
        ' current at this point, before the final Height is assigned next.
        ComfigurePopUpWindow()

        ' Ends the form 20 pixels below the read-more link plus a further 40.
        Height = lbl_LinkReadMore.Location.Y + lbl_LinkReadMore.Height + 20 + 40

    End Sub

    Private Sub lbl_ReadMore_Click(sender As Object, e As EventArgs) Handles lbl_LinkReadMore.Click
        tbox_ReadMore.Visible = True
        ' Grows the form to end 55 pixels below the text box; clicking the link again gives the
        ' same height.
        Height = tbox_ReadMore.Location.Y + tbox_ReadMore.Height + 20 + 35
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click

        ' Only ever sets the flag; clearing it is left to the CheckedChanged handler. Setting
        ' DialogResult closes the form when it was opened with ShowDialog.
        If chbox_DisFutureSaveMsgs.Checked Then wrkDisFutureSaveMsgs(0) = True
        DialogResult = DialogResult.OK

    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click

        If chbox_DisFutureSaveMsgs.Checked Then wrkDisFutureSaveMsgs(0) = True
        DialogResult = DialogResult.Cancel

    End Sub

    Private Sub chbox_DisFutureSaveMsgs_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_DisFutureSaveMsgs.CheckedChanged
        ' Mirrors the checkbox into the shared flag on every change, so unticking it clears the
        ' flag again even before a button is pressed.
        wrkDisFutureSaveMsgs(0) = chbox_DisFutureSaveMsgs.Checked
    End Sub
End Class
