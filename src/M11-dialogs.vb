Imports System.IO

Partial Public Module M11
    Public FC2 As frm_GlobalParameters          'frm_GlobalParameters (cleared on close)
    Public DefaultLogos As New LogoPair         'frm_LogoAdmin1, frm_Start.2: the default logos of new competitions
    Public ImportedLogos As New ImportedLogoList 'frm_LogoAdmin2, frm_LogoAdmin3, frm_Start.2: logos the user imported
End Module

''' <summary>
''' The upper left and right logo of the PDF headers, as short names (see LogoFullPathNameToDisplay).
''' The default pair is kept in DefaultLogos.dat in spSystemFolder (left, then right), written on each change.
''' </summary>
Public Class LogoPair
    Private Const DefaultLogosFileName As String = "DefaultLogos.dat"
    Private Logos() As String

    Private Sub ReadOnce()
        If Logos IsNot Nothing Then Exit Sub
        Logos = {Nothing, Nothing}
        If File.Exists(spSystemFolder & DefaultLogosFileName) Then File.ReadAllLines(spSystemFolder & DefaultLogosFileName).Take(2).ToArray().CopyTo(Logos, 0)
    End Sub

    Public Property Left As String
        Get
            ReadOnce()
            Return Logos(0)
        End Get
        Set(ByVal value As String)
            ReadOnce()
            Logos(0) = value
            File.WriteAllLines(spSystemFolder & DefaultLogosFileName, Logos.Select(Function(l) If(l, "")))
        End Set
    End Property

    Public Property Right As String
        Get
            ReadOnce()
            Return Logos(1)
        End Get
        Set(ByVal value As String)
            ReadOnce()
            Logos(1) = value
            File.WriteAllLines(spSystemFolder & DefaultLogosFileName, Logos.Select(Function(l) If(l, "")))
        End Set
    End Property
End Class

''' <summary>
''' The imported logo files (full paths), newest first, kept in ImportedLogos.dat in spSystemFolder.
''' DeleteLogo only marks an entry, so a caller's loop over 0 .. NumImportedLogos - 1 keeps its indexes.
''' </summary>
Public Class ImportedLogoList
    Private Const ImportedLogosFileName As String = "ImportedLogos.dat"
    Private Logos As List(Of String)

    Private Sub ReadOnce()
        If Logos IsNot Nothing Then Exit Sub
        Logos = New List(Of String)
        If File.Exists(spSystemFolder & ImportedLogosFileName) Then Logos.AddRange(File.ReadAllLines(spSystemFolder & ImportedLogosFileName))
    End Sub

    Public ReadOnly Property NumImportedLogos As Integer
        Get
            ReadOnce()
            Logos.RemoveAll(Function(l) l Is Nothing)
            Return Logos.Count
        End Get
    End Property

    Public ReadOnly Property Logo(ByVal i As Integer) As String
        Get
            ReadOnce()
            Return Logos(i)
        End Get
    End Property

    Public Sub DeleteLogo(ByVal i As Integer)
        ReadOnce()
        Logos(i) = Nothing
    End Sub

    Public Sub InsertAsFirstLogo(ByVal FileName As String)
        ReadOnce()
        Logos.Insert(0, FileName)
    End Sub

    Public Sub SaveToFile()
        ReadOnce()
        File.WriteAllLines(spSystemFolder & ImportedLogosFileName, Logos.Where(Function(l) l IsNot Nothing))
    End Sub
End Class
