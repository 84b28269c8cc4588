Partial Public Module M3b

    Partial Public Class Comp

        Public Shared Property HostName As String   'host club, kept in _hostName (frm_OSS.25, frm_TPI.13 print headers)
        Public Shared Property EventLevel As String 'kept in _eventLevel (frm_OSS.25, frm_TPI.13 print headers)
        Public Shared Property ClassLevel As String 'kept in _classLevel (frm_OSS.25, frm_TPI.13 print headers)

    End Class

End Module
