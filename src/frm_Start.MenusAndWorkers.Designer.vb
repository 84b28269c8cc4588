Partial Class frm_Start
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsmi_ConfLanguages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateNewLanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ChooseLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_LguComp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_LguRaces As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfPrintLanguages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_CreateNewPrintLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_File_Backup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_File_Restore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss_BeforeFileExit As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_File_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M1_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M1_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M6_Signs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M6_AR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M6_AP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllPrintoutsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDocumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_UserDocWord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NETFrameworkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDocumentationPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_UserDocPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_InstalPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_FrameworkPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewPresentationPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutSyveVelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgw_DownloadNewestVersion As System.ComponentModel.BackgroundWorker
    Friend WithEvents ofd_ImportComp As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fbd_ExportComp As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tmr_COCBlink As System.Windows.Forms.Timer
    Friend WithEvents FileMaintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_DeleteComps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_DeleteRaceLists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_Licence As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgw_DownloadUpdateOfficialRaces As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsmi_README As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfigureLogos As System.Windows.Forms.ToolStripMenuItem

End Class
