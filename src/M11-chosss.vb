Partial Public Module M11

    'the restore flags per file category that frm_RST2 edits (fpvRstFileType picks the category: Comp, Draw, Equ, Lgu, Plgu, RL, Race, Sys)
    Public fpvRstFileType As String
    Public fpvNumRstCompEntries, fpvNumRstDrawEntries, fpvNumRstEquEntries, fpvNumRstLguEntries As Integer
    Public fpvNumRstPlguEntries, fpvNumRstRLEntries, fpvNumRstRaceEntries, fpvNumRstSysEntries As Integer
    Public fpvRstThisCompEntry(), fpvRstThisDrawEntry(), fpvRstThisEquEntry(), fpvRstThisLguEntry() As Boolean
    Public fpvRstThisPlguEntry(), fpvRstThisRLEntry(), fpvRstThisRaceEntry(), fpvRstThisSysEntry() As Boolean
    Public fpvRstCompEntryName(), fpvRstDrawEntryName(), fpvRstEquEntryName(), fpvRstLguEntryName() As String
    Public fpvRstPlguEntryName(), fpvRstRLEntryName(), fpvRstRaceEntryName(), fpvRstSysEntryName() As String

End Module
