Partial Public Module M13

    ' Placeholder so M13.SD (frm_Draw.5) compiles; the real SavedDraw comes from M13-gp.vb.
    Public Structure SavedDraw
    End Structure

End Module
