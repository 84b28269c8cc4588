Partial Public Module M3b

    Partial Public Class Comp

        Public Shared Property Layout3 As LayoutForm3 'layout of the entry panels, kept in _layout3 (frm_TPI, frm_03TPIExt, M3b.3, M3B.5)
        Public Shared Property UseF3TrainerPanel As Boolean '(frm_TPI, frm_03TPIExt, M3b.3, M3B.5)
        Public Shared Property UseF3ParentPanel As Boolean 'guardian panel (frm_TPI, frm_03TPIExt, M3b.3, M3B.5)
        Public Shared Property UseGroom As Boolean '(frm_TPI, frm_03TPIExt, M3b.3, M3B.5)
        Public Shared Property UseArenaParty As Boolean '(frm_TPI, frm_03TPIExt, M3b.3, M3B.5)
        Public Shared Property UseAssRef As Boolean '(frm_TPI, frm_03TPIExt, M3b.3, M3B.5)
        Public Shared Property UseAddInfo As Boolean '(frm_TPI, frm_03TPIExt, M3b.3, M3B.5)
        Public Shared Property UseRiderStartNumbers As Boolean '(frm_TPI, M3B.5)

    End Class

End Module
