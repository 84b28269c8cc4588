' Shows a modal confirmation window for a score sheet correction and reports the user's choice.
' The caller passes message lines, where element 0 becomes the window title and later elements
' become read-only text rows, plus a Boolean array whose element 0 carries the "disable future
' messages" choice back out. Load sizes and centres the window against M11.F0. Shown counts the
' lines, sizes the row array and then builds the layout, so the rows exist only after the form is
' shown. OK returns DialogResult.Yes and Cancel returns DialogResult.Cancel.
Option Strict Off
Option Explicit On

Public Class frm_ChOssConf2

    Private wrkMsgLine() As String

    ''' <summary>
    ''' The constructor replaces this placeholder with the caller's array. Because arrays are
    ''' reference types, writing element 0 changes the caller's own array.
    ''' </summary>
    Private wrkDisFutureSaveMsgs(0) As Boolean
    ''' <summary>
    ''' Counts every non-Nothing entry, including the title at index 0.
    ''' </summary>
    Private NumMsgLines As Integer

    ''' <summary>
    ''' Index 0 is never filled, because message rows use indexes 1 to NumMsgLines - 1.
    ''' </summary>
    Private tbox_MsgLine() As TextBox
    '==========================================================================================================
    Public Sub New(ByVal newMsgLine() As String, ByRef newDisFutureSaveMsgs() As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        wrkMsgLine = newMsgLine
        wrkDisFutureSaveMsgs = newDisFutureSaveMsgs
    End Sub
    Private Sub ChOssConf2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ComfigurePopUpWindow()
    End Sub

    Private Sub ChOssConf2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Text = wrkMsgLine(0)

        NumMsgLines = 0
        ' For {"Title", "A", "B", Nothing}, the count is 3, so rows 1 and 2 show "A" and "B".
        For Each wrkLine As String In wrkMsgLine
            If Not wrkLine Is Nothing Then NumMsgLines = NumMsgLines + 1
        Next

        ' ReDim with upper bound N gives N + 1 slots (0..N), which is one more than the loop uses.
        ReDim tbox_MsgLine(NumMsgLines)

        Call ConfigureFormLayout()
    End Sub

    Private Sub ComfigurePopUpWindow()

        ' If M11.F0's client width is 1200, this form becomes 1100 wide. The centring below uses
        ' the designer height, since the final height is set later in ConfigureFormLayout.
        MyClass.Width = M11.F0.ClientRectangle.Width - 100
        MyClass.Location = New Point(CInt(M11.F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), CInt(M11.F0.ClientRectangle.Height / 2) - CInt(Me.ClientRectangle.Height / 2))

        MyClass.AutoScroll = True
        MyClass.AutoScrollMargin = New Size(20, 10)
        MyClass.MinimizeBox = False
        MyClass.MaximizeBox = False

    End Sub
    Private Sub ConfigureFormLayout()

        Me.lbl_Heading.Text = "Please confirm this Correction"
        Me.lbl_Heading.Font = New Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)
        Me.lbl_Heading.Location = New Point(25, 25)

        ' The first row starts 20 pixels below the heading, whatever height the large font gives
        ' it.
        Dim ypos As Integer = lbl_Heading.Location.Y + lbl_Heading.Height + 20

        ' Each message row takes a fixed 25-pixel step down, regardless of how long its text is.
        For wrkMsgLineNr As Integer = 1 To NumMsgLines - 1
            tbox_MsgLine(wrkMsgLineNr) = New TextBox
            tbox_MsgLine(wrkMsgLineNr).Text = wrkMsgLine(wrkMsgLineNr)
            tbox_MsgLine(wrkMsgLineNr).Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
            tbox_MsgLine(wrkMsgLineNr).Location = New Point(25, ypos)
            tbox_MsgLine(wrkMsgLineNr).Width = 1000
            tbox_MsgLine(wrkMsgLineNr).TabStop = False
            tbox_MsgLine(wrkMsgLineNr).ReadOnly = True

            ' The matching background and missing border make the read-only box look like a label,
            ' while its text can still be selected.
            tbox_MsgLine(wrkMsgLineNr).BackColor = Me.BackColor
            tbox_MsgLine(wrkMsgLineNr).BorderStyle = BorderStyle.None
            MyClass.Controls.Add(tbox_MsgLine(wrkMsgLineNr))
            ypos = ypos + 25
        Next wrkMsgLineNr

        ' Leaves an extra 25-pixel gap between the last message row and the proceed prompt.
        ypos = ypos + 25
        lbl_Proceed.Text = "Do you want to proceed with this action?"
        lbl_Proceed.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_Proceed.Location = New Point(25, ypos)

        ypos = ypos + 25

        lbl_OkCancel.Text = "To confirm press 'Yes - OK'. Press 'No - Cancel' to abort"
        lbl_OkCancel.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_OkCancel.Location = New Point(25, ypos)

        btn_OK.Text = "Yes - OK"
        btn_OK.Font = New Font("Arial", 14, FontStyle.Bold)
        ' Both buttons share the same Y, 50 pixels below the OK/Cancel hint, so they line up side
        ' by side.
        btn_OK.Location = New Point(50, lbl_OkCancel.Location.Y + lbl_OkCancel.Height + 50)
        btn_OK.Size = New Size(200, 50)

        btn_Cancel.Text = "No - Cancel"
        btn_Cancel.Font = New Font("Arial", 16, FontStyle.Bold)
        btn_Cancel.Location = New Point(350, lbl_OkCancel.Location.Y + lbl_OkCancel.Height + 50)
        btn_Cancel.Size = New Size(200, 50)

        chbox_DisFutureSaveMsgs.Text = "Disable these Confirm Correction messages for the rest of this session of SyveVel"
        chbox_DisFutureSaveMsgs.Location = New Point(25, btn_OK.Location.Y + btn_OK.Height + 50)

        lbl_InfoLine3.Text = "Please see more info about how SyveVel process and save the data that is entered by using the <Read more...> link below."
        lbl_InfoLine3.Location = New Point(25, chbox_DisFutureSaveMsgs.Location.Y + chbox_DisFutureSaveMsgs.Height + 20)

        lbl_LinkReadMore.Text = "Read more..."
        lbl_LinkReadMore.Location = New Point(25, lbl_InfoLine3.Location.Y + lbl_InfoLine3.Height + 20)


        '-----------------------------------------------------------------------------------------
        tbox_ReadMore.Text = "Corrections to the Score Sheet must always be done with special attention." & ControlChars.CrLf & ControlChars.CrLf
        tbox_ReadMore.Text = tbox_ReadMore.Text & "This pop-up confirmation window is meant to remaind you of this. " & _
        "It can however be disabled by selecting the checkbox above." & ControlChars.CrLf & ControlChars.CrLf
        tbox_ReadMore.Text = tbox_ReadMore.Text & "The corrections are not saved at this stage, but later when you leave the Score Sheets Corrections page." & _
        ControlChars.CrLf & ControlChars.CrLf
        tbox_ReadMore.Multiline = True
        tbox_ReadMore.TabStop = False
        tbox_ReadMore.ReadOnly = True
        tbox_ReadMore.Height = 100
        tbox_ReadMore.Location = New Point(25, lbl_LinkReadMore.Location.Y + lbl_LinkReadMore.Height + 20)
        ' Stays hidden until the read-more link is clicked.
        tbox_ReadMore.Visible = False

        ' The initial height stops just below the link, so the hidden text box falls outside the
        ' form.
        MyClass.Height = lbl_LinkReadMore.Location.Y + lbl_LinkReadMore.Height + 20 + 40

    End Sub

    Private Sub lbl_ReadMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_LinkReadMore.Click

        tbox_ReadMore.Visible = True
        ' Grows the form enough to include the now-visible text box.
        MyClass.Height = tbox_ReadMore.Location.Y + tbox_ReadMore.Height + 20 + 35
    End Sub

    Private Sub Handler_btn_OK_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Stores the checkbox state again on confirm, even if the box was never toggled.
        wrkDisFutureSaveMsgs(0) = chbox_DisFutureSaveMsgs.Checked
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
    Private Sub Handler_btn_Cancel_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Cancel does not write the flag here, but the CheckedChanged handler has already stored
        ' any toggle, so the caller still sees it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chbox_DisFutureSaveMsgs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_DisFutureSaveMsgs.CheckedChanged
        ' Updates the caller's array immediately on every toggle.
        wrkDisFutureSaveMsgs(0) = chbox_DisFutureSaveMsgs.Checked
    End Sub

    Private Sub frm_ChOssConf2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
End Class
