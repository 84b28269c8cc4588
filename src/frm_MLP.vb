Public Class frm_MLP

    ' NOTES:
    ' The purpose of this form is to allow the user to select the languages to print the Race List in. 
    ' 
    ' When the form is loaded:
    ' - Dynamically create as many checkboxes as needed
    ' 
    ' When a checkbox is checked or unchecked:
    ' - Set the global variable for that language accordingly.
    ' 
    ' When the OK button is clicked:
    ' - DialogResult = Windows.Forms.DialogResult.OK and exit
    ' 
    ' When the Cancel button is clicked:
    ' - DialogResult = Windows.Forms.DialogResult.Cancel and exit
    ' 


    ' This form will have the following components:
    ' - An textbox explaining the steps to be taken.
    ' - One checkbox for each language.
    ' - Next to all of that, there will be an OK button and a Cancel button
    ' 
    Dim chbox_PrintThisLanguage() As CheckBox
    Dim FontType As String = "Microsoft Sans Serif"
    Dim FontSize As Integer = 12


    Private Sub frm_MLP_Load(sender As System.Object,
                             e As System.EventArgs) Handles MyBase.Load

        ApplyLanguage()
        Dim y As Integer = 150
        Dim X As Integer = 100


        Dim CheckBoxWidth = 30

        ' Indices run from 0 to spNumPrintLanguages; index 0 stays empty so that checkbox N and
        ' spUseThisLanguage(N) refer to the same language number.
        ReDim chbox_PrintThisLanguage(spNumPrintLanguages)
        Dim nCol1, nRow1 As Integer

        ' nCol1 is the vertical coordinate and nRow1 the horizontal one. Point(nRow1, nCol1) puts
        ' the first box at x 100, y 150 and the third at y 150 + 2 * 30 = 210.
        nCol1 = y
        nRow1 = X

        For LangNum As Integer = 1 To spNumPrintLanguages
            chbox_PrintThisLanguage(LangNum) = New CheckBox
            With chbox_PrintThisLanguage(LangNum)
                ' Name holds the language number as text. The CheckedChanged handler converts it
                ' back to an Integer index, so it must stay a plain number.
                .Name = LangNum
                .Parent = Me
                .Text = PL(LangNum).LanguageName
                .AutoSize = True
                .Font = New System.Drawing.Font(
                                        FontType, FontSize,
                                        System.Drawing.FontStyle.Bold Or
                                        System.Drawing.FontStyle.Italic,
                                        System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .Location = New System.Drawing.Point(nRow1, nCol1)
            End With

            ' Add an event connection for this checkbox 
            AddHandler chbox_PrintThisLanguage(LangNum).CheckedChanged, AddressOf Handler_chbox_PrintThisLanguage_CheckedChanged

            ' Move down to the next row for the next checkbox.
            nCol1 = nCol1 + CheckBoxWidth
        Next


    End Sub

    Private Sub ApplyLanguage()


        Me.Text = txtF50T101
        Me.lbl_Heading.Text = txtF50T102
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011
        tbox_Info.Text = txtF50T111

    End Sub

    Sub Handler_chbox_PrintThisLanguage_CheckedChanged(Sender As Object,
                                   e As EventArgs)

        Dim PrintThisLanguage As Integer
        PrintThisLanguage = CType(CType(Sender, CheckBox).Name, Integer)

        ' The global is written only when a box changes. Languages never toggled keep their
        ' earlier value, and Cancel does not roll back values already written here.
        spUseThisLanguage(PrintThisLanguage) = chbox_PrintThisLanguage(PrintThisLanguage).Checked

    End Sub


    Private Sub btn_OK_Click(sender As System.Object,
                             e As System.EventArgs) Handles btn_OK.Click

        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object,
                                 e As System.EventArgs) Handles btn_Cancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
