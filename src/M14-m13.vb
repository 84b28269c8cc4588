Partial Public Module M14

    ' Used by M3.2 .. M3.11 (CompetitionData.OssHS; String2HS).
    Public Enum HeatStatus
        NotOpenedYet
        Active
        Closed
        ClosedSorted
    End Enum

    ' Used by M3.10, M3.11 (CompetitionData.OssRS; String2RS).
    Public Enum RaceStatus
        NotOpenedYet
        Open
        Closed
    End Enum

    ' Used by M3.2 .. M3.10 (CompetitionData.TB1_Status, TB2_Status; String2TBS).
    Public Enum TBStatus
        NotOpenedYet
        Active
        Closed
    End Enum

    ' Used by M3.10 (CompetitionData.SFPopMethod; GPC_SFPopMode).
    Public Enum SFPopulationMethod
        Draw
        Seeding
    End Enum

End Module
