Partial Public Module M13

    ' Used by frm_OSS (frm_OSS.9 OSS, frm_OSS.12 TranOss / ClearTranOssArray): one copy of the OSS data,
    ' indexed like the Oss* arrays of CompetitionData.
    Public Structure OnlineScoreSheet
        Public Status As Integer
        Public NumHeats() As Integer                    '(final)
        Public xNumRaces(,) As Integer                  '(final, heat)
        Public NumLines(,) As Integer                   '(final, heat)
        Public HS(,) As HeatStatus
        Public RS(,,) As RaceStatus                     '(final, heat, race)
        Public xRaces(,,) As String                     '(final, heat, race)
        Public NumTPI() As Integer
        Public Draw(,,) As String                       '(final, heat, line)
        Public RRE(,,,) As String                       '(final, heat, race, line)
        Public TRRE(,,) As String
        Public RRS(,,,) As String
        Public UsePP(,) As Boolean
        Public PP(,,) As String
        Public Total(,,) As String
        Public CF(,,) As String
        Public GT(,,) As String
        Public Pos(,,) As String
        Public NewUnitID() As String
        Public NewUnitName() As String
        Public TBeF() As Boolean                        '(heat) of the last final
        Public TBeFPos(,) As String                     '(heat, line)
        Public TBeFGroup(,) As String
    End Structure

End Module
