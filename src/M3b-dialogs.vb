Partial Public Module M3b

    Partial Public Class Comp

        Public Shared Property ID As String             'competition id, sp_CompID (frm_Comp, M3b.3, M3B.5)
        Public Shared Property OneDayComp As Boolean    '(frm_Comp, M3b.3, M3B.5)
        Public Shared Property StartDate As String      'e.g. 1.1.10, read with GPC_StringToDate (frm_Comp, M4, M3b.3, M3B.5)
        Public Shared Property EndDate As String        '(frm_Comp, M3b.3, M3B.5)
        Public Shared Property UpperLeftLogo As String  'short name, see LogoFullPathNameToDisplay (frm_LogoAdmin1, M4, M3b.3, M3B.5)
        Public Shared Property UpperRightLogo As String '(frm_LogoAdmin1, M4, M3b.3, M3B.5)

    End Class

End Module
