Partial Public Module M11

    Public RaceListStoreAllFilenames() As String    'frm_Race: full names of the stored race lists shown in cbox_ChooseRaceList
    Public RaceListStoreCurFilename As String = ""  'frm_Race: the race list last chosen (read, deleted)

    Public Const WM_SETREDRAW As Integer = 11      'frm_Draw, frm_Label, frm_OSS, frm_TPI, frm_Worker: MDI client redraw off (0) / on (-1)
    'frm_Draw, frm_Label, frm_OSS, frm_Race, frm_TPI, frm_Worker: SendMessage(MyMdiClient.Handle, WM_SETREDRAW, ...)
    Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

End Module
