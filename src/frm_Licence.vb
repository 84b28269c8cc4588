''' <summary>
''' Displays the program licence, stored as RTF in the project resources, in a borderless rich text
''' box matching the form colour, in a window without minimise or maximise buttons.
''' </summary>
Public Class frm_Licence

    Private Sub frm_Licence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Text = "SyveVel Licence"
        Me.MinimizeBox = False
        Me.MaximizeBox = False

    End Sub

    Private Sub frm_Licence_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'Set background to form background color
        rtbox_Licence.BackColor = Me.BackColor
        rtbox_Licence.BorderStyle = BorderStyle.None

        'Display text of licence
        btn_Close.Font = New Font("Arial", 16, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        ' Assigning Rtf replaces the box's text and formatting with the resource.
        rtbox_Licence.Rtf = My.Resources.Licence

    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
