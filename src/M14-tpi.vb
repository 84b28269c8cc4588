Partial Public Module M14
    'frm_TPI_Input: index base for Comp.UnitIdFromIndex and the SN of M4x.ReleaseOpenForms1/2
    Public Enum enComp
        Unit = 1
    End Enum
End Module
