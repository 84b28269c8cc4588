Partial Class frm_OSS
    Inherits System.Windows.Forms.Form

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
