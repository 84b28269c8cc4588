' Writes a plain-text diagnostic file describing the TPI form, and only when tpAutoTest is set. An
' action code is turned into a readable description, and the competition type (Ind, Pair or Team)
' picks both the file-name suffix and which fields are written. The file is opened through
' NextFileName and filled in two passes. The first pass records the entry currently shown in the
' form's textboxes. The second records every stored TPI read back from Comp by unit id, so the
' on-screen values can be set beside the stored ones.
Imports System.Math
Imports System.IO
Imports GemBoxSS = GemBox.Spreadsheet

Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    'These are the data entry variables.  
    '  They are arrays because some entries required two entries - one for each 'line' in TypeT
    '  If any of these array are not used then it's just assigned to the first element of the array.
    '
    'These textbox are used to capture data from the operator on the main Data entry panel.
    'These arrays capture the Rider Data lines
    'These arrays capture the Parent/Guardian Data lines

#Region "DevelopmentOption"

    ''' <summary>
    ''' Callers pass one of the fixed action codes listed in the first Select Case. Any other code
    ''' shows an internal-error message box and returns before a file is created, so a mistyped code
    ''' produces no dump at all.
    ''' </summary>
    Private Sub DumpSnapShotFormInfo(ByVal ActionType As String)
        'Role: We add the SnapShot Feature for the display to capture the phase when we had the tpi stuff done.  For this reason would like to
        '      introduce a way to create a "Snap shot" dump of what the tpi data looked like on the screen so that we create a "movie" when mixing this
        '      information with the realtime display of the Team Reports file.  If we
        '      have a error in the tpi team report processing we can see why it failed when the tpi file failed.
        '
        If Not tpAutoTest Then Exit Sub

        ' Holds the human-readable description of the triggering action, which is written once
        ' near the top of the dump.
        Dim S As String = ""
        Dim I, J As Integer
        Dim sw As StreamWriter
        Dim UnitId As String ' Contains the current unitid to print.
        Dim SheetType As String = ""

        ' The action code serves twice: it is mapped to text here, and it is also passed to
        ' NextFileName when the file is opened.
        Select Case ActionType
            Case "ReconfLayout"
                S = "Reconfigure Input Panel Layout"
            Case "AddRegForms"
                S = "TPIs where Added from Reg Forms."
            Case "AddBulk"
                S = "TPIs where Added from Bulk Excel."
            Case "DeleteAll"
                S = "All TPIs where Deleted."
            Case "DeleteDisplayed"
                S = "A TPI was Deleted."
            Case "AddOne"
                S = "A TPI was Added."
            Case "RiderStartNum"
                S = "Enable or Disable use of Rider Start Numbers"
            Case "ReconfStartNum"
                S = "Reconfigure Rider Start Numbers"
            Case "UseFlag"
                S = "Use National Flags"
            Case "Attach1Flag"
                S = "Manually Attached 1 National Flag"
            Case "MoveOneTPI"
                S = "A TPI was moved."
            Case "Rename"
                S = "A TPI was Renamed."
            Case "AddSubData"
                S = "Some SubData where added or modified."
            Case "DisplayNew"
                S = "Another TPI was Displayed."
            Case Else
                MsgBox("Internal error in DumpSnapShotFormInfo." + vbCrLf + _
                       "ActionType = " + ActionType + " not defined.")
                Exit Sub
        End Select

        ' If Comp.Type is none of the three known values, SheetType stays empty and the file name
        ' carries no type suffix. In that case both later Select Case blocks match nothing, so
        ' only headers and the bare "TPI # n." lines are written.
        SheetType = ""
        Select Case Comp.Type
            Case "Ind" : SheetType = "TypeI"
            Case "Pair" : SheetType = "TypeP"
            Case "Team" : SheetType = "TypeT"
        End Select

        ' The writer is created before the Try block, so a failure while opening the file
        ' propagates straight to the caller without reaching the Finally.
        sw = New StreamWriter(NextFileName("SnapShotDump 3TpiForm " + SheetType, ActionType, 1))
        Try
            sw.WriteLine("This file containes a snapshot of the Data currently Displayed on the TPI Form.")
            sw.WriteLine()
            sw.WriteLine("The User Action that triggered this dump was: " + S)
            sw.WriteLine()
            sw.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
            sw.WriteLine()
            ' Comp.TotNumTPIs is read again as the upper bound of the stored-data loop, so this
            ' count matches the number of "TPI # n." blocks that follow.
            sw.WriteLine("Number of TPIs = " + CStr(Comp.TotNumTPIs))
            sw.WriteLine()

            sw.WriteLine("Displayed TPI.")
            ' The displayed section reads the form's textbox arrays starting at element 1. For
            ' Ind, the first "Rider Name" line comes from the unit-name box and the second from
            ' rider box 1. Ind and Pair write no trainer fields.
            Select Case Comp.Type
                Case "Ind"
                    sw.WriteLine("  - Rider Name:   " + tbox2_UnitName.Text)
                    sw.WriteLine("  - Riding Color: " + tbox2_UnitColor.Text)
                    sw.WriteLine("  - Rider Name:   " + tbox2_RiderName(1).Text)
                    sw.WriteLine("  - Rider Age:    " + tbox2_RiderAge(1).Text)
                    sw.WriteLine("  - Pony Name:    " + tbox2_PonyName(1).Text)
                    sw.WriteLine("  - Rider Phone:  " + tbox2_RiderPhone(1).Text)
                    sw.WriteLine("  - Rider Email:  " + tbox2_RiderEmail(1).Text)
                    sw.WriteLine("  - Parent Name:  " + tbox2_ParentName(1).Text)
                    sw.WriteLine("  - Parent Phone: " + tbox2_ParentPhone(1).Text)
                    sw.WriteLine("  - Parent Email: " + tbox2_ParentEmail(1).Text)
                    sw.WriteLine("  - Add Info:     " + tbox2_AddInfo.Text)
                Case "Pair"
                    sw.WriteLine("  - Pair Name:      " + tbox2_UnitName.Text)
                    sw.WriteLine("  - Riding Color:   " + tbox2_UnitColor.Text)
                    ' Pair uses array elements 1 and 2, and the labels print the same numbers, so
                    ' element 2 appears as "Rider 2".
                    For I = 1 To 2
                        sw.WriteLine("  - Rider " + CStr(I) + " Name:   " + tbox2_RiderName(I).Text)
                        sw.WriteLine("  - Rider " + CStr(I) + " Age:    " + tbox2_RiderAge(I).Text)
                        sw.WriteLine("  - Pony " + CStr(I) + " Name:    " + tbox2_PonyName(I).Text)
                        sw.WriteLine("  - Rider " + CStr(I) + " Phone:  " + tbox2_RiderPhone(I).Text)
                        sw.WriteLine("  - Rider " + CStr(I) + " Email:  " + tbox2_RiderEmail(I).Text)
                        sw.WriteLine("  - Parent " + CStr(I) + " Name:  " + tbox2_ParentName(I).Text)
                        sw.WriteLine("  - Parent " + CStr(I) + " Phone: " + tbox2_ParentPhone(I).Text)
                        sw.WriteLine("  - Parent " + CStr(I) + " Email: " + tbox2_ParentEmail(I).Text)
                    Next
                    sw.WriteLine("  - Add Info:       " + tbox2_AddInfo.Text)
                Case "Team"
                    sw.WriteLine("  - Team Name:      " + tbox2_UnitName.Text)
                    sw.WriteLine("  - Riding Color:   " + tbox2_UnitColor.Text)
                    sw.WriteLine("  - Trainer Name:   " + tbox2_TrainerName.Text)
                    sw.WriteLine("  - Trainer Age:    " + tbox2_TrainerAge.Text)
                    sw.WriteLine("  - Trainer Phone:  " + tbox2_TrainerPhone.Text)
                    sw.WriteLine("  - Trainer Email:  " + tbox2_TrainerEmail.Text)
                    ' Team reads elements 1 to 5 but labels them with I - 1. For example, element
                    ' 1 prints as "Rider 0" and element 5 as "Rider 4". The stored-data section
                    ' below uses the same offset, so matching labels refer to the same slot.
                    For I = 1 To 5
                        sw.WriteLine("  - Rider " + CStr(I - 1) + " Name:   " + tbox2_RiderName(I).Text)
                        sw.WriteLine("  - Rider " + CStr(I - 1) + " Age:    " + tbox2_RiderAge(I).Text)
                        sw.WriteLine("  - Pony " + CStr(I - 1) + " Name:    " + tbox2_PonyName(I).Text)
                        sw.WriteLine("  - Rider " + CStr(I - 1) + " Phone:  " + tbox2_RiderPhone(I).Text)
                        sw.WriteLine("  - Rider " + CStr(I - 1) + " Email:  " + tbox2_RiderEmail(I).Text)
                        sw.WriteLine("  - Parent " + CStr(I - 1) + " Name:  " + tbox2_ParentName(I).Text)
                        sw.WriteLine("  - Parent " + CStr(I - 1) + " Phone: " + tbox2_ParentPhone(I).Text)
                        sw.WriteLine("  - Parent " + CStr(I - 1) + " Email: " + tbox2_ParentEmail(I).Text)
                    Next
                    sw.WriteLine("  - Add Info:       " + tbox2_AddInfo.Text)
            End Select


            sw.WriteLine()
            sw.WriteLine("ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO")
            sw.WriteLine()

            For I = 1 To Comp.TotNumTPIs
                UnitId = Comp.UnitIdFromIndex(I, 1)
                sw.WriteLine()
                sw.WriteLine("TPI # " + CStr(I) + ".")

                Select Case Comp.Type
                    Case "Ind"
                        ' The Ind block takes the rider name from Comp.RiderName rather than the
                        ' unit name. It also writes Riding Color before Rider Age, so its line
                        ' order differs from the displayed Ind block, although the label text is
                        ' the same.
                        sw.WriteLine("  - Rider Name:   " + Comp.RiderName(UnitId, 1))
                        sw.WriteLine("  - Riding Color: " + Comp.RidingColor(UnitId))
                        sw.WriteLine("  - Rider Age:    " + Comp.RiderAge(UnitId, 1))
                        sw.WriteLine("  - Pony Name:    " + Comp.PonyName(UnitId, 1))
                        sw.WriteLine("  - Rider Phone:  " + Comp.RiderPhone(UnitId, 1))
                        sw.WriteLine("  - Rider Email:  " + Comp.RiderEmail(UnitId, 1))
                        sw.WriteLine("  - Parent Name:  " + Comp.GuardianName(UnitId, 1))
                        sw.WriteLine("  - Parent Phone: " + Comp.GuardianPhone(UnitId, 1))
                        sw.WriteLine("  - Parent Email: " + Comp.GuardianEmail(UnitId, 1))
                        sw.WriteLine("  - Add Info:     " + Comp.AddInfo(UnitId))
                    Case "Pair"
                        ' Pair and Team start with the unit name, read through Comp.UnitName,
                        ' where Ind starts with the rider name.
                        sw.WriteLine("  - Pair Name:      " + Comp.UnitName(UnitId))
                        sw.WriteLine("  - Riding Color:   " + Comp.RidingColor(UnitId))
                        ' Stored pair riders are fetched with the same slot numbers 1 and 2 that
                        ' label them, matching the displayed Pair block line for line.
                        For J = 1 To 2
                            sw.WriteLine("  - Rider " + CStr(J) + " Name:   " + Comp.RiderName(UnitId, J))
                            sw.WriteLine("  - Rider " + CStr(J) + " Age:    " + Comp.RiderAge(UnitId, J))
                            sw.WriteLine("  - Pony " + CStr(J) + " Name:    " + Comp.PonyName(UnitId, J))
                            sw.WriteLine("  - Rider " + CStr(J) + " Phone:  " + Comp.RiderPhone(UnitId, J))
                            sw.WriteLine("  - Rider " + CStr(J) + " Email:  " + Comp.RiderEmail(UnitId, J))
                            sw.WriteLine("  - Parent " + CStr(J) + " Name:  " + Comp.GuardianName(UnitId, J))
                            sw.WriteLine("  - Parent " + CStr(J) + " Phone: " + Comp.GuardianPhone(UnitId, J))
                            sw.WriteLine("  - Parent " + CStr(J) + " Email: " + Comp.GuardianEmail(UnitId, J))
                        Next
                        sw.WriteLine("  - Add Info:       " + Comp.AddInfo(UnitId))
                    Case "Team"
                        ' The label here is "Team name" with a lower-case n, while the displayed
                        ' block writes "Team Name". A text comparison between the two sections
                        ' therefore needs to ignore case on this line.
                        sw.WriteLine("  - Team name:      " + Comp.UnitName(UnitId))
                        sw.WriteLine("  - Riding Color:   " + Comp.RidingColor(UnitId))
                        sw.WriteLine("  - Trainer Name:   " + Comp.TrainerName(UnitId))
                        sw.WriteLine("  - Trainer Age:    " + Comp.TrainerAge(UnitId))
                        sw.WriteLine("  - Trainer Phone:  " + Comp.TrainerPhone(UnitId))
                        sw.WriteLine("  - Trainer Email:  " + Comp.TrainerEmail(UnitId))
                        ' As in the displayed Team block, slots 1 to 5 are written as riders 0 to
                        ' 4, so "Rider 0" here and above both come from slot 1.
                        For J = 1 To 5
                            sw.WriteLine("  - Rider " + CStr(J - 1) + " Name:   " + Comp.RiderName(UnitId, J))
                            sw.WriteLine("  - Rider " + CStr(J - 1) + " Age:    " + Comp.RiderAge(UnitId, J))
                            sw.WriteLine("  - Pony " + CStr(J - 1) + " Name:    " + Comp.PonyName(UnitId, J))
                            sw.WriteLine("  - Rider " + CStr(J - 1) + " Phone:  " + Comp.RiderPhone(UnitId, J))
                            sw.WriteLine("  - Rider " + CStr(J - 1) + " Email:  " + Comp.RiderEmail(UnitId, J))
                            sw.WriteLine("  - Parent " + CStr(J - 1) + " Name:  " + Comp.GuardianName(UnitId, J))
                            sw.WriteLine("  - Parent " + CStr(J - 1) + " Phone: " + Comp.GuardianPhone(UnitId, J))
                            sw.WriteLine("  - Parent " + CStr(J - 1) + " Email: " + Comp.GuardianEmail(UnitId, J))
                        Next
                        sw.WriteLine("  - Add Info:       " + Comp.AddInfo(UnitId))
                End Select
            Next

        Finally
            ' Disposing the writer flushes and closes the file even when a textbox or Comp lookup
            ' throws partway through. The dump then keeps everything written before the failure,
            ' and the exception still reaches the caller.
            If sw IsNot Nothing Then sw.Dispose()
        End Try

    End Sub

#End Region

End Class
