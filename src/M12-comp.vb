Partial Public Module M12
    ' tpAutoTest: test switch read by Comp, ChOss (M3b*.vb, Comp.vb) and most forms
    Public tpAutoTest As Boolean
    ' sp_FormIsSaved: per-form saved flags, read by Comp.ConvertToNewClass (M3b.3.vb), set in M3.*.vb, ReDim in frm_Start.2.vb
    Public sp_FormIsSaved() As Boolean
    ' sp_FormHasMandentoryData: (slot, form) flags, read by Comp.ConvertToNewClass (M3b.3.vb), set in M3.*.vb
    Public sp_FormHasMandentoryData(,) As Boolean
End Module
