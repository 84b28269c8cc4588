Partial Class frm_GlobalParameters
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the Y position for the next control added to GBOX: 20 when the box is empty,
    ''' otherwise 15 below the lowest bottom edge. Example: one control at Y 40, height 21 gives 76.
    ''' </summary>
    Private Function GboxHeight(ByRef GBOX As GroupBox) As Integer

        'Determine number of controls on this GroupBox
        'And keep track of the control with the lowest location

        Dim i As Integer
        Dim LoopHeight As Integer
        Dim MaxHeight As Integer
        Dim ControlCount As Integer
        Dim ctl As Control

        ControlCount = 0
        MaxHeight = 0
        For Each ctl In GBOX.Controls
            ControlCount = ControlCount + 1
            LoopHeight = ctl.Location.Y + ctl.Height
            If MaxHeight < LoopHeight Then
                MaxHeight = LoopHeight
            End If
        Next

        If ControlCount = 0 Then
            i = 20 'Inital top margin
        Else
            i = MaxHeight + 15 'Lowest Control location + height + top margin
        End If

        Return i

    End Function

End Class
