' Sets up the draw screen and restores any draw already saved for the competition. Load starts by
' turning off painting of the MDI client and raising the process priority to RealTime. It then
' resets unsaved form-4 data, works out the heat and lane counts, ticks the draw-mode button and
' refills the name and number boxes from Comp, ending by creating the background draw object.
' Shown must follow Load: it hides the optional group boxes, clears the loading flag, puts back
' the priority saved in Load and turns painting back on. Activated marks form 4 as the active form
' every time the form gets focus.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Threading

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_Background As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Foreground As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Update As System.Windows.Forms.Button
    Friend WithEvents gbox_Weighting As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_2times As System.Windows.Forms.Label
    Friend WithEvents lbl_3times As System.Windows.Forms.Label
    Friend WithEvents lbl_4times As System.Windows.Forms.Label
    Friend WithEvents cbox_2times As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_3times As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_4times As System.Windows.Forms.ComboBox
    Friend WithEvents tbox_HelpDrawQuality As System.Windows.Forms.TextBox
    Friend WithEvents tbox_HelpDrawRules As System.Windows.Forms.TextBox
    Friend WithEvents gbox_ValPriority As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_PriBalanced As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_PriRule2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_PriRule1 As System.Windows.Forms.RadioButton
    Friend WithEvents tmr_NewDrawCompleted As System.Windows.Forms.Timer
    Friend WithEvents btn_AnalyseDraw As System.Windows.Forms.Button
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents btn_SelectHighQualityDraw As System.Windows.Forms.Button

