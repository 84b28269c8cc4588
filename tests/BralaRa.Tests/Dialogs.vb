Imports System.Windows.Forms

' The program's windows and message boxes share one display: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program answers many steps with a message box. While a test runs program code through
''' Answered, a timer on the same thread closes every window that opens and keeps its title and text.
''' </summary>
Public Module Dialogs

    Public Function Answered(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   seen.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>A new empty folder for a test's files.</summary>
    Public Function TempFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "BralaRaTests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

End Module

''' <summary>
''' Runs the finalizers of the earlier steps' windows and fonts while the program waits. Under Mono,
''' libgdiplus freeing a font on the finalizer thread while the program's thread draws text corrupts
''' the heap (the test host aborts, or hangs in its crash handler).
''' </summary>
Public Class FinalizedFirstAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub Before(methodUnderTest As Reflection.MethodInfo)
        Finalized()
    End Sub

    Public Shared Sub Finalized()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class
