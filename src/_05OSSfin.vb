''' <summary>
''' Declares a public class that has no members and no behaviour.
''' </summary>
Public Class _05OSSfin

End Class
