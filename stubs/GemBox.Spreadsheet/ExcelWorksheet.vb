' A stand-in for the GemBox.Spreadsheet library, replacing only what this program calls.
Imports System.Text.RegularExpressions

Namespace GemBox.Spreadsheet

    ''' <summary>
    ''' Unlike GemBox.Spreadsheet, where ExcelCell.Value can be set, each ExcelCell here holds a
    ''' read-only value taken from the rows loaded at Load, so cells can only be read.
    ''' </summary>
    Public Class ExcelWorksheet
        Friend ReadOnly File As ExcelFile
        Friend ReadOnly Rows As New List(Of Object())
        Public ReadOnly Property Name As String
        Public ReadOnly Property Cells As CellRange
        Public ReadOnly Property NamedRanges As NamedRangeCollection

        Friend Sub New(ByVal file As ExcelFile, ByVal name As String)
            Me.File = file
            Me.Name = name
            Cells = New CellRange(Me, 0, 0)
            NamedRanges = New NamedRangeCollection(file)
        End Sub

        Friend Function GetValue(ByVal row As Integer, ByVal column As Integer) As Object
            If row < Rows.Count AndAlso column < Rows(row).Length Then Return Rows(row)(column)
            Return Nothing
        End Function
    End Class

    Public Class CellRange
        Private ReadOnly Sheet As ExcelWorksheet
        Private ReadOnly FirstRow, FirstColumn As Integer

        Friend Sub New(ByVal sheet As ExcelWorksheet, ByVal firstRow As Integer, ByVal firstColumn As Integer)
            Me.Sheet = sheet
            Me.FirstRow = firstRow
            Me.FirstColumn = firstColumn
        End Sub

        ' A cell address such as "B3", or the name of a range (its first cell).
        Default Public ReadOnly Property Item(ByVal name As String) As ExcelCell
            Get
                Dim m = Regex.Match(name, "^\$?([A-Za-z]{1,3})\$?([0-9]+)$")
                If Not m.Success Then Return Sheet.NamedRanges(name).Range(0, 0)
                Dim col = 0
                For Each ch In m.Groups(1).Value.ToUpperInvariant()
                    col = col * 26 + (AscW(ch) - AscW("A"c) + 1)
                Next
                Return New ExcelCell(Sheet.GetValue(CInt(m.Groups(2).Value) - 1, col - 1))
            End Get
        End Property

        ' Row and column counted from 0, from the first cell of this range.
        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As ExcelCell
            Get
                Return New ExcelCell(Sheet.GetValue(FirstRow + row, FirstColumn + column))
            End Get
        End Property
    End Class

    Public Class ExcelCell
        Public ReadOnly Property Value As Object

        Friend Sub New(ByVal value As Object)
            Me.Value = value
        End Sub
    End Class

    Public Class NamedRangeCollection
        Private ReadOnly File As ExcelFile

        Friend Sub New(ByVal file As ExcelFile)
            Me.File = file
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As NamedRange
            Get
                Dim n As Tuple(Of String, Integer, Integer) = Nothing
                If Not File.Names.TryGetValue(name, n) Then Throw New ArgumentException("No range named '" & name & "'.")
                Return New NamedRange(New CellRange(File.Worksheets(n.Item1), n.Item2, n.Item3))
            End Get
        End Property
    End Class

    Public Class NamedRange
        Public ReadOnly Property Range As CellRange

        Friend Sub New(ByVal range As CellRange)
            Me.Range = range
        End Sub
    End Class

End Namespace
