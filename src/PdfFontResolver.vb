Imports System.IO
Imports PdfSharp.Fonts

' PDFsharp 6 finds no fonts by itself under Mono on Linux: this maps the font family names the
' program asks for (spPaperFontName, "Arial", "Times New Roman", ...) to the Liberation fonts.
' The start sets it once: PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfFontResolver
Public Class PdfFontResolver
    Implements IFontResolver

    Private Const FontDir As String = "/usr/share/fonts/truetype/liberation/"

    Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Dim name As String = familyName.ToLowerInvariant()
        Dim family As String = "LiberationSans"
        If name.Contains("times") Or (name.Contains("serif") And Not name.Contains("sans")) Then family = "LiberationSerif"
        If name.Contains("courier") Or name.Contains("mono") Then family = "LiberationMono"
        Dim face As String = If(bold, "Bold", "") & If(italic, "Italic", "")
        Dim fileName As String = FontDir & family & "-" & If(face = "", "Regular", face) & ".ttf"
        ' Without the file (e.g. on Windows) PDFsharp's own platform resolver is asked instead.
        If Not File.Exists(fileName) Then Return Nothing
        Return New FontResolverInfo(fileName)
    End Function

    Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
        Return File.ReadAllBytes(faceName)
    End Function
End Class
