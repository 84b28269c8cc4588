Partial Public Module M11

    ' Used by frm_OSS.vb, frm_OSS.6 (and frm_Draw, frm_Label, frm_Race, frm_TPI, frm_Worker): switch redrawing of MyMdiClient off and on.
    Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ' Used by frm_OSS.6 (and frm_Draw, frm_Label, frm_TPI, frm_Worker): the message SendMessage sends.
    Public Const WM_SETREDRAW As Integer = 11

End Module
