Partial Public Module M14

    Public Enum RaceStatus
        NotOpenedYet
        Open
        Closed
    End Enum

    Public Enum HeatStatus
        NotOpenedYet
        Active
        Closed
        ClosedSorted
    End Enum

    Public Enum TBStatus
        NotOpenedYet
        Active
        Closed
    End Enum

    ' Read from the file as "0" (draw) or "1" (seeding), see GPC_SFPopMode
    Public Enum SFPopulationMethod
        Draw
        Seeding
    End Enum

    Public Enum SessionType
        S1
        S234
        SF
        FS
        F1
        F2
    End Enum

    Public Enum LayoutForm3
        None
        [Default]
        Norwegian
        All
        Minimum
    End Enum

    'frm_TPI_Input: index base for Comp.UnitIdFromIndex and the SN of M4x.ReleaseOpenForms1/2
    Public Enum enComp
        Unit = 1
    End Enum

End Module
