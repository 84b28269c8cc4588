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

End Module
