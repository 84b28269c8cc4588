''' <summary>
''' Declares the class with an empty body, adding no members here.
''' </summary>
Public Class frm_Dlg23

End Class
