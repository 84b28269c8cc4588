Partial Class frm_Label
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_P2_PrintAll As Button
    Friend WithEvents btn_P2_PrintExample As Button
    Friend WithEvents chbox_P2_Heading As CheckBox
    Friend WithEvents chbox_P2_RiderName As CheckBox
    Friend WithEvents chbox_P2_AddText2 As CheckBox
    Friend WithEvents chbox_P2_AddText1 As CheckBox
    Friend WithEvents chbox_P2_RiderPhone As CheckBox
    Friend WithEvents chbox_T1_PonyNames As CheckBox
    Friend WithEvents btn_T1_PrintAll As Button
    Friend WithEvents chbox_T1_TrainerName As CheckBox
    Friend WithEvents chbox_T2_RiderName As CheckBox
    Friend WithEvents chbox_T2_TrainerName As CheckBox
    Friend WithEvents chbox_T1_TrainerPhone As CheckBox
    Friend WithEvents chbox_T2_AddText2 As CheckBox
    Friend WithEvents chbox_T2_TrainerPhone As CheckBox
    Friend WithEvents chbox_T1_AddText1 As CheckBox
    Friend WithEvents chbox_T1_AddText2 As CheckBox
    Friend WithEvents chbox_T2_AddText1 As CheckBox
    Friend WithEvents chbox_T1_RiderNames As CheckBox
    Friend WithEvents chbox_T2_RiderPhone As CheckBox
    Friend WithEvents btn_T1_PrintExample As Button
    Friend WithEvents chbox_T1_RiderPhones As CheckBox
    Friend WithEvents gbox_T1 As GroupBox
    Friend WithEvents chbox_T1_Footer As CheckBox
    Friend WithEvents chbox_T1_Header As CheckBox
    Friend WithEvents rbtn_T1_StdHeading As RadioButton
    Friend WithEvents rbtn_T1_CustHeading As RadioButton
    Friend WithEvents rbtn_T2_CustHeading As RadioButton
    Friend WithEvents rbtn_T2_StdHeading As RadioButton
    Friend WithEvents gbox_T2 As GroupBox
    Friend WithEvents chbox_T2_Footer As CheckBox
    Friend WithEvents chbox_T2_Header As CheckBox
    Friend WithEvents chbox_T2_TeamName As CheckBox
    Friend WithEvents lbl_AddText2 As Label
    Friend WithEvents tbox_HeadingText As TextBox
    Friend WithEvents lbl_AddText1 As Label
    Friend WithEvents lbl_HeadingText As Label
    Friend WithEvents tbox_AddText2 As TextBox
    Friend WithEvents tbox_AddText1 As TextBox


    Friend WithEvents pnl_FormHeader As Panel
    Friend WithEvents pnl_FormCtrl As Panel
    Friend WithEvents pnl_FormData As Panel
End Class
