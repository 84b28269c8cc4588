Partial Public Module M13

    Public Structure RaceTable
        Public Domestic() As String
        Public International() As String
        Public Custom() As String
        Public PonyClub() As String
        Public PrintLanguage(,) As String
    End Structure

    Public RT As RaceTable                              'race tables per race type and print language (frm_Race.6 ReLoadRaceEquipmentTables)

End Module
