Partial Public Module M12

    Public spCompFolder As String                       'M3 (xReadCompFile, WriteCompFile): competition folder, ends with a separator
    Public spSystemFolder As String                     'M3.11 (LUCs.dat)
    Public spFirstSession As Integer                    'M3.2 .. M3.10 (set by CreateFirstLast)
    Public sp_TotNumFormsInSlot As Integer              'M3.2 .. M3.11
    Public sp_FormIsSaved() As Boolean                  'M3.2 .. M3.11 (per form)
    Public sp_FormHasMandentoryData(,) As Boolean       'M3.10, M3.11 (slot, form)
    Public sp_thisGP_VersionRelease As Integer          'M3.11 (LUCs.dat version line)
    Public GP_MaxNumLines As Integer                    'M3.2 .. M3.10 (draw line dimension)
    Public tpAutoTest As Boolean                        'M3.6 .. M3.10 (out-of-sync messages)

End Module
