Partial Public Module M12
    Public spActiveTSMIBackColor As Color = Color.LightSkyBlue     'frm_Start.3 (UpdateMainMenuItems9): back colour of the main menu entry of the active screen
End Module
