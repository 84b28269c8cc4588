Imports System.IO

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
    '  (no Windows DLL here: redraw off needs nothing, redraw on repaints the control and all inside it,
    '  as the Refresh that follows does on Windows; Mono's Refresh reaches only the first level)
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim Ctl As Control = Control.FromHandle(hWnd)
        If Msg = WM_SETREDRAW AndAlso wParam <> 0 AndAlso Ctl IsNot Nothing Then RepaintAll(Ctl)
        Return 0
    End Function

    Private Sub RepaintAll(ByVal Ctl As Control)
        Ctl.Invalidate()
        For Each Child As Control In Ctl.Controls
            RepaintAll(Child)
        Next
    End Sub

    Public FC2 As frm_GlobalParameters          'frm_GlobalParameters (cleared on close)
    Public DefaultLogos As New LogoPair         'frm_LogoAdmin1, frm_Start.CompFilesAndMenus: the default logos of new competitions
    Public ImportedLogos As New ImportedLogoList 'frm_LogoAdmin2, frm_LogoAdmin3, frm_Start.CompFilesAndMenus: logos the user imported

    'frm_Draw, frm_TPI: Click of the auto-test buttons btn_AHK1/btn_AHK2 (Used by Automatic Testing only)
    Public Sub Handler_btn_AHK1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub Handler_btn_AHK2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Module

''' <summary>
''' The upper left and right logo of the PDF headers, as short names (see LogoFullPathNameToDisplay).
''' The default pair is kept in DefaultLogos.dat in spSystemFolder (left, then right), written on each change.
''' </summary>
Public Class LogoPair
    Private Const DefaultLogosFileName As String = "DefaultLogos.dat"
    Private Logos() As String

    Private Sub ReadOnce()
        If Logos IsNot Nothing Then Exit Sub
        Logos = {Nothing, Nothing}
        If File.Exists(spSystemFolder & DefaultLogosFileName) Then File.ReadAllLines(spSystemFolder & DefaultLogosFileName).Take(2).ToArray().CopyTo(Logos, 0)
    End Sub

    Public Property Left As String
        Get
            ReadOnce()
            Return Logos(0)
        End Get
        Set(ByVal value As String)
            ReadOnce()
            Logos(0) = value
            File.WriteAllLines(spSystemFolder & DefaultLogosFileName, Logos.Select(Function(l) If(l, "")))
        End Set
    End Property

    Public Property Right As String
        Get
            ReadOnce()
            Return Logos(1)
        End Get
        Set(ByVal value As String)
            ReadOnce()
            Logos(1) = value
            File.WriteAllLines(spSystemFolder & DefaultLogosFileName, Logos.Select(Function(l) If(l, "")))
        End Set
    End Property
End Class

''' <summary>
''' The imported logo files (full paths), newest first, kept in ImportedLogos.dat in spSystemFolder.
''' DeleteLogo only marks an entry, so a caller's loop over 0 .. NumImportedLogos - 1 keeps its indexes.
''' </summary>
Public Class ImportedLogoList
    Private Const ImportedLogosFileName As String = "ImportedLogos.dat"
    Private Logos As List(Of String)

    Private Sub ReadOnce()
        If Logos IsNot Nothing Then Exit Sub
        Logos = New List(Of String)
        If File.Exists(spSystemFolder & ImportedLogosFileName) Then Logos.AddRange(File.ReadAllLines(spSystemFolder & ImportedLogosFileName))
    End Sub

    Public ReadOnly Property NumImportedLogos As Integer
        Get
            ReadOnce()
            Logos.RemoveAll(Function(l) l Is Nothing)
            Return Logos.Count
        End Get
    End Property

    Public ReadOnly Property Logo(ByVal i As Integer) As String
        Get
            ReadOnce()
            Return Logos(i)
        End Get
    End Property

    Public Sub DeleteLogo(ByVal i As Integer)
        ReadOnce()
        Logos(i) = Nothing
    End Sub

    Public Sub InsertAsFirstLogo(ByVal FileName As String)
        ReadOnce()
        Logos.Insert(0, FileName)
    End Sub

    Public Sub SaveToFile()
        ReadOnce()
        File.WriteAllLines(spSystemFolder & ImportedLogosFileName, Logos.Where(Function(l) l IsNot Nothing))
    End Sub
End Class
