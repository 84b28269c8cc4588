Imports System.IO
''' <summary>
''' The competition screen, slot 1 of the main window. It shows and edits the competition's name,
''' place, dates, type and the number of sessions, semi-finals and finals, and saves them through
''' WriteCompFile under a file name built from ID, name, place and start date.
''' </summary>
Public Class frm_Comp
    Const FormNum As Integer = 1

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub frm_Comp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplyLanguage()
        ShowCompData()
    End Sub

    Private Sub frm_Comp_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.ControlBox = False
        ' Going through Minimized makes the Maximized assignment a real state change.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized
        sp_FormIsLoading(FormNum) = False
        If tpComfirmWhenFormsOpen Then
            MsgBox("Competition Form has Opened", MsgBoxStyle.Information, "Competition Form has Opened")
        End If
    End Sub

    Private Sub frm_Comp_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        sp_ActiveFormNum = FormNum
        F0.UpdateMainMenuItems9()
        If tpAutoTest Then
            spDumpWhenBroughtToFront = False
        End If
        spSuppressRebuildOfPanels = False
    End Sub

    Private Sub frm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SetThisFormToNothing(FormNum)
    End Sub

    Private Sub ApplyLanguage()
        Me.Text = txtF01T011
        lbl_Heading.Text = CurrentLanguage.F1_lbl_Heading_Text
        btn_Save.Text = CurrentLanguage.CV_btn_Save_Text
        btn_Close.Text = CurrentLanguage.CV_btn_Close_Text

        gbox_CompKeyInfo.Text = CurrentLanguage.F1_gbox_CompKeyInfo_Text
        lbl_CompName.Text = CurrentLanguage.F1_lbl_CompName_Text
        lbl_CompPlace.Text = CurrentLanguage.F1_lbl_CompPlace_Text
        lbl_CompDate.Text = CurrentLanguage.F1_lbl_CompDate_Text
        chbox_OneDayComp.Text = CurrentLanguage.F1_btn_1Day_Text
        chbox_UseMultiLanguagePrints.Text = CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text
        lbl_StartDate.Text = CurrentLanguage.F1_lbl_StartDate_Text
        lbl_EndDate.Text = CurrentLanguage.F1_lbl_EndDate_Text

        gbox_TypeOfCompetition.Text = CurrentLanguage.F1_gbox_TypeOfCompetition_Text
        rbtn_Individual.Text = CurrentLanguage.F1_rbtn_Individual_Text
        rbtn_Pair.Text = CurrentLanguage.F1_rbtn_Pair_Text
        rbtn_Team.Text = CurrentLanguage.F1_rbtn_Team_Text

        gbox_NumSessions.Text = CurrentLanguage.F1_gbox_NumSessions_Text
        rbtn_1sessions.Text = CurrentLanguage.F1_rbtn_1sessions_Text
        rbtn_2sessions.Text = CurrentLanguage.F1_rbtn_2sessions_Text
        rbtn_3sessions.Text = CurrentLanguage.F1_rbtn_3sessions_Text
        rbtn_4sessions.Text = CurrentLanguage.F1_rbtn_4sessions_Text

        gbox_SemiFinals.Text = txtF01T041
        rbtn_0semifinals.Text = txtF01T042
        rbtn_1semifinals.Text = txtF01T043

        gbox_NumFinals.Text = CurrentLanguage.F1_gbox_NumFinals_Text
        rbtn_0finals.Text = CurrentLanguage.F1_rbtn_0finals_Text
        rbtn_1finals.Text = CurrentLanguage.F1_rbtn_1finals_Text
        rbtn_2finals.Text = CurrentLanguage.F1_rbtn_2finals_Text
    End Sub

    ''' <summary>
    ''' Runs while sp_FormIsLoading(1) is set, so the change handlers leave the date text alone.
    ''' An unsaved competition has no dates yet and starts on today.
    ''' </summary>
    Private Sub ShowCompData()
        tbox_CompName.Text = Comp.Name
        tbox_CompPlace.Text = Comp.Location
        chbox_UseMultiLanguagePrints.Checked = Comp.UseMultiLguPrints
        If Comp.FormIsSaved(FormNum) Then
            dtp_StartDate.Value = GPC_StringToDate(Comp.StartDate, "Start date")
            dtp_EndDate.Value = GPC_StringToDate(Comp.EndDate, "End date")
            chbox_OneDayComp.Checked = Comp.OneDayComp
            tbox_CompDate.Text = Comp.Duration
        Else
            dtp_StartDate.Value = Today
            dtp_EndDate.Value = Today
            tbox_CompDate.Text = CompDuration()
        End If
        dtp_EndDate.Enabled = Not chbox_OneDayComp.Checked

        Select Case Comp.Type
            Case "Ind" : rbtn_Individual.Checked = True
            Case "Pair" : rbtn_Pair.Checked = True
            Case "Team" : rbtn_Team.Checked = True
        End Select
        Select Case Comp.NumSessions
            Case 1 : rbtn_1sessions.Checked = True
            Case 2 : rbtn_2sessions.Checked = True
            Case 3 : rbtn_3sessions.Checked = True
            Case 4 : rbtn_4sessions.Checked = True
        End Select
        If Comp.NumSemiFinals = 1 Then rbtn_1semifinals.Checked = True Else rbtn_0semifinals.Checked = True
        Select Case Comp.NumFinals
            Case 0 : rbtn_0finals.Checked = True
            Case 1 : rbtn_1finals.Checked = True
            Case 2 : rbtn_2finals.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' The date text printed on the papers, e.g. "5 June 2024" or "5 June 2024 - 6 June 2024".
    ''' </summary>
    Private Function CompDuration() As String
        If chbox_OneDayComp.Checked Then
            Return Format(dtp_StartDate.Value, "d MMMM yyyy")
        End If
        Return Format(dtp_StartDate.Value, "d MMMM yyyy") & " - " & Format(dtp_EndDate.Value, "d MMMM yyyy")
    End Function

    Private Sub Dates_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtp_StartDate.ValueChanged, dtp_EndDate.ValueChanged, chbox_OneDayComp.CheckedChanged
        If sp_FormIsLoading(FormNum) Then Exit Sub
        If chbox_OneDayComp.Checked Then dtp_EndDate.Value = dtp_StartDate.Value
        dtp_EndDate.Enabled = Not chbox_OneDayComp.Checked
        tbox_CompDate.Text = CompDuration()
    End Sub

    Private Sub rbtn_SemiFinals_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_1semifinals.CheckedChanged
        ' With a semi-final there is exactly one final, as PrepareNewComp sets it.
        If rbtn_1semifinals.Checked Then rbtn_1finals.Checked = True
        gbox_NumFinals.Enabled = Not rbtn_1semifinals.Checked
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Dim UserResponce As System.Windows.Forms.DialogResult
        Dim DisSaveMsg(0) As Boolean

        If spDisSaveMsg1 Or sp_CompNotYetSaved1stTime Then
            UserResponce = DialogResult.OK
        Else
            ' The dialog writes element 0 back; once it is True, spDisSaveMsg1 skips the dialog.
            Dim SaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", txtF01T011, DisSaveMsg)
            UserResponce = SaveConfirm2.ShowDialog() : SaveConfirm2.Dispose()
            If DisSaveMsg(0) Then spDisSaveMsg1 = True
        End If

        If UserResponce = DialogResult.OK Then SaveCompData()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The file name is ID, name, place and start date (yyyyMMdd) joined by sp_FileNameSeparator,
    ''' with .dat. When an existing competition gets a new name, the old file is removed and its
    ''' print folder follows the new name.
    ''' </summary>
    Private Sub SaveCompData()
        Dim OldCompFileName As String = sp_CompFileName
        Dim OldPrintFolderName As String = spFullPrintFolderName
        Dim OldFontSize As Integer = spPaperFontSizeCompNameReduced

        Comp.ID = sp_CompID
        Comp.Name = tbox_CompName.Text
        Comp.Location = tbox_CompPlace.Text
        Comp.Duration = tbox_CompDate.Text
        Comp.OneDayComp = chbox_OneDayComp.Checked
        Comp.UseMultiLguPrints = chbox_UseMultiLanguagePrints.Checked
        Comp.StartDate = dtp_StartDate.Value.Date
        Comp.EndDate = dtp_EndDate.Value.Date
        If rbtn_Individual.Checked Then Comp.Type = "Ind"
        If rbtn_Pair.Checked Then Comp.Type = "Pair"
        If rbtn_Team.Checked Then Comp.Type = "Team"
        If rbtn_1sessions.Checked Then Comp.NumSessions = 1
        If rbtn_2sessions.Checked Then Comp.NumSessions = 2
        If rbtn_3sessions.Checked Then Comp.NumSessions = 3
        If rbtn_4sessions.Checked Then Comp.NumSessions = 4
        If rbtn_1semifinals.Checked Then Comp.NumSemiFinals = 1 Else Comp.NumSemiFinals = 0
        If rbtn_0finals.Checked Then Comp.NumFinals = 0
        If rbtn_1finals.Checked Then Comp.NumFinals = 1
        If rbtn_2finals.Checked Then Comp.NumFinals = 2

        VerifyData()
        ' Set before writing, because the file holds the Form 1 section only for a saved form.
        Comp.FormIsSaved(FormNum) = True
        ' A new competition takes the default logos (frm_LogoAdmin1: "automatically assigned to all new Competitions").
        If sp_CompNotYetSaved1stTime Then Comp.UpperLeftLogo = DefaultLogos.Left : Comp.UpperRightLogo = DefaultLogos.Right

        sp_CompFileName = sp_CompID + sp_FileNameSeparator + Comp.Name + sp_FileNameSeparator + Comp.Location +
                          sp_FileNameSeparator + Format(dtp_StartDate.Value, "yyyyMMdd") + ".dat"
        WriteCompFile(sp_CompFileName)
        spFullPrintFolderName = GP_PrintFolder + FindFileName(sp_CompFileName, True) + "\"

        If Not sp_CompNotYetSaved1stTime AndAlso OldCompFileName <> sp_CompFileName Then
            sp_CompChangesName = True
            File.Delete(spCompFolder & OldCompFileName)
            If Directory.Exists(OldPrintFolderName) AndAlso Not Directory.Exists(spFullPrintFolderName) Then
                Directory.Move(OldPrintFolderName, spFullPrintFolderName)
            End If
        End If
        sp_CompNotYetSaved1stTime = False

        sp_CompDisplayName = Comp.Name + ", " + Comp.Location + ", " + Comp.Duration
        spPaperFontSizeCompNameReduced = FontSizeToUse(Comp.Name, spPaperFontName, spPaperFontSizeCompName, True, True, Nothing)
        ' Never below 20, as when a competition is opened.
        If spPaperFontSizeCompNameReduced < 20 Then
            spPaperFontSizeCompNameReduced = 20
            If OldFontSize <> 20 AndAlso Comp.Name <> "" Then MsgBox(txtF01T301 & vbCrLf & vbCrLf & txtF01T303)
        ElseIf spPaperFontSizeCompNameReduced < spPaperFontSizeCompName AndAlso spPaperFontSizeCompNameReduced <> OldFontSize Then
            MsgBox(txtF01T301 & vbCrLf & vbCrLf & txtF01T302)
        End If

        UpdateFormHeaders(1, Comp.Name, Comp.Location, Comp.Duration)
        F0.Create_LUC_MenuItems2("InsertNewEntryAtTop")
        F0.UpdateMainMenuItems9()
    End Sub

    ''' <summary>
    ''' Name, place, type and number of sessions are needed before the next screens can open.
    ''' </summary>
    Private Sub VerifyData()
        If Comp.Name <> "" And Comp.Location <> "" And Comp.Type <> "" And Comp.NumSessions > 0 Then
            Comp.FormHasMandentoryData(1, FormNum) = True
        Else
            Comp.FormHasMandentoryData(1, FormNum) = False
        End If
    End Sub
End Class
