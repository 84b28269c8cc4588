' A stand-in for the GemBox.Spreadsheet library, replacing only what this program calls.
' Values are read by ExcelDataReader (.xlsx and .xls); the names of ranges by EPPlus (.xlsx) or NPOI (.xls).
Imports System.IO
Imports ExcelDataReader

Namespace GemBox.Spreadsheet

    ''' <summary>
    ''' Unlike GemBox.Spreadsheet, which loads formatting and keeps the whole extent of each named
    ''' range, this stub keeps only the cell values that ExcelDataReader reads and, for each name
    ''' tied to a worksheet, the sheet and first cell it points to.
    ''' </summary>
    Public Class ExcelFile
        Public ReadOnly Property Worksheets As New ExcelWorksheetCollection
        ' Name of a range -> sheet name and 0-based row and column of its first cell.
        Friend ReadOnly Names As New Dictionary(Of String, Tuple(Of String, Integer, Integer))(StringComparer.OrdinalIgnoreCase)

        Public Shared Function Load(ByVal fileName As String) As ExcelFile
            Dim ef As New ExcelFile
            Using fs As FileStream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(fs)
                    Do
                        Dim ws As New ExcelWorksheet(ef, reader.Name)
                        Do While reader.Read()
                            Dim row(reader.FieldCount - 1) As Object
                            For c = 0 To row.Length - 1
                                row(c) = reader.GetValue(c)
                            Next
                            ws.Rows.Add(row)
                        Loop
                        ef.Worksheets.List.Add(ws)
                    Loop While reader.NextResult()
                End Using
            End Using
            If Not fileName.EndsWith(".xls", StringComparison.OrdinalIgnoreCase) Then
                Using pck As New OfficeOpenXml.ExcelPackage(New FileInfo(fileName))
                    Dim all As New List(Of OfficeOpenXml.ExcelNamedRange)(pck.Workbook.Names)
                    For Each sh In pck.Workbook.Worksheets
                        all.AddRange(sh.Names)
                    Next
                    For Each n In all
                        If n.Worksheet IsNot Nothing AndAlso Not ef.Names.ContainsKey(n.Name) Then
                            ef.Names(n.Name) = Tuple.Create(n.Worksheet.Name, n.Start.Row - 1, n.Start.Column - 1)
                        End If
                    Next
                End Using
            Else
                Using fs As FileStream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook(fs)
                    For i = 0 To wb.NumberOfNames - 1
                        Dim n = wb.GetNameAt(i)
                        Dim r As New NPOI.SS.Util.CellReference(n.RefersToFormula.Split(":"c)(0))
                        If r.SheetName IsNot Nothing AndAlso Not ef.Names.ContainsKey(n.NameName) Then ef.Names(n.NameName) = Tuple.Create(r.SheetName, r.Row, CInt(r.Col))
                    Next
                End Using
            End If
            Return ef
        End Function
    End Class

    Public Class ExcelWorksheetCollection
        Friend ReadOnly List As New List(Of ExcelWorksheet)

        Default Public ReadOnly Property Item(ByVal name As String) As ExcelWorksheet
            Get
                Dim ws = List.Find(Function(w) String.Equals(w.Name, name, StringComparison.OrdinalIgnoreCase))
                If ws Is Nothing Then Throw New ArgumentException("No worksheet named '" & name & "'.")
                Return ws
            End Get
        End Property
    End Class

End Namespace
