Partial Public Module M11
    'frm_Draw, frm_TPI: Click of the auto-test buttons btn_AHK1/btn_AHK2 (Used by Automatic Testing only)
    Public Sub Handler_btn_AHK1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub Handler_btn_AHK2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Module
