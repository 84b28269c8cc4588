Partial Public Module M11

    Public RaceListStoreAllFilenames() As String    'frm_Race: full names of the stored race lists shown in cbox_ChooseRaceList
    Public RaceListStoreCurFilename As String = ""  'frm_Race: the race list last chosen (read, deleted)

    Public Const WM_SETREDRAW As Integer = 11      'frm_Draw, frm_Label, frm_OSS, frm_TPI, frm_Worker: MDI client redraw off (0) / on (-1)
    'frm_Draw, frm_Label, frm_OSS, frm_Race, frm_TPI, frm_Worker: SendMessage(MyMdiClient.Handle, WM_SETREDRAW, ...)
    '  (no Windows DLL here: redraw off needs nothing, redraw on repaints the control)
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim Ctl As Control = Control.FromHandle(hWnd)
        If Msg = WM_SETREDRAW AndAlso wParam <> 0 AndAlso Ctl IsNot Nothing Then Ctl.Refresh()
        Return 0
    End Function

End Module
