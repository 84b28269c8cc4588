<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Start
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

    'NOTA BENE: The following proccedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tbox_DoNotUse = New System.Windows.Forms.TextBox()
        Me.lbl_Info0vrf = New System.Windows.Forms.Label()
        Me.lbl_Info6 = New System.Windows.Forms.Label()
        Me.lbl_Info5 = New System.Windows.Forms.Label()
        Me.lbl_Info4 = New System.Windows.Forms.Label()
        Me.lbl_Info3 = New System.Windows.Forms.Label()
        Me.lbl_Info0 = New System.Windows.Forms.Label()
        Me.lbl_Info2 = New System.Windows.Forms.Label()
        Me.lbl_Info1 = New System.Windows.Forms.Label()
        Me.mnst_MainMenu = New System.Windows.Forms.MenuStrip()
        Me.M0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_FileCreateNewComp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_File_OpenComp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_FileCloseComp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_DeleteFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_DeleteComps = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_DeleteRaceLists = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportCompetitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportCompetitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.M0_ConfigureRaces = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndividualsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceIndInt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceIndDom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceIndCust = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceIndPony = New System.Windows.Forms.ToolStripMenuItem()
        Me.M0_ConfRaces_Dom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRacePairInt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRacePairDom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRacePairCust = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRacePairPony = New System.Windows.Forms.ToolStripMenuItem()
        Me.M0_ConfRaces_Int = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceTeamInt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceTeamDom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceTeamCust = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfRaceTeamPony = New System.Windows.Forms.ToolStripMenuItem()
        Me.M0_ConfCols = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfHatColSeq = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreDefCols = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfigureLogos = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultLogosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_LogosThisCompOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.CinfigureEquipmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.M0_ConfEquip_Int = New System.Windows.Forms.ToolStripMenuItem()
        Me.M0_ConfEquip_Dom = New System.Windows.Forms.ToolStripMenuItem()
        Me.M0_ConfEquip_Pony = New System.Windows.Forms.ToolStripMenuItem()
        Me.M0_GlobalParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpgradeFromV3V4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ShowPrintedDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.ForAllCompetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThisCompetitionOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmi_ConfLanguages = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateNewLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ChooseLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_LguComp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_LguRaces = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_ConfPrintLanguages = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_CreateNewPrintLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_File_Backup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_File_Restore = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss_BeforeFileExit = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_File_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMaintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_M1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_M1_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_M1_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.M2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_M6_Signs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_M6_AP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_M6_AR = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllPrintoutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_M8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDocumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_UserDocWord = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NETFrameworkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDocumentationPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_UserDocPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_InstalPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_FrameworkPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewPresentationPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutSyveVelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_Licence = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_README = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgw_DownloadNewestVersion = New System.ComponentModel.BackgroundWorker()
        Me.ofd_ImportComp = New System.Windows.Forms.OpenFileDialog()
        Me.fbd_ExportComp = New System.Windows.Forms.FolderBrowserDialog()
        Me.tmr_COCBlink = New System.Windows.Forms.Timer(Me.components)
        Me.bgw_DownloadUpdateOfficialRaces = New System.ComponentModel.BackgroundWorker()
        Me.btn_ExitSyveVel = New System.Windows.Forms.Button()
        Me.mnst_MainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbox_DoNotUse
        '
        Me.tbox_DoNotUse.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_DoNotUse.ForeColor = System.Drawing.Color.Red
        Me.tbox_DoNotUse.Location = New System.Drawing.Point(74, 232)
        Me.tbox_DoNotUse.Name = "tbox_DoNotUse"
        Me.tbox_DoNotUse.ReadOnly = True
        Me.tbox_DoNotUse.Size = New System.Drawing.Size(737, 35)
        Me.tbox_DoNotUse.TabIndex = 27
        Me.tbox_DoNotUse.TabStop = False
        Me.tbox_DoNotUse.Text = "This is a Development Version, Use for testing purpose only!"
        Me.tbox_DoNotUse.Visible = False
        '
        'lbl_Info0vrf
        '
        Me.lbl_Info0vrf.AutoSize = True
        Me.lbl_Info0vrf.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info0vrf.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info0vrf.Location = New System.Drawing.Point(692, 172)
        Me.lbl_Info0vrf.Name = "lbl_Info0vrf"
        Me.lbl_Info0vrf.Size = New System.Drawing.Size(32, 24)
        Me.lbl_Info0vrf.TabIndex = 26
        Me.lbl_Info0vrf.Text = "vrf"
        Me.lbl_Info0vrf.Visible = False
        '
        'lbl_Info6
        '
        Me.lbl_Info6.AutoSize = True
        Me.lbl_Info6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info6.Location = New System.Drawing.Point(70, 479)
        Me.lbl_Info6.Name = "lbl_Info6"
        Me.lbl_Info6.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info6.TabIndex = 25
        Me.lbl_Info6.Text = "..................."
        Me.lbl_Info6.Visible = False
        '
        'lbl_Info5
        '
        Me.lbl_Info5.AutoSize = True
        Me.lbl_Info5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info5.Location = New System.Drawing.Point(70, 424)
        Me.lbl_Info5.Name = "lbl_Info5"
        Me.lbl_Info5.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info5.TabIndex = 24
        Me.lbl_Info5.Text = "..................."
        Me.lbl_Info5.Visible = False
        '
        'lbl_Info4
        '
        Me.lbl_Info4.AutoSize = True
        Me.lbl_Info4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info4.Location = New System.Drawing.Point(70, 375)
        Me.lbl_Info4.Name = "lbl_Info4"
        Me.lbl_Info4.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info4.TabIndex = 23
        Me.lbl_Info4.Text = "..................."
        Me.lbl_Info4.Visible = False
        '
        'lbl_Info3
        '
        Me.lbl_Info3.AutoSize = True
        Me.lbl_Info3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info3.Location = New System.Drawing.Point(70, 323)
        Me.lbl_Info3.Name = "lbl_Info3"
        Me.lbl_Info3.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info3.TabIndex = 22
        Me.lbl_Info3.Text = "..................."
        Me.lbl_Info3.Visible = False
        '
        'lbl_Info0
        '
        Me.lbl_Info0.AutoSize = True
        Me.lbl_Info0.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info0.Font = New System.Drawing.Font("Microsoft Sans Serif", 40.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info0.Location = New System.Drawing.Point(73, 133)
        Me.lbl_Info0.Name = "lbl_Info0"
        Me.lbl_Info0.Size = New System.Drawing.Size(603, 63)
        Me.lbl_Info0.TabIndex = 21
        Me.lbl_Info0.Text = "Welcome to SyveVel"
        Me.lbl_Info0.Visible = False
        '
        'lbl_Info2
        '
        Me.lbl_Info2.AutoSize = True
        Me.lbl_Info2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info2.Location = New System.Drawing.Point(70, 270)
        Me.lbl_Info2.Name = "lbl_Info2"
        Me.lbl_Info2.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info2.TabIndex = 20
        Me.lbl_Info2.Text = "..................."
        Me.lbl_Info2.Visible = False
        '
        'lbl_Info1
        '
        Me.lbl_Info1.AutoSize = True
        Me.lbl_Info1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbl_Info1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info1.Location = New System.Drawing.Point(70, 219)
        Me.lbl_Info1.Name = "lbl_Info1"
        Me.lbl_Info1.Size = New System.Drawing.Size(124, 24)
        Me.lbl_Info1.TabIndex = 19
        Me.lbl_Info1.Text = "..................."
        Me.lbl_Info1.Visible = False
        '
        'mnst_MainMenu
        '
        Me.mnst_MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M0, Me.tsmi_M1, Me.M2, Me.M3, Me.M4, Me.M5, Me.M6, Me.AllPrintoutsToolStripMenuItem, Me.tsmi_M8, Me.ExitToolStripMenuItem, Me.TestToolStripMenuItem1})
        Me.mnst_MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnst_MainMenu.Name = "mnst_MainMenu"
        Me.mnst_MainMenu.Size = New System.Drawing.Size(1142, 24)
        Me.mnst_MainMenu.TabIndex = 30
        Me.mnst_MainMenu.Text = "MenuStrip1"
        '
        'M0
        '
        Me.M0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_FileCreateNewComp, Me.tsmi_File_OpenComp, Me.tsmi_FileCloseComp, Me.tsmi_DeleteFiles, Me.ImportExportToolStripMenuItem, Me.ToolStripSeparator1, Me.M0_ConfigureRaces, Me.M0_ConfCols, Me.tsmi_ConfigureLogos, Me.CinfigureEquipmentToolStripMenuItem, Me.M0_GlobalParameters, Me.UpgradeFromV3V4ToolStripMenuItem, Me.tsmi_ShowPrintedDocuments, Me.ToolStripSeparator4, Me.tsmi_ConfLanguages, Me.tsmi_ConfPrintLanguages, Me.ToolStripSeparator2, Me.mnu_File_Backup, Me.mnu_File_Restore, Me.tss_BeforeFileExit, Me.mnu_File_Exit, Me.FileMaintToolStripMenuItem})
        Me.M0.Name = "M0"
        Me.M0.Size = New System.Drawing.Size(37, 20)
        Me.M0.Text = "File"
        '
        'tsmi_FileCreateNewComp
        '
        Me.tsmi_FileCreateNewComp.Name = "tsmi_FileCreateNewComp"
        Me.tsmi_FileCreateNewComp.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_FileCreateNewComp.Text = "Create New Competition"
        '
        'tsmi_File_OpenComp
        '
        Me.tsmi_File_OpenComp.Name = "tsmi_File_OpenComp"
        Me.tsmi_File_OpenComp.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_File_OpenComp.Text = "Open Competition"
        '
        'tsmi_FileCloseComp
        '
        Me.tsmi_FileCloseComp.Name = "tsmi_FileCloseComp"
        Me.tsmi_FileCloseComp.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_FileCloseComp.Text = "Close Competition"
        '
        'tsmi_DeleteFiles
        '
        Me.tsmi_DeleteFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_DeleteComps, Me.tsmi_DeleteRaceLists})
        Me.tsmi_DeleteFiles.Name = "tsmi_DeleteFiles"
        Me.tsmi_DeleteFiles.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_DeleteFiles.Text = "Delete Files"
        '
        'tsmi_DeleteComps
        '
        Me.tsmi_DeleteComps.Name = "tsmi_DeleteComps"
        Me.tsmi_DeleteComps.Size = New System.Drawing.Size(182, 22)
        Me.tsmi_DeleteComps.Text = "Delete Competitions"
        '
        'tsmi_DeleteRaceLists
        '
        Me.tsmi_DeleteRaceLists.Name = "tsmi_DeleteRaceLists"
        Me.tsmi_DeleteRaceLists.Size = New System.Drawing.Size(182, 22)
        Me.tsmi_DeleteRaceLists.Text = "Delete Race Lists"
        '
        'ImportExportToolStripMenuItem
        '
        Me.ImportExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportCompetitionToolStripMenuItem, Me.ExportCompetitionToolStripMenuItem})
        Me.ImportExportToolStripMenuItem.Name = "ImportExportToolStripMenuItem"
        Me.ImportExportToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ImportExportToolStripMenuItem.Text = "Import / Export"
        '
        'ImportCompetitionToolStripMenuItem
        '
        Me.ImportCompetitionToolStripMenuItem.Name = "ImportCompetitionToolStripMenuItem"
        Me.ImportCompetitionToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ImportCompetitionToolStripMenuItem.Text = "Import a Competition"
        '
        'ExportCompetitionToolStripMenuItem
        '
        Me.ExportCompetitionToolStripMenuItem.Name = "ExportCompetitionToolStripMenuItem"
        Me.ExportCompetitionToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ExportCompetitionToolStripMenuItem.Text = "Export this Competition"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(212, 6)
        '
        'M0_ConfigureRaces
        '
        Me.M0_ConfigureRaces.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndividualsToolStripMenuItem, Me.M0_ConfRaces_Dom, Me.M0_ConfRaces_Int})
        Me.M0_ConfigureRaces.Name = "M0_ConfigureRaces"
        Me.M0_ConfigureRaces.Size = New System.Drawing.Size(215, 22)
        Me.M0_ConfigureRaces.Text = "Configure Races"
        '
        'IndividualsToolStripMenuItem
        '
        Me.IndividualsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ConfRaceIndInt, Me.tsmi_ConfRaceIndDom, Me.tsmi_ConfRaceIndCust, Me.tsmi_ConfRaceIndPony})
        Me.IndividualsToolStripMenuItem.Name = "IndividualsToolStripMenuItem"
        Me.IndividualsToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.IndividualsToolStripMenuItem.Text = "Individuals"
        '
        'tsmi_ConfRaceIndInt
        '
        Me.tsmi_ConfRaceIndInt.Name = "tsmi_ConfRaceIndInt"
        Me.tsmi_ConfRaceIndInt.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceIndInt.Text = "International"
        '
        'tsmi_ConfRaceIndDom
        '
        Me.tsmi_ConfRaceIndDom.Name = "tsmi_ConfRaceIndDom"
        Me.tsmi_ConfRaceIndDom.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceIndDom.Text = "Domestic"
        '
        'tsmi_ConfRaceIndCust
        '
        Me.tsmi_ConfRaceIndCust.Name = "tsmi_ConfRaceIndCust"
        Me.tsmi_ConfRaceIndCust.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceIndCust.Text = "Custom"
        '
        'tsmi_ConfRaceIndPony
        '
        Me.tsmi_ConfRaceIndPony.Name = "tsmi_ConfRaceIndPony"
        Me.tsmi_ConfRaceIndPony.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceIndPony.Text = "Pony Club"
        '
        'M0_ConfRaces_Dom
        '
        Me.M0_ConfRaces_Dom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ConfRacePairInt, Me.tsmi_ConfRacePairDom, Me.tsmi_ConfRacePairCust, Me.tsmi_ConfRacePairPony})
        Me.M0_ConfRaces_Dom.Name = "M0_ConfRaces_Dom"
        Me.M0_ConfRaces_Dom.Size = New System.Drawing.Size(131, 22)
        Me.M0_ConfRaces_Dom.Text = "Pair"
        '
        'tsmi_ConfRacePairInt
        '
        Me.tsmi_ConfRacePairInt.Name = "tsmi_ConfRacePairInt"
        Me.tsmi_ConfRacePairInt.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRacePairInt.Text = "International"
        '
        'tsmi_ConfRacePairDom
        '
        Me.tsmi_ConfRacePairDom.Name = "tsmi_ConfRacePairDom"
        Me.tsmi_ConfRacePairDom.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRacePairDom.Text = "Domestic"
        '
        'tsmi_ConfRacePairCust
        '
        Me.tsmi_ConfRacePairCust.Name = "tsmi_ConfRacePairCust"
        Me.tsmi_ConfRacePairCust.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRacePairCust.Text = "Custom"
        '
        'tsmi_ConfRacePairPony
        '
        Me.tsmi_ConfRacePairPony.Name = "tsmi_ConfRacePairPony"
        Me.tsmi_ConfRacePairPony.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRacePairPony.Text = "Pony Club"
        '
        'M0_ConfRaces_Int
        '
        Me.M0_ConfRaces_Int.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_ConfRaceTeamInt, Me.tsmi_ConfRaceTeamDom, Me.tsmi_ConfRaceTeamCust, Me.tsmi_ConfRaceTeamPony})
        Me.M0_ConfRaces_Int.Name = "M0_ConfRaces_Int"
        Me.M0_ConfRaces_Int.Size = New System.Drawing.Size(131, 22)
        Me.M0_ConfRaces_Int.Text = "Team"
        '
        'tsmi_ConfRaceTeamInt
        '
        Me.tsmi_ConfRaceTeamInt.Name = "tsmi_ConfRaceTeamInt"
        Me.tsmi_ConfRaceTeamInt.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceTeamInt.Text = "International"
        '
        'tsmi_ConfRaceTeamDom
        '
        Me.tsmi_ConfRaceTeamDom.Name = "tsmi_ConfRaceTeamDom"
        Me.tsmi_ConfRaceTeamDom.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceTeamDom.Text = "Domestic"
        '
        'tsmi_ConfRaceTeamCust
        '
        Me.tsmi_ConfRaceTeamCust.Name = "tsmi_ConfRaceTeamCust"
        Me.tsmi_ConfRaceTeamCust.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceTeamCust.Text = "Custom"
        '
        'tsmi_ConfRaceTeamPony
        '
        Me.tsmi_ConfRaceTeamPony.Name = "tsmi_ConfRaceTeamPony"
        Me.tsmi_ConfRaceTeamPony.Size = New System.Drawing.Size(141, 22)
        Me.tsmi_ConfRaceTeamPony.Text = "Pony Club"
        '
        'M0_ConfCols
        '
        Me.M0_ConfCols.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfHatColSeq, Me.PreDefCols})
        Me.M0_ConfCols.Name = "M0_ConfCols"
        Me.M0_ConfCols.Size = New System.Drawing.Size(215, 22)
        Me.M0_ConfCols.Text = "Configure Colours"
        '
        'ConfHatColSeq
        '
        Me.ConfHatColSeq.Name = "ConfHatColSeq"
        Me.ConfHatColSeq.Size = New System.Drawing.Size(243, 22)
        Me.ConfHatColSeq.Text = "Predefined HatColour Sequence"
        '
        'PreDefCols
        '
        Me.PreDefCols.Name = "PreDefCols"
        Me.PreDefCols.Size = New System.Drawing.Size(243, 22)
        Me.PreDefCols.Text = "Predefined Colours"
        '
        'tsmi_ConfigureLogos
        '
        Me.tsmi_ConfigureLogos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultLogosToolStripMenuItem, Me.tsmi_LogosThisCompOnly})
        Me.tsmi_ConfigureLogos.Name = "tsmi_ConfigureLogos"
        Me.tsmi_ConfigureLogos.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_ConfigureLogos.Text = "Configure Logos"
        '
        'DefaultLogosToolStripMenuItem
        '
        Me.DefaultLogosToolStripMenuItem.Name = "DefaultLogosToolStripMenuItem"
        Me.DefaultLogosToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DefaultLogosToolStripMenuItem.Text = "Default Logos"
        '
        'tsmi_LogosThisCompOnly
        '
        Me.tsmi_LogosThisCompOnly.Name = "tsmi_LogosThisCompOnly"
        Me.tsmi_LogosThisCompOnly.Size = New System.Drawing.Size(187, 22)
        Me.tsmi_LogosThisCompOnly.Text = "This Competion Only"
        '
        'CinfigureEquipmentToolStripMenuItem
        '
        Me.CinfigureEquipmentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M0_ConfEquip_Int, Me.M0_ConfEquip_Dom, Me.M0_ConfEquip_Pony})
        Me.CinfigureEquipmentToolStripMenuItem.Name = "CinfigureEquipmentToolStripMenuItem"
        Me.CinfigureEquipmentToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.CinfigureEquipmentToolStripMenuItem.Text = "Cinfigure Equipment"
        Me.CinfigureEquipmentToolStripMenuItem.Visible = True
        '
        'M0_ConfEquip_Int
        '
        Me.M0_ConfEquip_Int.Name = "M0_ConfEquip_Int"
        Me.M0_ConfEquip_Int.Size = New System.Drawing.Size(141, 22)
        Me.M0_ConfEquip_Int.Text = "International"
        '
        'M0_ConfEquip_Dom
        '
        Me.M0_ConfEquip_Dom.Name = "M0_ConfEquip_Dom"
        Me.M0_ConfEquip_Dom.Size = New System.Drawing.Size(141, 22)
        Me.M0_ConfEquip_Dom.Text = "Domestic"
        '
        'M0_ConfEquip_Pony
        '
        Me.M0_ConfEquip_Pony.Name = "M0_ConfEquip_Pony"
        Me.M0_ConfEquip_Pony.Size = New System.Drawing.Size(141, 22)
        Me.M0_ConfEquip_Pony.Text = "Pony Club"
        '
        'M0_GlobalParameters
        '
        Me.M0_GlobalParameters.Name = "M0_GlobalParameters"
        Me.M0_GlobalParameters.Size = New System.Drawing.Size(215, 22)
        Me.M0_GlobalParameters.Text = "Start-up Parameters"
        '
        'UpgradeFromV3V4ToolStripMenuItem
        '
        Me.UpgradeFromV3V4ToolStripMenuItem.Name = "UpgradeFromV3V4ToolStripMenuItem"
        Me.UpgradeFromV3V4ToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.UpgradeFromV3V4ToolStripMenuItem.Text = "Upgrade from v3 -> v4"
        Me.UpgradeFromV3V4ToolStripMenuItem.Visible = True
        '
        'tsmi_ShowPrintedDocuments
        '
        Me.tsmi_ShowPrintedDocuments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ForAllCompetToolStripMenuItem, Me.ThisCompetitionOnlyToolStripMenuItem})
        Me.tsmi_ShowPrintedDocuments.Name = "tsmi_ShowPrintedDocuments"
        Me.tsmi_ShowPrintedDocuments.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_ShowPrintedDocuments.Text = "Show Printed Documents"
        '
        'ForAllCompetToolStripMenuItem
        '
        Me.ForAllCompetToolStripMenuItem.Name = "ForAllCompetToolStripMenuItem"
        Me.ForAllCompetToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ForAllCompetToolStripMenuItem.Text = "All Competitions"
        '
        'ThisCompetitionOnlyToolStripMenuItem
        '
        Me.ThisCompetitionOnlyToolStripMenuItem.Name = "ThisCompetitionOnlyToolStripMenuItem"
        Me.ThisCompetitionOnlyToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ThisCompetitionOnlyToolStripMenuItem.Text = "This Competition Only"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(212, 6)
        '
        'tsmi_ConfLanguages
        '
        Me.tsmi_ConfLanguages.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateNewLanguageToolStripMenuItem, Me.tsmi_ChooseLanguage, Me.tsmi_LguComp, Me.tsmi_LguRaces})
        Me.tsmi_ConfLanguages.Enabled = True
        Me.tsmi_ConfLanguages.Name = "tsmi_ConfLanguages"
        Me.tsmi_ConfLanguages.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_ConfLanguages.Text = "Configure Language"
        '
        'CreateNewLanguageToolStripMenuItem
        '
        Me.CreateNewLanguageToolStripMenuItem.Enabled = True
        Me.CreateNewLanguageToolStripMenuItem.Name = "CreateNewLanguageToolStripMenuItem"
        Me.CreateNewLanguageToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.CreateNewLanguageToolStripMenuItem.Text = "Create New Language"
        '
        'tsmi_ChooseLanguage
        '
        Me.tsmi_ChooseLanguage.Enabled = True
        Me.tsmi_ChooseLanguage.Name = "tsmi_ChooseLanguage"
        Me.tsmi_ChooseLanguage.Size = New System.Drawing.Size(190, 22)
        Me.tsmi_ChooseLanguage.Text = "Choose a Language"
        '
        'tsmi_LguComp
        '
        Me.tsmi_LguComp.Enabled = True
        Me.tsmi_LguComp.Name = "tsmi_LguComp"
        Me.tsmi_LguComp.Size = New System.Drawing.Size(190, 22)
        Me.tsmi_LguComp.Text = "Competition"
        Me.tsmi_LguComp.Visible = True
        '
        'tsmi_LguRaces
        '
        Me.tsmi_LguRaces.Enabled = True
        Me.tsmi_LguRaces.Name = "tsmi_LguRaces"
        Me.tsmi_LguRaces.Size = New System.Drawing.Size(190, 22)
        Me.tsmi_LguRaces.Text = "Races"
        Me.tsmi_LguRaces.Visible = True
        '
        'tsmi_ConfPrintLanguages
        '
        Me.tsmi_ConfPrintLanguages.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_CreateNewPrintLanguage})
        Me.tsmi_ConfPrintLanguages.Enabled = True
        Me.tsmi_ConfPrintLanguages.Name = "tsmi_ConfPrintLanguages"
        Me.tsmi_ConfPrintLanguages.Size = New System.Drawing.Size(215, 22)
        Me.tsmi_ConfPrintLanguages.Text = "Configure Print Languages"
        '
        'tsmi_CreateNewPrintLanguage
        '
        Me.tsmi_CreateNewPrintLanguage.Name = "tsmi_CreateNewPrintLanguage"
        Me.tsmi_CreateNewPrintLanguage.Size = New System.Drawing.Size(218, 22)
        Me.tsmi_CreateNewPrintLanguage.Text = "Create New Print Language"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'mnu_File_Backup
        '
        Me.mnu_File_Backup.Name = "mnu_File_Backup"
        Me.mnu_File_Backup.Size = New System.Drawing.Size(215, 22)
        Me.mnu_File_Backup.Text = "Backup"
        '
        'mnu_File_Restore
        '
        Me.mnu_File_Restore.Name = "mnu_File_Restore"
        Me.mnu_File_Restore.Size = New System.Drawing.Size(215, 22)
        Me.mnu_File_Restore.Text = "Restore"
        '
        'tss_BeforeFileExit
        '
        Me.tss_BeforeFileExit.Name = "tss_BeforeFileExit"
        Me.tss_BeforeFileExit.Size = New System.Drawing.Size(212, 6)
        '
        'mnu_File_Exit
        '
        Me.mnu_File_Exit.Name = "mnu_File_Exit"
        Me.mnu_File_Exit.Size = New System.Drawing.Size(215, 22)
        Me.mnu_File_Exit.Text = "Exit"
        '
        'FileMaintToolStripMenuItem
        '
        Me.FileMaintToolStripMenuItem.Name = "FileMaintToolStripMenuItem"
        Me.FileMaintToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.FileMaintToolStripMenuItem.Text = "FileMaint"
        Me.FileMaintToolStripMenuItem.Visible = False
        '
        'tsmi_M1
        '
        Me.tsmi_M1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_M1_Export, Me.tsmi_M1_Import})
        Me.tsmi_M1.Enabled = False
        Me.tsmi_M1.Name = "tsmi_M1"
        Me.tsmi_M1.Size = New System.Drawing.Size(86, 20)
        Me.tsmi_M1.Text = "Competition"
        Me.tsmi_M1.ToolTipText = "Open an Event"
        '
        'tsmi_M1_Export
        '
        Me.tsmi_M1_Export.Name = "tsmi_M1_Export"
        Me.tsmi_M1_Export.Size = New System.Drawing.Size(110, 22)
        Me.tsmi_M1_Export.Text = "Export"
        Me.tsmi_M1_Export.Visible = False
        '
        'tsmi_M1_Import
        '
        Me.tsmi_M1_Import.Name = "tsmi_M1_Import"
        Me.tsmi_M1_Import.Size = New System.Drawing.Size(110, 22)
        Me.tsmi_M1_Import.Text = "Import"
        Me.tsmi_M1_Import.Visible = False
        '
        'M2
        '
        Me.M2.Enabled = False
        Me.M2.Name = "M2"
        Me.M2.Size = New System.Drawing.Size(49, 20)
        Me.M2.Text = "Races"
        '
        'M3
        '
        Me.M3.Enabled = False
        Me.M3.Name = "M3"
        Me.M3.Size = New System.Drawing.Size(54, 20)
        Me.M3.Text = "Teams"
        '
        'M4
        '
        Me.M4.Enabled = False
        Me.M4.Name = "M4"
        Me.M4.ShowShortcutKeys = False
        Me.M4.Size = New System.Drawing.Size(69, 20)
        Me.M4.Text = "The Draw"
        '
        'M5
        '
        Me.M5.Enabled = False
        Me.M5.Name = "M5"
        Me.M5.Size = New System.Drawing.Size(85, 20)
        Me.M5.Text = "Score Sheets"
        '
        'M6
        '
        Me.M6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_M6_Signs, Me.tsmi_M6_AP, Me.tsmi_M6_AR})
        Me.M6.Enabled = False
        Me.M6.Name = "M6"
        Me.M6.Size = New System.Drawing.Size(138, 20)
        Me.M6.Text = "Additional Documents"
        '
        'tsmi_M6_Signs
        '
        Me.tsmi_M6_Signs.Name = "tsmi_M6_Signs"
        Me.tsmi_M6_Signs.Size = New System.Drawing.Size(196, 22)
        Me.tsmi_M6_Signs.Text = "Paddock/Stable signs"
        '
        'tsmi_M6_AP
        '
        Me.tsmi_M6_AP.Name = "tsmi_M6_AP"
        Me.tsmi_M6_AP.Size = New System.Drawing.Size(196, 22)
        Me.tsmi_M6_AP.Text = "Equipment Arena Party"
        '
        'tsmi_M6_AR
        '
        Me.tsmi_M6_AR.Name = "tsmi_M6_AR"
        Me.tsmi_M6_AR.Size = New System.Drawing.Size(196, 22)
        Me.tsmi_M6_AR.Text = "Assistant Referees"
        '
        'AllPrintoutsToolStripMenuItem
        '
        Me.AllPrintoutsToolStripMenuItem.Enabled = False
        Me.AllPrintoutsToolStripMenuItem.Name = "AllPrintoutsToolStripMenuItem"
        Me.AllPrintoutsToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.AllPrintoutsToolStripMenuItem.Text = "All Printouts"
        Me.AllPrintoutsToolStripMenuItem.Visible = True
        '
        'tsmi_M8
        '
        Me.tsmi_M8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDocumentationToolStripMenuItem, Me.ViewDocumentationPDFToolStripMenuItem, Me.ViewPresentationPDFToolStripMenuItem, Me.AboutSyveVelToolStripMenuItem, Me.TestToolStripMenuItem, Me.tsmi_Licence, Me.tsmi_README})
        Me.tsmi_M8.Name = "tsmi_M8"
        Me.tsmi_M8.Size = New System.Drawing.Size(44, 20)
        Me.tsmi_M8.Text = "Help"
        '
        'ViewDocumentationToolStripMenuItem
        '
        Me.ViewDocumentationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_UserDocWord, Me.InstallationToolStripMenuItem, Me.NETFrameworkToolStripMenuItem})
        Me.ViewDocumentationToolStripMenuItem.Name = "ViewDocumentationToolStripMenuItem"
        Me.ViewDocumentationToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ViewDocumentationToolStripMenuItem.Text = "View Documentation (Word)"
        '
        'tsmi_UserDocWord
        '
        Me.tsmi_UserDocWord.Name = "tsmi_UserDocWord"
        Me.tsmi_UserDocWord.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_UserDocWord.Text = "User Documentation"
        '
        'InstallationToolStripMenuItem
        '
        Me.InstallationToolStripMenuItem.Name = "InstallationToolStripMenuItem"
        Me.InstallationToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.InstallationToolStripMenuItem.Text = "Installation"
        '
        'NETFrameworkToolStripMenuItem
        '
        Me.NETFrameworkToolStripMenuItem.Name = "NETFrameworkToolStripMenuItem"
        Me.NETFrameworkToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.NETFrameworkToolStripMenuItem.Text = ".NET Framework"
        '
        'ViewDocumentationPDFToolStripMenuItem
        '
        Me.ViewDocumentationPDFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_UserDocPDF, Me.tsmi_InstalPDF, Me.tsmi_FrameworkPDF})
        Me.ViewDocumentationPDFToolStripMenuItem.Name = "ViewDocumentationPDFToolStripMenuItem"
        Me.ViewDocumentationPDFToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ViewDocumentationPDFToolStripMenuItem.Text = "View Documentation (PDF)"
        '
        'tsmi_UserDocPDF
        '
        Me.tsmi_UserDocPDF.Name = "tsmi_UserDocPDF"
        Me.tsmi_UserDocPDF.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_UserDocPDF.Text = "User Documentation"
        '
        'tsmi_InstalPDF
        '
        Me.tsmi_InstalPDF.Name = "tsmi_InstalPDF"
        Me.tsmi_InstalPDF.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_InstalPDF.Text = "Installation"
        '
        'tsmi_FrameworkPDF
        '
        Me.tsmi_FrameworkPDF.Name = "tsmi_FrameworkPDF"
        Me.tsmi_FrameworkPDF.Size = New System.Drawing.Size(183, 22)
        Me.tsmi_FrameworkPDF.Text = ".NET Framework"
        '
        'ViewPresentationPDFToolStripMenuItem
        '
        Me.ViewPresentationPDFToolStripMenuItem.Name = "ViewPresentationPDFToolStripMenuItem"
        Me.ViewPresentationPDFToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ViewPresentationPDFToolStripMenuItem.Text = "View Presentation (PDF)"
        '
        'AboutSyveVelToolStripMenuItem
        '
        Me.AboutSyveVelToolStripMenuItem.Name = "AboutSyveVelToolStripMenuItem"
        Me.AboutSyveVelToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.AboutSyveVelToolStripMenuItem.Text = "About SyveVel"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.TestToolStripMenuItem.Text = "Turn On Form Confirmation"
        Me.TestToolStripMenuItem.Visible = True
        '
        'tsmi_Licence
        '
        Me.tsmi_Licence.Name = "tsmi_Licence"
        Me.tsmi_Licence.Size = New System.Drawing.Size(225, 22)
        Me.tsmi_Licence.Text = "Licence"
        '
        'tsmi_README
        '
        Me.tsmi_README.Name = "tsmi_README"
        Me.tsmi_README.Size = New System.Drawing.Size(225, 22)
        Me.tsmi_README.Text = "READ ME"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'TestToolStripMenuItem1
        '
        Me.TestToolStripMenuItem1.Name = "TestToolStripMenuItem1"
        Me.TestToolStripMenuItem1.Size = New System.Drawing.Size(41, 20)
        Me.TestToolStripMenuItem1.Text = "Test"
        '
        'ofd_ImportComp
        '
        Me.ofd_ImportComp.FileName = "OpenFileDialog2"
        '
        'tmr_COCBlink
        '
        Me.tmr_COCBlink.Interval = 1000
        '
        'btn_ExitSyveVel
        '
        Me.btn_ExitSyveVel.Location = New System.Drawing.Point(1010, 45)
        Me.btn_ExitSyveVel.Name = "btn_ExitSyveVel"
        Me.btn_ExitSyveVel.Size = New System.Drawing.Size(102, 56)
        Me.btn_ExitSyveVel.TabIndex = 32
        Me.btn_ExitSyveVel.Text = "Exit"
        Me.btn_ExitSyveVel.UseVisualStyleBackColor = True
        Me.btn_ExitSyveVel.Visible = False
        '
        'frm_Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Feature_Graphic
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1142, 724)
        Me.Controls.Add(Me.btn_ExitSyveVel)
        Me.Controls.Add(Me.mnst_MainMenu)
        Me.Controls.Add(Me.tbox_DoNotUse)
        Me.Controls.Add(Me.lbl_Info0vrf)
        Me.Controls.Add(Me.lbl_Info6)
        Me.Controls.Add(Me.lbl_Info5)
        Me.Controls.Add(Me.lbl_Info4)
        Me.Controls.Add(Me.lbl_Info3)
        Me.Controls.Add(Me.lbl_Info0)
        Me.Controls.Add(Me.lbl_Info2)
        Me.Controls.Add(Me.lbl_Info1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnst_MainMenu
        Me.Name = "frm_Start"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnst_MainMenu.ResumeLayout(False)
        Me.mnst_MainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DefaultLogosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_LogosThisCompOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ExitSyveVel As System.Windows.Forms.Button
End Class