#Region "Declarations - Form specific variables"
    ''' <summary>
    ''' Filled from index 1 upward in Load, so element 0 is never set.
    ''' </summary>
    Private PartisipantName() As String

    'Sept 2006
    Private tbox2_DrawNumber As Dictionary(Of String, TextBox)
    ''' <summary>
    ''' Keyed by cKey(session, heat, lane). Load reads Item for every session/heat/lane it loops
    ''' over, and Dictionary.Item throws if a key is absent.
    ''' </summary>
    Private tbox2_DrawName As Dictionary(Of String, TextBox)

    ''' <summary>
    ''' Created and placed on the panels only when tpAutoTest is set; otherwise both stay Nothing.
    ''' </summary>
    Private btn_AHK1 As Button, btn_AHK2 As Button 'Used by Automatic Testing only

    Private List As ArrayList

    'Sept 29, 2010
    ''' <summary>
    ''' Set to True if an Easy Heats Form is Open, used in the process of wrinting to the XL file
    ''' </summary>
    ''' <remarks></remarks>
    Private EasyHeats As Boolean

    'Sept 2007, to manage Delay
    Private WithEvents DrawClass As BackgroundDrawClass

    ''' <summary>
    ''' Copied from Comp.IMGADrawPartsDone only when the saved draw mode is "IMGADraw"; in the other
    ''' modes it keeps its default of 0.
    ''' </summary>
    Private lcIMGADrawPartsDone As Integer

    ''' <summary>
    ''' Process priority in effect before Load raised it, put back in Shown
    ''' </summary>
    Private lcPriorityBeforeLoad As ProcessPriorityClass = ProcessPriorityClass.Normal
    '********************************************************************************
#End Region

#Region "Form and Printing Handlers"
    Private Sub frm_Draw_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' WM_SETREDRAW with 0 stops the MDI client from repainting while Load makes its many
        ' control changes. Shown sends True and calls Refresh, so the two calls must stay paired.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)
        lbl_CompName.Font = New Drawing.Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Drawing.Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        Me.KeyPreview = True

        ' Captured before it is raised so that Shown can put the same class back.
        lcPriorityBeforeLoad = Process.GetCurrentProcess().PriorityClass
        Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.RealTime
        ' Form 4's loading flag is expected to be True for the whole of Load; Shown clears it.
        If sp_FormIsLoading(4) = False Then
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!")
        End If
        Me.Text = ""
        ReConfigureFormPanels2(True, "Low")
        ApplyLanguage()

        'Dec 30 2006
        If Comp.FormIsSaved(4) = False Then Comp.ClearComp460_Form4()

        ' Only for an unsaved form: indexes 1 to 3 of both arrays are set to "-1".
        If Comp.FormIsSaved(4) = False Then 'Added 070129
            For I = 1 To 3
                Comp.AssistantRefereesType(I) = "-1"
                Comp.ArenaPartyType(I) = "-1"
            Next
        End If

        'Updated Nov 06 2010, TPid should not be the code, only the Name in text format!
        ReDim PartisipantName(Comp.TotNumTPIs)
        Dim lcTPId As String
        Dim lcI As Integer = 1
        For Each lcTPId In Comp.AllUnitIDs
            PartisipantName(lcI) = Comp.UnitName(lcTPId)
            lcI += 1
        Next

        'Jan XX 2007, Bug in reading XML file Fix
        If Comp.FormIsSaved(4) = False Then Comp.DrawMode = "NormalDraw"

        'Sticky NumLanes
        If Comp.FormIsSaved(4) = False Then
            For I = 1 To Comp.NumSessions
                ' Each session gets enough heats to hold everyone at the preferred lane count. For
                ' example, 23 participants with 6 preferred lanes gives Ceiling(3.83) = 4 heats.
                Comp.NumHeats(I) = CInt(Math.Ceiling(Comp.TotNumTPIs / GP_NumPreferedLanes)) 'Try first with Heats
            Next
            ResetNumLines()
        Else
            'Try to determine NumLines
            EasyHeats = False

            ' For a saved form, the lane counts of every heat in every session are scanned; the
            ' heat count for all sessions is taken from session 1. Starting values of 0 and 9999
            ' let the first heat seen set both bounds.
            Dim lcMaxNumLane As Integer = 0 'Max NumLane
            Dim lcMinNumLane As Integer = 9999 'Min NumLane

            For ltmpSession = 1 To Comp.NumSessions
                For h = 1 To Comp.NumHeats(1)
                    If lcMaxNumLane < Comp.NumLines(ltmpSession, h) Then lcMaxNumLane = Comp.NumLines(ltmpSession, h)
                    If lcMinNumLane > Comp.NumLines(ltmpSession, h) Then lcMinNumLane = Comp.NumLines(ltmpSession, h)
                Next
            Next
            ' Any spread marks uneven heats. For example, lanes of 6, 6 and 5 give max 6 and min
            ' 5, so EasyHeats becomes True; if every heat has the same count it stays False.
            If lcMaxNumLane <> lcMinNumLane Then
                EasyHeats = True
            End If
        End If
        '*******************************************************************

        tbox_DrawInfo.BackColor = spFormCtrlBackColour

        Me.Define_ComboBoxes()

        ' The combo boxes show only session 1's heat count and heat 1's lane count.
        cbox_NumHeats.Text = CStr(Comp.NumHeats(1))
        cbox_NumLines.Text = CStr(Comp.NumLines(1, 1))

        Select Case Comp.DrawMode
            Case "NormalDraw"
                rbtn_DrawModeNormalDraw.Checked = True
            Case "Seeding"
                rbtn_DrawModeSeeding.Checked = True
            Case "IMGADraw"
                lcIMGADrawPartsDone = Comp.IMGADrawPartsDone
                rbtn_DrawModeIMGADraw.Checked = True
            ' An unknown mode only shows a message, which leaves none of the three mode buttons
            ' checked.
            Case Else
                MsgBox("Wrong value in lcDrawMode: " & Comp.DrawMode)
        End Select

        'Now Create button text
        ConfigureCreateDrawButtonText()

        CreateLables()
        Me.ReDisplayDraw()

        Me.EnableDisableControls2()

        ' Puts a saved draw back into the boxes. NormalDraw and IMGADraw cover sessions
        ' FirstSession..LastSession, Seeding covers session 1 only, and only IMGADraw also
        ' restores the draw numbers.
        If Comp.FormIsSaved(4) = True Then
            Select Case Comp.DrawMode
                Case "NormalDraw"
                    For lcSession = Comp.FirstSession To Comp.LastSession
                        For h = 1 To Comp.NumHeats(1)
                            For L = 1 To Comp.NumLines(lcSession, h)
                                tbox2_DrawName.Item(cKey(lcSession, h, L)).Text = Comp.DrawName(lcSession, h, L)
                            Next
                        Next
                    Next
                Case "Seeding"
                    For h = 1 To Comp.NumHeats(1)
                        For L = 1 To Comp.NumLines(1, h)
                            tbox2_DrawName.Item(cKey(1, h, L)).Text = Comp.DrawName(1, h, L)
                        Next
                    Next

                Case "IMGADraw"
                    For lcSession = Comp.FirstSession To Comp.LastSession
                        For h = 1 To Comp.NumHeats(1)
                            For L = 1 To Comp.NumLines(lcSession, h)
                                tbox2_DrawNumber.Item(cKey(lcSession, h, L)).Text = GPC_IntegerToString(Comp.DrawNumber(lcSession, h, L))
                                tbox2_DrawName.Item(cKey(lcSession, h, L)).Text = Comp.DrawName(lcSession, h, L)
                            Next
                        Next
                    Next
                Case Else
                    MsgBox("Wrong value in lcDrawMode: " & Comp.DrawMode)
            End Select
        End If

        ' Assigning the WithEvents field connects any handlers on this form that name DrawClass in
        ' a Handles clause.
        DrawClass = New BackgroundDrawClass

        'Used for Auto Testing only
        If tpAutoTest Then
            Me.btn_AHK1 = New Button
            btn_AHK1.Text = "btn_AHK1"
            btn_AHK1.Width = 20
            AddHandler btn_AHK1.Click, AddressOf Handler_btn_AHK1_Click
            Me.pnl_FormCtrl.Controls.Add(btn_AHK1)

            Me.btn_AHK2 = New Button
            btn_AHK2.Text = "btn_AHK2"
            btn_AHK2.Width = 20
            AddHandler btn_AHK2.Click, AddressOf Handler_btn_AHK2_Click
            Me.pnl_FormData.Controls.Add(btn_AHK2)
        End If

        'Point SCORING
        If tpAutoTest Then
            gbox_ValPriority.Visible = True
        End If


        ApplyLanguage2()

        ConfigCtrlArea()

        ' Stores the default required values only for a form that has not been saved.
        If Comp.FormIsSaved(4) = False Then SaveDefaultMandentoryValues()

        ' Called last so that it records the control state after all of Load's changes.
        Me.DumpNewUserInputControlInfoDraw("BEFORE")
    End Sub

    Private Sub frm_Draw_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown


        ' These groups and buttons start hidden whatever Load left them as; EnableDisableControls2
        ' is run again below after this.
        Me.gbox_DrawQuality.Visible = False
        Me.gbox_DrawStore.Visible = False
        Me.gbox_DrawProgress.Visible = False
        Me.gbox_ValPriority.Visible = False
        Me.btn_CancelDraw.Visible = False
        Me.btn_SelectHighQualityDraw.Visible = False

        Me.ConfigureCreateDrawButtonText()

        Me.ControlBox = False
        ' Minimizing first makes the Maximized assignment a real state change, even when the form
        ' was already maximized.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized
        sp_FormIsLoading(4) = False
        ' Restores the priority class saved in Load, after the loading flag is cleared.
        Process.GetCurrentProcess().PriorityClass = lcPriorityBeforeLoad
        ' Turns painting back on, and Refresh draws everything that changed while it was off.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, True, 0)
        MyMdiClient.Refresh()

        If tpComfirmWhenFormsOpen Then MsgBox("Draw Form has Opened", MsgBoxStyle.Information, "Draw Form has Opened")

        Me.EnableDisableControls2()

        DumpControlCoordinates()

        pnl_FormData.Focus()
    End Sub

    Private Sub frm_Draw_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Runs on every activation, so the main menu update always sees form 4 as the active form.
        sp_ActiveFormNum = 4
        F0.UpdateMainMenuItems9()
        If tpAutoTest Then spDumpWhenBroughtToFront = False

        spSuppressRebuildOfPanels = False
    End Sub
    ''' <summary>
    ''' Sets captions from the current language's text variables. The save button gets a shorter
    ''' fixed caption under automatic testing.
    ''' </summary>
    Private Sub ApplyLanguage()

        Me.btn_Save.Text = txtComT001
        Me.btn_Close.Text = txtComT002

        Me.lbl_Heading.Text = txtF04T100

        Me.gbox_DrawQuality.Text = txtF04T110
        Me.rbtn_DrawFast.Text = txtF04T111
        Me.rbtn_DrawExtensive.Text = txtF04T112
        Me.lbl_Million.Text = txtF04T113

        Me.gbox_DrawMode.Text = txtF04T120
        Me.rbtn_DrawModeNormalDraw.Text = txtF04T121
        Me.rbtn_DrawModeSeeding.Text = txtF04T122
        Me.rbtn_DrawModeIMGADraw.Text = txtF04T123

        Me.gbox_Noof.Text = txtF04T130
        Me.lbl_NumHeats.Text = txtF04T131
        Me.lbl_NumLines.Text = txtF04T132

        Me.gbox_DrawStore.Text = txtF04T140
        Me.lbl_ChooseDraw.Text = txtF04T141

        If tpAutoTest = False Then
            Me.btn_SaveDrawToFile.Text = txtComT001
        Else
            Me.btn_SaveDrawToFile.Text = "Save_Store" 'Shortter text will work better when in testing mode
        End If


        Me.btn_RenameSavedDraw.Text = txtComT014
        Me.btn_DeleteSavedDraw.Text = txtComT015

        Me.gbox_DrawProgress.Text = txtF04T150
        Me.btn_CancelDraw.Text = txtF04T203
        Me.btn_DeleteAll.Text = txtF04T205
        Me.btn_Rearrange.Text = txtF04T206
        Me.btn_AllocateNames.Text = txtF04T208
        Me.btn_PrintDraw.Text = txtF04T209
        Me.btn_UploadDraw.Text = txtF04T210

        Me.ttip_CtrlButton.IsBalloon = True
        ' AutoPopDelay is in milliseconds, so the balloon stays up for 20 seconds.
        Me.ttip_CtrlButton.AutoPopDelay = 20000
        Me.ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub

    ''' <summary>
    ''' Builds the summary line from the unit type with its count, followed by the lane count of
    ''' each heat in session 1. For example, with "Pair", 12 units and 2 heats of 6 lanes the result
    ''' is txtF04T311 &amp; " 12, " &amp; txtF04T313 &amp; " 6 6 ". Because the Select has no Else,
    ''' an unknown type keeps the box's earlier text and appends to it.
    ''' </summary>
    Private Sub ApplyLanguage2()
        Select Case Comp.Type
            Case "Ind"
                tbox_DrawInfo.Text = txtF04T310 & " " & Comp.TotNumTPIs & ", "
            Case "Pair"
                tbox_DrawInfo.Text = txtF04T311 & " " & Comp.TotNumTPIs & ", "
            Case "Team"
                tbox_DrawInfo.Text = txtF04T312 & " " & Comp.TotNumTPIs & ", "
        End Select
        tbox_DrawInfo.Text = tbox_DrawInfo.Text & txtF04T313 & " "
        For h = 1 To Comp.NumHeats(1)
            tbox_DrawInfo.Text = tbox_DrawInfo.Text & Comp.NumLines(1, h) & " "
        Next h

    End Sub


#End Region

End Class
