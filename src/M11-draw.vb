Partial Public Module M11
    Public Const WM_SETREDRAW As Integer = 11  'frm_Draw, frm_Label, frm_OSS, frm_TPI, frm_Worker: redraw off/on of the MDI client
    Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer  'frm_Draw, frm_Label, frm_OSS, frm_Race, frm_TPI, frm_Worker

    'frm_Draw, frm_TPI: Click of the auto-test buttons btn_AHK1/btn_AHK2 (Used by Automatic Testing only)
    Public Sub Handler_btn_AHK1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub Handler_btn_AHK2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Module
