Partial Public Module M12
    Public spCompTypeTextS As String    'frm_SelectDraw: singular of spCompTypeText ("Rider", "Pair", "Team")
End Module
