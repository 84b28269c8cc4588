Module modReOrder

    'top of the race re-order buttons (set by frm_ChOss2)
    Public ReOrderStartPos As Integer

End Module
