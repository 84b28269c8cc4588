Imports GemBox.Spreadsheet

Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares the header fonts, works out the form type from the active form number and, on first
    ''' use, clears the competition's stored data for that form.
    ''' </summary>
    Private Sub frm_Worker_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If tpAutoTest Then
            ' In auto-test mode, form 5 must already be saved before this form opens.
            If Not Comp.FormIsSaved(5) Then
                MsgBox("Internal Error! OSS is not saved")
            End If
        End If
        ' A wParam of 0 stops the MDI client from repainting while the controls are changed below.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)  'With programatic manip of controls, use these to prevent flicker
        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Italic Or FontStyle.Bold)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Italic Or FontStyle.Bold)

        '= = = = =     P R E P A R E   F O R M   T O   S H O W   D A T A  = = = = = 
        Me.KeyPreview = True    'to make a pre-processing of keystrokes before control receipt
        FormNum = sp_ActiveFormNum
        ' First use means the competition has no saved data for this form number.
        FirstTime = Not Comp.FormIsSaved(FormNum)
        ' Only form numbers 7 and 8 set FormType; any other number leaves it unchanged.
        If FormNum = 7 Then
            FormType = "AP"
        End If
        If FormNum = 8 Then
            FormType = "AR"
        End If
        ' Clearing happens only on first use, so data already saved for the form is kept when it
        ' is reopened.
        If FirstTime Then
            If FormType = "AP" Then
                Comp.ClearComp460_Form7()
            ElseIf FormType = "AR" Then
                Comp.ClearComp460_Form8()
            Else
                ' Nothing is cleared in this case; the message shows the form number.
                MsgBox("Invalid value for FormType: " & FormNum)
            End If
        End If
        ' Scroll bars appear when the form is smaller than its contents.
        Me.AutoScroll = True
        Me.Text = ""
        ApplyLanguage()
    End Sub

End Class
