Partial Public Module M11
    ' The forms and form slots that all screens share.

    Public F0 As frm_Start                  'the main window (MDI parent)
    Public F7 As frm_OpnComp                'the open-competition dialog
    Public Frm(1, 8) As Form                'form slots: Frm(SlotNum, FormNum), FormNum 1..8 = Comp, Races, TPI, Draw, OSS, Signs, AP, AR
    Public CC() As CompetitionData          'the competition read from file: CC(1)
    Public MyMdiClient As MdiClient         'the MDI client area of F0

    'the first five forms of a slot (Frm(SlotNum, frm.A) ..., Comp.FormIsSaved(frm.A) ...)
    Public Enum frm
        A = 1
        B = 2
        C = 3
        D = 4
        E = 5
    End Enum

End Module
