' A stand-in for the GemBox.Spreadsheet library, replacing only what this program calls.
Namespace GemBox.Spreadsheet

    Public NotInheritable Class SpreadsheetInfo
        ' The key is taken and nothing else is done with it.
        Public Shared Sub SetLicense(ByVal key As String)
        End Sub
    End Class

End Namespace
