' Writes dictionaries out as lines of text and reads a competition file back in, one line at a
' time. Each SaveDictionary overload turns one dictionary into lines of the form "name, Key=k,
' Value=v". ReadComp460x first resets the current state with ClearComp460x, then passes each line
' after the first to ProcessLine.
Imports BralaRa.M12
Imports BralaRa.M4
Imports BralaRa.M14
Imports System.IO

Partial Public Module M3b

    Partial Public Class Comp

        Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, HeatStatus)) As String

            Dim KeyValue As KeyValuePair(Of String, HeatStatus)
            ' An empty dictionary leaves the result as Nothing. Each entry adds one line ending in
            ' a newline, so name "X" with key "A" gives "X, Key=A, Value=...".
            SaveDictionary = Nothing

            For Each KeyValue In myDictionary
                SaveDictionary = SaveDictionary & myVarName & ", Key=" & KeyValue.Key & ", Value=" & HS2String(KeyValue.Value) & vbNewLine
            Next KeyValue

        End Function
        Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, RaceStatus)) As String

            Dim KeyValue As KeyValuePair(Of String, RaceStatus)
            SaveDictionary = Nothing

            For Each KeyValue In myDictionary
                SaveDictionary = SaveDictionary & myVarName & ", Key=" & KeyValue.Key & ", Value=" & RS2String(KeyValue.Value) & vbNewLine
            Next KeyValue

        End Function
        Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, Color)) As String

            Dim KeyValue As KeyValuePair(Of String, Color)
            SaveDictionary = Nothing

            For Each KeyValue In myDictionary
                ' A colour is written as its ARGB integer rather than by name.
                SaveDictionary = SaveDictionary & myVarName & ", Key=" & KeyValue.Key & ", Value=" & KeyValue.Value.ToArgb & vbNewLine
            Next KeyValue

        End Function

        Public Shared Function SaveDictionary(ByVal myVarName As String, ByVal myDictionary As Dictionary(Of String, Date)) As String

            Dim KeyValue As KeyValuePair(Of String, Date)
            SaveDictionary = Nothing

            For Each KeyValue In myDictionary
                ' Dates use the default ToString, so the text follows the current culture's date
                ' format.
                SaveDictionary = SaveDictionary & myVarName & ", Key=" & KeyValue.Key & ", Value=" & KeyValue.Value.ToString & vbNewLine
            Next KeyValue

        End Function
        Public Shared Sub ReadComp460x(ByVal fileToRead As String)

            Dim LineX As String

            ClearComp460x()
            Dim watch As Stopwatch = Stopwatch.StartNew()

            Try
                Dim x As List(Of String) = File.ReadAllLines(fileToRead).ToList
                Dim countX As Integer

                ' The first line must parse as an integer. An empty file or a non-numeric first
                ' line fails here and falls to the outer handler.
                countX = CInt(x(0))
                x.RemoveAt(0)

                For Each LineX In x
                    Try
                        ProcessLine(LineX)
                    Catch ex As Exception
                        If tpAutoTest Then MsgBox("Could not read this line from the Competition file:" & vbNewLine & vbNewLine & "<" & LineX & ">")
                    End Try
                Next
            Catch ex As Exception
                ' When a whole-file failure happens under tpAutoTest, it is shown and reading
                ' stops. Otherwise the exception is rethrown to the caller.
                If tpAutoTest Then
                    MsgBox("Reading of 460 Failed!")
                    Exit Sub
                Else
                    Throw
                End If
            End Try

            watch.Stop()

        End Sub
    End Class


End Module
