Partial Class frm_OSS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnl_FormHeader = New System.Windows.Forms.Panel()
        Me.btn_Ctrl = New System.Windows.Forms.Button()
        Me.lbl_CompPlaceDate = New System.Windows.Forms.Label()
        Me.lbl_CompName = New System.Windows.Forms.Label()
        Me.pnl_FormCtrl = New System.Windows.Forms.Panel()
        Me.btn_ConfirmSemiAndFinals = New System.Windows.Forms.Button()
        Me.btn_ConfAddHeatInfo = New System.Windows.Forms.Button()
        Me.btn_OssSwitches = New System.Windows.Forms.Button()
        Me.btn_ScoreSheetCorrections = New System.Windows.Forms.Button()
        Me.btn_DeleteAll = New System.Windows.Forms.Button()
        Me.btn_WriterHelp = New System.Windows.Forms.Button()
        Me.btn_ForceSave = New System.Windows.Forms.Button()
        Me.gbox_SFPopMethod = New System.Windows.Forms.GroupBox()
        Me.rbtn_SFSeeding = New System.Windows.Forms.RadioButton()
        Me.rbtn_SFDraw = New System.Windows.Forms.RadioButton()
        Me.btn_ChangeOSS = New System.Windows.Forms.Button()
        Me.btn_ToggleSums = New System.Windows.Forms.Button()
        Me.btn_GenerateOSS = New System.Windows.Forms.Button()
        Me.btn_AddFinal = New System.Windows.Forms.Button()
        Me.btn_TestResetFinals = New System.Windows.Forms.Button()
        Me.chbox_LowerFinals = New System.Windows.Forms.CheckBox()
        Me.gbox_FinaleLines = New System.Windows.Forms.GroupBox()
        Me.pnl_FormCtrl2 = New System.Windows.Forms.Panel()
        Me.gbox_PrintPreRes = New System.Windows.Forms.GroupBox()
        Me.lbl_PrintSession1 = New System.Windows.Forms.Label()
        Me.lbl_PrintSession2 = New System.Windows.Forms.Label()
        Me.lbl_PrintSession3 = New System.Windows.Forms.Label()
        Me.lbl_PrintSession4 = New System.Windows.Forms.Label()
        Me.lbl_PrintSemiFinal = New System.Windows.Forms.Label()
        Me.lbl_PrintFinals1 = New System.Windows.Forms.Label()
        Me.lbl_PrintFinalsAll = New System.Windows.Forms.Label()
        Me.btn_PrintSession1 = New System.Windows.Forms.Button()
        Me.btn_PrintSession2 = New System.Windows.Forms.Button()
        Me.btn_PrintSession3 = New System.Windows.Forms.Button()
        Me.btn_PrintSession4 = New System.Windows.Forms.Button()
        Me.btn_PrintSemiFinal = New System.Windows.Forms.Button()
        Me.btn_PrintFinals1 = New System.Windows.Forms.Button()
        Me.btn_PrintFinalsAll = New System.Windows.Forms.Button()
        Me.btn_Upload = New System.Windows.Forms.Button()
        Me.btn_PrintIndividualEndResults = New System.Windows.Forms.Button()
        Me.gbox_PrintPSS = New System.Windows.Forms.GroupBox()
        Me.btn_PrintPSSAll = New System.Windows.Forms.Button()
        Me.btn_PrintPSSSemiFinalsOnly = New System.Windows.Forms.Button()
        Me.btn_PrintPSSFinalsOnly = New System.Windows.Forms.Button()
        Me.gbox_PrintAllResults = New System.Windows.Forms.GroupBox()
        Me.btn_PrintAllResultsPDF = New System.Windows.Forms.Button()
        Me.btn_PrintAllResultsExcel = New System.Windows.Forms.Button()
        Me.pnl_ChBoxes = New System.Windows.Forms.Panel()
        Me.chbox_TotalsOnly = New System.Windows.Forms.CheckBox()
        Me.chbox_PosMode = New System.Windows.Forms.CheckBox()
        Me.chbox_CountBack = New System.Windows.Forms.CheckBox()
        Me.chbox_AutoUploadCurHeat = New System.Windows.Forms.CheckBox()
        Me.chbox_AssistLiveStream = New System.Windows.Forms.CheckBox()
        Me.chbox_OSSTestMode = New System.Windows.Forms.CheckBox()
        Me.chbox_UsePP = New System.Windows.Forms.CheckBox()
        Me.chbox_AlwaysCF = New System.Windows.Forms.CheckBox()
        Me.chbox_AutoSave = New System.Windows.Forms.CheckBox()
        Me.gbox_PrintAddHeatInfo = New System.Windows.Forms.GroupBox()
        Me.btn_PrintAddInfoSessions = New System.Windows.Forms.Button()
        Me.btn_PrintAddInfoSemiFinals = New System.Windows.Forms.Button()
        Me.btn_PrintAddInfoFinals = New System.Windows.Forms.Button()
        Me.pnl_Buttons = New System.Windows.Forms.Panel()
        Me.btn_OpenHeat = New System.Windows.Forms.Button()
        Me.btn_CloseHeat = New System.Windows.Forms.Button()
        Me.btn_SortHeat = New System.Windows.Forms.Button()
        Me.btn_TestUpload = New System.Windows.Forms.Button()
        Me.btn_ConfHatColor = New System.Windows.Forms.Button()
        Me.rtbox_PrintScoreSheetsOnlyMsg = New System.Windows.Forms.RichTextBox()
        Me.pnl_FormData = New System.Windows.Forms.Panel()
        Me.pnl_FormDataButtons = New System.Windows.Forms.Panel()
        Me.pnl_FormDataInfo = New System.Windows.Forms.Panel()
        Me.lbl_InvisibelBottomLabel = New System.Windows.Forms.Label()
        Me.pnl_OSSActionButtons = New System.Windows.Forms.Panel()
        Me.pnl_SaveCloseCtrl = New System.Windows.Forms.Panel()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ttip_CtrlButton = New System.Windows.Forms.ToolTip(Me.components)
        Me.bgw_UploadLastRace = New System.ComponentModel.BackgroundWorker()
        Me.bgw_UpdateWideScreen = New System.ComponentModel.BackgroundWorker()
        Me.bgw_UpdateDetailedResults = New System.ComponentModel.BackgroundWorker()
        Me.bgw_UploadLiveStream1 = New System.ComponentModel.BackgroundWorker()
        Me.pnl_FormHeader.SuspendLayout()
        Me.pnl_FormCtrl.SuspendLayout()
        Me.gbox_SFPopMethod.SuspendLayout()
        Me.pnl_FormCtrl2.SuspendLayout()
        Me.gbox_PrintPreRes.SuspendLayout()
        Me.gbox_PrintPSS.SuspendLayout()
        Me.gbox_PrintAllResults.SuspendLayout()
        Me.pnl_ChBoxes.SuspendLayout()
        Me.gbox_PrintAddHeatInfo.SuspendLayout()
        Me.pnl_Buttons.SuspendLayout()
        Me.pnl_FormData.SuspendLayout()
        Me.pnl_FormDataInfo.SuspendLayout()
        Me.pnl_SaveCloseCtrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_FormHeader
        '
        Me.pnl_FormHeader.Controls.Add(Me.btn_Ctrl)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompPlaceDate)
        Me.pnl_FormHeader.Controls.Add(Me.lbl_CompName)
        Me.pnl_FormHeader.Location = New System.Drawing.Point(12, 10)
        Me.pnl_FormHeader.Name = "pnl_FormHeader"
        Me.pnl_FormHeader.Size = New System.Drawing.Size(1170, 97)
        Me.pnl_FormHeader.TabIndex = 0
        '
        'btn_Ctrl
        '
        Me.btn_Ctrl.Location = New System.Drawing.Point(1060, 43)
        Me.btn_Ctrl.Name = "btn_Ctrl"
        Me.btn_Ctrl.Size = New System.Drawing.Size(70, 23)
        Me.btn_Ctrl.TabIndex = 0
        Me.btn_Ctrl.Text = "Ctrl"
        Me.btn_Ctrl.UseVisualStyleBackColor = True
        '
        'lbl_CompPlaceDate
        '
        Me.lbl_CompPlaceDate.AutoSize = True
        Me.lbl_CompPlaceDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompPlaceDate.Location = New System.Drawing.Point(24, 43)
        Me.lbl_CompPlaceDate.Name = "lbl_CompPlaceDate"
        Me.lbl_CompPlaceDate.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompPlaceDate.TabIndex = 1
        Me.lbl_CompPlaceDate.Text = "Label2"
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CompName.Location = New System.Drawing.Point(24, 12)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(101, 31)
        Me.lbl_CompName.TabIndex = 2
        Me.lbl_CompName.Text = "Label1"
        '
        'pnl_FormCtrl
        '
        Me.pnl_FormCtrl.AutoScroll = True
        Me.pnl_FormCtrl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ConfirmSemiAndFinals)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ConfAddHeatInfo)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_OssSwitches)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ScoreSheetCorrections)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_DeleteAll)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_WriterHelp)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ForceSave)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_SFPopMethod)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ChangeOSS)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_ToggleSums)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_GenerateOSS)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_AddFinal)
        Me.pnl_FormCtrl.Controls.Add(Me.btn_TestResetFinals)
        Me.pnl_FormCtrl.Controls.Add(Me.chbox_LowerFinals)
        Me.pnl_FormCtrl.Controls.Add(Me.gbox_FinaleLines)
        Me.pnl_FormCtrl.Controls.Add(Me.pnl_FormCtrl2)
        Me.pnl_FormCtrl.Location = New System.Drawing.Point(12, 115)
        Me.pnl_FormCtrl.Name = "pnl_FormCtrl"
        Me.pnl_FormCtrl.Size = New System.Drawing.Size(1170, 330)
        Me.pnl_FormCtrl.TabIndex = 1
        '
        'btn_ConfirmSemiAndFinals
        '
        Me.btn_ConfirmSemiAndFinals.Location = New System.Drawing.Point(10, 12)
        Me.btn_ConfirmSemiAndFinals.Name = "btn_ConfirmSemiAndFinals"
        Me.btn_ConfirmSemiAndFinals.Size = New System.Drawing.Size(180, 28)
        Me.btn_ConfirmSemiAndFinals.TabIndex = 0
        Me.btn_ConfirmSemiAndFinals.Text = "Confirm (Semi-)Finals"
        Me.btn_ConfirmSemiAndFinals.UseVisualStyleBackColor = True
        '
        'btn_ConfAddHeatInfo
        '
        Me.btn_ConfAddHeatInfo.Location = New System.Drawing.Point(10, 46)
        Me.btn_ConfAddHeatInfo.Name = "btn_ConfAddHeatInfo"
        Me.btn_ConfAddHeatInfo.Size = New System.Drawing.Size(180, 28)
        Me.btn_ConfAddHeatInfo.TabIndex = 1
        Me.btn_ConfAddHeatInfo.Text = "Heat Days, Times and Arenas"
        Me.btn_ConfAddHeatInfo.UseVisualStyleBackColor = True
        '
        'btn_OssSwitches
        '
        Me.btn_OssSwitches.Location = New System.Drawing.Point(10, 80)
        Me.btn_OssSwitches.Name = "btn_OssSwitches"
        Me.btn_OssSwitches.Size = New System.Drawing.Size(180, 28)
        Me.btn_OssSwitches.TabIndex = 2
        Me.btn_OssSwitches.Text = "Score Sheet Switches"
        Me.btn_OssSwitches.UseVisualStyleBackColor = True
        '
        'btn_ScoreSheetCorrections
        '
        Me.btn_ScoreSheetCorrections.Location = New System.Drawing.Point(10, 114)
        Me.btn_ScoreSheetCorrections.Name = "btn_ScoreSheetCorrections"
        Me.btn_ScoreSheetCorrections.Size = New System.Drawing.Size(180, 28)
        Me.btn_ScoreSheetCorrections.TabIndex = 3
        Me.btn_ScoreSheetCorrections.Text = "Score Sheet Corrections"
        Me.btn_ScoreSheetCorrections.UseVisualStyleBackColor = True
        '
        'btn_DeleteAll
        '
        Me.btn_DeleteAll.Location = New System.Drawing.Point(10, 148)
        Me.btn_DeleteAll.Name = "btn_DeleteAll"
        Me.btn_DeleteAll.Size = New System.Drawing.Size(180, 28)
        Me.btn_DeleteAll.TabIndex = 4
        Me.btn_DeleteAll.Text = "Delete All Results"
        Me.btn_DeleteAll.UseVisualStyleBackColor = True
        '
        'btn_WriterHelp
        '
        Me.btn_WriterHelp.Location = New System.Drawing.Point(10, 182)
        Me.btn_WriterHelp.Name = "btn_WriterHelp"
        Me.btn_WriterHelp.Size = New System.Drawing.Size(180, 28)
        Me.btn_WriterHelp.TabIndex = 5
        Me.btn_WriterHelp.Text = "Writer Help"
        Me.btn_WriterHelp.UseVisualStyleBackColor = True
        '
        'btn_ForceSave
        '
        Me.btn_ForceSave.Location = New System.Drawing.Point(10, 216)
        Me.btn_ForceSave.Name = "btn_ForceSave"
        Me.btn_ForceSave.Size = New System.Drawing.Size(180, 28)
        Me.btn_ForceSave.TabIndex = 6
        Me.btn_ForceSave.Text = "Force Save"
        Me.btn_ForceSave.UseVisualStyleBackColor = True
        '
        'gbox_SFPopMethod
        '
        Me.gbox_SFPopMethod.Controls.Add(Me.rbtn_SFSeeding)
        Me.gbox_SFPopMethod.Controls.Add(Me.rbtn_SFDraw)
        Me.gbox_SFPopMethod.Location = New System.Drawing.Point(10, 250)
        Me.gbox_SFPopMethod.Name = "gbox_SFPopMethod"
        Me.gbox_SFPopMethod.Size = New System.Drawing.Size(180, 70)
        Me.gbox_SFPopMethod.TabIndex = 7
        Me.gbox_SFPopMethod.Text = "Semi-Final Population"
        '
        'rbtn_SFSeeding
        '
        Me.rbtn_SFSeeding.AutoSize = True
        Me.rbtn_SFSeeding.Location = New System.Drawing.Point(10, 20)
        Me.rbtn_SFSeeding.Name = "rbtn_SFSeeding"
        Me.rbtn_SFSeeding.Size = New System.Drawing.Size(66, 17)
        Me.rbtn_SFSeeding.TabIndex = 0
        Me.rbtn_SFSeeding.Text = "Seeding"
        Me.rbtn_SFSeeding.UseVisualStyleBackColor = True
        '
        'rbtn_SFDraw
        '
        Me.rbtn_SFDraw.AutoSize = True
        Me.rbtn_SFDraw.Location = New System.Drawing.Point(10, 43)
        Me.rbtn_SFDraw.Name = "rbtn_SFDraw"
        Me.rbtn_SFDraw.Size = New System.Drawing.Size(50, 17)
        Me.rbtn_SFDraw.TabIndex = 1
        Me.rbtn_SFDraw.Text = "Draw"
        Me.rbtn_SFDraw.UseVisualStyleBackColor = True
        '
        'btn_ChangeOSS
        '
        Me.btn_ChangeOSS.Location = New System.Drawing.Point(10, 250)
        Me.btn_ChangeOSS.Name = "btn_ChangeOSS"
        Me.btn_ChangeOSS.Size = New System.Drawing.Size(180, 28)
        Me.btn_ChangeOSS.TabIndex = 8
        Me.btn_ChangeOSS.Text = "Change Score Sheets"
        Me.btn_ChangeOSS.UseVisualStyleBackColor = True
        Me.btn_ChangeOSS.Visible = False
        '
        'btn_ToggleSums
        '
        Me.btn_ToggleSums.Location = New System.Drawing.Point(10, 250)
        Me.btn_ToggleSums.Name = "btn_ToggleSums"
        Me.btn_ToggleSums.Size = New System.Drawing.Size(180, 28)
        Me.btn_ToggleSums.TabIndex = 9
        Me.btn_ToggleSums.Text = "Hide Sums"
        Me.btn_ToggleSums.UseVisualStyleBackColor = True
        Me.btn_ToggleSums.Visible = False
        '
        'btn_GenerateOSS
        '
        Me.btn_GenerateOSS.Location = New System.Drawing.Point(10, 250)
        Me.btn_GenerateOSS.Name = "btn_GenerateOSS"
        Me.btn_GenerateOSS.Size = New System.Drawing.Size(180, 28)
        Me.btn_GenerateOSS.TabIndex = 10
        Me.btn_GenerateOSS.Text = "Generate Score Sheets"
        Me.btn_GenerateOSS.UseVisualStyleBackColor = True
        Me.btn_GenerateOSS.Visible = False
        '
        'btn_AddFinal
        '
        Me.btn_AddFinal.Location = New System.Drawing.Point(10, 250)
        Me.btn_AddFinal.Name = "btn_AddFinal"
        Me.btn_AddFinal.Size = New System.Drawing.Size(180, 28)
        Me.btn_AddFinal.TabIndex = 11
        Me.btn_AddFinal.Text = "Add Final"
        Me.btn_AddFinal.UseVisualStyleBackColor = True
        Me.btn_AddFinal.Visible = False
        '
        'btn_TestResetFinals
        '
        Me.btn_TestResetFinals.Location = New System.Drawing.Point(10, 250)
        Me.btn_TestResetFinals.Name = "btn_TestResetFinals"
        Me.btn_TestResetFinals.Size = New System.Drawing.Size(180, 28)
        Me.btn_TestResetFinals.TabIndex = 12
        Me.btn_TestResetFinals.Text = "Reset Finals"
        Me.btn_TestResetFinals.UseVisualStyleBackColor = True
        Me.btn_TestResetFinals.Visible = False
        '
        'chbox_LowerFinals
        '
        Me.chbox_LowerFinals.AutoSize = True
        Me.chbox_LowerFinals.Location = New System.Drawing.Point(10, 250)
        Me.chbox_LowerFinals.Name = "chbox_LowerFinals"
        Me.chbox_LowerFinals.Size = New System.Drawing.Size(86, 17)
        Me.chbox_LowerFinals.TabIndex = 13
        Me.chbox_LowerFinals.Text = "Lower Finals"
        Me.chbox_LowerFinals.UseVisualStyleBackColor = True
        Me.chbox_LowerFinals.Visible = False
        '
        'gbox_FinaleLines
        '
        Me.gbox_FinaleLines.Location = New System.Drawing.Point(10, 250)
        Me.gbox_FinaleLines.Name = "gbox_FinaleLines"
        Me.gbox_FinaleLines.Size = New System.Drawing.Size(180, 70)
        Me.gbox_FinaleLines.TabIndex = 14
        Me.gbox_FinaleLines.Text = "Final Lines"
        Me.gbox_FinaleLines.Visible = False
        '
        'pnl_FormCtrl2
        '
        Me.pnl_FormCtrl2.Controls.Add(Me.gbox_PrintPreRes)
        Me.pnl_FormCtrl2.Controls.Add(Me.btn_PrintIndividualEndResults)
        Me.pnl_FormCtrl2.Controls.Add(Me.gbox_PrintPSS)
        Me.pnl_FormCtrl2.Controls.Add(Me.gbox_PrintAllResults)
        Me.pnl_FormCtrl2.Controls.Add(Me.pnl_ChBoxes)
        Me.pnl_FormCtrl2.Controls.Add(Me.gbox_PrintAddHeatInfo)
        Me.pnl_FormCtrl2.Controls.Add(Me.pnl_Buttons)
        Me.pnl_FormCtrl2.Controls.Add(Me.rtbox_PrintScoreSheetsOnlyMsg)
        Me.pnl_FormCtrl2.Location = New System.Drawing.Point(200, 0)
        Me.pnl_FormCtrl2.Name = "pnl_FormCtrl2"
        Me.pnl_FormCtrl2.Size = New System.Drawing.Size(960, 328)
        Me.pnl_FormCtrl2.TabIndex = 15
        '
        'gbox_PrintPreRes
        '
        Me.gbox_PrintPreRes.Controls.Add(Me.lbl_PrintSession1)
        Me.gbox_PrintPreRes.Controls.Add(Me.lbl_PrintSession2)
        Me.gbox_PrintPreRes.Controls.Add(Me.lbl_PrintSession3)
        Me.gbox_PrintPreRes.Controls.Add(Me.lbl_PrintSession4)
        Me.gbox_PrintPreRes.Controls.Add(Me.lbl_PrintSemiFinal)
        Me.gbox_PrintPreRes.Controls.Add(Me.lbl_PrintFinals1)
        Me.gbox_PrintPreRes.Controls.Add(Me.lbl_PrintFinalsAll)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession1)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession2)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession3)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSession4)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintSemiFinal)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintFinals1)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_PrintFinalsAll)
        Me.gbox_PrintPreRes.Controls.Add(Me.btn_Upload)
        Me.gbox_PrintPreRes.Location = New System.Drawing.Point(0, 12)
        Me.gbox_PrintPreRes.Name = "gbox_PrintPreRes"
        Me.gbox_PrintPreRes.Size = New System.Drawing.Size(720, 140)
        Me.gbox_PrintPreRes.TabIndex = 0
        Me.gbox_PrintPreRes.Text = "Print Preliminary Results"
        '
        'lbl_PrintSession1
        '
        Me.lbl_PrintSession1.AutoSize = True
        Me.lbl_PrintSession1.Location = New System.Drawing.Point(10, 30)
        Me.lbl_PrintSession1.Name = "lbl_PrintSession1"
        Me.lbl_PrintSession1.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrintSession1.TabIndex = 0
        Me.lbl_PrintSession1.Text = "Session 1"
        '
        'lbl_PrintSession2
        '
        Me.lbl_PrintSession2.AutoSize = True
        Me.lbl_PrintSession2.Location = New System.Drawing.Point(110, 30)
        Me.lbl_PrintSession2.Name = "lbl_PrintSession2"
        Me.lbl_PrintSession2.Visible = False
        Me.lbl_PrintSession2.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrintSession2.TabIndex = 1
        Me.lbl_PrintSession2.Text = "Session 2"
        '
        'lbl_PrintSession3
        '
        Me.lbl_PrintSession3.AutoSize = True
        Me.lbl_PrintSession3.Location = New System.Drawing.Point(210, 30)
        Me.lbl_PrintSession3.Name = "lbl_PrintSession3"
        Me.lbl_PrintSession3.Visible = False
        Me.lbl_PrintSession3.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrintSession3.TabIndex = 2
        Me.lbl_PrintSession3.Text = "Session 3"
        '
        'lbl_PrintSession4
        '
        Me.lbl_PrintSession4.AutoSize = True
        Me.lbl_PrintSession4.Location = New System.Drawing.Point(310, 30)
        Me.lbl_PrintSession4.Name = "lbl_PrintSession4"
        Me.lbl_PrintSession4.Visible = False
        Me.lbl_PrintSession4.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrintSession4.TabIndex = 3
        Me.lbl_PrintSession4.Text = "Session 4"
        '
        'lbl_PrintSemiFinal
        '
        Me.lbl_PrintSemiFinal.AutoSize = True
        Me.lbl_PrintSemiFinal.Location = New System.Drawing.Point(410, 30)
        Me.lbl_PrintSemiFinal.Name = "lbl_PrintSemiFinal"
        Me.lbl_PrintSemiFinal.Visible = False
        Me.lbl_PrintSemiFinal.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrintSemiFinal.TabIndex = 4
        Me.lbl_PrintSemiFinal.Text = "Semi-Final"
        '
        'lbl_PrintFinals1
        '
        Me.lbl_PrintFinals1.AutoSize = True
        Me.lbl_PrintFinals1.Location = New System.Drawing.Point(510, 30)
        Me.lbl_PrintFinals1.Name = "lbl_PrintFinals1"
        Me.lbl_PrintFinals1.Visible = False
        Me.lbl_PrintFinals1.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrintFinals1.TabIndex = 5
        Me.lbl_PrintFinals1.Text = "Final"
        '
        'lbl_PrintFinalsAll
        '
        Me.lbl_PrintFinalsAll.AutoSize = True
        Me.lbl_PrintFinalsAll.Location = New System.Drawing.Point(610, 30)
        Me.lbl_PrintFinalsAll.Name = "lbl_PrintFinalsAll"
        Me.lbl_PrintFinalsAll.Visible = False
        Me.lbl_PrintFinalsAll.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrintFinalsAll.TabIndex = 6
        Me.lbl_PrintFinalsAll.Text = "Both Finals"
        '
        'btn_PrintSession1
        '
        Me.btn_PrintSession1.Location = New System.Drawing.Point(10, 60)
        Me.btn_PrintSession1.Name = "btn_PrintSession1"
        Me.btn_PrintSession1.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintSession1.TabIndex = 7
        Me.btn_PrintSession1.Text = "Print"
        Me.btn_PrintSession1.UseVisualStyleBackColor = True
        '
        'btn_PrintSession2
        '
        Me.btn_PrintSession2.Location = New System.Drawing.Point(110, 60)
        Me.btn_PrintSession2.Name = "btn_PrintSession2"
        Me.btn_PrintSession2.Visible = False
        Me.btn_PrintSession2.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintSession2.TabIndex = 8
        Me.btn_PrintSession2.Text = "Print"
        Me.btn_PrintSession2.UseVisualStyleBackColor = True
        '
        'btn_PrintSession3
        '
        Me.btn_PrintSession3.Location = New System.Drawing.Point(210, 60)
        Me.btn_PrintSession3.Name = "btn_PrintSession3"
        Me.btn_PrintSession3.Visible = False
        Me.btn_PrintSession3.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintSession3.TabIndex = 9
        Me.btn_PrintSession3.Text = "Print"
        Me.btn_PrintSession3.UseVisualStyleBackColor = True
        '
        'btn_PrintSession4
        '
        Me.btn_PrintSession4.Location = New System.Drawing.Point(310, 60)
        Me.btn_PrintSession4.Name = "btn_PrintSession4"
        Me.btn_PrintSession4.Visible = False
        Me.btn_PrintSession4.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintSession4.TabIndex = 10
        Me.btn_PrintSession4.Text = "Print"
        Me.btn_PrintSession4.UseVisualStyleBackColor = True
        '
        'btn_PrintSemiFinal
        '
        Me.btn_PrintSemiFinal.Location = New System.Drawing.Point(410, 60)
        Me.btn_PrintSemiFinal.Name = "btn_PrintSemiFinal"
        Me.btn_PrintSemiFinal.Visible = False
        Me.btn_PrintSemiFinal.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintSemiFinal.TabIndex = 11
        Me.btn_PrintSemiFinal.Text = "Print"
        Me.btn_PrintSemiFinal.UseVisualStyleBackColor = True
        '
        'btn_PrintFinals1
        '
        Me.btn_PrintFinals1.Location = New System.Drawing.Point(510, 60)
        Me.btn_PrintFinals1.Name = "btn_PrintFinals1"
        Me.btn_PrintFinals1.Visible = False
        Me.btn_PrintFinals1.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintFinals1.TabIndex = 12
        Me.btn_PrintFinals1.Text = "Print"
        Me.btn_PrintFinals1.UseVisualStyleBackColor = True
        '
        'btn_PrintFinalsAll
        '
        Me.btn_PrintFinalsAll.Location = New System.Drawing.Point(610, 60)
        Me.btn_PrintFinalsAll.Name = "btn_PrintFinalsAll"
        Me.btn_PrintFinalsAll.Visible = False
        Me.btn_PrintFinalsAll.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintFinalsAll.TabIndex = 13
        Me.btn_PrintFinalsAll.Text = "Print"
        Me.btn_PrintFinalsAll.UseVisualStyleBackColor = True
        '
        'btn_Upload
        '
        Me.btn_Upload.Location = New System.Drawing.Point(10, 100)
        Me.btn_Upload.Name = "btn_Upload"
        Me.btn_Upload.Size = New System.Drawing.Size(690, 28)
        Me.btn_Upload.TabIndex = 14
        Me.btn_Upload.Text = "Upload"
        Me.btn_Upload.UseVisualStyleBackColor = True
        '
        'btn_PrintIndividualEndResults
        '
        Me.btn_PrintIndividualEndResults.Location = New System.Drawing.Point(730, 72)
        Me.btn_PrintIndividualEndResults.Name = "btn_PrintIndividualEndResults"
        Me.btn_PrintIndividualEndResults.Size = New System.Drawing.Size(180, 28)
        Me.btn_PrintIndividualEndResults.TabIndex = 1
        Me.btn_PrintIndividualEndResults.Text = "Print Individual End Results"
        Me.btn_PrintIndividualEndResults.UseVisualStyleBackColor = True
        '
        'gbox_PrintPSS
        '
        Me.gbox_PrintPSS.Controls.Add(Me.btn_PrintPSSAll)
        Me.gbox_PrintPSS.Controls.Add(Me.btn_PrintPSSSemiFinalsOnly)
        Me.gbox_PrintPSS.Controls.Add(Me.btn_PrintPSSFinalsOnly)
        Me.gbox_PrintPSS.Location = New System.Drawing.Point(0, 162)
        Me.gbox_PrintPSS.Name = "gbox_PrintPSS"
        Me.gbox_PrintPSS.Size = New System.Drawing.Size(310, 70)
        Me.gbox_PrintPSS.TabIndex = 2
        Me.gbox_PrintPSS.Text = "Print Score Sheets"
        '
        'btn_PrintPSSAll
        '
        Me.btn_PrintPSSAll.Location = New System.Drawing.Point(10, 30)
        Me.btn_PrintPSSAll.Name = "btn_PrintPSSAll"
        Me.btn_PrintPSSAll.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintPSSAll.TabIndex = 0
        Me.btn_PrintPSSAll.Text = "All"
        Me.btn_PrintPSSAll.UseVisualStyleBackColor = True
        '
        'btn_PrintPSSSemiFinalsOnly
        '
        Me.btn_PrintPSSSemiFinalsOnly.Location = New System.Drawing.Point(110, 30)
        Me.btn_PrintPSSSemiFinalsOnly.Name = "btn_PrintPSSSemiFinalsOnly"
        Me.btn_PrintPSSSemiFinalsOnly.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintPSSSemiFinalsOnly.TabIndex = 1
        Me.btn_PrintPSSSemiFinalsOnly.Text = "Semi-Finals"
        Me.btn_PrintPSSSemiFinalsOnly.UseVisualStyleBackColor = True
        '
        'btn_PrintPSSFinalsOnly
        '
        Me.btn_PrintPSSFinalsOnly.Location = New System.Drawing.Point(210, 30)
        Me.btn_PrintPSSFinalsOnly.Name = "btn_PrintPSSFinalsOnly"
        Me.btn_PrintPSSFinalsOnly.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintPSSFinalsOnly.TabIndex = 2
        Me.btn_PrintPSSFinalsOnly.Text = "Finals"
        Me.btn_PrintPSSFinalsOnly.UseVisualStyleBackColor = True
        '
        'gbox_PrintAllResults
        '
        Me.gbox_PrintAllResults.Controls.Add(Me.btn_PrintAllResultsPDF)
        Me.gbox_PrintAllResults.Controls.Add(Me.btn_PrintAllResultsExcel)
        Me.gbox_PrintAllResults.Location = New System.Drawing.Point(330, 162)
        Me.gbox_PrintAllResults.Name = "gbox_PrintAllResults"
        Me.gbox_PrintAllResults.Size = New System.Drawing.Size(210, 70)
        Me.gbox_PrintAllResults.TabIndex = 3
        Me.gbox_PrintAllResults.Text = "Print All Results"
        '
        'btn_PrintAllResultsPDF
        '
        Me.btn_PrintAllResultsPDF.Location = New System.Drawing.Point(10, 30)
        Me.btn_PrintAllResultsPDF.Name = "btn_PrintAllResultsPDF"
        Me.btn_PrintAllResultsPDF.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintAllResultsPDF.TabIndex = 0
        Me.btn_PrintAllResultsPDF.Text = "PDF"
        Me.btn_PrintAllResultsPDF.UseVisualStyleBackColor = True
        '
        'btn_PrintAllResultsExcel
        '
        Me.btn_PrintAllResultsExcel.Location = New System.Drawing.Point(110, 30)
        Me.btn_PrintAllResultsExcel.Name = "btn_PrintAllResultsExcel"
        Me.btn_PrintAllResultsExcel.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintAllResultsExcel.TabIndex = 1
        Me.btn_PrintAllResultsExcel.Text = "Excel"
        Me.btn_PrintAllResultsExcel.UseVisualStyleBackColor = True
        '
        'pnl_ChBoxes
        '
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_TotalsOnly)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_PosMode)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_CountBack)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_AutoUploadCurHeat)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_AssistLiveStream)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_OSSTestMode)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_UsePP)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_AlwaysCF)
        Me.pnl_ChBoxes.Controls.Add(Me.chbox_AutoSave)
        Me.pnl_ChBoxes.Location = New System.Drawing.Point(560, 162)
        Me.pnl_ChBoxes.Name = "pnl_ChBoxes"
        Me.pnl_ChBoxes.Size = New System.Drawing.Size(440, 70)
        Me.pnl_ChBoxes.TabIndex = 4
        '
        'chbox_TotalsOnly
        '
        Me.chbox_TotalsOnly.AutoSize = True
        Me.chbox_TotalsOnly.Location = New System.Drawing.Point(3, 3)
        Me.chbox_TotalsOnly.Name = "chbox_TotalsOnly"
        Me.chbox_TotalsOnly.Size = New System.Drawing.Size(79, 17)
        Me.chbox_TotalsOnly.TabIndex = 0
        Me.chbox_TotalsOnly.Text = "Totals Only"
        Me.chbox_TotalsOnly.UseVisualStyleBackColor = True
        '
        'chbox_PosMode
        '
        Me.chbox_PosMode.AutoSize = True
        Me.chbox_PosMode.Location = New System.Drawing.Point(3, 25)
        Me.chbox_PosMode.Name = "chbox_PosMode"
        Me.chbox_PosMode.Size = New System.Drawing.Size(91, 17)
        Me.chbox_PosMode.TabIndex = 1
        Me.chbox_PosMode.Text = "Position Mode"
        Me.chbox_PosMode.UseVisualStyleBackColor = True
        '
        'chbox_CountBack
        '
        Me.chbox_CountBack.AutoSize = True
        Me.chbox_CountBack.Location = New System.Drawing.Point(3, 47)
        Me.chbox_CountBack.Name = "chbox_CountBack"
        Me.chbox_CountBack.Size = New System.Drawing.Size(79, 17)
        Me.chbox_CountBack.TabIndex = 2
        Me.chbox_CountBack.Text = "Count Back"
        Me.chbox_CountBack.UseVisualStyleBackColor = True
        '
        'chbox_AutoUploadCurHeat
        '
        Me.chbox_AutoUploadCurHeat.AutoSize = True
        Me.chbox_AutoUploadCurHeat.Location = New System.Drawing.Point(165, 3)
        Me.chbox_AutoUploadCurHeat.Name = "chbox_AutoUploadCurHeat"
        Me.chbox_AutoUploadCurHeat.Size = New System.Drawing.Size(83, 17)
        Me.chbox_AutoUploadCurHeat.TabIndex = 3
        Me.chbox_AutoUploadCurHeat.Text = "Auto Upload"
        Me.chbox_AutoUploadCurHeat.UseVisualStyleBackColor = True
        '
        'chbox_AssistLiveStream
        '
        Me.chbox_AssistLiveStream.AutoSize = True
        Me.chbox_AssistLiveStream.Location = New System.Drawing.Point(165, 25)
        Me.chbox_AssistLiveStream.Name = "chbox_AssistLiveStream"
        Me.chbox_AssistLiveStream.Size = New System.Drawing.Size(115, 17)
        Me.chbox_AssistLiveStream.TabIndex = 4
        Me.chbox_AssistLiveStream.Text = "Assist Live Stream"
        Me.chbox_AssistLiveStream.UseVisualStyleBackColor = True
        '
        'chbox_OSSTestMode
        '
        Me.chbox_OSSTestMode.AutoSize = True
        Me.chbox_OSSTestMode.Location = New System.Drawing.Point(165, 47)
        Me.chbox_OSSTestMode.Name = "chbox_OSSTestMode"
        Me.chbox_OSSTestMode.Size = New System.Drawing.Size(91, 17)
        Me.chbox_OSSTestMode.TabIndex = 5
        Me.chbox_OSSTestMode.Text = "Tutorial Mode"
        Me.chbox_OSSTestMode.UseVisualStyleBackColor = True
        '
        'chbox_UsePP
        '
        Me.chbox_UsePP.AutoSize = True
        Me.chbox_UsePP.Location = New System.Drawing.Point(330, 3)
        Me.chbox_UsePP.Name = "chbox_UsePP"
        Me.chbox_UsePP.Size = New System.Drawing.Size(98, 17)
        Me.chbox_UsePP.TabIndex = 6
        Me.chbox_UsePP.Text = "Penalty Points"
        Me.chbox_UsePP.UseVisualStyleBackColor = True
        '
        'chbox_AlwaysCF
        '
        Me.chbox_AlwaysCF.AutoSize = True
        Me.chbox_AlwaysCF.Location = New System.Drawing.Point(330, 25)
        Me.chbox_AlwaysCF.Name = "chbox_AlwaysCF"
        Me.chbox_AlwaysCF.Size = New System.Drawing.Size(104, 17)
        Me.chbox_AlwaysCF.TabIndex = 7
        Me.chbox_AlwaysCF.Text = "Carry Forward"
        Me.chbox_AlwaysCF.UseVisualStyleBackColor = True
        '
        'chbox_AutoSave
        '
        Me.chbox_AutoSave.AutoSize = True
        Me.chbox_AutoSave.Location = New System.Drawing.Point(330, 47)
        Me.chbox_AutoSave.Name = "chbox_AutoSave"
        Me.chbox_AutoSave.Size = New System.Drawing.Size(74, 17)
        Me.chbox_AutoSave.TabIndex = 8
        Me.chbox_AutoSave.Text = "Auto Save"
        Me.chbox_AutoSave.UseVisualStyleBackColor = True
        '
        'gbox_PrintAddHeatInfo
        '
        Me.gbox_PrintAddHeatInfo.Controls.Add(Me.btn_PrintAddInfoSessions)
        Me.gbox_PrintAddHeatInfo.Controls.Add(Me.btn_PrintAddInfoSemiFinals)
        Me.gbox_PrintAddHeatInfo.Controls.Add(Me.btn_PrintAddInfoFinals)
        Me.gbox_PrintAddHeatInfo.Location = New System.Drawing.Point(0, 242)
        Me.gbox_PrintAddHeatInfo.Name = "gbox_PrintAddHeatInfo"
        Me.gbox_PrintAddHeatInfo.Size = New System.Drawing.Size(310, 70)
        Me.gbox_PrintAddHeatInfo.TabIndex = 5
        Me.gbox_PrintAddHeatInfo.Text = "Print Additional Heat Info"
        '
        'btn_PrintAddInfoSessions
        '
        Me.btn_PrintAddInfoSessions.Location = New System.Drawing.Point(10, 30)
        Me.btn_PrintAddInfoSessions.Name = "btn_PrintAddInfoSessions"
        Me.btn_PrintAddInfoSessions.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintAddInfoSessions.TabIndex = 0
        Me.btn_PrintAddInfoSessions.Text = "Sessions"
        Me.btn_PrintAddInfoSessions.UseVisualStyleBackColor = True
        '
        'btn_PrintAddInfoSemiFinals
        '
        Me.btn_PrintAddInfoSemiFinals.Location = New System.Drawing.Point(110, 30)
        Me.btn_PrintAddInfoSemiFinals.Name = "btn_PrintAddInfoSemiFinals"
        Me.btn_PrintAddInfoSemiFinals.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintAddInfoSemiFinals.TabIndex = 1
        Me.btn_PrintAddInfoSemiFinals.Text = "Semi-Finals"
        Me.btn_PrintAddInfoSemiFinals.UseVisualStyleBackColor = True
        '
        'btn_PrintAddInfoFinals
        '
        Me.btn_PrintAddInfoFinals.Location = New System.Drawing.Point(210, 30)
        Me.btn_PrintAddInfoFinals.Name = "btn_PrintAddInfoFinals"
        Me.btn_PrintAddInfoFinals.Size = New System.Drawing.Size(90, 28)
        Me.btn_PrintAddInfoFinals.TabIndex = 2
        Me.btn_PrintAddInfoFinals.Text = "Finals"
        Me.btn_PrintAddInfoFinals.UseVisualStyleBackColor = True
        '
        'pnl_Buttons
        '
        Me.pnl_Buttons.Controls.Add(Me.btn_OpenHeat)
        Me.pnl_Buttons.Controls.Add(Me.btn_CloseHeat)
        Me.pnl_Buttons.Controls.Add(Me.btn_SortHeat)
        Me.pnl_Buttons.Controls.Add(Me.btn_TestUpload)
        Me.pnl_Buttons.Controls.Add(Me.btn_ConfHatColor)
        Me.pnl_Buttons.Location = New System.Drawing.Point(330, 242)
        Me.pnl_Buttons.Name = "pnl_Buttons"
        Me.pnl_Buttons.Size = New System.Drawing.Size(420, 80)
        Me.pnl_Buttons.TabIndex = 6
        '
        'btn_OpenHeat
        '
        Me.btn_OpenHeat.Location = New System.Drawing.Point(10, 10)
        Me.btn_OpenHeat.Name = "btn_OpenHeat"
        Me.btn_OpenHeat.Size = New System.Drawing.Size(130, 23)
        Me.btn_OpenHeat.TabIndex = 0
        Me.btn_OpenHeat.Text = "Open this Heat"
        Me.btn_OpenHeat.UseVisualStyleBackColor = True
        '
        'btn_CloseHeat
        '
        Me.btn_CloseHeat.Location = New System.Drawing.Point(10, 10)
        Me.btn_CloseHeat.Name = "btn_CloseHeat"
        Me.btn_CloseHeat.Size = New System.Drawing.Size(130, 23)
        Me.btn_CloseHeat.TabIndex = 1
        Me.btn_CloseHeat.Text = "Close Heat"
        Me.btn_CloseHeat.UseVisualStyleBackColor = True
        '
        'btn_SortHeat
        '
        Me.btn_SortHeat.Location = New System.Drawing.Point(150, 10)
        Me.btn_SortHeat.Name = "btn_SortHeat"
        Me.btn_SortHeat.Size = New System.Drawing.Size(130, 23)
        Me.btn_SortHeat.TabIndex = 2
        Me.btn_SortHeat.Text = "Sort Heat"
        Me.btn_SortHeat.UseVisualStyleBackColor = True
        '
        'btn_TestUpload
        '
        Me.btn_TestUpload.Location = New System.Drawing.Point(290, 10)
        Me.btn_TestUpload.Name = "btn_TestUpload"
        Me.btn_TestUpload.Size = New System.Drawing.Size(100, 23)
        Me.btn_TestUpload.TabIndex = 3
        Me.btn_TestUpload.Text = "Test Upload"
        Me.btn_TestUpload.UseVisualStyleBackColor = True
        '
        'btn_ConfHatColor
        '
        Me.btn_ConfHatColor.Location = New System.Drawing.Point(290, 43)
        Me.btn_ConfHatColor.Name = "btn_ConfHatColor"
        Me.btn_ConfHatColor.Size = New System.Drawing.Size(100, 23)
        Me.btn_ConfHatColor.TabIndex = 4
        Me.btn_ConfHatColor.Text = "Hat Colours"
        Me.btn_ConfHatColor.UseVisualStyleBackColor = True
        '
        'rtbox_PrintScoreSheetsOnlyMsg
        '
        Me.rtbox_PrintScoreSheetsOnlyMsg.Location = New System.Drawing.Point(0, 12)
        Me.rtbox_PrintScoreSheetsOnlyMsg.Name = "rtbox_PrintScoreSheetsOnlyMsg"
        Me.rtbox_PrintScoreSheetsOnlyMsg.Size = New System.Drawing.Size(820, 140)
        Me.rtbox_PrintScoreSheetsOnlyMsg.TabIndex = 7
        Me.rtbox_PrintScoreSheetsOnlyMsg.Text = ""
        Me.rtbox_PrintScoreSheetsOnlyMsg.Visible = False
        '
        'pnl_FormData
        '
        Me.pnl_FormData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_FormData.Controls.Add(Me.pnl_FormDataButtons)
        Me.pnl_FormData.Controls.Add(Me.pnl_FormDataInfo)
        Me.pnl_FormData.Controls.Add(Me.pnl_OSSActionButtons)
        Me.pnl_FormData.Location = New System.Drawing.Point(12, 455)
        Me.pnl_FormData.Name = "pnl_FormData"
        Me.pnl_FormData.Size = New System.Drawing.Size(1170, 330)
        Me.pnl_FormData.TabIndex = 2
        '
        'pnl_FormDataButtons
        '
        Me.pnl_FormDataButtons.Location = New System.Drawing.Point(5, 5)
        Me.pnl_FormDataButtons.Name = "pnl_FormDataButtons"
        Me.pnl_FormDataButtons.Size = New System.Drawing.Size(1158, 60)
        Me.pnl_FormDataButtons.TabIndex = 0
        '
        'pnl_FormDataInfo
        '
        Me.pnl_FormDataInfo.AutoScroll = True
        Me.pnl_FormDataInfo.Controls.Add(Me.lbl_InvisibelBottomLabel)
        Me.pnl_FormDataInfo.Location = New System.Drawing.Point(5, 70)
        Me.pnl_FormDataInfo.Name = "pnl_FormDataInfo"
        Me.pnl_FormDataInfo.Size = New System.Drawing.Size(1158, 250)
        Me.pnl_FormDataInfo.TabIndex = 1
        '
        'lbl_InvisibelBottomLabel
        '
        Me.lbl_InvisibelBottomLabel.AutoSize = True
        Me.lbl_InvisibelBottomLabel.Location = New System.Drawing.Point(0, 0)
        Me.lbl_InvisibelBottomLabel.Name = "lbl_InvisibelBottomLabel"
        Me.lbl_InvisibelBottomLabel.Size = New System.Drawing.Size(0, 13)
        Me.lbl_InvisibelBottomLabel.TabIndex = 0
        Me.lbl_InvisibelBottomLabel.Text = ""
        Me.lbl_InvisibelBottomLabel.Visible = False
        '
        'pnl_OSSActionButtons
        '
        Me.pnl_OSSActionButtons.Location = New System.Drawing.Point(5, 300)
        Me.pnl_OSSActionButtons.Name = "pnl_OSSActionButtons"
        Me.pnl_OSSActionButtons.Size = New System.Drawing.Size(200, 20)
        Me.pnl_OSSActionButtons.TabIndex = 2
        Me.pnl_OSSActionButtons.Visible = False
        '
        'pnl_SaveCloseCtrl
        '
        Me.pnl_SaveCloseCtrl.Controls.Add(Me.btn_Save)
        Me.pnl_SaveCloseCtrl.Controls.Add(Me.btn_Close)
        Me.pnl_SaveCloseCtrl.Location = New System.Drawing.Point(1080, 14)
        Me.pnl_SaveCloseCtrl.Name = "pnl_SaveCloseCtrl"
        Me.pnl_SaveCloseCtrl.Size = New System.Drawing.Size(105, 93)
        Me.pnl_SaveCloseCtrl.TabIndex = 3
        Me.pnl_SaveCloseCtrl.Visible = False
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(26, 3)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(70, 23)
        Me.btn_Save.TabIndex = 0
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        Me.btn_Save.Visible = False
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(26, 36)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(70, 23)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        Me.btn_Close.Visible = False
        '
        'frm_OSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1198, 800)
        Me.Controls.Add(Me.pnl_SaveCloseCtrl)
        Me.Controls.Add(Me.pnl_FormData)
        Me.Controls.Add(Me.pnl_FormCtrl)
        Me.Controls.Add(Me.pnl_FormHeader)
        Me.Name = "frm_OSS"
        Me.Text = "frm_OSS"
        Me.pnl_FormHeader.ResumeLayout(False)
        Me.pnl_FormHeader.PerformLayout()
        Me.pnl_FormCtrl.ResumeLayout(False)
        Me.pnl_FormCtrl.PerformLayout()
        Me.gbox_SFPopMethod.ResumeLayout(False)
        Me.gbox_SFPopMethod.PerformLayout()
        Me.pnl_FormCtrl2.ResumeLayout(False)
        Me.gbox_PrintPreRes.ResumeLayout(False)
        Me.gbox_PrintPreRes.PerformLayout()
        Me.gbox_PrintPSS.ResumeLayout(False)
        Me.gbox_PrintAllResults.ResumeLayout(False)
        Me.pnl_ChBoxes.ResumeLayout(False)
        Me.pnl_ChBoxes.PerformLayout()
        Me.gbox_PrintAddHeatInfo.ResumeLayout(False)
        Me.pnl_Buttons.ResumeLayout(False)
        Me.pnl_FormData.ResumeLayout(False)
        Me.pnl_FormDataInfo.ResumeLayout(False)
        Me.pnl_FormDataInfo.PerformLayout()
        Me.pnl_SaveCloseCtrl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormDataInfo As System.Windows.Forms.Panel
    Friend WithEvents pnl_OSSActionButtons As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormDataButtons As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormCtrl2 As System.Windows.Forms.Panel
    Friend WithEvents chbox_PosMode As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_Buttons As System.Windows.Forms.Panel
    Friend WithEvents btn_SortHeat As System.Windows.Forms.Button
    Friend WithEvents btn_CloseHeat As System.Windows.Forms.Button
    Friend WithEvents btn_TestUpload As System.Windows.Forms.Button
    Friend WithEvents btn_ConfHatColor As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteAll As System.Windows.Forms.Button
    Friend WithEvents btn_WriterHelp As System.Windows.Forms.Button
    Friend WithEvents btn_ChangeOSS As System.Windows.Forms.Button
    Friend WithEvents pnl_ChBoxes As System.Windows.Forms.Panel
    Friend WithEvents chbox_AlwaysCF As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_CountBack As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UsePP As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_OSSTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_AutoUploadCurHeat As System.Windows.Forms.CheckBox
    Friend WithEvents gbox_PrintPreRes As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_PrintSemiFinal As System.Windows.Forms.Label
    Friend WithEvents btn_PrintSemiFinal As System.Windows.Forms.Button
    Friend WithEvents lbl_PrintFinalsAll As System.Windows.Forms.Label
    Friend WithEvents lbl_PrintFinals1 As System.Windows.Forms.Label
    Friend WithEvents lbl_PrintSession4 As System.Windows.Forms.Label
    Friend WithEvents lbl_PrintSession3 As System.Windows.Forms.Label
    Friend WithEvents lbl_PrintSession2 As System.Windows.Forms.Label
    Friend WithEvents lbl_PrintSession1 As System.Windows.Forms.Label
    Friend WithEvents btn_Upload As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession1 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintFinalsAll As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession2 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintFinals1 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession4 As System.Windows.Forms.Button
    Friend WithEvents btn_PrintSession3 As System.Windows.Forms.Button
    Friend WithEvents gbox_PrintPSS As System.Windows.Forms.GroupBox
    Friend WithEvents btn_PrintPSSSemiFinalsOnly As System.Windows.Forms.Button
    Friend WithEvents btn_PrintPSSFinalsOnly As System.Windows.Forms.Button
    Friend WithEvents gbox_PrintAddHeatInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btn_PrintAddInfoSemiFinals As System.Windows.Forms.Button
End Class
