Partial Public Module M11
    ' The forms and form slots that all screens share.

    Public F0 As frm_Start                  'the main window (MDI parent)
    Public F7 As frm_OpnComp                'the open-competition dialog
    Public Frm As New FormSlots             'form slots: Frm(SlotNum, FormNum)
    Public CC() As CompetitionData          'the competition read from file: CC(1)
    Public MyMdiClient As MdiClient         'the MDI client area of F0
    Public LogFileForms As IO.StreamWriter  'the forms log (M4x LogActiveSub*), open while sp_FormsTest
    Public AutoUpdateOfImgaRacesInProgress As Boolean   'frm_Start: the download of new official races is running

    ''' <summary>
    ''' The open screens of a slot, FormNum 1..8 = Comp, Races, TPI, Draw, OSS, Signs, AP, AR.
    ''' Frm.A .. Frm.E name the first five (Frm(Frm.A, 1), Comp.FormIsSaved(Frm.A) ...).
    ''' </summary>
    Public Class FormSlots
        Public Const A As Integer = 1
        Public Const B As Integer = 2
        Public Const C As Integer = 3
        Public Const D As Integer = 4
        Public Const E As Integer = 5

        Private ReadOnly _forms(1, 8) As Form

        Default Public Property Item(slotNum As Integer, formNum As Integer) As Form
            Get
                Return _forms(slotNum, formNum)
            End Get
            Set(value As Form)
                _forms(slotNum, formNum) = value
            End Set
        End Property
    End Class


    'the restore flags per file category that frm_RST2 edits (fpvRstFileType picks the category: Comp, Draw, Equ, Lgu, Plgu, RL, Race, Sys)
    Public fpvRstFileType As String
    Public fpvNumRstCompEntries, fpvNumRstDrawEntries, fpvNumRstEquEntries, fpvNumRstLguEntries As Integer
    Public fpvNumRstPlguEntries, fpvNumRstRLEntries, fpvNumRstRaceEntries, fpvNumRstSysEntries As Integer
    Public fpvRstThisCompEntry(), fpvRstThisDrawEntry(), fpvRstThisEquEntry(), fpvRstThisLguEntry() As Boolean
    Public fpvRstThisPlguEntry(), fpvRstThisRLEntry(), fpvRstThisRaceEntry(), fpvRstThisSysEntry() As Boolean
    Public fpvRstCompEntryName(), fpvRstDrawEntryName(), fpvRstEquEntryName(), fpvRstLguEntryName() As String
    Public fpvRstPlguEntryName(), fpvRstRLEntryName(), fpvRstRaceEntryName(), fpvRstSysEntryName() As String


    Public RaceListStoreAllFilenames() As String    'frm_Race: full names of the stored race lists shown in cbox_ChooseRaceList
    Public RaceListStoreCurFilename As String = ""  'frm_Race: the race list last chosen (read, deleted)

    Public Const WM_SETREDRAW As Integer = 11      'frm_Draw, frm_Label, frm_OSS, frm_TPI, frm_Worker: MDI client redraw off (0) / on (-1)
    'frm_Draw, frm_Label, frm_OSS, frm_Race, frm_TPI, frm_Worker: SendMessage(MyMdiClient.Handle, WM_SETREDRAW, ...)
    '  (no Windows DLL here: redraw off needs nothing, redraw on repaints the control)
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim Ctl As Control = Control.FromHandle(hWnd)
        If Msg = WM_SETREDRAW AndAlso wParam <> 0 AndAlso Ctl IsNot Nothing Then Ctl.Refresh()
        Return 0
    End Function

End Module
