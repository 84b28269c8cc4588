' Confirmation dialog listing which of four data sets (race list, participants, draw, online score
' sheets) a pending save would delete, each with a caller-supplied reason. The constructor stores
' the four flags and the reason array, and the Load handler reads them to show, style and stack
' only the flagged entries before it sizes and centres the form. Each button does nothing but set
' DialogResult, so the caller learns the choice from that value alone.
Option Strict Off
Option Explicit On

Public Class frm_SaveConfirm1a
    Private wrkCallerName As String
    Private wrkDelRace As Boolean
    Private wrkDelTPI As Boolean
    Private wrkDelDraw As Boolean
    Private wrkDelOSS As Boolean
    ''' <summary>
    ''' Declared with six slots (0 to 5), but the constructor replaces it with the caller's array,
    ''' so this size bounds nothing. Only indices 2 to 5 are ever read, and only for sets whose flag
    ''' is true. With the OSS flag set, a shorter array throws IndexOutOfRangeException on Load.
    ''' </summary>
    Private wrkDeleteReason(5) As String
    Public Sub New(ByVal newCallerName As String, ByVal newDelRace As Boolean, ByVal newDelTPI As Boolean, ByVal newDelDraw As Boolean, ByVal newDelOSS As Boolean, ByVal newDeleteReason() As String)
        InitializeComponent()
        wrkCallerName = newCallerName
        wrkDelRace = newDelRace : wrkDelTPI = newDelTPI : wrkDelDraw = newDelDraw : wrkDelOSS = newDelOSS
        ' Holds a reference to the caller's array, not a copy. Any change the caller makes before
        ' Load shows up in the reason labels.
        wrkDeleteReason = newDeleteReason
    End Sub

    Private Sub frm_SaveConfirm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout has to wait until the constructor has stored the flags and reasons, because every
        ' visibility and position decision below reads them.
        ConfigureFormLayout()
    End Sub
    Private Sub ConfigureFormLayout()
        Dim wrkLeftMarginLabel As Integer
        Dim wrkLeftMarginTextbox As Integer
        Dim wrkTopYLabel As Integer
        Dim wrkVerticleGapLabel As Integer
        Dim wrkVerticleGapTextbox As Integer
        Dim wrkLabelFontSize As Integer
        Dim wrkTextboxFontSize As Integer

        AutoScroll = True
        Me.Text = "Confirm Delete"
        ' The title suffix is only added under tpAutoTest. Any caller name other than the four
        ' matched here leaves the plain "Confirm Delete" title.
        If tpAutoTest Then
            If wrkCallerName = "frm_Comp" Then Me.Text = Me.Text + " (Competition)"
            If wrkCallerName = "frm_Race" Then Me.Text = Me.Text + " (Race List)"
            If wrkCallerName = "frm_TPI" Then Me.Text = Me.Text + " (TPI)"
            If wrkCallerName = "frm_OSS" Then Me.Text = Me.Text + " (OSS)"
        End If
        lbl_Heading.Text = "Please confirm that you intend to delete the following"
        lbl_Heading.Font = New Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)
        wrkLabelFontSize = 18
        wrkTextboxFontSize = 12
        ' The four blocks share one pattern: a red bold heading plus a black reason line taken
        ' from a fixed index (race 2, participants 3, draw 4, OSS 5).
        If wrkDelRace Then
            lbl_RaceList.Text = "- the Race List"
            lbl_RaceList.Visible = True
            lbl_RaceList.ForeColor = Color.Red
            lbl_RaceList.Font = New Font("Arial", wrkLabelFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_RaceListDeleteReason.Text = wrkDeleteReason(2)
            lbl_RaceListDeleteReason.Visible = True
            lbl_RaceListDeleteReason.ForeColor = Color.Black
            lbl_RaceListDeleteReason.Font = New Font("Arial", wrkTextboxFontSize, FontStyle.Bold Or FontStyle.Italic)
        Else
            ' Unflagged sets are hidden here and also skipped in the positioning pass below, so
            ' they leave no blank gap.
            lbl_RaceList.Visible = False
            lbl_RaceListDeleteReason.Visible = False
        End If
        If wrkDelTPI Then
            lbl_TPIs.Text = "- the Participants"
            lbl_TPIs.Visible = True
            lbl_TPIs.ForeColor = Color.Red
            lbl_TPIs.Font = New Font("Arial", wrkLabelFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_TPIsDeleteReason.Text = wrkDeleteReason(3)
            lbl_TPIsDeleteReason.Visible = True
            lbl_TPIsDeleteReason.ForeColor = Color.Black
            lbl_TPIsDeleteReason.Font = New Font("Arial", wrkTextboxFontSize, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_TPIs.Visible = False
            lbl_TPIsDeleteReason.Visible = False
        End If


        If wrkDelDraw Then
            lbl_Draw.Text = "- the Draw"
            lbl_Draw.Visible = True
            lbl_Draw.ForeColor = Color.Red
            lbl_Draw.Font = New Font("Arial", wrkLabelFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_DrawDeleteReason.Text = wrkDeleteReason(4)
            lbl_DrawDeleteReason.Visible = True
            lbl_DrawDeleteReason.ForeColor = Color.Black
            lbl_DrawDeleteReason.Font = New Font("Arial", wrkTextboxFontSize, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_Draw.Visible = False
            lbl_DrawDeleteReason.Visible = False
        End If
        If wrkDelOSS Then
            lbl_OSS.Text = "- the Online Score Sheets"
            lbl_OSS.Visible = True
            lbl_OSS.ForeColor = Color.Red
            lbl_OSS.Font = New Font("Arial", wrkLabelFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_OSSDeleteReason.Text = wrkDeleteReason(5)
            lbl_OSSDeleteReason.Visible = True
            lbl_OSSDeleteReason.ForeColor = Color.Black
            lbl_OSSDeleteReason.Font = New Font("Arial", wrkTextboxFontSize, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_OSS.Visible = False
            lbl_OSSDeleteReason.Visible = False
        End If
        tbox_Info.Text = "The update you are about to save will invalidate the data listed in red above. As a consequence of this if you choose to save your update, the data listed in red above will be deleted." & vbCrLf & vbCrLf
        tbox_Info.Text = tbox_Info.Text & "You will then have to re-enter / regenerate the deleted data later, now reflecting the update you are about to save."
        tbox_Info.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        tbox_Info.Multiline = True
        tbox_Info.TabStop = False
        tbox_Info.ReadOnly = True
        tbox_Info.BackColor = Color.AliceBlue
        tbox_Info.BorderStyle = BorderStyle.None
        ' The fixed height matters because both buttons and the form height are derived from the
        ' box's bottom edge.
        tbox_Info.Height = 150
        btn_OK.Text = "Yes - Save and Delete"
        btn_OK.Font = New Font("Arial", 14, FontStyle.Bold)
        btn_OK.Size = New Size(300, 50)
        btn_Cancel.Text = "No - Cancel"
        btn_Cancel.Font = New Font("Arial", 16, FontStyle.Bold)
        btn_Cancel.Size = New Size(300, 50)
        wrkLeftMarginLabel = 25
        wrkLeftMarginTextbox = 100
        wrkVerticleGapLabel = 5
        wrkVerticleGapTextbox = 25


        ' Reposition Labels
        lbl_Heading.Location = New Point(25, 25)
        ' Running Y cursor: each visible heading advances it by its height plus 5, and each reason
        ' line by its height plus 25. For example, with the heading at Y 25 and height 50, the
        ' first entry starts at 95. A 30-high label then puts its reason at 130, and a 20-high
        ' reason moves the cursor to 175.
        wrkTopYLabel = lbl_Heading.Location.Y + lbl_Heading.Height + 20
        If wrkDelRace Then
            lbl_RaceList.Location = New Point(wrkLeftMarginLabel, wrkTopYLabel)
            wrkTopYLabel = lbl_RaceList.Location.Y + lbl_RaceList.Height + wrkVerticleGapLabel
            lbl_RaceListDeleteReason.Location = New Point(wrkLeftMarginTextbox, wrkTopYLabel)
            wrkTopYLabel = lbl_RaceListDeleteReason.Location.Y + lbl_RaceListDeleteReason.Height + wrkVerticleGapTextbox
        End If

        If wrkDelTPI Then
            lbl_TPIs.Location = New Point(wrkLeftMarginLabel, wrkTopYLabel)
            wrkTopYLabel = lbl_TPIs.Location.Y + lbl_TPIs.Height + wrkVerticleGapLabel
            lbl_TPIsDeleteReason.Location = New Point(wrkLeftMarginTextbox, wrkTopYLabel)
            wrkTopYLabel = lbl_TPIsDeleteReason.Location.Y + lbl_TPIsDeleteReason.Height + wrkVerticleGapTextbox
        End If

        If wrkDelDraw Then
            lbl_Draw.Location = New Point(wrkLeftMarginLabel, wrkTopYLabel)
            wrkTopYLabel = lbl_Draw.Location.Y + lbl_Draw.Height + wrkVerticleGapLabel
            lbl_DrawDeleteReason.Location = New Point(wrkLeftMarginTextbox, wrkTopYLabel)
            wrkTopYLabel = lbl_DrawDeleteReason.Location.Y + lbl_DrawDeleteReason.Height + wrkVerticleGapTextbox
        End If

        If wrkDelOSS Then
            lbl_OSS.Location = New Point(wrkLeftMarginLabel, wrkTopYLabel)
            wrkTopYLabel = lbl_OSS.Location.Y + lbl_OSS.Height + wrkVerticleGapLabel
            lbl_OSSDeleteReason.Location = New Point(wrkLeftMarginTextbox, wrkTopYLabel)
            wrkTopYLabel = lbl_OSSDeleteReason.Location.Y + lbl_OSSDeleteReason.Height + wrkVerticleGapTextbox
        End If

        ' Sits right under the last shown entry. If no flags are set, it lands 20 below the
        ' heading.
        tbox_Info.Location = New Point(25, wrkTopYLabel + 0)
        ' Both 300-wide buttons share a row 10 below the info box, OK spanning X 50 to 350 and
        ' Cancel 450 to 750.
        btn_OK.Location = New Point(50, tbox_Info.Location.Y + tbox_Info.Height + 10)
        btn_Cancel.Location = New Point(450, tbox_Info.Location.Y + tbox_Info.Height + 10)

        ' Width follows the heading label's width plus 60. The info box width is set after this,
        ' so it depends on it (form width minus 70).
        Me.Width = lbl_Heading.Location.X + lbl_Heading.Width + 60
        ' Height is the button row's bottom plus a fixed 65 (20 + 45) allowance.
        Me.Height = btn_OK.Location.Y + btn_OK.Height + 20 + 45
        tbox_Info.Width = Me.Width - 70
        ' Centres on F0's client size. For example, client widths of 1200 and 800 give X = 600 -
        ' 400 = 200. CInt rounds halves to even.
        Me.Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), CInt(F0.ClientRectangle.Height / 2) - CInt(Me.ClientRectangle.Height / 2))

        ' Lets the contents scroll, keeping a 20-pixel margin, if the form ends up smaller than
        ' its contents.
        Me.AutoScroll = True
        Me.AutoScrollMargin = New Size(20, 20)

        MinimizeBox = False
        MaximizeBox = False
        ' Asks for focus on Cancel so that the non-deleting choice starts focused.
        btn_Cancel.Focus()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to the
        ' caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Closes the dialog the same way, returning Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
