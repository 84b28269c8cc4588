Partial Class frm_OSS
    Inherits System.Windows.Forms.Form

End Class
